' Bulk-edit commands for the operations held in the credit and debit tables of oDataSetMain:
' change their transaction kind, their third party, or their sub-category, each with one SQL
' UPDATE. Each command first checks the selection, then asks for the new value in a dialog. The
' kind and third-party commands check through Test_ChampActif_FromSel, which calls
' Test_ChampActif_FromSelRow for each row; the sub-category command checks with its own loop. The
' user then confirms against the credit and debit row counts, the analysis plugin's static member
' is called, and a WHERE clause is built from the ID columns of both tables. A failed UPDATE is
' reported with the text returned by ExecuteSQLNonQuery, plugin or form data is refreshed
' afterwards, and any exception ends in a message with its text and stack trace.
Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod
Imports PluginUIInterface
Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Changes the transaction kind of every selected operation. F_Input returns the new kind and,
    ''' for some kinds, a target account or holder as an Integer array; the UPDATE runs only after
    ''' the user confirms.
    ''' </summary>
    Private Sub MenuItem_alimentation_manuel_spe_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim bMulti As Boolean = False
            Dim iCountCredit As Integer
            Dim iCountDebit As Integer
            ' Stops here unless all selected rows share one classification; bMulti receives it,
            ' and the two counts receive the row totals of the credit and debit tables.
            If Test_ChampActif_FromSel(bMulti, iCountCredit, iCountDebit) = True Then
                Dim oAccount As AccountHolder = Nothing
                Dim oPlugin_Account As PluginUIInterface.IPlugin = Get_Plugin(PluginCode_Account, True)
                Dim sError As String = Nothing
                Dim oAccount_Array() As AccountHolder = CType(oPlugin_Account.ReturnCheckedItem(sError), AccountHolder())
                ' oAccount stays Nothing unless exactly one item is checked in the account plugin.
                If oAccount_Array IsNot Nothing AndAlso oAccount_Array.Length = 1 Then oAccount = oAccount_Array(0)
                Dim oArray As New System.Collections.ArrayList
                ' The dialog receives the selection's classification as its only input.
                oArray.Add(bMulti)
                Dim oInput() As Integer
                Dim oOut As Object = Nothing
                Dim oF_Input As New F_Input
                oF_Input.eInputType = AccountBookVariable.InputType.Kind
                oF_Input.oHandleParent = Me.Handle
                ' Open fills oOut; when it stays Nothing, no value was returned and the command
                ' ends.
                oF_Input.Open(Me, oArray, oOut)
                If oOut IsNot Nothing Then
                    ' Index 0 holds the chosen kind and index 1 the target account or holder id; a
                    ' kind of 0 or less means nothing was chosen.
                    oInput = CType(oOut, Integer())
                    If oInput(0) > 0 Then
                        Dim bExec As Boolean = False
                        ' Transfer kinds need a target, so with oInput(1) = 0 the command ends
                        ' silently; every other positive kind proceeds. For example, {balance
                        ' kind, 0} still runs, just without a target column.
                        Select Case oInput(0)
                            Case TransactionKind.NormalTransfer, TransactionKind.UnilateralTransfer
                                If oInput(1) > 0 Then bExec = True
                            Case Else
                                bExec = True
                        End Select

                        ' Lets pending window messages, such as those of the closed input dialog,
                        ' be processed before the confirmation box appears.
                        Application.DoEvents()
                        If bExec = True Then
                            ' The confirmation lists how many credit and debit rows will change;
                            ' No is the default button, so pressing Enter cancels.
                            If oMsg.ShowDialog(oRM.GetString("rep_switchallasresearch") _
                                                        & Environment.NewLine _
                                                        & oRM.GetString("rep_paramscriteriafounddebug") _
                                                        & Environment.NewLine _
                                                        & vbTab & oRM.GetString("rep_listemode") & " = " _
                                                        & vbTabEx(1) & iCountCredit _
                                                        & Environment.NewLine _
                                                        & vbTab & oRM.GetString("rep_listecontre") & " = " _
                                                        & vbTabEx(1) & iCountDebit _
                                                       , oRM.GetString("msg_warning"), MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                Application.DoEvents()
                                ' Calls the analysis plugin's static member, loaded from the
                                ' current partition's directory, with the note text and True,
                                ' before any row is modified.
                                Run_SubStaticFromPlugin(IO.Path.Combine(p.GetCurrentPartitionData.Info.DirectoryPath, PluginAnalysisCode), PluginAnalysisNameCodeSpace, PluginAnalysisNameCodeMember, New Object() {oRM.GetString("rep_note_from_abm"), True})

                                ' Builds the row filter from the ID column of each non-empty
                                ' table, credit first, and adds a closing parenthesis after the
                                ' helper's text. With 2 credit rows and 3 debit rows it reads '
                                ' WHERE ID IN…) OR ID IN…)'; with no credit rows only the debit
                                ' list is used. The earlier check guarantees at least one row in
                                ' total.
                                Dim Liste_ORA As String = String.Empty
                                If iCountCredit > 0 = True Then
                                    Liste_ORA = " WHERE ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Credit, oDataSetMain, True) & ")"
                                    If iCountDebit > 0 Then
                                        Liste_ORA = Liste_ORA & " OR ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Debit, oDataSetMain, True) & ")"
                                    End If
                                Else
                                    Liste_ORA = " WHERE ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Debit, oDataSetMain, True) & ")"
                                End If

                                ' Extra SET text; kinds not matched below, and matched kinds with
                                ' no id in oInput(1), keep this resource text.
                                Dim sListeKind As String = oRM.GetString("resp_operations")


                                ' Transfers and balance kinds add the target account column, and a
                                ' holder transfer adds the holder column; the id is appended as a
                                ' number.
                                Select Case oInput(0)
                                    Case TransactionKind.NormalTransfer, TransactionKind.UnilateralTransfer
                                        sListeKind = "," & vbTab & "g_Account_To = " & vbTab & oInput(1) & vbTab
                                    Case TransactionKind.Debit_Holder_Balance, TransactionKind.Credit_Holder_Balance
                                        If oInput(1) > 0 Then
                                            sListeKind = "," & vbTab & "g_Account_To = " & vbTab & oInput(1) & vbTab
                                        End If
                                    Case TransactionKind.Holder_Transfer
                                        If oInput(1) > 0 Then
                                            sListeKind = "," & vbTab & "g_Holder = " & vbTab & oInput(1)
                                        End If
                                End Select


                                ' The table name and the SET and WHERE keywords come from
                                ' resources, separated by tabs, and the filter text follows the
                                ' resource WHERE text.
                                Dim sSQL As String = "UPDATE " _
                                                 & oRM.GetString("rep_operations") _
                                                 & vbTab _
                                                 & oRM.GetString("rep_set") _
                                                 & vbTab & "g_Kind = " & vbTab _
                                                 & oInput(0) _
                                                 & sListeKind _
                                                 & oRM.GetString("rep_where") _
                                                 & Liste_ORA _
                                                 & ";"


                                Dim m_recordaffected As String = String.Empty
                                ' On failure the helper's output string is shown in the error box;
                                ' either way, the plugin data refresh below still runs.
                                If ExecuteSQLNonQuery(sSQL, oConnection, True, False, True, Nothing, m_recordaffected) = False Then
                                    oMsg.ShowDialog(oRM.GetString("msg_query_error") _
                                                   & Environment.NewLine _
                                                   & Environment.NewLine _
                                                   & m_recordaffected _
                                                   , oRM.GetString("msg_error") _
                                                   , MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If

                                ' Refreshes plugin data after the UPDATE attempt, with no specific
                                ' refresh type.
                                Update_PluginData(RefreshType.None, String.Empty)


                            End If
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            ' Any exception in the command, including a failed cast of the dialog output, ends
            ' here with its message and stack trace.
            oMsg.ShowDialog(ex.Message _
                            & Environment.NewLine _
                            & ex.StackTrace, oRM.GetString("msg_error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Changes the third party of every selected operation. The dialog returns a third-party name;
    ''' unless it is the 'tp_other' choice, CtrlAdd_ThirdParty resolves it to an id under the
    ''' checked account. The UPDATE then writes either that id or the 'tp_other' text.
    ''' </summary>
    Private Sub MenuItem_alimentation_manuel_spe_tiers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim bMulti As Boolean = False
            Dim iCountCredit As Integer
            Dim iCountDebit As Integer
            ' Same selection check as the kind command; bMulti is passed on to the dialog and to
            ' CtrlAdd_ThirdParty.
            If Test_ChampActif_FromSel(bMulti, iCountCredit, iCountDebit) = True Then
                Dim oAccount As AccountHolder = Nothing
                Dim oPlugin_Account As PluginUIInterface.IPlugin = Get_Plugin(PluginCode_Account, True)
                Dim sError As String = Nothing
                Dim oAccount_Array() As AccountHolder = CType(oPlugin_Account.ReturnCheckedItem(sError), AccountHolder())
                If oAccount_Array IsNot Nothing AndAlso oAccount_Array.Length = 1 Then oAccount = oAccount_Array(0)
                Dim oArray As New System.Collections.ArrayList
                oArray.Add(bMulti)
                ' The dialog also gets the checked account's id, which needs oAccount to have been
                ' set by the single-checked-item test above; if it is Nothing, the member access
                ' throws and the Catch reports it.
                oArray.Add(oAccount.iIdAccount)
                Dim oOut As Object = Nothing
                Dim oF_Input As New F_Input
                oF_Input.eInputType = AccountBookVariable.InputType.ThirdParty
                oF_Input.oHandleParent = Me.Handle
                oF_Input.Open(Me, oArray, oOut)
                ' An empty string from the dialog counts as no choice and ends the command.
                If oOut IsNot Nothing AndAlso oOut.ToString <> String.Empty Then
                    Application.DoEvents()
                    ' The confirmation shows the credit and debit row counts and defaults to No.
                    If oMsg.ShowDialog(oRM.GetString("rep_modify_third") _
                                               & Environment.NewLine _
                                               & oRM.GetString("rep_paramscriteriafounddebug") _
                                               & Environment.NewLine _
                                               & vbTab & oRM.GetString("rep_listemode") & " = " _
                                               & vbTabEx(1) & iCountCredit _
                                               & Environment.NewLine _
                                               & vbTab & oRM.GetString("rep_listecontre") & " = " _
                                               & vbTabEx(1) & iCountDebit _
                                               , oRM.GetString("msg_warning") _
                                               , MessageBoxButtons.YesNo,
                                               MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        ' Calls the analysis plugin member with the note text and True before the
                        ' change, as in the kind command.
                        Run_SubStaticFromPlugin(IO.Path.Combine(p.GetCurrentPartitionData.Info.DirectoryPath, PluginAnalysisCode), PluginAnalysisNameCodeSpace, PluginAnalysisNameCodeMember, New Object() {oRM.GetString("rep_note_from_abm"), True})

                        Dim iID As Integer
                        ' The 'tp_other' choice skips the lookup, leaving iID at 0.
                        If oOut.ToString <> oRM.GetString("tp_other") Then
                            ' Returns the third party's id through iID; if that id is 0, nothing
                            ' is updated.
                            CtrlAdd_ThirdParty(oAccount.iIdAccount, oOut.ToString, bMulti, iID)
                        End If
                        ' The update proceeds for a resolved id or for 'tp_other'; in any other
                        ' case the SQL is skipped, but plugin data is still refreshed below.
                        If iID > 0 OrElse (oOut.ToString = oRM.GetString("tp_other")) Then

                            Dim Liste_ORA As String = String.Empty
                            If iCountCredit > 0 = True Then
                                ' Same credit-then-debit ID filter as in the kind command.
                                Liste_ORA = " WHERE ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Credit, oDataSetMain, True) & ")"
                                If iCountDebit > 0 Then
                                    Liste_ORA = Liste_ORA & " OR ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Debit, oDataSetMain, True) & ")"
                                End If
                            Else
                                Liste_ORA = " WHERE ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Debit, oDataSetMain, True) & ")"
                            End If

                            Dim sVAL As String = oRM.GetString("tp_other")
                            ' An id above 0 replaces the 'tp_other' text; for example, id 42
                            ' writes 42 into the third-party column.
                            If iID > 0 Then sVAL = iID.ToString

                            Dim sSQL As String = "UPDATE " _
                                                 & oRM.GetString("rep_operations") _
                                                 & vbTab _
                                                 & oRM.GetString("rep_set") _
                                                 & vbTab _
                                                 & oRM.GetString("rep_thirdparty") _
                                                 & "= " _
                                                 & sVAL _
                                                 & oRM.GetString("rep_where") _
                                                 & Liste_ORA _
                                                 & ";"
                            Dim mrecordaffected As String = String.Empty
                            ' A failed UPDATE shows the helper's output text.
                            If ExecuteSQLNonQuery(sSQL, oConnection, True, False, True, Nothing, mrecordaffected) = False Then
                                oMsg.ShowDialog(oRM.GetString("msg_query_error") _
                                               & Environment.NewLine _
                                               & Environment.NewLine _
                                               & mrecordaffected _
                                               , oRM.GetString("msg_error") _
                                               , MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If


                        End If


                        ' Runs whenever the user confirmed, whether or not an UPDATE was
                        ' attempted.
                        Update_PluginData(RefreshType.None, String.Empty)


                    End If
                End If

            End If

        Catch ex As Exception

            ' Any exception in the command ends here with its message and stack trace.
            oMsg.ShowDialog(ex.Message _
                            & Environment.NewLine _
                            & ex.StackTrace, oRM.GetString("msg_error") _
                            , MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Checks that the selection can be bulk-edited and reports its shared classification. Returns
    ''' False when the multi-account setting is on, when the analysis plugin is not loaded, when
    ''' both tables are empty, or when rows disagree or lack an operation; only the last two show a
    ''' warning box. bMulti takes the value Test_ChampActif_FromSelRow gives the first row.
    ''' </summary>
    Private Function Test_ChampActif_FromSel(ByRef bMulti As Boolean, ByRef iCountCredit As Integer, ByRef iCountDebit As Integer) As Boolean

        Dim bReturn As Boolean
        Try

            ' Bulk edits are allowed only in single-account mode; when that setting is on, the
            ' function returns False without a message.
            If AccountBookSetting.EnableMultiAccount = False Then


                Dim oPlugin_Analysis As Object = Get_Plugin(PluginAnalysisCode, True)


                If oPlugin_Analysis IsNot Nothing Then

                    Dim treeinvit As TreeView = CType(CType(oPlugin_Analysis, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
                    Dim bActif As Boolean

                    bActif = True
                    ' The counts are written to the ByRef arguments before any row check, so
                    ' callers get them even when False is returned.
                    iCountCredit = oDataSetMain.Tables(DtName_Credit).Rows.Count
                    iCountDebit = oDataSetMain.Tables(DtName_Debit).Rows.Count

                    If iCountCredit + iCountDebit > 0 Then

                        ' bFirst is shared by both loops, so the first credit row sets the
                        ' reference value, or the first debit row when credit is empty.
                        Dim bFirst As Boolean = False

                        Dim oRowB As DataRow
                        For Each oRowB In oDataSetMain.Tables(DtName_Credit).Rows
                            If bActif = False Then Exit For
                            If bFirst = False Then
                                bFirst = True
                                ' bActif is passed as the helper's ByRef flag, so a row with
                                ' operation 0 clears it, and the next iteration stops both loops.
                                bMulti = Test_ChampActif_FromSelRow(oRowB, bActif)
                            End If
                            ' Any later row whose classification differs rejects the selection.
                            ' For example, credit amount 50 gives True and debit amount -30 gives
                            ' False, so bActif becomes False.
                            If bActif AndAlso bMulti <> Test_ChampActif_FromSelRow(oRowB, bActif) Then
                                bActif = False
                                Exit For
                            End If
                        Next


                        Dim oRow As DataRow
                        ' Debit rows are compared against the same reference; the loop exits at
                        ' once if credit rows already failed.
                        For Each oRow In oDataSetMain.Tables(DtName_Debit).Rows
                            If bActif = False Then Exit For
                            If bFirst = False Then
                                bFirst = True
                                bMulti = Test_ChampActif_FromSelRow(oRow, bActif)
                            End If
                            If bActif AndAlso bMulti <> Test_ChampActif_FromSelRow(oRow, bActif) Then
                                bActif = False
                                Exit For
                            End If
                        Next


                        ' One warning covers both a mixed selection and a row without an
                        ' operation.
                        If bActif = False Then
                            oMsg.ShowDialog(oRM.GetString("msg_one_row_type"), oRM.GetString("msg_warning"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            bReturn = False
                        Else
                            bReturn = True
                        End If
                    Else
                        ' An empty selection returns False without a message.
                        bReturn = False

                    End If
                Else
                    bReturn = False
                End If
            Else
                bReturn = False
            End If

        Catch exp As Exception
            ' An exception shows its message and stack trace, and the selection is rejected.
            oMsg.ShowDialog(exp.Message & Environment.NewLine & exp.StackTrace, oRM.GetString("msg_error"), MessageBoxButtons.OK, MessageBoxIcon.None)
            bReturn = False
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Classifies one row for Test_ChampActif_FromSel. The ByRef flag is set to False only when the
    ''' operation field is 0, in which case the return is True; otherwise the flag is left as
    ''' passed. Positive amounts give True, negative ones False, and a zero amount is decided by
    ''' transaction kind. Debit rows are read with the credit field names, so both tables must share
    ''' them.
    ''' </summary>
    Private Function Test_ChampActif_FromSelRow(ByVal oRow As DataRow, ByRef bMulti As Boolean) As Boolean

        Test_ChampActif_FromSelRow = False

        Try
            If CInt(oRow(DtName_Credit_Field_Operation)) = 0 Then
                bMulti = False
                Return True
            End If

            ' For example, an amount of 12.50 returns True, -8 returns False, and 0 falls through
            ' to the kind test.
            Dim cht As Decimal = CDec(oRow(DtName_Credit_Field_Amount))
            If cht > 0 Then Return True
            If cht < 0 Then Return False
            ' With a zero amount, the immediate receipt, immediate payment, card, cheque and cash
            ' kinds give False; all other kinds, listed or not, give True.
            Select Case CInt(oRow(DtName_Credit_Field_Operation))
                Case TransactionKind.Encaissement_immediat _
                                , TransactionKind.Decaissement_immediat _
                                , TransactionKind.Credit_Card _
                                , TransactionKind.Cheque _
                                , TransactionKind.Espece

                    Return False

                Case TransactionKind.VALEUR_ASSOCIEE _
                    , TransactionKind.Encaissement_a_terme _
                    , TransactionKind.Decaissement_a_terme _
                    , TransactionKind.Debit_Holder_Balance _
                    , TransactionKind.Credit_Holder_Balance

                    Return True

                Case Else
                    Return True
            End Select


        Catch exp As Exception
            ' A conversion failure, such as a DBNull field, shows the error and returns False
            ' without touching the flag.
            oMsg.ShowDialog(exp.Message & Environment.NewLine & exp.StackTrace, oRM.GetString("msg_error"), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Sets one sub-category on every selected operation. Unlike the other two commands, it does
    ''' not call Test_ChampActif_FromSel: it only requires every row to have a non-zero operation
    ''' value, and it notes whether the rows hold different values. The category plugin's form picks
    ''' the new value, which is written with one UPDATE after confirmation.
    ''' </summary>
    Private Sub SetSubCategoryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim bTest As Boolean = True


            Dim iCountCredit As Integer = oDataSetMain.Tables(DtName_Credit).Rows.Count
            Dim iCountDebit As Integer = oDataSetMain.Tables(DtName_Debit).Rows.Count


            If iCountCredit + iCountDebit > 0 Then
                Dim iOperation As Integer

                ' The first credit row gives the reference value, or the first debit row when
                ' credit is empty; the debit table is read with the credit field name.
                If iCountCredit > 0 Then
                    iOperation = CInt(oDataSetMain.Tables(DtName_Credit).Rows(0).Item(DtName_Credit_Field_Operation))
                Else
                    iOperation = CInt(oDataSetMain.Tables(DtName_Debit).Rows(0).Item(DtName_Credit_Field_Operation))
                End If

                Dim bCatChange As Boolean = False

                Dim oRowB As DataRow
                For Each oRowB In oDataSetMain.Tables(DtName_Credit).Rows
                    Dim iOperation2 As Integer = CInt(oRowB(DtName_Credit_Field_Operation))
                    ' A row with value 0 stops the scan and, below, ends the whole command with a
                    ' warning.
                    If iOperation2 = 0 Then
                        bTest = False
                        Exit For
                    End If
                    ' Any row that differs from the reference marks the selection as mixed. For
                    ' example, values 12, 12 and 15 give iOperation 12 and bCatChange True.
                    If iOperation <> iOperation2 Then bCatChange = True
                Next

                Dim oRow As DataRow
                ' Debit rows are scanned only if no credit row failed.
                If bTest = True Then
                    For Each oRow In oDataSetMain.Tables(DtName_Debit).Rows
                        Dim iOperation2 As Integer = CInt(oRow(DtName_Credit_Field_Operation))
                        If iOperation2 = 0 Then
                            bTest = False
                            Exit For
                        End If
                        If iOperation <> iOperation2 Then bCatChange = True
                    Next
                End If


                If bTest = False Then
                    oMsg.ShowDialog(oRM.GetString("msg_opearation_must_definied"), oRM.GetString("msg_warning"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Exit Sub
                End If

                ' Without the category plugin, the command ends with no message.
                Dim oplugin_UIOperation As IPlugin = Get_Plugin(PluginCode_Category, True)

                If oplugin_UIOperation IsNot Nothing Then

                    Dim tOper As TreeView = CType(oplugin_UIOperation.ReturnControlOfItems, TreeView)
                    Dim oEstimateInfo As Category
                    ' Looks up the category data for the reference value in the plugin's tree; for
                    ' a mixed selection, its sub-category is reset to 0 before it is passed to the
                    ' form.
                    oEstimateInfo = Get_SubCategoryData(tOper, iOperation)

                    If bCatChange = True Then oEstimateInfo.iSubCategory = 0

                    ' The form returns the chosen id; 0 or less means nothing was chosen, and the
                    ' command ends.
                    Dim iID As Integer = CInt(oplugin_UIOperation.OpenForm2(Nothing, Me.Handle, New Object() {oEstimateInfo}))


                    If iID > 0 Then

                        ' Picking the value all rows already share changes nothing and is skipped,
                        ' but a mixed selection always proceeds; for example, choosing 12 for 12,
                        ' 12, 15 still updates all three rows.
                        If iOperation <> iID OrElse bCatChange = True Then

                            Application.DoEvents()
                            If oMsg.ShowDialog(oRM.GetString("msg_modify_ope") _
                                                        & Environment.NewLine _
                                                        & oRM.GetString("rep_paramscriteriafounddebug") _
                                                        & Environment.NewLine _
                                                        & vbTab & oRM.GetString("rep_listemode") & " = " _
                                                        & vbTabEx(1) & iCountCredit _
                                                        & Environment.NewLine _
                                                        & vbTab & oRM.GetString("rep_listecontre") & " = " _
                                                        & vbTabEx(1) & iCountDebit _
                                                       , oRM.GetString("msg_warning"), MessageBoxButtons.YesNo,
                                                       MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                Application.DoEvents()
                                ' Calls the analysis plugin member with the note text and True
                                ' before the rows change.
                                Run_SubStaticFromPlugin(IO.Path.Combine(p.GetCurrentPartitionData.Info.DirectoryPath, PluginAnalysisCode), PluginAnalysisNameCodeSpace, PluginAnalysisNameCodeMember, New Object() {oRM.GetString("rep_note_from_abm"), True})

                                Dim Liste_ORA As String = String.Empty
                                If iCountCredit > 0 = True Then
                                    ' Same credit-then-debit ID filter as in the other two
                                    ' commands.
                                    Liste_ORA = " WHERE ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Credit, oDataSetMain, True) & ")"
                                    If iCountDebit > 0 Then
                                        Liste_ORA = Liste_ORA & " OR ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Debit, oDataSetMain, True) & ")"
                                    End If
                                Else
                                    Liste_ORA = " WHERE ID IN" & Get_SQLWhereFromDataTable("ID", DtName_Debit, oDataSetMain, True) & ")"
                                End If

                                ' Writes the chosen id into the sub-category column of every
                                ' filtered row.
                                Dim sSQL As String = "UPDATE " & oRM.GetString("rep_operations") & vbTab & oRM.GetString("rep_set") & vbTab & oRM.GetString("rep_subcategory") & "= " & iID & oRM.GetString("rep_where") & Liste_ORA & ";"
                                Dim m_recordaffected As String = String.Empty
                                If ExecuteSQLNonQuery(sSQL, oConnection, True, False, True, Nothing, m_recordaffected) = False Then
                                    oMsg.ShowDialog(oRM.GetString("msg_query_error") _
                                                   & Environment.NewLine _
                                                   & Environment.NewLine _
                                                   & m_recordaffected _
                                                   , oRM.GetString("msg_error") _
                                                   , MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If

                                ' Reloads form data and notifies plugins after the attempt,
                                ' whether or not the UPDATE succeeded.
                                Refresh_FormData(RefreshType.None)
                                Update_PluginDone(oRM.GetString("msg_error"))

                            End If
                        End If
                    End If
                End If

            End If

        Catch exp As Exception
            ' Any exception in the command ends here with its message and stack trace.
            oMsg.ShowDialog(exp.Message & Environment.NewLine & exp.StackTrace, oRM.GetString("msg_error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


End Class
