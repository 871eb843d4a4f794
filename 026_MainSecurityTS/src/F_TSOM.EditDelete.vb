' Edits and deletes the security transaction row selected in DataGrid_TypeDuree. Edit picks a
' dialog from the row's TSStatus, ModifyTC opens the row's linked transaction through the
' UI_TC_MAIN plugin, and Delete runs one SQL batch and then removes the matching rows from
' oDataSetMain. Each method sets SecurityTSVariable.bDeSelectOnLostFocusMain to False around its
' dialog and back to True afterwards, and also in its Catch, so an error cannot leave the flag
' False. After a change, each method reads the main security id from XmlDocReference and asks the
' add-in DLL for its plugin id. It then rebuilds the grid with SecurityTSBuild, refreshes plugin
' data and reselects a row.
Imports System.Data.SQLite
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod
Imports GesFineMsg.MsgMod
Imports PluginUIInterface
Imports GesFineIcon

Partial Public Class F_TSOM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the edit dialog that matches the selected row's status. Every case except conversion
    ''' builds a TransactionSecurityOrigin from the row and calls Modify on a new form tied to this
    ''' form's handle. The grid is rebuilt only when that structure reports bNeedUpdateData once the
    ''' dialog has returned.
    ''' </summary>
    Private Sub Edit()
        Try
            Dim oDr As DataRow
            Dim oTSO As TransactionSecurityOrigin
            Dim iIdSecurity As Integer
            Dim oFormAddTSOBuy As F_TSOBuySell
            Dim oFormAddTSOCoupon As F_TSOAddCoupon
            Dim oFormAddTSODel As F_TSOAddDelShare
            Dim oFormReturnCapital As F_TSOReturnCapital
            Dim oFormAddTSOOpt As F_TSOOption
            Dim iIdSecurityMain As Integer
            Dim oTv As TreeView
            Dim oSecurityData As SecurityStock
            Dim oFormConvert As F_TSOConversion
            Dim oFormTranfert As F_TSOTransfers
            Dim eTSStatus As TSStatus

            'Recherche DataRow Selectionné
            oDr = DGV_Get_DataRowSelected(Me.DataGrid_TypeDuree, STRUC_TSO_COL_ID_TSO, 0)

            ' When no row is selected, the method does nothing.
            If oDr IsNot Nothing Then
                oTSO = Nothing

                iIdSecurity = CInt(oDr.Item(STRUC_TSO_COL_ID_SECURITY))

                'Modification possible d'un virement de capital
                SecurityTSVariable.bDeSelectOnLostFocusMain = False

                ' The status column holds the integer value of TSStatus. A status not listed in
                ' the Select Case opens no dialog.
                eTSStatus = CType(CInt(oDr.Item(STRUC_TSO_COL_TSSTATUS)), TSStatus)

                ' Each dialog serves a pair of statuses: buy/sell, the two delivery-share kinds,
                ' dividend/reduce capital, option call/put, placement/desinvest, and transfer
                ' in/out. Only F_TSOReturnCapital also receives eTSStatus in its Modify call.
                Select Case eTSStatus
                    Case TSStatus.eTSStatusBuy, TSStatus.eTSStatusSell
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormAddTSOBuy = New F_TSOBuySell
                        oFormAddTSOBuy.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormAddTSOBuy.oHandleParent = Me.Handle
                        oFormAddTSOBuy.Modify(oTSO)

                    Case TSStatus.eTSStatusCoupon
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormAddTSOCoupon = New F_TSOAddCoupon
                        oFormAddTSOCoupon.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormAddTSOCoupon.oHandleParent = Me.Handle
                        oFormAddTSOCoupon.Modify(oTSO)

                    Case TSStatus.eTSStatusBuyDeliveryShare, TSStatus.eTSStatusSellDeliveryShare
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormAddTSODel = New F_TSOAddDelShare
                        oFormAddTSODel.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormAddTSODel.oHandleParent = Me.Handle
                        oFormAddTSODel.Modify(oTSO)

                    Case TSStatus.eTSStatusDividend, TSStatus.eTSStatusReduceCapital
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormReturnCapital = New F_TSOReturnCapital
                        oFormReturnCapital.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormReturnCapital.oHandleParent = Me.Handle
                        oFormReturnCapital.Modify(oTSO, eTSStatus)

                    Case TSStatus.eTSStatusOptionCall, TSStatus.eTSStatusOptionPut
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormAddTSOOpt = New F_TSOOption
                        oFormAddTSOOpt.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormAddTSOOpt.oHandleParent = Me.Handle
                        oFormAddTSOOpt.Modify(oTSO)

                    Case TSStatus.eTSStatusConversion
                        ' Conversions are edited through the UI_SECURITY_DAILY plugin. Its item
                        ' TreeView is used to look up the security's data, and OpenForm1 receives
                        ' that data, the stock item kind and the entry id made positive by
                        ' Math.Abs, so -12 is passed as 12.
                        oTv = CType(Get_Plugin(UI_SECURITY_DAILY, True).ReturnControlOfItems(), System.Windows.Forms.TreeView)
                        oSecurityData = Get_SecurityData(oTv, CInt(oDr.Item(STRUC_TSO_COL_ID_SECURITY)))
                        Get_Plugin(UI_SECURITY_DAILY, True).OpenForm1(FormType.eFormTypeLinkToPresenter, Me.Handle, New Object() {oSecurityData, SItem.eSecurityStock, Math.Abs(CInt(oDr.Item(STRUC_PFO_COL_ID_ENTRY)))})
                        oTSO.bNeedUpdateData = True

                    Case TSStatus.eTSStatusPlacementInvest, TSStatus.eTSStatusDesinvest
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormConvert = New F_TSOConversion
                        oFormConvert.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormConvert.oHandleParent = Me.Handle
                        oFormConvert.Modify(oTSO)

                    Case TSStatus.eTSStatusTransferIn, TSStatus.eTSStatusTransferOut
                        oTSO = Get_TSOStructureFromDataRow(oDr)
                        oFormTranfert = New F_TSOTransfers
                        oFormTranfert.eFormType = FormType.eFormTypeLinkToPresenter
                        oFormTranfert.oHandleParent = Me.Handle
                        oFormTranfert.Modify(oTSO)

                End Select

                ' The flag is restored as soon as the dialog returns, before DoEvents and the
                ' rebuild.
                SecurityTSVariable.bDeSelectOnLostFocusMain = True

                ' DoEvents lets pending window messages left by the closed dialog be handled
                ' before the grid is rebuilt.
                System.Windows.Forms.Application.DoEvents()

                If oTSO.bNeedUpdateData Then
                    ' The security shown in the main grid comes from XmlDocReference, not from the
                    ' edited row.
                    iIdSecurityMain = GetXml_KeyInteger(XmlDocReference, STR_XML_SECURITYTS_MAIN, String.Empty)

                    ' 20170215 si plugin inactif (ie null) on retourne 0
                    Dim iIdPlugIn As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, AddInDir), STR_DLL_File), STR_DLL_Class, STR_DLL_Function_GetIdPlugIn, Nothing))

                    ' The end date is Date.Today (midnight) plus one day minus one minute, so it
                    ' is 23:59 of the current day; entries dated later today are still included.
                    SecurityTSBuild(iIdSecurityMain, iIdPlugIn, "GRID_SECURITY_TS_MAIN", "GRID_SECURITY_TS_MAIN_COL_DATE", Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

                    ' The first visible row index is read after the rebuild but before
                    ' Update_PluginData. It is then passed with the edited TSO id to
                    ' DGV_SelectLineFromId to find and show the same row again.
                    Dim iSelectedRowIndex As Integer = DataGrid_TypeDuree.FirstDisplayedScrollingRowIndex

                    Update_PluginData(RefreshType.eRefreshAllData, String.Empty)

                    'Si formulaire vient d'être créer
                    'Selection 'élément créé
                    DGV_SelectLineFromId(oTSO.iIdTSO.ToString, Cl_generatrice.Index, DataGrid_TypeDuree, iSelectedRowIndex)

                End If

            End If
        Catch ex As Exception
            SecurityTSVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_ERROR, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the transaction (TC) linked to the selected row. This happens only when the link
    ''' column is non-null and equals 1, the TC id column is non-null, and the TC read by Get_TCData
    ''' has a positive iIdTransaction. The grid is then rebuilt, and the row is reselected by its
    ''' own entry id.
    ''' </summary>
    Private Sub ModifyTC()
        Try
            Dim oDr As DataRow
            Dim iIdTransaction As Integer
            Dim oTC As Transaction
            Dim iIdSecurityMain As Integer
            Dim iSelectedRowIndex As Integer


            'Recherche DataRow Selectionné
            oDr = DGV_Get_DataRowSelected(DataGrid_TypeDuree, STRUC_TSO_COL_ID_TSO, 0)

            If oDr IsNot Nothing Then
                ' DBNull is tested before each CInt, because CInt on DBNull.Value throws an
                ' InvalidCastException.
                If oDr.Item(STRUC_TSO_COL_TCP_PLACEMENT_TC) IsNot System.DBNull.Value Then

                    If CInt(oDr.Item(STRUC_TSO_COL_TCP_PLACEMENT_TC)) = 1 Then
                        If oDr.Item(STRUC_TSO_COL_ID_TC) IsNot System.DBNull.Value Then

                            'Utilisé pour la selection
                            iIdTransaction = CInt(oDr.Item(STRUC_PFO_COL_ID_ENTRY))

                            ' The UI_TC_MAIN plugin tables are refreshed in multi mode before
                            ' Get_TCData reads the transaction.
                            Update_PluginTables(UI_TC_MAIN, True, MultiOrSingleMode.eMulti)

                            oTC = Get_TCData(CInt(oDr.Item(STRUC_TSO_COL_ID_TC)))

                            ' A TC id that yields no transaction (iIdTransaction not above 0) ends
                            ' the method with no dialog and no refresh.
                            If oTC.iIdTransaction > 0 Then

                                ' Loads the data table for the transaction, keyed by its id as a
                                ' string, before the form is opened.
                                Load_DataTableForTC(oTC.iIdTransaction.ToString)

                                'Modification
                                SecurityTSVariable.bDeSelectOnLostFocusMain = False

                                Get_Plugin(UI_TC_MAIN, True).OpenForm1(FormType.eFormTypeLinkToPresenter, Me.Handle, New Object() {oTC, False, True, 0, True})

                                SecurityTSVariable.bDeSelectOnLostFocusMain = True

                                System.Windows.Forms.Application.DoEvents()

                                iIdSecurityMain = GetXml_KeyInteger(XmlDocReference, STR_XML_SECURITYTS_MAIN, String.Empty)

                                ' 20170215 si plugin inactif (ie null) on retourne 0
                                Dim iIdPlugIn As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, AddInDir), STR_DLL_File), STR_DLL_Class, STR_DLL_Function_GetIdPlugIn, Nothing))

                                ' The rebuild and refresh run every time the dialog closes,
                                ' whether or not anything was changed.
                                SecurityTSBuild(iIdSecurityMain, iIdPlugIn, "GRID_SECURITY_TS_MAIN", "GRID_SECURITY_TS_MAIN_COL_DATE", Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

                                iSelectedRowIndex = DataGrid_TypeDuree.FirstDisplayedScrollingRowIndex

                                Update_PluginData(RefreshType.eRefreshAllData, String.Empty)

                                'Si formulaire vient d'être créer
                                'Selection 'élément créé
                                DGV_SelectLineFromId(iIdTransaction.ToString, Cl_generatrice.Index, DataGrid_TypeDuree, iSelectedRowIndex)

                            End If

                        End If
                    End If

                End If

            End If
        Catch ex As Exception
            SecurityTSVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_ERROR, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes the selected row after confirmation, together with any linked row that the link-type
    ''' column points to, and keeps oDataSetMain in line with the database. A conversion row is not
    ''' deleted here; a message naming the security is shown instead.
    ''' </summary>
    Private Sub Delete()
        Try
            Dim iSelectedRowIndex As Integer
            Dim eTSOLinkType As TSOLinkType
            Dim oDr As DataRow
            Dim oTv As TreeView
            Dim bDateOk, bContinue As Boolean
            Dim sMsg, sMsgTC As String
            Dim oAccount, oAccountTC As AccountHolder
            Dim oTC As Transaction
            Dim sSQLLinkTSO, sSQLDelTC, sMsgReport, sMsgReportDetail As String
            Dim bDeleteTC As Boolean
            Dim iIdSecurityMain, iNewSelectedRowIndex, iIdPlugIn As Integer
            Dim oDrTSO As DataRow
            Dim sSQL As String
            Dim oDrLinkTC As DataRow

            'Recherche DataRow Selectionné
            oDr = DGV_Get_DataRowSelected(DataGrid_TypeDuree, STRUC_TSO_COL_ID_TSO, iSelectedRowIndex)

            If oDr IsNot Nothing Then

                SecurityTSVariable.bDeSelectOnLostFocusMain = False

                ' Conversion rows are checked for first, so none of the link handling below
                ' applies to them.
                If CInt(oDr.Item(STRUC_TSO_COL_TSSTATUS)) = TSStatus.eTSStatusConversion Then
                    oTv = CType(Get_Plugin(UI_SECURITY_DAILY, True).ReturnControlOfItems(), System.Windows.Forms.TreeView)
                    oMsg.ShowDialog(String.Format(oRM.GetString(""), Get_SecurityData(oTv, CInt(oDr.Item(STRUC_TSO_COL_ID_SECURITY))).stName.ToUpper()), oRM.GetString(""), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Asterisk)
                    System.Windows.Forms.Application.DoEvents()
                Else
                    oAccount = Get_AccountData(CInt(oDr.Item(STRUC_TSO_COL_ID_ACCOUNT)))
                    ' These defaults mean the date check passes and there is no linked SQL, second
                    ' message, linked account or TC, unless a link case below sets them.
                    bDateOk = True
                    sSQLLinkTSO = String.Empty
                    sMsg = String.Empty
                    sSQLDelTC = String.Empty
                    sMsgTC = String.Empty
                    oAccountTC = Nothing
                    oTC = Nothing

                    ' The link type is read only when both the link column and the linked-id
                    ' column are non-null. Otherwise eTSOLinkType keeps its default value and the
                    ' plain confirmation message is used.
                    If oDr.Item(STRUC_TSO_COL_TCP_PLACEMENT_TC) IsNot System.DBNull.Value AndAlso oDr.Item(STRUC_TSO_COL_ID_TC) IsNot System.DBNull.Value Then
                        eTSOLinkType = CType(CInt(oDr.Item(STRUC_TSO_COL_TCP_PLACEMENT_TC)), TSOLinkType)

                        Select Case eTSOLinkType
                            ' TC link: prepares the TC delete fragment and loads the TC's account
                            ' and data. It then checks the TC value date against that account. The
                            ' second confirmation text is built only when an account with a
                            ' positive id was found.
                            Case TSOLinkType.eTSOLinkTC
                                sSQLDelTC = "" & CInt(oDr.Item(STRUC_TSO_COL_ID_TC))
                                oAccountTC = Get_AccountFromIdTransaction(CInt(oDr.Item(STRUC_TSO_COL_ID_TC)), TCorTCPorTSO.eTC, False)
                                oTC = Get_TCData(CInt(oDr.Item(STRUC_TSO_COL_ID_TC)))
                                bDateOk = Ctrl_DateTCInfDateCompare(oAccountTC, oTC.dDateValue)
                                sMsg = oRM.GetString("")
                                If oAccountTC.iIdAccount > 0 Then
                                    sMsgTC = String.Format(oRM.GetString(""), oAccountTC.stNameDecrypted.ToUpper())
                                End If

                            ' Placement link: the fragment is appended to the TSO DELETE
                            ' statement, so the linked id is handled in the same statement. The
                            ' message names the linked account when one was found.
                            Case TSOLinkType.eTSOLinkPlacement
                                sSQLLinkTSO = "" & CInt(oDr.Item(STRUC_TSO_COL_ID_TC))
                                oAccountTC = Get_AccountFromIdTransaction(CInt(oDr.Item(STRUC_TSO_COL_ID_TC)), TCorTCPorTSO.eTSO, False)
                                If oAccountTC.iIdAccount > 0 Then
                                    sMsg = String.Format(oRM.GetString(""), oAccountTC.stNameDecrypted.ToUpper())
                                Else
                                    sMsg = oRM.GetString("")
                                End If

                            ' Desinvest link: the account named in the message is the row's own
                            ' account, not one looked up from the linked id.
                            Case TSOLinkType.eTSOLinkDesinvest
                                sSQLLinkTSO = "" & CInt(oDr.Item(STRUC_TSO_COL_ID_TC))
                                oAccountTC = oAccount
                                sMsg = String.Format(oRM.GetString(""), oAccountTC.stNameDecrypted.ToUpper())

                        End Select
                    Else
                        sMsg = oRM.GetString("")
                    End If

                    bContinue = True
                    ' bDateOk can become False only in the TC case, so oAccountTC and oTC are set
                    ' here. The report dialog's answer then decides whether the deletion goes on.
                    If Not bDateOk Then
                        sMsgReport = String.Format(oRM.GetString(""), oAccountTC.stNameDecrypted.ToUpper()) & Environment.NewLine & Environment.NewLine & oRM.GetString("")
                        sMsgReportDetail = String.Format(oRM.GetString(""), oAccountTC.stNameDecrypted.ToUpper())
                        bContinue = Ctrl_DateTCInfDateCompareReport(oAccountTC, oTC.dDateValue, sMsgReport, sMsgReportDetail, oRM.GetString(""))
                    End If

                    ' Nothing is deleted unless bContinue holds and the user answers Yes. Button2,
                    ' which is No, is the default button.
                    If bContinue AndAlso oMsg.ShowDialog(sMsg, oRM.GetString(""), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                        System.Windows.Forms.Application.DoEvents()

                        iIdSecurityMain = GetXml_KeyInteger(XmlDocReference, STR_XML_SECURITYTS_MAIN, String.Empty)

                        ' 20170215 si plugin inactif (ie null) on retourne 0
                        iIdPlugIn = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, AddInDir), STR_DLL_File), STR_DLL_Class, STR_DLL_Function_GetIdPlugIn, Nothing))

                        bDeleteTC = False

                        'Suppression de la ligne TSO
                        sSQL = "DELETE FROM " & STRUC_DT_TSO & " WHERE " & COL_PK_ID & "=" & CInt(oDr.Item(STRUC_PFO_COL_ID_ENTRY)) & sSQLLinkTSO & ";"

                        'Suppression de la ligne TC
                        If oTC.iIdTransaction > 0 AndAlso sSQLDelTC <> String.Empty AndAlso oMsg.ShowDialog(sMsgTC, oRM.GetString(""), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            ' The TC delete joins the batch only after a second Yes, so the user
                            ' can remove the TSO row and keep its linked TC.
                            sSQL = sSQL & Environment.NewLine & "" & sSQLDelTC & ";"
                            bDeleteTC = True
                        End If

                        ' A single call runs the TSO delete and, if chosen, the TC delete, before
                        ' any in-memory row is touched. If it throws, the Catch shows the error
                        ' and oDataSetMain keeps its rows.
                        ExecuteSQLNonQuery(sSQL, oConnection, True, True, True, Nothing, String.Empty)

                        'Suppression de la Map (Table Dataset)
                        oDrTSO = oDataSetMain.Tables(STRUC_DT_TSO).Rows.Find(CInt(oDr.Item(STRUC_PFO_COL_ID_ENTRY)))
                        ' Calling AcceptChanges after Delete removes the row from the table at
                        ' once, instead of leaving it in the Deleted state where Rows.Find would
                        ' still return it.
                        If oDrTSO IsNot Nothing Then
                            oDrTSO.Delete()
                            oDrTSO.AcceptChanges()
                        End If

                        ' For placement and desinvest links, the in-memory row whose key is the
                        ' linked id is also removed, matching the id that sSQLLinkTSO carried.
                        If eTSOLinkType = TSOLinkType.eTSOLinkPlacement OrElse eTSOLinkType = TSOLinkType.eTSOLinkDesinvest Then
                            If oDr.Item(STRUC_TSO_COL_ID_TC) IsNot System.DBNull.Value Then
                                oDrTSO = oDataSetMain.Tables(STRUC_DT_TSO).Rows.Find(CInt(oDr.Item(STRUC_TSO_COL_ID_TC)))
                                If oDrTSO IsNot Nothing Then
                                    oDrTSO.Delete()
                                    oDrTSO.AcceptChanges()
                                End If
                            End If
                        End If

                        If eTSOLinkType = TSOLinkType.eTSOLinkTC AndAlso oTC.iIdTransaction > 0 AndAlso sSQLDelTC <> String.Empty Then
                            ' The TC row is removed from the TC table only when the user confirmed
                            ' the TC deletion.
                            If bDeleteTC Then
                                'Suppression de la Map (Table Dataset)
                                oDrLinkTC = oDataSetMain.Tables(STRUC_DT_TC).Rows.Find(CInt(oDr.Item(STRUC_TSO_COL_ID_TC)))
                                If oDrLinkTC IsNot Nothing Then
                                    oDrLinkTC.Delete()
                                    oDrLinkTC.AcceptChanges()
                                End If

                                'Mise a jour solde
                                If oAccountTC.Kind = AType.eCPT OrElse oAccountTC.Kind = AType.eTITRE Then
                                    If oAccountTC.KindPaid = APaidType.ePaidByPeriod Then
                                        ' Mise à jour des comptes par période
                                        UpdatePaidAccountByPeriod(iIdPlugIn, oAccountTC.iIdAccount, oAccountTC.iNbDecimalMax, oAccountTC.iNbMonthToDisplayTCP, oAccountTC.ValuePeriodByPeriod, oAccountTC.PaymentDateByPeriod, Date.Today, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                    End If
                                End If
                            End If
                        End If

                        ' The rebuild uses the same end date as Edit, 23:59 of the current day.
                        SecurityTSBuild(iIdSecurityMain, iIdPlugIn, STR_GRID_SECURITY_TS_MAIN, STR_GRID_SECURITY_TS_MAIN_COL_DATE, Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

                        ' The first visible row index is read before Update_PluginData and
                        ' restored afterwards, but only if the grid still has rows.
                        iNewSelectedRowIndex = DataGrid_TypeDuree.FirstDisplayedScrollingRowIndex

                        Update_PluginData(RefreshType.eRefreshAllData, String.Empty)

                        'Reselection de la ligne
                        If iNewSelectedRowIndex > -1 AndAlso DataGrid_TypeDuree.Rows.Count > 0 Then DataGrid_TypeDuree.FirstDisplayedScrollingRowIndex = iNewSelectedRowIndex
                        ' The old row index is reselected only if it is still in range. If
                        ' iSelectedRowIndex were 4 and only 4 rows remain after the deletion, the
                        ' test 4 < 4 fails and no row is selected.
                        If iSelectedRowIndex < DataGrid_TypeDuree.Rows.Count Then DataGrid_TypeDuree.Rows(iSelectedRowIndex).Selected = True

                    End If
                End If

                ' The flag is restored on every path past the null check, including conversion
                ' rows and answers of No.
                SecurityTSVariable.bDeSelectOnLostFocusMain = True
            End If

        Catch ex As Exception
            ' The flag is restored here too, so an exception thrown while a dialog was open does
            ' not leave it False.
            SecurityTSVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_ERROR, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

End Class
