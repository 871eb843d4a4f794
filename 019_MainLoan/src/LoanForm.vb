Imports System.Drawing
Imports System.Windows.Forms
Imports GesFineBdd

Partial Public Class LoanForm

#Region " VARIABLE "

    ''' <summary> 
    ''' oHandleParent est un pointeur vers la form parent
    ''' et sera remplacer par le HWND du child
    ''' </summary>
    ''' <remarks></remarks>
    Public oHandleParent As IntPtr

    'Ensemble des variables servant à gérer dynamiquement les objets / Font
    ''' <summary>Contient la valeur initiale de la Form Largeur</summary>
    Private SaveInitFormWidth As Integer
    ''' <summary>Contient la valeur initiale de la Form Hauteur</summary>
    Private SaveInitFormHeight As Integer

#End Region

#Region "PROPRIETES ET METHODES PUBLIQUES"

    ''' <summary> 
    ''' Ouverture de la form LoanForm
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Open()

        ' The order here matters. The handlers are attached before the stored rate is written into
        ' AnnualRateInput, so its ValueChanged runs while bGlobalInProgress is True and no
        ' calculation happens yet. The flag is cleared before KindCombo is filled, so changes from
        ' the combo onwards run Calcul_Process. The form size is set from SaveInitFormWidth and
        ' SaveInitFormHeight only after Set_LoanTranslateControlProperty, which passes those
        ' fields to Set_ScaleVariableForm. LoanForm_Load runs during Me.Show and reads the same
        ' two fields.
        Try

            'Chargement des textes de la form (nécessite une vérification pour voir s'il existe une fichier resources XML)
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PLUGIN_NAME), PLUGIN_NAME_SPACE, "Load_ReportResponsibleEnterprise", New Object() {oRM.GetString("PLUGIN_SCreatLn"), True})

            'Evenements des objets de la form
            AddHandles()

            'On charge tous les textes de la form 
            Set_LoanTranslateControlText(Me)

            'Propriétés des objets de la form
            Set_LoanTranslateControlProperty(Me)

            'Redimensionnement de la form
            Me.Size = New Size(SaveInitFormWidth, SaveInitFormHeight)

            'Indicateur de chargement en cours
            bGlobalInProgress = True

            'Lecture du taux d'interet mémorisé
            AnnualRateInput.Value = Convert.ToDecimal(GetXml_KeyDouble(XmlDocReference, DEFAULT_RATEANNUAL, MsgDefault))

            'Fin du chargement
            bGlobalInProgress = False

            'Chargement du combo des types d'échéance
            Get_LoanKindInstalmentCombo(KindCombo, WS00, LnInstalmentType.BeginingMonth, bGlobalInProgress)

            'On place le focus 
            CancelButton.Select()

            'On affiche la form
            Me.Show()

        Catch ex As Exception

            'Fin du chargement
            bGlobalInProgress = False

            'message d'erreur
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgDefault, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region " PROPRIETES ET METHODES PRIVEES"

    ''' <summary> 
    '''  Ensemble des evenements de toutes les objets de la form LoanForm(Form Object / Control Object)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddHandles()

        Try
            ' Handlers are attached only before the window handle exists, so calling Open again on
            ' a form already shown does not attach them a second time. A second set of handlers
            ' would run every calculation twice.
            If Not Me.Created Then

                'Evenement des objets(Form Object / Control Object)
                AddHandler Me.Load, AddressOf LoanForm_Load
                ' FormClosing and FormClosed both call CloseFormTopMost, first with True and then
                ' with False.
                AddHandler Me.FormClosing, AddressOf LoanForm_FormClosing
                AddHandler Me.FormClosed, AddressOf LoanForm_FormClosed
                AddHandler CancelButton.Click, AddressOf CancelButton_Click
                AddHandler AnnualRateInput.ValueChanged, AddressOf AnnualRateInput_ValueChanged
                AddHandler AnnualRateInput.KeyPress, AddressOf AnnualRateInput_KeyPress
                AddHandler AnnualRateInput.KeyDown, AddressOf AnnualRateInput_KeyDown
                AddHandler AnnualRateInput.Enter, AddressOf AnnualRateInput_Enter
                AddHandler NbMonthInput.ValueChanged, AddressOf NbMonthInput_ValueChanged
                AddHandler NbMonthInput.KeyDown, AddressOf NbMonthInput_KeyDown
                AddHandler NbMonthInput.Enter, AddressOf NbMonthInput_Enter
                AddHandler AmountMonthInput.ValueChanged, AddressOf AmountMonthInput_ValueChanged
                AddHandler AmountMonthInput.KeyPress, AddressOf AmountMonthInput_KeyPress
                AddHandler AmountMonthInput.KeyDown, AddressOf AmountMonthInput_KeyDown
                AddHandler AmountMonthInput.Enter, AddressOf AmountMonthInput_Enter
                AddHandler AmountBorrowedInput.ValueChanged, AddressOf AmountBorrowedInput_ValueChanged
                AddHandler AmountBorrowedInput.KeyPress, AddressOf AmountBorrowedInput_KeyPress
                AddHandler AmountBorrowedInput.KeyDown, AddressOf AmountBorrowedInput_KeyDown
                AddHandler AmountBorrowedInput.Enter, AddressOf AmountBorrowedInput_Enter
                AddHandler KindCombo.SelectedIndexChanged, AddressOf KindCombo_SelectedIndexChanged
                AddHandler KindCombo.KeyDown, AddressOf KindCombo_KeyDown

            End If

        Catch ex As Exception

            'message d'erreur
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgDefault, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary> 
    ''' Chargement des textes de tous les objets de la form LoanForm
    ''' </summary>
    ''' <param name="Form">LoanForm Form Object</param>
    ''' <returns>True = Traitement Ok / False Traitement echec</returns>
    ''' <remarks></remarks>
    Private Function Set_LoanTranslateControlText(ByVal Form As LoanForm) As Boolean

        Try

            'Form Object
            Form.Text = oRM.GetString("textF_LnS")

            'Control Object
            Form.KnownSettingLabel.Text = oRM.GetString("textCount")
            Form.AnnualRateLabel.Text = oRM.GetString("textPeriodicRate")
            Form.L_NbMonth.Text = oRM.GetString("textNbInstalment")
            Form.L_AmountMonth.Text = oRM.GetString("textInstalmentAmount")
            Form.AmountBorrowedLabel.Text = oRM.GetString("textFormerPayment")
            Form.KindLabel.Text = oRM.GetString("textKind")
            Form.SettingSearchedLabel.Text = oRM.GetString("textSearchedSetting")
            ' The searched-side labels reuse the resource keys of the matching known-side labels,
            ' so each pair always shows the same text.
            Form.AmountSearchedLabel.Text = oRM.GetString("textFormerPayment")
            Form.AmountNoteSearchedLabel.Text = oRM.GetString("textAmountNoteSearched")
            Form.NbMonthSearchedLabel.Text = oRM.GetString("textNbInstalment")
            Form.NbMonthNoteSearchedLabel.Text = oRM.GetString("textNbMonthNoteSearched")
            Form.RateSearchedLabel.Text = oRM.GetString("textPeriodicRate")
            Form.RateSearchedNoteLabel.Text = oRM.GetString("textRateNoteSearched")
            ' The leading "&" makes the first letter of the translated text the button's Alt
            ' access key.
            Form.CancelButton.Text = "&" & oRM.GetString("textCancel")

            ' If a resource lookup fails, the method returns False at the first failing control,
            ' and the controls after it keep their designer text.
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary> 
    '''  Ensemble des properties(Size, Font, Color, dock, Anchor, ect...) de tous les objets de la Form LoanForm(Form Object / Control Object)
    ''' </summary>
    ''' <param name="Form">LoanForm Form Object</param>
    ''' <returns>True = Traitement Ok / False Traitement echec</returns>
    ''' <remarks></remarks>
    Private Function Set_LoanTranslateControlProperty(ByVal Form As LoanForm) As Boolean

        Try

            Form.Icon = oIconLogoGesFine
            Form.Font = oFontMain
            Set_ScalePanel(Form, Form.Controls, Nothing)

            Set_ScaleVariableForm(Form, 665, 300, SaveInitFormWidth, SaveInitFormHeight)

            'Form Object
            Form.AmountNoteSearchedLabel.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            Form.NbMonthNoteSearchedLabel.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            Form.RateSearchedNoteLabel.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            Form.AnnualRateInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.NbMonthInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.AmountMonthInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.AmountBorrowedInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.AmountSearchedBox.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.NbMonthSearchedBox.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.RateSearchedBox.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form.KnownSettingLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
            Form.SettingSearchedLabel.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))

            'Couleurs des objets (Form Object / Control Object)
            Form.MainSplit.Panel1.ForeColor = GesFineColor.ColorTextControl
            Form.AmountNoteSearchedLabel.ForeColor = SystemColors.ControlText
            Form.NbMonthNoteSearchedLabel.ForeColor = SystemColors.ControlText
            Form.RateSearchedNoteLabel.ForeColor = SystemColors.ControlText
            Form.AnnualRateInput.ForeColor = GesFineColor.ColorTextSelect

            Form.RateSearchedBox.BackColor = SystemColors.Control
            Form.RateSearchedBox.ForeColor = GesFineColor.ColorTextSelect

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

#Region " COMMAND BUTTON"

    ''' <summary> 
    ''' Succés du chargement de la form LoanForm
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoanForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Open has filled the size fields before Show raises Load, so this minimum is the initial
        ' size and the window cannot be shrunk below it.
        Try

            'Size par defaut de la form
            Me.MinimumSize = New Size(SaveInitFormWidth, SaveInitFormHeight)

            'Chargement du fichier d'aide associé à la form
            HelpSource.HelpNamespace = GetXml_KeyString(XmlDocReference, WS05, String.Empty)

            'Chargement des textes de la form (nécessite une vérification pour voir s'il existe une fichier resources XML)
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PLUGIN_NAME), PLUGIN_NAME_SPACE, "Load_F_LnS", New Object() {True})

        Catch ex As Exception

            'message d'erreur
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgDefault, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary> 
    ''' About to close a form LoanForm
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub LoanForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        'Desactive ou active les barres de menu de la form frmMain
        CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    ''' <summary> 
    ''' Close form LoanForm
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub LoanForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try

            'Desactive ou active les barres de menu de la form frmMain
            CloseFormTopMost(sender, oHandleParent, False)

            'Libère la mémoire utilisée par les objets connexes de la form 
            If Not Nothing Is oDataSetMain Then
                ' WS00 is the same key that Open passes when filling KindCombo. That table is
                ' removed from the shared data set when this window closes.
                If Not oDataSetMain.Tables(WS00) Is Nothing Then
                    oDataSetMain.Tables.Remove(WS00)
                End If
            End If

        Catch ex As Exception
            'message d'erreur
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgDefault, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary> 
    ''' Calcul central des valeurs du prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Calcul_Process()

        Dim nbamount As Double
        ' ex is declared here rather than in each Catch so that both Catch clauses below share
        ' this one variable.
        Dim ex As Exception

        Try

            'Calcul Amount borrowed
            If Not bGlobalInProgress Then

                ' Each result below is computed from the three inputs it depends on and only when
                ' all three are above zero. When a condition is not met, that result box is left
                ' with whatever text it already had. Nothing is computed while bGlobalInProgress
                ' is set.
                If AnnualRateInput.Value > 0 AndAlso NbMonthInput.Value > 0 AndAlso AmountMonthInput.Value > 0 Then

                    ' The payment is negated so the borrowed amount comes out positive. For
                    ' example, at 12% a year with 12 payments of 100 due at the end of each month,
                    ' the result is 100 × (1 − 1.01^−12) / 0.01 = 1125.51. With payments due at
                    ' the start of each month it is 1125.51 × 1.01 = 1136.76.
                    AmountSearchedBox.Text = FormatNumber_Transaction( _
                                 CDec(Financial.PV((AnnualRateInput.Value / 100) / 12, CInt(NbMonthInput.Value), -AmountMonthInput.Value, 0, CInt(KindCombo.SelectedValue))), _
                                 2, 2, True, False)

                End If

                'Calcul du nombre de mois du prét
                If AnnualRateInput.Value > 0 AndAlso AmountMonthInput.Value > 0 AndAlso AmountBorrowedInput.Value > 0 Then
                    Try

                    ' The annual percentage becomes a monthly rate before use, e.g. 12 / 100 / 12
                    ' = 0.01. The borrowed amount is negated so that it and the positive payment
                    ' have opposite signs, which Financial expects, and the result comes out as a
                    ' positive count of months. The selected KindCombo value is passed as the
                    ' due-date argument: end or start of each period.
                    nbamount = Financial.NPer((AnnualRateInput.Value / 100) / 12, AmountMonthInput.Value, -AmountBorrowedInput.Value, 0, CInt(KindCombo.SelectedValue))

                    'Affichage avec deux décimale et sans décimable
                    If Math.Round(nbamount, 2).ToString = Math.Round(nbamount, 0).ToString Then
                        NbMonthSearchedBox.Text = Math.Round(nbamount, 0).ToString
                    Else
                        NbMonthSearchedBox.Text = Math.Round(nbamount, 0).ToString & SpaceEx(2) & Result_And & Math.Round(nbamount, 2).ToString & BddMod_Month
                    End If
                    Catch ex
                        NbMonthSearchedBox.Text = String.Empty
                    End Try

                End If

                'Calcul du taux d'interet periodique
                If NbMonthInput.Value > 0 AndAlso AmountMonthInput.Value > 0 AndAlso AmountBorrowedInput.Value > 0 Then
                    Try
                        ' Financial.Rate returns a rate per month, starting its search from a
                        ' guess of 0.1. Multiplying by 100 and by 12 gives the annual percentage,
                        ' e.g. 0.01 → 12.00%. Rate raises an error when its search does not settle
                        ' on an answer, so this inner Try clears the box instead of letting the
                        ' outer handler show the error dialog.
                        RateSearchedBox.Text = FormatNumber_Transaction(CDec(Financial.Rate(NbMonthInput.Value, AmountMonthInput.Value, -AmountBorrowedInput.Value, 0, CInt(KindCombo.SelectedValue), 0.1) * 100 * 12), 2, 2, True, False) & "%"
                    Catch ex
                        ' This uses the method-level ex variable, the same one the outer Catch
                        ' assigns to.
                        RateSearchedBox.Text = String.Empty
                    End Try
                End If

            End If

        Catch ex

            'message d'erreur
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgDefault, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary> 
    ''' Demande de fermeture d'une form LoanForm
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' Close raises FormClosing and then FormClosed, where the menu state and the WS00
            ' table are handled.
            Me.Close()

        Catch ex As Exception

            'message d'erreur
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgDefault, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "NUMERICUPDOWN"

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AnnualRateInput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Every change is written back under DEFAULT_RATEANNUAL, including the change made when
        ' Open loads that same key. This is how the window reopens with the last rate entered.
        NUD_Format_Transaction(AnnualRateInput, 2, 2, bGlobalInProgress)

        'Memorise la valeur taux d'interet
        SetXml_KeyValue(DEFAULT_RATEANNUAL, AnnualRateInput.Value, MsgDefault)

        Calcul_Process()

    End Sub

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AnnualRateInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Entre des valeurs positive avec 2 décimales dans des numericupdown
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    ''' <summary> 
    ''' Fonction KeyDown dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AnnualRateInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'Change la valeur de la Touche Enter en valeur de la touche Tab dans des numericupdown
        NUD_KeyEnterToTab(e)

    End Sub

    ''' <summary> 
    ''' Focus dans une numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AnnualRateInput_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        NUD_Select(AnnualRateInput, FormType.Child)

    End Sub

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub NbMonthInput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' NbMonthInput has no decimal places and no format call, unlike the other inputs. Its
        ' designer maximum of 1000 keeps the CInt conversions in Calcul_Process within range.
        Calcul_Process()

    End Sub

    ''' <summary> 
    ''' Change La valeur de la Touche Enter en valeur de la touche Tab dans des numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub NbMonthInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)

    End Sub

    ''' <summary> 
    ''' Focus dans une numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub NbMonthInput_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        NUD_Select(NbMonthInput, FormType.Child)

    End Sub

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountMonthInput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        NUD_Format_Transaction(AmountMonthInput, 15, 0, bGlobalInProgress)
        Calcul_Process()

    End Sub

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountMonthInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Entre des valeurs positive avec 2 décimales dans des numericupdown
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    ''' <summary> 
    ''' Change La valeur de la Touche Enter en valeur de la touche Tab dans des numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountMonthInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)

    End Sub

    ''' <summary> 
    ''' Focus dans une numericupdown
    ''' </summary>
    ''' <param name="sender">Obligatoire</param>
    ''' <param name="e">Obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountMonthInput_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        NUD_Select(AmountMonthInput, FormType.Child)

    End Sub

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountBorrowedInput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        NUD_Format_Transaction(AmountBorrowedInput, 15, 0, bGlobalInProgress)
        Calcul_Process()

    End Sub

    ''' <summary> 
    ''' Validation de la valeur dans les numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountBorrowedInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Entre des valeurs positive avec 2 décimales dans des numericupdown
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    ''' <summary> 
    ''' Change La valeur de la Touche Enter en valeur de la touche Tab dans des numericupdown
    ''' </summary>
    ''' <param name="sender">obligatoire</param>
    ''' <param name="e">obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountBorrowedInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)

    End Sub

    ''' <summary> 
    ''' Focus dans une numericupdown
    ''' </summary>
    ''' <param name="sender">Obligatoire</param>
    ''' <param name="e">Obligatoire</param>
    ''' <remarks></remarks>
    Private Sub AmountBorrowedInput_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        NUD_Select(AmountBorrowedInput, FormType.Child)

    End Sub

#End Region

#Region "COMBO"

    ''' <summary> 
    ''' Validation de la valeur dans les combos
    ''' </summary>
    ''' <param name="sender">Obligatoire</param>
    ''' <param name="e">Obligatoire</param>
    ''' <remarks></remarks>
    Private Sub KindCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A change of kind switches between payments at the start and at the end of the period,
        ' which changes all three results, so everything is recalculated.
        Calcul_Process()

    End Sub

    ''' <summary> 
    ''' Change la valeur de la Touche Enter en valeur de la touche Tab dans des combos
    ''' </summary>
    ''' <param name="sender">Obligatoire</param>
    ''' <param name="e">Obligatoire</param>
    ''' <remarks></remarks>
    Private Sub KindCombo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Enter moves focus onward like Tab, matching the numeric inputs.
        CB_KeyEnterToTab(e)

    End Sub

#End Region

End Class
