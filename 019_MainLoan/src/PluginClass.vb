' Hosts the loan screen as a plugin container form that the host embeds. The first ReturnPlugin
' call runs InitApplication, which seeds missing XML settings, docks a LoanMainForm inside this
' form, applies the saved column layout to its grid, then wires, translates and presents it. Later
' refresh and reload requests from the host go through Invoke on that inner form, and only once it
' has a window handle and is not disposed. OpenForm1 asks the security plugin whether a popup is
' already visible, then either opens a new LoanForm or selects the existing one. Most other
' interface members do nothing or return Nothing or an empty string.
Imports GesFineBdd
Imports GesFineMsg
Imports PluginUIInterface

Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    ''' <summary>
    ''' Stays Nothing until InitApplication runs, so ReturnPlugin initializes once and the refresh
    ''' members skip their work before that.
    ''' </summary>
    Private _LoanMainForm As LoanMainForm

    ''' <summary>
    ''' The steps run in a fixed order: settings keys are created before they are read, and the form
    ''' is embedded before its grid columns are configured.
    ''' </summary>
    Private Sub InitApplication()
        Dim stPathXmlSearch As String = BddMod.Get_PathXmlSearch()

        ' The search path is formatted with the security section and the key name, and a missing
        ' node is created with an empty default so the reads below always find a key.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, SharedConstants.P_SecurityPI, SharedConstants.stKey_SelectedColumn)) Is Nothing Then
            BddMod.SetXml_KeyValue(SharedConstants.stKey_SelectedColumn, String.Empty, SharedConstants.P_SecurityPI)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, SharedConstants.P_SecurityPI, SharedConstants.stKey_SelectedIndexOfDirectly)) Is Nothing Then
            ' The directly-selected index defaults to 0 when no value has been saved yet.
            BddMod.SetXml_KeyValue(SharedConstants.stKey_SelectedIndexOfDirectly, 0, SharedConstants.P_SecurityPI)
        End If

        _LoanMainForm = New LoanMainForm()
        Me.SuspendLayout()
        ' WinForms refuses to add a top-level Form to another control's Controls collection, so
        ' this flag must be cleared before the Add below.
        _LoanMainForm.TopLevel = False
        _LoanMainForm.FormBorderStyle = FormBorderStyle.None
        Controls.Add(_LoanMainForm)
        _LoanMainForm.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        ' Records the default column selection for the loan grid so it can replace an invalid
        ' saved selection.
        ColumnDefault.Loan = BddMod.DGV_Reset_DisplayColumn(_LoanMainForm.DGV_Loan.Columns, -1)
        ' When the saved selection fails the check against the grid's column count, the default is
        ' written back in its place.
        If BddMod.DGV_Ctrl_DisplayColumn(_LoanMainForm.DGV_Loan.Columns.Count, BddMod.GetXml_KeyString(BddMod.XmlDocReference, SharedConstants.stKey_SelectedColumn, SharedConstants.P_SecurityPI)) = False Then
            BddMod.SetXml_KeyValue(SharedConstants.stKey_SelectedColumn, ColumnDefault.Loan, SharedConstants.P_SecurityPI)
        End If
        ' The key is read again here so that a default written just above is the one that gets
        ' applied.
        BddMod.DGV_Apply_DisplayColumn(_LoanMainForm.DGV_Loan.Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, SharedConstants.stKey_SelectedColumn, SharedConstants.P_SecurityPI), bGlobalInProgress)
        _LoanMainForm.Handler_F_LnM()

        _LoanMainForm.Translate_F_LnM(_LoanMainForm)
        _LoanMainForm.Presentation_F_LnM(_LoanMainForm)

        ' The help namespace is read from the language help key with an empty section argument,
        ' not from the security section used above.
        _LoanMainForm.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, SharedConstants.stKey_LanguageHelp, String.Empty)

        _LoanMainForm.Show()

        ' After the inner form is shown, this container also becomes borderless and non-top-level
        ' so the host can place it in its own layout.
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub

    ''' <summary>
    ''' Initialization is lazy, and the container is returned rather than the inner LoanMainForm.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        If _LoanMainForm Is Nothing Then
            Me.InitApplication()
        End If
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' Invoke throws if the handle is not yet created or the form is disposed, so the call is
        ' skipped in those states rather than raising.
        If _LoanMainForm IsNot Nothing AndAlso _LoanMainForm.IsHandleCreated AndAlso _LoanMainForm.Disposing = False AndAlso _LoanMainForm.IsDisposed = False Then
            ' Invoke blocks until the form's UI thread has run the load delegate, and the integer
            ' from the host is cast to BddMod.RefreshType for it.
            _LoanMainForm.Invoke(_LoanMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same delegate and guard as LoadDataAll, so both refresh paths load the grid the
    ''' same way.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If _LoanMainForm IsNot Nothing AndAlso _LoanMainForm.IsHandleCreated AndAlso _LoanMainForm.Disposing = False AndAlso _LoanMainForm.IsDisposed = False Then
            _LoanMainForm.Invoke(_LoanMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Also identical to LoadDataAll, so every numbered refresh request reloads the main loan data.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If _LoanMainForm IsNot Nothing AndAlso _LoanMainForm.IsHandleCreated AndAlso _LoanMainForm.Disposing = False AndAlso _LoanMainForm.IsDisposed = False Then
            _LoanMainForm.Invoke(_LoanMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

    End Sub

    ''' <summary>
    ''' Translation runs before presentation, the same order InitApplication uses, and both calls
    ''' are marshalled to the inner form's UI thread.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If _LoanMainForm IsNot Nothing AndAlso _LoanMainForm.IsHandleCreated AndAlso _LoanMainForm.Disposing = False AndAlso _LoanMainForm.IsDisposed = False Then
            _LoanMainForm.Invoke(_LoanMainForm.Translate_F_LnMDelegate, _LoanMainForm)
            _LoanMainForm.Invoke(_LoanMainForm.Presentation_F_LnMDelegate, _LoanMainForm)
        End If
    End Sub


    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday

    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData

    End Sub

    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters

    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved

    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin

    End Sub

    ''' <summary>
    ''' Tells the host which ranking group this plugin belongs to.
    ''' </summary>
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return SharedConstants.Ranking_Prestation
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return SharedConstants.P_Loan
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

    End Sub

    ''' <summary>
    ''' Names the loan-client table as the database table tied to this plugin.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return SharedConstants.stTB_Loan_Client
    End Function

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try
            ' Calls a static function in the security plugin's assembly, found in the application
            ' directory, to get the handle of an already visible popup.
            Dim oPopup As Object = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, SharedConstants.stPathPlugin_Security), SharedConstants.stFuncNameOfPlugin, "GetFormPopupVisible", New Object() {SharedConstants.P_Guarantor})

            ' A missing result or a zero handle means no popup is open, so a new LoanForm is
            ' created with the caller's parent handle.
            If oPopup Is Nothing OrElse CType(oPopup, IntPtr) = IntPtr.Zero Then
                Dim oFormPopup As New LoanForm
                oFormPopup.oHandleParent = oHandleParent
                oFormPopup.Open()
            Else
                ' Otherwise the handle is turned back into its form instance through the security
                ' plugin, and that form is selected so it comes forward.
                Dim oFormInstance As Object = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, SharedConstants.stPathPlugin_Security), SharedConstants.stFuncNameOfPlugin, "GetFormInstance", New Object() {CType(oPopup, IntPtr)})
                If oFormInstance Is Nothing = False Then
                    CType(oFormInstance, Form).Select()
                End If
            End If
            Return Nothing
        Catch ex As Exception
            ' Any failure, including a result that cannot be cast to IntPtr, is shown in a dialog
            ' with its stack trace, and the method returns Nothing as on success.
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, SharedConstants.P_SecurityPI)
            Return Nothing
        End Try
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

    ''' <summary>
    ''' Returns a single-element array holding index 1.
    ''' </summary>
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return New Integer() {1}
    End Function

End Class
