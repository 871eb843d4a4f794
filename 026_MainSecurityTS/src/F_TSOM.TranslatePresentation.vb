' Localizes and styles the security-transaction search form. Translate_F_TSOM fills labels, menu
' items, column headers and the synthesis grid with resource strings from oRM, and refills the
' search combos and date pickers. Presentation_F_TSOM applies fonts, colors, icons and alignments.
' Presentation depends on Translate having run first, because its synthesis-grid loops index rows
' that only Translate adds. Both take the form as a parameter and report success as a Boolean:
' True when every step ran, False as soon as any step throws.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TSOM
    Inherits Form

#Region " F_TSOM - Translate "

    ''' <summary>
    ''' Sets every user-visible caption on the form and reloads the search combos and date pickers.
    ''' Steps run top to bottom inside one Try. If any GetString, Get_ helper or row access throws,
    ''' the remaining captions are left unchanged and the function returns False. Controls already
    ''' updated keep their new text.
    ''' </summary>
    Public Function Translate_F_TSOM(ByVal oF_TSOM As F_TSOM) As Boolean

        Try

            With oF_TSOM

                ' Search Panel

                .LinkLabelHelp.Text = oRM.GetString("HLP_017")
                ' Each caption is looked up by key in the resource manager oRM, so the text
                ' follows the current culture of that resource set.
                .LabelSearchTitle.Text = oRM.GetString("TT_Common_Search")
                .LabelTransactionDate.Text = oRM.GetString("LB_TSO_TransactionDate")
                .LabelOrder.Text = oRM.GetString("LB_TN_Order")
                .LabelInterface.Text = oRM.GetString("LB_INT_Interface")

                ' Both limits are integers read from the reference XML document under the "MS"
                ' section. DateMaxLimit feeds the lower-bound combo and the From picker, and
                ' DateToday feeds the upper-bound combo and the To picker.
                Dim DateMaxLimit As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "CASH_MAX_LIMIT_IMPUTATION", "MS")
                Dim DateToday As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "CASH_LIMIT_TODAY", "MS")

                ' Each combo helper receives the shared bGlobalInProgress flag. Helpers that take
                ' a current selection get the control's SelectedIndex or SelectedValue, read
                ' before the helper runs.
                Get_DateMinCombo(.ComboBoxDateMin, "CASH_LIMIT_FROM", DateMaxLimit, bGlobalInProgress)
                Get_DateMaxCombo(.ComboBoxDateMax, "CASH_LIMIT_TO", DateToday, bGlobalInProgress)
                ' Configures the From and To pickers together from the same two XML limits used
                ' for the combos just above, so the pickers and combos start from matching bounds.
                Get_DateMaxDTP(.DateTimePickerFrom, DateMaxLimit, .DateTimePickerTo, DateToday, bGlobalInProgress, False)

                .LabelCanceled.Text = oRM.GetString("LB_TSO_Canceled")
                Get_YesNoCombo(.ComboBoxCanceled, True, .ComboBoxCanceled.SelectedIndex, bGlobalInProgress)

                .LabelTransactionStatus.Text = oRM.GetString("LB_TSO_TransactionStatus")
                ' Status uses the "CASH_LIMIT_ALL" key, while Kind and Payment below use
                ' "CASH_LIMIT_EMPTY". The combos are therefore set up with different keys even
                ' though they are built the same way.
                Get_SecurityTransactionStatusComboSearch(.ComboBoxTransactionStatus, "CASH_LIMIT_ALL", .ComboBoxTransactionStatus.SelectedValue, bGlobalInProgress)

                .LabelKind.Text = oRM.GetString("LB_TiersOrgan_Kind")
                Get_SecurityTransactionKindComboSearch(.ComboBoxKind, "CASH_LIMIT_EMPTY", .ComboBoxKind.SelectedValue, bGlobalInProgress)

                .LabelPayment.Text = oRM.GetString("LB_TSO_Payment")
                Get_SecurityTransactionPaymentComboSearch(.ComboBoxPayment, "CASH_LIMIT_EMPTY", .ComboBoxPayment.SelectedValue, bGlobalInProgress)

                Get_TSOValueType(.ComboBoxValueType, .ComboBoxValueType.SelectedIndex, bGlobalInProgress)

                ' A new ToolTip component is created on every call. AutoPopDelay is in
                ' milliseconds, so 10000 keeps the tip visible for 10 seconds. Both value boxes
                ' show the same text.
                Dim oTip As New ToolTip

                With oTip

                    .AutoPopDelay = 10000

                    .SetToolTip(oF_TSOM.NumericUpDownValueFrom, oRM.GetString("TT_TSO_Value"))
                    .SetToolTip(oF_TSOM.NumericUpDownValueTo, oRM.GetString("TT_TSO_Value"))

                End With

                ' The operator combos are filled first, and Set_OperatorNUDDisplay then receives
                ' those same combos and the upper value box. The order means the display step sees
                ' the freshly filled operator selections.
                Get_OperatorCombo(.ComboBoxOperatorFrom, .ComboBoxOperatorTo, .ComboBoxOperatorFrom.SelectedIndex, .ComboBoxOperatorTo.SelectedIndex, bGlobalInProgress)
                Set_OperatorNUDDisplay(.ComboBoxOperatorFrom, .ComboBoxOperatorTo, .NumericUpDownValueTo)

                ' Selection Panel

                .LabelAccountBanking.Text = oRM.GetString("LB_AccountBanking_Label")
                ' The page-level and Global menus reuse the same keys for hide, show and
                ' save-columns (POS_005, POS_010, POS_017), so the paired menus always show
                ' identical wording.
                .ToolStripMenuItemHide.Text = oRM.GetString("POS_005")
                .ToolStripMenuItemShow.Text = oRM.GetString("POS_010")
                .ToolStripMenuItemSaveColumns.Text = oRM.GetString("POS_017")
                .ToolStripMenuItemSave.Text = oRM.GetString("TT_Common_Save2")
                .ToolStripDropDownButtonSort.ToolTipText = oRM.GetString("LB_Sorting")
                .LabelFastData.Text = oRM.GetString("LB_TSO_FastData")
                .ToolStripMenuItemStatus.Text = oRM.GetString("LB_TSO_TransactionStatus")
                .ToolStripMenuItemKind.Text = oRM.GetString("LB_TiersOrgan_Kind")
                .ToolStripMenuItemPayment.Text = oRM.GetString("LB_TSO_Payment")
                .ToolStripDropDownButtonCalculation.Text = oRM.GetString("LB_Calculation")
                .ToolStripMenuItemAdjustGain.Text = oRM.GetString("LB_TSO_Adjust_Gain")
                .ToolStripMenuItemAdjustLoss.Text = oRM.GetString("LB_TSO_Adjust_Loss")
                .ToolStripDropDownButtonExport.Text = oRM.GetString("LB_ExportCSV")
                .ToolStripMenuItemPrintAll.Text = oRM.GetString("LB_TSO_Print_All")
                .ToolStripMenuItemPrintSelected.Text = oRM.GetString("LB_TSO_Print_Selected")
                .ToolStripMenuItemGainsGenerate.Text = oRM.GetString("LB_TSCGains_Generate")
                .ToolStripMenuItemGainsView.Text = oRM.GetString("LB_TSCGains_View")
                .ToolStripLabelGainsView.ToolTipText = oRM.GetString("TT_TSCGains_View")
                .ToolStripMenuItemGlobalSave.Text = oRM.GetString("TT_Common_Save2")
                .ToolStripMenuItemGlobalAdjustLoss.Text = oRM.GetString("LB_TSO_Adjust_Loss")
                .ToolStripMenuItemGlobalKind.Text = oRM.GetString("LB_TiersOrgan_Kind")
                .ToolStripMenuItemGlobalStatus.Text = oRM.GetString("LB_TSO_TransactionStatus")
                .ToolStripMenuItemComments.Text = oRM.GetString("LB_TN_TransactionComments")
                .ToolStripMenuItemStop.Text = oRM.GetString("LB_TSO_Stop")
                .ToolStripMenuItemStart.Text = oRM.GetString("LB_TSO_Start")
                .ToolStripMenuItemGlobalHide.Text = oRM.GetString("POS_005")
                .ToolStripMenuItemGlobalShow.Text = oRM.GetString("POS_010")
                .ToolStripMenuItemGlobalSaveColumns.Text = oRM.GetString("POS_017")
                .ToolStripMenuItemEdit.Text = oRM.GetString("TT_TN_Edit")
                .ToolStripMenuItemDay.Text = oRM.GetString("LB_Common_Day")
                .ToolStripMenuItemEditKind.Text = oRM.GetString("LB_TiersOrgan_Kind")
                .ToolStripMenuItemEditPayment.Text = oRM.GetString("LB_TSO_Payment")
                .ToolStripMenuItemEditStatus.Text = oRM.GetString("TT_Transaction_Status")
                .ToolStripMenuItemProductValueUpdated.Text = oRM.GetString("LB_TSPRO_ProductValue_Updated")
                .ToolStripMenuItemShare.Text = oRM.GetString("LB_TSPRO_Share")
                ' Nav04Info and Nav04All both use the "TT_TSO_NAV04" key, so those two items share
                ' one caption.
                .ToolStripMenuItemNav03.Text = oRM.GetString("LB_TSO_NAV03")
                .ToolStripMenuItemNav04Info.Text = oRM.GetString("TT_TSO_NAV04")
                .ToolStripMenuItemNav04.Text = oRM.GetString("LB_TSO_NAV04")
                .ToolStripMenuItemNav04All.Text = oRM.GetString("TT_TSO_NAV04")
                .ToolStripMenuItemIndice.Text = oRM.GetString("LB_TSO_Indice")
                .ToolStripMenuItemIndiceId.Text = oRM.GetString("LB_INT_INDICE_ID")
                .ToolStripMenuItemIndiceIdInfo.Text = oRM.GetString("TT_INT_INDICE_ID")

                ' Synthesis Panel

                .ColumnPeriod.HeaderText = String.Empty
                .ColumnPeriod.ToolTipText = oRM.GetString("TT_Common_Period")
                .ColumnShare.HeaderText = String.Empty
                .ColumnShare.ToolTipText = oRM.GetString("LB_TSPRO_Share")
                .ColumnCount.HeaderText = String.Empty
                .ColumnCount.ToolTipText = oRM.GetString("TT_Common_Count")
                .ColumnTransactionDate.HeaderText = oRM.GetString("LB_TN_TransactionDate")
                .ColumnTotalValuation.HeaderText = oRM.GetString("LB_QLR_TotalValuation")
                .ColumnSecurityCode.HeaderText = oRM.GetString("LB_SecurityCode")
                .ColumnPayment.HeaderText = oRM.GetString("LB_TSO_Payment")
                .ColumnTransactionStatus.HeaderText = oRM.GetString("LB_TSO_TransactionStatus")
                .ColumnKind.HeaderText = oRM.GetString("LB_TiersOrgan_Kind")
                .ColumnQuantity.HeaderText = oRM.GetString("LB_TN_TransactionQuantity")
                .ColumnQuantity.ToolTipText = oRM.GetString("LB_TN_Decimal")
                .ColumnProductValue.HeaderText = oRM.GetString("LB_TN_ProductValue")
                .ColumnProductValue.ToolTipText = oRM.GetString("TT_TN_ProductValue")
                .ColumnTaxes.HeaderText = oRM.GetString("LB_TSO_Taxes")
                .ColumnGrossAmount.HeaderText = oRM.GetString("LB_QLR_GrossAmount")
                .ColumnCurrency.HeaderText = oRM.GetString("LB_Common_Currency")
                .ColumnCash.HeaderText = oRM.GetString("LB_QLRPRO_Cash")
                .ColumnCounterValue.HeaderText = oRM.GetString("LB_TN_CountericalValue")
                .ColumnRateTo1Euro.HeaderText = oRM.GetString("LB_QLR_RateTo1Euro")
                .ColumnTransactionId.HeaderText = oRM.GetString("LB_TN_TransactionId")

                ' The template height is set before rows are added, so rows created below start at
                ' 20 pixels; Presentation_F_TSOM later overrides each row's height from XML.
                .DataGridViewSynthesis.RowTemplate.Height = 20
                ' Rows are added only when the grid is empty, so calling this again does not
                ' append more rows. The code below addresses rows 0 to 3, so the grid must hold
                ' either zero rows or at least four. With one to three rows, Rows(3) throws and
                ' the function returns False.
                If .DataGridViewSynthesis.Rows.Count = 0 Then
                    .DataGridViewSynthesis.Rows.Add(4)
                End If

                With .DataGridViewSynthesis

                    ' Row 0 carries three captions across its first three cells, acting as a
                    ' header line. Rows 1 to 3 receive a label in cell 0 only.
                    .Rows(0).Cells(0).Value = oRM.GetString("LB_TSO_Total")
                    ' Two resource strings are joined with SpaceEx(1) between them to form one
                    ' caption.
                    .Rows(0).Cells(1).Value = oRM.GetString("HLP_027") & SpaceEx(1) & oRM.GetString("LB_Common_Currency")
                    .Rows(0).Cells(1).ToolTipText = oRM.GetString("TT_Common_DeviseTo")
                    .Rows(0).Cells(2).Value = oRM.GetString("LB_TN_CountericalValue")

                    .Rows(1).Cells(0).Value = oRM.GetString("LB_TSO_Global")

                    .Rows(2).Cells(0).Value = oRM.GetString("LB_TSO_Gains")

                    .Rows(3).Cells(0).Value = oRM.GetString("LB_QLR_Liquidative")

                End With

                ' These three synthesis headers reuse the captions written into row 0 (Total,
                ' Currency, counter-value), so header and first row read the same.
                ColumnSynthesisLabel.HeaderText = oRM.GetString("LB_TSO_Total")
                ColumnSynthesisAmount.HeaderText = oRM.GetString("LB_Common_Currency")
                ColumnSynthesisRate.HeaderText = oRM.GetString("LB_TN_CountericalValue")

            End With

            ' Return
            Return True

        Catch ex As Exception

            ' Return
            Return False

        End Try

    End Function


#End Region

#Region " F_TSOM - Presentation "

    ''' <summary>
    ''' Applies fonts, colors, icons and alignment to the form. It only restyles controls and sets
    ''' no text. It returns True on completion, or False on the first exception, with any styles set
    ''' before that point left in place.
    ''' </summary>
    Public Function Presentation_F_TSOM(ByVal oF_TSOM As F_TSOM) As Boolean

        Try

            With oF_TSOM

                .Font = oFontMain
                ' The form is cast to Form and its control collection passed to Set_ScalePanel.
                ' This call sits immediately after the font assignment, so it runs with oFontMain
                ' already applied.
                Set_ScalePanel(CType(oF_TSOM, Form), .Controls, Nothing)

                ' Search Panel

                .ToolStripMenuItemHide.Image = oIcon.ImageList_generic.Images("ImageP_Hide")
                .ToolStripMenuItemShow.Image = oIcon.ImageList_generic.Images("ImageP_Show")
                .ToolStripMenuItemSaveColumns.Image = oIcon.ImageList_generic.Images("ImageP_Save")
                .ToolStripMenuItemSave.Image = oIcon.ImageList_generic.Images("ImageP_Save")
                .ToolStripMenuItemKind.Image = oIcon.ImageList_generic.Images("ImageP_Kind")
                .ToolStripMenuItemStatus.Image = oIcon.ImageList_generic.Images("ImageP_StatusTS")
                .ToolStripMenuItemPayment.Image = oIcon.ImageList_generic.Images("ImageP_TypePayment")
                .ToolStripDropDownButtonSort.Image = oIcon.ImageList_generic.Images("ImageP_Sort")
                .ToolStripDropDownButtonExport.Image = oIcon.ImageList_graphmenu.Images("ExportSheet")
                .ToolStripMenuItemPrintAll.Image = oIcon.ImageList_generic.Images("ImageP_PrintAll")
                .ToolStripMenuItemPrintSelected.Image = oIcon.ImageList_graphmenu.Images("ExportPDF")
                .ToolStripMenuItemGainsGenerate.Image = oIcon.ImageList_graphmenu.Images("FUND_GENERATE")
                .ToolStripMenuItemGainsView.Image = oIcon.ImageList_graphmenu.Images("ExportSheet")
                .ToolStripLabelGainsView.ForeColor = GesFineColor.ColorTextSelect
                ' BelowLeft makes the export drop-down open leftward from the button; the
                ' Calculation button below is given the same direction.
                .ToolStripDropDownButtonExport.DropDownDirection = ToolStripDropDownDirection.BelowLeft

                ' Selection Panel

                .SplitContainerMain.Panel1.BackColor = GesFineColor.ColorBackDark
                .LabelSearchTitle.ForeColor = GesFineColor.ColorTextTitle
                ' The help link and fast-data label get new Font objects built from oFontMain's
                ' name and size. Their styles come from Set_FontStyleAddOnly called with Underline
                ' for the link and Bold for the label.
                .LinkLabelHelp.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                .LabelFastData.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .LabelFastData.ForeColor = GesFineColor.ColorTextTitle
                .LabelFastData.BackColor = GesFineColor.ColorBackFlash
                .SplitContainerSearch.Panel1.ForeColor = GesFineColor.ColorTextControl
                .ComboBoxValueType.ForeColor = GesFineColor.ColorTextControl

                ' Synthesis Panel

                Presentation_DGVReadOnly(.DataGridViewTransactions)
                .ColumnCurrency.DefaultCellStyle.ForeColor = GesFineColor.ColorTextValue
                .ColumnCash.DefaultCellStyle.ForeColor = GesFineColor.ColorTextSelect
                ' Header alignment is set separately from cell alignment. Text-like headers (date,
                ' status, id) are centered and numeric headers right-aligned. The date column's
                ' cells receive no alignment here, only its header.
                .ColumnTransactionDate.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnTransactionStatus.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnTransactionId.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnQuantity.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnProductValue.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnTaxes.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnGrossAmount.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnCurrency.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnCash.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnCounterValue.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnRateTo1Euro.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Cell alignment mirrors the header choices: status and id centered, and every
                ' amount, rate and quantity column right-aligned so digits line up.
                .ColumnTransactionStatus.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnTransactionId.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ColumnQuantity.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnProductValue.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnTaxes.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnGrossAmount.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnCurrency.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnCash.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnCounterValue.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .ColumnRateTo1Euro.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' Global Panel

                .ToolStripMenuItemGlobalSave.Image = oIcon.ImageList_generic.Images("ImageP_Save")
                .ToolStripMenuItemGlobalKind.Image = oIcon.ImageList_generic.Images("ImageP_Kind")
                .ToolStripMenuItemGlobalStatus.Image = oIcon.ImageList_generic.Images("ImageP_StatusTS")
                .ToolStripMenuItemStop.Image = oIcon.ImageList_generic.Images("ButtonBackComplete")
                .ToolStripMenuItemStart.Image = oIcon.ImageList_generic.Images("ButtonGoComplete")
                .ToolStripMenuItemGlobalHide.Image = oIcon.ImageList_generic.Images("ImageP_Hide")
                .ToolStripMenuItemGlobalShow.Image = oIcon.ImageList_generic.Images("ImageP_Show")
                .ToolStripMenuItemGlobalSaveColumns.Image = oIcon.ImageList_generic.Images("ImageP_Save")
                .ToolStripMenuItemNav03.Image = oIcon.ImageList_generic.Images("ImageP_Indice")
                .ToolStripMenuItemNav04.Image = oIcon.ImageList_generic.Images("ImageP_Supply")
                .ToolStripMenuItemNav04All.Image = oIcon.ImageList_generic.Images("ImageP_All")
                .ToolStripDropDownButtonCalculation.Image = oIcon.ImageList_generic.Images("ImageP_Calcul")
                .ToolStripDropDownButtonCalculation.DropDownDirection = ToolStripDropDownDirection.BelowLeft

                ' Operation Panel

                Presentation_DGVSynthesis(.DataGridViewSynthesis)

                ' All cells of row 0 get the system control background, making the caption row
                ' from Translate_F_TSOM look like a header band.
                For Each oDataGridViewCell As DataGridViewCell In .DataGridViewSynthesis.Rows(0).Cells

                    oDataGridViewCell.Style.BackColor = SystemColors.Control

                Next

                ' Rows(0) and the per-row loop assume the four synthesis rows already exist. On an
                ' empty grid, Rows(0) throws and the function returns False, so Translate_F_TSOM
                ' must run first.
                For Each oDataGridViewRow As DataGridViewRow In .DataGridViewSynthesis.Rows

                    ' Each row's height comes from the "TAB_DGV_Row_Height" key, read with an
                    ' empty section argument rather than "MS". This replaces the height of 20 the
                    ' rows got from the template in Translate_F_TSOM.
                    oDataGridViewRow.Height = GetXml_KeyInteger(XmlDocReference, "TAB_DGV_Row_Height", [String].Empty)
                    ' Cell 0 of every row, which holds the row label, gets the control background,
                    ' giving a shaded label column down the left.
                    oDataGridViewRow.Cells(0).Style.BackColor = SystemColors.Control

                    ' Only rows 1 to 3, the value rows, have cell 1's text color set to
                    ' ColorTextZero; row 0 keeps its caption styling.
                    If oDataGridViewRow.Index > 0 Then

                        oDataGridViewRow.Cells(1).Style.ForeColor = GesFineColor.ColorTextZero
                        oDataGridViewRow.Cells(1).Style.ForeColor = GesFineColor.ColorTextZero
                        oDataGridViewRow.Cells(1).Style.ForeColor = GesFineColor.ColorTextZero

                    End If

                Next

                ' The first caption cell gets its own underlined font built from oFontMain, set
                ' after the loops so no later step overwrites it.
                .DataGridViewSynthesis.Rows(0).Cells(0).Style.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                ' Scroll bars are turned off on the synthesis grid.
                .DataGridViewSynthesis.ScrollBars = ScrollBars.None

            End With

            ' Return
            Return True

        Catch ex As Exception

            ' Return
            Return False

        End Try

    End Function

#End Region

End Class
