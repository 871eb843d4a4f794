' SaveAccount validates the account editor, turns its controls into SQL literals and writes the
' account to the database. In Add mode it inserts a new row; in Modification mode it updates the
' existing one. It then applies the queued holder, card and checkbook changes kept in the form's
' lists, rebuilds loan or life-insurance schedules, refreshes plugin data, restores the selection
' in the owning list form's tree and closes the form. _accountId links these stages: in Add mode
' it is set only after the insert succeeds, and each later list stage is skipped while it is not
' above zero. Any exception is shown in a dialog.
Imports System.IO
Imports GesFineClass

Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

#Region "Function "

    ''' <summary>
    ''' Handler for the save action. It returns early and leaves the form open in three cases: Add
    ''' mode still has pages to step through, validation fails, or the user declines a confirmation.
    ''' </summary>
    Private Sub SaveAccount(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' In Add mode the button acts as a step forward. Unless a custom node is selected, and
            ' while the selected TV_Account node is not the last top-level node, the next node is
            ' selected and nothing is saved. With four nodes and index 1 selected, 3 > 1, so node
            ' 2 is shown; only at index 3 does the save go on.
            If eFormType = GesFineBdd.BddMod.FormType.Add Then
                If Me.TV_Account.Nodes.Count - 1 > Me.TV_Account.SelectedNode.Index Then
                    If _isCustomNodeSelected = False Then
                        Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TV_Account.SelectedNode.Index + 1)
                        Exit Sub
                    End If
                End If
            End If


            ' bOk gates the whole write stage; it starts False and only the kind-specific checks
            ' below set it to True.
            Dim bOk As Boolean

            Dim _EncryptData As EncryptData

            Dim stSQL As String

            ' These hold one SQL fragment per column: either a quoted literal or the SQLNull text,
            ' so they can be pasted into the statements unchanged. Several end up in columns whose
            ' names differ from the control they come from, as the statements below show.
            Dim stName As String
            Dim stConnect As String
            Dim stOverdraft As String
            Dim stlwater As String
            Dim stCurrency As String
            Dim stDescription As String
            Dim stIdLinked As String
            Dim stIdCurrentAssociated As String
            Dim stKind As String
            Dim stValueDate As String
            Dim stDateKey As String
            Dim stDateRef As String
            Dim stValueCalendar As String
            Dim stValuePeriod As String
            Dim stPaymentDate As String
            Dim stFolderfile As String
            Dim stDisplayArchivedAccount As String
            Dim stTestUpdate As String


            ' The name, the type and CB_Currency are required. CB_Currency's SelectedItem is written
            ' later as Sit, so an index below 0 would otherwise fail there.
            If Me.TB_Account.Text.Trim = String.Empty OrElse Me.CB_Kind.SelectedIndex < 0 OrElse Me.CB_Currency.SelectedIndex < 0 Then
                ' Each validation failure selects the TP_Kind node, so the user is taken back to
                ' the page that holds the fields.
                Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorName"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else


                bOk = False
                ' Kind-specific checks. Kinds not listed fall to Case Else and pass at once.
                Select Case CInt(Me.CB_Kind.SelectedValue)
                    ' A checkbook with no associated current account (SelectedValue 0) is allowed
                    ' only after an explicit Yes. The dialog defaults to No, and No returns to the
                    ' kind page with bOk still False.
                    Case GesFineBdd.BddMod.AType.CheckBook
                        If CInt(Me.CB_AccountCurrentAssociated.SelectedValue) = 0 Then
                            If GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorHolderCB") & System.Environment.NewLine & System.Environment.NewLine & GesFineBdd.BddMod.oRM.GetString("ContinueC"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                bOk = True
                            Else
                                Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                            End If
                        Else
                            bOk = True
                        End If


                    ' Same confirmation as for checkbooks, with the cash-specific message text.
                    Case GesFineBdd.BddMod.AType.Cash
                        If CInt(Me.CB_AccountCurrentAssociated.SelectedValue) = 0 Then
                            If GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorHolder") & System.Environment.NewLine & System.Environment.NewLine & GesFineBdd.BddMod.oRM.GetString("ContinueC"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                bOk = True
                            Else
                                Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                            End If
                        Else
                            bOk = True
                        End If
                    ' Loans and life insurance must use one of the two schedule modes. When
                    ' neither RB_ToTerm nor RB_ByPeriod is checked, no branch sets bOk, so the
                    ' save stops without any message.
                    Case GesFineBdd.BddMod.AType.LifeInsurance, GesFineBdd.BddMod.AType.Loan

                        If Me.RB_ToTerm.Checked = True Then

                            ' A fixed-term schedule needs a nonzero initial balance, month count
                            ' and rate. If any of them is zero, for example a rate of 0,
                            ' ErrorCredit is shown and the save is blocked.
                            If Me.NUD_InitialBalancePaidToTerm.Value = 0 OrElse (Me.NUD_NbMonth.Value = 0 OrElse Me.NUD_RateToTerm.Value = 0) Then
                                Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorCredit"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else

                                bOk = True
                            End If
                        End If
                        If Me.RB_ByPeriod.Checked = True Then
                            ' A periodic schedule needs a period, a payment day and at least one
                            ' row in DGV_Rate.
                            If Me.CB_ValuePeriod.SelectedIndex < 0 OrElse Me.CB_PaymentDate.SelectedIndex < 0 OrElse Me.DGV_Rate.RowCount < 1 Then

                                Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorPeriodicDate"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.OK, MessageBoxIcon.Information)


                            Else
                                ' Edits skip the date comparison and pass directly.
                                If eFormType = GesFineBdd.BddMod.FormType.Add Then


                                    ' Starts at the largest date, so the first row always replaces
                                    ' it; after the loop it holds the earliest date in column 0 of
                                    ' DGV_Rate. With rows on the 10th and the 3rd of a month it
                                    ' ends on the 3rd. CDate throws on a cell that is not a date,
                                    ' and the outer Catch reports it.
                                    Dim dCurrentPeriodicDateSmall As Date = Date.MaxValue.Date

                                    For Each strItem As DataGridViewRow In Me.DGV_Rate.Rows
                                        If CDate(strItem.Cells(0).Value) < dCurrentPeriodicDateSmall Then
                                            dCurrentPeriodicDateSmall = CDate(strItem.Cells(0).Value)
                                        End If
                                    Next

                                    ' Only new accounts are checked. When the earliest periodic
                                    ' date falls after DTP_DateBeginByPeriod, the user must confirm.
                                    If dCurrentPeriodicDateSmall > Me.DTP_DateBeginByPeriod.Value.Date Then
                                        ' Example: earliest rate on the 12th and begin date on the
                                        ' 5th. The 12th is later, so the user must answer Yes.
                                        ' With the earliest rate on the 3rd, no question is asked.
                                        If GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorPeriodicDateBefore") & System.Environment.NewLine & System.Environment.NewLine & GesFineBdd.BddMod.oRM.GetString("ContinueC"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                            bOk = True
                                        Else
                                            Me.TV_Account.SelectedNode = Me.TV_Account.Nodes(Me.TP_Kind.Name)
                                        End If
                                    Else
                                        bOk = True
                                    End If
                                Else
                                    bOk = True
                                End If

                            End If
                        End If
                    Case Else
                        bOk = True
                End Select

                ' From here on the form is committed to writing; nothing below validates again.
                If bOk = True Then



                    ' Lets the UI process pending messages, such as the closing of a confirmation
                    ' dialog, before the database work starts.
                    Application.DoEvents()

                    ' Calls the static StartTransaction method of plugin_fg.PFGMainInitMod in
                    ' plugin_fg.dll, which sits beside the executable. It passes the localized
                    ' Account text and True.
                    GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "plugin_fg.dll"), "plugin_fg.PFGMainInitMod", "StartTransaction", New Object() {GesFineBdd.BddMod.oRM.GetString("Account"), True})

                    ' One EncryptData instance, built from two Get_StringId(0, Int32.MaxValue)
                    ' values, encrypts every text field of this save. This includes stName, which
                    ' is later reused to look up the new account and as the stored holder name.
                    _EncryptData = New EncryptData(GesFineBdd.BddMod.Get_StringId(0, Int32.MaxValue), GesFineBdd.BddMod.Get_StringId(0, Int32.MaxValue))


                    'crypt
                    stName = _EncryptData.EncryptData(Me.TB_Account.Text.Trim)
                    ' Optional encrypted fields follow one pattern: the value is encrypted and
                    ' wrapped in single quotes, or becomes SQLNull when the box is disabled or
                    ' blank after trimming. A disabled box therefore clears its column even if it
                    ' still holds text. The bank text goes to the IdHolder column.
                    If Me.TB_Bank.Enabled = True AndAlso Me.TB_Bank.Text.Trim <> String.Empty Then
                        stConnect = "'" & _EncryptData.EncryptData(Me.TB_Bank.Text.Trim) & "'"
                    Else
                        stConnect = GesFineBdd.BddMod.SQLNull
                    End If
                    ' The emptiness test removes SpaceEx(1) and trims, but the stored IBAN only
                    ' has SpaceEx(1) removed, not trimmed. It is written to DesOverDraftCrypted.
                    If Me.MTB_IBAN.Enabled = True AndAlso Me.MTB_IBAN.Text.Replace(GesFineBdd.BddMod.SpaceEx(1), String.Empty).Trim <> String.Empty Then
                        stOverdraft = "'" & _EncryptData.EncryptData(Me.MTB_IBAN.Text.Replace(GesFineBdd.BddMod.SpaceEx(1), String.Empty)) & "'"
                    Else
                        stOverdraft = GesFineBdd.BddMod.SQLNull
                    End If

                    ' The BIC is written to DesCashCrypted.
                    If Me.TB_BIC.Enabled = True AndAlso Me.TB_BIC.Text.Trim <> String.Empty Then
                        stlwater = "'" & _EncryptData.EncryptData(Me.TB_BIC.Text.Trim) & "'"
                    Else
                        stlwater = GesFineBdd.BddMod.SQLNull
                    End If

                    ' Notes are written to DesCurrencyCrypted; unlike the bank fields, there is no
                    ' Enabled check.
                    If Me.TB_Notes.Text.Trim <> String.Empty Then
                        stCurrency = "'" & _EncryptData.EncryptData(Me.TB_Notes.Text.Trim) & "'"
                    Else
                        stCurrency = GesFineBdd.BddMod.SQLNull
                    End If


                    ' Holds the SQL form of the archived flag. It is used only by the
                    ' version-table statements, not by the Account row itself.
                    stDisplayArchivedAccount = GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_Archived.Checked)

                    ' A classification of 0 or below is stored as NULL; a positive id is written
                    ' as an unquoted number.
                    If CInt(Me.CB_Classification.SelectedValue) > 0 Then
                        stIdLinked = CInt(Me.CB_Classification.SelectedValue).ToString
                    Else
                        stIdLinked = GesFineBdd.BddMod.SQLNull
                    End If

                    If Me.TB_RefMask.Text.Trim <> String.Empty Then
                        ' The reference mask is stored as plain text, not encrypted;
                        ' SQLQuoteSecure is applied before it is quoted.
                        stDescription = "'" & GesFineBdd.BddMod.SQLQuoteSecure(Me.TB_RefMask.Text.Trim) & "'"
                    Else
                        stDescription = GesFineBdd.BddMod.SQLNull
                    End If

                    ' Every schedule column defaults to NULL. So any kind other than loan or life
                    ' insurance writes NULL to all of them, and so does a loan with neither mode
                    ' checked. In Modification mode this also clears values saved earlier.
                    stKind = GesFineBdd.BddMod.SQLNull
                    stIdCurrentAssociated = GesFineBdd.BddMod.SQLNull
                    stValueDate = GesFineBdd.BddMod.SQLNull
                    stDateKey = GesFineBdd.BddMod.SQLNull
                    stDateRef = GesFineBdd.BddMod.SQLNull
                    stValueCalendar = GesFineBdd.BddMod.SQLNull
                    stValuePeriod = GesFineBdd.BddMod.SQLNull
                    stPaymentDate = GesFineBdd.BddMod.SQLNull


                    ' This second pass over the kind fills the schedule and association columns;
                    ' the checks above already made sure the needed selections exist.
                    Select Case CInt(Me.CB_Kind.SelectedValue)
                        Case GesFineBdd.BddMod.AType.CheckBook, GesFineBdd.BddMod.AType.Cash
                            ' Only a positive associated current account id is written; 0 leaves
                            ' NULL.
                            If CInt(Me.CB_AccountCurrentAssociated.SelectedValue) > 0 Then
                                stIdCurrentAssociated = CInt(Me.CB_AccountCurrentAssociated.SelectedValue).ToString
                            End If
                        Case GesFineBdd.BddMod.AType.LifeInsurance, GesFineBdd.BddMod.AType.Loan
                            If Me.RB_ToTerm.Checked = True Then
                                ' Kind is written as 1 for RB_ToTerm and as 2 for RB_ByPeriod, and
                                ' only the columns of the checked mode are filled.
                                stKind = "1"
                                ' InvariantCulture keeps the decimal separator a period whatever
                                ' the UI culture. So 1234,5 entered under a comma-decimal culture
                                ' is written as 1234.5 and the SQL stays valid. The balance goes
                                ' to ValueDate, the rate to DateKey, the start date to DateRef and
                                ' the month count to ValueCalendar.
                                stValueDate = Me.NUD_InitialBalancePaidToTerm.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
                                stDateKey = Me.NUD_RateToTerm.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
                                stDateRef = "'" & GesFineBdd.BddMod.FormatDate_DateToBdd(Me.DTP_DateBeginToTerm.Value) & "'"
                                stValueCalendar = Convert.ToInt32(Me.NUD_NbMonth.Value).ToString
                            End If
                            If Me.RB_ByPeriod.Checked = True Then
                                stKind = "2"
                                ' The period and payment-day selections are stored as their
                                ' integer SelectedValue.
                                stValuePeriod = CInt(Me.CB_ValuePeriod.SelectedValue).ToString
                                stPaymentDate = CInt(Me.CB_PaymentDate.SelectedValue).ToString
                            End If

                    End Select


                    ' An empty document folder stores NULL. A nonempty one that does not exist yet
                    ' is created first; if creation fails, the text is reset to _blankValue, and
                    ' that value is what gets stored.
                    If Me.TB_DocCurrentDirectory.Text <> String.Empty Then
                        If GesFineBdd.BddMod.oFileFolder.DirectoryExists(Me.TB_DocCurrentDirectory.Text) = False Then
                            If GesFineBdd.BddMod.oFileFolder.DirectoryCreate(Path.Combine(Me.TB_DocCurrentDirectory.Text, String.Empty)) = False Then
                                Me.TB_DocCurrentDirectory.Text = _blankValue
                            Else

                                If _blankValue <> String.Empty Then
                                    ' Path.Combine with an empty second part returns the first
                                    ' path unchanged. When the new folder was just created and the
                                    ' earlier folder _blankValue differs from it
                                    ' (case-insensitive), the earlier folder's content is copied
                                    ' over. The old folder is deleted only if the copy reports
                                    ' success. Nothing is moved when the target already existed.
                                    If String.Compare(Path.Combine(_blankValue, String.Empty), Path.Combine(Me.TB_DocCurrentDirectory.Text, String.Empty), True) <> 0 Then
                                        If GesFineBdd.BddMod.oFileFolder.DirectoryCopy(Path.Combine(_blankValue, String.Empty), Path.Combine(Me.TB_DocCurrentDirectory.Text, String.Empty)) = True Then
                                            GesFineBdd.BddMod.oFileFolder.DirectoryDelete(Path.Combine(_blankValue, String.Empty))
                                        End If
                                    End If
                                End If

                            End If
                        End If
                        ' The folder path is encrypted with the same instance as the other fields.
                        stFolderfile = "'" & _EncryptData.EncryptData(Path.Combine(Me.TB_DocCurrentDirectory.Text, String.Empty)) & "'"
                    Else
                        stFolderfile = GesFineBdd.BddMod.SQLNull
                    End If


                    Select Case eFormType
                        Case GesFineBdd.BddMod.FormType.Modification


                            ' The update overwrites every column from the form. Several columns
                            ' take their value from a control with a different name, for example
                            ' IdCurrent from NUD_NbDecimalMax and LimitGraph from NUD_Alert1. The
                            ' insert below uses the same mapping, so both statements must change
                            ' together.
                            stSQL = ("Update Account Set DesHolderCrypted='" & stName & "',IdCurrent=" & Convert.ToInt32(Me.NUD_NbDecimalMax.Value) & _
                                   ",AlertLow=" & Convert.ToInt32(Me.NUD_NbDecimalDisplay.Value) & ",TauxAverageIn=" & Convert.ToInt32(Me.NUD_NbMonthToDisplayDate.Value) & _
                                   ",DefaultMethodCheck=" & CInt(Me.CB_CheckDate.SelectedValue) & ",DefaultProfil=" & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_CheckBalance.Checked) & _
                                   ",DefaultPeriodicity=" & CInt(Me.CB_CheckPointed.Checked) & ",Visible=" & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_AddLine.Checked) & _
                                   ",DesCurrencyCrypted=" & stCurrency & ",IdHolder=" & stConnect & ",DesOverDraftCrypted=" & stOverdraft & _
                                   ",DesCashCrypted=" & stlwater & ",IdKind=" & CInt(Me.CB_Kind.SelectedValue) & ",Kind=" & _
                                   stKind & ",ValueDate=" & stValueDate & _
                                   ",DateKey=" & stDateKey & ",DateRef=" & stDateRef & ",ValueCalendar=" & stValueCalendar & _
                                   ",ValuePeriod=" & stValuePeriod & ",PaymentDate=" & stPaymentDate & _
                                   ",IdCurrentAssociated=" & stIdCurrentAssociated & ",IdLinked=" & stIdLinked & _
                                   ",Sit='" & Me.CB_Currency.SelectedItem.ToString & "',LimitGraph=" & Convert.ToInt32(Me.NUD_Alert1.Value) & _
                                   ",NumberCOutstanding=" & Convert.ToInt32(Me.NUD_Alert2.Value) & ",DefaultValue=" & Convert.ToInt32(Me.NUD_Alert3.Value) & _
                                   ",AlertEnabled=" & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_Notification.Checked) & ",FAccountCrypted=" & stFolderfile & _
                                   ",Description=" & stDescription & " Where IdAccount=" & _accountId & ";")

                            ' Version rows are touched only in three cases: the name changed, the
                            ' name has leading or trailing spaces, or the archived box differs
                            ' from _isAccountFormOpen. Example: original "Main" and box " Main"
                            ' differ, so this counts as a rename.
                            If _originalName <> Me.TB_Account.Text OrElse Me.TB_Account.Text.Trim <> Me.TB_Account.Text OrElse _isAccountFormOpen <> Me.CB_Archived.Checked Then

                                stTestUpdate = "Select * from Account WHERE IdAccount=" & _accountId & ";"

                                ' The current Account row is loaded into the temporary dataset
                                ' table Account_TestUpdate, so its DateLast can feed the key
                                ' below.
                                GesFineBdd.BddMod.LoadTableBddInTableDts("Account_TestUpdate", stTestUpdate, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain, Nothing)

                                ' One Thing update is built for each loaded row.
                                For Each strRow As DataRow In GesFineBdd.BddMod.oDataSetMain.Tables("Account_TestUpdate").Rows
                                    'check
                                    Dim stCheckChangeAccount As String = String.Empty

                                    If _originalName <> Me.TB_Account.Text OrElse Me.TB_Account.Text.Trim <> Me.TB_Account.Text Then
                                        Dim _EncryptData_Test As EncryptData
                                        ' The test key joins the row's IdAccount, the first nine
                                        ' characters of its DateLast text, _accountId and the
                                        ' first nine characters of the encrypted name. Both
                                        ' strings need at least nine characters; otherwise
                                        ' Substring(0, 9) throws and the outer Catch reports it.
                                        _EncryptData_Test = New EncryptData(GesFineBdd.BddMod.Get_StringId(0, Int32.MaxValue), strRow("IdAccount").ToString & strRow("DateLast").ToString.Substring(0, 9) & _accountId.ToString & stName.Substring(0, 9))


                                        ' ChangeDes receives the word Name encrypted with that
                                        ' per-row key.
                                        stCheckChangeAccount = "ChangeDes = '" & _EncryptData_Test.EncryptData("Name") & "'"
                                    End If

                                    Dim strArchived As String = String.Empty

                                    ' Unarchiving only writes the flag. Archiving also sets
                                    ' AccountSetting.DisplayArchivedAccount to True and sets
                                    ' TypeStatus, DateModulStorage and StatusFileV5 to the SQL
                                    ' false value.
                                    If _isAccountFormOpen <> Me.CB_Archived.Checked Then
                                        If Me.CB_Archived.Checked = False Then
                                            strArchived = "DisplayArchivedAccount = " & stDisplayArchivedAccount
                                        Else
                                            AccountSetting.DisplayArchivedAccount = True
                                            strArchived = String.Concat("DisplayArchivedAccount = ", stDisplayArchivedAccount, ", TypeStatus = ", GesFineBdd.BddMod.Get_BoolToSQL(False), ", DateModulStorage = ", GesFineBdd.BddMod.Get_BoolToSQL(False), _
                                                ", StatusFileV5 = ", GesFineBdd.BddMod.Get_BoolToSQL(False))
                                        End If
                                    End If

                                    Dim stinsert As String = String.Empty
                                    ' The outer condition guarantees that at least one of the two
                                    ' parts is set, so stinsert is never empty here. With both
                                    ' set, the result reads "ChangeDes = '…',
                                    ' DisplayArchivedAccount = …".
                                    If stCheckChangeAccount <> String.Empty AndAlso strArchived <> String.Empty Then
                                        stinsert = stCheckChangeAccount & ", " & strArchived
                                    ElseIf stCheckChangeAccount <> String.Empty AndAlso strArchived = String.Empty Then
                                        stinsert = stCheckChangeAccount
                                    ElseIf stCheckChangeAccount = String.Empty AndAlso strArchived <> String.Empty Then
                                        stinsert = strArchived
                                    End If


                                    ' Each Thing update is appended to the same batch. It matches
                                    ' on the row's IdAccount, TypeThing 1 and a NumberVersionFile
                                    ' equal to _accountId.
                                    stSQL = String.Concat(stSQL, Environment.NewLine, "Update Thing Set ", _
                                        stinsert, _
                                        " Where IdThing=", strRow("IdAccount").ToString, " AND TypeThing = 1 AND NumberVersionFile=", _
                                        _accountId, ";")

                                Next

                                ' Removing the table lets the next save load it again under the
                                ' same name.
                                GesFineBdd.BddMod.oDataSetMain.Tables.Remove("Account_TestUpdate")

                            End If


                            ' Periodic loans and life insurance append their rate rows from
                            ' _kindList. Every other kind appends the DateLast and
                            ' NumberVersionFile refresh instead. A fixed-term loan gets neither.
                            If (CInt(Me.CB_Kind.SelectedValue) = GesFineBdd.BddMod.AType.LifeInsurance OrElse CInt(Me.CB_Kind.SelectedValue) = GesFineBdd.BddMod.AType.Loan) Then
                                If Me.RB_ByPeriod.Checked = True AndAlso _kindList.Count > 0 Then

                                    stSQL = stSQL & Environment.NewLine & GesFineBdd.BddMod.Get_SQLUpdateAccountRate(_accountId, _kindList)

                                End If
                            Else

                                stSQL = String.Concat(stSQL, Environment.NewLine, "UPDATE Account SET DateLast = CurrentDateModul,NumberVersionFile = NumberVersionPlus WHERE IdAccount = ", _
                                    _accountId, ";")

                            End If

                            ' If any of the three alert values differs from its loaded original,
                            ' one Account_PeriodicDate row is appended, dated today, with the
                            ' constant values 1 to 6.
                            If _originalAlert1 <> CInt(Me.NUD_Alert1.Value) OrElse _originalAlert2 <> CInt(Me.NUD_Alert2.Value) OrElse _originalAlert3 <> CInt(Me.NUD_Alert3.Value) Then
                                stSQL = String.Concat(stSQL, Environment.NewLine, "INSERT INTO Account_PeriodicDate(IdAccount, DateDate, Period1, Period2, Period3, Period4, Period5, Period6) VALUES (", _
                                    _accountId, ", '", GesFineBdd.BddMod.FormatDate_DateToBdd(Date.Today), _
                                    "', ", 1, ",", 2, ",", 3, ",", 4, ",", 5, ",", 6, ")")
                            End If


                            Dim stError As String = String.Empty
                            ' The whole batch goes to the database in one call. On failure,
                            ' stError is shown under ErrorAddModify. On success, a rename is
                            ' passed on to third parties using the trimmed new name.
                            If Not GesFineBdd.BddMod.ExecuteSQLNonQuery(stSQL, GesFineBdd.BddMod.oConnection, True, False, True, Nothing, stError) Then
                                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorAddModify") & System.Environment.NewLine & System.Environment.NewLine & stError, "ErrorTitleDatabase", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else

                                If Me._originalName <> Me.TB_Account.Text OrElse Me.TB_Account.Text.Trim <> Me.TB_Account.Text Then
                                    GesFineBdd.BddMod.Set_ThirdPartyRename(Me._originalName, Me.TB_Account.Text.Trim)
                                End If
                            End If
                            'refresh if archive
                            If (_isAccountFormOpen = True AndAlso Me.CB_Archived.Checked = False) Then
                                ' This block runs when the account was archived at load and is now
                                ' unarchived, whether or not the batch succeeded. The date from
                                ' the calendar plugin's CD_GetDate is passed to each list loader.
                                Dim date0 As Integer = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin_Calendar"), "plugin_calendar.dll"), "plugin_calendar.PluginCalendar", "CD_GetDate", Nothing))

                                'reload Cache
                                GesFineBdd.BddMod.Get_ThirdPartyList(AccountSetting.DisplayArchivedAccount, date0)

                                GesFineBdd.BddMod.Get_TC_ChequeNoteList(AccountSetting.DisplayArchivedAccount, date0)

                                GesFineBdd.BddMod.Get_TCP_NoteList(AccountSetting.DisplayArchivedAccount, date0)

                                GesFineBdd.BddMod.Get_TSO_NoteList(AccountSetting.DisplayArchivedAccount, date0)

                                ' The planning scenario is read from the GF_PL_Scenario key of
                                ' XmlDocReference. It is used for both the periodic and the
                                ' paid-account refresh.
                                Dim scenarioplaning As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "GF_PL_Scenario", String.Empty)
                                GesFineBdd.BddMod.UpdateTransactionPeriodic(scenarioplaning, date0, System.Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.bLoadingGesFine)

                                GesFineBdd.BddMod.UpdatePaidAccount(scenarioplaning, date0, System.Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.bLoadingGesFine, False)

                            End If
                        Case GesFineBdd.BddMod.FormType.Add
                            ' The values follow the column list in the same order. Adding a column
                            ' means editing both lists at the same position, and the update above
                            ' as well.
                            stSQL = ("Insert into Account (DesHolderCrypted,IdCurrent,AlertLow,TauxAverageIn,DefaultMethodCheck,DefaultProfil,DefaultPeriodicity,Visible," & _
                                    "Sit,LimitGraph,NumberCOutstanding,DefaultValue,AlertEnabled,IdKind,Kind,ValueDate,DateKey,DateRef,ValueCalendar,ValuePeriod,PaymentDate," & _
                                    "IdCurrentAssociated,IdLinked,IdHolder,DesOverDraftCrypted,DesCashCrypted,FAccountCrypted,DesCurrencyCrypted,Description) Values('" & _
                                    stName & "'," & Convert.ToInt32(Me.NUD_NbDecimalMax.Value) & "," & Convert.ToInt32(Me.NUD_NbDecimalDisplay.Value) & _
                                    "," & Convert.ToInt32(Me.NUD_NbMonthToDisplayDate.Value) & "," & CInt(Me.CB_CheckDate.SelectedValue) & "," & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_CheckBalance.Checked) & _
                                    "," & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_CheckPointed.Checked) & "," & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_AddLine.Checked) & _
                                    ",'" & Me.CB_Currency.SelectedItem.ToString & "'," & Convert.ToInt32(Me.NUD_Alert1.Value) & _
                                    "," & Convert.ToInt32(Me.NUD_Alert2.Value) & "," & Convert.ToInt32(Me.NUD_Alert3.Value) & _
                                    "," & GesFineBdd.BddMod.Get_BoolToSQL(Me.CB_Notification.Checked) & "," & CInt(Me.CB_Kind.SelectedValue) & _
                                    "," & stKind & "," & stValueDate & _
                                    "," & stDateKey & "," & stDateRef & "," & stValueCalendar & "," & stValuePeriod & _
                                    "," & stPaymentDate & "," & stIdCurrentAssociated & "," & stIdLinked & "," & stConnect & "," & stOverdraft & _
                                    "," & stlwater & "," & stFolderfile & ", " & stCurrency & ", " & stDescription & ")")


                            ' If the insert fails, this branch does nothing more and _accountId
                            ' keeps its previous value.
                            If GesFineBdd.BddMod.ExecuteSQLNonQuery(stSQL, GesFineBdd.BddMod.oConnection, True, True, False, Nothing, String.Empty) Then

                                ' The new id is found by looking up the encrypted name, so stName
                                ' must be exactly the string that was just inserted.
                                _accountId = GesFineBdd.BddMod.Get_IdAccountBdd(stName)


                                'number version
                                Dim iValue As Integer
                                ' The version number is the count of existing Account_LVersion
                                ' rows whose IdAccount equals _accountType, plus one: two rows
                                ' give 3.
                                iValue = GesFineBdd.BddMod.Get_NbRecordTableNoInDataset(New String() {_accountType.ToString}, New String() {"IdAccount"}, "Account_LVersion", GesFineBdd.BddMod.oConnection) + 1

                                Dim _EncryptData_1 As EncryptData
                                ' The key mixes _accountType, the first nine characters of
                                ' _accountNotes, the new id and the first nine characters of
                                ' stName. As above, a shorter string makes Substring throw.
                                _EncryptData_1 = New EncryptData(GesFineBdd.BddMod.Get_StringId(0, Int32.MaxValue), _accountType & _accountNotes.Substring(0, 9) & _accountId & stName.Substring(0, 9))

                                Dim stChange_1 As String
                                stChange_1 = _EncryptData_1.EncryptData("Name")

                                ' The version row starts with VisibleAccount, TypeStatus and
                                ' DateModulStorage set to false. IdVersion takes _accountType, and
                                ' NumberAccount takes the count above.
                                stSQL = ("Insert into Account_LVersion (IdAccount,IdVersion," & _
                                        "DisplayArchivedAccount,NumberAccount,VisibleAccount,TypeStatus,DateModulStorage,ChangeDes) Values(" & _
                                        _accountId & "," & _accountType & "," & stDisplayArchivedAccount & "," & iValue & "," & GesFineBdd.BddMod.Get_BoolToSQL(False) & _
                                        "," & GesFineBdd.BddMod.Get_BoolToSQL(False) & _
                                        "," & GesFineBdd.BddMod.Get_BoolToSQL(False) & ",'" & _
                                        stChange_1 & "')")


                                GesFineBdd.BddMod.ExecuteSQLNonQuery(stSQL, GesFineBdd.BddMod.oConnection, True, True, False, Nothing, String.Empty)

                                ' iCTR collects an optional opening transaction;
                                ' bCreateTransactionR records whether one of the kinds below
                                ' filled it.
                                Dim iCTR As GesFineBdd.BddMod.Transaction
                                iCTR = New GesFineBdd.BddMod.Transaction
                                Dim bCreateTransactionR As Boolean = False

                                Select Case CInt(Me.CB_Kind.SelectedValue)
                                    ' Assets and the Linvest kind get an opening entry only for a
                                    ' nonzero balance. A positive balance becomes a Credit in
                                    ' sub-category Get_IdSubCategoryFromG(4), a negative one a
                                    ' Debit in Get_IdSubCategoryFromG(3). A balance of -250 gives
                                    ' a Debit of -250 dated DTP_DateBeginCurrent.
                                    Case GesFineBdd.BddMod.AType.Asset, GesFineBdd.BddMod.AType.Linvest
                                        If Me.NUD_InitialBalanceCurrent.Value <> 0 Then
                                            iCTR.dcAmount = Me.NUD_InitialBalanceCurrent.Value
                                            iCTR.dDateReal = Me.DTP_DateBeginCurrent.Value.Date
                                            iCTR.dDateValue = Me.DTP_DateBeginCurrent.Value.Date
                                            If Me.NUD_InitialBalanceCurrent.Value > 0 Then
                                                iCTR.Kind = GesFineBdd.BddMod.TCType.Credit
                                                iCTR.iIdCategory = GesFineBdd.BddMod.Get_IdSubCategoryFromG(4)
                                            Else
                                                iCTR.Kind = GesFineBdd.BddMod.TCType.Debit
                                                iCTR.iIdCategory = GesFineBdd.BddMod.Get_IdSubCategoryFromG(3)
                                            End If

                                            iCTR.IdKind = GesFineBdd.BddMod.TCLinkType.NoneL
                                            iCTR.iIdLinkTransaction = 0

                                            bCreateTransactionR = True

                                        End If
                                    Case GesFineBdd.BddMod.AType.LifeInsurance, GesFineBdd.BddMod.AType.Loan

                                        ' A fixed-term schedule always gets an opening Credit for
                                        ' its initial balance, which validation already required
                                        ' to be nonzero. It is linked with Link_AP and
                                        ' iIdLinkTransaction -1.
                                        If Me.RB_ToTerm.Checked = True Then

                                            iCTR.dcAmount = Me.NUD_InitialBalancePaidToTerm.Value
                                            iCTR.dDateReal = Me.DTP_DateBeginToTerm.Value.Date
                                            iCTR.dDateValue = Me.DTP_DateBeginToTerm.Value.Date
                                            iCTR.Kind = GesFineBdd.BddMod.TCType.Credit
                                            iCTR.iIdCategory = GesFineBdd.BddMod.Get_IdSubCategoryFromG(4) 'investment
                                            iCTR.IdKind = GesFineBdd.BddMod.TCLinkType.Link_AP
                                            iCTR.iIdLinkTransaction = -1

                                            bCreateTransactionR = True

                                        End If

                                        If Me.RB_ByPeriod.Checked = True Then

                                            ' The rate rows are written in their own call, before
                                            ' the opening transaction, and only when both
                                            ' _kindList and the grid have entries.
                                            If _kindList.Count > 0 AndAlso Me.DGV_Rate.RowCount > 0 Then


                                                stSQL = GesFineBdd.BddMod.Get_SQLUpdateAccountRate(_accountId, _kindList)

                                                GesFineBdd.BddMod.ExecuteSQLNonQuery(stSQL, GesFineBdd.BddMod.oConnection, True, True, True, Nothing, String.Empty)
                                            End If

                                            If Me.RB_ByPeriod.Checked Then
                                                ' The periodic opening entry follows the same sign
                                                ' rule as the asset case, using the by-period
                                                ' balance and start date.
                                                If Me.NUD_InitialBalancePaidByPeriod.Value <> 0 Then


                                                    iCTR.dcAmount = Me.NUD_InitialBalancePaidByPeriod.Value
                                                    iCTR.dDateReal = Me.DTP_DateBeginByPeriod.Value.Date
                                                    iCTR.dDateValue = Me.DTP_DateBeginByPeriod.Value.Date
                                                    If Me.NUD_InitialBalancePaidByPeriod.Value > 0 Then
                                                        iCTR.Kind = GesFineBdd.BddMod.TCType.Credit
                                                        iCTR.iIdCategory = GesFineBdd.BddMod.Get_IdSubCategoryFromG(4) 'investment
                                                    Else
                                                        iCTR.Kind = GesFineBdd.BddMod.TCType.Debit
                                                        iCTR.iIdCategory = GesFineBdd.BddMod.Get_IdSubCategoryFromG(3) 'Withdrawal
                                                    End If

                                                    iCTR.IdKind = GesFineBdd.BddMod.TCLinkType.NoneL
                                                    iCTR.iIdLinkTransaction = 0

                                                    bCreateTransactionR = True

                                                End If
                                            End If

                                        End If

                                End Select


                                If bCreateTransactionR = True Then
                                    ' bSign is False for a negative amount and True otherwise,
                                    ' including zero. It is passed with the account id and the
                                    ' BeneficiaryName text to CtrlAdd_ThirdParty, and the iId
                                    ' handed to that call becomes the transaction's third party.
                                    Dim bSign As Boolean

                                    If iCTR.dcAmount < 0 Then
                                        bSign = False
                                    Else
                                        bSign = True
                                    End If

                                    Dim iId As Integer

                                    GesFineBdd.BddMod.CtrlAdd_ThirdParty(_accountId, GesFineBdd.BddMod.oRM.GetString("BeneficiaryName"), bSign, iId)

                                    ' The remaining fields get neutral values: not archived, not
                                    ' validated, not compared, no card, and empty cheque, link and
                                    ' note text.
                                    iCTR.bArchived = False
                                    iCTR.bValidated = False
                                    iCTR.bCompared = False
                                    iCTR.dDateCompared = Nothing
                                    iCTR.iIdAccount = _accountId
                                    iCTR.iIdCB = 0
                                    iCTR.stChequeDecrypted = String.Empty
                                    iCTR.iIdThirdParty = iId
                                    iCTR.stLinkDecrypted = String.Empty
                                    iCTR.stNoteDecrypted = String.Empty

                                    ' Add_TransactionCurrent stores the filled transaction; by
                                    ' this point the account and version rows already exist.
                                    GesFineBdd.BddMod.Add_TransactionCurrent(iCTR, True)

                                End If

                            End If

                    End Select


                    ' Queued holder associations are applied only once the account has an id. Each
                    ' entry first receives the id, encrypted name, archived flag, kind and
                    ' associated current account. It is then added or removed through the list
                    ' form's core methods; other UpdateKind values are ignored.
                    If _holderList.Count > 0 AndAlso _accountId > 0 Then

                        Dim i3 As Integer = 0

                        For i3 = 0 To _holderList.Count - 1
                            Dim holderUpdate As GesFineBdd.BddMod.HolderAccountAssociateUpd = CType(_holderList(i3), GesFineBdd.BddMod.HolderAccountAssociateUpd)

                            holderUpdate.strAccount.iIdAccount = _accountId
                            holderUpdate.strAccount.stNameCrypted = stName

                            holderUpdate.strAccount.bArchived = Me.CB_Archived.Checked
                            holderUpdate.strAccount.Kind = CType(CInt(Me.CB_Kind.SelectedValue), GesFineBdd.BddMod.AType)
                            holderUpdate.strAccount.iIdCurrentAssociated = CInt(Me.CB_AccountCurrentAssociated.SelectedValue)

                            Select Case holderUpdate.UpdateKind
                                Case GesFineBdd.BddMod.UpdateType.Add
                                    _accountListForm.SelectAccountAssociateCore(holderUpdate.strHolder, holderUpdate.strAccount, 0)
                                Case GesFineBdd.BddMod.UpdateType.Delete
                                    _accountListForm.SelectAccountDeleteCore(holderUpdate.strHolder.iIdHolder, holderUpdate.strAccount.iIdAccount, False)
                            End Select

                        Next




                    End If

                    ' Queued card changes run in list order. stNameCB1 and iIdCB1 cache the last
                    ' id found by name, and any entry that breaks the run clears the cache.
                    ' Example: two queued non-Add entries for a card named A, both without an id.
                    ' The first resolves id 7 by name; the second reuses 7 without another query.
                    If Me.DGV_CB.Enabled = True AndAlso _pendingAccountUpdates.Count > 0 AndAlso _accountId > 0 Then



                        Dim stNameCB1 As String
                        stNameCB1 = String.Empty

                        Dim iIdCB1 As Integer

                        Dim i3 As Integer = 0

                        For i3 = 0 To _pendingAccountUpdates.Count - 1

                            Dim cbUpdate As GesFineBdd.BddMod.CardDebitUpdate = CType(_pendingAccountUpdates(i3), GesFineBdd.BddMod.CardDebitUpdate)

                            cbUpdate.strCB.iIdAccount = _accountId


                            ' The reuse test ignores UpdateKind, so an Add entry that follows a
                            ' resolved entry of the same name also takes the cached id.
                            If cbUpdate.strCB.iIdCB = 0 AndAlso stNameCB1 = cbUpdate.strCB.stNameDecrypted Then

                                cbUpdate.strCB.iIdCB = iIdCB1

                            Else
                                iIdCB1 = 0
                                stNameCB1 = String.Empty
                            End If

                            If cbUpdate.strCB.iIdCB = 0 AndAlso cbUpdate.UpdateKind <> GesFineBdd.BddMod.UpdateType.Add Then
                                'recheck with name
                                Dim _EncryptData1 As EncryptData
                                ' The lookup encrypts the card name with a key built from
                                ' Get_StringId(0, …) and Get_StringId(_accountId, …). The result
                                ' is accepted only when exactly one Account_Check row matches;
                                ' zero or several rows leave the id at 0.
                                _EncryptData1 = New EncryptData(GesFineBdd.BddMod.Get_StringId(0, Int32.MaxValue), GesFineBdd.BddMod.Get_StringId(_accountId, Int32.MaxValue))

                                stSQL = String.Concat("SELECT * FROM Account_Check WHERE IdAccount=", _
                                        _accountId, " AND DesName ='", _EncryptData1.EncryptData(cbUpdate.strCB.stNameDecrypted), "';")

                                GesFineBdd.BddMod.LoadTableBddInTableDts("Account_CB", stSQL, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain, Nothing)

                                If GesFineBdd.BddMod.oDataSetMain.Tables("Account_CB").Rows.Count = 1 Then
                                    cbUpdate.strCB.iIdCB = CInt(GesFineBdd.BddMod.oDataSetMain.Tables("Account_CB").Rows(0).Item("IdCB"))
                                    iIdCB1 = cbUpdate.strCB.iIdCB
                                    stNameCB1 = cbUpdate.strCB.stNameDecrypted
                                End If
                                GesFineBdd.BddMod.oDataSetMain.Tables.Remove("Account_CB")


                            End If

                            ' A non-Add entry whose id is still unknown stops the loop, so neither
                            ' it nor any later queued card change is applied.
                            If cbUpdate.strCB.iIdCB = 0 AndAlso cbUpdate.UpdateKind <> GesFineBdd.BddMod.UpdateType.Add Then
                                Exit For
                            End If

                            ' Each entry is dispatched by UpdateKind to the form's own card
                            ' methods; the sort moves act on the resolved id within this account.
                            Select Case cbUpdate.UpdateKind
                                Case GesFineBdd.BddMod.UpdateType.Add
                                    Me.InsertCardDebitRecord(cbUpdate.strCB)
                                Case GesFineBdd.BddMod.UpdateType.Modify
                                    Me.UpdateCardDebitRecord(cbUpdate.strCB)
                                Case GesFineBdd.BddMod.UpdateType.Delete
                                    Me.DeleteCardDebitRecord(cbUpdate.strCB.iIdCB, _accountId)
                                Case GesFineBdd.BddMod.UpdateType.First
                                    Me.ReloadSortedFirst(cbUpdate.strCB.iIdCB, _accountId)
                                Case GesFineBdd.BddMod.UpdateType.Up
                                    Me.ReloadSortedUp(cbUpdate.strCB.iIdCB, _accountId)
                                Case GesFineBdd.BddMod.UpdateType.Down
                                    Me.ReloadAndSortDown(cbUpdate.strCB.iIdCB, _accountId)
                                Case GesFineBdd.BddMod.UpdateType.Last
                                    Me.ReloadAndSortLast(cbUpdate.strCB.iIdCB, _accountId)
                                Case GesFineBdd.BddMod.UpdateType.Save
                                    Me.SaveCb(cbUpdate.strCB)

                            End Select

                        Next

                    End If

                    ' Each queued checkbook change first gets the account id and is stored back
                    ' into the list. Get_SQLUpdateCheckBook then turns the whole list into one SQL
                    ' batch.
                    If Me.DGV_CheckBook.Enabled = True AndAlso _checkBookUpdates.Count > 0 AndAlso _accountId > 0 Then
                        Dim i3 As Integer = 0
                        For i3 = 0 To _checkBookUpdates.Count - 1
                            Dim checkBookUpdate As GesFineBdd.BddMod.CheckBookUpd = CType(_checkBookUpdates(i3), GesFineBdd.BddMod.CheckBookUpd)

                            checkBookUpdate.strCheckBook.iIdAccount = _accountId

                            _checkBookUpdates(i3) = checkBookUpdate

                        Next

                        GesFineBdd.BddMod.ExecuteSQLNonQuery(GesFineBdd.BddMod.Get_SQLUpdateCheckBook(_checkBookUpdates), GesFineBdd.BddMod.oConnection, True, True, True, Nothing, String.Empty)
                    End If


                    ' Loan and life-insurance schedules are rebuilt only for unarchived accounts,
                    ' using the same form values that were just saved.
                    If CInt(Me.CB_Kind.SelectedValue) = GesFineBdd.BddMod.AType.LifeInsurance OrElse CInt(Me.CB_Kind.SelectedValue) = GesFineBdd.BddMod.AType.Loan Then
                        If Me.CB_Archived.Checked = False Then
                            If Me.RB_ToTerm.Checked = True Then

                                GesFineBdd.BddMod.UpdatePaidAccountToTerm(_accountId, Convert.ToInt32(Me.NUD_NbDecimalMax.Value), Convert.ToInt32(Me.NUD_NbMonthToDisplayDate.Value), Me.DTP_DateBeginToTerm.Value.Date, Me.NUD_InitialBalancePaidToTerm.Value, Convert.ToInt32(Me.NUD_NbMonth.Value), Me.NUD_RateToTerm.Value, False)

                            End If
                            If Me.RB_ByPeriod.Checked Then
                                'by period
                                Dim scenarioplaning As Integer = CInt(GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin_Calendar"), "plugin_calendar.dll"), "plugin_calendar.PluginCalendar", "CD_GetDate", Nothing))

                                ' A new account starts its schedule at DTP_DateBeginByPeriod. An edited
                                ' one starts from today.
                                If eFormType = GesFineBdd.BddMod.FormType.Add Then

                                    GesFineBdd.BddMod.UpdatePaidAccountByPeriod(scenarioplaning, _accountId, Convert.ToInt32(Me.NUD_NbDecimalMax.Value), Convert.ToInt32(Me.NUD_NbMonthToDisplayDate.Value), CType(Me.CB_ValuePeriod.SelectedValue, GesFineBdd.BddMod.APaidValuePeriod), CType(Me.CB_PaymentDate.SelectedValue, GesFineBdd.BddMod.APaidPaymentDate), Me.DTP_DateBeginByPeriod.Value, System.Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.bLoadingGesFine, False)
                                Else
                                    GesFineBdd.BddMod.UpdatePaidAccountByPeriod(scenarioplaning, _accountId, Convert.ToInt32(Me.NUD_NbDecimalMax.Value), Convert.ToInt32(Me.NUD_NbMonthToDisplayDate.Value), CType(Me.CB_ValuePeriod.SelectedValue, GesFineBdd.BddMod.APaidValuePeriod), CType(Me.CB_PaymentDate.SelectedValue, GesFineBdd.BddMod.APaidPaymentDate), Date.Today, System.Globalization.CultureInfo.CurrentCulture, GesFineBdd.BddMod.bLoadingGesFine, False)

                                End If


                            End If
                        End If

                    End If

                    ' The list form's selected node is remembered before the plugin refresh.
                    ' Afterwards it is found again by parent index and child index, not by
                    ' identity, so if the refresh reorders the tree, the node now at that position
                    ' is selected. A selected top-level node has no parent and is not restored.
                    Dim n1 As TreeNode

                    n1 = _accountListForm.TV_A.SelectedNode
                    GesFineBdd.BddMod.Update_PluginTables("Information", False, GesFineBdd.BddMod.MultiOrSingleMode.Multi)
                    GesFineBdd.BddMod.Update_PluginData(GesFineBdd.BddMod.RefreshType.All, String.Empty)

                    'reload
                    If n1 IsNot Nothing Then
                        If (n1.Parent IsNot Nothing) Then
                            If _accountListForm.TV_A.Nodes.Count > n1.Parent.Index Then
                                If _accountListForm.TV_A.Nodes(n1.Parent.Index).Nodes.Count > n1.Index Then
                                    _accountListForm.TV_A.SelectedNode = _accountListForm.TV_A.Nodes(n1.Parent.Index).Nodes(n1.Index)
                                    _accountListForm.TV_A.SelectedNode.EnsureVisible()

                                End If
                            End If
                        End If
                    End If

                    ' _originalName takes the saved text before closing, so later rename checks
                    ' compare against the new name.
                    _originalName = Me.TB_Account.Text


                    ' The form closes once the write stage has run, even when an Add insert
                    ' failed; validation failures and declined confirmations return earlier.
                    Me.Close()


                End If

            End If
        Catch ex As Exception
            ' Any exception in the steps above, including conversion or Substring errors, is shown
            ' with its message and stack trace.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Information", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
