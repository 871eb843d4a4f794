Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

''' <summary>
''' Form to add and modify a loan
''' </summary>
Public Class LoanForm
#Region "Declarations - Variables"
	''' <summary>
	''' name of the loan before opened the form
	''' </summary>
	Private stOldNameLoan As String
	''' <summary>
	''' Form width
	''' </summary>
	Private iWidth As Integer
	''' <summary>
	''' Form height
	''' </summary>
	Private iHeight As Integer
	''' <summary>
	''' Link to the form with the list of loans
	''' </summary>
	Private oF_LnM As LoanSelectForm
	''' <summary>
	''' Handle on the parent window
	''' </summary>
	Public oHandleParent As IntPtr
	''' <summary>
	''' if the form is to add a loan or modify a loan
	''' </summary>
	Public eFormType As BddMod.FormType
#End Region

	'Opens this form by showing a dialog
	''' <summary>
	''' Add a loan when click the button of the form with the list of loans
	''' </summary>
	''' <param name="oF_LnMSelected">form that contains the list of loans</param>
	''' <remarks>is use to be shown by the MainForm</remarks>
	Public Sub Add(ByVal oF_LnMSelected As LoanSelectForm)
		Try
			oF_LnM = oF_LnMSelected

			'activate the plugin
			Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, STR_SelectLoan), STR_SelectLoan, "PluginActivationForm", _
									New Object() {oRM.GetString("STR_ActivatePlugin46"), True})

			Add_Handlers()
			Set_Text_LabelsSelectLoan(Me)
			Set_Properties_ControlsSelectLoan(Me)
			Get_LoanKindInstalmentCombo(KindCombo, STR_LnKindIns, BddMod.LnInstalmentType.ConstantInstalment, LoanVariable.bGlobalInProgress)

			'set the value
			LoanNameBox.Select()

			'resize and show the form
			Me.Size = New Size(iWidth, iHeight)
			' TopMost is set only to bring the dialog to the front. Me_FormShown clears it once
			' the form is visible.
			Me.TopMost = True
			Me.ShowDialog()
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

	''' <summary>
	''' Update a loan when click the button of the form with the list of loans
	''' </summary>
	''' <param name="oF_LnMSelected">form that contains the list of loans</param>
	''' <remarks>is use to be shown by the MainForm</remarks>
	Public Sub Modify(ByVal oF_LnMSelected As LoanSelectForm)

		Try
			oF_LnM = oF_LnMSelected

			' With no loan selected in the list, Modify does nothing and no dialog is shown.
			If oF_LnM.TV_Loan.SelectedNode IsNot Nothing Then
				'activate plugin
				Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, STR_SelectLoan), STR_SelectLoan, "PluginActivationForm", _
				New Object() {oRM.GetString("STR_ActivatePlugin46"), True})

				Add_Handlers()
				Set_Text_LabelsSelectLoan(Me)
				Set_Properties_ControlsSelectLoan(Me)

				'Set the values
				Dim Loan As Loan = oF_LnM.TV_Loan.SelectedNode.Tag
				' Name and notes are encrypted with a key built from the loan's holder id.
				' Decrypting with any other holder id fails, so this must use Loan.iIdHolder.
				Dim oEncryptLoan As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(Loan.iIdHolder, Integer.MaxValue))
				Try
					LoanNameBox.Text = oEncryptLoan.DecryptData(Loan.stNameCrypted)
				Catch ex As Exception
					LoanNameBox.Text = oRM.GetString("STR_ProblemEncryption")
				End Try
				' These assignments run after Add_Handlers, so the ValueChanged formatters and the
				' redemption maximum update fire while loading.
				AnnualRateInput.Value = Loan.dcAnnualRate
				NUD_PV.Value = Loan.dcPV
				PeriodCountInput.Value = Loan.iNPer
				NUD_ChargeInitial.Value = Loan.dcInitialCharges
				MonthlyChargeInput.Value = Loan.dcMonthCharges

				'the first month is set to empty any day would do.
				If Loan.dFirstMonth = Date.MinValue Then
					FirstDatePicker.Checked = False
				Else
					FirstDatePicker.Checked = True
					FirstDatePicker.Value = Loan.dFirstMonth
				End If
				Get_LoanKindInstalmentCombo(KindCombo, STR_LnKindIns, Loan.iKindInstalment, LoanVariable.bGlobalInProgress)
				' The period count must be set before this line. It raises
				' RedemptionFromInput.Maximum, and a stored redemption above the old maximum would
				' otherwise throw.
				RedemptionFromInput.Value = Loan.iRedemptionFrom
				If Loan.stNotesCrypted <> String.Empty Then
					Try
						NotesBox.Text = oEncryptLoan.DecryptData(Loan.stNotesCrypted)
					Catch ex As Exception
						NotesBox.Text = oRM.GetString("STR_ProblemEncryption")
					End Try
				End If
				'set the value
				CancelButton.Select()

				'resize and show the form
				Me.Size = New Size(iWidth, iHeight)
				Me.TopMost = True
				Me.ShowDialog()
			End If

		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

#Region "Declarations - Add EventHandler"
''' <summary>
''' Load the events
''' </summary>
''' <remarks>need a try...catch...end try, if the event are dupplicate it will close the db</remarks>
	Private Sub Add_Handlers()
		Try
			'If eventhandler is added more than once, closing DB will crash
			If Not Me.Created Then
				AddHandler Me.Load, AddressOf Me.Me_Load
				AddHandler Me.Shown, AddressOf Me.Me_FormShown
				AddHandler Me.FormClosing, AddressOf Me.Me_Closing
				AddHandler Me.FormClosed, AddressOf Me.Me_Closed

					AddHandler LoanNameBox.Validated, AddressOf Me.Loan_Validated
					AddHandler Me.ConfirmButton.Click, AddressOf Me.Button_Click_OK
					AddHandler Me.CancelButton.Click, AddressOf Me.Button_Click_Cancel
					AddHandler LoanNameBox.KeyPress, AddressOf Me.KeyPress_CarriageReturn
					AddHandler KindCombo.KeyDown, AddressOf Me.KeyDown_Enter

					AddHandler FirstDatePicker.KeyPress, AddressOf Me.KeyPress_DateFirst
					AddHandler PeriodCountInput.ValueChanged, AddressOf Me.ValueChanged_NPer
					AddHandler PeriodCountInput.KeyDown, AddressOf Me.KeyDown_Number
					AddHandler PeriodCountInput.Enter, AddressOf Me.gotFocus_NPer

					AddHandler AnnualRateInput.ValueChanged, AddressOf Me.ValueChanged_RateAnnual
					AddHandler AnnualRateInput.KeyPress, AddressOf Me.KeyPress_RateAnnual
					AddHandler AnnualRateInput.KeyDown, AddressOf Me.KeyDown_RateAnnual
					AddHandler AnnualRateInput.Enter, AddressOf Me.gotFocus_RateAnnual

					AddHandler NUD_PV.ValueChanged, AddressOf Me.ValueChanged_PV
					AddHandler NUD_PV.KeyPress, AddressOf Me.KeyPress_PV
					AddHandler NUD_PV.KeyDown, AddressOf Me.KeyDown_PV
					AddHandler NUD_PV.Enter, AddressOf Me.gotFocus_PV

					AddHandler NUD_ChargeInitial.ValueChanged, AddressOf Me.ValueChanged_ChargeInitial
					AddHandler NUD_ChargeInitial.KeyPress, AddressOf Me.KeyPress_ChargeInitial
					AddHandler NUD_ChargeInitial.KeyDown, AddressOf Me.KeyDown_ChargeInitial
					AddHandler NUD_ChargeInitial.Enter, AddressOf Me.gotFocus_ChargeInitial

					AddHandler MonthlyChargeInput.ValueChanged, AddressOf Me.ValueChanged_ChargeMonth
					AddHandler MonthlyChargeInput.KeyPress, AddressOf Me.KeyPress_ChargeMonth
					AddHandler MonthlyChargeInput.KeyDown, AddressOf Me.KeyDown_ChargeMonth
					AddHandler MonthlyChargeInput.Enter, AddressOf Me.gotFocus_ChargeMonth

					AddHandler RedemptionFromInput.KeyDown, AddressOf Me.KeyDown_RedemptionFrom
					AddHandler RedemptionFromInput.Enter, AddressOf Me.gotFocus_Number

			End If
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub
#End Region

#Region "Subs - Load"
	''' <summary>
	''' Set the text of the controls depending o n the language 
	''' </summary>
	Private Function Set_Text_LabelsSelectLoan(ByVal oF_Ln As LoanForm) As Boolean
		Try
			' eFormType must be set by the caller before Add or Modify. It decides the title, the
			' duplicate-name reset and whether OK updates or inserts.
			Select Case oF_Ln.eFormType
				Case BddMod.FormType.Add
					oF_Ln.Text = oRM.GetString("STR_F_LnAdd")
				Case BddMod.FormType.Modify
					oF_Ln.Text = oRM.GetString("STR_F_LnModify")
			End Select
			oF_Ln.LoanNameLabel.Text = oRM.GetString("STR_TB_Loan")
			oF_Ln.AnnualRateLabel.Text = oRM.GetString("STR_NUD_RateAnnual")
			oF_Ln.PeriodCountLabel.Text = oRM.GetString("STR_NUD_NPer")
			oF_Ln.L_PV.Text = oRM.GetString("STR_NUD_PV")
			oF_Ln.MonthlyChargeLabel.Text = oRM.GetString("STR_NUD_ChargeMonth")
			oF_Ln.InitialChargeLabel.Text = oRM.GetString("STR_NUD_ChargeInitial")
			oF_Ln.FirstDateLabel.Text = oRM.GetString("STR_DTP_DateFirst")
			oF_Ln.KindLabel.Text = oRM.GetString("STR_CB_Kind")
			oF_Ln.RedemptionFromLabel.Text = oRM.GetString("STR_NUD_Redemptionfrom")
			oF_Ln.L_Notes.Text = oRM.GetString("STR_TB_Notes")

			oF_Ln.ConfirmButton.Text = "🗸" & oRM.GetString("STR_Ln_OK_ToolTip")
			oF_Ln.CancelButton.Text = "🗸" & oRM.GetString("STR_Ln_Cancel_ToolTip")
			' The result reports only whether all texts were set. Add and Modify ignore it, so a
			' missing resource leaves the designer text in place.
			Set_Text_LabelsSelectLoan = True
		Catch ex As Exception
			Set_Text_LabelsSelectLoan = False
		End Try
	End Function

	''' <summary>
	''' sets the icon, font and size of control
	''' </summary>
	Private Function Set_Properties_ControlsSelectLoan(ByVal oF_Mt As LoanForm) As Boolean
		Try
			oF_Mt.Icon = oIconLogoGesFine
			oF_Mt.Font = oFontMain
			Set_ScalePanel(oF_Mt, oF_Mt.Controls, Nothing)
			' 440 by 465 is the base size. It is scaled into iWidth and iHeight, which Add and
			' Modify use for Size and Me_Load uses for MinimumSize.
			Set_ScaleVariableForm(oF_Mt, 440, 465, iWidth, iHeight)
			oF_Mt.LoanNameBox.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.NUD_PV.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.AnnualRateInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.MonthlyChargeInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.NUD_ChargeInitial.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.PeriodCountInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.KindCombo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.RedemptionFromInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.FirstDatePicker.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Mt.AnnualRateInput.ForeColor = GesFineColor.ColorTextSelect
			oF_Mt.MonthlyChargeInput.ForeColor = GesFineColor.ColorTextDebit
			oF_Mt.NUD_ChargeInitial.ForeColor = GesFineColor.ColorTextDebit
			Set_Properties_ControlsSelectLoan = True
		Catch ex As Exception
			Set_Properties_ControlsSelectLoan = False
		End Try
	End Function

	''' <summary>
	''' set the variables before the form is shown.
	''' </summary>
	''' <remarks>Need a try...catch...end try, if the language is other Latin and the number shortcut is used it will close the db</remarks>
	Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs)

		Try
			'the form can not be less big than orginal size
			Me.MinimumSize = New Size(iWidth, iHeight)

				' Load runs inside ShowDialog, after Modify has filled LoanNameBox. So in modify
				' mode this holds the decrypted name from before editing, and in add mode it holds
				' the empty string. Loan_Validated compares against it.
				stOldNameLoan = LoanNameBox.Text
			HelpProviderControl.HelpNamespace = GetXml_KeyString(XmlDocReference, "SelectLoan-v5", String.Empty)

			'activate the plugin
			Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, STR_SelectLoan), STR_SelectLoan, "PluginActivationForm", _
									New Object() {True})
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

	''' <summary>
	''' set the variables after the form is shown
	''' </summary>
	Private Sub Me_FormShown(ByVal sender As Object, ByVal e As System.EventArgs)
		Me.TopMost = False
	End Sub
#End Region

#Region "Subs - Form Closing"
	''' <summary>
	''' close the form and set the TopMost property
	''' </summary>
	Private Sub Me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
		CloseFormTopMost(sender, oHandleParent, True)
	End Sub

	''' <summary>
	''' remove the table of the kinds of instalment from the DtSet
	''' </summary>
	''' <remarks>Need a try...catch...end try, if the language is other Latin and the number shortcut is used it will close the db</remarks>
	Private Sub Me_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
		Try
			CloseFormTopMost(sender, oHandleParent, False)
			If oDataSetMain IsNot Nothing Then
				' This removes the kinds-of-instalment table that Get_LoanKindInstalmentCombo
				' loaded, so the next opening of the form loads it again.
				If oDataSetMain.Tables(STR_LnKindIns) IsNot Nothing Then oDataSetMain.Tables.Remove(STR_LnKindIns)
			End If

		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub
#End Region

#Region "Subs - Form SelectLoan"
	''' <summary>
	''' Check if Name is already used and add the cross
	''' </summary>
	Private Sub Loan_Validated(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' The comparison trims and ignores case, so re-entering the loan's own name, even as
			' "LOAN" for "Loan", skips the duplicate scan. Renaming to another existing name in
			' different case is still caught, because the scan also ignores case.
			If String.Compare(LoanNameBox.Text.Trim, stOldNameLoan, True) <> 0 Then
				Dim dr As DataRow
				Dim stQuery As String
				Dim bNameInDb As Boolean
				stQuery = "SELECT Ln.IdHolder,Ln.NameCrypted FROM Ln"
				LoadTableBddInTableDts(STR_TbLn_Table, stQuery, oConnection, oDataSetMain, Nothing)
				bNameInDb = False

				For Each dr In oDataSetMain.Tables(STR_TbLn_Table).Rows
					Try
						' Each row is decrypted with its own holder's key, so duplicates are found
						' across all holders and not only the current one.
						Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(dr(STR_TbLn_IdHolder)), Integer.MaxValue))
						If String.Compare(oEncrypt.DecryptData(dr(STR_TbLn_NameCrypted).ToString), LoanNameBox.Text.Trim, True) = 0 Then
							bNameInDb = True
							Exit For
						End If
					Catch ex As Exception
						'do nothing
					End Try
				Next
				' The table is dropped after each scan, so the next validation reloads Ln from the
				' database and sees loans added since.
				oDataSetMain.Tables.Remove(STR_TbLn_Table)

				If bNameInDb Then

					' On a duplicate, modify mode puts back the previous name and add mode clears
					' the box. The OK button then refuses to save an empty name.
					Select Case eFormType
						Case BddMod.FormType.Modify
							LoanNameBox.Text = stOldNameLoan
						Case BddMod.FormType.Add
							LoanNameBox.Text = String.Empty
					End Select

					LoanNameBox.Select()
					'Name already exists
					oMsg.ShowDialog(oRM.GetString("STR_MsgName"), oRM.GetString("STR_MsgTitleInf"), _
					MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
			End If
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

	''' <summary>
	''' add or modify the loan depending if the form is called to add or to modify
	''' </summary>
	Private Sub Button_Click_OK(ByVal sender As Object, ByVal e As EventArgs)
		Try
			If LoanNameBox.Text.Trim <> String.Empty Then
				'activate plugin
				Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, STR_SelectLoan), STR_SelectLoan, "PluginActivationForm", _
					New Object() {oRM.GetString("STR_ActivatePlugin46"), True})

				Dim iIdHolder As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, STR_SelectHolder), STR_SelectHolder), _
																"Get_SelectedIdLinkedTo", _
																"GetIdLinkDefault", Nothing))

				' The key comes from the holder currently selected in the holder plugin, not from
				' the loan's stored holder. The saved name and notes are therefore readable only
				' with that holder's id, and the loan object below is moved to it.
				Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue))
				'calculate the fields depending of the input

				Dim stNameCrypted As String = oEncrypt.EncryptData(LoanNameBox.Text.Trim)

				Dim oFirstMonth As Object
				' An unchecked picker stores NULL. The in-memory loan gets New DateTime, which
				' equals Date.MinValue, and Modify reads that back as unchecked.
				If FirstDatePicker.Checked Then
					oFirstMonth = FirstDatePicker.Value.Date
				Else
					oFirstMonth = DBNull.Value
				End If

				Dim oRedemptionFrom As Object
				' Zero means no redemption period and is stored as NULL, while the loan object
				' keeps 0. Modify then loads either form back as 0.
				If RedemptionFromInput.Value > 0 Then
					oRedemptionFrom = Convert.ToInt32(RedemptionFromInput.Value)
				Else
					oRedemptionFrom = DBNull.Value
				End If

				Dim stNotesCrypted As String
				Dim oNotesCrypted As Object

				' Blank notes are stored as NULL and kept as String.Empty in memory. Modify skips
				' decryption for String.Empty.
				If NotesBox.Text.Trim <> String.Empty Then
					stNotesCrypted = oEncrypt.EncryptData(NotesBox.Text.Trim)
					oNotesCrypted = stNotesCrypted
				Else
					stNotesCrypted = String.Empty
					oNotesCrypted = DBNull.Value
				End If

				Dim oParam As New ParametersSQL
				oParam.Add(STR_TbLn_NameCrypted, stNameCrypted, DbType.String)
				oParam.Add(STR_TbLn_AnnualRate, AnnualRateInput.Value, DbType.Decimal)
				' PeriodCountInput has no decimal places and a maximum of 1000, so the Int32
				' conversion cannot lose a fraction or overflow.
				oParam.Add(STR_TbLn_nPer, Convert.ToInt32(PeriodCountInput.Value), DbType.Int64)
				oParam.Add(STR_TbLn_PV, NUD_PV.Value, DbType.Decimal)
				oParam.Add(STR_TbLn_MonthCharges, MonthlyChargeInput.Value, DbType.Decimal)
				oParam.Add(STR_TbLn_InitialCharges, NUD_ChargeInitial.Value, DbType.Decimal)
				' KindCombo is a DropDownList filled by Get_LoanKindInstalmentCombo, so
				' SelectedValue is one of the loaded kinds. If the list were empty, CInt would
				' fail and the catch below would report it.
				oParam.Add(STR_TbLn_KindInstalment, CInt(KindCombo.SelectedValue), DbType.Int64)
				oParam.Add(STR_TbLn_FirstMonth, oFirstMonth, DbType.Date)
				oParam.Add(STR_TbLn_RedemptionFrom, oRedemptionFrom, DbType.Int64)
				oParam.Add(STR_TbLn_NotesCrypted, oNotesCrypted, DbType.String)

				Select Case eFormType
					Case BddMod.FormType.Modify
						Dim oLoanSelected As Loan
						' This relies on the tree selection being unchanged since Modify loaded
						' it. The dialog is modal, so the list form cannot change it meanwhile.
						oLoanSelected = oF_LnM.TV_Loan.SelectedNode.Tag

						oParam.Add(STR_TbLn_IdLoan, oLoanSelected.iIdLoan, DbType.Int64)
						oParam.Add(STR_TbLn_IdHolder, iIdHolder, DbType.Int64)
						Dim stquery As String = "UPDATE Ln SET IdHolder=@IdHolder, NameCrypted=@NameCrypted, AnnualRate=@AnnualRate, " &
							"nPer=@nPer, PV=@PV,MonthCharges=@MonthCharges, InitialCharges=@InitialCharges, KindInstalment=@KindInstalment, " &
							"FirstMonth=@FirstMonth, RedemptionFrom=@RedemptionFrom, NotesCrypted=@NotesCrypted " &
							"WHERE IdLoan=@IdLoan"

						' VB identifiers ignore case, so stQuery here is the stquery declared
						' above.
						ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, _
						oParam, String.Empty)
						oLoanSelected.iIdHolder = iIdHolder
						oLoanSelected.stNameCrypted = stNameCrypted
						oLoanSelected.stNameDecrypted = LoanNameBox.Text.Trim
						oLoanSelected.stNotesCrypted = stNotesCrypted
						oLoanSelected.iNPer = Convert.ToInt32(PeriodCountInput.Value)
						oLoanSelected.dcAnnualRate = AnnualRateInput.Value
						oLoanSelected.dcPV = NUD_PV.Value
						oLoanSelected.dcMonthCharges = MonthlyChargeInput.Value
						oLoanSelected.dcInitialCharges = NUD_ChargeInitial.Value
						If FirstDatePicker.Checked Then
							oLoanSelected.dFirstMonth = FirstDatePicker.Value.Date
						Else
							oLoanSelected.dFirstMonth = New DateTime
						End If
						oLoanSelected.iKindInstalment = CType(KindCombo.SelectedValue, BddMod.LnInstalmentType)
						oLoanSelected.iRedemptionFrom = Convert.ToInt32(RedemptionFromInput.Value)

						' Tree nodes are keyed by IdLoan as a string. The node's text and Tag must
						' be updated together, or the list would show a name that differs from the
						' stored loan.
						oF_LnM.TV_Loan.Nodes.Item(oLoanSelected.iIdLoan.ToString).Text = LoanNameBox.Text.Trim
						oF_LnM.TV_Loan.Nodes.Item(oLoanSelected.iIdLoan.ToString).Tag = oLoanSelected
						' Only a checked loan takes part in the plugin's computed data, so only
						' then is a full refresh run. Otherwise the plugin form is only
						' reactivated.
						If oF_LnM.TV_Loan.Nodes.Item(oLoanSelected.iIdLoan.ToString).Checked Then
							Update_PluginData(RefreshType.BddCrypt, String.Empty)
						Else
							Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, STR_SelectLoan), STR_SelectLoan, "PluginActivationForm", _
							New Object() {True})
						End If

					Case BddMod.FormType.Add
						Dim oNameTableInDataset() As String = New String() {iIdHolder.ToString}
						Dim oIdColumnInDataset() As String = New String() {STR_TbLn_IdHolder}
						' The new loan's sequence number for its holder is the existing count plus
						' one. For example, a holder with 2 loans gets 3.
						Dim iNumberLoanFromSameHolder As Integer = Get_NbRecordTableNoInDataset(oNameTableInDataset, _
																								oIdColumnInDataset, _
																								STR_TbLn_Table, _
																								oConnection) + 1

						' A new loan starts open, with balance updating on, and marked as newly
						' inserted.
						oParam.Add(STR_TbLn_IsLoanClosed, False, DbType.Boolean)
						oParam.Add(STR_TbLn_DoUpdateBalance, True, DbType.Boolean)
						oParam.Add(STR_TbLn_IdHolder, iIdHolder, DbType.Int64)
						oParam.Add(STR_TbLn_NumberLoanFromSameHolder, iNumberLoanFromSameHolder, DbType.Int64)
						oParam.Add(STR_TbLn_IsNewInsertedRecord, True, DbType.Boolean)

						' This INSERT has no column list, so the values must follow the exact
						' column order of Ln. The first column receives NULL.
						Dim strQuery As String = "INSERT INTO Ln VALUES(NULL, @IsLoanClosed, @DoUpdateBalance, " &
							"@IdHolder, @NumberLoanFromSameHolder, @NameCrypted, @AnnualRate, @nPer, @PV, @MonthCharges, @InitialCharges, @KindInstalment, "
						strQuery = strQuery & Environment.NewLine & "@FirstMonth, @RedemptionFrom, @NotesCrypted)"
						ExecuteSQLNonQuery(strQuery, oConnection, True, True, True, _
						oParam, String.Empty)

						' The new IdLoan is read back after the insert, with MAX, so the tree node
						' can be keyed by it. This assumes no other insert happens on this
						' connection in between.
						Dim StrQuery2 As String = "SELECT MAX(Ln.IdLoan) FROM Ln"
						Dim oIdParentInDataset() As Integer = New Integer() {iIdHolder}

						Dim iIdLoan As Integer = Get_IdMaxTableNoInDataset(STR_TbLn_IdLoan, _
																	  oIdParentInDataset, New String() {STR_TbLn_IdHolder}, _
						STR_TbLn_Table, oConnection, oDataSetMain)
						' A non-positive id means the new row was not found. In that case no node
						' is added, but the plugin data is still refreshed below.
						If iIdLoan > 0 Then
							Dim oLnNew As New Loan
							oLnNew.iIdLoan = iIdLoan
							oLnNew.iIdHolder = iIdHolder
							oLnNew.stNameCrypted = stNameCrypted
							oLnNew.stNameDecrypted = LoanNameBox.Text.Trim
							oLnNew.stNotesCrypted = stNotesCrypted
							oLnNew.iNPer = Convert.ToInt32(PeriodCountInput.Value)
							oLnNew.dcAnnualRate = AnnualRateInput.Value
							oLnNew.dcPV = NUD_PV.Value
							oLnNew.dcMonthCharges = MonthlyChargeInput.Value
							oLnNew.dcInitialCharges = NUD_ChargeInitial.Value
							If FirstDatePicker.Checked Then
								oLnNew.dFirstMonth = FirstDatePicker.Value.Date
							Else
								oLnNew.dFirstMonth = New DateTime
							End If
							oLnNew.iKindInstalment = CType(KindCombo.SelectedValue, BddMod.LnInstalmentType)
							oLnNew.iRedemptionFrom = Convert.ToInt32(RedemptionFromInput.Value)

							' The node is keyed by the new id, with the loan image. It is checked
							' and coloured as selected so that it joins the computed data.
							oF_LnM.TV_Loan.Nodes.Add(oLnNew.iIdLoan.ToString, LoanNameBox.Text.Trim, "icon_loan.ico")
							oF_LnM.TV_Loan.Nodes.Item(oLnNew.iIdLoan.ToString).Tag = oLnNew
							oF_LnM.TV_Loan.Nodes.Item(oLnNew.iIdLoan.ToString).Checked = True
							oF_LnM.TV_Loan.Nodes.Item(oLnNew.iIdLoan.ToString).ForeColor = GesFineColor.ColorTextSelect

							oF_LnM.TV_Loan.SelectedNode = oF_LnM.TV_Loan.Nodes.Item(oLnNew.iIdLoan.ToString)
							oF_LnM.TV_Loan.SelectedNode.EnsureVisible()

						End If
						Update_PluginData(RefreshType.BddCrypt, String.Empty)
				End Select

				'store the current name before close the form
				stOldNameLoan = LoanNameBox.Text.Trim
				Me.Close()
			Else
				'Missing KeyField
				oMsg.ShowDialog(oRM.GetString("STR_MsgRecord"), oRM.GetString("STR_MsgTitleInf"), _
				MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

	''' <summary>
	''' Close this form
	''' </summary>
	Private Sub Button_Click_Cancel(ByVal sender As Object, ByVal e As EventArgs)

		Try
			Me.Close()
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

	''' <summary>
	''' Change enter by tab for TextBox
	''' </summary>
	Private Sub KeyPress_CarriageReturn(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		TB_KeyEnterToTab(e)
	End Sub

	''' <summary>
	''' Change enter by tab for ComboBox
	''' </summary>
	Private Sub KeyDown_Enter(ByVal sender As Object, ByVal e As KeyEventArgs)
		CB_KeyEnterToTab(e)
	End Sub

	''' <summary>
	''' Change enter by tab for DateTimePicker
	''' </summary>
	Private Sub KeyPress_DateFirst(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		TB_KeyEnterToTab(e)
	End Sub

	''' <summary>
	''' Change the maximum of redemption due from
	''' </summary>
	Private Sub ValueChanged_NPer(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' Redemption cannot start after the last period. Lowering Maximum also pulls the
			' current value down. For example, with 240 periods and redemption from 200, changing
			' the periods to 150 sets redemption to 150.
			RedemptionFromInput.Maximum = Convert.ToInt32(PeriodCountInput.Value)
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_MsgCaption, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

	''' <summary>
	''' Change enter by tab for NumericUpDown
	''' </summary>
	Private Sub KeyDown_Number(ByVal sender As Object, ByVal e As KeyEventArgs)
		NUD_KeyEnterToTab(e)

	End Sub

	''' <summary>
	''' select the value on got focus
	''' </summary>
	Private Sub gotFocus_NPer(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Select(PeriodCountInput, BddMod.FormType.Input)
	End Sub

#Region "Subs - Form SelectLoan - AnnualRateInput"
	''' <summary>
	''' sets the format for AnnualRateInput
	''' </summary>
	Private Sub ValueChanged_RateAnnual(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Format_Transaction(AnnualRateInput, 2, 2, LoanVariable.bGlobalInProgress)
	End Sub

	''' <summary>
	''' Verify if the character is a decimalsepartor and change it by the one of the system if not
	''' </summary>
	Private Sub KeyPress_RateAnnual(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		NUD_KeyDecimalSeparator(sender, e)
	End Sub

	''' <summary>
	''' Change enter by tab for NumericUpDown
	''' </summary>
	Private Sub KeyDown_RateAnnual(ByVal sender As Object, ByVal e As KeyEventArgs)
		NUD_KeyEnterToTab(e)

	End Sub

	''' <summary>
	''' select the value on got focus
	''' </summary>
	Private Sub gotFocus_RateAnnual(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Select(AnnualRateInput, BddMod.FormType.Input)
	End Sub
#End Region

#Region "Subs - Form SelectLoan - NUD_PV"
	''' <summary>
	''' sets the format for NUD_PV
	''' </summary>
	Private Sub ValueChanged_PV(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Format_Transaction(NUD_PV, 15, 0, LoanVariable.bGlobalInProgress)
	End Sub

	''' <summary>
	''' Verify if the character is a decimalsepartor and change it by the one of the system if not
	''' </summary>
	Private Sub KeyPress_PV(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		NUD_KeyDecimalSeparator(sender, e)
	End Sub

	''' <summary>
	''' Change enter by tab for NumericUpDown
	''' </summary>
	Private Sub KeyDown_PV(ByVal sender As Object, ByVal e As KeyEventArgs)
		NUD_KeyEnterToTab(e)

	End Sub

	''' <summary>
	''' select the value on got focus
	''' </summary>
	Private Sub gotFocus_PV(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Select(NUD_PV, BddMod.FormType.Input)
	End Sub
#End Region

#Region "Subs - Form SelectLoan - NUD_ChargeInitial"
	''' <summary>
	''' sets the format for NUD_ChargeInitial
	''' </summary>
	Private Sub ValueChanged_ChargeInitial(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Format_Transaction(NUD_ChargeInitial, 15, 0, LoanVariable.bGlobalInProgress)
	End Sub

	''' <summary>
	''' Verify if the character is a decimalsepartor and change it by the one of the system if not
	''' </summary>
	Private Sub KeyPress_ChargeInitial(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		NUD_KeyDecimalSeparator(sender, e)
	End Sub

	''' <summary>
	''' Change enter by tab for NumericUpDown
	''' </summary>
	Private Sub KeyDown_ChargeInitial(ByVal sender As Object, ByVal e As KeyEventArgs)
		NUD_KeyEnterToTab(e)

	End Sub

	''' <summary>
	''' select the value on got focus
	''' </summary>
	Private Sub gotFocus_ChargeInitial(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Select(NUD_ChargeInitial, BddMod.FormType.Input)
	End Sub
#End Region

#Region "Subs - Form SelectLoan - MonthlyChargeInput"
	''' <summary>
	''' sets the format for MonthlyChargeInput
	''' </summary>
	Private Sub ValueChanged_ChargeMonth(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Format_Transaction(MonthlyChargeInput, 15, 0, LoanVariable.bGlobalInProgress)
	End Sub

	''' <summary>
	''' Verify if the character is a decimalsepartor and change it by the one of the system if not
	''' </summary>
	Private Sub KeyPress_ChargeMonth(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		NUD_KeyDecimalSeparator(sender, e)
	End Sub

	''' <summary>
	''' Change enter by tab for NumericUpDown
	''' </summary>
	Private Sub KeyDown_ChargeMonth(ByVal sender As Object, ByVal e As KeyEventArgs)
		NUD_KeyEnterToTab(e)

	End Sub

	''' <summary>
	''' select the value on got focus
	''' </summary>
	Private Sub gotFocus_ChargeMonth(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Select(MonthlyChargeInput, BddMod.FormType.Input)
	End Sub
#End Region

	''' <summary>
	''' Change enter by tab for NumericUpDown
	''' </summary>
	Private Sub KeyDown_RedemptionFrom(ByVal sender As Object, ByVal e As KeyEventArgs)
		NUD_KeyEnterToTab(e)
	End Sub

	''' <summary>
	''' select the value on got focus
	''' </summary>
	Private Sub gotFocus_Number(ByVal sender As Object, ByVal e As EventArgs)
		NUD_Select(RedemptionFromInput, BddMod.FormType.Input)
	End Sub

#End Region
End Class
