' Keeps the main account book form's actions menu in step with the form's state and runs the add,
' modify, copy and split transaction commands. Each time the menu opens, item check states and
' enabled flags are recomputed from panel visibility, the multi-account setting, the comparison
' result held in CompareStatusLabel.Tag and the row selected in whichever grid has focus. The
' commands open the F_TC dialog, then rebuild the lists through Update_PluginData and turn on the
' archived filter item when the saved transaction is archived. The shared flags
' bDeSelectOnLostFocusMain and bGlobalInProgress are changed only around modal dialogs and filter
' changes, then set back. Any exception is shown in a message dialog with its stack trace instead
' of being rethrown.
#Region " Imports "

Imports System.ComponentModel
Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface

#End Region ' Imports

Partial Public Class F_ABM
	Inherits Form

#Region " Events "

#Region " Opening "

	''' <summary>
	''' Runs on every opening, so items reflect the state at that moment rather than when they were
	''' last clicked; any failure is caught and shown, leaving the remaining items as they were.
	''' </summary>
	Private Sub ActionsMenu_Opening(sender As System.Object, e As CancelEventArgs)

		Try

			'Filtres
			If FilterArchivedMenuItem.Checked Then
				' The archived filter button mirrors the menu item: the check image is shown only
				' while the item is checked.
				FilterArchivedButton.Image = BddMod.oIcon.ImageList_generic.Images(GC.cl_CheckChecked)
				FilterArchivedButton.CheckState = CheckState.Checked
			Else
				FilterArchivedButton.Image = Nothing
				FilterArchivedButton.CheckState = CheckState.Unchecked
			End If

			If InfoPanel.Visible Then
				ShowInfoPanelMenuItem.CheckState = CheckState.Checked
			Else
				ShowInfoPanelMenuItem.CheckState = CheckState.Unchecked
			End If

			' The logic is inverted here because the item means "visible": a collapsed Panel1
			' gives an unchecked item.
			If MainSplitContainer.Panel1Collapsed Then
				ShowLeftPanelMenuItem.CheckState = CheckState.Unchecked
			Else
				ShowLeftPanelMenuItem.CheckState = CheckState.Checked
			End If

			'Multi-account
			If AccountBookSetting.EnableMultiAccount Then
				'Filtre multi-account
				MultiAccountMenuItem.Image = BddMod.oIcon.ImageList_generic.Images(GC.cl_CheckChecked)
				' With multi-account on, all six filter options and account identification are
				' disabled together, whatever the plugin reports.
				MultiAccountMenuItem.CheckState = CheckState.Checked

				'Verouillage des filtres
				FilterOption1MenuItem.Enabled = False
				FilterOption2MenuItem.Enabled = False
				FilterOption3MenuItem.Enabled = False
				FilterOption4MenuItem.Enabled = False
				FilterOption5MenuItem.Enabled = False
				FilterOption6MenuItem.Enabled = False
				AccountIdentificationMenuItem.Enabled = False

			Else
				' With multi-account off, the filters are unlocked and account identification
				' depends on the plugin query below.
				MultiAccountMenuItem.Image = Nothing
				MultiAccountMenuItem.CheckState = CheckState.Unchecked

				'Verouillage des filtres
				FilterOption1MenuItem.Enabled = True
				FilterOption2MenuItem.Enabled = True
				FilterOption3MenuItem.Enabled = True
				FilterOption4MenuItem.Enabled = True
				FilterOption5MenuItem.Enabled = True
				FilterOption6MenuItem.Enabled = True

				'Filtre multi-account
				If CType(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, SC.lMasterDialogues), SC.setsuMasterDialoguesDlgIds.GetMultiAccountStatus, SC.setsuMasterDialoguesFct.DALRELIAIdentification, New Object() {SC.setsuMasterDialoguesDlgIds.MultiAccountStatusArgument}), IntPtr) = IntPtr.Zero Then
					' Account identification is enabled only when the plugin function returns
					' IntPtr.Zero for the multi-account status argument; any other value disables
					' it.
					AccountIdentificationMenuItem.Enabled = True
				Else
					AccountIdentificationMenuItem.Enabled = False
				End If

			End If

			'Transaction selectionnée
			Dim oTC As TCCompare = CType(CompareStatusLabel.Tag, TCCompare)
			' The label's Tag must hold a TCCompare. Compare needs valid input, and Validate also
			' needs a gap of exactly zero, so a gap of 0.01 leaves Validate disabled.
			If oTC.bInputOK Then

				CompareMenuItem.Enabled = True

				If oTC.dcGap = 0 Then
					ValidateCompareMenuItem.Enabled = True
				Else
					ValidateCompareMenuItem.Enabled = False
				End If

			Else

				CompareMenuItem.Enabled = False

				ValidateCompareMenuItem.Enabled = False

			End If

			'Ligne sélectionnée
			Dim oDGV As DataGridView

			Dim sDateColumn As String
			' The future grid is used only while it has focus, and its rows are located by value
			' date; otherwise the current grid and real date are used, matching EditTransaction.
			If FutureDataGridView.Focused Then
				oDGV = FutureDataGridView
				sDateColumn = GC.s1_DateValue
			Else
				oDGV = CurrentDataGridView
				sDateColumn = GC.s1_DateReal
			End If

			If oDGV.SelectedRows.Count > 0 Then

				'Actions sur une ligne
				RowActionsMenuItem.Enabled = True
				ModifyMenuItem.Enabled = True
				CopyMenuItem.Enabled = True

				'Enable splitting line
				Dim oDataRow As DataRow = BddMod.DGV_Get_DataRowSelected(oDGV, sDateColumn)
				' Split is disabled only when a row is found and its amount is zero; if no row is
				' returned, Split stays enabled.
				If oDataRow IsNot Nothing AndAlso CType(oDataRow(GC.s1_Amount), Decimal) = 0 Then
					SplitMenuItem.Enabled = False
				Else
					SplitMenuItem.Enabled = True
				End If

				'If selected account is not a Checking account and Cross account transactions exists then enable
				If oDataRow IsNot Nothing AndAlso
					oDataRow(GC.s1_KindLink) IsNot DBNull.Value AndAlso
					CInt(oDataRow(GC.s1_KindLink)) <> 1 AndAlso
					oDataRow(GC.s1_IdLinkCrossAccount) IsNot DBNull.Value AndAlso
					CInt(oDataRow(GC.s1_IdLinkCrossAccount)) > 0 Then

					' Enabled only when KindLink is present and not 1 and the cross-account link
					' id is positive. For example KindLink 2 with link id 15 enables it, while
					' KindLink 1 or link id 0 disables it.
					CrossAccountMenuItem.Enabled = True

				Else

					CrossAccountMenuItem.Enabled = False

				End If

			Else

				'Actions sur ligne unique
				RowActionsMenuItem.Enabled = False
				CrossAccountMenuItem.Enabled = False
				ModifyMenuItem.Enabled = False
				CopyMenuItem.Enabled = False
				SplitMenuItem.Enabled = False

			End If

			'Actions sur les lignes
			If CurrentDataGridView.RowCount + FutureDataGridView.RowCount > 0 Then
				' All-rows actions need at least one row in either grid; both grids empty disables
				' them.
				AllRowsMenuItem.Enabled = True
			Else
				AllRowsMenuItem.Enabled = False
			End If


		Catch ex As Exception
			BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GC.s6_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

#End Region ' Opening

#Region " DropDownClosed"

	Private Sub ActionsMenu_DropDownClosed(sender As System.Object, e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)

		' Pumps pending window messages so the form can repaint once the dropdown has closed.
		Application.DoEvents()

	End Sub

#End Region ' DropDownClosed

#Region " ToolStripItems "

	Private Sub AddTransaction()

		Try

			' Asks the identification plugin how many accounts exist; with zero accounts, only an
			' information message is shown.
			Dim iNbrAccountExist As Integer = CInt(BddMod.Run_FunctionStaticFromPlugin(
				Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, SC.lMasterDialogues), SC.setsuMasterDialoguesFct.DALRELIAIdentification),
				SC.setsuMasterDialoguesDlgIds.GetNumberOfAccounts, SC.setsuMasterDialoguesFct.GetNumberOfAccounts, Nothing))

			If iNbrAccountExist > 0 Then

				'Get AccountHolder from Accountbook plugin
				Dim oAccountHolder As AccountHolder = Nothing
				Dim oAccountHolderSelected As AccountHolder()
				' oAccountHolder is set only when the account book plugin returns exactly one
				' checked holder.
				oAccountHolderSelected = CType(BddMod.Get_Plugin(SC.setsuAccountBookPluginID, True).ReturnCheckedItem(Nothing), AccountHolder())
				If oAccountHolderSelected IsNot Nothing AndAlso oAccountHolderSelected.Length = 1 Then oAccountHolder = oAccountHolderSelected(0)

				' Cumulative accounts cannot receive transactions, so the dialog is skipped and a
				' message is shown.
				If oAccountHolder.Kind <> AType.Cumul Then

					'Create transaction
					Dim oTransaction As New Transaction With {.iIdAccount = oAccountHolder.iIdAccount}

					'Show Transaction Columns dialog
					Dim oFTC As New F_TC With {.eFormType = FormType.Add, .oHandleParent = Handle}

					'Add Transaction
					oFTC.Add(oTransaction)

					Application.DoEvents()

					' An archived new transaction turns on the archived filter item.
					' bGlobalInProgress is True only for the duration of that check change.
					If oTransaction.bArchived AndAlso Not FilterArchivedMenuItem.Checked Then
						AccountBookVariable.bGlobalInProgress = True
						FilterArchivedMenuItem.Checked = True
						AccountBookVariable.bGlobalInProgress = False
					End If

					'Refresh
					Update_PluginData(RefreshType.Full_List, String.Empty)
				Else
					oMsg.ShowDialog(oRM.GetString(GC.s11_CantAddOrModTransactionOnCumulativeAccount), oRM.GetString(GC.s2_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			Else
				oMsg.ShowDialog(oRM.GetString(GC.s10_NoAccountDefined), oRM.GetString(GC.s2_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch exp As Exception
			BddMod.oMsg.ShowDialog(exp.Message & Environment.NewLine & exp.StackTrace, GC.s6_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

	''' <summary>
	''' Serves the modify, copy and split commands chosen by eFormType. It loads the selected row
	''' into a Transaction, opens F_TC.ModifyCopy, then refreshes the lists and reselects the row
	''' when it still belongs to the same grid.
	''' </summary>
	Private Sub EditTransaction(eFormType As FormType)

		Try

			'DataGridView focused
			Dim oDGV As DataGridView
			Dim sDateColumn As String
			If FutureDataGridView.Focused Then

				oDGV = FutureDataGridView
				sDateColumn = GC.s1_DateValue

			Else

				oDGV = CurrentDataGridView
				sDateColumn = GC.s1_DateReal

			End If

			'Get DataRowselected
			Dim oDataRow As DataRow = BddMod.DGV_Get_DataRowSelected(oDGV, sDateColumn)

			If oDataRow IsNot Nothing Then

				' The grid row is swapped for the row in the main Transaction table found by its
				' IdTransaction key, so every column read below comes from the dataset.
				oDataRow = BddMod.oDataSetMain.Tables(GC.s1_Transaction).Rows.Find(CInt(oDataRow(GC.s1_IdTransaction)))

				Dim oAccountHolder As AccountHolder = BddMod.Get_AccountData(CInt(oDataRow(GC.s1_IdAccount)))

				'Cumulative Transaction
				If oAccountHolder.Kind <> AType.Cumul Then

					'Modify/Copy/Split
					If CInt(oDataRow(GC.s1_KindTransaction)) <> 0 OrElse eFormType <> FormType.Split Then

						' Reached unless a split is requested on a transaction whose kind is 0;
						' that case falls through to the cross-account message in the Else branch.
						Dim bContinue As Boolean = True

						'Split
						If eFormType = FormType.Split AndAlso oDataRow(GC.s1_KindLink) IsNot DBNull.Value Then

							' Split on a linked transaction needs confirmation, with No as the
							' default button. Check links always ask, and cross-account links ask
							' unless the account is a fixed deposit. Answering No cancels the
							' edit.
							Select Case CType(oDataRow(GC.s1_KindLink), TCLinkType)

								Case TCLinkType.Check

									' Deselection on focus loss is suspended while the modal
									' message is up, then restored.
									AccountBookVariable.bDeSelectOnLostFocusMain = False
									If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(GC.s11_CantSplitTransactionCheckCheque) & Environment.NewLine & Environment.NewLine & BddMod.oRM.GetString(GC.s11_ConfirmToContinue), BddMod.oRM.GetString(GC.s2_Information), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then bContinue = False
									AccountBookVariable.bDeSelectOnLostFocusMain = True

								Case TCLinkType.CrossAccounts

									AccountBookVariable.bDeSelectOnLostFocusMain = False
									'Fixed Deposits
									If oAccountHolder.Kind <> AType.Fixed_Deposit AndAlso BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(GC.s11_CantSplitTransactionCrossAccountsCheque) & Environment.NewLine & Environment.NewLine & BddMod.oRM.GetString(GC.s11_ConfirmToContinue), BddMod.oRM.GetString(GC.s2_Information), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then bContinue = False
									AccountBookVariable.bDeSelectOnLostFocusMain = True

							End Select

						End If

						'Continue or not
						If bContinue Then

							Application.DoEvents()

							'Create transaction
							Dim oTransaction As New Transaction

							'Link informations
							If eFormType = FormType.Copy Then

								' Only a copy carries over links, validation, comparison and
								' archive flags, the compare date and the import id. Modify and
								' split leave these at the Transaction defaults.
								If oDataRow(GC.s1_KindLink) IsNot DBNull.Value Then oTransaction.IdKind = CType(oDataRow(GC.s1_KindLink), TCLinkType)
								If oDataRow(GC.s1_IdLinkCrossAccount) IsNot DBNull.Value Then oTransaction.iIdLinkTransaction = CInt(oDataRow(GC.s1_IdLinkCrossAccount))
								If oDataRow(GC.s1_IdLinkCheckCashing) IsNot DBNull.Value Then oTransaction.iIdLinkTCP = CInt(oDataRow(GC.s1_IdLinkCheckCashing))

								oTransaction.bValidated = CBool(oDataRow(GC.s1_Validated))
								oTransaction.bCompared = CBool(oDataRow(GC.s1_Compared))
								oTransaction.bArchived = CBool(oDataRow(GC.s1_Archived))
								If oDataRow(GC.s1_DateCompared) IsNot DBNull.Value Then oTransaction.dDateCompared = CDate(oDataRow(GC.s1_DateCompared))

								If oDataRow(GC.s1_IdImport) IsNot DBNull.Value Then oTransaction.stIdImport = oDataRow(GC.s1_IdImport).ToString

							End If

							' Id, account, kind and the remaining fields below are copied in every
							' mode.
							oTransaction.iIdTransaction = CInt(oDataRow(GC.s1_IdTransaction))
							oTransaction.iIdAccount = CInt(oDataRow(GC.s1_IdAccount))
							oTransaction.Kind = CType(oDataRow(GC.s1_KindTransaction), TCType)
							If oDataRow(GC.s1_IdCB) IsNot DBNull.Value Then oTransaction.iIdCB = CInt(oDataRow(GC.s1_IdCB))
							If oDataRow(GC.s1_IdCH) IsNot DBNull.Value Then oTransaction.iIdCH = CInt(oDataRow(GC.s1_IdCH))

							' The decryptor is built from the string ids for 0 and for the
							' transaction's account, so encrypted text is read per account.
							Dim oED As New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(oTransaction.iIdAccount, Integer.MaxValue))

							'Decrypte datas
							Dim sTxtEncrypted As String
							sTxtEncrypted = oDataRow(GC.s1_ChequeCrypted).ToString
							' Empty text leaves the decrypted field unset. A failed decryption is
							' replaced by the localized unknown text, so one bad field does not
							' abort the edit; the link and note fields below work the same way.
							If sTxtEncrypted <> String.Empty Then
								Try
									oTransaction.stChequeDecrypted = oED.DecryptData(sTxtEncrypted)
								Catch ex As Exception
									oTransaction.stChequeDecrypted = BddMod.oRM.GetString(GC.s6_Unknown)
								End Try
							End If

							oTransaction.dDateReal = CDate(oDataRow(GC.s1_DateReal))
							oTransaction.dDateValue = CDate(oDataRow(GC.s1_DateValue))
							oTransaction.dcAmount = CDec(oDataRow(GC.s1_Amount))
							If oDataRow(GC.s1_IdThirdParty) IsNot DBNull.Value Then oTransaction.iIdThirdParty = CInt(oDataRow(GC.s1_IdThirdParty))
							oTransaction.iIdCategory = CInt(oDataRow(GC.s1_IdCategory))

							sTxtEncrypted = oDataRow(GC.s1_LinkCrypted).ToString
							If sTxtEncrypted <> String.Empty Then
								Try
									oTransaction.stLinkDecrypted = oED.DecryptData(sTxtEncrypted)
								Catch ex As Exception
									oTransaction.stLinkDecrypted = BddMod.oRM.GetString(GC.s6_Unknown)
								End Try
							End If

							sTxtEncrypted = oDataRow(GC.s1_NoteCrypted).ToString
							If sTxtEncrypted <> String.Empty Then
								Try
									oTransaction.stNoteDecrypted = oED.DecryptData(sTxtEncrypted)
								Catch ex As Exception
									oTransaction.stNoteDecrypted = BddMod.oRM.GetString(GC.s6_Unknown)
								End Try
							End If

							'Modify Transaction
							Dim oFTC As New F_TC With {.eFormType = eFormType, .oHandleParent = Handle}
							AccountBookVariable.bDeSelectOnLostFocusMain = False
							' The deselect flag is held False for the whole dialog and set back
							' right after it closes.
							oFTC.ModifyCopy(oTransaction, False, False, 0D, True)
							AccountBookVariable.bDeSelectOnLostFocusMain = True

							Application.DoEvents()

							If oTransaction.bArchived AndAlso Not FilterArchivedMenuItem.Checked Then
								AccountBookVariable.bGlobalInProgress = True
								FilterArchivedMenuItem.Checked = True
								AccountBookVariable.bGlobalInProgress = False
							End If

							'Retrieve last position of the scrolling
							Dim iRowCurrent As Integer = CurrentDataGridView.FirstDisplayedScrollingRowIndex
							Dim iRowFuture As Integer = FutureDataGridView.FirstDisplayedScrollingRowIndex

							'Update data
							FutureDataGridView.SuspendLayout()

							' The full refresh runs while layout of the future grid is suspended.
							Update_PluginData(RefreshType.Full_List, String.Empty)

							FutureDataGridView.ResumeLayout()

							'Selected line
							If oTransaction.dDateValue <= Date.Today AndAlso oDGV Is CurrentDataGridView Then
								' Reselection happens only if the value date still places the row
								' in its original grid: today or earlier for the current grid,
								' later for the future grid. A future row edited to yesterday is
								' not reselected.
								BddMod.DGV_SelectLineFromId(oTransaction.iIdTransaction.ToString, CurrentIdTransactionColumn.Index, CurrentDataGridView, iRowCurrent)
							End If

							If oTransaction.dDateValue > Date.Today AndAlso oDGV Is FutureDataGridView Then
								BddMod.DGV_SelectLineFromId(oTransaction.iIdTransaction.ToString, FutureIdTransactionColumn.Index, FutureDataGridView, iRowFuture)
							End If

						End If

					Else
						AccountBookVariable.bDeSelectOnLostFocusMain = False
						BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(GC.s11_CantModifyCrossAccountTransaction), BddMod.oRM.GetString(GC.s2_Information), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
						AccountBookVariable.bDeSelectOnLostFocusMain = True
					End If

				Else

					BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(GC.s11_CantAddOrModTransactionOnCumulativeAccount), BddMod.oRM.GetString(GC.s2_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

				End If

			End If

		Catch ex As Exception
			' Restores the flag in case the exception was thrown while it was False around a
			' dialog.
			AccountBookVariable.bDeSelectOnLostFocusMain = True
			BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GC.s6_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

#End Region ' ToolStripItems

#End Region ' Events

End Class
