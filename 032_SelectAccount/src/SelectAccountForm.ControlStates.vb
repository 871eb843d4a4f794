' Event handlers for the account form: closing, checking that the account name is unique, opening
' the currency and classification editors, converting stored amounts, and showing or enabling
' controls by account kind. Database work goes through the shared oConnection and oDataSetMain: a
' query is loaded into a named table, read, and the table is removed again so that oDataSetMain
' does not keep it between calls. Account names and classification labels pass through a
' GesFineClass.EncryptData object, which decrypts rows before comparing them and encrypts labels
' before writing them. _hasChanges is set by the classification edit and delete handlers and read
' on close, while _isLocked stops OnTabSelectionChanged from rechecking the radio buttons while
' their own handlers move the tab. Each handler catches its exceptions and shows the message and
' stack trace in a dialog.
Imports GesFineBdd.BddMod

Partial Public Class SelectAccountForm
    Inherits Form

    'True si les données sont en cours de modification
    'True si modification de la tabs control en cours

    Private Sub OnCloseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Pending classification edits go to the plugin before Me.Close. If either update throws,
        ' the catch shows the error and Close is skipped, so the form stays open.
        Try

            ' _hasChanges is set by OnEditClassificationClick and OnDeleteClassificationClick.
            ' Adding a classification does not set it.
            If _hasChanges = True Then

                Update_PluginTables(StringLookup.ao(1398029793), False, MultiOrSingleMode.Multi)
                Update_PluginData(RefreshType.All, String.Empty)

            End If

            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ValidateAccountName(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The lookup runs only when the trimmed text differs from _originalName, ignoring
            ' case. For example, original "Savings" and typed " savings " trim to "savings",
            ' compare equal and trigger no query.
            If String.Compare(_originalName, TB_Account.Text.Trim, True) <> 0 Then

                Dim sRequestSQL As String
                Dim dr As DataRow
                Dim bExist As Boolean
                Dim oEncryptData As GesFineClass.EncryptData
                Dim sEncryptData As String

                sRequestSQL = StringLookup.ao(1398019223)

                LoadTableBddInTableDts(StringLookup.ao(1398019250), sRequestSQL, oConnection, oDataSetMain, Nothing)

                bExist = False
                ' The same object is used below to decrypt each stored name, so the check compares
                ' plain text to plain text.
                oEncryptData = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                sEncryptData = oEncryptData.EncryptData(TB_Account.Text.Trim)

                ' Each stored value is decrypted and compared with the trimmed text, ignoring
                ' case, and the loop stops at the first match. An empty table leaves bExist False.
                For Each dr In oDataSetMain.Tables(StringLookup.ao(1398019250)).Rows
                    If String.Compare(oEncryptData.DecryptData(dr(StringLookup.ao(1398019235)).ToString), TB_Account.Text.Trim, True) = 0 Then
                        bExist = True
                        Exit For
                    End If
                Next

                ' The temporary table is removed before the result is acted on, so a duplicate
                ' does not leave it in oDataSetMain.
                oDataSetMain.Tables.Remove(StringLookup.ao(1398019250))

                If bExist = True Then

                    ' On a duplicate, a modified account gets its original name back and a new
                    ' account gets an empty box. Other form types keep the typed text.
                    Select Case eFormType
                        Case FormType.Modification
                            TB_Account.Text = _originalName.Trim
                        Case FormType.Add
                            TB_Account.Text = String.Empty
                    End Select

                    ' Focus goes back to the name box before the error dialog opens, so the user
                    ' can retype as soon as the message is closed.
                    TB_Account.Select()

                    oMsg.ShowDialog(oRM.GetString(StringLookup.ao(1398019245)), oRM.GetString(StringLookup.ao(1398025978)), MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Key handling is delegated to the shared helpers: TB_KeyEnterToTab for text boxes and
    ''' CB_KeyEnterToTab for combos.
    ''' </summary>
    Private Sub OnAccountKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub OnCurrencyClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A static sub of a plugin library in the application folder is run with this form's
            ' handle. The currency combo is then rebuilt so it reflects whatever the call left
            ' behind.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026204)), StringLookup.ao(1398026190), StringLookup.ao(1398019904), New Object() {Me.Handle})

            ' The previous selection is passed back as text so it can be kept. With nothing
            ' selected, an empty string is passed.
            If CB_Currency.SelectedItem IsNot Nothing Then
                Get_CurrencyCombo(CB_Currency, False, CB_Currency.SelectedItem.ToString, AccountVariable.bGlobalInProgress)
            Else
                Get_CurrencyCombo(CB_Currency, False, String.Empty, AccountVariable.bGlobalInProgress)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnConvertAmountClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim oResult As Object = Nothing

            Dim oF_Input As New F_Input

            oF_Input.eInputType = AccountVariable.InputType.ConvertAmount
            oF_Input.oHandleParent = Me.Handle
            ' Open fills oResult. If it stays Nothing, nothing is converted.
            oF_Input.Open(oResult)

            If oResult IsNot Nothing Then

                ' DoEvents handles pending window messages, letting the form repaint after the
                ' input dialog closes and before the confirmation appears.
                Application.DoEvents()

                ' The account name is shown in upper case. Button2 (No) is the default, so
                ' pressing Enter does not start the conversion.
                If oMsg.ShowDialog(String.Format(oRM.GetString(StringLookup.ao(1398019961)), TB_Account.Text.ToUpper), oRM.GetString(StringLookup.ao(1398025978)), _
                                   MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) _
                              = Windows.Forms.DialogResult.Yes Then

                    Application.DoEvents()

                    Dim oValues() As Object
                    Dim oRateValue As Decimal
                    Dim sRequestSQL As String

                    oValues = CType(oResult, Object())

                    ' The result must be a two-item array: item 0 is an inversion flag and item 1
                    ' is the rate. Any other length does nothing.
                    If oValues.Length = 2 Then

                        oRateValue = CDec(oValues(1))

                        If CBool(oValues(0)) = True Then
                            ' With the flag set, the rate is inverted, so 4 becomes 0.25. A rate
                            ' of 0 makes Decimal division throw DivideByZeroException, which the
                            ' catch below shows.
                            oRateValue = 1 / oRateValue
                        End If

                        ' The rate is written with the invariant culture so the decimal separator
                        ' is always a dot, e.g. 0.25 and not 0,25 under a French locale. CInt
                        ' rounds NUD_NbDecimalMax.Value half to even, so 2.5 gives 2.
                        sRequestSQL = _
                            StringLookup.ao(1398019949) & oRateValue.ToString(Globalization.CultureInfo.InvariantCulture) & StringLookup.ao(1398029666) & _
                            CInt(NUD_NbDecimalMax.Value) & StringLookup.ao(1398019894) & _accountId & StringLookup.ao(1398021610)

                        ' Each added statement repeats the same rate, decimal count and _accountId
                        ' inside different surrounding text. The five statements are joined by
                        ' newlines.
                        sRequestSQL &= _
                            Environment.NewLine & _
                            StringLookup.ao(1398019884) & oRateValue.ToString(Globalization.CultureInfo.InvariantCulture) & StringLookup.ao(1398029666) & _
                            CInt(NUD_NbDecimalMax.Value) & StringLookup.ao(1398019894) & _accountId & StringLookup.ao(1398021610)

                        sRequestSQL &= _
                            Environment.NewLine & _
                            StringLookup.ao(1398020088) & oRateValue.ToString(Globalization.CultureInfo.InvariantCulture) & StringLookup.ao(1398029666) & _
                            CInt(NUD_NbDecimalMax.Value) & StringLookup.ao(1398019972) & _accountId & StringLookup.ao(1398020763)

                        sRequestSQL &= _
                            Environment.NewLine & _
                            StringLookup.ao(1398019585) & oRateValue.ToString(Globalization.CultureInfo.InvariantCulture) & StringLookup.ao(1398029666) & _
                            CInt(NUD_NbDecimalMax.Value) & StringLookup.ao(1398019628) & _accountId & StringLookup.ao(1398020763)

                        sRequestSQL &= _
                            Environment.NewLine & _
                            StringLookup.ao(1398018384) & oRateValue.ToString(Globalization.CultureInfo.InvariantCulture) & StringLookup.ao(1398029666) & _
                            CInt(NUD_NbDecimalMax.Value) & StringLookup.ao(1398018431) & _accountId & StringLookup.ao(1398020763)

                        ' All five statements go in one call. The plugin data is refreshed right
                        ' away instead of waiting for close.
                        ExecuteSQLNonQuery(sRequestSQL, oConnection, True, True, True, Nothing, String.Empty)

                        Update_PluginData(RefreshType.All, String.Empty)

                    End If

                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnCurrencyKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub OnClassificationKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub OnAddClassificationClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oResult As String = String.Empty

            Dim oParametersSQL As New ArrayList
            oParametersSQL.Add(FormType.CreationForm)
            oParametersSQL.Add(String.Empty)

            Dim OF_Classif As New F_Classif
            OF_Classif.oHandleParent = Me.Handle
            ' F_Classif opens in creation mode with an empty label and writes the entered name
            ' into oResult. An empty result means nothing is inserted.
            OF_Classif.Open(Me, oParametersSQL, oResult)

            If oResult <> String.Empty Then

                Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))

                ' The label is encrypted before it is put into the insert text, matching how
                ' stored labels are decrypted elsewhere.
                Dim sRequestSQL As String = StringLookup.ao(1398018531) & oEncryptData.EncryptData(oResult) & StringLookup.ao(1398019093)
                Dim sMessageError As String = String.Empty

                ' This call passes False as its fourth argument and collects sMessageError. On
                ' failure, that text follows the resource message after a blank line.
                If ExecuteSQLNonQuery(sRequestSQL, oConnection, True, False, True, Nothing, sMessageError) = False Then
                    oMsg.ShowDialog(oRM.GetString(StringLookup.ao(1398020738)) & Environment.NewLine & Environment.NewLine & sMessageError, StringLookup.ao(1398020790), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' The combo is rebuilt with the current SelectedValue so the selection is kept
                ' after the insert.
                Get_AccountClassificationCombo(CB_Classification, StringLookup.ao(1398026147), True, CB_Classification.SelectedValue, AccountVariable.bGlobalInProgress)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnEditClassificationClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Index 0 is the placeholder entry, so there is nothing to edit there.
            If CB_Classification.SelectedIndex > 0 Then

                Dim oResult As String = String.Empty

                Dim oParametersSQL As New ArrayList
                oParametersSQL.Add(FormType.ModificationForm)
                oParametersSQL.Add(CB_Classification.Text)

                Dim OF_Classif As New F_Classif
                OF_Classif.oHandleParent = Me.Handle
                OF_Classif.Open(Me, oParametersSQL, oResult)

                If oResult <> String.Empty Then

                    ' The flag is set before the update, so closing pushes changes to the plugin
                    ' even if the update below throws.
                    _hasChanges = True

                    Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))

                    ' SelectedValue is converted implicitly to Integer. A value that cannot
                    ' convert throws and is shown by the catch.
                    Dim iAccountClassificationId As Integer = CB_Classification.SelectedValue
                    Dim sRequestSQL As String = StringLookup.ao(1398018442) & oEncryptData.EncryptData(oResult) & StringLookup.ao(1398018474) & iAccountClassificationId & StringLookup.ao(1398021610)

                    ExecuteSQLNonQuery(sRequestSQL, oConnection, True, True, True, Nothing, String.Empty)

                    ' The combo is rebuilt with the same id selected, so the renamed entry stays
                    ' selected.
                    Get_AccountClassificationCombo(CB_Classification, StringLookup.ao(1398026147), True, CB_Classification.SelectedValue, AccountVariable.bGlobalInProgress)
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnDeleteClassificationClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            If CB_Classification.SelectedIndex > 0 Then ' Permet de supprimer l'élément "sélectionner"

                ' The confirmation shows the label in upper case, with No as the default button.
                If oMsg.ShowDialog(String.Format(oRM.GetString(StringLookup.ao(1398018115)), CB_Classification.Text.ToString.ToUpper), oRM.GetString(StringLookup.ao(1398025978)), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' The flag is set before the usage check, so even a refused deletion makes
                    ' close refresh the plugin.
                    _hasChanges = True

                    Dim iIdAccountClassif As Integer = CB_Classification.SelectedValue
                    Dim sRequestSQL As String

                    ' On vérifie qu'il n'y a pas de comptes associés à cette classification

                    sRequestSQL = StringLookup.ao(1398018166) & iIdAccountClassif & StringLookup.ao(1398021610)
                    ' Only the row count of this lookup is used: zero rows means no account uses
                    ' the classification.
                    LoadTableBddInTableDts(StringLookup.ao(1398018050), sRequestSQL, oConnection, oDataSetMain, Nothing)

                    ' The count is read before the table is removed, because the rows are gone
                    ' afterwards.
                    Dim iCount As Integer = oDataSetMain.Tables(StringLookup.ao(1398018050)).Rows.Count
                    oDataSetMain.Tables.Remove(StringLookup.ao(1398018050))

                    If iCount = 0 Then ' Si aucuns comptes associés

                        sRequestSQL = StringLookup.ao(1398018103) & iIdAccountClassif & StringLookup.ao(1398021610)

                        ExecuteSQLNonQuery(sRequestSQL, oConnection, True, True, True, Nothing, String.Empty)

                        ' -1 is passed because the deleted id no longer exists to be reselected.
                        Get_AccountClassificationCombo(CB_Classification, StringLookup.ao(1398026147), True, -1, AccountVariable.bGlobalInProgress)

                    Else ' Si présence de compte associés

                        ' Deletion is refused and two resource messages are shown, separated by a
                        ' blank line.
                        oMsg.ShowDialog(oRM.GetString(StringLookup.ao(1398018271)) & Environment.NewLine & Environment.NewLine & oRM.GetString(StringLookup.ao(1398018292)), oRM.GetString(StringLookup.ao(1398025978)), MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End If

                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnModeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' While AccountVariable.bGlobalInProgress is True, changes to CB_Kind do not reshape
            ' the form.
            If AccountVariable.bGlobalInProgress = False Then

                RefreshControlStates()

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub RefreshControlStates()
        Try

            ' CInt of a Nothing SelectedValue gives 0, which falls into Case Else. Kinds 1 and 4
            ' get the same settings, as do 3 and 5. Kind 6 differs from 2 only in also disabling
            ' the bank fields.
            Select Case CInt(CB_Kind.SelectedValue)

                ' Current tab: the card and cheque grids and tools are enabled, the bank fields
                ' are editable and the associated-account combo is hidden.
                Case 1

                    L_AccountCurrentAssociated.Visible = False
                    CB_AccountCurrentAssociated.Visible = False

                    TC_Kind.SelectTab(TP_Current)
                    TC_Kind.Visible = True

                    DGV_CB.Enabled = True
                    Tool_CB.Enabled = True
                    DGV_CheckBook.Enabled = True
                    Tool_Cheque.Enabled = True

                    TB_Bank.Enabled = True
                    MTB_IBAN.Enabled = True
                    TB_BIC.Enabled = True

                Case 2

                    ' Security tab: the associated current-account combo is shown and the card and
                    ' cheque tools are disabled.
                    L_AccountCurrentAssociated.Visible = True
                    CB_AccountCurrentAssociated.Visible = True

                    TC_Kind.SelectTab(TP_Security)
                    TC_Kind.Visible = True

                    DGV_CB.Enabled = False
                    Tool_CB.Enabled = False
                    DGV_CheckBook.Enabled = False
                    Tool_Cheque.Enabled = False

                    TB_Bank.Enabled = True
                    MTB_IBAN.Enabled = True
                    TB_BIC.Enabled = True

                Case 3

                    L_AccountCurrentAssociated.Visible = False
                    CB_AccountCurrentAssociated.Visible = False

                    TC_Kind.SelectTab(TP_Paid)
                    TC_Kind.Visible = True

                    ' Paid tab: the card and cheque controls follow RB_ToTerm. For example, kind 3
                    ' with RB_ToTerm checked disables all four.
                    If RB_ToTerm.Checked = True Then

                        DGV_CB.Enabled = False
                        Tool_CB.Enabled = False
                        DGV_CheckBook.Enabled = False
                        Tool_Cheque.Enabled = False

                    Else

                        DGV_CB.Enabled = True
                        Tool_CB.Enabled = True
                        DGV_CheckBook.Enabled = True
                        Tool_Cheque.Enabled = True

                    End If

                    ' If neither option is checked, the controls were just enabled and RB_ByPeriod
                    ' is checked, which matches that enabled state.
                    If RB_ToTerm.Checked = False AndAlso RB_ByPeriod.Checked = False Then
                        RB_ByPeriod.Checked = True
                    End If

                    TB_Bank.Enabled = True
                    MTB_IBAN.Enabled = True
                    TB_BIC.Enabled = True

                Case 4

                    L_AccountCurrentAssociated.Visible = False
                    CB_AccountCurrentAssociated.Visible = False

                    TC_Kind.SelectTab(TP_Current)
                    TC_Kind.Visible = True

                    DGV_CB.Enabled = True
                    Tool_CB.Enabled = True
                    DGV_CheckBook.Enabled = True
                    Tool_Cheque.Enabled = True

                    TB_Bank.Enabled = True
                    MTB_IBAN.Enabled = True
                    TB_BIC.Enabled = True

                Case 5

                    L_AccountCurrentAssociated.Visible = False
                    CB_AccountCurrentAssociated.Visible = False

                    TC_Kind.SelectTab(TP_Paid)
                    TC_Kind.Visible = True

                    If RB_ToTerm.Checked = True Then

                        DGV_CB.Enabled = False
                        Tool_CB.Enabled = False
                        DGV_CheckBook.Enabled = False
                        Tool_Cheque.Enabled = False

                    Else

                        DGV_CB.Enabled = True
                        Tool_CB.Enabled = True
                        DGV_CheckBook.Enabled = True
                        Tool_Cheque.Enabled = True

                    End If

                    If RB_ToTerm.Checked = False AndAlso RB_ByPeriod.Checked = False Then
                        RB_ByPeriod.Checked = True
                    End If

                    TB_Bank.Enabled = True
                    MTB_IBAN.Enabled = True
                    TB_BIC.Enabled = True

                Case 6

                    L_AccountCurrentAssociated.Visible = True
                    CB_AccountCurrentAssociated.Visible = True

                    TC_Kind.SelectTab(TP_Security)
                    TC_Kind.Visible = True

                    DGV_CB.Enabled = False
                    Tool_CB.Enabled = False
                    DGV_CheckBook.Enabled = False
                    Tool_Cheque.Enabled = False

                    TB_Bank.Enabled = False
                    MTB_IBAN.Enabled = False
                    TB_BIC.Enabled = False

                ' Any other kind, including 0, hides the tab control and disables the cheque, card
                ' and bank controls.
                Case Else

                    L_AccountCurrentAssociated.Visible = False
                    CB_AccountCurrentAssociated.Visible = False

                    TC_Kind.Visible = False

                    DGV_CB.Enabled = False
                    Tool_CB.Enabled = False
                    DGV_CheckBook.Enabled = False
                    Tool_Cheque.Enabled = False

                    TB_Bank.Enabled = False
                    MTB_IBAN.Enabled = False
                    TB_BIC.Enabled = False

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnKindKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub OnToTermCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If RB_ToTerm.Checked = True Then

                ' _isLocked is set around SelectTab so that OnTabSelectionChanged, if raised, does
                ' not set the radio buttons again.
                _isLocked = True
                TC_KindPaid.SelectTab(TP_ToTerm)
                _isLocked = False

                ' Only DGV_CB and Tool_CB follow the options; DGV_CheckBook and
                ' Tool_Cheque keep the state RefreshControlStates gave them.
                DGV_CB.Enabled = False
                Tool_CB.Enabled = False

            Else

                ' The two option handlers agree on each switch. Going from ToTerm to ByPeriod,
                ' both leave DGV_CB enabled. Going back, both leave it disabled.
                DGV_CB.Enabled = True
                Tool_CB.Enabled = True

            End If
        Catch ex As Exception
            ' _isLocked is cleared on failure so that later tab changes are not ignored.
            _isLocked = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnByPeriodCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If RB_ByPeriod.Checked = True Then

                ' The same lock as in OnToTermCheckedChanged keeps the tab change from feeding
                ' back into the radio buttons.
                _isLocked = True
                TC_KindPaid.SelectTab(TP_ByPeriod)
                _isLocked = False

                DGV_CB.Enabled = True
                Tool_CB.Enabled = True

            Else

                ' Unchecking by-period disables the card controls, the mirror of
                ' OnToTermCheckedChanged.
                DGV_CB.Enabled = False
                Tool_CB.Enabled = False

            End If
        Catch ex As Exception
            _isLocked = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnTabSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If _isLocked = False Then

                ' Page 0 maps to RB_ToTerm and page 1 to RB_ByPeriod, so a tab picked by the user
                ' checks the matching option. Other indices change nothing.
                Select Case TC_KindPaid.SelectedIndex
                    Case 0
                        RB_ToTerm.Checked = True

                    Case 1
                        RB_ByPeriod.Checked = True
                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
