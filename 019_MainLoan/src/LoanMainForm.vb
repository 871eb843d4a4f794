' Shows one loan, the item checked in the plugin named LoanPlugin: its stored terms, payment
' figures worked out with the VB Financial functions, a month-by-month repayment grid, and what
' remains to repay from a chosen month. Handler_F_LnM wires the events, Translate_F_LnM and
' Presentation_F_LnM set captions and looks, and LoadMain(RefreshType) fills every box and the
' grid. It then hands over to LoadMain(Loan, Integer), which adds up the per-month amounts stored
' in each grid row's Tag, so the grid must be filled before that overload runs. The month selector
' calls the same overload again through NUD_ValueChanged. The shared flag
' LoanVariable.bGlobalInProgress is raised during programmatic updates so that the selector and
' the column-layout handlers do not react to changes made by code. The remaining handlers save
' column width and order to an XML key, reset the layout, and drive printing and the search window
' through routines in PGEXTPackage.dll.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports GesFineClass
Imports PluginUIInterface

''' <summary>
''' The form does not keep the loan it shows: every load and every change of the month selector
''' fetches the checked item from LoanPlugin again. The only values kept between calls are the
''' delegate fields below and the static tooltip in Translate_F_LnM.
''' </summary>
Public Class LoanMainForm
    Public Delegate Sub Translate_F_LnMDelegateHandler(oF_LnM As LoanMainForm)
    ''' <summary>
    ''' Translate_F_LnM is a Function, but VB's relaxed delegate conversion lets it bind to this Sub
    ''' delegate; when it is called through the delegate, its Boolean result is dropped.
    ''' </summary>
    Public Translate_F_LnMDelegate As New Translate_F_LnMDelegateHandler(AddressOf Translate_F_LnM)
    Public Delegate Sub Presentation_F_LnMDelegateHandler(oF_LnM As LoanMainForm)
    ''' <summary>
    ''' Bound the same way as the translate delegate; calls made through it lose the True/False
    ''' success result of Presentation_F_LnM.
    ''' </summary>
    Public Presentation_F_LnMDelegate As New Presentation_F_LnMDelegateHandler(AddressOf Presentation_F_LnM)
    Public Delegate Sub LoadMainDelegateHandler(oRefreshType As RefreshType)
    ''' <summary>
    ''' Bound to the RefreshType overload of LoadMain, the entry point that reloads the whole screen
    ''' from the checked loan.
    ''' </summary>
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)
    '================================================================================
    ' Handler_F_LnM
    '================================================================================
    ' Object : 	Loan Form Event Handlers
    ' Remark : 	None
    ' History: 	20110221 : Add No Data Processing Mode
    '================================================================================
    Public Sub Handler_F_LnM()
        Try
            ' Handlers are attached only while the form is not yet created, so this must run
            ' before the form is shown; once Created is True the call adds nothing.
            If Not Created Then
                ' On leaving the grid, DGV_LostFocus toggles MultiSelect to reset the row
                ' selection.
                AddHandler Me.DGV_Loan.LostFocus, New System.EventHandler(AddressOf DGV_LostFocus)
                ' The next three handlers serve the single month selector: a new value recomputes
                ' the redemption boxes, a key press goes to NUD_KeyEnterToTab, and entering the
                ' control hands it to NUD_Select.
                AddHandler Me.NUD_Loan_FromMonth.ValueChanged, New System.EventHandler(AddressOf NUD_ValueChanged)
                AddHandler Me.NUD_Loan_FromMonth.KeyDown, New System.Windows.Forms.KeyEventHandler(AddressOf NUD_KeyDown)
                AddHandler Me.NUD_Loan_FromMonth.Enter, New System.EventHandler(AddressOf NUD_Enter)
                AddHandler Me.TSMI_Loan_ColumnDisplay.Click, New EventHandler(AddressOf TSMI_Loan_Column_Display)
                AddHandler Me.TSMI_Loan_ColumnReset.Click, New EventHandler(AddressOf TSMI_Loan_Column_Reset)
                ' Width and display-order changes are written back to the column settings string,
                ' unless the shared progress flag is raised.
                AddHandler Me.DGV_Loan.ColumnWidthChanged, New System.Windows.Forms.DataGridViewColumnEventHandler(AddressOf DGV_ColumnWidthChanged)
                AddHandler Me.DGV_Loan.ColumnDisplayIndexChanged, New System.Windows.Forms.DataGridViewColumnEventHandler(AddressOf DGV_ColumnDisplayIndexChanged)
                AddHandler Me.Btn_Loan_Search.Click, New EventHandler(AddressOf Run_LoanSearch)
                AddHandler Me.Btn_Loan_Calc.Click, New EventHandler(AddressOf Btn_Loan_Calc_Click)
                ' DropDownOpening rebuilds the print-profile items each time the Print menu opens,
                ' so the list is current before the user picks an entry.
                AddHandler Me.TSMI_Print.DropDownOpening, New EventHandler(AddressOf TSMI_PrintingProfiles_LoadItem)
                AddHandler Me.TSMI_PrintProfile.Click, New EventHandler(AddressOf TSMI_PrintingProfiles_Table)
                AddHandler Me.TSMI_PageSetup.Click, New EventHandler(AddressOf TSMI_PrintingProfiles_Setup)
                AddHandler Me.TSMI_PrintPreview.Click, New EventHandler(AddressOf TSMI_PrintingProfiles_Preview)
                AddHandler Me.TSMI_PrintRun.Click, New EventHandler(AddressOf TSMI_PrintingProfiles_Run)
            End If
        Catch Oex As Exception
            ' A failure while wiring is not thrown further; it is shown in a modal box with its
            ' message and stack trace.
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' Translate_F_LnM
    '================================================================================
    ' Object : 	Translate Screen
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Public Function Translate_F_LnM(oF_LnM As LoanMainForm) As Boolean
        Try
            ' Works on the form passed in rather than Me, so it can be run through
            ' Translate_F_LnMDelegate; each caption is looked up by key through oRM.GetString, so
            ' changing language means calling this again.
            With oF_LnM
                .Btn_Loan_Search.Text = oRM.GetString("Btn_Loan_Search")
                .TSMI_Loan_Column.Text = oRM.GetString("Btn_Common_ColumnMenu")
                .TSMI_Loan_ColumnDisplay.Text = oRM.GetString("TSMI_Loan_Column")
                .TSMI_Loan_ColumnReset.Text = oRM.GetString("TSMI_Loan_ColumnReset")
                .Btn_Loan_Calc.Text = oRM.GetString("Btn_Loan_Calc")
                .TSMI_Print.Text = oRM.GetString("TSMI_Print")
                .TSMI_PrintProfile.Text = oRM.GetString("TSMI_PrintProfile")
                .TSMI_PageSetup.Text = oRM.GetString("TSMI_PageSetup")
                .TSMI_PrintPreview.Text = oRM.GetString("TSMI_PrintPreview")
                .TSMI_PrintRun.Text = oRM.GetString("TSMI_PrintRun")
                .TSMI_PrintName.ToolTipText = oRM.GetString("TSMI_PrintName")
                .L_Loan_Properties.Text = oRM.GetString("L_Loan_Properties")
                .L_Loan_PV.Text = oRM.GetString("L_Loan_PV")
                .L_Loan_RateAnnual.Text = oRM.GetString("L_Loan_RateAnnual")
                .L_Loan_ChargeMonth.Text = oRM.GetString("L_Loan_ChargeMonth")
                .L_Loan_ChargeInitial.Text = oRM.GetString("L_Loan_ChargeInitial")
                .L_Loan_DateFirst.Text = oRM.GetString("L_Loan_DateFirst")
                .L_Loan_Kind.Text = oRM.GetString("L_Loan_Kind")
                .L_Loan_NPer.Text = oRM.GetString("L_Loan_NPer")
                .L_Loan_Notes.Text = oRM.GetString("L_Loan_Notes")
                .L_Loan_Data.Text = oRM.GetString("L_Loan_Data")
                .L_Loan_Pmt.Text = oRM.GetString("L_Loan_Pmt")
                .L_Loan_AmountTotal.Text = oRM.GetString("L_Loan_AmountTotal")
                .L_Loan_BorrowingCost.Text = oRM.GetString("L_Loan_BorrowingCost")
                .L_Loan_RateAnnualAverage.Text = oRM.GetString("L_Loan_RateAnnualAverage")
                ' A Static local keeps one ToolTip per form between calls, so translating again
                ' replaces the text on the same ToolTip instead of creating another one.
                Static oTTLoan_AmountTotal As New ToolTip
                ' AutoPopDelay is in milliseconds, so the tip stays up for ten seconds; it is
                ' attached to the average-rate result box.
                oTTLoan_AmountTotal.AutoPopDelay = 10000
                oTTLoan_AmountTotal.SetToolTip(.TB_Loan_RateAnnualAverage, oRM.GetString("TT_Loan_AmountTotal"))
                .L_Loan_Redemption.Text = oRM.GetString("L_Loan_Redemption")
                .L_Loan_FromMonth.Text = oRM.GetString("L_Loan_FromMonth")
                .L_Loan_RedemptionCost.Text = oRM.GetString("L_Loan_RedemptionCost")
                .DGV_Loan_Date.HeaderText = oRM.GetString("DGV_Loan_Date")
                .DGV_Loan_Month.HeaderText = oRM.GetString("DGV_Loan_Month")
                .DGV_Loan_RepaidCapital.HeaderText = oRM.GetString("DGV_Loan_RepaidCapital")
                .DGV_Loan_RepaidInterest.HeaderText = oRM.GetString("DGV_Loan_RepaidInterest")
                .DGV_Loan_AccruedCapital.HeaderText = oRM.GetString("DGV_Loan_AccruedCapital")
                .DGV_Loan_AccruedInterest.HeaderText = oRM.GetString("DGV_Loan_AccruedInterest")
                .DGV_Loan_AccruedCosts.HeaderText = oRM.GetString("DGV_Loan_AccruedCosts")
                .DGV_Loan_TotalAmount.HeaderText = oRM.GetString("DGV_Loan_TotalAmount")

                ' Update_PluginTables is called only once the window handle exists, so a
                ' translation run before the form is shown changes the captions alone.
                If .IsHandleCreated Then
                    Update_PluginTables(c.op)
                End If
            End With
            Return True
        Catch Oex As Exception
            ' An exception stops the translation at that point and returns False with no message;
            ' captions after the failing one keep their previous text.
            Return False
        End Try
    End Function
    '================================================================================
    ' Presentation_F_LnM
    '================================================================================
    ' Object : 	Presentation Screen
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Public Function Presentation_F_LnM(oF_LnM As LoanMainForm) As Boolean
        Try
            ' Like Translate_F_LnM, it works on the passed form; editable boxes share one back
            ' colour, computed result boxes another, and amounts get debit or credit text colours.
            With oF_LnM
                .Font = oFontMain
                Set_ScalePanel(oF_LnM, .Controls)
                .Btn_Loan_Search.Image = oIcon.ImageList_generic.Images.Item("I_Select")
                .Btn_Loan_Calc.Image = oIcon.ImageList_generic.Images.Item("P_Calc")
                .TSMI_Loan_Column.Image = oIcon.ImageList_generic.Images.Item("I_Column")
                .TSMI_Loan_Column.DropDownDirection = ToolStripDropDownDirection.BelowLeft
                ' Font Label Style
                .L_Loan_Properties.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                .L_Loan_Data.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                .L_Loan_Redemption.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                .Split_LoanMain.Panel1.ForeColor = ColorTextControl
                ' Color of DGV
                .DGV_Loan_Month.DefaultCellStyle.ForeColor = ColorTextControl
                .DGV_Loan_RepaidCapital.DefaultCellStyle.ForeColor = ColorTextCredit
                .DGV_Loan_AccruedCapital.DefaultCellStyle.ForeColor = ColorTextCredit
                .DGV_Loan_AccruedCosts.DefaultCellStyle.ForeColor = ColorTextDebit
                ' The grid's read-only look is applied before the alignment of the date and month
                ' columns is set.
                Presentation_DGVReadOnly(.DGV_Loan)
                .DGV_Loan_Date.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_Loan_Month.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Back
                .TB_Loan_RateAnnual.BackColor = ColorBackAlterRow
                .TB_Loan_NPer.BackColor = ColorBackAlterRow
                .TB_Loan_PV.BackColor = ColorBackAlterRow
                .TB_Loan_ChargeMonth.BackColor = ColorBackAlterRow
                .TB_Loan_ChargeInitial.BackColor = ColorBackAlterRow
                .TB_Loan_Kind.BackColor = ColorBackAlterRow
                .TB_Loan_DateFirst.BackColor = ColorBackAlterRow
                .TB_Loan_Notes.BackColor = ColorBackAlterRow
                ' Back ReadOnly
                .TB_Loan_Pmt.BackColor = ColorBackReadOnly4
                .TB_Loan_AmountTotal.BackColor = ColorBackReadOnly4
                .TB_Loan_BorrowingCost.BackColor = ColorBackReadOnly4
                .TB_Loan_RateAnnualAverage.BackColor = ColorBackReadOnly4
                .TB_Loan_RedemptionCost.BackColor = ColorBackReadOnly4
                .TB_Loan_RemainingCharges.BackColor = ColorBackReadOnly4
                .TB_Loan_RemainingInterest.BackColor = ColorBackReadOnly4
                ' Fore
                .TB_Loan_RateAnnual.ForeColor = ColorTextSelect
                .TB_Loan_ChargeMonth.ForeColor = ColorTextDebit
                .TB_Loan_ChargeInitial.ForeColor = ColorTextDebit
                .TB_Loan_BorrowingCost.ForeColor = ColorTextDebit
                .TB_Loan_RateAnnualAverage.ForeColor = ColorTextSelect
                .TB_Loan_RemainingInterest.ForeColor = ColorTextCredit
                .TB_Loan_RemainingCharges.ForeColor = ColorTextCredit
                ' Print
                .TSMI_Print.Image = oIcon.ImageList_graphmenu.Images.Item("Print")
                .TSMI_PrintProfile.Image = oIcon.ImageList_generic.Images.Item("I_Chart")
                .TSMI_PageSetup.Image = oIcon.ImageList_graphmenu.Images.Item("P_Add")
                .TSMI_PrintPreview.Image = oIcon.ImageList_graphmenu.Images.Item("P_Print")
                .TSMI_PrintRun.Image = oIcon.ImageList_graphmenu.Images.Item("Print")
                .TSMI_PrintName.ForeColor = ColorTextSelect
                .TSMI_Print.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            End With
            Return True
        Catch Oex As Exception
            ' Like the translate routine, any exception returns False without a message, leaving
            ' the styling done before the failure in place.
            Return False
        End Try
    End Function
    '================================================================================
    ' Loading Datagridview
    '================================================================================
    ' Object : 	Display the loan checked in the loan list
    ' Remark : 	None
    ' History: 	20120313 : - Add Proteach Data
    '            20130826 : - Add Calc
    '================================================================================
    Private Sub LoadMain(oRefreshType As RefreshType)
        Try
            ' Skips refreshes that arrive while the form is being disposed or before it is
            ' created, when its controls cannot be updated.
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Created Then
                Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "Set_StatusText", oRM.GetString("Msg_LoanLoading"), True)
                Dim oPlugin As Object = Get_Plugin("LoanPlugin", True)
                If oPlugin IsNot Nothing Then
                    Dim stCheckedKey As String = Nothing
                    ' The checked item is cast straight to Loan, so the plugin has to return a
                    ' Loan; a key variable holding Nothing is passed in for ReturnCheckedItem to
                    ' use.
                    Dim oLoanSelected As Loan = CType(CType(oPlugin, IPlugin).ReturnCheckedItem(stCheckedKey), Loan)
                    With oLoanSelected
                        ' Only a positive id counts as a loan to show; otherwise the Else branch
                        ' below blanks every field and the grid.
                        If .iIdLoan > 0 Then
                            Me.TB_Loan_RateAnnual.Text = FormatNumber_Transaction(.dcAnnualRate, 2, 2, True) & c.ps20
                            Me.TB_Loan_NPer.Text = .iNPer.ToString
                            Me.TB_Loan_PV.Text = FormatNumber_Transaction(.dcPV, 15, 0, True)
                            Me.TB_Loan_ChargeInitial.Text = FormatNumber_Transaction(.dcInitialCharges, 15, 0, True)
                            Me.TB_Loan_ChargeMonth.Text = FormatNumber_Transaction(.dcMonthCharges, 15, 0, True)

                            ' For a Date, Nothing means Date.MinValue, so an unset first month
                            ' shows an empty box; the same test decides later whether grid rows
                            ' get dates.
                            If .dFirstMonth <> Nothing Then
                                Me.TB_Loan_DateFirst.Text = .dFirstMonth.ToShortDateString
                            Else
                                Me.TB_Loan_DateFirst.Text = String.Empty
                            End If

                            Select Case .iKindInstalment
                                Case LnInstalmentType.Ordinary_due_Annuity
                                    Me.TB_Loan_Kind.Text = oRM.GetString("Ordinary_due_Annuity")
                                Case LnInstalmentType.Immediate_Annuity
                                    Me.TB_Loan_Kind.Text = oRM.GetString("Immediate_Annuity")
                            End Select

                            ' Notes are kept encrypted; a decryption failure shows the
                            ' ErrorDecrypt text in the notes box instead of aborting the whole
                            ' load.
                            If .stNotesCrypted <> String.Empty Then
                                ' The decryptor is built from Get_StringId(0) and Get_StringId of
                                ' the loan's holder id.
                                Dim oED As New EncryptData(Get_StringId(0), Get_StringId(.iIdHolder))

                                Try
                                    Me.TB_Loan_Notes.Text = oED.DecryptData(.stNotesCrypted)
                                Catch Ex As Exception
                                    Me.TB_Loan_Notes.Text = oRM.GetString("ErrorDecrypt")
                                End Try
                            Else
                                Me.TB_Loan_Notes.Text = String.Empty
                            End If

                            'Calc
                            If .iNPer > 0 AndAlso .dcAnnualRate > 0 AndAlso .dcPV > 0 Then
                                ' The annual percentage is turned into a monthly fraction, and PV
                                ' is negated so Pmt returns a positive instalment; kind selects
                                ' payment at period start or end. Example: PV 10000, 6 % over 12
                                ' months gives a rate of 0.005 and a Pmt of about 860.66.
                                Dim dcPmt As Decimal = CDec(Pmt(CDbl((.dcAnnualRate / 100) / 12), CDbl(.iNPer), -CDbl(.dcPV), 0, .iKindInstalment))
                                ' The monthly charge is added to the instalment, so the payment
                                ' box, total amount and borrowing cost all include charges; with a
                                ' charge of 5 the example gives 865.66.
                                dcPmt += .dcMonthCharges
                                Me.TB_Loan_Pmt.Text = FormatNumber_Transaction(dcPmt, 2, 2, True)
                                ' Cost of borrowing is everything paid minus the capital: 865.66 ×
                                ' 12 + initial charges of 100 = 10487.92, less 10000 = 487.92.
                                Dim dcCost As Decimal = (dcPmt * .iNPer + .dcInitialCharges) - .dcPV
                                Me.TB_Loan_BorrowingCost.Text = FormatNumber_Transaction(dcCost, 2, 2, True)
                                Me.TB_Loan_AmountTotal.Text = FormatNumber_Transaction(dcPmt * .iNPer + .dcInitialCharges, 2, 2, True)
                                ' Cost as a percentage of capital, divided by (NPer + 1) and
                                ' multiplied by 24: 487.92 / 10000 × 100 = 4.8792, / 13 × 24 ≈
                                ' 9.01, shown with the same suffix as the annual rate.
                                Me.TB_Loan_RateAnnualAverage.Text = FormatNumber_Transaction(((dcCost / .dcPV * 100) / (.iNPer + 1)) * 24, 2, 2, True) & c.ps20
                                ' The grid is rebuilt from scratch, so row n always matches month
                                ' n + 1 for the loop and tag reads below.
                                Me.DGV_Loan.Rows.Clear()
                                ' iPaid ends up one past the last month already dated in the past:
                                ' months 1 to 3 past gives 4. It stays 0 if there is no first
                                ' month.
                                Dim iPaid As Integer = 0
                                Dim dcAccruedCharges As Decimal = 0D
                                Dim dcAccruedPPmt As Decimal = 0D
                                Dim dcAccruedIPmt As Decimal = 0D
                                ' One row per period; row index n holds month n + 1.
                                For n As Integer = 0 To .iNPer - 1
                                    Dim dcPPmt As Decimal
                                    Dim dcIPmt As Decimal
                                    Me.DGV_Loan.Rows.Add()
                                    'Cells
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_Month.Index).Value = n + 1
                                    If .dFirstMonth <> Nothing Then
                                        Dim dCurrentMonth As Date = .dFirstMonth.AddMonths(n)
                                        Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_Date.Index).Value = dCurrentMonth.ToShortDateString
                                        ' Dates rise with n, so the last row that passes this test
                                        ' sets the final value of iPaid.
                                        If dCurrentMonth < Date.Today Then
                                            iPaid = n + 2
                                        End If
                                    End If
                                    ' PPmt's period argument is 1-based, hence n + 1; with PV
                                    ' negated, capital and interest come out positive, and for
                                    ' each month PPmt + IPmt equals the instalment before charges.
                                    dcPPmt = CDec(PPmt(CDbl((.dcAnnualRate / 100) / 12), n + 1, CDbl(.iNPer), CDbl(-.dcPV), 0, .iKindInstalment))
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_RepaidCapital.Index).Value = FormatNumber_Transaction(dcPPmt, 2, 2, True)
                                    ' The running sum of capital repaid; after the last month it
                                    ' comes to the full PV, apart from rounding.
                                    dcAccruedPPmt += dcPPmt
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_AccruedCapital.Index).Value = FormatNumber_Transaction(dcAccruedPPmt, 2, 2, True)
                                    dcIPmt = CDec(IPmt(CDbl((.dcAnnualRate / 100) / 12), n + 1, CDbl(.iNPer), CDbl(-.dcPV), 0, .iKindInstalment))
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_RepaidInterest.Index).Value = FormatNumber_Transaction(dcIPmt, 2, 2, True)
                                    dcAccruedIPmt += dcIPmt
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_AccruedInterest.Index).Value = FormatNumber_Transaction(dcAccruedIPmt, 2, 2, True)
                                    ' Charges grow by the monthly amount every row, so in month k
                                    ' the accrued charge is k × dcMonthCharges.
                                    dcAccruedCharges += .dcMonthCharges
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_AccruedCosts.Index).Value = FormatNumber_Transaction(dcAccruedCharges, 2, 2, True)
                                    ' The total column is the sum of the three running totals, so
                                    ' it is what has been paid by that month.
                                    Me.DGV_Loan.Rows(n).Cells(Me.DGV_Loan_TotalAmount.Index).Value = FormatNumber_Transaction(dcAccruedPPmt + dcAccruedIPmt + dcAccruedCharges, 2, 2, True)
                                    'Tag
                                    Dim oLoanMonth As LoanMonth
                                    ' The Tag holds the unformatted month number, capital and
                                    ' interest, because the cells hold formatted text;
                                    ' LoadMain(Loan, Integer) adds these up later.
                                    oLoanMonth.iMonth = n + 1
                                    oLoanMonth.dcPPmt = dcPPmt
                                    oLoanMonth.dcIPmt = dcIPmt
                                    Me.DGV_Loan.Rows(n).Tag = oLoanMonth
                                    ' With a stored redemption month R, rows for month R and later
                                    ' are hidden: with R = 5, month 4 (n = 3) stays visible and
                                    ' month 5 (n = 4) is hidden. The rows still exist, so their
                                    ' tags still count in the redemption sums.
                                    If n + 2 > .iRedemptionFrom AndAlso .iRedemptionFrom > 0 Then
                                        Me.DGV_Loan.Rows(n).Visible = False
                                    End If
                                Next
                                ' Clears the selection the first cell can carry after the rows are
                                ' added, so no row shows as highlighted.
                                If Me.DGV_Loan.FirstDisplayedCell IsNot Nothing Then
                                    Me.DGV_Loan.FirstDisplayedCell.Selected = False
                                End If
                                'Rachat
                                Me.L_Loan_RedemptionCost.Visible = True
                                Me.L_Loan_RemainingCharges.Visible = True
                                Me.L_Loan_RemainingInterest.Visible = True
                                Me.TB_Loan_RedemptionCost.Visible = True
                                Me.TB_Loan_RemainingCharges.Visible = True
                                Me.TB_Loan_RemainingInterest.Visible = True
                                ' With a redemption month already stored, the selector is pinned
                                ' to that single month. The flag is raised around these
                                ' assignments so NUD_ValueChanged does not recompute; the
                                ' explicit call below fills the redemption boxes.
                                If .iRedemptionFrom > 0 Then
                                    LoanVariable.bGlobalInProgress = True
                                    Me.NUD_Loan_FromMonth.Maximum = CDec(.iRedemptionFrom)
                                    Me.NUD_Loan_FromMonth.Minimum = CDec(.iRedemptionFrom)
                                    Me.NUD_Loan_FromMonth.Value = CDec(.iRedemptionFrom)
                                    LoanVariable.bGlobalInProgress = False
                                    LoadMain(oLoanSelected, .iRedemptionFrom)
                                    ' Besides the one-value range, ReadOnly stops typing into the
                                    ' selector, and the labels switch to the captions used for a
                                    ' stored redemption.
                                    Me.NUD_Loan_FromMonth.ReadOnly = True
                                    Me.L_Loan_RemainingCharges.Text = oRM.GetString("L_Loan_RedemptionCost2")
                                    Me.L_Loan_RemainingInterest.Text = oRM.GetString("L_Loan_RemainingCharges2")
                                Else
                                    ' With no stored redemption, the user may pick any month from
                                    ' 0 to NPer, where 0 blanks the redemption boxes.
                                    Me.NUD_Loan_FromMonth.Maximum = CDec(.iNPer)
                                    Me.NUD_Loan_FromMonth.Minimum = 0D
                                    Me.NUD_Loan_FromMonth.ReadOnly = False
                                    Me.L_Loan_RemainingCharges.Text = oRM.GetString("L_Loan_RedemptionCost1")
                                    Me.L_Loan_RemainingInterest.Text = oRM.GetString("L_Loan_RemainingCharges1")
                                    ' If some month is still to come (iPaid ≤ NPer), the selector
                                    ' starts on it. When every month is past, iPaid is NPer + 1,
                                    ' and the selector goes to 0, which leaves the boxes empty.
                                    If iPaid <= .iNPer Then
                                        LoanVariable.bGlobalInProgress = True
                                        Me.NUD_Loan_FromMonth.Value = CDec(iPaid)
                                        LoanVariable.bGlobalInProgress = False
                                        LoadMain(oLoanSelected, iPaid)
                                    Else
                                        LoanVariable.bGlobalInProgress = True
                                        Me.NUD_Loan_FromMonth.Value = 0D
                                        LoanVariable.bGlobalInProgress = False
                                        LoadMain(oLoanSelected, 0)
                                    End If
                                End If
                            Else
                                ' Reached when the number of periods, the rate or the capital is
                                ' zero or negative: no schedule can be computed, so results, grid
                                ' and redemption controls are cleared.
                                Me.TB_Loan_Pmt.Text = String.Empty
                                Me.TB_Loan_AmountTotal.Text = String.Empty
                                Me.TB_Loan_BorrowingCost.Text = String.Empty
                                Me.TB_Loan_RateAnnualAverage.Text = String.Empty
                                ' These assignments are not wrapped in the progress flag; any
                                ' ValueChanged they raise reaches NUD_ValueChanged with 0, which
                                ' only blanks the redemption boxes.
                                Me.NUD_Loan_FromMonth.Maximum = 0D
                                Me.NUD_Loan_FromMonth.Minimum = 0D
                                Me.NUD_Loan_FromMonth.Value = 0D
                                Me.TB_Loan_RedemptionCost.Visible = False
                                Me.TB_Loan_RemainingCharges.Visible = False
                                Me.TB_Loan_RemainingInterest.Visible = False
                                Me.L_Loan_RedemptionCost.Visible = False
                                Me.L_Loan_RemainingCharges.Visible = False
                                Me.L_Loan_RemainingInterest.Visible = False
                                Me.TB_Loan_RedemptionCost.Text = String.Empty
                                Me.TB_Loan_RemainingCharges.Text = String.Empty
                                Me.TB_Loan_RemainingInterest.Text = String.Empty
                                Me.DGV_Loan.Rows.Clear()
                            End If
                        Else
                            ' No loan is checked (id not positive): every input and result box,
                            ' the selector range and the grid are reset to empty.
                            Me.TB_Loan_RateAnnual.Text = String.Empty
                            Me.TB_Loan_NPer.Text = String.Empty
                            Me.TB_Loan_PV.Text = String.Empty
                            Me.TB_Loan_ChargeInitial.Text = String.Empty
                            Me.TB_Loan_ChargeMonth.Text = String.Empty
                            Me.TB_Loan_DateFirst.Text = String.Empty
                            Me.TB_Loan_Kind.Text = String.Empty
                            Me.TB_Loan_Notes.Text = String.Empty
                            Me.TB_Loan_Pmt.Text = String.Empty
                            Me.TB_Loan_AmountTotal.Text = String.Empty
                            Me.TB_Loan_BorrowingCost.Text = String.Empty
                            Me.TB_Loan_RateAnnualAverage.Text = String.Empty
                            Me.NUD_Loan_FromMonth.Maximum = 0D
                            Me.NUD_Loan_FromMonth.Minimum = 0D
                            Me.NUD_Loan_FromMonth.Value = 0D
                            Me.TB_Loan_RedemptionCost.Visible = False
                            Me.TB_Loan_RemainingCharges.Visible = False
                            Me.TB_Loan_RemainingInterest.Visible = False
                            Me.L_Loan_RedemptionCost.Visible = False
                            Me.L_Loan_RemainingCharges.Visible = False
                            Me.L_Loan_RemainingInterest.Visible = False
                            Me.TB_Loan_RedemptionCost.Text = String.Empty
                            Me.TB_Loan_RemainingCharges.Text = String.Empty
                            Me.TB_Loan_RemainingInterest.Text = String.Empty
                            Me.DGV_Loan.Rows.Clear()
                        End If
                    End With
                    ' The plugin tables and status bar are refreshed after either branch, so they
                    ' are updated for a loan and for none alike.
                    Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "Update_PluginTables", c.op, String.Empty, String.Empty)
                    Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "Update_PluginStatusBar", True)
                End If
            End If
        Catch Oex As Exception
            ' Lowers the shared flag in case the failure happened between raising and lowering it;
            ' otherwise the selector and column handlers would stay silent.
            LoanVariable.bGlobalInProgress = False
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' Loading Datagridview From
    '================================================================================
    ' Object :	Redemption amounts from a given month
    ' Remark :  At beginning/Search/Calculation/Changed Month From
    ' History: 	20110721 : - Param bLoanLoad
    '            20110826 : - Pmt + Charge
    '================================================================================
    Private Sub LoadMain(oLoan As Loan, iFrom As Integer)
        ' Sums what is still due from month iFrom on, using the Tag stored on each grid row, so it
        ' shows something only after LoadMain(RefreshType) has built the grid for the same loan.
        Try
            ' Month 0 or no loan blanks the three boxes, which is how the selector value 0 means
            ' no redemption month.
            If oLoan.iIdLoan > 0 AndAlso iFrom > 0 Then
                Dim dcRepaidTotalCapital As Decimal = 0D
                Dim dcRepaidTotalInterest As Decimal = 0D
                ' Runs over every row, hidden ones included, so the sums do not depend on which
                ' rows are visible.
                For i As Integer = 0 To Me.DGV_Loan.RowCount - 1
                    Dim oLoanMonth As LoanMonth = CType(Me.DGV_Loan.Rows.Item(i).Tag, LoanMonth)
                    ' The test is inclusive, so the month picked is counted as not yet paid: with
                    ' iFrom 4 of 12, months 4 to 12 are summed.
                    If oLoanMonth.iMonth >= iFrom Then
                        dcRepaidTotalCapital += oLoanMonth.dcPPmt
                        dcRepaidTotalInterest += oLoanMonth.dcIPmt
                    End If
                Next
                'Compute
                Me.TB_Loan_RedemptionCost.Text = FormatNumber_Transaction(dcRepaidTotalCapital, 2, 2, True)
                Me.TB_Loan_RemainingInterest.Text = FormatNumber_Transaction(dcRepaidTotalInterest, 2, 2, True)
                ' Charges are counted for the same months: (12 − 4 + 1) × 5 = 45 for a monthly
                ' charge of 5.
                Me.TB_Loan_RemainingCharges.Text = FormatNumber_Transaction((oLoan.iNPer - iFrom + 1) * oLoan.dcMonthCharges, 2, 2, True)
            Else
                Me.TB_Loan_RedemptionCost.Text = String.Empty
                Me.TB_Loan_RemainingCharges.Text = String.Empty
                Me.TB_Loan_RemainingInterest.Text = String.Empty
            End If
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' DGV_LostFocus
    '================================================================================
    ' Object : 	Trigger Possibles Selected Rows  
    ' Remark :  None
    ' History: 	None
    '================================================================================
    Private Sub DGV_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Switching MultiSelect off and back on clears the grid's selection when it loses focus
        ' and leaves multi-row selection enabled afterwards.
        Me.DGV_Loan.MultiSelect = False
        Me.DGV_Loan.MultiSelect = True
    End Sub
    '================================================================================
    ' NUD_ValueChanged
    '================================================================================
    ' Object : 	Calculate Datas
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Private Sub NUD_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Programmatic changes made by LoadMain(RefreshType) raise the flag around the value
        ' change, so only user changes get here; the loan is fetched again because the form does
        ' not keep it.
        If Not LoanVariable.bGlobalInProgress Then
            Dim oPlugin As Object = Get_Plugin("LoanPlugin", True)
            If oPlugin IsNot Nothing Then
                Dim stCheckedKey As String = Nothing
                Dim oLoanSelected As Loan = CType(CType(oPlugin, IPlugin).ReturnCheckedItem(stCheckedKey), Loan)
                ' NumericUpDown values are whole months here, and CInt turns the Decimal value
                ' into the month passed to the redemption sum.
                LoadMain(oLoanSelected, CInt(Me.NUD_Loan_FromMonth.Value))
            End If
        End If
    End Sub
    '================================================================================
    ' NUD_KeyDown
    '================================================================================
    ' Object : 	None
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Private Sub NUD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Hands the key event to NUD_KeyEnterToTab.
        Call NUD_KeyEnterToTab(e)
    End Sub
    '================================================================================
    ' NUD_Enter
    '================================================================================
    ' Object : 	None
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Private Sub NUD_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Passes the selector to NUD_Select with FormType.Calc when it gets focus.
        NUD_Select(Me.NUD_Loan_FromMonth, FormType.Calc)
    End Sub
    '================================================================================
    ' Menu Column : Display
    '================================================================================
    ' Object :	Columns/Datagridview Menu
    ' Remark :	20131213 - Display++
    ' History: 	20120522 - Init w/ Xml Key Stream First
    '           20120810 - Call DGV With Control Text + Handle Form + Refref Column Stream
    '           20130925 - Replace All w/ vars
    '================================================================================
    Private Sub TSMI_Loan_Column_Display(sender As Object, e As System.EventArgs)
        Try
            ' The column dialog gets a SortedList of ListColumns entries; this screen has one
            ' grid, so there is one entry under key 0.
            Dim sl_Column As New SortedList
            Dim oListColumn As ListColumns
            oListColumn.stPluginName = c.op
            oListColumn.stBoardName = oRM.GetString("DGV_Loan_Month")
            ' An array with a single element, the loan grid's column collection.
            oListColumn.oColumns = {Me.DGV_Loan.Columns}
            oListColumn.stKeyRegistry = c.ck0
            ' The current width and order settings are read from the XML key, so the dialog opens
            ' with the saved layout.
            oListColumn.stColumnSetting = GetXml_KeyString(XmlDocReference, c.ck0, c.op)
            'selection of first column
            oListColumn.iColumnBeginIndexAlwaysInvisible = -1
            ' The key 0 here matches the last argument passed to LaunchDgvColumn below; the form
            ' handle is passed as the dialog's owner.
            sl_Column.Add(0, oListColumn)
            'Appel de DGV
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "LaunchDgvColumn", Me.Handle, sl_Column, 0)
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' Menu Column : Reset
    '================================================================================
    ' Object :	 Columns/Datagridview Menu
    ' Remark :	 None
    ' History: 	20120522 - Init w/ Xml Key Stream First
    '================================================================================
    Private Sub TSMI_Loan_Column_Reset(sender As Object, e As System.EventArgs)
        Try
            ' The default layout is stored under the key first and then applied to the grid, so
            ' the saved settings and the screen agree after a reset.
            SetXml_KeyValue(c.ck0, ColumnDefault.Loan, c.op)
            ' The shared progress flag is passed along with the defaults to the routine that
            ' applies them.
            DGV_Apply_DisplayColumn(Me.DGV_Loan.Columns, ColumnDefault.Loan, LoanVariable.bGlobalInProgress)
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' Memorize DGV_ColumnWidthChanged
    '================================================================================
    ' Object : 	Datagridview - Columns changed
    ' Remark : 	None
    ' History: 	20120513 - Init w/ Ref Xml
    '            20120810 - Call DGV With Const + Handle Form
    '================================================================================
    Private Sub DGV_ColumnWidthChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Skipped while the shared flag is raised, so width changes made during programmatic
        ' updates are not written back; otherwise it is a read-modify-write of the whole settings
        ' string.
        If Not LoanVariable.bGlobalInProgress Then
            Dim stColumnSetting As String = GetXml_KeyString(XmlDocReference, c.ck0, c.op)
            ' The width is recorded for the column's Index, its fixed position in the collection,
            ' not its display position.
            DGV_Set_DisplayColumnWidth(stColumnSetting, e.Column.Index, e.Column.Width)
            SetXml_KeyValue(c.ck0, stColumnSetting, c.op)
        End If
    End Sub
    '================================================================================
    ' Memorize DGV_ColumnDisplayIndexChanged
    '================================================================================
    ' Object : 	Datagridview - Columns changed
    ' Remark : 	None
    ' History: 	20120513 - Init w/ Ref Xml
    '            20120810 - Call DGV With Const + Handle Form
    '            20130318 - ByRef bLoanload
    '================================================================================
    Private Sub DGV_ColumnDisplayIndexChanged(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Same skip rule as for widths; here the whole column collection is passed, so the order
        ' stored in the settings string is rebuilt from the grid as it stands.
        If Not LoanVariable.bGlobalInProgress Then
            Dim stColumnSetting As String = GetXml_KeyString(XmlDocReference, c.ck0, c.op)
            DGV_Set_DisplayColumnIndex(Me.DGV_Loan.Columns, stColumnSetting)
            SetXml_KeyValue(c.ck0, stColumnSetting, c.op)
        End If
    End Sub
    '================================================================================
    ' TSMI_PrintingProfiles_LoadItem
    '================================================================================
    ' Object : 	Provided our 'TSMI_PrintName'
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Private Sub TSMI_PrintingProfiles_LoadItem(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The name of the selected bookmark is copied into the print-name box unless the box
            ' already begins with it; an empty bookmark name leaves the box as it is.
            If stNameOfSelectedBookmark <> String.Empty Then
                If Not Me.TSMI_PrintName.Text.StartsWith(stNameOfSelectedBookmark) Then
                    Me.TSMI_PrintName.Text = stNameOfSelectedBookmark
                End If
            End If
            ' The board name comes from a static function in the printing form of the package, and
            ' profile items are loaded under that name.
            Dim stBoardName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.PrintingForm", "GetBoardName", Nothing).ToString
            PrintingProfiles_LoadItem(Me.TSMI_Print, stBoardName)
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' TSMI_PrintingProfiles_Table
    '================================================================================
    ' Object : 	Provided our 'TSMI_PrintName'
    ' Remark : 	None
    ' History: 	20120216 : Init Plugin w/ Own Name + PrintPreview
    '           20121219 - Columnpageheight by default
    '            20131229 - Add DataGridColumnstate
    '================================================================================
    Private Sub TSMI_PrintingProfiles_Table(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The profile dialog gets the form handle, the board name, a display name derived from
            ' it, the grid columns and the profile currently checked in the Print menu.
            Dim stBoardName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.PrintingForm", "GetBoardName", Nothing).ToString
            Dim printName As String = Get_PluginNameDisplay(stBoardName)
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "LaunchPfProperties", Me.Handle, stBoardName, printName, Me.DGV_Loan.Columns, PrintingProfiles_GetItemChecked(Me.TSMI_Print))
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' TSMI_PrintingProfiles_Setup
    '================================================================================
    ' Object : 	PageSetup
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Private Sub TSMI_PrintingProfiles_Setup(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Opens the page setup of the shared print helper; nothing from this form is passed.
            oPrintGrid.PageSetup()
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' TSMI_PrintingProfiles_Preview
    '================================================================================
    ' Object : 	PrintPreview
    ' Remark :  None
    ' History: 	None
    '================================================================================
    Private Sub TSMI_PrintingProfiles_Preview(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim stBoardName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.PrintingForm", "GetBoardName", Nothing).ToString
            ' The title defaults to the display name of the board.
            Dim stTitleName As String = Get_PluginNameDisplay(stBoardName)

            ' Any non-empty print name overrides the default title after trimming; text made only
            ' of spaces therefore becomes an empty title.
            If Me.TSMI_PrintName.Text <> String.Empty Then
                stTitleName = Me.TSMI_PrintName.Text.Trim
            End If

            ' Only the loan grid is previewed, with the profile checked in the Print menu.
            oPrintGrid.PrintPreview(stTitleName, {Me.DGV_Loan}, DGVType.NormalOne, PrintingProfiles_GetItemChecked(Me.TSMI_Print), Nothing, Nothing)
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' TSMI_PrintingProfiles_Run
    '================================================================================
    ' Object : 	PrintRun
    ' Remark : 	None
    ' History: 	None
    '================================================================================
    Private Sub TSMI_PrintingProfiles_Run(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim stBoardName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.PrintingForm", "GetBoardName", Nothing).ToString
            ' Title rules are the same as for the preview: display name of the board, replaced by
            ' the trimmed print name when that box is not empty.
            Dim stTitleName As String = Get_PluginNameDisplay(stBoardName)

            If Me.TSMI_PrintName.Text <> String.Empty Then
                stTitleName = Me.TSMI_PrintName.Text.Trim
            End If
            ' Prints the loan grid directly with the checked profile, with no preview step.
            oPrintGrid.PrintRun(stTitleName, {Me.DGV_Loan}, DGVType.NormalOne, PrintingProfiles_GetItemChecked(Me.TSMI_Print), Nothing, Nothing)
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' Run_LoanSearch
    '================================================================================
    ' Object : 	Open the loan search window or bring it forward
    ' Remark : 	None
    ' History: 	20120515 - Add Globalvar + Menu
    '================================================================================
    Private Sub Run_LoanSearch(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Asks the package for the handle of an open search window registered under the name
            ' F_LnS.
            Dim oHandle As Object = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "LaunchLoanSearch", "F_LnS")
            ' A Nothing result converts to IntPtr.Zero as well, so an empty answer also leads to
            ' creating a new search window owned by this form.
            If CType(oHandle, IntPtr) = IntPtr.Zero Then
                Dim oF_LnS As New LoanForm
                oF_LnS.oHandleParent = Me.Handle
                oF_LnS.Open()
                Return
            End If
            ' A search window already exists: the package returns its form from the handle, and
            ' Select brings it forward instead of opening a second one.
            Dim oForm As Object = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "PGEXTPackage.dll"), "PGEXTPackage.InstallationsGlobal2", "LaunchLoanSearch2", CType(oHandle, IntPtr))
            If oForm IsNot Nothing Then
                CType(oForm, Form).Select()
            End If
        Catch Oex As Exception
            oMsg.ShowDialog(Oex.Message & Environment.NewLine & Oex.StackTrace, c.op, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '================================================================================
    ' Btn_Loan_Calc_Click
    '================================================================================
    ' Object : 	Execute a calculator
    ' Remark : 	None
    '================================================================================
    Private Sub Btn_Loan_Calc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs Run_Calc; the loan's figures are not passed to it.
        Run_Calc()
    End Sub
End Class
