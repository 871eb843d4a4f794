' Sets the captions, headers and tooltips of an F_ABM form from text that oRM.GetString returns
' for fixed keys, so the form can be labelled again in the current language. Translate_F_ABM works
' on the instance passed in rather than on Me. It also refills several filter combos through
' shared helpers, passing each combo's current selection and bGlobalInProgress along. A ToolTip
' kept in oTTParamTranslate carries the hover texts and is replaced on each call. The Boolean
' result is True only when every step ran; the first exception stops the work and yields False.
Imports System.Data.OleDb
Imports System.Data.SQLite
Imports GesFineClass.FileAndDirectory
Imports GesFineClass.DateAndTime
Imports GesFineClass.Maths
Imports GesFineBdd.BddMod
Imports GesFineMsg.MsgBox
Imports GesFineIcon.ClassImageList

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the ToolTip built by the last translation, so the next call can dispose it before
    ''' making a new one.
    ''' </summary>
    Private oTTParamTranslate As ToolTip

#Region "   Translate_F_ABM"
    ''' <summary>
    ''' Returns True after the last caption is set and False as soon as any step throws, with no
    ''' message. Controls after the failing step keep their previous text, so a False result can
    ''' leave the form partly translated.
    ''' </summary>
    Public Function Translate_F_ABM(ByVal oF_ABM As F_ABM) As Boolean

        ' Local handle to the new ToolTip. The same object is also stored in the form's field, so
        ' both names refer to one instance.
        Dim oTTParam As ToolTip
        ' Year limits are read from the reference XML once and reused by both the combo and the
        ' calendar helpers below.
        Dim iYearMinByRefTdbDateFromTPPayed As Integer
        Dim iYearMaxByRefTdbDateToday As Integer

        ' One Try covers the whole method, so a missing control, a bad cast or too few grid rows
        ' all end in the same False return.
        Try
            ' Tab page captions come first, so a failure later on still leaves the tabs
            ' translated.
            oF_ABM.TabPageGeneralParam.Text = oRM.GetString("F_ABM_TabPageGeneralParam")
            oF_ABM.TabPageList.Text = oRM.GetString("F_ABM_TabPageList")
            oF_ABM.tabpagefilter.Text = oRM.GetString("F_ABM_TabPageFilter")
            oF_ABM.TabPage1.Text = oRM.GetString("F_ABM_TabPageView")
            oF_ABM.TabPage4.Text = oRM.GetString("F_ABM_TabPageSelection")
            oF_ABM.TabPageEdit.Text = oRM.GetString("F_ABM_TabPageEdit")
            ' The date reference combo is filled from an integer read under the Cst_TabDate
            ' section of XmlDocReference, with bGlobalInProgress passed on to the helper.
            Get_DateReferenceCombo(oF_ABM.ComboBoxDateReference, GetXml_KeyInteger(XmlDocReference, CAYearMinByRefTdbDateFromTPPayed, Cst_TabDate), bGlobalInProgress)
            iYearMinByRefTdbDateFromTPPayed = GetXml_KeyInteger(XmlDocReference, CAYearMaxByRefTdbDateToday, Cst_TabDate)
            iYearMaxByRefTdbDateToday = GetXml_KeyInteger(XmlDocReference, CAYearMinPlusByRefTdbDateMinMax, Cst_TabDate)
            ' The minimum-date combo gets CAYYYY1900 and the maximum-date combo gets CAYYYY2099 as
            ' fixed bounds, together with the year values read just above.
            Get_DateMinCombo(oF_ABM.ComboMinDate, CAYYYY1900, iYearMinByRefTdbDateFromTPPayed, bGlobalInProgress)
            Get_DateMaxCombo(oF_ABM.ComboMaxDate, CAYYYY2099, iYearMaxByRefTdbDateToday, bGlobalInProgress)
            ' The calendar, the minimum-date picker and both year values go to one helper call, so
            ' these controls are set together after the combos.
            Get_DateMaxDTP(oF_ABM.MonthCalendarMaxDate, iYearMinByRefTdbDateFromTPPayed, oF_ABM.DateTimePickerMinDate, iYearMaxByRefTdbDateToday, bGlobalInProgress, False)
            oF_ABM.LabelPeriodicExclusion.Text = oRM.GetString("F_ABM_LabelMandatoryPeriodicExclusion")
            ' The yes/no and status combos receive their current SelectedIndex or SelectedValue,
            ' so each helper knows what was selected before it rebuilds the list.
            Get_YesNoCombo(oF_ABM.ComboBoxMandatoryPeriodicExclusion, True, oF_ABM.ComboBoxMandatoryPeriodicExclusion.SelectedIndex, bGlobalInProgress)
            oF_ABM.LabelTransactionStatus.Text = oRM.GetString("F_ABM_LabelTransactionStatus")
            Get_TransactionStatusCombo(oF_ABM.ComboBoxTsStatus, CAAccountBook, True, oF_ABM.ComboBoxTsStatus.SelectedValue, bGlobalInProgress)
            oF_ABM.LabelTransactionKind.Text = oRM.GetString("F_ABM_LabelTransactionKind")
            Get_TransactionKindComboSearch(oF_ABM.ComboBoxFilterTCType, CASearch, oF_ABM.ComboBoxFilterTCType.SelectedValue, bGlobalInProgress)
            oF_ABM.LabelCategory.Text = oRM.GetString("F_ABM_LabelCategory")
            ' Disposing the earlier ToolTip before creating another stops repeated calls from
            ' leaving old tooltip components attached to the same controls with outdated text.
            If oF_ABM.oTTParamTranslate IsNot Nothing Then
                oF_ABM.oTTParamTranslate.Dispose()
            End If
            oTTParam = New ToolTip
            oF_ABM.oTTParamTranslate = oTTParam
            ' AutoPopDelay is in milliseconds, so a tooltip stays up for 10 seconds, which gives
            ' room to read the longer help texts.
            oTTParam.AutoPopDelay = 10000
            ' The label and its numeric box get the same help text, so hovering over either one
            ' explains the selection criterion.
            oTTParam.SetToolTip(oF_ABM.LabelOperatorSelectionCriteria01, oRM.GetString("F_ABM_LabeloperatorSelectionCriteriaInfo"))
            oTTParam.SetToolTip(oF_ABM.NumericUpDownSelectionCriteria01, oRM.GetString("F_ABM_LabeloperatorSelectionCriteriaInfo"))
            ' Both operator combos are refilled in a single call. Set_OperatorNUDDisplay then
            ' updates the numeric box from them, so it has to run after the combos are filled.
            Get_OperatorCombo(oF_ABM.ComboBoxFilterCategoryOperator01, oF_ABM.ComboBoxFilterCategoryOperator02, oF_ABM.ComboBoxFilterCategoryOperator01.SelectedIndex, oF_ABM.ComboBoxFilterCategoryOperator02.SelectedIndex, bGlobalInProgress)
            Set_OperatorNUDDisplay(oF_ABM.ComboBoxFilterCategoryOperator01, oF_ABM.ComboBoxFilterCategoryOperator02, oF_ABM.NumericUpDownSelectionCriteria01)
            oF_ABM.LabelAmount.Text = oRM.GetString("F_ABM_LabelAmount")
            oF_ABM.LabelSort.Text = oRM.GetString("F_ABM_LabelSort")
            ' SelectedValue is cast to GesFineBdd.BddMod.TCCBCheck before the call. A value that
            ' cannot be converted throws here and ends the method with False.
            Get_CBCheckBookCombo(oF_ABM.ComboBoxFilterCBCheckBook, CABankCB, CType(oF_ABM.ComboBoxFilterCBCheckBook.SelectedValue, GesFineBdd.BddMod.TCCBCheck), bGlobalInProgress)
            oF_ABM.LabelCBCheckBook.Text = oRM.GetString("F_ABM_LabelCBCheckBook")
            ' The list and filter tab pages share one help text through the same ToolTip instance.
            oTTParam.SetToolTip(oF_ABM.TabPageList, oRM.GetString("F_ABM_LabelFilterCBCheckInfo"))
            oTTParam.SetToolTip(oF_ABM.tabpagefilter, oRM.GetString("F_ABM_LabelFilterCBCheckInfo"))
            ' ToolStrip buttons are not Controls, so their hover text is set through ToolTipText
            ' rather than through the ToolTip component.
            oF_ABM.ButtonParamAccountFilterRAZView.ToolTipText = oRM.GetString("F_ABM_ButtonParamAccountFilterRAZView_Tooltip")
            oF_ABM.LabelFilterSelectionCriteria.Text = oRM.GetString("F_ABM_LabelFilterSelectionCriteria")
            oF_ABM.LabelFilterTransactionResolution.Text = oRM.GetString("F_ABM_LabelFilterTResolution")
            oF_ABM.LabelFilterDate.Text = oRM.GetString("F_ABM_LabelFilterDate")
            oF_ABM.LabelFilterDateDeleteFromViewStart.Text = oRM.GetString("F_ABM_LabelFilterDeleteFromViewStart")
            oF_ABM.LabelFilterDateDeleteFromViewEnd.Text = oRM.GetString("F_ABM_LabelFilterDeleteFromViewEnd")
            oF_ABM.LabelFilterDatePaied.Text = oRM.GetString("F_ABM_LabelFilterDatePaied")
            oF_ABM.LabelFilterAmount.Text = oRM.GetString("F_ABM_LabelFilterAmount")
            ' Several edit-tab labels reuse the filter-tab keys, so the edit and filter pages show
            ' identical wording for the same field.
            oF_ABM.LabelEditDate.Text = oRM.GetString("F_ABM_LabelFilterDate")
            oF_ABM.LabelSort4.Text = oRM.GetString("F_ABM_LabelFilterOrderBy")
            oF_ABM.LabelEditDatePaied.Text = oRM.GetString("F_ABM_LabelFilterDatePaied")
            oF_ABM.LabelEditDateDeleteFromViewEnd.Text = oRM.GetString("F_ABM_LabelFilterDeleteFromViewEnd")
            oF_ABM.LabelSort3.Text = oRM.GetString("F_ABM_LabelFilterSortWay")
            oF_ABM.LabelFilterTransactionStatus.Text = oRM.GetString("F_ABM_LabelFilterTransactionStatus")
            oF_ABM.LabelFilterTransactionKind.Text = oRM.GetString("F_ABM_LabelFilterTransactionKind")
            oF_ABM.LabelEditTransactionResolution.Text = oRM.GetString("F_ABM_LabelFilterTResolution")
            oF_ABM.LabelFilterPeriodicity.Text = oRM.GetString("F_ABM_LabelFilterPeriodicity")
            oF_ABM.LabelFilterCategory.Text = oRM.GetString("F_ABM_LabelFilterCategory")
            oF_ABM.LabelFilterCBCheckBook.Text = oRM.GetString("F_ABM_LabelFilterCBCheckBook")
            oF_ABM.LabelFilterCBCmt.Text = oRM.GetString("F_ABM_LabelFilterCBCmt")
            oF_ABM.LabelFilterCBCheck.Text = oRM.GetString("F_ABM_LabelFilterCBCheck")
            oF_ABM.LabelEditDateDeleteFromViewStart.Text = oRM.GetString("F_ABM_LabelFilterDeleteFromViewStart")
            ' The nineteen edit field labels follow one numbered key pattern, so a new field only
            ' needs a matching key and line.
            oF_ABM.LabelEditField01.Text = oRM.GetString("F_ABM_LabelEditField01")
            oF_ABM.LabelEditField02.Text = oRM.GetString("F_ABM_LabelEditField02")
            oF_ABM.LabelEditField03.Text = oRM.GetString("F_ABM_LabelEditField03")
            oF_ABM.LabelEditField04.Text = oRM.GetString("F_ABM_LabelEditField04")
            oF_ABM.LabelEditField05.Text = oRM.GetString("F_ABM_LabelEditField05")
            oF_ABM.LabelEditField06.Text = oRM.GetString("F_ABM_LabelEditField06")
            oF_ABM.LabelEditField07.Text = oRM.GetString("F_ABM_LabelEditField07")
            oF_ABM.LabelEditField08.Text = oRM.GetString("F_ABM_LabelEditField08")
            oF_ABM.LabelEditField09.Text = oRM.GetString("F_ABM_LabelEditField09")
            oF_ABM.LabelEditField10.Text = oRM.GetString("F_ABM_LabelEditField10")
            oF_ABM.LabelEditField11.Text = oRM.GetString("F_ABM_LabelEditField11")
            oF_ABM.LabelEditField12.Text = oRM.GetString("F_ABM_LabelEditField12")
            oF_ABM.LabelEditField13.Text = oRM.GetString("F_ABM_LabelEditField13")
            oF_ABM.LabelEditField14.Text = oRM.GetString("F_ABM_LabelEditField14")
            oF_ABM.LabelEditField15.Text = oRM.GetString("F_ABM_LabelEditField15")
            oF_ABM.LabelEditField16.Text = oRM.GetString("F_ABM_LabelEditField16")
            oF_ABM.LabelEditField17.Text = oRM.GetString("F_ABM_LabelEditField17")
            oF_ABM.LabelEditField18.Text = oRM.GetString("F_ABM_LabelEditField18")
            oF_ABM.LabelEditField19.Text = oRM.GetString("F_ABM_LabelEditField19")

            ' Narrow flag and code columns get an empty header and a tooltip, so they stay compact
            ' but still explain themselves when hovered.
            oF_ABM.ColumnSelectFilterFlag.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterFlag.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterFlag_HeaderTextTooltip")
            oF_ABM.ColumnSelectFilterTransactionStatusCode.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterTransactionStatusCode.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterTransactionStatusCode_HeaderTextTooltip")
            oF_ABM.ColumnSelectFilterDefaultShortCut.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterDefaultShortCut.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterDefaultShortCut_HeaderTextTooltip")
            oF_ABM.ColumnSelectFilterByDefaultOnAccountBook.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterByDefaultOnAccountBook.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterByDefaultOnAccountBook_HeaderTextTooltip")
            oF_ABM.ColumnSelectFilterNumericOrder.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterNumericOrder.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterNumericOrder_HeaderTextTooltip")
            oF_ABM.ColumnSelectFilterNbDays.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterNbDays.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterNbDays_HeaderTextTooltip")
            ' ColumnSelectFilterWayOfReference has its header cleared but receives no tooltip text
            ' here.
            oF_ABM.ColumnSelectFilterWayOfReference.HeaderText = String.Empty
            oF_ABM.ColumnSelectFilterName.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterName_HeaderText")
            oF_ABM.ColumnSelectFilterTransactionStatusLib.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterTransationStatusLib_HeaderText")
            oF_ABM.ColumnSelectFilterTransactionKindLib.HeaderText = oRM.GetString("F_ABM_LabelTransactionKind")
            oF_ABM.ColumnSelectFilterLib.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterLib_HeaderText")
            oF_ABM.ColumnSelectFilterBlackListLib.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterBlackListLib_HeaderText")
            oF_ABM.ColumnSelectFilterIESLib.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterIESLib_HeaderText")
            oF_ABM.ColumnSelectFilterCategory.HeaderText = oRM.GetString("F_ABM_LabelCategory")
            oF_ABM.ColumnSelectFilterCmt.HeaderText = oRM.GetString("F_ABM_ColumnSelectCmt_HeaderText")

            ' The selection grid's columns receive the same tooltip and header keys, in the same
            ' order, as the filter grid's columns above.
            oF_ABM.ColumnSelectFlag.HeaderText = String.Empty
            oF_ABM.ColumnSelectFlag.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterFlag_HeaderTextTooltip")
            oF_ABM.ColumnSelectShortCut.HeaderText = String.Empty
            oF_ABM.ColumnSelectShortCut.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterTransactionStatusCode_HeaderTextTooltip")
            oF_ABM.ColumnSelectIES.HeaderText = String.Empty
            oF_ABM.ColumnSelectIES.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterDefaultShortCut_HeaderTextTooltip")
            oF_ABM.ColumnSelectTCType.HeaderText = String.Empty
            oF_ABM.ColumnSelectTCType.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterByDefaultOnAccountBook_HeaderTextTooltip")
            oF_ABM.ColumnSelectRank.HeaderText = String.Empty
            oF_ABM.ColumnSelectRank.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterNumericOrder_HeaderTextTooltip")
            oF_ABM.ColumnSelectNbDays.HeaderText = String.Empty
            oF_ABM.ColumnSelectNbDays.ToolTipText = oRM.GetString("F_ABM_ColumnSelectFilterNbDays_HeaderTextTooltip")
            oF_ABM.ColumnSelectName.HeaderText = String.Empty
            oF_ABM.ColumnSelectStatus.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterName_HeaderText")
            oF_ABM.ColumnSelectAction.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterTransationStatusLib_HeaderText")
            oF_ABM.ColumnSelectValue.HeaderText = oRM.GetString("F_ABM_LabelTransactionKind")
            oF_ABM.ColumnSelectTransactionStatusCode.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterLib_HeaderText")
            oF_ABM.ColumnSelectCategory.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterBlackListLib_HeaderText")
            oF_ABM.ColumnSelectNumericOrder.HeaderText = oRM.GetString("F_ABM_ColumnSelectFilterIESLib_HeaderText")
            oF_ABM.ColumnSelectCategoryLabel.HeaderText = oRM.GetString("F_ABM_LabelCategory")
            oF_ABM.ColumnSelectCmt.HeaderText = oRM.GetString("F_ABM_ColumnSelectCmt_HeaderText")

            ' The row height is set on the template before any rows are added, so only rows
            ' created after this line take the 20-pixel height.
            oF_ABM.GridInfoList.RowTemplate.Height = 20
            ' Rows are added only on the first call, when the grid is empty; later calls overwrite
            ' the texts in the existing rows. If the grid already holds between one and three
            ' rows, Rows(3) throws and the method returns False.
            If oF_ABM.GridInfoList.Rows.Count = 0 Then
                oF_ABM.GridInfoList.Rows.Add(4)
            End If
            ' Row 0 needs at least six cells. Rows 1 to 3 fill only cell 0, so their other cells
            ' keep whatever they held before.
            With oF_ABM.GridInfoList
                .Rows(0).Cells(0).Value = oRM.GetString("F_ABM_LabelMandatoryNbRecords")
                .Rows(0).Cells(1).Value = oRM.GetString("F_ABM_LabelFilterAmount")
                .Rows(0).Cells(2).Value = oRM.GetString("F_ABM_LabelFilterDate")
                .Rows(0).Cells(3).Value = oRM.GetString("F_ABM_LabelMndCmt")
                .Rows(0).Cells(4).Value = oRM.GetString("F_ABM_ColumnSelectCmt_HeaderText")
                .Rows(0).Cells(5).Value = oRM.GetString("F_ABM_LabelCategory")
                .Rows(1).Cells(0).Value = oRM.GetString("F_ABM_LabelMandatoryInvalidRecords")
                .Rows(2).Cells(0).Value = oRM.GetString("F_ABM_LabelMandatoryInvalidCat")
                .Rows(3).Cells(0).Value = oRM.GetString("F_ABM_LabelMndCmt")

            End With

            ' The search-info grid headers reuse the keys of row 0 of GridInfoList, so both grids
            ' label their columns the same way.
            oF_ABM.ColumnGridInfoSearch.HeaderText = oRM.GetString("F_ABM_LabelMandatoryNbRecords")
            oF_ABM.ColumnGridInfoSearchAmount.HeaderText = oRM.GetString("F_ABM_LabelFilterAmount")
            oF_ABM.ColumnGridInfoSearchDate.HeaderText = oRM.GetString("F_ABM_LabelFilterDate")
            oF_ABM.ColumnGridInfoSearchCmt.HeaderText = oRM.GetString("F_ABM_LabelMndCmt")
            oF_ABM.ColumnGridInfoSearchTCType.HeaderText = oRM.GetString("F_ABM_ColumnSelectCmt_HeaderText")
            oF_ABM.ColumnGridInfoSearchCategory.HeaderText = oRM.GetString("F_ABM_LabelCategory")
            ' The two group boxes take their captions from keys named for replace and action
            ' fields.
            oF_ABM.GBFilterModif.Text = oRM.GetString("F_ABM_GroupbBoxReplaceField")
            oF_ABM.GBFilterSelected.Text = oRM.GetString("F_ABM_GroupbBoxActionField")
            oF_ABM.LblDeleteFromView2.Text = oRM.GetString("F_ABM_LabelDeleteFromView2")
            oF_ABM.LblDeleteFromView3.Text = oRM.GetString("F_ABM_LabelDeleteFromView3")
            oF_ABM.LblDblClickOnLnEdit.Text = oRM.GetString("F_ABM_LabelDblClickEditMode")
            oF_ABM.LblTipNav.Text = oRM.GetString("F_ABM_LabelTipNav")
            oF_ABM.LblList.Text = oRM.GetString("F_ABM_LabelList")
            oF_ABM.LblInfo.Text = oRM.GetString("F_ABM_LabelInfo")
            ' ToolStripButtonInfo gets its hover text through ToolTipText, the same way as the
            ' filter reset button above.
            oF_ABM.ToolStripButtonInfo.ToolTipText = oRM.GetString("F_ABM_ToolStripButtonInfo_Tooltip")

            ' Reached only when every assignment and helper call above has completed without an
            ' exception.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
#End Region

End Class
