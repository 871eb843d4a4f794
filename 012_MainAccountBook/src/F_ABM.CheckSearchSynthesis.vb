' Reconciles the one checked bank account against a statement balance, and toggles the search and
' synthesis panels of the main account-book form. AccountBookCheck drives the reconcile. It either
' collects a compare amount and date through F_Input, or, once a compare exists, sorts the lines
' due by that date, asks the user how to proceed and runs one SQL batch that marks checked lines
' as compared and may insert a witness line. AccountBookCompare(TCCompare) supplies the first part
' of that batch. The compare state lives in the Tag of C_CB_CheckCompare between calls, so the
' input step comes before the reconcile step. Both panel toggles save their state in the XML
' settings under KeyABM and apply one shared rule for collapsing the summary split.
Imports System.IO

Imports GesFineBdd.BddMod

Imports PluginUIInterface

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decimal slots used across the partial class; this file writes only index 4, which
    ''' AccountBookCheckAll fills from GetBalanceChecked before calling UpdateBalanceLine.
    ''' </summary>
    Private m_sdecM As Decimal()

#Region "Compare - Accounts Checked"

    'Input and Compare in transactions table
    Private Sub AccountBookCheck()

        ' Any exception lowers bGlobalInProgress and shows its message and stack trace; with
        ' multi-account mode on, nothing at all happens, since the reconcile works on exactly one
        ' account.
        Try

            If Not AccountBookSetting.EnableMultiAccount Then

                ' Asks the MainAccountBook plugin's Main.CountCurrentAccount for the number of
                ' accounts; a count of zero or less goes to the need-an-account message at the
                ' end.
                Dim iCount As Integer = CType(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, KeyMainAccountBook), "MainAccountBook"), "Main", "CountCurrentAccount", Nothing), Integer)

                If iCount > 0 Then

                    ' ---
                    ' --- Get Account
                    ' ---

                    Dim oAH As AccountHolder = Nothing
                    ' The Account plugin returns the checked holders; oAH is assigned only when
                    ' exactly one is checked, otherwise it keeps the Nothing it was declared with.
                    Dim oIPluginLoad As IPlugin = Get_Plugin(("Account"), True)
                    Dim oAH_S() As AccountHolder = CType(oIPluginLoad.ReturnCheckedItem(String.Empty), AccountHolder())

                    If oAH_S IsNot Nothing AndAlso oAH_S.Length = 1 Then
                        oAH = oAH_S(0)
                    End If

                    ' A positive id means a single account was picked; the Else of this test shows
                    ' the one-account-only message.
                    If oAH.iIdAccount > 0 Then

                        ' ---
                        ' --- First, Unselect failed filter of F_ABM Main
                        ' ---

                        AccountBookVariable.bGlobalInProgress = True
                        ' Resets the validated filter to its first entry with bGlobalInProgress
                        ' raised only for this change; the Catch block also lowers the flag.
                        C_CB_FilterValidated.SelectedIndex = 0
                        AccountBookVariable.bGlobalInProgress = False

                        ' bCheckInProgress chooses between the two steps: it stays False when the
                        ' compare input is collected and becomes True when the reconcile itself
                        ' should run.
                        Dim bCheckInProgress As Boolean = False

                        ' ---
                        ' --- Set a Compare to realy account
                        ' ---

                        Dim oTCCompare As TCCompare = CType(C_CB_CheckCompare.Tag, TCCompare)

                        ' Step one applies only to an account that checks balances and whose
                        ' compare is not yet OK; every other case goes straight to the reconcile.
                        If oAH.bValidatedCheckBalance Then

                            If Not oTCCompare.bCompareOK Then

                                ' ---
                                ' --- Accounts validated and not checked at last closing 
                                ' ---

                                Dim stResult As Object = Nothing

                                ' F_Input in Compare mode receives oTCCompare and hands its result
                                ' back through stResult; Nothing means no value was given, which
                                ' clears bInputOK.
                                Dim oF_Input As F_Input = New F_Input()
                                oF_Input.eInputType = AccountBookVariable.InputType.Compare
                                oF_Input.oHandleParent = Me.Handle
                                oF_Input.Open(Me, oTCCompare, stResult)

                                If stResult IsNot Nothing Then

                                    Dim oTCCompare_Result As TCCompare = CType(stResult, TCCompare)

                                    oTCCompare.bInputOK = True
                                    oTCCompare.dcAmountCompare = oTCCompare_Result.dcAmountCompare
                                    oTCCompare.dDateCompare = oTCCompare_Result.dDateCompare

                                Else

                                    oTCCompare.bInputOK = False

                                End If

                                ' Writes the edited compare back into the combo's Tag, where the
                                ' next AccountBookCheck call reads it.
                                C_CB_CheckCompare.Tag = oTCCompare

                                ' The three-argument AccountBookCompare is called with zero
                                ' amounts and bCheckInProgress stays False, so the reconcile block
                                ' below is skipped in this call.
                                AccountBookCompare(oAH, 0.0, 0.0)

                            Else

                                bCheckInProgress = True

                            End If

                        Else

                            bCheckInProgress = True

                        End If

                        ' Step two clears the search with the account-checked message, sorts the
                        ' lines due by the compare date, asks the user, then writes the batch.
                        If bCheckInProgress Then

                            ' ---
                            ' --- Do Reconcile
                            ' ---

                            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, KeyABM), KeyABM_Main, KeyABM_SearchErase, New Object(1) {oRM.GetString("AnAccountChecked"), True})

                            ' bLoadOK means no loaded line blocks the reconcile; bLoadLine_Real
                            ' flags unchecked lines in the loaded set, bLoadLine_Future flags
                            ' checked ones.
                            Dim bLoadOK As Boolean = False
                            Dim bLoadLine_Real As Boolean = False
                            Dim bLoadLine_Future As Boolean = False

                            Dim stResult_1 As String
                            Dim stResult_2 As String
                            Dim stSQL As String

                            ' With no date control or no balance check there is nothing to verify,
                            ' so no query runs; this also means the Select on oValidatedCheckDate
                            ' further down never sees None.
                            If oAH.oValidatedCheckDate = ACtrlDateType.None OrElse Not oAH.bValidatedCheckBalance Then

                                ' ---
                                ' --- Lines are not served (future lines complete)
                                ' ---

                                bLoadOK = True

                            Else

                                ' Pointed mode loads the non-archived lines compared on exactly
                                ' the compare date, checked or not; otherwise only unchecked lines
                                ' compared on or before it are loaded, so only bLoadLine_Real can
                                ' be set.
                                If oAH.bValidatedCheckPointed Then

                                    stSQL = _
                                        "SELECT idLine, idHistory, bChecked FROM [transaction] WHERE idAccount = " & CType(oAH.iIdAccount, String) & _
                                        " AND bArchived = " & Get_BoolToSQL(False) & _
                                        " AND dDateCompared <= " & FormatDate_DateToBdd(oTCCompare.dDateCompare) & _
                                        " AND ( ( bCompared = " & Get_BoolToSQL(True) & " AND dDateCompared = " & FormatDate_DateToBdd(oTCCompare.dDateCompare) & "))"

                                Else

                                    stSQL = _
                                     "SELECT idLine, idHistory, bChecked FROM [transaction] WHERE idAccount = " & CType(oAH.iIdAccount, String) & _
                                     " AND bChecked = " & Get_BoolToSQL(False) & _
                                     " AND dDateCompared <= " & FormatDate_DateToBdd(oTCCompare.dDateCompare) & _
                                     " "

                                End If

                                ' Rows land in the temporary TempLoadAB table, which is removed
                                ' again below so a later call can reload it under the same name.
                                LoadTableBddInTableDts("TempLoadAB", stSQL, oConnection, oDataSetMain, Nothing)

                                ' Example: two rows, one checked and one not, set both flags and
                                ' leave bLoadOK False; an empty result sets bLoadOK True.
                                If oDataSetMain.Tables("TempLoadAB").Rows.Count > 0 Then

                                    Dim adrTempLoadAB_S() As DataRow

                                    bLoadOK = False

                                    ' The filter text becomes "bChecked = True" or "bChecked =
                                    ' False", which DataTable.Select reads as Boolean literals.
                                    adrTempLoadAB_S = oDataSetMain.Tables("TempLoadAB").Select("bChecked = " & CType(True, String))
                                    If adrTempLoadAB_S.Length > 0 Then
                                        bLoadLine_Future = True
                                    End If

                                    adrTempLoadAB_S = oDataSetMain.Tables("TempLoadAB").Select("bChecked = " & CType(False, String))
                                    If adrTempLoadAB_S.Length > 0 Then
                                        bLoadLine_Real = True
                                    End If

                                Else

                                    ' ---
                                    ' --- Filter Ok
                                    bLoadOK = True

                                End If

                                oDataSetMain.Tables.Remove("TempLoadAB")

                            End If

                            ' bTransactionOK gates the write; stResult_1 carries the date-moving
                            ' updates from AccountBookCompare and stays empty unless the user
                            ' accepts them.
                            Dim bTransactionOK As Boolean = False

                            stResult_1 = String.Empty

                            If bLoadOK Then

                                ' With no blocking lines this is a plain confirmation whose
                                ' default button is No, so pressing Enter cancels the write.
                                If oMsg.ShowDialog(oRM.GetString("AccountValDateCheckedEX"), _
                                                   oRM.GetString("question"), _
                                                   MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, _
                                                   MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                                    bTransactionOK = True

                                End If

                            Else

                                If bLoadLine_Real Then

                                    ' The default here is Yes; accepting builds updates that move
                                    ' each unchecked due line past the compare date and clears
                                    ' bLoadLine_Real, so those lines no longer block.
                                    If oMsg.ShowDialog(oRM.GetString("YouWantToUseYourVal"), _
                                                       oRM.GetString("question"), _
                                                       MessageBoxButtons.YesNo, _
                                                       MessageBoxIcon.Question, _
                                                       MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then

                                        ' ---
                                        ' --- Transactions OK, we validate them
                                        ' ---

                                        stResult_1 = AccountBookCompare(oTCCompare)
                                        bLoadLine_Real = False

                                    End If

                                End If

                                ' stResult_2 collects one localized line per remaining kind of
                                ' blocking line, for the dialogs below.
                                stResult_2 = String.Empty

                                If bLoadLine_Real Then

                                    stResult_2 += oRM.GetString("ThereIsUnValidatedTransactions") & Environment.NewLine

                                End If

                                If bLoadLine_Future Then

                                    ' ---
                                    ' --- Future lines
                                    stResult_2 += oRM.GetString("ThereIsUnPointedTransactions")

                                End If

                                ' Was lets the user override after a warning whose default is No;
                                ' Present only reports the error and leaves bTransactionOK False,
                                ' so nothing is written.
                                If bLoadLine_Real OrElse bLoadLine_Future Then

                                    Select Case oAH.oValidatedCheckDate

                                        Case ACtrlDateType.Was

                                            ' ---
                                            ' --- Line was present ... we can continue ? 
                                            ' ---

                                            If oMsg.ShowDialog(oRM.GetString("AccountValDateCheckedEX") & Environment.NewLine & Environment.NewLine & _
                                                            oRM.GetString("WeControlledPresent") & Environment.NewLine & stResult_2, _
                                                            oRM.GetString("question"), _
                                                            MessageBoxButtons.YesNo, _
                                                            MessageBoxIcon.Warning, _
                                                            MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                                                bTransactionOK = True

                                            End If

                                        Case ACtrlDateType.Present

                                            ' ---
                                            ' --- Line must be present !
                                            ' ---

                                            oMsg.ShowDialog(oRM.GetString("AccountValDateChecked") & Environment.NewLine & Environment.NewLine & _
                                                            stResult_2, _
                                                            oRM.GetString("question"), _
                                                            MessageBoxButtons.OK, _
                                                            MessageBoxIcon.Error)

                                    End Select

                                Else

                                    ' With no blocking lines left, for example after accepting the
                                    ' real lines when no checked lines were loaded, the write goes
                                    ' ahead without another question.
                                    bTransactionOK = True

                                End If

                            End If

                            If bTransactionOK Then

                                ' ---
                                ' --- Script for account update
                                ' ---

                                If oTCCompare.dDateCompare.Date = Date.MinValue Then

                                    stSQL = _
                                        stResult_1 & Environment.NewLine & _
                                        "UPDATE [transaction] SET bCompared = " & Get_BoolToSQL(True) & _
                                        " WHERE idAccount = " & CType(oAH.iIdAccount, String) & _
                                        " AND bChecked = " & Get_BoolToSQL(True) & _
                                        " AND bCompared = " & Get_BoolToSQL(False) & ";"

                                Else

                                    Dim stDate As String = String.Empty

                                    ' Outside pointed mode the update is limited to lines compared
                                    ' on or before the compare date; pointed mode stamps every
                                    ' checked, uncompared line of the account with that date.
                                    If oAH.bValidatedCheckPointed = False Then

                                        stDate = _
                                            " AND dDateCompared <= " & FormatDate_DateToBdd(oTCCompare.dDateCompare) & " "

                                    End If

                                    stSQL = _
                                        stResult_1 & Environment.NewLine & _
                                        "UPDATE [transaction] SET bCompared = " & Get_BoolToSQL(True) & _
                                        ", dDateCompared = " & FormatDate_DateToBdd(oTCCompare.dDateCompare) & _
                                        " WHERE idAccount = " & CType(oAH.iIdAccount, String) & _
                                        " AND bChecked = " & Get_BoolToSQL(True) & _
                                        " AND bCompared = " & Get_BoolToSQL(False) & stDate & ";"

                                End If

                                ' ---
                                ' --- Balance initiale 
                                ' ---

                                Dim oTransaction As Transaction = Nothing

                                ' With both the add-line and balance-check options, a witness line
                                ' dated on the compare date records the statement amount; its
                                ' label is the localized witness word, a space and the amount
                                ' formatted with the account-book decimal settings, and its insert
                                ' SQL is appended to the batch.
                                If oAH.bValidatedAddLine AndAlso oAH.bValidatedCheckBalance Then

                                    oTransaction.bArchived = False
                                    oTransaction.bValidated = True
                                    oTransaction.bCompared = True

                                    oTransaction.iIdAccount = oAH.iIdAccount

                                    oTransaction.dDateReal = oTCCompare.dDateCompare.Date
                                    oTransaction.dDateValue = oTCCompare.dDateCompare.Date
                                    oTransaction.dDateCompared = oTCCompare.dDateCompare.Date

                                    Dim stAmount As String = FormatNumber_Transaction(oTCCompare.dcAmountCompare, _
                                                                                      AccountBookSetting.A_NbDecimalMax, _
                                                                                      AccountBookSetting.A_NbDecimalDisplay, _
                                                                                      True, _
                                                                                      False)

                                    oTransaction.stChequeDecrypted = oRM.GetString("witness") & SpaceEx(1) & stAmount

                                    oTransaction.iIdCategory = 0

                                    stSQL &= Environment.NewLine & Add_TransactionCurrent(oTransaction, False)

                                End If

                                Dim stError As String = String.Empty
                                ' The date moves, compare flags and witness insert go to the
                                ' database in one call; on failure stError holds the text shown,
                                ' and the local tables are not touched.
                                If Not ExecuteSQLNonQuery(stSQL, oConnection, True, False, True, Nothing, stError) Then

                                    oMsg.ShowDialog(oRM.GetString("ErrorSavingDBCompare") & Environment.NewLine & Environment.NewLine & stError, "error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                Else

                                    ' Get_IdMaxTableNoInDataset supplies the idLine used for the
                                    ' FilterBalance row, looked up for the witness account with
                                    ' dDateReal.
                                    Dim iLineOk As Integer = Get_IdMaxTableNoInDataset("idLine", _
                                                                                       New Integer() {oTransaction.iIdAccount}, _
                                                                                       New String() {"dDateReal"}, _
                                                                                       "LastTransactionCompar", _
                                                                                       oConnection, _
                                                                                       oDataSetMain)

                                    ' A VB string comparison treats Nothing as empty, so this is
                                    ' True only when the witness line was built above.
                                    If oTransaction.stChequeDecrypted <> String.Empty Then

                                        ' Mirrors the witness into FilterBalance with id, account,
                                        ' kind, date, label and a null last column, then accepts
                                        ' the change so the row is not left pending.
                                        oDataSetMain.Tables("FilterBalance").Rows.Add(iLineOk, _
                                                                                      oAH.iIdAccount, _
                                                                                      oTransaction.Kind, _
                                                                                      oTransaction.dDateReal, _
                                                                                      oTransaction.stChequeDecrypted, _
                                                                                      DBNull.Value)

                                        oDataSetMain.Tables("FilterBalance").AcceptChanges()

                                    End If

                                End If

                                ' For balance-checked accounts, reloads the statement combo,
                                ' reruns the compare with the final compare values and clears the
                                ' search without reloading.
                                If oAH.bValidatedCheckBalance Then

                                    ' ---
                                    ' --- Balance Account for view !
                                    ' ---

                                    Get_BankStatementCombo(C_CB_AccountFilterBalance, _
                                                           KeyBankStatement, _
                                                           C_CHK_AccountCPFilterBalance.Checked, _
                                                           Date.MinValue, _
                                                           AccountBookVariable.bGlobalInProgress)

                                    AccountBookCompare(oAH, oTCCompare)

                                    AccountBookSearchErase(False, False)

                                End If

                                ' ---
                                ' --- Update the view (sum, select acounts ...)
                                Update_PluginData(RefreshType.FreshAndSaveVersion1, String.Empty)

                            End If

                            ' Runs after every reconcile attempt, whether written or cancelled,
                            ' calling the plugin's RFBalanceCombo entry point with True.
                            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, KeyABM), KeyABM_Main, KeyABM_RFBalanceCombo, New Object(0) {True})

                        End If

                    Else

                        ' ---
                        ' --- only one account is possible
                        ' ---
                        oMsg.ShowDialog(oRM.GetString("CheckMax1Account"), oRM.GetString("question"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                Else

                    ' ---
                    ' --- You must have at least one account 
                    ' ---
                    oMsg.ShowDialog(oRM.GetString("NeedAnAccount"), oRM.GetString("question"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If

        Catch ex As Exception

            ' Lowers the in-progress flag in case the exception came while the filter combo was
            ' being reset.
            AccountBookVariable.bGlobalInProgress = False

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            KeyABM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Builds an UPDATE script over the loaded transaction rows that are dated on or before the
    ''' compare date, not archived and not checked; on any error it shows the message and returns an
    ''' empty script, so the caller's batch runs without these updates.
    ''' </summary>
    Private Function AccountBookCompare(ByVal oTransaction As TCCompare) As String

        Try

            Dim stResult As String = String.Empty

            For Each adrRowLineAccount As DataRow In oDataSetMain.Tables(KeyTransaction).Rows

                If CType(adrRowLineAccount("dDateReal"), Date) <= oTransaction.dDateCompare AndAlso _
                   Not CType(adrRowLineAccount("bArchived"), Boolean) AndAlso _
                   Not CType(adrRowLineAccount("bChecked"), Boolean) Then

                    ' The default target is the day after the compare date: a line dated on the
                    ' compare day ends with a compared date one day later, outside the
                    ' dDateCompared <= filter of the unpointed query.
                    Dim dDate As Date = oTransaction.dDateCompare.AddDays(1)

                    Dim eCashType As TCType = CType(adrRowLineAccount("Kind"), Integer)

                    ' Only lines with an idEChequeSlave and of kind Bank, Exp_WithCB or
                    ' Exp_WithCheque take their target from Get_CBDateDeferred, which is given the
                    ' default as its starting date.
                    If adrRowLineAccount("idEChequeSlave") IsNot DBNull.Value Then

                        If eCashType = TCType.Bank OrElse eCashType = TCType.Exp_WithCB OrElse eCashType = TCType.Exp_WithCheque Then
                            dDate = Get_CBDateDeferred(CType(adrRowLineAccount("idEChequeSlave"), Integer), dDate, eCashType, True)
                        End If

                    End If

                    ' Each statement is preceded by a newline and ends with a semicolon, so the
                    ' caller can put further SQL after the script.
                    stResult = _
                        stResult & Environment.NewLine & _
                        "UPDATE [transaction] SET dDateCompared = " & FormatDate_DateToBdd(dDate) & _
                        " WHERE idLine = " & CType(CType(adrRowLineAccount("idLine"), Integer), String) & ";"

                End If

            Next

            Return stResult

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            KeyABM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)

            Return String.Empty

        End Try

    End Function

    ''' <summary>
    ''' Set the checked state of all loaded lines
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AccountBookCheckAll(ByVal bCheck As Boolean)

        Try

            For Each adrLineAccount As DataRow In oDataSetMain.Tables(KeyTransaction).Rows

                ' Only rows whose flag differs are edited: with bCheck True, rows already checked
                ' are skipped.
                If CType(adrLineAccount("bChecked"), Boolean) = Not bCheck Then

                    adrLineAccount.BeginEdit()
                    adrLineAccount("bChecked") = bCheck
                    adrLineAccount.EndEdit()

                    ' Mirrors the change into FindFastT by primary key, which
                    ' DataRowCollection.Find requires on that table; reassigning the loop variable
                    ' does not alter the For Each enumeration.
                    adrLineAccount = oDataSetMain.Tables("FindFastT").Rows.Find(adrLineAccount("idLine"))

                    adrLineAccount.BeginEdit()
                    adrLineAccount("bChecked") = bCheck
                    adrLineAccount.EndEdit()

                End If

            Next

            ' Commits the edits so the rows do not stay modified; FindFastT is accepted once,
            ' after both loops.
            oDataSetMain.Tables(KeyTransaction).AcceptChanges()

            ' The same pass over TempLoadACAB, again mirroring each change into FindFastT.
            For Each adrLineAccount As DataRow In oDataSetMain.Tables("TempLoadACAB").Rows

                If CType(adrLineAccount("bChecked"), Boolean) = Not bCheck Then

                    adrLineAccount.BeginEdit()
                    adrLineAccount("bChecked") = bCheck
                    adrLineAccount.EndEdit()

                    adrLineAccount = oDataSetMain.Tables("FindFastT").Rows.Find(adrLineAccount("idLine"))

                    adrLineAccount.BeginEdit()
                    adrLineAccount("bChecked") = bCheck
                    adrLineAccount.EndEdit()

                End If

            Next

            oDataSetMain.Tables("TempLoadACAB").AcceptChanges()

            oDataSetMain.Tables("FindFastT").AcceptChanges()

            ' Repaints the first column of both grids so the check boxes show the new state, then
            ' gives focus back to the main grid.
            C_DataViewGrid.InvalidateColumn(0)

            C_DataViewGridChecked.InvalidateColumn(0)

            C_DataViewGridMain.Select()

            ' Recomputes the checked balance into slot 4 before UpdateBalanceLine runs.
            m_sdecM(4) = GetBalanceChecked()

            UpdateBalanceLine()

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            KeyABM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "Search and Erase"

    ''' <summary>
    ''' Toggles the search panel, may reload the lines of the single checked account, and then
    ''' applies the same summary-split rule as AccountBookSynthesis.
    ''' </summary>
    Public Sub AccountBookSearch(ByVal bReLoadData As Boolean)

        Try

            ' Opening the search panel hides the synthesis panel first and shows it again only
            ' when the ABMainSynthesis setting is on; the toolbar button follows the panel state.
            If C_SPC_ResultAndFilter.Panel1Collapsed Then

                C_PNL_Synthesis.Visible = False

                C_SPC_ResultAndFilter.Panel1Collapsed = False

                If GetXml_KeyBoolean(XmlDocReference, "ABMainSynthesis", KeyABM) Then
                    C_PNL_Synthesis.Visible = True
                End If

                C_TSB_ViewSearch.CheckState = CheckState.Checked

            Else

                C_SPC_ResultAndFilter.Panel1Collapsed = True

                C_TSB_ViewSearch.CheckState = CheckState.Unchecked

            End If

            ' ABMainSearch stores the collapsed state, so True means the search panel is hidden.
            SetXml_KeyValue("ABMainSearch", C_SPC_ResultAndFilter.Panel1Collapsed, KeyABM)

            If bReLoadData Then

                ' oAH stays Nothing unless exactly one holder is checked, and is passed to
                ' AccountBookLoadOldFutur either way.
                Dim oAH As AccountHolder = Nothing
                Dim oIPluginLoad As IPlugin = Get_Plugin(("Account"), True)
                Dim oAH_S() As AccountHolder = CType(oIPluginLoad.ReturnCheckedItem(String.Empty), AccountHolder())

                If oAH_S IsNot Nothing AndAlso oAH_S.Length = 1 Then
                    oAH = oAH_S(0)
                End If

                AccountBookLoadOldFutur(oAH)

            End If

            ' Example: search hidden (setting True) with synthesis off collapses the summary
            ' panel; any other pair of settings keeps it open.
            If GetXml_KeyBoolean(XmlDocReference, "ABMainSearch", KeyABM) AndAlso Not GetXml_KeyBoolean(XmlDocReference, "ABMainSynthesis", KeyABM) Then

                C_SPL_MainResume.Panel1Collapsed = True

            Else

                C_SPL_MainResume.Panel1Collapsed = False

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            KeyABM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "Synthesis Button"

    ''' <summary>
    ''' Toggles the synthesis panel, saves the new state under ABMainSynthesis and sets its toolbar
    ''' button to match.
    ''' </summary>
    Public Sub AccountBookSynthesis()

        Try

            If C_PNL_Synthesis.Visible Then

                C_PNL_Synthesis.Visible = False

                SetXml_KeyValue("ABMainSynthesis", False, KeyABM)

                C_TSB_SynthesVision.CheckState = CheckState.Unchecked

            Else

                C_PNL_Synthesis.Visible = True

                SetXml_KeyValue("ABMainSynthesis", True, KeyABM)

                C_TSB_SynthesVision.CheckState = CheckState.Checked

            End If

            ' The same rule as in AccountBookSearch, read back from the settings just written:
            ' with the search hidden and synthesis now off, the summary panel collapses.
            If GetXml_KeyBoolean(XmlDocReference, "ABMainSearch", KeyABM) AndAlso Not GetXml_KeyBoolean(XmlDocReference, "ABMainSynthesis", KeyABM) Then

                C_SPL_MainResume.Panel1Collapsed = True

            Else

                C_SPL_MainResume.Panel1Collapsed = False

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            KeyABM, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
