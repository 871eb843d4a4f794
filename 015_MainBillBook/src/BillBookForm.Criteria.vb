' Event handlers for the bill book form's search criteria: the min/max date pickers with their
' preset combos, the two amount fields with their operator combos, and key handlers that turn
' Enter into a tab. The handlers that change a filter end the same way: they ask the plugin
' returned by Get_Plugin for its checked accounts, keep one only when exactly one is checked, and
' pass it or Nothing to RefreshTransactionGrid. Two shared flags coordinate them.
' bGlobalInProgress makes handlers return early while the form changes controls itself. _isLoading
' lets a date reset proceed only after the matching picker's value has changed, or after a
' Subscribe call has forced it.
Imports GesFineBdd.BddMod

Partial Public Class BillBookForm
    Inherits Form

#Region "DELEGATE"

    Public Delegate Sub BillBookSearchDelegateHandler(ByVal bReLoadData As Boolean)

    Public Delegate Sub BillBookSearchEraseDelegateHandler(ByVal bReLoadData As Boolean, ByVal bEraseBeforeNavigation As Boolean)

    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)

    Public Delegate Sub LoadParameterDelegateHandler()

    Public Delegate Sub Presentation_F_BBMDelegateHandler(ByVal oF_BBM As BillBookForm)

    Public Delegate Sub Translate_F_BBMDelegateHandler(ByVal oF_BBM As BillBookForm)

#End Region 'DELEGATE

#Region "Criteria"

    ''' <summary>
    ''' Runs when the max-date preset changes: it persists the chosen preset, lets Get_DateMaxDTP
    ''' recompute the pickers from both combos, then reloads the grid for the active account.
    ''' </summary>
    Private Sub ApplyMaxDateSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If bGlobalInProgress Then Exit Sub
            ' CInt throws if SelectedValue is not convertible; the Catch below reports that in the
            ' message dialog instead of letting it escape the event.
            SetXml_KeyValue(StringLookup.GetString(-1841029212), CInt(GetDateMaxComboBox().SelectedValue), StringLookup.GetString(-1841029243))
            Get_DateMaxDTP(GetMinDatePicker(), GetDateMinComboBox().SelectedValue, GetMaxDatePicker(), GetDateMaxComboBox().SelectedValue, bGlobalInProgress, False)
            Dim oActiveAccount As AccountHolder = Nothing
            Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
            Dim sdumyForTreeView As String = Nothing
            ' sdumyForTreeView only fills the argument slot; its value is not read afterwards.
            Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
            ' Zero or several checked accounts leave oActiveAccount as Nothing. For example, with
            ' three accounts checked the grid is refreshed with Nothing, and with exactly one it
            ' is refreshed for that account.
            If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
                oActiveAccount = oAccountList(0)
            End If
            RefreshTransactionGrid(oActiveAccount)
        Catch ex As Exception
            ' The dialog shows the message plus the stack trace, under the same lookup string used
            ' as the section argument to SetXml_KeyValue.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the min-date preset back to its first entry and reloads the grid. It runs only when
    ''' _isLoading is True, meaning the picker changed or SubscribeMinDatePicker forced the call.
    ''' </summary>
    Private Sub ResetMinDateFilter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If bGlobalInProgress OrElse _isLoading = False Then Exit Sub
            ' While this is True, OnMinDateValueChanged and the other handlers here that check it
            ' return early, so the index change below does not start a second refresh or set
            ' _isLoading.
            bGlobalInProgress = True
            GetDateMinComboBox().SelectedIndex = 0
            GetDateMinComboBox().Invalidate()
            'the date is not checked so uncheck it 
            If Not GetMinDatePicker().Checked Then
                ' An unchecked picker means no lower bound, so 0 is stored under the min-date key
                ' in place of a preset value.
                SetXml_KeyValue(StringLookup.GetString(-1841029226), 0, StringLookup.GetString(-1841029243))
            End If
            ' Cleared before refreshing so that handlers raised during the reload are not
            ' suppressed.
            bGlobalInProgress = False
            Dim oActiveAccount As AccountHolder = Nothing
            Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
            Dim sdumyForTreeView As String = Nothing
            Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
            If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
                oActiveAccount = oAccountList(0)
            End If
            RefreshTransactionGrid(oActiveAccount)
            ' Cleared again so that another reset needs a new picker change or Subscribe call.
            _isLoading = False
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of ResetMinDateFilter for the upper bound. After clearing the flag it also lets
    ''' Get_DateMinDTP recompute the pickers from the min preset before the grid reloads.
    ''' </summary>
    Private Sub ResetMaxDateFilter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If bGlobalInProgress OrElse _isLoading = False Then Exit Sub
            bGlobalInProgress = True
            GetDateMaxComboBox().SelectedIndex = 0
            GetDateMaxComboBox().Invalidate()
            'the date is not checked so uncheck it 
            If Not GetMaxDatePicker().Checked Then
                SetXml_KeyValue(StringLookup.GetString(-1841029212), 0, StringLookup.GetString(-1841029243))
            End If
            bGlobalInProgress = False
            Get_DateMinDTP(GetMinDatePicker(), GetDateMinComboBox().SelectedValue, GetMaxDatePicker(), bGlobalInProgress, False)
            Dim oActiveAccount As AccountHolder = Nothing
            Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
            Dim sdumyForTreeView As String = Nothing
            Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
            If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
                oActiveAccount = oAccountList(0)
            End If
            RefreshTransactionGrid(oActiveAccount)
            _isLoading = False
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Marks that the user changed the min date; changes made while bGlobalInProgress is set are
    ''' ignored, so a reset can still tell them apart.
    ''' </summary>
    Private Sub OnMinDateValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub
        _isLoading = True
    End Sub

    Private Sub OnMaxDateValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub
        _isLoading = True
    End Sub

    ''' <summary>
    ''' Attaches the value-change tracker, then forces _isLoading so the reset that follows is not
    ''' skipped by its guard.
    ''' </summary>
    Private Sub SubscribeMinDatePicker(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler GetMinDatePicker().ValueChanged, AddressOf OnMinDateValueChanged
        _isLoading = True
        ResetMinDateFilter(Nothing, Nothing)
    End Sub

    Private Sub SubscribeMaxDatePicker(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler GetMaxDatePicker().ValueChanged, AddressOf OnMaxDateValueChanged
        _isLoading = True
        ResetMaxDateFilter(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Once detached, picker changes no longer set _isLoading, so ResetMinDateFilter exits unless
    ''' something else sets the flag.
    ''' </summary>
    Private Sub UnsubscribeMinDatePicker(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler GetMinDatePicker().ValueChanged, AddressOf OnMinDateValueChanged
    End Sub

    Private Sub UnsubscribeMaxDatePicker(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler GetMaxDatePicker().ValueChanged, AddressOf OnMaxDateValueChanged
    End Sub

    ''' <summary>
    ''' These wrappers have identical bodies; each just forwards the key event to the shared
    ''' Enter-to-tab helper for its own control.
    ''' </summary>
    Private Sub TextBoxKeyPressEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TextBoxKeyPressEnterToTabAlt(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub ComboBoxKeyEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Same account lookup and refresh as the date handlers, with no preset to persist and no flag
    ''' to change.
    ''' </summary>
    Private Sub ApplySelectedHolderOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub
        Dim oActiveAccount As AccountHolder = Nothing
        Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
        Dim sdumyForTreeView As String = Nothing
        Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
        If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
            oActiveAccount = oAccountList(0)
        End If
        RefreshTransactionGrid(oActiveAccount)
    End Sub

    Private Sub ComboBoxKeyEnterToTabAlt(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub ApplySelectedHolderOnChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub
        Dim oActiveAccount As AccountHolder = Nothing
        Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
        Dim sdumyForTreeView As String = Nothing
        Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
        If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
            oActiveAccount = oAccountList(0)
        End If
        RefreshTransactionGrid(oActiveAccount)
    End Sub

    Private Sub ComboBoxKeyEnterToTabThird(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' After the amount operator changes, Set_OperatorNUDDisplay receives both operator combos and
    ''' the second amount field, then the first amount is reformatted and the grid reloaded.
    ''' </summary>
    Private Sub SetOperatorDisplayFirst(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub
        Set_OperatorNUDDisplay(GetAmountComboBox(), GetAmountTwoComboBox(), GetAmountTwoUpDown())

        FormatTransactionFirst(Nothing, Nothing)

    End Sub

    Private Sub FormatTransactionFirst(ByVal sender As Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub

        Dim oActiveAccount As AccountHolder = Nothing
        Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
        Dim sdumyForTreeView As String = Nothing
        Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
        If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
            oActiveAccount = oAccountList(0)
        End If

        ' The account supplies two digit counts, iNbDecimalMax and iNbDecimalDisplay, so the
        ' amount field follows the active account's decimal settings.
        NUD_Format_Transaction(GetAmountUpDown(), oActiveAccount.iNbDecimalMax, oActiveAccount.iNbDecimalDisplay, bGlobalInProgress)

        RefreshTransactionGrid(oActiveAccount)

    End Sub

    Private Sub NumericKeyDecimalSeparatorFirst(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericKeyEnterToTabFirst(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Passes FormType.BillBook so the shared selection helper knows which form's amount field it
    ''' is handling.
    ''' </summary>
    Private Sub SelectNumericFirst(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(GetAmountUpDown(), FormType.BillBook)
    End Sub

    Private Sub ComboBoxKeyEnterToTabFourth(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Identical to SetOperatorDisplayFirst except that it reformats the second amount field.
    ''' </summary>
    Private Sub SetOperatorDisplaySecond(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub
        Set_OperatorNUDDisplay(GetAmountComboBox(), GetAmountTwoComboBox(), GetAmountTwoUpDown())

        FormatTransactionSecond(Nothing, Nothing)

    End Sub

    Private Sub FormatTransactionSecond(ByVal sender As Object, ByVal e As System.EventArgs)
        If bGlobalInProgress Then Exit Sub

        Dim oActiveAccount As AccountHolder = Nothing
        Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
        Dim sdumyForTreeView As String = Nothing
        Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
        If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
            oActiveAccount = oAccountList(0)
        End If

        ' Same formatting as for the first amount, applied to GetAmountTwoUpDown with the active
        ' account's decimal counts.
        NUD_Format_Transaction(GetAmountTwoUpDown(), oActiveAccount.iNbDecimalMax, oActiveAccount.iNbDecimalDisplay, bGlobalInProgress)

        RefreshTransactionGrid(oActiveAccount)

    End Sub

    Private Sub NumericKeyDecimalSeparatorSecond(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericKeyEnterToTabSecond(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub SelectNumericSecond(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(GetAmountTwoUpDown(), FormType.BillBook)
    End Sub

    Private Sub TextBoxKeyPressEnterToTabThird(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
#End Region 'Criteria

#Region "AccountSelection"

    Private Sub ApplySelectedHolderWhenTableLoaded(ByVal sender As Object, ByVal e As System.EventArgs)
        'Do not launch this routine if we are initializing the frame
        If bGlobalInProgress OrElse oDataSetMain.Tables(StringLookup.GetString(-1841029692)) Is Nothing Then Exit Sub
        ' Looks up the single checked account and refreshes, as the other criteria handlers do;
        ' the table check above works because DataTableCollection returns Nothing for an unknown
        ' name, so the routine waits until that table exists.
        Dim oActiveAccount As AccountHolder = Nothing
        Dim oPluginIn As PluginUIInterface.IPlugin = Get_Plugin(StringLookup.GetString(-1841035193), True)
        Dim sdumyForTreeView As String = Nothing
        Dim oAccountList() As AccountHolder = oPluginIn.ReturnCheckedItem(sdumyForTreeView)
        If Not oAccountList Is Nothing AndAlso oAccountList.Length = 1 Then
            oActiveAccount = oAccountList(0)
        End If
        RefreshTransactionGrid(oActiveAccount)
    End Sub

#End Region 'AccountSelection


End Class
