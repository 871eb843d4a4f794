' Adds to the F_ABM form a handler that deletes the selected row of either credit-card grid, along
' with the transaction or scheduled operation it is linked to. It resolves the selected row and
' its account, then uses the row's link type to find the linked account, transaction or scheduled
' operation. It may ask the report check whether to go on, and it asks the user to confirm. It
' then runs a single purge query, recalculates accrual-paid card and credit-line accounts, and
' removes the matching rows from the in-memory main DataSet. Finally it refreshes plugin data and
' restores grid scroll and selection. AccountBookVariable.bDeSelectOnLostFocusMain is cleared
' while a row is processed and set back to True on every exit path, including the error handler.
#Region "Imports"

Option Explicit On
Option Infer Off

Imports System.Xml
Imports System.Data
Imports System.Data.SQLite
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.Globalization

Imports GesFineBdd
Imports GFB = GesFineBdd.BddMod

#End Region

Partial Public Class F_ABM
    Inherits Form

#Region "TSO - TS"

#Region "CreditCard - FTCP"

    ''' <summary>Delete the selected TC row and its linked transaction or scheduled operation</summary>
    Private Sub DGV_TC_CellClick()

        ' Declared outside the Try and assigned only in the scheduled-operation branch; later
        ' steps test iIdTSO together with stUpdatingAcc to know whether that branch ran.
        Dim tso As TransactionSecurityOrigin

        Try

            Dim DGV_TC As DataGridView
            Dim stColumnName As String

            ' The focused grid decides which grid is used and which key column name is passed to
            ' the row lookup; iRowIndex is reused at the end to reselect the same position.
            If DGV_TCP.Focused Then
                DGV_TC = DGV_TCP
                stColumnName = g.ap(2123065946)
            Else
                DGV_TC = DGV_TCM
                stColumnName = g.ap(2123065965)
            End If

            'Find DataRow on Temp DataTable
            Dim iRowIndex As Integer
            Dim dr As DataRow = GFB.DGV_Get_DataRowSelected(DGV_TC, stColumnName, iRowIndex)

            'If a DataRow is selected
            If dr IsNot Nothing Then

                'Get data of current account 
                Dim a As AccountHolder = GFB.Get_AccountData(CInt(dr.Item(g.ap(2123055439))))

                'Current or Previous Account is not Accrual ("PrevCurrentTypeTC" is not updated)
                AccountBookVariable.bDeSelectOnLostFocusMain = False

                'Informational Message on Previous Payed Account if a new current is assigned
                If a.Kind = AType.CreditCardAccountType OrElse a.Kind = AType.CreditLineAccountType Then
                    If a.KindPaid = APaidType.AccruelType Then
                        ' The link-type column is compared as text with "1"; for an accrual-paid
                        ' card or credit-line account this value stops the delete with an
                        ' information message only.
                        If dr.Item(g.ap(2123055133)).ToString = 1.ToString Then

                            GFB.oMsg.ShowDialog(GFB.oRM.GetString(g.ap(2123062605)), GFB.oRM.GetString(g.ap(2123066973)), MessageBoxButtons.OK, MessageBoxIcon.Information)

                            AccountBookVariable.bDeSelectOnLostFocusMain = True
                            ' Exit Try skips all deletion work; the deselect flag has already been
                            ' set back just above.
                            Exit Try

                        End If
                    End If
                End If

                'Update Account Data
                Dim b_IsEmptyAPrevious As Boolean = GFB.Ctrl_DateTCInfDateCompare(a, CDate(dr.Item(g.ap(2123056640))))

                ' Defaults to True so that, when no linked account is resolved, only the previous
                ' account's date check drives the report decision.
                Dim b_IsEmptyACurrent As Boolean = True

                ' These strings stay empty unless a link branch fills them; an empty stAcc adds
                ' nothing to the purge query, and a non-empty stUpdatingAcc marks the
                ' scheduled-operation case.
                Dim stAcc As String = String.Empty
                Dim stUpdatingAcc As String = String.Empty
                Dim stUpdatingAccount As String = String.Empty
                Dim stMsgUpdatingAccount As String = String.Empty

                ' Fresh instances keep later checks on iIdAccount and iIdTransaction meaningful
                ' when no transaction link is resolved.
                Dim aCC As New AccountHolder
                Dim trC As New Transaction

                ' Both the link type and the linked id must be present; otherwise only the generic
                ' confirmation message is prepared.
                If dr.Item(g.ap(2123055133)) IsNot DBNull.Value AndAlso dr.Item(g.ap(2123057408)) IsNot DBNull.Value Then

                    'PrevCurrentTypeTC
                    Dim linkType As TCLinkType = CType(CInt(dr.Item(g.ap(2123055133))), TCLinkType)

                    Select Case linkType

                        ' Transaction links: the owning account is looked up from the linked
                        ' transaction id with TCPType, and an unassigned account gets an empty
                        ' name so the message formats cleanly.
                        Case TCLinkType.TCJustLink_ACCTC, TCLinkType.TCDeferred_ACCTC
                            'PrevCurrentTypeTC
                            aCC = GFB.Get_AccountFromIdTransaction(CInt(dr.Item(g.ap(2123057408))), TCorTCPorTSO.TCPType, False) 'Must be TCPType: Account holder of the current.

                            'No current account allocated
                            If aCC.iIdAccount <= 0 Then aCC.stNameDecrypted = String.Empty

                            ' Appends the linked transaction id to the purge statement, so the
                            ' linked transaction is removed by the same query as the selected row.
                            stAcc = g.ap(2123066719) & CStr(CInt(dr.Item(g.ap(2123057408))))

                            trC = GFB.Get_TCData(CInt(dr.Item(g.ap(2123057408))))

                            ' Runs the same date check on the linked account, using the linked
                            ' transaction's value date.
                            b_IsEmptyACurrent = GFB.Ctrl_DateTCInfDateCompare(aCC, trC.dDateValue)

                            'PrevCurrentTypeTC
                            Select Case linkType

                                Case TCLinkType.TCJustLink_ACCTC
                                    stUpdatingAccount = GFB.oRM.GetString(g.ap(2123062612))

                                Case TCLinkType.TCDeferred_ACCTC
                                    stUpdatingAccount = String.Format(GFB.oRM.GetString(g.ap(2123062655)), aCC.stNameDecrypted.ToUpper)

                            End Select

                        ' Scheduled-operation links: the clause fragment with the operation id is
                        ' prepared here, but it is added to the purge only if the user confirms a
                        ' second dialog.
                        Case TCLinkType.TCJustLink_ACCTSO, TCLinkType.TCDeferred_ACCTSO, TCLinkType.TCJustLink_TSO, TCLinkType.TCDeferred_TSO
                            tso = GFB.Get_TSOData(CInt(dr.Item(g.ap(2123057408))))

                            stUpdatingAcc = g.ap(2123062662) & CStr(tso.iIdTSO)
                            stMsgUpdatingAccount = GFB.oRM.GetString(g.ap(2123062697))
                            stUpdatingAccount = GFB.oRM.GetString(g.ap(2123062728))

                        ' Any other link type deletes just the row, using the generic message.
                        Case Else
                            stUpdatingAccount = GFB.oRM.GetString(g.ap(2123062728))

                    End Select

                Else
                    stUpdatingAccount = GFB.oRM.GetString(g.ap(2123062728))
                End If

                ' The report check below runs only when this combined flag is False.
                Dim b_ReportPreviousAccount As Boolean = GFB.Get_BooleanOrFalse(b_IsEmptyAPrevious, b_IsEmptyACurrent)

                'Updating Account Data Not Loading from XML
                Dim b_ReportData As Boolean = True

                Dim a_ReportData As AccountHolder
                Dim dAccountDate As Date

                If b_ReportPreviousAccount = False Then

                    ' Picks the account to report on. When both checks return False, the account
                    ' with the later or equal oValidatedCheckDate wins, so equal dates favour the
                    ' row's own account and the row date.
                    If b_IsEmptyAPrevious = False AndAlso b_IsEmptyACurrent = False Then

                        If a.oValidatedCheckDate >= aCC.oValidatedCheckDate Then

                            a_ReportData = a
                            dAccountDate = CDate(dr.Item(g.ap(2123056640)))

                        Else

                            a_ReportData = aCC
                            dAccountDate = trC.dDateValue

                        End If

                    ElseIf b_IsEmptyAPrevious = False Then

                        a_ReportData = a
                        dAccountDate = CDate(dr.Item(g.ap(2123056640)))

                    Else

                        a_ReportData = aCC
                        dAccountDate = trC.dDateValue

                    End If

                    Dim stTCAccountName As String
                    Dim stMsgTCAccountName As String

                    ' Comparing ids rather than references chooses between the own-account and
                    ' linked-account message texts.
                    If a_ReportData.iIdAccount = a.iIdAccount Then

                        stTCAccountName = String.Format(GFB.oRM.GetString(g.ap(2123062739)), a.stNameDecrypted.ToUpper) & Environment.NewLine _
                                         & Environment.NewLine _
                                         & GFB.oRM.GetString(g.ap(2123062479))
                        stMsgTCAccountName = String.Format(GFB.oRM.GetString(g.ap(2123062778)), a.stNameDecrypted.ToUpper)

                    Else

                        stTCAccountName = String.Format(GFB.oRM.GetString(g.ap(2123061765)), aCC.stNameDecrypted.ToUpper) & Environment.NewLine _
                                         & Environment.NewLine _
                                         & GFB.oRM.GetString(g.ap(2123062479))
                        stMsgTCAccountName = String.Format(GFB.oRM.GetString(g.ap(2123061804)), aCC.stNameDecrypted.ToUpper)

                    End If

                    'Verify Empty Value TC 
                    If CDec(dr.Item(g.ap(2123057428))) <> 0 OrElse CInt(dr.Item(g.ap(2123056432))) <> 0 Then
                        ' Rows whose amount and count columns are both zero skip the report check,
                        ' so b_ReportData stays True and only the confirmation dialog decides.
                        b_ReportData = GFB.Ctrl_DateTCInfDateCompareReport(a_ReportData, dAccountDate, stTCAccountName, stMsgTCAccountName, GFB.oRM.GetString(g.ap(2123066973)))
                    End If

                End If

                'Updating Account Data
                If b_ReportData AndAlso GFB.oMsg.ShowDialog(stUpdatingAccount, GFB.oRM.GetString(g.ap(2123066973)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    'Notify the user
                    Application.DoEvents()

                    'Define Security's Account
                    Dim iSecurityAccountKey As Integer = CInt(GFB.Run_FunctionStaticFromPlugin(
                        Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, g.ap(2123057689)), g.ap(2123057963)),
                        g.ap(2123057719),
                        g.ap(2123057968),
                        Nothing))

                    'Security Key Demo
                    Dim bSecurityDemoKey As Boolean = False

                    'Purge Transaction
                    Dim stPurgeQuery As String = g.ap(2123061815) & CStr(CInt(dr.Item(g.ap(2123057927)))) & stAcc & g.ap(2123061857)

                    'Update approach if an advanced Transaction exists
                    If tso.iIdTSO > 0 AndAlso stUpdatingAcc <> String.Empty AndAlso
                        GFB.oMsg.ShowDialog(stMsgUpdatingAccount, GFB.oRM.GetString(g.ap(2123066973)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        ' Put on a new line of the same batch, so the scheduled operation is
                        ' purged together with the transaction rows.
                        stPurgeQuery &= Environment.NewLine & g.ap(2123061880) & stUpdatingAcc & g.ap(2123057315)

                        ' Records that the user accepted the scheduled-operation purge; this gates
                        ' removing its DataSet row and rebuilding the security data below.
                        bSecurityDemoKey = True

                    End If

                    'Notify the user
                    Application.DoEvents()

                    'Execute query Purge
                    GFB.ExecuteSQLNonQuery(stPurgeQuery, GFB.oConnection, True, True, True, Nothing, String.Empty)

                    ' Accrual-paid card and credit-line accounts have their paid periods
                    ' recalculated after the purge, so the periods no longer count the removed
                    ' rows.
                    If a.Kind = AType.CreditCardAccountType OrElse a.Kind = AType.CreditLineAccountType Then
                        If a.KindPaid = APaidType.AccruelType Then
                            GFB.UpdatePaidAccountByPeriod(iSecurityAccountKey, a.iIdAccount, AccountBookSetting.A_NbDecimalMax, a.iNbMonthToDisplayTCP, a.ValuePeriodByPeriod, a.PaymentDateByPeriod, Date.Today, CultureInfo.CurrentCulture, GFB.bLoadingGesFine, False)
                        End If
                    End If

                    ' The linked account is recalculated only when one was actually resolved
                    ' (positive id) and is itself an accrual-paid card or credit-line account.
                    If aCC.iIdAccount > 0 Then
                        If aCC.Kind = AType.CreditCardAccountType OrElse aCC.Kind = AType.CreditLineAccountType Then
                            If aCC.KindPaid = APaidType.AccruelType Then
                                GFB.UpdatePaidAccountByPeriod(iSecurityAccountKey, aCC.iIdAccount, aCC.iNbDecimalMax, aCC.iNbMonthToDisplayTCP, aCC.ValuePeriodByPeriod, aCC.PaymentDateByPeriod, Date.Today, CultureInfo.CurrentCulture, GFB.bLoadingGesFine, False)
                            End If
                        End If
                    End If

                    'Delete the DataRow from DataSet
                    Dim dREq As DataRow = GFB.oDataSetMain.Tables(g.ap(2123056224)).Rows.Find(CInt(dr.Item(g.ap(2123057927))))

                    ' Rows.Find searches by primary key; Delete followed by AcceptChanges detaches
                    ' the row instead of leaving a pending deletion, because the database was
                    ' already purged by the query.
                    If dREq IsNot Nothing Then
                        dREq.Delete()
                        dREq.AcceptChanges()
                    End If

                    ' The linked transaction row is removed from the DataSet only when both the
                    ' transaction and its account were resolved.
                    If trC.iIdTransaction > 0 AndAlso aCC.iIdAccount > 0 Then

                        'Delete the DataRow from DataSet
                        Dim dREcr As DataRow = GFB.oDataSetMain.Tables(g.ap(2123056224)).Rows.Find(CInt(dr.Item(g.ap(2123057408))))

                        If dREcr IsNot Nothing Then
                            dREcr.Delete()
                            dREcr.AcceptChanges()

                        End If

                    End If

                    If tso.iIdTSO > 0 AndAlso stUpdatingAcc <> String.Empty Then

                        'Delete the DataRow from DataSet
                        If bSecurityDemoKey Then

                            ' The scheduled operation's row is found in its own table by iIdTSO.
                            Dim dSD As DataRow = GFB.oDataSetMain.Tables(g.ap(2123061912)).Rows.Find(tso.iIdTSO)

                            If dSD IsNot Nothing Then
                                dSD.Delete()
                                dSD.AcceptChanges()
                            End If

                            'Update Security Modification DateTime Registry
                            Dim iI As Integer = GFB.GetXml_KeyInteger(GFB.XmlDocReference, g.ap(2123058010), String.Empty)
                            ' The time limit is the last minute of today: today at 00:00 plus one
                            ' day minus one minute gives 23:59 today.
                            GFB.SecurityTSBuild(iI, iSecurityAccountKey, g.ap(2123061931), g.ap(2123061941), Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

                        End If

                    End If

#Region "DGVPosition"

                    'Get the first row visible before Update
                    Dim iPrevious_FirstDisplayScrollingRowIndexHistory As Integer = DGV_TCM.FirstDisplayedScrollingRowIndex
                    ' Both grids' first visible rows are captured before the plugin update so they
                    ' can be reapplied afterwards.
                    Dim iPrevious_FirstDisplayScrollingRowIndexFuture As Integer = DGV_TCP.FirstDisplayedScrollingRowIndex

                    'Define the old firstRow position to reapply
                    Dim dTransactionDatePrevious As Date = CDate(dr.Item(g.ap(2123056640)))

#End Region

                    'Update widget plugin ---------------------------------------------------------------------------------
                    GFB.Update_PluginData(RefreshType.NoRefresh, String.Empty)
                    '------------------------------------------------------------------------------------------------------

#Region "DGVPosition"

                    'Reapply old firstRow position after Update
                    If dTransactionDatePrevious <= Date.Today AndAlso DGV_TC Is DGV_TCM Then

                        'Reset the position on the previous firstRow
                        If iPrevious_FirstDisplayScrollingRowIndexHistory > -1 AndAlso DGV_TC.Rows.Count > 0 AndAlso iPrevious_FirstDisplayScrollingRowIndexHistory <= DGV_TC.Rows.Count - 1 Then
                            ' Scroll is restored only on the grid matching the row's date side:
                            ' dates up to today belong to DGV_TCM, later dates to DGV_TCP; the
                            ' index must lie within 0 to Rows.Count - 1.
                            DGV_TC.FirstDisplayedScrollingRowIndex = iPrevious_FirstDisplayScrollingRowIndexHistory
                        End If

                    End If

                    If dTransactionDatePrevious > Date.Today AndAlso DGV_TC Is DGV_TCP Then

                        'Reset the position on the previous firstRow
                        If iPrevious_FirstDisplayScrollingRowIndexFuture > -1 AndAlso DGV_TC.Rows.Count > 0 AndAlso iPrevious_FirstDisplayScrollingRowIndexFuture <= DGV_TC.Rows.Count - 1 Then
                            DGV_TC.FirstDisplayedScrollingRowIndex = iPrevious_FirstDisplayScrollingRowIndexFuture
                        End If

                    End If

                    'Select the row for navigation comfort of the user
                    If iRowIndex < DGV_TC.Rows.Count Then
                        ' Selects whichever row now sits at the old index, if it is still in
                        ' range.
                        DGV_TC.Rows(iRowIndex).Selected = True
                    End If

#End Region

                End If

                'Current or Previous Account is not Accrual ("PrevCurrentTypeTC" is not updated)
                AccountBookVariable.bDeSelectOnLostFocusMain = True

            End If

        Catch ex As Exception

            'Current or Previous Account is not Accrual ("PrevCurrentTypeTC" is not updated)
            AccountBookVariable.bDeSelectOnLostFocusMain = True

            'Error message to display to the user on the UI
            GFB.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#End Region

End Class
