' Turns a portfolio-state screen into a host plugin. The plugin is itself a Form. On the first
' request it seeds and checks its XML settings, embeds an F_StatePF child form that fills it, and
' then runs the child's handler, translation and presentation setup. Later host calls for data
' loads, interface reloads, parameter restore and selection queries all first check that the child
' exists, has a handle and is not disposed. Where the child exposes a delegate, the work is
' marshalled onto the child's thread through Invoke. Parameters travel as text in the same slash,
' comma and equals layout in both directions, and the saved copy lives in shared storage apart
' from any instance.
Imports AdvancedDataGridView
Imports PluginUIInterface
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports System.Windows.Forms

Partial Public Class PluginClass
    Implements IPlugin
#Region "Variable"
    ''' <summary>
    ''' Stays Nothing until CreateForm runs. ReturnPlugin treats Nothing as the signal to build the
    ''' form, and every other member treats it as "no form yet" and does nothing.
    ''' </summary>
    Private m_StatePFForm As F_StatePF = Nothing
#End Region


#Region "Subprograms and Functions"

    ''' <summary>
    ''' Builds the page once, in a fixed order. The XML keys are created first, so the reads further
    ''' down find a node. Then the child form is embedded. Then stored values are checked and
    ''' replaced by defaults, and only after that do handlers, translation and presentation run.
    ''' </summary>
    Private Sub CreateForm()
        Dim iSizeLimit As Integer

        ' Déclare les variables secondaire
        Dim stXmlPath As String
        Dim stKey As String
        Dim stValue As String
        Dim stData As String
        Dim stTitle As String

        ' Affecte les variables
        stXmlPath = BddMod.Get_PathXmlSearch
        ' stKey names the column-layout setting under the portfolio title, and stValue is its
        ' default layout, whose fields are separated by the vertical-bar character.
        stKey = ColumnKey.StatePortFolio
        stTitle = GlobalVariablesTitles.TitleStatePortFolio
        stValue = ColumnDefault.StatePortFolio

        ' Initialise le filtre
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXmlPath, stTitle, stKey)) Is Nothing Then BddMod.SetXml_KeyValue(stKey, String.Empty, stTitle)
        ' Creates the size-filter key with 0 when it is absent. The column key above is seeded
        ' with an empty string, which the display-column check further down then replaces with the
        ' default.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXmlPath, stTitle, ColumnKey.SizeFilterPortFolio)) Is Nothing Then BddMod.SetXml_KeyValue(ColumnKey.SizeFilterPortFolio, 0, stTitle)

        ' Créer le formulaire
        m_StatePFForm = New F_StatePF
        ' Layout is suspended while the child is reconfigured and docked, so it is laid out once
        ' rather than after each property change.
        Me.SuspendLayout()
        ' A Form can only be added to another control's Controls collection when TopLevel is
        ' False; Windows Forms raises an exception otherwise.
        m_StatePFForm.TopLevel = False
        m_StatePFForm.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(m_StatePFForm)
        m_StatePFForm.Dock = DockStyle.Fill
        ' Resumes layout without forcing an immediate layout pass; the later Show and visibility
        ' changes trigger it.
        Me.ResumeLayout(False)

        ' Applique un paramètre par défaut à la colonne, au cas où celle si en contient pas
        stData = BddMod.GetXml_KeyString(BddMod.XmlDocReference, stKey, stTitle)
        ' Passes the number of fields in the default layout together with the stored layout. For
        ' example, a default with three bar-separated parts passes 3. When the check returns
        ' False, the stored value is overwritten with the full default.
        If Not BddMod.DGV_Ctrl_DisplayColumn(stValue.Split(GlobalVariablesStrings.g_OneCharVertical).Length, stData) Then _
                        BddMod.SetXml_KeyValue(stKey, stValue, stTitle)

        ' Applique un paramètre par défaut au filtre
        iSizeLimit = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, ColumnKey.SizeFilterPortFolio, stTitle)
        ' Only 0 and 1 are accepted for the size filter. A stored 5 or -1 is reset to 0, while 0
        ' and 1 are kept as they are.
        If iSizeLimit > 1 OrElse iSizeLimit < 0 Then BddMod.SetXml_KeyValue(ColumnKey.SizeFilterPortFolio, 0, stTitle)

        ' Charge les gestionnaires d'événements
        m_StatePFForm.Handler_F_StatePF()

        ' Traduit les contrôles
        m_StatePFForm.Translate_F_StatePF(m_StatePFForm)

        ' Présente les contrôles
        m_StatePFForm.Presentation_F_StatePF(m_StatePFForm)

        ' Affecte l'aide en ligne
        m_StatePFForm.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, ColumnKey.LinkHelp, String.Empty)

        ' Affiche le formulaire. On agit ainsi pour ne pas avoir de problème d'affichage lorsque l'on change de formulaire
        m_StatePFForm.Show()
        ' The plugin form itself is made borderless, kept out of the taskbar and set to
        ' non-top-level so the host can embed it like a control.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Lazy creation: the first call builds the page, and later calls return the same instance
    ''' without rebuilding it.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        If m_StatePFForm Is Nothing Then Me.CreateForm()

        Return Me
    End Function

    ''' <summary>
    ''' Invoke runs the child's load delegate synchronously on its UI thread. The host's integer is
    ''' converted to the RefreshType enumeration first. LoadData1 and LoadData2 follow exactly the
    ''' same path.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed Then
            m_StatePFForm.Invoke(m_StatePFForm.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as LoadDataAll: the same delegate with the same converted refresh type.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed Then
            m_StatePFForm.Invoke(m_StatePFForm.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed Then
            m_StatePFForm.Invoke(m_StatePFForm.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
        'L'appel à cette fonction indique qu'aucune donnée du formulaire doit être chargée
    End Sub

    ''' <summary>
    ''' Translation is invoked before presentation, so the presentation step works on controls that
    ''' already carry their translated text.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed Then
            m_StatePFForm.Invoke(m_StatePFForm.Translate_F_StatePFDelegate, m_StatePFForm)
            m_StatePFForm.Invoke(m_StatePFForm.Presentation_F_StatePFDelegate, m_StatePFForm)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the load and reload members, this assigns the date picker directly instead of going
    ''' through Invoke.
    ''' </summary>
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
        If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed Then
            m_StatePFForm.oDTP_DateReference.Value = Date.Today
        End If
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        ' L'appel à cette fonction indique que les données du formulaire doivent être rechargées
    End Sub

    ''' <summary>
    ''' Reads entries separated by ';'. Each entry is split on the slash; the part before it must
    ''' equal the portfolio title, and the part after it is a comma-separated list of key=value
    ''' pairs. For example, title/list=2,date= sets the combo index to 2 and the date to today.
    ''' Entries with another title, or without a slash, are ignored.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Dim stParamSplitedByDot() As String
        Dim stParamSplitedBySlash() As String
        Dim stParamSplitedByPipe() As String
        Dim stParamSplitedByComma() As String
        Dim stParamSplitedByEqual() As String

        Try
            ' Returns without doing anything when the form is unusable or the parameter string is
            ' Nothing or empty.
            If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed AndAlso Not stParameters = Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                stParamSplitedByDot = stParameters.Split(";"c)
                For Each stSousParam As String In stParamSplitedByDot
                    stParamSplitedBySlash = stSousParam.Split(GlobalVariablesStrings.g_OneCharSlash)
                    ' The text before the slash may hold several bar-separated fields; only the
                    ' first, trimmed, is compared with the title.
                    stParamSplitedByPipe = stParamSplitedBySlash(0).Trim.Split(GlobalVariablesStrings.g_OneCharVertical)
                    Select Case stParamSplitedByPipe(0).Trim
                        Case GlobalVariablesTitles.TitleStatePortFolio
                            If stParamSplitedBySlash.Length > 1 Then
                                stParamSplitedByComma = stParamSplitedBySlash(1).Trim.Split(GlobalVariablesStrings.g_OneCharComma)
                                For Each stSousSousParam As String In stParamSplitedByComma
                                    stParamSplitedByEqual = stSousSousParam.Split(GlobalVariablesStrings.g_OneCharEqual)
                                    ' Pairs without an equals sign are skipped silently, and keys
                                    ' other than the two handled below are ignored.
                                    If stParamSplitedByEqual.Length > 1 Then
                                        ' The shared flag is raised just before a control is
                                        ' changed and lowered just after. The Catch block also
                                        ' lowers it, so an exception cannot leave it set.
                                        StatePFVariable.bGlobalInProgress = True

                                        Select Case stParamSplitedByEqual(0).Trim
                                            Case GlobalVariablesTitles.TitleListTable
                                                ' A value that is not numeric makes the conversion
                                                ' throw. The Catch block then reports it, and any
                                                ' pairs after it are not applied.
                                                m_StatePFForm.TSCB_StatePF_Live.SelectedIndex = CType(stParamSplitedByEqual(1).Trim, Integer)
                                            Case GlobalVariablesTitles.TitleDtpDateReference
                                                ' An empty date value means today, which matches
                                                ' ReturnParametersSelected leaving the date out when
                                                ' it equals today.
                                                If stParamSplitedByEqual(1).Trim <> String.Empty Then
                                                    m_StatePFForm.oDTP_DateReference.Value = BddMod.FormatDate_BddToDate(stParamSplitedByEqual(1).Trim)
                                                Else
                                                    m_StatePFForm.oDTP_DateReference.Value = Date.Today
                                                End If
                                        End Select

                                        StatePFVariable.bGlobalInProgress = False
                                    End If
                                Next
                            End If

                    End Select
                Next
            End If
        Catch ex As Exception
            StatePFVariable.bGlobalInProgress = False
            ' Errors are shown in a dialog with the message and stack trace, and are not passed
            ' back to the host.
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GlobalVariablesTitles.TitleStatePortFolio, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the portfolio title and "/", then the live key and combo index, in the form
    ''' ApplyParameters reads. The reference date is appended only when it differs from today, so
    ''' a date equal to today is not saved. Returns an empty string when the form is not usable.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Dim stParam As String

        If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed Then
            stParam = GlobalVariablesTitles.TitleStatePortFolio + GlobalVariablesStrings.g_OneCharSlash + GlobalVariablesTitles.TitleListTable + GlobalVariablesStrings.g_OneCharEqual + CType(m_StatePFForm.TSCB_StatePF_Live.SelectedIndex, String)

            ' Compares only the date part of the picker value, so a time component on the same day
            ' still counts as today and nothing is appended.
            If m_StatePFForm.oDTP_DateReference.Value.Date <> Date.Today Then _
                stParam += GlobalVariablesStrings.g_OneCharComma + GlobalVariablesTitles.TitleDtpDateReference + GlobalVariablesStrings.g_OneCharEqual + BddMod.FormatDate_DateToBdd(m_StatePFForm.oDTP_DateReference.Value)

            Return stParam
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' The sub-plugin index is ignored. All instances read and write the one shared string in
    ''' StatePFSetting.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return StatePFSetting.stParametersSaved
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
        StatePFSetting.stParametersSaved = stParameters
    End Sub

    ''' <summary>
    ''' Expects the child form to hold exactly two controls, with the tree grid at index 0. With no
    ''' selected row, SelectedRows(0) throws; the error is shown and Nothing is returned.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        Dim oTreeView As TreeGridView

        Try
            If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed AndAlso m_StatePFForm.Controls.Count = 2 Then
                Dim oNode As TreeGridNode
                oTreeView = CType(m_StatePFForm.Controls(0), TreeGridView)
                oNode = CType(oTreeView.SelectedRows(0), TreeGridNode)
                ' The node's Tag is returned cast to TSTag, so a Tag of another type also ends in
                ' the Catch block.
                Return CType(oNode.Tag, TSTag)
            End If

            Return Nothing
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GlobalVariablesTitles.TitleStatePortFolio, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the grid's live Nodes collection rather than a copy, so the caller sees later
    ''' changes to the tree.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        Dim oTreeView As TreeGridView

        Try
            If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed AndAlso m_StatePFForm.Controls.Count = 2 Then
                oTreeView = CType(m_StatePFForm.Controls(0), TreeGridView)
                Return oTreeView.Nodes
            End If

            Return Nothing
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GlobalVariablesTitles.TitleStatePortFolio, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the tree grid control itself under the same two-control check, or Nothing when that
    ''' check fails.
    ''' </summary>
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        Dim oTreeView As TreeGridView

        Try
            If Not m_StatePFForm Is Nothing AndAlso m_StatePFForm.IsHandleCreated AndAlso Not m_StatePFForm.Disposing AndAlso Not m_StatePFForm.IsDisposed AndAlso m_StatePFForm.Controls.Count = 2 Then
                oTreeView = CType(m_StatePFForm.Controls(0), TreeGridView)
                Return oTreeView
            End If

            Return Nothing
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GlobalVariablesTitles.TitleStatePortFolio, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty ' Chaîne de caractère qui contient les noms des formes qui déterminent leurs comportements par rapport à this.
    End Function


    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub

    ''' <summary>
    ''' Both the ranking and the plugin to show are identified by the portfolio title text.
    ''' </summary>
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return GlobalVariablesTitles.TitleStatePortFolio
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return GlobalVariablesTitles.TitleStatePortFolio
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub

    ''' <summary>
    ''' Lists the four tables the page uses as table, dot, access mode, joined by commas. Each of
    ''' the four is declared with Read access.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return BddMod.TSTable.Number_State + GlobalVariablesStrings.g_OneCharDot +
                    BddMod.TSTable.Read + GlobalVariablesStrings.g_OneCharComma +
                    BddMod.TSTable.products + GlobalVariablesStrings.g_OneCharDot +
                    BddMod.TSTable.Read + GlobalVariablesStrings.g_OneCharComma +
                    BddMod.TSTable.transaction + GlobalVariablesStrings.g_OneCharDot +
                    BddMod.TSTable.Read + GlobalVariablesStrings.g_OneCharComma +
                    BddMod.TSTable.Currency + GlobalVariablesStrings.g_OneCharDot +
                    BddMod.TSTable.Read
    End Function

    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    ''' <summary>
    ''' Always returns a one-element array holding 1.
    ''' </summary>
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Dim oArrayOfColumns(0) As Integer

        oArrayOfColumns(0) = 1
        Return oArrayOfColumns
    End Function

#End Region

End Class

''' <summary>
''' Holds the saved parameter text in a Shared field, so it lasts as long as the application and is
''' independent of any PluginClass instance.
''' </summary>
Public Class StatePFSetting
#Region "variable"
    Private Shared m_stParametersSaved As String = String.Empty
#End Region

#Region "Property"
    Public Shared Property stParametersSaved() As String
        Get
            Return m_stParametersSaved
        End Get
        Set(ByVal value As String)
            m_stParametersSaved = value
        End Set
    End Property
#End Region
End Class

''' <summary>
''' Module-level flag raised by ApplyParameters while it changes controls on the form.
''' </summary>
Public Module StatePFVariable
#Region "variable"
    Public bGlobalInProgress As Boolean = False
#End Region
End Module
