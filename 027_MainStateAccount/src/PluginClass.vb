''' <summary>
''' Connects the oStateA form to a host through the IPlugin interface, turning each host request
''' into work on that form. Before touching oStateA, most members check that it exists, has a window
''' handle and is not being disposed. Loads and interface refreshes run on the form's thread through
''' Invoke. Settings are passed as delimited text: ApplyParameters reads the default currency, the
''' display combo index and the reference date from the host's string, and ReturnParametersSelected
''' writes the same three values back out. Grid queries read oStateA's first control, and only when
''' the form holds exactly two controls.
''' </summary>
Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    Public Function ReturnPlugin() As Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        ' InitializeComponent runs only while oStateA is still Nothing, and the same instance is
        ' returned to the host on every call.
        If oStateA Is Nothing Then Call InitializeComponent()
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' Invoke needs a created handle and fails on a disposed form, so in those states the host
        ' call is dropped without error; most members below use this same guard.
        If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True Then Exit Sub
        ' Invoke waits until each delegate has run on the form's thread, so parameters are loaded
        ' before the main load starts.
        oStateA.Invoke(oStateA.LoadParameterDelegate)
        ' CType does not check the host's integer against RefreshType, so any integer reaches the
        ' delegate as is.
        oStateA.Invoke(oStateA.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        ' Unlike LoadDataAll and LoadData2, this reloads only the main data and keeps the
        ' parameters already loaded.
        If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True Then Exit Sub
        oStateA.Invoke(oStateA.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True Then Exit Sub
        oStateA.Invoke(oStateA.LoadParameterDelegate)
        oStateA.Invoke(oStateA.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True Then Exit Sub
        ' The form is translated first and then laid out, with oStateA passed as the argument to
        ' each delegate.
        oStateA.Invoke(oStateA.Translate_F_StateADelegate, oStateA)
        oStateA.Invoke(oStateA.Presentation_F_StateADelegate, oStateA)
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
        If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True Then Exit Sub
        ' Date.Today has no time part, so ReturnParametersSelected treats this value as today and
        ' leaves the date out of its string.
        oStateA.oDTP_DateReference.Value = Date.Today
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
    End Sub

    ''' <summary>
    ''' Parses entries separated by ';'. Each entry has the form "name|…/key=value,key=value".
    ''' Example: "X|a / k=v , j=" gives the name "X", then the pairs ("k","v") and ("j",""), after
    ''' trimming. Entries without '/' are skipped, and so are pairs without '='. Only the text
    ''' before a second '=' is kept as the value.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Dim sParametersByPlugin() As String
        Dim sParametersNamePlugin() As String
        Dim sArgument() As String
        Dim stParameter As String
        Dim sLevelOfParameters() As String
        Dim sParameter() As String
        Dim stParameterName As String

        Try
            If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True OrElse stParameters = Nothing OrElse stParameters = String.Empty OrElse stParameters = String.Empty Then Exit Sub
            sParametersByPlugin = stParameters.Split(";"c)
            For Each stParameter In sParametersByPlugin
                sLevelOfParameters = stParameter.Split("/"c)
                sParametersNamePlugin = sLevelOfParameters(0).Trim.Split("|"c)
                ' Only entries whose name matches PluginNameMain are applied. Entries for other
                ' plugins are ignored.
                If sParametersNamePlugin(0).Trim = Strings.ao(-1013558619) AndAlso sLevelOfParameters.Length > 1 Then
                    sArgument = sLevelOfParameters(1).Trim.Split(","c)
                    For Each stParameterName In sArgument
                        sParameter = stParameterName.Split("="c)
                        If sParameter.Length > 1 Then
                            ' bGlobalInProgress stays True only while one value is being assigned.
                            ' Keys that match no case still set it and then clear it.
                            bGlobalInProgress = True
                            Select Case sParameter(0).Trim
                                Case Strings.ao(-1013561424)
                                    StateASetting.CurrencyDefault = sParameter(1).Trim
                                Case Strings.ao(-1013561405)
                                    ' CInt fails on non-numeric text, and an index outside the
                                    ' combo's range also fails. Either error leaves the loop and
                                    ' goes to the Catch block, so later pairs are not applied.
                                    oStateA.DisplayComboBox().SelectedIndex = CInt(sParameter(1).Trim)
                                Case Strings.ao(-1013561378)
                                    If sParameter(1).Trim <> String.Empty Then
                                        ' A non-empty value is converted from the database date
                                        ' format. An empty value resets the reference date to
                                        ' today.
                                        oStateA.oDTP_DateReference.Value = GesFineBdd.BddMod.FormatDate_BddToDate(sParameter(1).Trim)
                                    Else
                                        oStateA.oDTP_DateReference.Value = Date.Today
                                    End If
                            End Select
                            bGlobalInProgress = False
                        End If
                    Next
                End If
            Next
        Catch Ex As Exception
            ' The flag is cleared here as well, so an error in the middle of an assignment does
            ' not leave it set for other code.
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, Strings.ao(-1013558619), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Dim stOption As String
        If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True Then Return String.Empty
        stOption = Strings.ao(-1013561365)
        ' The date is added only when it differs from today, so a selection saved on the current
        ' day does not store a fixed date.
        If oStateA.oDTP_DateReference.Value.Date <> Date.Today Then stOption &= GesFineBdd.BddMod.FormatDate_DateToBdd(oStateA.oDTP_DateReference.Value)
        ' The output joins the default currency, the combo index and the optional date, placing
        ' constant separators between them.
        Return Strings.ao(-1013561598) & StateASetting.CurrencyDefault & Strings.ao(-1013561570) & CStr(oStateA.DisplayComboBox().SelectedIndex) & stOption
    End Function

    ''' <summary>
    ''' iIndexOfSubPlugin is not used here. Every sub-plugin index shares the single slot in
    ''' StateASetting, and DefineParametersSaved also writes to that slot.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        'Récupère les paramétrés sauvegardés
        Return StateASetting.stParametersSaved
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
        'Sauvegarde les paramétrés
        StateASetting.stParametersSaved = stParameters
    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        'Retour d'une valeur contextuelle par rapport au plugin ou rien si non utilisé
        Try
            ' The grid is expected to be the first control only when the form holds exactly two
            ' controls. In any other layout, Nothing is returned.
            If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True OrElse oStateA.Controls.Count <> 2 Then Return Nothing
            Dim dgv_Observer As AdvancedDataGridView.TreeGridView = oStateA.Controls.Item(0)
            ' When no row is selected, SelectedRows(0) throws. The error is shown to the user and
            ' Nothing is returned.
            Dim Item As AdvancedDataGridView.TreeGridNode = dgv_Observer.SelectedRows(0)
            Dim oData As GesFineBdd.BddMod.AccountHolder
            ' If a row's Tag is not an AccountHolder, the conversion fails and the Catch block
            ' below handles it.
            oData = Item.Tag
            Return oData
        Catch Ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, Strings.ao(-1013558619), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        'Retour d'une collection d'item valide ou rien si non utilisé
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        Try
            If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True OrElse oStateA.Controls.Count <> 2 Then Return Nothing
            Dim dgv_Observer As AdvancedDataGridView.TreeGridView = oStateA.Controls.Item(0)
            ' Returns the grid's own Nodes collection, not a copy, so the caller sees later
            ' changes to the tree.
            Return dgv_Observer.Nodes
        Catch Ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, Strings.ao(-1013558619), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        Try
            If oStateA Is Nothing OrElse oStateA.IsHandleCreated = False OrElse oStateA.Disposing = True OrElse oStateA.IsDisposed = True OrElse oStateA.Controls.Count <> 2 Then Return Nothing
            ' Returns the same grid control that ReturnAllItems and ReturnSelectedItem read.
            Return CType(oStateA.Controls.Item(0), AdvancedDataGridView.TreeGridView)
        Catch Ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, Strings.ao(-1013558619), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        'Retourne une liste de nom de formulaire dépendant d'une valeur de retour
        Return String.Empty 'Ne ferme pas les formulaires lors du changement de base
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        'Retourne une liste index/nom affichée des sous plugins
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
        'Montre/Cache le sous plugin suivant l'index choisi à la position souhaitée (fenêtre / onglet / etc...)
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        'Retourne un indentifiant de position du plugin (ex : 'b' placera le plugin positionné en second dans le traitement des formulaires liés)
        Return Strings.ao(-1013561557)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        'Retourne cet identifiant de plugin si la case à cocher est cochée dans le sélecteur d'action initial
        Return Strings.ao(-1013561508)
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        'Sélection multiple dans la liste de selection de plugin
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
        'Valeur numérique dépendant de la sélection entre chaque plugin (toujours dans l'ordre voulu) 
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        'Retourne une liste de table associée à partir d'un lien 1:n (A:A-B)
        Return Strings.ao(-1013561473)
    End Function

    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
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

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Reads an integer setting from the plugin's section of XmlDocReference. A value of zero
        ' gives the column order {1, 0}, and any other value gives {0, 1}.
        If GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, Strings.ao(-1013558738), Strings.ao(-1013558619)) = 0 Then
            Return {1, 0}
        Else
            Return {0, 1}
        End If
    End Function

End Class
