' Embeds an F_StateTS form inside this plugin as a borderless, docked child and exposes it to a
' host through IPlugin. The first ReturnPlugin call runs Init_Form, which creates missing
' "MainStateTS" XML options, resets out-of-range ones and then builds and shows the form. Later
' host calls reach the form only when its handle exists and it is not being disposed, and they run
' form work through Invoke on the form's thread. StateTSSetting holds shared state that outlives
' any one call: the saved parameter string and the "only last period" flag. ApplyParameters and
' ReturnParametersSelected read and write the same "MainStateTS/key=value,..." text.
Imports GesFineBdd.BddMod
Imports GesFineMsg.MessModule
Imports GesFineIcon.IconModule
Imports PluginUIInterface
Imports AdvancedDataGridView


Public Class PluginClass
    Implements IPlugin

    ''' <summary>
    ''' Stays Nothing until Init_Form runs, so ReturnPlugin uses it as the "already built" marker
    ''' and every other member uses it as the first guard.
    ''' </summary>
    Private oForm As F_StateTS = Nothing
    Private Sub Init_Form()
        Dim iIndexOfCashFlow As Integer
        Dim iCashFlowFlag As Integer
        Dim iPaidGainsFlag As Integer
        Dim stColumnsNameCashFlow As String
        Dim stColumnsNamePaidGains As String
        ' The returned pattern is filled with the section name and the key through String.Format,
        ' so each option is looked up by both.
        Dim stPathXml_Options As String = Get_PathXmlSearch()

        ' Each missing key gets a default before any GetXml_Key read below, so those reads always
        ' find a node to read.
        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "IndexOfCashFlow")) Is Nothing Then
            SetXml_KeyValue("IndexOfCashFlow", 0, "MainStateTS")
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "CashFlowFlag")) Is Nothing Then
            SetXml_KeyValue("CashFlowFlag", 0, "MainStateTS")
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "PaidGainsFlag")) Is Nothing Then
            SetXml_KeyValue("PaidGainsFlag", 1, "MainStateTS")
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "Order0Column")) Is Nothing Then
            SetXml_KeyValue("Order0Column", 0, "MainStateTS")
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "Order0Way")) Is Nothing Then
            SetXml_KeyValue("Order0Way", 1, "MainStateTS")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "DGV_ColumnsCollectionCashFlow")) Is Nothing Then
            SetXml_KeyValue("DGV_ColumnsCollectionCashFlow", String.Empty, "MainStateTS")
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stPathXml_Options, "MainStateTS", "DGV_ColumnsCollectionPaidGains")) Is Nothing Then
            SetXml_KeyValue("DGV_ColumnsCollectionPaidGains", String.Empty, "MainStateTS")
        End If

        'Initialisation du form
        oForm = New F_StateTS()
        ' A Form can only be added to another control's Controls collection once TopLevel is
        ' False, so that property is set before Controls.Add.
        Me.SuspendLayout()
		'
		'F_StateTS
		'
        oForm.TopLevel = False
        oForm.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oForm)
		oForm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResumeLayout(False)

        ' IndexOfCashFlow is kept only in 1..2. Any other stored value, for example 3 or -1, is
        ' rewritten as 0.
        iIndexOfCashFlow = GetXml_KeyInteger(XmlDocReference, "IndexOfCashFlow", "MainStateTS")
        If iIndexOfCashFlow > 2 OrElse iIndexOfCashFlow < 1 Then
            SetXml_KeyValue("IndexOfCashFlow", 0, "MainStateTS")
        End If
        iCashFlowFlag = GetXml_KeyInteger(XmlDocReference, "CashFlowFlag", "MainStateTS")
        If iCashFlowFlag > 1 OrElse iCashFlowFlag < 0 Then
            SetXml_KeyValue("CashFlowFlag", 0, "MainStateTS")
        End If
        ' iCashFlowFlag is reused here to check Order0Column, which is allowed only 0..1 and reset
        ' to 0 otherwise.
        iCashFlowFlag = GetXml_KeyInteger(XmlDocReference, "Order0Column", "MainStateTS")
        If iCashFlowFlag > 1 OrElse iCashFlowFlag < 0 Then
            SetXml_KeyValue("Order0Column", 0, "MainStateTS")
        End If
        iPaidGainsFlag = GetXml_KeyInteger(XmlDocReference, "PaidGainsFlag", "MainStateTS")
        If iPaidGainsFlag > 5 OrElse iPaidGainsFlag < 0 Then
            SetXml_KeyValue("PaidGainsFlag", 1, "MainStateTS")
        End If
        ' iPaidGainsFlag is reused here to check Order0Way, which is allowed 0..5 and reset to 1
        ' otherwise.
        iPaidGainsFlag = GetXml_KeyInteger(XmlDocReference, "Order0Way", "MainStateTS")
        If iPaidGainsFlag > 5 OrElse iPaidGainsFlag < 0 Then
            SetXml_KeyValue("Order0Way", 1, "MainStateTS")
        End If

        ' The expected column count is the number of "|"-separated entries in the default list, so
        ' a default of "A|B|C" passes 3. When DGV_Ctrl_DisplayColumn returns False for the stored
        ' string, the whole default list replaces it.
        stColumnsNameCashFlow = GetXml_KeyString(XmlDocReference, "DGV_ColumnsCollectionCashFlow", "MainStateTS")
        If Not DGV_Ctrl_DisplayColumn(ColumnDefault.StateTSCashFlow.Split("|"c).Length, stColumnsNameCashFlow) Then
            SetXml_KeyValue("DGV_ColumnsCollectionCashFlow", ColumnDefault.StateTSCashFlow, "MainStateTS")
        End If
        stColumnsNamePaidGains = GetXml_KeyString(XmlDocReference, "DGV_ColumnsCollectionPaidGains", "MainStateTS")
        If Not DGV_Ctrl_DisplayColumn(ColumnDefault.StateTSPaidGains.Split("|"c).Length, stColumnsNamePaidGains) Then
            SetXml_KeyValue("DGV_ColumnsCollectionPaidGains", ColumnDefault.StateTSPaidGains, "MainStateTS")
        End If

        ' Handlers are wired first, then texts are translated, then presentation is applied, all
        ' before Show. ReloadUserInterface repeats the last two steps in the same order.
        oForm.Handler_F_StateTS()
        oForm.Translate_F_StateTS(oForm)
        oForm.Presentation_F_StateTS(oForm)

        ' The help link is read with an empty section name, unlike the "MainStateTS" options
        ' above.
        oForm.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "Link_OuverturePlanning", String.Empty)
        oForm.Show()

        ' The plugin itself is also made a borderless non-top-level window so that the host can
        ' embed it like the inner form.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the form only on the first call. Later calls return the same instance without
    ''' rereading the options.
    ''' </summary>
    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin
        If oForm Is Nothing Then
            Init_Form()
        End If
        Return Me
    End Function

    ''' <summary>
    ''' LoadDataAll, LoadData1 and LoadData2 behave the same way: the integer is cast to RefreshType
    ''' and passed to LoadMainDelegate through Invoke. Before ReturnPlugin, or after the form is
    ''' disposed, the call does nothing.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) _
         Implements IPlugin.LoadDataAll
        If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) _
        Implements IPlugin.LoadData1
        If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) _
        Implements IPlugin.LoadData2
        If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Ignores this refresh request.
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) _
        Implements IPlugin.LoadDataNo
    End Sub

    ''' <summary>
    ''' Runs translation and then presentation through Invoke on the form's thread. It is skipped
    ''' when the form is unavailable.
    ''' </summary>
    Public Sub ReloadUserInterface() _
        Implements IPlugin.ReloadUserInterface
        If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.Translate_F_StateTSDelegate, oForm)
            oForm.Invoke(oForm.Presentation_F_StateTSDelegate, oForm)
        End If
    End Sub

    ''' <summary>
    ''' Both this method and ResetData do nothing.
    ''' </summary>
    Public Sub ReloadDateToday() _
        Implements IPlugin.ReloadDateToday
    End Sub
    Public Sub ResetData() _
        Implements IPlugin.ResetData
    End Sub

    ''' <summary>
    ''' Expects entries separated by ";", each shaped like "Section|.../key=value,key=value". For
    ''' "MainStateTS/IndexOfCashFlow=2,Limit3=1", the section token matches, so the data combo gets
    ''' value 2 and DisplayOnlyLastPeriod becomes True. Entries for other sections, entries without
    ''' "/", and pairs without "=" are skipped.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) _
        Implements IPlugin.ApplyParameters
        Dim stTempTab As String()
        Dim stTempTab2 As String()
        Dim stTempTab3 As String()
        Dim stTempTab4 As String()
        Try
            If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                stTempTab = stParameters.Split(";"c)
                For Each stTemp As String In stTempTab
                    stTempTab2 = stTemp.Split("/"c)
                    stTempTab3 = stTempTab2(0).Trim.Split("|"c)
                    If stTempTab3(0).Trim = "MainStateTS" AndAlso stTempTab2.Length > 1 Then
                        stTempTab3 = stTempTab2(1).Trim.Split(","c)
                        For Each stTempInsideParameters As String In stTempTab3
                            stTempTab4 = stTempInsideParameters.Split("="c)
                            If stTempTab4.Length > 1 Then
                                ' The flag is raised around each single assignment and lowered
                                ' right after it. If the value is not an integer, CInt throws, the
                                ' Catch lowers the flag, and the remaining pairs are not applied.
                                bGlobalInProgress = True
                                Select Case stTempTab4(0).Trim
                                    Case "IndexOfCashFlow"
                                        ' The data combo is matched by SelectedValue, while the
                                        ' period and group combos are matched by SelectedIndex.
                                        oForm.TSCB_StateTSData.ComboBox.SelectedValue = CInt(stTempTab4(1).Trim)
                                    Case "RegimeTva_is", "RegimeTva_bic"
                                        oForm.TSCB_StateTSPeriod.SelectedIndex = CInt(stTempTab4(1).Trim)
                                    ' Either period key name and the group key are accepted, which
                                    ' matches the key names that ReturnParametersSelected can
                                    ' write.
                                    Case "Classification", "Classification"
                                        oForm.TSCB_StateTSGroup.SelectedIndex = CInt(stTempTab4(1).Trim)
                                    Case "Limit3"
                                        ' Only 0 turns the flag off. Any other integer turns it
                                        ' on.
                                        If CInt(stTempTab4(1).Trim) = 0 Then
                                            StateTSSetting.DisplayOnlyLastPeriod = False
                                        Else
                                            StateTSSetting.DisplayOnlyLastPeriod = True
                                        End If
                                End Select
                                bGlobalInProgress = False
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MainStateTS", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Produces the text that ApplyParameters parses. With PaidGains selected, period index 1,
    ''' group index 0 and the flag True, it gives
    ''' "MainStateTS/IndexOfCashFlow=&lt;value&gt;,RegimeTva_bic=1,Classification=0,Limit3="
    ''' followed by Get_BoolToSQL(True). It returns an empty string when the form is unavailable.
    ''' </summary>
    Public Function ReturnParametersSelected() As String _
       Implements IPlugin.ReturnParametersSelected

        Dim iIndexOfCashFlow As StateTSData
        Dim stRegimeTva As String = "RegimeTva_is"
        Dim stGroupeBy As String = "Classification"
        If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            iIndexOfCashFlow = CInt(oForm.TSCB_StateTSData.ComboBox.SelectedValue)
            ' The period key becomes RegimeTva_bic only for PaidGains and stays RegimeTva_is
            ' otherwise. The group key is Classification in both cases.
            If iIndexOfCashFlow = StateTSData.PaidGains Then
                stRegimeTva = "RegimeTva_bic"
                stGroupeBy = "Classification"
            End If

            Return "MainStateTS/IndexOfCashFlow=" & CInt(oForm.TSCB_StateTSData.ComboBox.SelectedValue) & "," _
                & stRegimeTva & "=" & oForm.TSCB_StateTSPeriod.SelectedIndex & "," _
                & stGroupeBy & "=" & oForm.TSCB_StateTSGroup.SelectedIndex & "," _
                & "Limit3=" & Get_BoolToSQL(StateTSSetting.DisplayOnlyLastPeriod)
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' The sub-plugin index is ignored, so every index returns the one shared string that
    ''' DefineParametersSaved last stored.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String _
       Implements IPlugin.ReturnParametersSaved
        Return StateTSSetting.stParametersSaved
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) _
      Implements IPlugin.DefineParametersSaved
        StateTSSetting.stParametersSaved = stParameters
    End Sub

    ''' <summary>
    ''' Treats the form's first child control as the TreeGridView. It returns the Tag of the first
    ''' selected row as a TSStateTag, or Nothing when no row is selected or the form is unavailable.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Dim TreeGrid_DataGridView As TreeGridView

        If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            TreeGrid_DataGridView = CType(oForm.Controls(0), TreeGridView)
            If TreeGrid_DataGridView.SelectedRows.Count > 0 Then
                With CType(TreeGrid_DataGridView.SelectedRows(0), TreeGridNode)
                    Return CType(.Tag, TSStateTag)
                End With
            End If
        End If
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the grid's Nodes only when the form has exactly two child controls. Any exception is
    ''' shown in a dialog with its stack trace, and Nothing is returned.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        Dim TreeGrid_DataGridView As TreeGridView
        Try
            If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed AndAlso oForm.Controls.Count = 2 Then
                TreeGrid_DataGridView = CType(oForm.Controls(0), TreeGridView)
                Return TreeGrid_DataGridView.Nodes
            End If
            Return Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MainStateTS", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same two-control check as ReturnAllItems but returns the grid control itself.
    ''' </summary>
    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        Try
            If oForm IsNot Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed AndAlso oForm.Controls.Count = 2 Then
                Return CType(oForm.Controls(0), TreeGridView)
            End If
            Return Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MainStateTS", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' An empty string is returned here and by ReturnIndexAndDisplayNamesOfSubPlugin.
    ''' </summary>
    Public Function ReturnNamesOfFormsDependingHolder() As String _
        Implements IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String _
        Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) _
        Implements IPlugin.SelectSubMainPlugin

    End Sub
    ''' <summary>
    ''' Fixed values that the host reads: ranking "2" and "TvaGroup" as the selection to show.
    ''' </summary>
    Public Function ReturnRanking() As String _
        Implements IPlugin.ReturnRanking
        Return "2"
    End Function

    Public Function ReturnPluginSelectToShow() As String _
       Implements IPlugin.ReturnPluginSelectToShow
        Return "TvaGroup"
    End Function

    ''' <summary>
    ''' Multi-mode ticking is reported as off, and ApplyMultiModeTicking ignores its arguments.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean _
       Implements IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) _
       Implements IPlugin.ApplyMultiModeTicking

    End Sub

    ''' <summary>
    ''' A fixed comma-separated list of the database tables this plugin reports as associated with
    ''' it.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String _
       Implements IPlugin.ReturnTablesBddAssociated
        Return "Tva_gp, Tva_ligne, Tva_article, Infociel, Silver"
    End Function
    ''' <summary>
    ''' OpenForm1, OpenForm2 and OpenForm3 open nothing and return Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object _
        Implements IPlugin.OpenForm1
        Return Nothing
    End Function
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object _
        Implements IPlugin.OpenForm2
        Return Nothing
    End Function
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object _
        Implements IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) _
        Implements IPlugin.ChangeCursor

    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg As Object() = Nothing) As Object _
           Implements IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object _
          Implements IPlugin.ReturnControl
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the stored option, not the live combo. A stored 2 gives the column collection order
    ''' {0, 1}, and any other value gives {1, 0}.
    ''' </summary>
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        If GetXml_KeyInteger(XmlDocReference, "IndexOfCashFlow", "MainStateTS") = 2 Then
            Return New Integer() {0, 1}
        Else
            Return New Integer() {1, 0}
        End If
    End Function
End Class
''' <summary>
''' Shared properties, so each value is held once and seen by every caller. ApplyParameters writes
''' DisplayOnlyLastPeriod and ReturnParametersSelected reads it.
''' </summary>
Public Class StateTSSetting
    Private Shared m_stParametersSaved As String = String.Empty
    Public Shared Property stParametersSaved() As String
        Get
            Return m_stParametersSaved
        End Get
        Set(ByVal value As String)
            m_stParametersSaved = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as CashFlow until something assigns it.
    ''' </summary>
    Private Shared m_oStateTSData As StateTSData = StateTSData.CashFlow
    Public Shared Property oStateTSData() As StateTSData
        Get
            Return m_oStateTSData
        End Get
        Set(ByVal value As StateTSData)
            m_oStateTSData = value
        End Set
    End Property
    Private Shared m_DisplayOnlyLastPeriod As Boolean = False
    Public Shared Property DisplayOnlyLastPeriod() As Boolean
        Get
            Return m_DisplayOnlyLastPeriod
        End Get
        Set(ByVal value As Boolean)
            m_DisplayOnlyLastPeriod = value
        End Set
    End Property
End Class
''' <summary>
''' A module-level public flag, visible to any code in the project. ApplyParameters keeps it True
''' only while it assigns a combo selection or the period flag.
''' </summary>
Public Module StateTSVariable
    Public bGlobalInProgress As Boolean = False
End Module
