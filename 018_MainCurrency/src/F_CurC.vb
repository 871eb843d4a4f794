' A currency converter window that converts the source amount into the target currency at the
' rates in force on the picked date. Open fills both currency combos, sizes the form and shows it.
' Date and currency changes go through RefreshScreen, which looks up both rates and then calls
' CalculateAmountTarget. Amount changes and the swap button go straight to CalculateAmountTarget
' with the cached rates. While code changes the date picker or the combos, the shared
' bGlobalInProgress flag is set, so the change events it raises make RefreshScreen return at once.
Imports System.Windows.Forms
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.BddEnum
Imports GesFineClass
Imports MainCurrency.CurrencyVariable
Imports System.Drawing

Public Class F_CurC

    'Handle of parent form
    Public oHandleParent As IntPtr
    'Size Initial before scaling
    Private iSzIniWidth As Integer
    Private iSzIniHeight As Integer


	''' <summary>
	''' Rates of the selected currencies: 1 for the base currency cCurrencySymbol, otherwise looked
	''' up by RefreshScreen. Btn_Swap exchanges them. Zero in either makes CalculateAmountTarget
	''' blank the result.
	''' </summary>
	Private dValueSource As Decimal
	Private dValueTarget As Decimal

    ''' <summary>
    '''     Open Form and init 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Open()
        Try
            'Utilisation de la méthode pour executer n'importe quelle sub static d'un plugin
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, cFile_PluginDllBdd), cNamespace_BddMod, "IniRes_Instance", DirectCast(New Object() {oRM.GetString("Bdd"), True}, Object()))

            ' Handlers are wired before the combos are filled, so filling them already raises
            ' SelectedIndexChanged into RefreshScreen.
            Call Me.AddHandlerControlMain()
            Call Me.Init_FormControlData(Me)
            Call Me.Init_FormControlOther(Me)

            'Liste currencies
            Dim sPriceFormatCurrencySymbol As String
            sPriceFormatCurrencySymbol = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, cFile_PluginDllBdd), cNamespace_BddMod, "Get_UserInfoGobalVar", Nothing).ToString
            ' The symbol from the plugin is passed to both combos, or an empty string when there
            ' is none.
            If sPriceFormatCurrencySymbol <> String.Empty Then
				BddMod.Get_CurrencyCombo(Me.CB_CurSource, False, sPriceFormatCurrencySymbol, bGlobalInProgress)
                BddMod.Get_CurrencyCombo(Me.CB_CurTarget, False, sPriceFormatCurrencySymbol, bGlobalInProgress)
			Else
                BddMod.Get_CurrencyCombo(Me.CB_CurSource, False, String.Empty, bGlobalInProgress)
                BddMod.Get_CurrencyCombo(Me.CB_CurTarget, False, String.Empty, bGlobalInProgress)
			End If


            'Init size scale
            Me.Size = New Size(iSzIniWidth, iSzIniHeight)
            ' Focus starts on the amount, whose Enter handler selects its whole content.
            Me.NUD_AmountSource.Select()

            ' Computes the first result before the form is shown. With no currency selected, the
            ' target box stays empty.
            Call RefreshScreen()

            Me.Show()
        Catch ex As Exception
            ' Cleared here so a failed open doesn't leave later refreshes blocked.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub AddHandlerControlMain()
        Try

            ' Created is only False before the window handle exists, so calling Open again on a
            ' live form doesn't attach every handler a second time.
            If Me.Created = False Then

                AddHandler Me.Load, AddressOf Me.Form_Load
                AddHandler Me.FormClosing, AddressOf Me.Form_Closing			'TopMost
                AddHandler Me.FormClosed, AddressOf Me.Form_Closed				'TopMost

                AddHandler Me.DTP_Date.KeyPress, AddressOf Me.DTP_Date_KeyPress

                AddHandler Me.NUD_AmountSource.ValueChanged, AddressOf Me.NUD_AmountSource_ValueChanged
                AddHandler Me.NUD_AmountSource.KeyPress, AddressOf Me.NUD_AmountSource_KeyPress
                AddHandler Me.NUD_AmountSource.KeyDown, AddressOf Me.Form_KeyDown
                AddHandler Me.NUD_AmountSource.Enter, AddressOf Me.NUD_AmountSource_Enter	'Pour selecetionner la totalité du contenu de la zone de text.

                AddHandler Me.CB_CurSource.SelectedIndexChanged, AddressOf Me.CB_CurSource_SelectedIndexChanged
                AddHandler Me.CB_CurSource.KeyDown, AddressOf Me.Combo_KeyDown

                AddHandler Me.CB_CurTarget.SelectedIndexChanged, AddressOf Me.CB_CurTarget_SelectedIndexChanged
                AddHandler Me.CB_CurTarget.KeyDown, AddressOf Me.CB_CurTarget_KeyDown

                AddHandler Me.Btn_Swap.Click, AddressOf Me.Btn_Swap_Click

                AddHandler Me.DTP_Date.ValueChanged, AddressOf Me.DTP_Date_ValueChanged

                AddHandler Me.Cancel.Click, AddressOf Me.Cancel_Click

            End If


        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    '''     initialise les textes de la form
    ''' </summary>
    Private Function Init_FormControlData(ByVal ofrm As F_CurC) As Boolean
        ' Errors are swallowed and reported only through the return value, which Open does not
        ' read.
        Try

            ofrm.Text = oRM.GetString("CurrencyConverter")
            ofrm.L_AsOf.Text = oRM.GetString("AsOfDate")

            Dim oToolTip As New System.Windows.Forms.ToolTip
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(ofrm.Btn_Swap, oRM.GetString("SwapCurrency"))

            ' The leading ampersand makes the first letter of the caption the button's access key.
            ofrm.Cancel.Text = "&" & oRM.GetString("Close")

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    '''     initialise l'aspect de la form
    ''' </summary>
    Private Function Init_FormControlOther(ByVal ofrm As F_CurC) As Boolean
        Try

            ofrm.Icon = oIconLogoGesFine
            ofrm.Font = oFontMain
            ' Set_ScaleVariableForm receives the two size fields, which Open and Form_Load read
            ' after this call.
            Call Set_ScalePanel(ofrm, ofrm.Controls, Nothing)
            'Calcul taille form and control scale
            Call Set_ScaleVariableForm(ofrm, 415, 170, Me.iSzIniWidth, Me.iSzIniHeight)


            ' The editable and result controls get a bold variant of the main font, built from its
            ' name, size and existing style.
            ofrm.DTP_Date.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            ofrm.NUD_AmountSource.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            ofrm.NUD_AmountSource.ForeColor = GesFineColor.ColorTextSelect

            ofrm.CB_CurSource.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            ofrm.TB_AmountTarget.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            ofrm.TB_AmountTarget.BackColor = SystemColors.Control
            ofrm.TB_AmountTarget.ForeColor = GesFineColor.ColorTextValue

            ofrm.CB_CurTarget.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            ' The equals label uses the main font enlarged by 6 points.
            ofrm.L_Egal.Font = New System.Drawing.Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size + 6.0!, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            ofrm.Btn_Swap.Image = BddMod.oIcon.ImageList_generic.Images(BddMod.cIconEXTERNAL16)

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' The scaled initial size is also the smallest size the user can drag the form to.
            Me.MinimumSize = New Size(iSzIniWidth, iSzIniHeight)
            Me.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "", String.Empty)

            'Utilisation de la méthode pour executer n'importe quelle sub static d'un plugin
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, cFile_PluginDllBdd), cNamespace_BddMod, "InitControl", New Object() {True})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' The same helper runs on closing with True and after closing with False, each time with
        ' the parent handle.
        Call CloseFormTopMost(sender, Me.oHandleParent, True)

    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Call CloseFormTopMost(sender, Me.oHandleParent, False)
    End Sub

    Private Sub RefreshScreen()
        Try
            ' Skipped while code is changing the date or combos, which keeps the date change below
            ' from re-entering this method.
            If Not bGlobalInProgress Then

                Dim dDateSource, dDateTarget As DateTime
                dDateSource = (Me.DTP_Date.Value).Date
                dDateTarget = (Me.DTP_Date.Value).Date

                Dim oTimeSpan As TimeSpan

				' With no selection, the date becomes Nothing (DateTime.MinValue). That marks the
				' side as missing and later blanks the result.
				If Me.CB_CurSource.SelectedIndex > -1 Then
					If Me.CB_CurSource.SelectedItem.ToString = cCurrencySymbol Then
						dValueSource = 1
					Else
                        dValueSource = Get_CurrencyValueDateInfOrEgal(Me.CB_CurSource.SelectedItem.ToString, dDateSource, True)
					End If
				Else
					dDateSource = Nothing
				End If

				If Me.CB_CurTarget.SelectedIndex > -1 Then
					If Me.CB_CurTarget.SelectedItem.ToString = cCurrencySymbol Then
						dValueTarget = 1
					Else
                        dValueTarget = Get_CurrencyValueDateInfOrEgal(Me.CB_CurTarget.SelectedItem.ToString, dDateTarget, True)
					End If
				Else
					dDateTarget = Nothing
				End If

				' When both dates still equal the picker date, no realignment is needed, so the
				' flag set and date update are skipped.
				If dDateSource = Me.DTP_Date.Value.Date AndAlso dDateTarget = Me.DTP_Date.Value.Date Then
					'The verification could be done in CB_CurSource_SelectedIndexChanged() or CB_CurTarget_SelectedIndexChanged() event
					'but it's in this part of code for test
					GoTo execute
				End If

				' Compares the two rate dates. For example, a source at the 10th and a target at
				' the 12th give -2 days, so the picker moves to the 10th and the target rate is
				' read again for that date.
				oTimeSpan = dDateSource - dDateTarget
				bGlobalInProgress = True

				' A missing side's MinValue makes the span huge. The Nothing checks then stop the
				' picker from being set to that value.
				Select Case oTimeSpan.Days
					Case 0
						If Not dDateSource = Nothing Then
							Me.DTP_Date.Value = dDateSource
						End If
					' The source date is the earlier one, so both sides are aligned on it. Here a
					' non-empty source date means the target date is later than MinValue, so a
					' target currency is selected.
					Case Is < 0
						If Not dDateSource = Nothing Then
							Me.DTP_Date.Value = dDateSource
							'Target date is updating here but currency is not changed, so and "as-es" dValueTarget will be update now
							dDateTarget = dDateSource
							If Me.CB_CurTarget.SelectedItem.ToString = cCurrencySymbol Then
								dValueTarget = 1
							Else
                                dValueTarget = Get_CurrencyValueDateInfOrEgal(Me.CB_CurTarget.SelectedItem.ToString, dDateTarget, True)
							End If

						End If
					' The target date is the earlier one, so the picker and the source rate move
					' to it instead.
					Case Is > 0
						If Not dDateTarget = Nothing Then
							Me.DTP_Date.Value = dDateTarget
							dDateSource = dDateTarget
							If Me.CB_CurSource.SelectedItem.ToString = cCurrencySymbol Then
								dValueSource = 1
							Else
                                dValueSource = Get_CurrencyValueDateInfOrEgal(Me.CB_CurSource.SelectedItem.ToString, dDateSource, True)
							End If
						End If
				End Select

				' Not reached on an exception; the Catch clears the flag in that case.
				bGlobalInProgress = False
execute:
				' Converts only when both currencies are selected. Otherwise the result box is
				' cleared.
				If Not dDateSource = Nothing AndAlso Not dDateTarget = Nothing Then
					CalculateAmountTarget()
				Else
					Me.TB_AmountTarget.Text = String.Empty
				End If
			End If

		Catch ex As Exception
			bGlobalInProgress = False
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

    End Sub

    Private Sub CalculateAmountTarget()
        Try
            ' Guards the division, and also blanks the result when a lookup returned 0.
            If dValueSource <> 0 AndAlso dValueTarget <> 0 Then
                Dim dAmount As Decimal
                ' The amount is scaled by target rate over source rate. For example, 100 with
                ' source rate 2 and target rate 0.5 gives 100 x 0.5 / 2 = 25.
                dAmount = (Me.NUD_AmountSource.Value * dValueTarget) / dValueSource
                ' The number of decimals comes from NbDecimalDigitSignificant with 5 as its second
                ' argument.
                Me.TB_AmountTarget.Text = BddMod.FormatNumber_Transaction(dAmount, BddMod.NbDecimalDigitSignificant(dAmount, 5), 0, True, False)
            Else
                Me.TB_AmountTarget.Text = String.Empty
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DTP_Date_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any date change re-reads both rates and may move the picker back to the date the rates
        ' share.
        RefreshScreen()

    End Sub

    Private Sub DTP_Date_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call TB_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_AmountSource_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Formats the control before recalculating. The cached rates are reused with no new
        ' lookup.
        Call NUD_Format_Transaction(Me.NUD_AmountSource, 15, 0, bGlobalInProgress)
        CalculateAmountTarget()
    End Sub

    Private Sub NUD_AmountSource_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Keystrokes in the amount go through NUD_KeyDecimalSeparator.
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Also wired only to the amount's KeyDown, despite the name.
        Call NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_AmountSource_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        'On entre dans la zone de text

        Call NUD_Select(Me.NUD_AmountSource, FormType.FormMain)

    End Sub

    Private Sub CB_CurSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A new source currency needs a fresh rate lookup and a possible date realignment.
        RefreshScreen()

    End Sub

    Private Sub Combo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_CurTarget_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshScreen()

    End Sub

    Private Sub CB_CurTarget_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call CB_KeyEnterToTab(e)
    End Sub

    Private Sub Btn_Swap_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim iTemp As Integer
            ' Indexes are saved first because setting the first combo would otherwise lose the
            ' value needed for the second.
            iTemp = CB_CurSource.SelectedIndex      'sauvegarde current SelectedIndex cCurrencySymbol of CB_CurSource
            Dim iTemp2 As Integer
            iTemp2 = CB_CurTarget.SelectedIndex    'sauvegarde current SelectedIndex cCurrencySymbol of CB_CurTarget

			' Rates are saved because RefreshScreen is blocked during the swap and won't re-read
			' them.
			Dim dTempSource, dTempTarget As Decimal
			dTempSource = dValueSource
			dTempTarget = dValueTarget

            ' Both SelectedIndexChanged events fire during the swap, and this flag makes
            ' RefreshScreen return without recalculating half-swapped state.
            bGlobalInProgress = True        'To avoid Calculation --> CB_CurSource_SelectedIndexChanged does not execute any code
            'Switch currencies
            CB_CurSource.SelectedIndex = iTemp2     'Assigned Current SelectedIndex cCurrencySymbol of CB_CurTarget to CB_CurSource
            CB_CurTarget.SelectedIndex = iTemp      'Assigned Current SelectedIndex cCurrencySymbol of CB_CurSource to CB_CurTarget
            bGlobalInProgress = False       'Now you can calculate the variable amount for Swapping currencies

			' Swapping the cached rates gives the reverse conversion on the current date without a
			' lookup. The date picker is left as it is.
			dValueSource = dTempTarget
			dValueTarget = dTempSource
            Call CalculateAmountTarget()
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cTextInformation, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

End Class
