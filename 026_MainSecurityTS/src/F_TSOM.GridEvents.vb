' Handles the events of the form's main grid DTGV_TS, a second grid DTVS_TS and a toolbar
' drop-down. Cell tooltips are built from the DataTable row at the same index in the main table of
' oDataSetMain. Column width, order and sort changes are merged into one XML setting string and
' saved again. Clicks on link-style cells open plugin screens, and hover styling set in
' CellMouseEnter is undone in CellMouseLeave. SecurityTSVariable.bGlobalInProgress blocks tooltips
' and width and order saves while it is True, and a header sort sets
' SecurityTSSetting.bOnlySortData before it calls ReloadMainList.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Text
Imports GesFineClass.ClassModForm
Imports PluginInterfaceSecurity.InterfaceMsgSecurity
Imports System.Drawing.Printing

Imports System.IO

Imports GesFineClass
Imports GesFineMsg
Imports GesFineBdd.GesFineColor
Partial Public Class F_TSOM
  Inherits System.Windows.Forms.Form

#Region "#Event#"

#Region "#GridEvent#"


  ''' <summary>
  ''' Reads the DataTable row whose index equals e.RowIndex, so grid rows and table rows must stay
  ''' in the same order. The guard rejects header cells (negative indexes) and indexes at or past
  ''' the table's row count. Each column branch sets e.ToolTipText only under its own conditions;
  ''' otherwise the grid's default text is kept.
  ''' </summary>
  Private Sub DTGV_TS_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
    Dim oRowView As DataRow
    Try
      If SecurityTSVariable.bGlobalInProgress = False AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso oDataSetMain.Tables(CstDBSecurityTspMTable_Index) IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables(CstDBSecurityTspMTable_Index).Rows.Count Then
        oRowView = oDataSetMain.Tables(CstDBSecurityTspMTable_Index).Rows(e.RowIndex)

        Select Case e.ColumnIndex
          Case DGVTS_CurrencyShort.Index
            If oRowView.Item(CstDBAccountCurrencyCCypher) IsNot DBNull.Value Then
              Dim oRow As DataRow
              ' The test checks the main row's own cypher column. The text comes from the currency
              ' table row that Rows.Find locates by currency id, which needs a primary key on that
              ' table; if no row matches, no tooltip is set.
              oRow = oDataSetMain.Tables(CstDBAccountCurrencyTable_Index).Rows.Find(oRowView.Item(CstDBSecurityTspMCRAIdCurrency))
              If oRow IsNot Nothing Then e.ToolTipText = oRow.Item(CstDBAccountCurrencyCCypher).ToString

            End If

          Case DGVTS_Qty.Index
            ' Only FullBuy rows get a quantity tooltip: the localized label formatted with the
            ' parent trade date in short-date form.
            If CType(oRowView.Item(CstDBSecurityTspMCRATsKind), TSKind) = TSKind.FullBuy Then
              e.ToolTipText = String.Format(oRM.GetString(CstLabelBuyNow), CType(oRowView.Item(CstDBSecurityTspMCRAParentTradeDate), Date).ToShortDateString)
            End If

          Case DGVTS_Status.Index
            ' The status column's tooltip depends on the transaction status; statuses not listed
            ' below get none.
            Dim status As TSStatus = CType(oRowView.Item(CstDBSecurityTspMCRATransactStatus), TSStatus)
            Select Case status
              Case TSStatus.ConfirmedTc
                ' A null SRD flag gives no tooltip; otherwise the done or not-done label is chosen
                ' from its Boolean value.
                If oRowView.Item(CstDBSecurityTspMCRAIsSRDPerformed) IsNot DBNull.Value Then

                  If CType(oRowView.Item(CstDBSecurityTspMCRAIsSRDPerformed), Boolean) Then
                    e.ToolTipText = oRM.GetString(CstLabelTcDone)
                  Else
                    e.ToolTipText = oRM.GetString(CstLabelTcNotDone)
                  End If
                End If
              Case TSStatus.OperationCustomer

                ' Buy and sell rows use the customer operation date, and allocation rows use the
                ' SRD operation date; each is shown only when that date is not null.
                Select Case CType(oRowView.Item(CstDBSecurityTspMCRATransactKind), TSKind)
                  Case TSKind.FullBuy, TSKind.FullSell
                    If oRowView.Item(CstDBSecurityTspMCRAParentOperDateCust) IsNot DBNull.Value Then
                      e.ToolTipText = String.Format(oRM.GetString(CstLabelExCustomer), CType(oRowView.Item(CstDBSecurityTspMCRAParentOperDateCust), Date).ToShortDateString)
                    End If
                  Case TSKind.Allocation
                    If oRowView.Item(CstDBSecurityTspMCRAParentOperDateSrd) IsNot DBNull.Value Then e.ToolTipText = String.Format(oRM.GetString(CstLabelExAllocation), CType(oRowView.Item(CstDBSecurityTspMCRAParentOperDateSrd), Date).ToShortDateString)

                End Select
              Case TSStatus.Free
                e.ToolTipText = String.Format(oRM.GetString(CstLabelStatusExLastTradeDate), CType(oRowView.Item(CstDBSecurityTspMCRAParentTradeDate), Date).ToShortDateString)
              Case TSStatus.Estimated
                ' Both estimated labels are formatted with the quantity cast to Decimal; the SRD
                ' flag only picks which label is used.
                If oRowView.Item(CstDBSecurityTspMCRAIsSRDPerformed) IsNot DBNull.Value Then

                  If CType(oRowView.Item(CstDBSecurityTspMCRAIsSRDPerformed), Boolean) Then
                    e.ToolTipText = String.Format(oRM.GetString(CstLabelTcEstimatedVal), CType(oRowView.Item(CstDBSecurityTspMCRAIQuantity), Decimal))
                  Else
                    e.ToolTipText = String.Format(oRM.GetString(CstLabelTcEstimatedCp), CType(oRowView.Item(CstDBSecurityTspMCRAIQuantity), Decimal))
                  End If

                End If
              Case TSStatus.PlaceHolder, TSStatus.PartialConfirmedTc
                If oRowView.Item(CstDBSecurityTspMCRIdOperationKind) IsNot DBNull.Value Then
                  ' Applies only when the operation kind is 3 and an operation type id is present.
                  ' The id is resolved to a security, and the upper-cased security name is shown
                  ' only when the returned iIdSecurity is greater than zero.
                  If CType(oRowView.Item(CstDBSecurityTspMCRIdOperationKind), Integer) = 3 AndAlso oRowView.Item(CstDBSecurityTspMCRIdOperationType) IsNot DBNull.Value Then
                    Dim oSecurity As SecurityStock = Get_SecurityFromIdTSO(CType(oRowView.Item(CstDBSecurityTspMCRIdOperationType), Integer), False)
                    If oSecurity.iIdSecurity > 0 Then
                      If status = TSStatus.PlaceHolder Then
                        e.ToolTipText = String.Format(oRM.GetString(CstLabelPlaceHolderTso), oSecurity.stName.ToUpper)
                      Else
                        e.ToolTipText = String.Format(oRM.GetString(CstLabelPartialConfirmedTcTso), oSecurity.stName.ToUpper)
                      End If

                    End If
                  End If
                End If
              Case TSStatus.PlaceHolderSo, TSStatus.PartialConfirmedTso
                If oRowView.Item(CstDBSecurityTspMCRIdOperationKind) IsNot DBNull.Value Then
                  ' Same pattern for operation kind 2: the id is resolved to an account through
                  ' the Tso lookup, and both labels take the upper-cased SO number and decrypted
                  ' account name when iIdAccount is greater than zero.
                  If CType(oRowView.Item(CstDBSecurityTspMCRIdOperationKind), Integer) = 2 AndAlso oRowView.Item(CstDBSecurityTspMCRIdOperationType) IsNot DBNull.Value Then
                    Dim oAccount As AccountHolder = Get_AccountFromIdTransaction(CType(oRowView.Item(CstDBSecurityTspMCRIdOperationType), Integer), TCorTCPorTSO.Tso, False)
                    If oAccount.iIdAccount > 0 Then
                      If status = TSStatus.PartialConfirmedTso Then
                        e.ToolTipText = String.Format(oRM.GetString(CstLabelPartialConfirmedTso), oRowView.Item(CstDBSecurityTspMSoNumber).ToString.ToUpper, oAccount.stNameDecrypted.ToUpper)
                      Else
                        e.ToolTipText = String.Format(oRM.GetString(CstLabelPlaceHolderSo), oRowView.Item(CstDBSecurityTspMSoNumber).ToString.ToUpper, oAccount.stNameDecrypted.ToUpper)
                      End If

                    End If
                  End If
                End If
            End Select
          Case DGVTS_Date.Index
            Select Case CType(oRowView.Item(CstDBSecurityTspMCRATransactStatus), TSStatus)
              ' For these pending or placeholder statuses the date tooltip is cleared. For other
              ' statuses only FullSell rows show the order date and time joined by SpaceEx(1).
              Case TSStatus.Free, TSStatus.Estimated, TSStatus.PlaceHolder, TSStatus.PartialConfirmedTc, TSStatus.PlaceHolderSo, TSStatus.PartialConfirmedTso
                e.ToolTipText = String.Empty
              Case Else
                If CType(oRowView.Item(CstDBSecurityTspMCRATsKind), TSKind) = TSKind.FullSell Then
                  e.ToolTipText = CType(oRowView.Item(CstDBSecurityTspMCRATransactOrderDate), Date).ToShortDateString & SpaceEx(1) & CType(oRowView.Item(CstDBSecurityTspMCRATransactOrderDate), Date).ToShortTimeString
                End If
            End Select

          Case DGVTS_SsMgt.Index
            ' Shown only while DTP_DateBuyNow is hidden, on FullBuy rows with a non-null value.
            ' For OperationCustomer a value of 0 already warns (<= 0); for ConfirmedTc 0 gives no
            ' tooltip and only negatives warn.
            If Me.DTP_DateBuyNow.Visible = False AndAlso CType(oRowView.Item(CstDBSecurityTspMCRATsKind), TSKind) = TSKind.FullBuy AndAlso oRowView.Item(CstDBSecurityTspMCRASrdNoCalculable) IsNot DBNull.Value Then
              Select Case CType(oRowView.Item(CstDBSecurityTspMCRATransactStatus), TSStatus)
                Case TSStatus.OperationCustomer
                  If CDec(oRowView.Item(CstDBSecurityTspMCRASrdNoCalculable)) <= 0 Then
                    e.ToolTipText = oRM.GetString(CstLabelMandatoryNoCalculableImputation)
                  End If
                Case TSStatus.ConfirmedTc
                  If CDec(oRowView.Item(CstDBSecurityTspMCRASrdNoCalculable)) < 0 Then
                    e.ToolTipText = oRM.GetString(CstLabelPositiveNoCalculableImputation)
                  End If
              End Select
            End If
          Case DGVTS_IsAlloc.Index
            ' Allocation rows that carry a transaction type guid get the SRD label.
            If oRowView.Item(CstDBSecurityTspMCRATransactTypeGuid) IsNot DBNull.Value AndAlso CType(oRowView.Item(CstDBSecurityTspMCRATransactKind), TSKind) = TSKind.Allocation Then
              e.ToolTipText = oRM.GetString(CstLabelInelasticitySrd)
            End If
        End Select

      End If
    Catch ex As Exception
      ' Any failure while building a tooltip is shown as the message plus stack trace in a dialog,
      ' and the event ends with no tooltip change.
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub



  Private Sub DTGV_TS_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    ' Runs for any double-clicked cell; this handler makes no row or column test before editing.
    Call Action_DGVEditExRow()
  End Sub

  Private Sub DTGV_TS_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
    ' On a mouse-down in the check column, EndEdit commits the cell edit in progress before the
    ' click is handled.
    If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGVTS_Check.Index Then
      DTGV_TS.EndEdit()
    End If
  End Sub

  Private Sub DTGV_TS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Turning MultiSelect off and then on again clears the grid's selection when focus leaves, if
    ' the setting flag asks for it.
    If SecurityTSVariable.bDeSelectOnLostFocusMain = True Then
      DTGV_TS.MultiSelect = False
      DTGV_TS.MultiSelect = True
    End If
  End Sub

  Private Sub DTGV_TS_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    Try
      If SecurityTSVariable.bGlobalInProgress = False Then
        ' Loads the stored list, updates the entry for this column index with its new width, and
        ' writes the whole list back. The flag check keeps width changes made during a load or
        ' refresh from being saved.
        Dim sListWidth As String = GetXml_KeyString(XmlDocReference, CstProgDisplayColWidth, CstAppName)
        DGV_Set_DisplayColumnWidth(sListWidth, e.Column.Index, e.Column.Width)
        SetXml_KeyValue(CstProgDisplayColWidth, sListWidth, CstAppName)

      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  Private Sub DTGV_TS_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    Try
      If SecurityTSVariable.bGlobalInProgress = False Then
        ' Uses the same setting key as the widths, so one string holds width, order and sort. The
        ' whole column collection is passed, so the display index of every column is recorded, not
        ' only the moved one.
        Dim sListOrdre As String = GetXml_KeyString(XmlDocReference, CstProgDisplayColWidth, CstAppName)
        DGV_Set_DisplayColumnIndex(DTGV_TS.Columns, sListOrdre)
        SetXml_KeyValue(CstProgDisplayColWidth, sListOrdre, CstAppName)
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  Private Sub DTGV_TS_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
    Try
      ' Only columns with Programmatic sort mode react. The plugin confirmation is shown first,
      ' then the glyph is set, so that the SortGlyphDirection read on the next lines is the new
      ' direction.
      If CType(DTGV_TS.Columns.Item(e.ColumnIndex), DataGridViewColumn).SortMode = DataGridViewColumnSortMode.Programmatic Then
        Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, CstSecurityPluginNameMsg), _
                                        CstSecurityPluginClassMsg, _
                                        NameOf(FCT_MsgA.Ask_AllColumnSort), _
                                        New Object() {oRM.GetString(CstSecurityPluginTextSureAllColumnSort), True})

        DGV_Set_ColumnWithGlyph(DTGV_TS, e.ColumnIndex)
        Dim sListOrdre As String = GetXml_KeyString(XmlDocReference, CstProgDisplayColWidth, CstAppName)
        DGV_Set_DisplayColumnSort(DTGV_TS.Columns, sListOrdre, e.ColumnIndex, DTGV_TS.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection)
        SetXml_KeyValue(CstProgDisplayColWidth, sListOrdre, CstAppName)

        ' Setting this flag before the reload tells ReloadMainList that only the sort order
        ' changed.
        SecurityTSSetting.bOnlySortData = True
        ReloadMainList(Nothing)
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub


  Private Sub DTGV_TS_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' Lets a right mouse click select the row under the pointer, through the shared helper.
    DGV_SelectMouseRight(DTGV_TS, e)
  End Sub

  Private Sub DTGV_TS_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Try
      If e.RowIndex <> -1 Then
        Select Case e.ColumnIndex
          Case DGVTS_Alloc.Index
            ' The operation id comes from the hidden id column. The account id passed on is -1
            ' when the current holder check returns more than zero, else -3. For example,
            ' operation 42 with a check result of 0 builds sub name, separator, -3, separator, 42,
            ' info terminator.
            Dim iOperationId As Integer = CType(DTGV_TS.Rows(e.RowIndex).Cells.Item(DGVTS_IdOper.Index).Value, Integer)

            Dim iAccountId As Integer

            If Ctrl_IfExistTSBoughtToCurrentHolder(iOperationId) > 0 Then
              iAccountId = -1
            Else
              iAccountId = -3
            End If

            Dim stFilterOperButton As String = CstPluginSubSelectOperationAccount & CstCharParameterSeparatorText & iAccountId & CstCharParameterSeparatorText & iOperationId & CstCharParameterSeparatorInfo
            Select_PluginMain(CstPluginFunctionStatic, True, stFilterOperButton)
          Case DGVTS_IdHol.Index
            ' The holder id is read from the GuidHol cell and cast to Integer. The five customer
            ' kinds open the dynamic plugin and Bank opens the bank plugin; any other kind does
            ' nothing.
            Dim oHolder As AccountHolder = Get_AccountData(CType(DTGV_TS.Rows(e.RowIndex).Cells.Item(DGVTS_GuidHol.Index).Value, Integer))
            Select Case oHolder.Kind
              Case AType.Business, AType.Couple, AType.Joint, AType.Particular, AType.Insurance
                Select_PluginMain(CstPluginFunctionDynamic, True, CstPluginSubSelectAccountData & CType(oHolder.iIdAccount, String) & CstCharParameterSeparatorInfo)
              Case AType.Bank
                Select_PluginMain(CstPluginFunctionBank, True, CstPluginSubSelectAccountData & CType(oHolder.iIdAccount, String) & CstCharParameterSeparatorInfo)
            End Select

          Case DGVTS_FundPrice.Index
            Dim sFundPrice As String = DTGV_TS.Rows(e.RowIndex).Cells.Item(e.ColumnIndex).Value.ToString
            ' The cell text is compared case-insensitively with the unit string returned by the
            ' fund plugin. Only a price that differs from that unit opens the fund screen, which
            ' is given both price and unit.
            Dim sUnityFund As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, CstSecurityPluginNameMsg), CstSecurityPluginClassFund, NameOf(FCT_SECU.GetUnity), Nothing).ToString
            If String.Compare(sFundPrice, sUnityFund, True) <> 0 Then
              Select_PluginMain(CstPluginFunctionSecurity, True, CstPluginSubSelectFund & sFundPrice & CstCharParameterSeparatorSubInfo & sUnityFund)
            End If

        End Select
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  Private Sub DTGV_TS_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Try
      If e.RowIndex <> -1 Then
        Select Case e.ColumnIndex
          Case DGVTS_Alloc.Index, _
               DGVTS_IdHol.Index, _
               DGVTS_FundPrice.Index

            ' The hand cursor marks clickable cells. The fund-price test repeats the click
            ' handler's comparison, so hover and click agree, and it calls the plugin on every
            ' cell entry.
            Select Case e.ColumnIndex
              Case DGVTS_Alloc.Index, _
                   DGVTS_IdHol.Index
                DTGV_TS.Cursor = Cursors.Hand
              Case DGVTS_FundPrice.Index
                Dim sFundPrice As String = DTGV_TS.Rows(e.RowIndex).Cells.Item(e.ColumnIndex).Value.ToString
                Dim sUnityFund As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, CstSecurityPluginNameMsg), CstSecurityPluginClassFund, NameOf(FCT_SECU.GetUnity), Nothing).ToString
                If String.Compare(sFundPrice, sUnityFund, True) <> 0 Then
                  DTGV_TS.Cursor = Cursors.Hand
                Else
                  DTGV_TS.Cursor = Cursors.Default
                End If
            End Select

            ' The underline and link color are applied to the cell only when the cursor was set to
            ' Hand above, so a fund price equal to the unit keeps its normal look.
            If DTGV_TS.Cursor = Cursors.Hand Then

              DTGV_TS.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = Get_FontMainStyleAdd(FontStyle.Underline)
              DTGV_TS.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorLink
            End If


        End Select
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  Private Sub DTGV_TS_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Try
      If e.RowIndex <> -1 Then
        Select Case e.ColumnIndex
          Case DGVTS_Alloc.Index, _
               DGVTS_IdHol.Index, _
               DGVTS_FundPrice.Index
            ' Resets font, color and cursor for all three link columns on leave, whether or not
            ' CellMouseEnter styled the cell.
            DTGV_TS.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = Get_FontMainStyleAdd(FontStyle.Regular)
            DTGV_TS.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorText
            DTGV_TS.Cursor = Cursors.Default
        End Select
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

#End Region

  Private Sub DTVS_TS_EndDrag(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Same MultiSelect toggle as the main grid: it drops the second grid's selection after a drag
    ' ends.
    Me.DTVS_TS.MultiSelect = False
    Me.DTVS_TS.MultiSelect = True
  End Sub

  Private Sub DTVS_TS_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    ' The second grid stores its widths under its own key. This handler has no Try block, so an
    ' error here is not caught in this method.
    If SecurityTSVariable.bGlobalInProgress = False Then
      Dim sListWidth As String = GetXml_KeyString(XmlDocReference, CstProgDGVTSODisplayColWidth, CstAppName)
      DGV_Set_DisplayColumnWidth(sListWidth, e.Column.Index, e.Column.Width)
      SetXml_KeyValue(CstProgDGVTSODisplayColWidth, sListWidth, CstAppName)
    End If
  End Sub

  Private Sub DDBT_GenericMenu_DropDownOpening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Dim oRowView As DataRow
    Try
      ' The menu's check marks mirror the current visibility of the filter bar and of the tab
      ' panel.
      If TBT_Filter.Visible = True Then
        TBM_Filter.CheckState = CheckState.Checked
      Else
        TBM_Filter.CheckState = CheckState.Unchecked
      End If

      If SplitMultiDisplay.Panel1Collapsed = True Then
        TBM_Onglet.CheckState = CheckState.Unchecked
      Else
        TBM_Onglet.CheckState = CheckState.Checked
      End If

      ' The multi-security item shows the hatched image and a check only while the option is on,
      ' and the sub-option is enabled only then.
      If SecurityTSSetting.EnableMultiSecurity = True Then
        TBM_ViewEnableMultiSelection.Image = oIcon.ImageList_generic.Images.Item(CstImgHatchedBorder)
        TBM_ViewEnableMultiSelection.CheckState = CheckState.Checked
        TBM_ViewMultiSelectionTsOnly.Enabled = True
      Else
        TBM_ViewEnableMultiSelection.Image = Nothing
        TBM_ViewEnableMultiSelection.CheckState = CheckState.Unchecked
        TBM_ViewMultiSelectionTsOnly.Enabled = False
      End If

      If DTGV_TS.SelectedRows.Count > 0 Then
        TBM_TS_ManageField.Enabled = True
        ' Only the first selected row (index 0) decides the item states. Financing scale needs an
        ' OperationCustomer allocation row; export needs operation kind 1 with a positive
        ' operation type id.
        oRowView = DGV_Get_DataRowSelected(DTGV_TS, CstDBSecurityTspMTable_Index, 0)
        If oRowView IsNot Nothing AndAlso CType(oRowView.Item(CstDBSecurityTspMCRATransactStatus), TSStatus) = TSStatus.OperationCustomer AndAlso CType(oRowView.Item(CstDBSecurityTspMCRATransactKind), TSKind) = TSKind.Allocation Then
          TBM_FinancingScale.Enabled = True
        Else
          TBM_FinancingScale.Enabled = False
        End If

        TBM_TSO_Display_ExpiredTso.Enabled = True
        If oRowView IsNot Nothing AndAlso oRowView.Item(CstDBSecurityTspMCRIdOperationKind) IsNot DBNull.Value AndAlso CType(oRowView.Item(CstDBSecurityTspMCRIdOperationKind), Integer) = 1 _
          AndAlso oRowView.Item(CstDBSecurityTspMCRIdOperationType) IsNot DBNull.Value AndAlso CType(oRowView.Item(CstDBSecurityTspMCRIdOperationType), Integer) > 0 Then
          TBM_TS_ExportOperation.Enabled = True
        Else
          TBM_TS_ExportOperation.Enabled = False
        End If
      Else
        ' With no selected row, all four row-dependent items are disabled.
        TBM_TS_ManageField.Enabled = False
        TBM_TS_ExportOperation.Enabled = False
        TBM_FinancingScale.Enabled = False
        TBM_TSO_Display_ExpiredTso.Enabled = False
      End If

      ' Printing is enabled only when the grid has at least one row.
      If DTGV_TS.Rows.Count > 0 Then
        TBM_Print.Enabled = True
      Else
        TBM_Print.Enabled = False
      End If

    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CstAppName, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  Private Sub BDD_MenuClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
    ' Processes the window messages queued when the drop-down closes before the handler returns.
    Application.DoEvents()
  End Sub


#End Region


End Class
