' Holds the form's private handlers for deleting, creating and modifying transactions. DeleteTC
' gathers the selected lines and their details through RefreshLinesPrev, removes them with one SQL
' statement, recomputes by-period paid amounts, then drops the same rows from the in-memory table.
' NewTC opens the transaction entry form for a single checked account. ModifyTC resolves the
' selected grid row through the TCLink table and opens either the transaction editor or a
' security-plugin form. Each handler reads the current period id from the resources DLL, finishes
' with a full Update_PluginData refresh, and reports any exception in a message box.
Imports System.IO
Imports GesFineBdd.BddMod
Imports PluginUIInterface
Imports GesFineMsg
Imports System.Data.SQLite
Imports GesFineIcon

Partial Public Class F_ABM


#Region "Private"

#Region "DeleteTC"

    ''' <summary>
    ''' Delete transaction selected
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteTC()

        Dim iNbDetail As Integer
        Dim iNbLine As Integer
        Dim sRequest As String

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'Init -----------------------------------------------------------------------------
            '----------------------------------------------------------------------------------
            Dim sIdAccountLine As String = String.Empty
            Dim sIdAccountDetail As String = String.Empty

            ' Filled by RefreshLinesPrev with the account holders involved in the selection; the
            ' loop after the SQL delete reads them back by index.
            Dim oSL_Line As New SortedList()

            '----------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------

            If (RefreshLinesPrev(oSL_Line, sIdAccountLine, sIdAccountDetail, iNbLine, iNbDetail, True, Date.MinValue, False) = True) Then

                ' An empty line-id string means nothing is selected, so no confirmation is shown
                ' and nothing is deleted.
                If sIdAccountLine <> String.Empty Then

                    ' Button2 (No) is the default, so pressing Enter cancels. The message includes
                    ' the line and detail counts returned by RefreshLinesPrev.
                    If oMsg.ShowDialog(oRM.GetString("ConfirmActionDelete") + Environment.NewLine + Environment.NewLine +
                                        String.Format(oRM.GetString("MsgRefreshLine"),
                                                        iNbLine, iNbDetail),
                                        oRM.GetString("TitleGesFine"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        System.Windows.Forms.Application.DoEvents()

                        ' The period id is needed later by UpdatePaidAccountByPeriod. It is
                        ' fetched by calling a static function in the plugin's resources DLL,
                        ' located under the plugin directory.
                        Dim iIdPeriodToDisplay As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, AccountBookVariable.sDirResources), AccountBookVariable.sDllName),
                                                                                        AccountBookVariable.sDllClassName,
                                                                                        AccountBookVariable.sFct_Get_CurrentIdPeriodToDisplayName,
                                                                                        Nothing))

                        ' Both id strings carry a leading comma. Dropping only the first one and
                        ' appending the details keeps a single list, for example ",12,15" and
                        ' ",20" give "12,15,20" between the two SQL fragments.
                        sRequest = AccountBookVariable.sSqlDeleteTCById1 + sIdAccountLine.Substring(1) + sIdAccountDetail + AccountBookVariable.sSqlDeleteTCById2

                        ExecuteSQLNonQuery(sRequest, oConnection, True, True, True, Nothing, String.Empty)

                        ' Runs after the SQL delete so the by-period recalculation works from data
                        ' that no longer contains the removed transactions. Only withdraw and
                        ' credit holders paid by period are recalculated.
                        For i As Integer = 0 To oSL_Line.Count - 1

                            Dim oAH As AccountHolder = CType(oSL_Line.GetByIndex(i), AccountHolder)

                            If (oAH.Kind = AType.Transaction_Withdraw OrElse oAH.Kind = AType.Transaction_Credit) Then

                                If oAH.KindPaid = APaidType.PaidByPeriod Then

                                    UpdatePaidAccountByPeriod(iIdPeriodToDisplay,
                                                                oAH.iIdAccount,
                                                                oAH.iNbDecimalMax,
                                                                oAH.iNbMonthToDisplayTCP,
                                                                oAH.ValuePeriodByPeriod,
                                                                oAH.PaymentDateByPeriod,
                                                                DateTime.Today,
                                                                Globalization.CultureInfo.CurrentCulture,
                                                                bLoadingGesFine,
                                                                False)

                                End If

                            End If

                        Next

                        'Delete Line selected
                        Dim aIdAcountLine() As String = sIdAccountLine.Substring(1).Split(","c)

                        ' The database rows are already gone. Delete followed by AcceptChanges
                        ' removes each row from the DataSet without leaving a pending deletion for
                        ' a later update. Ids that are not found are skipped.
                        For i As Integer = 0 To aIdAcountLine.Length - 1

                            ' Rows.Find looks up the table's primary key, so each id string is
                            ' converted to an integer first. CInt throws on a non-numeric id,
                            ' which the outer Catch reports.
                            Dim oRowLine As DataRow = oDataSetMain.Tables(AccountBookVariable.sTableTCName).Rows.Find(CInt(aIdAcountLine(i)))

                            If Not oRowLine Is Nothing Then
                                oRowLine.Delete()
                                oRowLine.AcceptChanges()
                            End If

                        Next

                        'Delete Detail
                        If sIdAccountDetail <> String.Empty Then

                            ' Detail ids are looked up in the same transaction table as the lines,
                            ' using the same leading-comma format.
                            Dim aIdAcountDetail() As String = sIdAccountDetail.Substring(1).Split(","c)

                            For i As Integer = 0 To aIdAcountDetail.Length - 1

                                Dim oRowDetail As DataRow = oDataSetMain.Tables(AccountBookVariable.sTableTCName).Rows.Find(CInt(aIdAcountDetail(i)))

                                If Not oRowDetail Is Nothing Then
                                    oRowDetail.Delete()
                                    oRowDetail.AcceptChanges()
                                End If

                            Next

                        End If

                        ' The refresh runs only after both the database and the DataSet have been
                        ' updated, so the grids reflect the deletion.
                        Update_PluginData(RefreshType.All, String.Empty)

                    End If

                End If

            End If

        Catch ex As Exception
            ' Any failure is reported with its stack trace. Changes already made up to that point
            ' are not rolled back.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "QuestionerAction",
                            MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "NewTC"

    ''' <summary>
    ''' Open a new transaction
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewTC()

        Dim iIdPeriodToDisplay As Integer
        Dim oSelectedItems As AccountHolder()
        Dim oAH As AccountHolder
        Dim bUpdate As Boolean
        Dim oForm As F_TCT

        Try

            ' A period id of zero or less means no period is selected. In that case the form is
            ' not opened and msgSelectPeriod is shown instead.
            iIdPeriodToDisplay = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, AccountBookVariable.sDirResources), AccountBookVariable.sDllName),
                                                                    AccountBookVariable.sDllClassName,
                                                                    AccountBookVariable.sFct_Get_CurrentIdPeriodToDisplayName,
                                                                    Nothing))

            If (iIdPeriodToDisplay > 0) Then

                ' Starts with a blank holder. It is replaced only when the left plugin reports
                ' exactly one checked account, so zero or several checked items leave the blank
                ' holder in place.
                oAH = New AccountHolder

                oSelectedItems = CType(Get_Plugin(AccountBookVariable.sPluginLeftName, True).ReturnCheckedItem(Nothing),
                                                AccountHolder())

                If Not oSelectedItems Is Nothing Then
                    If oSelectedItems.Length = 1 Then oAH = oSelectedItems(0)
                End If

                ' Savings and fund accounts are refused and msgSelectAnAccount is shown; every
                ' other kind, including the blank holder's kind, opens the form.
                If (oAH.Kind <> AType.Savings AndAlso oAH.Kind <> AType.Fund) Then

                    'Open TC Form
                    oForm = New F_TCT
                    oForm.oHandleParent = Me.Handle
                    ' bUpdate starts False and is not assigned anywhere else here. The refresh
                    ' below runs only if Open sets it.
                    oForm.Open(oAH, bUpdate)

                    System.Windows.Forms.Application.DoEvents()

                    If bUpdate Then
                        Update_PluginData(RefreshType.All, String.Empty)
                    End If

                Else

                    oMsg.ShowDialog(oRM.GetString("msgSelectAnAccount"), oRM.GetString("TitleGesFine"),
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            Else

                oMsg.ShowDialog(oRM.GetString("msgSelectPeriod"), oRM.GetString("TitleGesFine"),
                                MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "QuestionerAction",
                            MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "ModifyTC"

    ''' <summary>
    ''' Modify a transaction
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifyTC()

        Dim oRow As DataRow
        Dim oDGV As DataGridView
        Dim sDataName As String
        Dim dDate As Date
        Dim iId As Integer
        Dim iFirstRowFuture As Integer
        Dim iFirstRowCurrent As Integer
        Dim oTC As Transaction
        Dim oForm As F_TC
        Dim oTSO As TransactionSecurityOrigin
        Dim iIdUser As Integer
        Dim iIdPeriodToDisplay As Integer

        Try

            ' The future grid is used only when it has focus. Any other focus state falls back to
            ' the current grid.
            If DGV_Future.Focused Then
                oDGV = DGV_Future
                sDataName = "TCFuture"
            Else
                oDGV = DGV_Current
                sDataName = "TCCurrent"
            End If

            oRow = DGV_Get_DataRowSelected(oDGV, sDataName, 0)

            If Not oRow Is Nothing Then

                ' The id and payment date are read before oRow is reused for the TCLink row. The
                ' date is needed later to decide whether to reselect the line.
                iId = CInt(oRow("Id"))
                dDate = CDate(oRow("DatePayment"))

                ' Find uses the same id as the TCLink key. A missing link row leaves oRow as
                ' Nothing, and the next line then throws into the Catch.
                oRow = oDataSetMain.Tables("TCLink").Rows.Find(iId)

                ' Both link fields must be filled. Otherwise nothing is opened and no refresh or
                ' reselection happens.
                If Not oRow("LinkType") Is DBNull.Value AndAlso Not oRow("IdLink") Is DBNull.Value Then

                    Select Case CInt(oRow("LinkType"))

                        ' Link types 2 and 5 are edited as a plain transaction loaded by IdLink.
                        ' An id of zero or less means it was not found, so nothing opens.
                        Case 2, 5

                            oTC = Get_TCData(CInt(oRow("IdLink")))

                            If oTC.iIdTransaction > 0 Then

                                oForm = New F_TC
                                oForm.eFormType = FormType.ModifyValue
                                oForm.oHandleParent = Me.Handle

                                ' Deselect-on-lost-focus is switched off while the modal editor
                                ' owns focus and restored afterwards. The Catch also restores it,
                                ' so an exception cannot leave it off.
                                AccountBookVariable.bDeSelectOnLostFocusMain = False
                                oForm.ModifyCopy(oTC, False, True, 0D, True)
                                AccountBookVariable.bDeSelectOnLostFocusMain = True

                                System.Windows.Forms.Application.DoEvents()

                                ' If the edited transaction is archived and archived rows are
                                ' hidden, the checkbox is turned on. bGlobalInProgress is raised
                                ' only around that programmatic change.
                                If oTC.bArchived AndAlso Not chkShowArchived.Checked Then
                                    AccountBookVariable.bGlobalInProgress = True
                                    chkShowArchived.Checked = True
                                    AccountBookVariable.bGlobalInProgress = False
                                End If

                            End If

                        ' Link types 3, 4, 6 and 7 are edited through the security plugin, using
                        ' the order loaded by IdLink.
                        Case 3, 4, 6, 7

                            oTSO = Get_TSOData(CInt(oRow("IdLink")))

                            If oTSO.iIdTSO > 0 Then

                                AccountBookVariable.bDeSelectOnLostFocusMain = False

                                ' For type 3, a sold or closed order opens OpenForm2 and any other
                                ' status opens OpenForm1. The other types open OpenForm3, which
                                ' also receives the link type.
                                If CInt(oRow("LinkType")) = 3 Then

                                    If oTSO.oStatus = TSOStatus.Sold OrElse oTSO.oStatus = TSOStatus.Closed Then
                                        Get_Plugin("PluginSecurity", True).OpenForm2(FormType.ModifyValue, Me.Handle, New Object() {oTSO})
                                    Else
                                        Get_Plugin("PluginSecurity", True).OpenForm1(FormType.ModifyValue, Me.Handle, New Object() {oTSO})
                                    End If

                                Else

                                    Get_Plugin("PluginSecurity", True).OpenForm3(FormType.ModifyValue, Me.Handle,
                                                                                                   New Object() {oTSO, CType(CInt(oRow("LinkType")), TCLinkType)})

                                End If

                                AccountBookVariable.bDeSelectOnLostFocusMain = True

                                System.Windows.Forms.Application.DoEvents()

                                iIdUser = GetXml_KeyInteger(XmlDocReference, "IdUser", String.Empty)

                                iIdPeriodToDisplay = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPlugin.Info.DirectoryPath, AccountBookVariable.sDirResources), AccountBookVariable.sDllName),
                                                                                        AccountBookVariable.sDllClassName,
                                                                                        AccountBookVariable.sFct_Get_CurrentIdPeriodToDisplayName,
                                                                                        Nothing))

                                ' Rebuilds the security data for the current user and period. The
                                ' cutoff is one minute before midnight at the end of today: today
                                ' plus one day minus one minute.
                                SecurityTSBuild(iIdUser, iIdPeriodToDisplay, "TSOModify", "TSORefresh",
                                                DateTime.Today.AddDays(1).AddMinutes(-1),
                                                True, False, True, Nothing, True, Nothing, True)

                            End If

                    End Select

                    ' Scroll positions are saved before the full refresh rebuilds the grids, so
                    ' the reselection below can restore the view.
                    iFirstRowCurrent = DGV_Current.FirstDisplayedScrollingRowIndex
                    iFirstRowFuture = DGV_Future.FirstDisplayedScrollingRowIndex

                    ' Layout of the future grid is suspended only around the refresh.
                    DGV_Future.SuspendLayout()
                    Update_PluginData(RefreshType.All, String.Empty)
                    DGV_Future.ResumeLayout()

                    ' The line is reselected only when its original payment date still belongs to
                    ' the grid it came from: on or before today for the current grid, after today
                    ' for the future grid. Otherwise no row is reselected.
                    If dDate <= DateTime.Today AndAlso oDGV Is DGV_Current Then
                        DGV_SelectLineFromId(iId.ToString(), ColCurrentId.Index, DGV_Current, iFirstRowCurrent)
                    End If

                    If dDate > DateTime.Today AndAlso oDGV Is DGV_Future Then
                        DGV_SelectLineFromId(iId.ToString(), ColFutureId.Index, DGV_Future, iFirstRowFuture)
                    End If

                End If

            End If

        Catch ex As Exception
            ' Restored here as well as in the normal path, so a failure inside a modal form cannot
            ' leave deselect-on-lost-focus disabled.
            AccountBookVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "QuestionerAction",
                            MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#End Region

End Class
