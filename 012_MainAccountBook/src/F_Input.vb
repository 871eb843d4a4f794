' Shows a small modal input dialog in one of four modes chosen by eInputType: a compare date and
' amount, a third-party name, a value date, or a transaction kind with an optional target account
' or cheque book. Open wires the event handlers, adapts tabs and labels to the mode, fills the
' combos, sizes the form and blocks in ShowDialog. OK_Click or CANCEL_Click writes the result into
' oOutputData, and Open copies it back to the caller once the dialog returns. In Compare mode OK
' also drives the calling F_ABM form. When the form closes, the combo tables loaded into the
' shared oDataSetMain are removed.
Imports GesFineBdd.BddMod

Public Class F_Input

#Region "Variables GLOBALES"
	''' <summary>
	''' Height passed to Set_ScaleVariableForm: 180 for Compare and Kind, 155 for ThirdParty and
	''' DateValue.
	''' </summary>
	Private iHeightVariableSize As Integer
	Private iWidthForm, iHeightForm As Integer
	'Pour l'appel a la FORM appellante
	Private oInputData, oOutputData As Object
	Private oF_ABMSelected As F_ABM
#End Region

#Region "Variables PUBLIQUES"
    ''' <summary>
    ''' Must be set before Open is called, because Open, Set_Label, OK_Click and CANCEL_Click all
    ''' branch on it.
    ''' </summary>
    Public eInputType As AccountBookVariable.InputType
    ''' <summary>
    ''' Passed to CloseFormTopMost on both FormClosing and FormClosed.
    ''' </summary>
    Public oHandleParent As IntPtr

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
	''' <summary>
	''' The ByRef oOutputData is overwritten only after ShowDialog returns. If an exception is
	''' caught before that, the caller keeps the value it passed in.
	''' </summary>
	Public Sub Open(ByVal oF_ABMSelected As F_ABM, ByVal oInputData As Object, ByRef oOutputData As Object)

		Try
			'variables intermediaire Com->Form
			Me.oF_ABMSelected = oF_ABMSelected
			Me.oInputData = oInputData
			Me.oOutputData = oOutputData
			Call Set_Observer()

			Call Set_Label(Me)
			Call Set_OtherProperty(Me)

			Select Case Me.eInputType
				Case AccountBookVariable.InputType.Compare
					Me.iHeightVariableSize = 180
					Me.TC_Input.SelectTab(Me.TP_DateRate)
					Me.TC_Input.TabPages.Remove(Me.TP_Combo)
					Me.TC_Input.TabPages.Remove(Me.TP_Combo2)
					With CType(Me.oInputData, TCCompare)
						' New Date() is the default DateTime, so an unset dDateCompare leaves the
						' picker's current value. The amount is always copied.
						If System.DateTime.Compare(.dDateCompare, New Date()) <> 0 Then
							Me.DTP_Date.Value = .dDateCompare
						End If
						Me.NUD_Amount.Value = .dcAmountCompare
					End With
					Me.DTP_Date.Select()
				Case AccountBookVariable.InputType.ThirdParty
					Me.iHeightVariableSize = 155
					Me.TC_Input.SelectTab(Me.TP_Combo)
					Me.TC_Input.TabPages.Remove(Me.TP_DateRate)
					Me.TC_Input.TabPages.Remove(Me.TP_Combo2)
					Me.CB_Option.Visible = False
					' Item(0) is read as a Boolean and Item(1) as an Integer, so the ArrayList
					' needs at least two entries in that order.
					Dim oInput As ArrayList = CType(Me.oInputData, ArrayList)
					Get_ThirdPartyCombo(Me.CB_Combo, CB_THIRDPARTY, CInt(oInput.Item(1)), CBool(oInput.Item(0)), True, 0, AccountBookVariable.bGlobalInProgress)
					' DropDown lets the user type a name that is not in the list, because OK
					' returns CB_Combo.Text rather than a selected value.
					Me.CB_Combo.DropDownStyle = ComboBoxStyle.DropDown
					Me.OK.Select()
				Case AccountBookVariable.InputType.DateValue
					Me.iHeightVariableSize = 155
					Me.TC_Input.SelectTab(Me.TP_DateRate)
					Me.TC_Input.TabPages.Remove(Me.TP_Combo)
					Me.TC_Input.TabPages.Remove(Me.TP_Combo2)
					Me.L_Amount.Visible = False
					Me.NUD_Amount.Visible = False
					Me.DTP_Date.Select()
				Case AccountBookVariable.InputType.Kind
					Me.iHeightVariableSize = 180
					Me.TC_Input.SelectTab(Me.TP_Combo2)
					Me.TC_Input.TabPages.Remove(Me.TP_DateRate)
					Me.TC_Input.TabPages.Remove(Me.TP_Combo)
					' The second combo starts hidden. CB_Combo1_SelectedIndexChanged shows it only
					' for transfer-like kinds.
					Me.L_Combo2.Visible = False
					Me.CB_Combo2.Visible = False
					' Only Item(0) is used here, as a Boolean.
					Dim oInput As ArrayList = CType(Me.oInputData, ArrayList)
					Get_TransactionKindCombo(Me.CB_Combo1, CB_TCVALUE, CBool(oInput.Item(0)), 0, AccountBookVariable.bGlobalInProgress)
					Me.OK.Select()
			End Select

			Call Set_ScalePanel(Me, Me.Controls, Nothing)
			' The width base is always 360. The form is then sized from the values left in
			' iWidthForm and iHeightForm, which F_Input_Load also uses as the minimum size.
			Call Set_ScaleVariableForm(Me, 360, Me.iHeightVariableSize, Me.iWidthForm, Me.iHeightForm)
			Me.Size = New Size(Me.iWidthForm, Me.iHeightForm)
			' The form opens in front of other windows. Set_ActivatedForm clears TopMost once the
			' form is shown.
			Me.TopMost = True
			Me.ShowDialog()

			oOutputData = Me.oOutputData
		Catch Exception As Exception
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub
#End Region

#Region "Procedures PRIVEES"
	Private Sub Set_Observer()

		Try
			' Handlers are added only while the form has not yet been created, so they are not
			' attached twice.
			If Not Me.Created Then
				'Observe l'entree dans le module
                AddHandler Me.Load, AddressOf Me.F_Input_Load
                AddHandler Me.Shown, AddressOf Me.Set_ActivatedForm
                AddHandler Me.FormClosing, AddressOf Me.CloseChildForm
				AddHandler Me.FormClosed, AddressOf Me.CloseFormModuleChildForm
                'MODULE
                AddHandler Me.OK.Click, AddressOf Me.OK_Click
                AddHandler Me.Cancel.Click, AddressOf Me.CANCEL_Click
                AddHandler Me.NUD_Amount.ValueChanged, AddressOf Me.NUD_Amount_ValueChanged
                AddHandler Me.NUD_Amount.KeyPress, AddressOf Me.NUD_KeyDecimalSeparator
                AddHandler Me.NUD_Amount.KeyDown, AddressOf Me.NUD_KeyEnterToTab
                AddHandler Me.NUD_Amount.Enter, AddressOf Me.NUD_SelectAll
                'AmountTC
                AddHandler Me.DTP_Date.KeyPress, AddressOf Me.TB_KeyEnterToTab
                ' CB_Option raises KeyDown, so this binds the KeyEventArgs overload of
                ' TB_KeyEnterToTab. DTP_Date above binds the KeyPressEventArgs overload.
                AddHandler Me.CB_Option.KeyDown, AddressOf Me.TB_KeyEnterToTab
                AddHandler Me.CB_Combo.KeyDown, AddressOf CB_KeyEnterToTab
                ''TCKind
                AddHandler Me.CB_Combo1.SelectedIndexChanged, AddressOf Me.CB_Combo1_SelectedIndexChanged
                ' CB_Combo1 shares CB_Combo2's KeyDown handler; both forward to CB_KeyEnterToTab.
                AddHandler Me.CB_Combo1.KeyDown, AddressOf Me.CB_Combo2_KeyDown
                AddHandler Me.CB_Combo2.KeyDown, AddressOf Me.CB_Combo2_KeyDown

            End If

		Catch Exception As Exception
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub
	''' <summary>
	''' Titles depend on the mode, and only Compare relabels the date and amount fields. Returns
	''' False instead of raising on error; Open ignores the result.
	''' </summary>
	Private Function Set_Label(ByVal oF_Input As F_Input) As Boolean
		Try
			Select Case oF_Input.eInputType
				Case AccountBookVariable.InputType.Compare
					oF_Input.Text = oRM.GetString(LABEL_CompareTitle)
					oF_Input.L_Date.Text = oRM.GetString(LABEL_CompareDate)
					oF_Input.L_Amount.Text = oRM.GetString(LABEL_CompareValue)
				Case AccountBookVariable.InputType.ThirdParty
					oF_Input.Text = oRM.GetString(LABEL_ThirdPartyTitle)
				Case AccountBookVariable.InputType.DateValue
					oF_Input.Text = oRM.GetString(LABEL_DateValueTitle)
				Case AccountBookVariable.InputType.Kind
					oF_Input.Text = oRM.GetString(LABEL_KindTitle)
			End Select
			oF_Input.OK.Text = ARROWDOWN_StringCaractere & oRM.GetString(BUTTON_OKDefaultButton)
			oF_Input.Cancel.Text = ARROWDOWN_StringCaractere & oRM.GetString(BUTTON_CancelDefaultButton)

			Return True
		Catch Exception As Exception
			Return False
		End Try
	End Function
	Private Function Set_OtherProperty(ByVal oF_Input As F_Input) As Boolean
		Try
			oF_Input.Icon = oIconLogoGesFine
			oF_Input.Font = oFontMain
			' Each editable control gets the main font with Bold added to its existing style.
			oF_Input.CB_Combo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Input.CB_Combo1.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Input.CB_Combo2.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Input.DTP_Date.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			oF_Input.NUD_Amount.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
			Return True
		Catch Exception As Exception
			Return False
		End Try
	End Function
	''RESIZE
	Private Sub F_Input_Load(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			'************************
			'On force ici une nouvelle taille pour que cela reste propre
			Me.MinimumSize = New Size(Me.iWidthForm, Me.iHeightForm)
			'************************
			'Si le form a changé de langage
			Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, XMLNODE_HelpFileName, String.Empty)
		Catch Exception As Exception
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub
	Private Sub Set_ActivatedForm(ByVal sender As Object, ByVal e As System.EventArgs)
		Me.TopMost = False
	End Sub
	Private Sub CloseChildForm(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
		CloseFormTopMost(sender, Me.oHandleParent, True)
	End Sub
	Private Sub CloseFormModuleChildForm(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
		Try
			CloseFormTopMost(sender, Me.oHandleParent, False)
			' Each table is checked before removal so that a name never loaded in this mode is
			' skipped. Removing them lets the next dialog reload the combos fresh.
			If Not oDataSetMain Is Nothing Then
                If Not (oDataSetMain.Tables(CB_THIRDPARTY) Is Nothing) Then
                    oDataSetMain.Tables.Remove(CB_THIRDPARTY)
                End If
                If Not (oDataSetMain.Tables(CB_TCVALUE) Is Nothing) Then
                    oDataSetMain.Tables.Remove(CB_TCVALUE)
                End If
                If Not (oDataSetMain.Tables(CB_ACCOUNT) Is Nothing) Then
                    oDataSetMain.Tables.Remove(CB_ACCOUNT)
                End If
                If Not (oDataSetMain.Tables(CB_CHECKBOOK) Is Nothing) Then
                    oDataSetMain.Tables.Remove(CB_CHECKBOOK)
                End If
            End If
        Catch Exception As Exception
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

	Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Select Case eInputType
				Case AccountBookVariable.InputType.Compare
					Dim oInput As New TCCompare
					' Only the date part is kept, so a time of day on the picker is dropped.
					oInput.dDateCompare = Me.DTP_Date.Value.Date
					oInput.dcAmountCompare = Me.NUD_Amount.Value
					Me.oOutputData = CType(oInput, TCCompare)
					' Closing a modal dialog from its own click handler only ends ShowDialog after
					' this handler finishes. That is why the parent-form updates below still run,
					' and why the Catch clearing oOutputData still reaches Open.
					Me.Close()

					' Search and synthesis on the parent run only when the corresponding XML
					' settings are True.
					If GetXml_KeyBoolean(XmlDocReference, XMLNODE_IsDisplaySearchExecAuto, MSG_DialogGesFineTitle) Then
						Me.oF_ABMSelected.AccountBookSearch(False)
					End If

					If GetXml_KeyBoolean(XmlDocReference, XMLNODE_IsDisplaySynthesisAuto, MSG_DialogGesFineTitle) Then
						Me.oF_ABMSelected.AccountBookSynthesis()
					End If

					If Not AccountBookSetting.bDisplayWithoutTCFutur Then
						Me.oF_ABMSelected.L_TC_Futur_Click(Nothing, Nothing)
					End If
					Me.oF_ABMSelected.AccountBookSearchErase(False, False)

					' The flag stays True while the parent's compare controls are set, then is
					' reset. Handlers such as CB_Combo1_SelectedIndexChanged here skip their work
					' while it is True.
					AccountBookVariable.bGlobalInProgress = True
					CType(Me.oF_ABMSelected.DTP_Compare, DateTimePicker).Value = oInput.dDateCompare
					CType(Me.oF_ABMSelected.DTP_Compare, DateTimePicker).Checked = True
					Me.oF_ABMSelected.CB_CompareType().SelectedIndex = 1
					AccountBookVariable.bGlobalInProgress = False

					Dim oAccountHolder As New AccountHolder
					Dim InterfacePlugin As PluginUIInterface.IPlugin = Get_Plugin(AccountBookVariable.AccountBookPlugin, True)
					Dim oAccountHolderSelected() As AccountHolder = CType(InterfacePlugin.ReturnCheckedItem(Nothing), AccountHolder())
					' An account holder is taken only when exactly one item is checked. With none
					' or several checked, the freshly created AccountHolder's iIdAccount is used.
					If Not oAccountHolderSelected Is Nothing AndAlso oAccountHolderSelected.Length = 1 Then
						oAccountHolder = oAccountHolderSelected(0)
					End If
					' A count above zero also ticks the parent's compare-previous box, under the
					' same flag guard.
					If Get_TCNbArchivedNoCompared(oAccountHolder.iIdAccount) > 0 Then
						AccountBookVariable.bGlobalInProgress = True
						Me.oF_ABMSelected.CB_ComparePrevious().Checked = True
						AccountBookVariable.bGlobalInProgress = False
					End If

					Call Update_PluginData(RefreshType.All, String.Empty)
				Case AccountBookVariable.InputType.ThirdParty
					Me.oOutputData = Me.CB_Combo.Text
					Me.Close()
				Case AccountBookVariable.InputType.DateValue
					Me.oOutputData = Me.DTP_Date.Value.Date
					Me.Close()
				Case AccountBookVariable.InputType.Kind
					' The kind and the second combo's value are returned as a two-element array.
					' When CB_Combo2 has no selected value, CInt yields 0 for the second element.
					Me.oOutputData = New Integer() {CInt(Me.CB_Combo1.SelectedValue), CInt(Me.CB_Combo2.SelectedValue)}
					Me.Close()
				Case Else
					' For an unknown mode the form stays open and nothing is returned.
					Me.oOutputData = Nothing
				End Select
		Catch Exception As Exception
			' The flag is reset here so that an exception between the two assignments does not
			' leave it raised.
			AccountBookVariable.bGlobalInProgress = False
			Me.oOutputData = Nothing
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub
	Private Sub CANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			Me.oOutputData = Nothing
			Me.Close()
			' Only Compare mode notifies the parent on cancel, erasing its search with True as the
			' first argument, where OK passes False.
			Select Case eInputType
				Case AccountBookVariable.InputType.Compare

					Call Me.oF_ABMSelected.AccountBookSearchErase(True, False)
			End Select
		Catch Exception As Exception
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

	''FORMAT
	Private Sub NUD_Amount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		' Reformats the amount using the configured maximum and displayed decimal counts on every
		' change.
		Call NUD_Format_Transaction(Me.NUD_Amount, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, AccountBookVariable.bGlobalInProgress)
	End Sub
	Private Sub NUD_KeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Call GesFineBdd.BddMod.NUD_KeyDecimalSeparator(sender, e)
	End Sub
	Private Sub NUD_KeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)
		Call GesFineBdd.BddMod.NUD_KeyEnterToTab(e)
	End Sub
	Private Sub NUD_SelectAll(ByVal sender As Object, ByVal e As EventArgs)
		' On entering the amount field, it is selected through the shared NUD_Select routine with
		' the Input form type.
		Call NUD_Select(Me.NUD_Amount, FormType.Input)
	End Sub
	''FORMAT
	Private Sub TB_KeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Call GesFineBdd.BddMod.TB_KeyEnterToTab(e)
	End Sub
	Private Sub TB_KeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)
		Call GesFineBdd.BddMod.CB_KeyEnterToTab(e)
	End Sub
	Private Sub CB_KeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)
		Call GesFineBdd.BddMod.CB_KeyEnterToTab(e)
	End Sub
	Private Sub CB_Combo1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
		Try
			' The second combo is left untouched while the global flag is raised.
			If Not AccountBookVariable.bGlobalInProgress Then
				Dim iSortType As Integer
				Dim iIdAccountBook As Integer
				Dim eTCType As TCType = CType(Me.CB_Combo1.SelectedValue, TCType)
				Dim oAccountHolderSender As New AccountHolder
				' The account book, sort type and sending account are looked up only for the four
				' transfer-like kinds. For other kinds they stay at their defaults and are not
				' used.
				If eTCType = TCType.Transfer OrElse eTCType = TCType.Move OrElse eTCType = TCType.Transfer_Cheque_Slip OrElse eTCType = TCType.Transfer_Check_Book Then
                    ' The active account book id comes from a static function called through the
                    ' plugin loader, using the assembly under the application directory's
                    ' account-book subfolder.
                    iIdAccountBook = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, OTHER_ACCOUNTBOOK_SubDirectory), OTHER_ACCOUNTBOOK_FILE), ACCOUNTBOOK_Dll, "Get_ActiveAccountBook", Nothing))
                    iSortType = GetXml_KeyInteger(XmlDocReference, XMLNODE_ComboTransactionSortType, String.Empty)
                    Dim InterfacePlugin As PluginUIInterface.IPlugin = Get_Plugin(AccountBookVariable.AccountBookPlugin, True)
                    Dim oAccountHolderSelected() As AccountHolder = CType(InterfacePlugin.ReturnCheckedItem(Nothing), AccountHolder())
                    If Not oAccountHolderSelected Is Nothing AndAlso oAccountHolderSelected.Length = 1 Then
                        oAccountHolderSender = oAccountHolderSelected(0)
                    End If
                End If
				Select Case eTCType
					' Transfer and Move list accounts with False as the fifth argument.
					' Transfer_Cheque_Slip below differs only by passing True there.
					Case TCType.Transfer, TCType.Move
						Call Get_CBCombo(Me.CB_Combo2, CB_ACCOUNT, oAccountHolderSender.iIdAccount, 0, False, iIdAccountBook, iSortType, True, AccountBookVariable.bGlobalInProgress)
						Me.L_Combo2.Text = oRM.GetString(LABEL_ComboAccount)
						Me.L_Combo2.Visible = True
						Me.CB_Combo2.Visible = True
					Case TCType.Transfer_Cheque_Slip
						Call Get_CBCombo(Me.CB_Combo2, CB_ACCOUNT, oAccountHolderSender.iIdAccount, 0, True, iIdAccountBook, iSortType, True, AccountBookVariable.bGlobalInProgress)
						Me.L_Combo2.Text = oRM.GetString(LABEL_ComboAccount)
						Me.L_Combo2.Visible = True
						Me.CB_Combo2.Visible = True
					Case TCType.Transfer_Check_Book
						' Cheque book transfers list cheque books instead of accounts and relabel
						' the field accordingly.
						Call Get_CheckBookCombo(Me.CB_Combo2, CB_CHECKBOOK, oAccountHolderSender.iIdAccount, 0, True, iIdAccountBook, iSortType, True, AccountBookVariable.bGlobalInProgress)
						Me.L_Combo2.Text = oRM.GetString(LABEL_ComboCheckNumber)
						Me.L_Combo2.Visible = True
						Me.CB_Combo2.Visible = True
					Case Else
						' Any other kind hides the second combo again, so switching away from a
						' transfer kind removes it.
						Me.L_Combo2.Visible = False
						Me.CB_Combo2.Visible = False
				End Select
			End If

		Catch Exception As Exception
			oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, MSG_DialogGesFineTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub
	Private Sub CB_Combo1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
		Call GesFineBdd.BddMod.CB_KeyEnterToTab(e)
	End Sub
	Private Sub CB_Combo2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
		Call GesFineBdd.BddMod.CB_KeyEnterToTab(e)
	End Sub

#End Region

End Class
