' Builds cell tooltips for the account grids and checks or unchecks scheduled entries, keeping the
' shared `oDataSet` tables and the SQLite database in step. The tooltip routine only reads rows of
' `GesFineBdd.BddMod.oDataSetMain`, decrypting stored text where needed. The two check routines
' work in a fixed order. First they edit the in-memory rows and call `AcceptChanges`. Next they
' build `UPDATE` statements that they run in one `ExecuteSQLNonQuery` call. Last they call
' `CheckBalanceAndFillSummary`, store its two results in `dcFormulaValues(2)` and `(3)`, and call
' `SaveBalanceFormula`. Rows may be linked to a second row through the column named by
' `Get_EnumDesign(536)`, and both routines carry a change over to that linked row.
Imports PluginUIInterface
Imports System.Resources
Imports GesFineClass
Imports System.Text
Imports System.Data.SQLite
Imports System.Threading.Thread
Imports System.Xml.XPath
Imports GesFineBdd.BddMod

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills `e.ToolTipText` for one grid cell. It picks the case by the column name, which is
    ''' `stColumnName` followed by a suffix from `Get_EnumDesign`, so one routine can serve several
    ''' grids whose column names share those suffixes. `e.RowIndex` is used as a position in the
    ''' table `stTableAccountHolders`, so grid row order must match that table's row order. When no
    ''' case applies, the tooltip is left as it was.
    ''' </summary>
    Private Sub SetCellToolTipText(ByVal DGV As DataGridView, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs, ByVal stTableAccountHolders As String, ByVal stColumnName As String)

        Try
            ' Skips header cells, whose indices are -1, and also skips the case where a global
            ' operation is in progress, where the table is missing, or where the row index is past
            ' the end of the table, for example the grid's extra new-row line.
            If (Not AccountBookVariable.bGlobalInProgress AndAlso _
                (e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0)) AndAlso _
                (Not GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders) Is Nothing AndAlso _
                 e.RowIndex < GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows.Count) Then

                Dim DataRowSelected As DataRow = Nothing
                Dim DataRowMarker As DataRow = Nothing
                Dim DataRowCategory As DataRow = Nothing
                Dim oDataRowCatRepart As DataRow = Nothing

                Dim stValue As String
                ' Each `Case` is a computed string, so matching depends on `stColumnName` being
                ' exactly the prefix used when the grid columns were named.
                Select Case DGV.Columns(e.ColumnIndex).Name

                    'Marqueur titulaire.
                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(665)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        ' When the flag in column 153 is true, the tooltip is resource 388 if
                        ' column 157 is null. Otherwise it is resource 389, a space and the short
                        ' date from column 157, for example the text followed by " 03/02/2021" in
                        ' a French locale. When the flag is false, resource 390 is used.
                        If CBool(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(153))) = True Then

                            If DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(157)) Is DBNull.Value Then
                                e.ToolTipText = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(388))
                            Else
                                e.ToolTipText = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(389)) & GesFineBdd.BddMod.SpaceEx(1) & CDate(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(157))).ToShortDateString
                            End If

                        Else
                            e.ToolTipText = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(390))
                        End If

                        'Marqueur.
                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(666)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        ' The text shown comes from table 339, found by primary key using the
                        ' value in column 593. The grid row's own column 134 only decides whether
                        ' a lookup is made. If the key is not found, no tooltip is set.
                        If DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(134)) IsNot DBNull.Value AndAlso DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(134)).ToString <> String.Empty Then
                            DataRowMarker = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(339)).Rows.Find(CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(593))))
                            If Not DataRowMarker Is Nothing Then
                                e.ToolTipText = DataRowMarker(GesFineBdd.BddMod.Get_EnumDesign(134)).ToString
                            End If
                        End If

                        'Note.
                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(703)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        If DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(145)) IsNot DBNull.Value AndAlso DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(145)).ToString <> String.Empty Then
                            ' The decryptor is built from `Get_StringId(0, ...)` and from
                            ' `Get_StringId` of this row's column 175 value, so the same note text
                            ' decrypts differently per row owner.
                            Dim DCrypt As New GesFineClass.EncryptData(GesFineBdd.BddMod.Get_StringId(0, Integer.MaxValue), GesFineBdd.BddMod.Get_StringId(CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(175))), Integer.MaxValue))
                            Try
                                ' A decryption failure is caught here and shows resource 473. It
                                ' never reaches the outer handler, so no error dialog appears for
                                ' a bad note.
                                e.ToolTipText = DCrypt.DecryptData(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(145)).ToString)
                            Catch ex As Exception
                                e.ToolTipText = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(473)) 'N/A
                            End Try
                        End If

                        'Catégorie.
                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(664)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        ' The tooltip is built entirely by `Get_stMarkerFromTC` from the key in
                        ' column 593, in TCP mode.
                        e.ToolTipText = GesFineBdd.BddMod.Get_stMarkerFromTC(CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(593))), GesFineBdd.BddMod.TCorTCPorTSO.TCP, Nothing)

                        'Répartition des catégories.
                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(662)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        Dim oRows As DataRowCollection = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(1)).Rows
                        'Note: La clefs primaires utilisées sont iSOKeyFirstPart et TC.
                        oDataRowCatRepart = oRows.Find(New Object() {iSOKeyFirstPart, CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(593)))})
                        ' The composite key in table 1 is `iSOKeyFirstPart` plus the row's column
                        ' 593 key. If no row matches, the tooltip stays unchanged.
                        If oDataRowCatRepart IsNot Nothing Then
                            Dim DCrypt As New GesFineClass.EncryptData(GesFineBdd.BddMod.Get_StringId(0, Integer.MaxValue), GesFineBdd.BddMod.Get_StringId(CInt(oDataRowCatRepart(GesFineBdd.BddMod.Get_EnumDesign(651))), Integer.MaxValue))
                            Try
                                ' Column 648 is always decrypted, and column 650 is appended on a
                                ' new line only when it is not null. Each part falls back to
                                ' resource 473 on its own, so a tooltip can read as a decrypted
                                ' first line followed by the fallback text.
                                stValue = DCrypt.DecryptData(oDataRowCatRepart(GesFineBdd.BddMod.Get_EnumDesign(648)).ToString)
                            Catch ex As Exception
                                stValue = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(473)) 'N/A
                            End Try
                            If oDataRowCatRepart(GesFineBdd.BddMod.Get_EnumDesign(650)) IsNot DBNull.Value Then
                                Try
                                    stValue &= Environment.NewLine & DCrypt.DecryptData(oDataRowCatRepart(GesFineBdd.BddMod.Get_EnumDesign(650)).ToString)
                                Catch ex As Exception
                                    stValue &= Environment.NewLine & GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(473)) 'N/A
                                End Try

                            End If
                            e.ToolTipText = stValue
                        End If


                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(667)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        ' A tooltip is built only when column 52, column 64 or the amount in
                        ' column 496 is non-zero. A row with all three at zero gets none.
                        If CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(52))) <> 0 OrElse _
                            CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(64))) <> 0 OrElse _
                            CDec(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(496))) <> 0 Then

                            'Test valeur positive.
                            Dim DebitOuCredit As Decimal = CDec(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(496)))
                            Dim bPositiveNumber As Boolean
                            ' Zero counts as positive. An amount of -12.50 gives `False`, while 0
                            ' and 7.00 give `True`.
                            If DebitOuCredit < 0 Then
                                bPositiveNumber = False
                            ElseIf DebitOuCredit >= 0 Then
                                bPositiveNumber = True
                            End If

                            ' When the plugin named by `Get_EnumDesign(5)` is not available, the
                            ' result is `Nothing` and no tooltip is set.
                            Dim oBoxValue As Object = GesFineBdd.BddMod.Get_Plugin(GesFineBdd.BddMod.Get_EnumDesign(5), False)
                            If oBoxValue IsNot Nothing Then
                                ' The plugin's item control is assumed to be a `TreeView`. Another
                                ' control type would throw here, and the outer handler would show
                                ' an error dialog.
                                Dim oTreeView As TreeView = CType(CType(oBoxValue, IPlugin).ReturnControlOfItems(), TreeView)
                                ' The maximum and displayed decimal counts from
                                ' `AccountBookSetting` are passed through, so the amounts in the
                                ' tooltip follow the user's display precision.
                                e.ToolTipText = GesFineBdd.BddMod.Get_stCatRepartToolTipFromTC(oTreeView, CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(593))), bPositiveNumber, GesFineBdd.BddMod.TCorTCPorTSO.TCP, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay)
                            End If

                        End If

                        'adresse du comptable
                    Case stColumnName & GesFineBdd.BddMod.Get_EnumDesign(631)
                        DataRowSelected = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows(e.RowIndex)
                        ' Column 470 holds the key of a row in table 259. A null there means no
                        ' tooltip.
                        If DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(470)) IsNot DBNull.Value Then
                            DataRowCategory = GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(259)).Rows.Find(CInt(DataRowSelected(GesFineBdd.BddMod.Get_EnumDesign(470))))
                            If DataRowCategory IsNot Nothing Then
                                Dim oAddress As GesFineBdd.BddMod.Address = GesFineBdd.BddMod.Get_AddressFromDataRow(DataRowCategory, True)
                                Dim stValueCrypt As String = String.Empty
                                ' The extra text from column 189 is decrypted with the key derived
                                ' from that row's column 651. There is no inner `Try`, so a
                                ' decryption failure here goes to the outer handler.
                                If DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(189)) IsNot DBNull.Value Then
                                    Dim DCrypt As New GesFineClass.EncryptData(GesFineBdd.BddMod.Get_StringId(0, Integer.MaxValue), GesFineBdd.BddMod.Get_StringId(CInt(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(651))), Integer.MaxValue))
                                    stValueCrypt = DCrypt.DecryptData(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(189)).ToString)
                                End If
                                e.ToolTipText = GesFineBdd.BddMod.Get_AddressTooltip(oAddress, stValueCrypt)
                            End If
                        End If
                End Select

            End If

        Catch ex As Exception
            ' Any exception in the tooltip logic shows a dialog with the message and stack trace.
            ' Because this handler runs while the mouse hovers, a repeating failure can show the
            ' dialog repeatedly.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.Get_EnumDesign(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Checks or unchecks one scheduled entry. Despite its name, `RowIndex` is used as a
    ''' primary-key value passed to `Rows.Find`, not as a grid position.
    ''' </summary>
    Private Sub CheckScheduledTransaction(ByVal RowIndex As Integer, ByVal bCheckOrUnckeck As Boolean, ByVal stTableAccountHolders As String, ByVal oAccountData As GesFineBdd.BddMod.AccountHolder)

        Try
            Dim DataRowCategory As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(258)).Rows.Find(RowIndex)
            ' If the key is not in table 258, nothing is changed and no SQL is run.
            If Not DataRowCategory Is Nothing Then
                Dim DtAccountHoldersPerformedOld As Decimal
                Dim DtAccountHoldersPerformedNew As Decimal

                DataRowCategory.BeginEdit()
                DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                ' Unchecking also resets the flag in column 153 to `False` and clears the date in
                ' column 157. Checking leaves those two columns untouched.
                If bCheckOrUnckeck = False Then
                    DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                    DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value
                End If
                DataRowCategory.EndEdit()
                ' `AcceptChanges` marks the edited row as unchanged, because the database is
                ' written by the explicit SQL below rather than by a data adapter.
                DataRowCategory.AcceptChanges()

                ' The same key is looked up in the grid's own table so that the displayed copy
                ' gets the same edit as table 258.
                DataRowCategory = GesFineBdd.BddMod.oDataSetMain.Tables(stTableAccountHolders).Rows.Find(RowIndex)
                DataRowCategory.BeginEdit()
                DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                If bCheckOrUnckeck = False Then
                    DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                    DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value
                End If
                DataRowCategory.EndEdit()
                DataRowCategory.AcceptChanges()

                ' This holds the statement for the linked row, if any. The statement for the
                ' original row is appended after it, so the linked row's update always runs first.
                Dim stSQL As String = String.Empty

                'If fields not null: dtperf and duplicatdtop.
                If oAccountData.Kind <> GesFineBdd.BddMod.AType.cAccount_Holder AndAlso _
                    DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(114)) IsNot DBNull.Value AndAlso _
                    DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(536)) IsNot DBNull.Value AndAlso _
                    CInt(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(114))) = 5 Then

                    ' The in-memory linked row is updated only in multi-account mode. The SQL for
                    ' the linked row below is built whichever mode is active.
                    If AccountBookSetting.EnableMultiAccount Then
                        Dim oDataRowCategoryDuplicated As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(258)).Rows.Find(CInt(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(536))))
                        If Not oDataRowCategoryDuplicated Is Nothing Then

                            ' A linked row whose column 153 flag is already true is not edited in
                            ' memory.
                            If Not CBool(oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(153))) Then
                                oDataRowCategoryDuplicated.BeginEdit()
                                oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                                If bCheckOrUnckeck = False Then
                                    oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                                    oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value
                                End If
                                oDataRowCategoryDuplicated.EndEdit()
                                oDataRowCategoryDuplicated.AcceptChanges()

                                ' The linked key is also looked up in the grid table so that both
                                ' in-memory copies of the linked row agree.
                                oDataRowCategoryDuplicated = oDataSetMain.Tables(stTableAccountHolders).Rows.Find(CInt(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(536))))
                                oDataRowCategoryDuplicated.BeginEdit()
                                oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                                If bCheckOrUnckeck = False Then
                                    oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                                    oDataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value
                                End If
                                oDataRowCategoryDuplicated.EndEdit()
                                oDataRowCategoryDuplicated.AcceptChanges()

                                ' When the date in column 130 is today or earlier, the `costSolde`
                                ' column of `DVGDétail` is repainted. Otherwise the `stoAmount`
                                ' column of `DVGEcriture` is repainted.
                                If CDate(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(130))) <= Date.Today Then
                                    DVGDétail.InvalidateColumn(costSolde.Index)
                                Else
                                    DVGEcriture.InvalidateColumn(stoAmount.Index)
                                End If
                            End If
                        End If
                    End If

                    ' The linked-row statement targets the row whose column 133 equals the linked
                    ' key and whose column 336 is false. When unchecking, it also sets column 153
                    ' to false. In both cases column 134 is set to NULL.
                    If bCheckOrUnckeck = False Then

                        stSQL = "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) _
                        & "=" & GesFineBdd.BddMod.Get_BoolToSQL(bCheckOrUnckeck) & ", " & GesFineBdd.BddMod.Get_EnumDesign(153) & "=" & GesFineBdd.BddMod.Get_BoolToSQL(bCheckOrUnckeck) _
                        & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) & "=" & CStr(CInt(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(536)))) _
                        & " AND " & GesFineBdd.BddMod.Get_EnumDesign(336) & "=" & GesFineBdd.BddMod.Get_BoolToSQL(False) & ";"

                    Else

                        ' With a linked key of 42, the `WHERE` clause compares column 133 with 42
                        ' and column 336 with the SQL form of `False`.
                        stSQL = "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) _
                        & "=" & GesFineBdd.BddMod.Get_BoolToSQL(bCheckOrUnckeck) & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) _
                        & "=" & CStr(CInt(DataRowCategory(GesFineBdd.BddMod.Get_EnumDesign(536)))) & " AND " & GesFineBdd.BddMod.Get_EnumDesign(336) & "=" & GesFineBdd.BddMod.Get_BoolToSQL(False) & ";"

                    End If

                End If

                'First update (original).
                If bCheckOrUnckeck = False Then
                    ' The statement for the original row is keyed by `RowIndex` alone, with no
                    ' column 336 condition, and follows the linked-row statement after a line
                    ' break.
                    stSQL &= Environment.NewLine & "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) _
                    & "=" & GesFineBdd.BddMod.Get_BoolToSQL(bCheckOrUnckeck) & ", " & GesFineBdd.BddMod.Get_EnumDesign(153) & "=" & GesFineBdd.BddMod.Get_BoolToSQL(bCheckOrUnckeck) _
                    & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) & "=" & CStr(RowIndex) & ";"

                Else
                    stSQL &= Environment.NewLine & "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) _
                    & "=" & GesFineBdd.BddMod.Get_BoolToSQL(bCheckOrUnckeck) & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) _
                    & "=" & CStr(RowIndex) & ";"
                End If

                Dim stError As String = String.Empty
                ' Both statements are sent in a single call on the shared connection.
                GesFineBdd.BddMod.ExecuteSQLNonQuery(stSQL, GesFineBdd.BddMod.oConnection, True, True, True, Nothing, stError)

                'account & balance
                CheckBalanceAndFillSummary(oAccountData, DtAccountHoldersPerformedOld, DtAccountHoldersPerformedNew)
                ' Slots 2 and 3 of `dcFormulaValues` receive the two values that
                ' `CheckBalanceAndFillSummary` left in these variables. `SaveBalanceFormula` then
                ' runs with them in place.
                dcFormulaValues(2) = DtAccountHoldersPerformedOld
                dcFormulaValues(3) = DtAccountHoldersPerformedNew

                SaveBalanceFormula()
            End If

        Catch ex As Exception
            ' A failure anywhere, including the SQL call, shows the message and stack trace. Row
            ' edits already accepted in memory are not rolled back.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.Get_EnumDesign(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Checks or unchecks all the scheduled transactions.
    ''' </summary>
    ''' <param name="bCheckOrUnckeck">True if we want to check, false otherwise.</param>
    Private Sub CheckAllScheduledTransactions(ByVal bCheckOrUnckeck As Boolean)
        Try
            Dim stTitle As String
            ' The confirmation text differs for checking and unchecking. `Button2` is the default,
            ' so pressing Enter answers No.
            If bCheckOrUnckeck Then
                stTitle = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(718))
            Else
                stTitle = GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(719))
            End If
            If GesFineBdd.BddMod.oMsg.ShowDialog(stTitle, GesFineBdd.BddMod.oRM.GetString(GesFineBdd.BddMod.Get_EnumDesign(3)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = _
         Windows.Forms.DialogResult.Yes Then
                Dim dtAccountHoldersPerformedOld As Decimal
                Dim dtAccountHoldersPerformedNew As Decimal
                Dim dgv As DataGridView
                Dim oAccountData As GesFineBdd.BddMod.AccountHolder = Nothing
                Dim stError As String

                ' In single-account mode the account comes from the plugin's checked items, and
                ' only when exactly one item is checked. Otherwise `oAccountData` stays `Nothing`.
                If AccountBookSetting.EnableMultiAccount = False Then
                    Dim ioAccountData As IPlugin = GesFineBdd.BddMod.Get_Plugin(GesFineBdd.BddMod.Get_EnumDesign(9), True)
                    stError = Nothing
                    Dim oPositions() As GesFineBdd.BddMod.AccountHolder = CType(ioAccountData.ReturnCheckedItem(stError), GesFineBdd.BddMod.AccountHolder())
                    If Not oPositions Is Nothing AndAlso oPositions.Length = 1 Then
                        oAccountData = oPositions(0)
                    End If
                End If

                'Contains the sql request.
                Dim stSQLQuery As String = String.Empty

                ' Pass 0 handles `DVGEcriture` with table 670, and pass 1 handles `DVGDétail` with
                ' table 671. Rows from both tables feed the same SQL batch.
                For iGrid As Integer = 0 To 1

                    Dim stName As String
                    If iGrid = 0 Then
                        dgv = DVGEcriture
                        stName = GesFineBdd.BddMod.Get_EnumDesign(670)
                    Else
                        dgv = DVGDétail
                        stName = GesFineBdd.BddMod.Get_EnumDesign(671)
                    End If

                    ' When checking, every row is processed. When unchecking, rows whose column
                    ' 153 flag is already true are skipped.
                    For Each DatarowCategory As DataRow In oDataSetMain.Tables(stName).Rows

                        'Théoriquement ici on devrait toujours passer par la condition Dtperf is null mais on test oubllies
                        If bCheckOrUnckeck OrElse (Not bCheckOrUnckeck AndAlso Not CBool(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(153)))) Then
                            ' Each grid row is edited in memory before its SQL text is built, with
                            ' the same rule as the single-row routine: unchecking also clears
                            ' columns 153 and 157.
                            DatarowCategory.BeginEdit()
                            DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                            If bCheckOrUnckeck = False Then
                                DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                                DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value
                            End If
                            DatarowCategory.EndEdit()
                            DatarowCategory.AcceptChanges()

                            'first update
                            Dim DataRowCategoryDuplicated As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(258)).Rows.Find(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(593))))
                            ' The matching row in table 258 is found with the grid row's column
                            ' 593 key, which is also the key used in the row's own `UPDATE` below.
                            DataRowCategoryDuplicated.BeginEdit()
                            DataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                            If bCheckOrUnckeck = False Then
                                DataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                                DataRowCategoryDuplicated(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value
                            End If
                            DataRowCategoryDuplicated.EndEdit()
                            DataRowCategoryDuplicated.AcceptChanges()

                            Dim oAccount As GesFineBdd.BddMod.AccountHolder
                            If AccountBookSetting.EnableMultiAccount Then
                                ' In multi-account mode the account is looked up per row from
                                ' column 175. Otherwise the single account chosen above is used
                                ' for every row.
                                oAccount = GesFineBdd.BddMod.Get_AccountData(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(175))))
                            Else
                                oAccount = oAccountData
                            End If

                            'If fields duplicate are not null
                            If oAccount.Kind <> GesFineBdd.BddMod.AType.cAccount_Holder AndAlso _
                                DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(114)) IsNot DBNull.Value AndAlso _
                                DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(536)) IsNot DBNull.Value AndAlso _
                                CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(114))) = 5 Then

                                'multicompte
                                If AccountBookSetting.EnableMultiAccount Then
                                    ' The same linked-row rule applies as in
                                    ' `CheckScheduledTransaction`: the account kind is not
                                    ' `cAccount_Holder`, column 114 equals 5, and column 536 is
                                    ' set. The linked row is edited in memory only if its column
                                    ' 153 flag is false.
                                    Dim DataRowCategoryToDuplicate As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.Get_EnumDesign(258)).Rows.Find(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(536))))
                                    If Not DataRowCategoryToDuplicate Is Nothing AndAlso Not CBool(DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(153))) Then
                                        DataRowCategoryToDuplicate.BeginEdit()
                                        DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                                        If bCheckOrUnckeck = False Then
                                            DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                                            DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value

                                        End If
                                        DataRowCategoryToDuplicate.EndEdit()
                                        DataRowCategoryToDuplicate.AcceptChanges()

                                        ' The linked row's copy in the current grid table is
                                        ' updated as well, so table 258 and the grid table stay
                                        ' consistent.
                                        DataRowCategoryToDuplicate = oDataSetMain.Tables(stName).Rows.Find(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(536))))
                                        DataRowCategoryToDuplicate.BeginEdit()
                                        DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(94)) = bCheckOrUnckeck
                                        If bCheckOrUnckeck = False Then
                                            DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(153)) = bCheckOrUnckeck
                                            DataRowCategoryToDuplicate(GesFineBdd.BddMod.Get_EnumDesign(157)) = DBNull.Value

                                        End If
                                        DataRowCategoryToDuplicate.EndEdit()
                                        DataRowCategoryToDuplicate.AcceptChanges()
                                    End If
                                End If

                                If bCheckOrUnckeck = False Then
                                    ' Statements are only accumulated here, each preceded by a
                                    ' line break, so nothing reaches the database until the loop
                                    ' over both grids has finished.
                                    stSQLQuery &= Environment.NewLine & "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) & "=" _
                                    & Get_BoolToSQL(bCheckOrUnckeck) & ", " & GesFineBdd.BddMod.Get_EnumDesign(153) & "=" & Get_BoolToSQL(bCheckOrUnckeck) _
                                    & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) & "=" & CStr(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(536)))) _
                                    & " AND " & GesFineBdd.BddMod.Get_EnumDesign(336) & "=" & GesFineBdd.BddMod.Get_BoolToSQL(False) & ";"
                                Else
                                    stSQLQuery &= Environment.NewLine & "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) & "=" _
                                    & Get_BoolToSQL(bCheckOrUnckeck) & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) & "=" & CStr(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(536)))) _
                                    & " AND " & GesFineBdd.BddMod.Get_EnumDesign(336) & "=" & GesFineBdd.BddMod.Get_BoolToSQL(False) & ";"
                                End If
                            End If

                            'First update (original)
                            If bCheckOrUnckeck = False Then
                                ' The original row's statement is keyed by its column 593 value
                                ' and has no column 336 condition.
                                stSQLQuery &= Environment.NewLine & "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) & "=" _
                                & Get_BoolToSQL(bCheckOrUnckeck) & ", " & GesFineBdd.BddMod.Get_EnumDesign(153) & "=" & Get_BoolToSQL(bCheckOrUnckeck) _
                                & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) & "=" & CStr(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(593)))) & ";"
                            Else
                                stSQLQuery &= Environment.NewLine & "UPDATE " & GesFineBdd.BddMod.Get_EnumDesign(339) & " SET " & GesFineBdd.BddMod.Get_EnumDesign(134) & "= NULL, " & GesFineBdd.BddMod.Get_EnumDesign(135) & "=" _
                                & Get_BoolToSQL(bCheckOrUnckeck) & " WHERE " & GesFineBdd.BddMod.Get_EnumDesign(133) & "=" & CStr(CInt(DatarowCategory(GesFineBdd.BddMod.Get_EnumDesign(593)))) & ";"
                            End If
                        End If
                    Next

                Next

                'update all sql.
                stError = String.Empty
                ' The whole batch is sent in one call. If no row qualified, the batch is an empty
                ' string.
                GesFineBdd.BddMod.ExecuteSQLNonQuery(stSQLQuery, GesFineBdd.BddMod.oConnection, True, True, True, Nothing, stError)

                ' Both grids are repainted, because rows in either table may have changed.
                DVGDétail.InvalidateColumn(costSolde.Index)
                DVGEcriture.InvalidateColumn(stoAmount.Index)

                ' The balance is recomputed once for the whole batch rather than per row, and the
                ' two results are stored in slots 2 and 3 before `SaveBalanceFormula` runs.
                CheckBalanceAndFillSummary(oAccountData, dtAccountHoldersPerformedOld, dtAccountHoldersPerformedNew)
                dcFormulaValues(2) = dtAccountHoldersPerformedOld
                dcFormulaValues(3) = dtAccountHoldersPerformedNew

                SaveBalanceFormula()
            End If

        Catch ex As Exception
            ' Any failure shows the message and stack trace. In-memory edits accepted before the
            ' failure stay in place.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.Get_EnumDesign(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Shows only the vertical scroll bar on `DVGEcriture` when the XML setting named by
    ''' `Get_EnumDesign(668)` is false and the program is not running under Mono. Under Mono both
    ''' scroll bars are always shown, whatever the setting.
    ''' </summary>
    Public Sub DGV_TC_DisplayHorizontalScrollBar()
        If Not GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, GesFineBdd.BddMod.Get_EnumDesign(668), GesFineBdd.BddMod.Get_EnumDesign(6)) AndAlso Not GesFineBdd.BddMod.bRunUnderMono Then
            DVGEcriture.ScrollBars = ScrollBars.Vertical
        Else
            DVGEcriture.ScrollBars = ScrollBars.Both
        End If
    End Sub

End Class
