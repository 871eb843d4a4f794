' Runs a trade calculator window: it takes buying and selling fee rates, an optional tax rate,
' purchase prices and a sale price, and shows the percentage gain plus the purchase price at which
' that gain would be zero. Open wires every handler, applies texts and styling, loads the three
' stored rates from the XML reference document, and then shows the window. Any change to a numeric
' field reformats it and calls Calcul_Update, and the three rate fields also write their value
' back under the key they were read from. The two radio buttons switch between a layout without
' tax and one with tax and a first purchase price, moving controls and recomputing. The shared
' bGlubalInProgress flag is not used here; bGlobalInProgress, while True, makes Calcul_Update do
' nothing.
Option Explicit On
Option Strict On

Imports System.IO.Path
Imports GesFineClass.Declaration
Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' iMinWidth and iMinHeight are passed to Set_ScaleVariableForm with the 600 by 360 base size in
''' Set_Form, and are then read by Open for the first Size and by the Load handler for MinimumSize,
''' so Set_Form has to run before either of them.
''' </summary>
Public Class F_CG

  ''' <remarks>Taille minimum du Form. Vaut à l'origine de 600,360 puis s'ajuste</remarks>
  Dim iMinWidth As Integer, iMinHeight As Integer

  ''' <remarks>Handle du Form Parent qui appelle</remarks>
  Public oHandleParent As IntPtr

  ''' <summary>
  ''' Ouvrir le Form
  ''' </summary>
  Public Sub Open()
    ' The order matters: handlers are attached first so that later value assignments reach them,
    ' texts and styling come next, and Show comes last so the window appears fully prepared.
    Try

      '-- Appel de la librairie à l'aide de 'ShadowCopy'
      Run_SubStaticFromPlugin(Combine(My.Application.Info.DirectoryPath, GN_ShadowCopy_PathPrefix), _
                              GS_ShadowCopy_BddLib, _
                              GSM_BddYes, _
                              New Object() {oRM.GetString("GTD_SecurityCGOpen"), True})

      '-- Gestion des Events Form et Control du Form
      Set_MyEvents()

      '-- Changement Langage
      Set_Language(Me)

      '-- Icon, Police, Echelle et Couleurs du Form
      Set_Form(Me)

      '-- Forcer bug reaffichage du Splitter à l'Origine pour ScaleVariable
      Size = New Size(iMinWidth, iMinHeight)

      '-- Lecture des taux enregistrés
      bGlobalInProgress = True
      ' Each assignment raises ValueChanged, because Set_MyEvents has already attached the
      ' handlers. While the flag is True, Calcul_Update skips its work, but the handler still
      ' writes the same rate back to the store. A stored value outside the control's Minimum and
      ' Maximum throws here, and the error ends up in the Catch block.
      NUD_RateBuying.Value = CType(GetXml_KeyDouble(XmlDocReference, GSF_TradCharge, GSF_Up1), Decimal)
      NUD_RateSale.Value = CType(GetXml_KeyDouble(XmlDocReference, GSF_TradSale, GSF_Up1), Decimal)
      NUD_RateTax.Value = CType(GetXml_KeyDouble(XmlDocReference, GSF_TradPrice, GSF_Up1), Decimal)
      ' The flag is cleared before RB_ThresholdInf is checked, so if that check changes its state,
      ' the CheckedChanged handler lays out the tax-free view and really computes.
      bGlobalInProgress = False

      '-- Valeur par défaut
      RB_ThresholdInf.Checked = True

      '-- Initialisation du focus
      Cancel.Select()

      ' Show is modeless, so Open returns at once and the attached handlers drive everything
      ' afterwards.
      Show()
    Catch ex As Exception
      ' The flag is reset on failure too; otherwise an exception while loading the rates would
      ' leave it True and silently disable every later calculation.
      bGlobalInProgress = False
      '-- Message de l'erreur, Exception, Vecteur d'interruption
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Procedure : Set_MyEvents Le Control et les Menus
  ''' </summary>
  Private Sub Set_MyEvents()
    Try
      ' Created is False only until the window handle exists, so a later call on an instance that
      ' is already shown attaches no second set of handlers, which would run each event twice.
      If Not Created Then
        '-- Gestion des [Events] du Form
        AddHandler Load, AddressOf Me.F_CG_Load
        ' Closing and closed both hand the parent handle to CloseFormTopMost and differ only in
        ' the Boolean passed, True before the close and False after it.
        AddHandler FormClosing, AddressOf Me.F_CG_FormClosing
        AddHandler FormClosed, AddressOf Me.F_CG_FormClosed

        '-- Gestion des [Events] du Control du Form
        '-- RadioButton
        AddHandler RB_ThresholdSup.CheckedChanged, AddressOf Me.RB_ThresholdSup_CheckedChanged
        ' Checking one radio button unchecks the other, so both handlers fire on a switch, but
        ' each acts only when its own button is the checked one.
        AddHandler RB_ThresholdInf.CheckedChanged, AddressOf Me.RB_ThresholdInf_CheckedChanged
        '-- Button
        AddHandler Cancel.Click, AddressOf Me.Cancel_Click
        '-- NumericUpDown
        '-- NumericUpDown [PriceBuying1] Prix d'achat 1
        AddHandler NUD_PriceBuying1.ValueChanged, AddressOf Me.NUD_PriceBuying1_ValueChanged
        AddHandler NUD_PriceBuying1.KeyPress, AddressOf Me.NUD_PriceBuying1_KeyPress
        AddHandler NUD_PriceBuying1.KeyDown, AddressOf Me.NUD_PriceBuying1_KeyDown
        AddHandler NUD_PriceBuying1.Enter, AddressOf Me.NUD_PriceBuying1_Enter
        '-- NumericUpDown [PriceSale] Prix de vente
        AddHandler NUD_PriceSale.ValueChanged, AddressOf Me.NUD_PriceSale_ValueChanged
        AddHandler NUD_PriceSale.KeyPress, AddressOf Me.NUD_PriceSale_KeyPress
        AddHandler NUD_PriceSale.KeyDown, AddressOf Me.NUD_PriceSale_KeyDown
        AddHandler NUD_PriceSale.Enter, AddressOf Me.NUD_PriceSale_Enter
        '-- NumericUpDown [RateBuying] Pourcentage de frais d'achat
        AddHandler NUD_RateBuying.ValueChanged, AddressOf Me.NUD_RateBuying_ValueChanged
        ' The rate fields get the same four handlers as the price fields, but their ValueChanged
        ' handlers also persist the value.
        AddHandler NUD_RateBuying.KeyPress, AddressOf Me.NUD_RateBuying_KeyPress
        AddHandler NUD_RateBuying.KeyDown, AddressOf Me.NUD_RateBuying_KeyDown
        AddHandler NUD_RateBuying.Enter, AddressOf Me.NUD_RateBuying_Enter
        '-- NumericUpDown [RateSale] Pourcentage de frais de vente
        AddHandler NUD_RateSale.ValueChanged, AddressOf Me.NUD_RateSale_ValueChanged
        AddHandler NUD_RateSale.KeyPress, AddressOf Me.NUD_RateSale_KeyPress
        AddHandler NUD_RateSale.KeyDown, AddressOf Me.NUD_RateSale_KeyDown
        AddHandler NUD_RateSale.Enter, AddressOf Me.NUD_RateSale_Enter
        '-- NumericUpDown [PriceBuying2] Prix d'achat 2
        AddHandler NUD_PriceBuying2.ValueChanged, AddressOf Me.NUD_PriceBuying2_ValueChanged
        AddHandler NUD_PriceBuying2.KeyPress, AddressOf Me.NUD_PriceBuying2_KeyPress
        AddHandler NUD_PriceBuying2.KeyDown, AddressOf Me.NUD_PriceBuying2_KeyDown
        AddHandler NUD_PriceBuying2.Enter, AddressOf Me.NUD_PriceBuying2_Enter
        '-- NumericUpDown [RateTax] Taux d'impot
        AddHandler NUD_RateTax.ValueChanged, AddressOf Me.NUD_RateTax_ValueChanged
        AddHandler NUD_RateTax.KeyPress, AddressOf Me.NUD_RateTax_KeyPress
        AddHandler NUD_RateTax.KeyDown, AddressOf Me.NUD_RateTax_KeyDown
        AddHandler NUD_RateTax.Enter, AddressOf Me.NUD_RateTax_Enter
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Set_Language
  ''' </summary>
  Private Function Set_Language(ByVal oForm As F_CG) As Boolean
    ' Any exception stops the remaining assignments and shows up only as a False result, which
    ' Open ignores, so the window still opens with some texts left unset.
    Try
      '-- Title of Form
      oForm.Text = oRM.GetString("GTD_SecurityCGLab")

      '--GroupBox
      oForm.GB_Threshold.Text = oRM.GetString("GTD_OpertLab")

      '-- Set_RadioButton
      oForm.RB_ThresholdInf.Text = oRM.GetString("GTD_Inf")
      oForm.RB_ThresholdSup.Text = oRM.GetString("GTD_Sup")

      '-- Set_Label
      oForm.L_Charges.Text = oRM.GetString("GTD_TitleCharges")
      oForm.L_RateBuying.Text = oRM.GetString("GTD_RateBuyingLab")
      oForm.L_RateSale.Text = oRM.GetString("GTD_RateSellingLab")
      oForm.L_Tax.Text = oRM.GetString("GTD_TitleTax")
      oForm.L_RateTax.Text = oRM.GetString("GTD_RateTaxLab")
      oForm.L_Price.Text = oRM.GetString("GTD_PriceTit")
      ' Only the first purchase label is numbered here. The texts of L_PriceBuying2 and
      ' L_PriceBuyingToGain0 depend on the mode, so the radio handlers set them.
      oForm.L_PriceBuying1.Text = oRM.GetString("GTD_BuyingLab") & SpaceEx(1) & CStr(1)
      oForm.L_PriceSale.Text = oRM.GetString("GTD_SellLab")
      oForm.L_Perfo.Text = oRM.GetString("GTD_PerfoTit")
      oForm.L_Gain.Text = oRM.GetString("GTD_GainLab")

      '-- Set_Button
      oForm.Cancel.Text = OK_Cancel & oRM.GetString("GTD_Compute")

      Set_Language = True
    Catch ex As Exception
      Set_Language = False
    End Try
  End Function

  ''' <summary>
  ''' Set_Form
  ''' </summary>
  Private Function Set_Form(ByVal oForm As F_CG) As Boolean

    ' It follows the same pattern as Set_Language: a failure is reported only through the returned
    ' False, which Open does not check.
    Try
      '-- Oform.Icon 
      oForm.Icon = oIconLogoGesFine

      '-- Set_FormFont 
      oForm.Font = oFontMain

      '-- Set_ScalePanel
      Set_ScalePanel(oForm, oForm.Controls, Nothing)

      '-- Set_ScaleVariable
      Set_ScaleVariableForm(oForm, 600, 360, iMinWidth, iMinHeight)

      '-- Set_FontNumericUpDown
      oForm.NUD_RateBuying.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      ' Each control gets its own new Font built from oFontMain with Bold added to its style, so
      ' the fields all share size and family but are emphasized.
      oForm.NUD_RateSale.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oForm.NUD_RateTax.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oForm.NUD_PriceBuying1.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oForm.NUD_PriceSale.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oForm.NUD_PriceBuying2.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

      '-- Set_FontTextBox
      oForm.TB_PriceBuyingToGain0.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oForm.L_Gain.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oForm.TB_Gain.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

      '-- Set_ForecolorText   
      oForm.GB_Threshold.ForeColor = GesFineColor.ColorTextControl
      oForm.RB_ThresholdInf.ForeColor = SystemColors.ControlText
      oForm.RB_ThresholdSup.ForeColor = SystemColors.ControlText
      oForm.L_Charges.ForeColor = GesFineColor.ColorTextControl
      oForm.L_Tax.ForeColor = GesFineColor.ColorTextControl
      oForm.L_Price.ForeColor = GesFineColor.ColorTextControl
      oForm.L_Perfo.ForeColor = GesFineColor.ColorTextControl
      ' Purchase prices use the debit colour and the sale price uses the credit colour.
      oForm.NUD_PriceBuying1.ForeColor = GesFineColor.ColorTextDebit
      oForm.NUD_PriceSale.ForeColor = GesFineColor.ColorTextCredit
      oForm.NUD_PriceBuying2.ForeColor = GesFineColor.ColorTextDebit

      '-- Set_BackColor
      oForm.TB_Gain.BackColor = SystemColors.Control
      ' The two output boxes get the plain control background, which sets them apart from the
      ' editable numeric fields.
      oForm.TB_PriceBuyingToGain0.BackColor = SystemColors.Control

      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Gestion de l'ouverture du Form
  ''' </summary>
  Private Sub F_CG_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    ' MinimumSize is applied on Load from the same fields Open used for the first Size, so the
    ' user cannot shrink the window below the scaled base size.
    Try

      '-- Set_MinimumSize du Form , Eviter que le Splitter disparaisse pour le responsive
      MinimumSize = New Size(iMinWidth, iMinHeight)

      '-- Help in Form 
      HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, GSF_Edit_About, String.Empty)

      '-- Appel de la librairie à l'aide de 'ShadowCopy'
      Run_SubStaticFromPlugin(Combine(My.Application.Info.DirectoryPath, GN_ShadowCopy_PathPrefix), _
                              GS_ShadowCopy_BddLib, _
                              "F_Set_Forms", _
                              New Object() {CType(True, Object)})
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Gestion de la fermeture du Form en cours
  ''' </summary>
  Private Sub F_CG_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    ' The parent handle set by the caller in oHandleParent is used on both closing events.
    CloseFormTopMost(sender, oHandleParent, True)
  End Sub

  Private Sub F_CG_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
    CloseFormTopMost(sender, oHandleParent, False)
  End Sub

  Private Sub RB_ThresholdInf_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try

      ' The tax-free mode hides the tax rate and the first purchase price, because the formula
      ' used in this mode ignores both values. The remaining rows move up, and the hidden
      ' L_PriceBuying1 keeps its position as the anchor for the others.
      If RB_ThresholdInf.Checked Then
        L_Tax.Visible = False
        L_RateTax.Visible = False
        NUD_RateTax.Visible = False
        L_PriceBuying1.Visible = False
        NUD_PriceBuying1.Visible = False

        ' With L_PriceBuying1 at Y = 100, the sale and gain rows go to 100, and the second
        ' purchase and zero-gain rows go to 127, one 27-pixel row below.
        L_PriceSale.Location = New Point(L_PriceSale.Location.X, L_PriceBuying1.Location.Y)
        NUD_PriceSale.Location = New Point(NUD_PriceSale.Location.X, L_PriceBuying1.Location.Y)

        L_PriceBuying2.Location = New Point(L_PriceBuying2.Location.X, L_PriceBuying1.Location.Y + 27)
        NUD_PriceBuying2.Location = New Point(NUD_PriceBuying2.Location.X, L_PriceBuying1.Location.Y + 27)

        L_Gain.Location = New Point(L_Gain.Location.X, L_PriceBuying1.Location.Y)
        TB_Gain.Location = New Point(TB_Gain.Location.X, L_PriceBuying1.Location.Y)

        L_PriceBuyingToGain0.Location = New Point(L_PriceBuyingToGain0.Location.X, L_PriceBuying1.Location.Y + 27)
        TB_PriceBuyingToGain0.Location = New Point(TB_PriceBuyingToGain0.Location.X, L_PriceBuying1.Location.Y + 27)

        ' With a single purchase on screen, the purchase label drops its number, and the second
        ' output is labelled as the zero-gain price.
        L_PriceBuying2.Text = oRM.GetString("GTD_BuyLab")
        L_PriceBuyingToGain0.Text = oRM.GetString("GTD_PriceToGain0Lab")


        '-- Calcul
        Calcul_Update()
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub RB_ThresholdSup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try

      ' The tax mode shifts every row one step down (Y + 27 and Y + 54), freeing the anchor row
      ' for the first purchase price that becomes visible again.
      If RB_ThresholdSup.Checked Then
        '-- Déplacement des Labels
        L_PriceSale.Location = New Point(L_PriceSale.Location.X, L_PriceBuying1.Location.Y + 27)
        NUD_PriceSale.Location = New Point(NUD_PriceSale.Location.X, L_PriceBuying1.Location.Y + 27)

        L_PriceBuying2.Location = New Point(L_PriceBuying2.Location.X, L_PriceBuying1.Location.Y + 54)
        NUD_PriceBuying2.Location = New Point(NUD_PriceBuying2.Location.X, L_PriceBuying1.Location.Y + 54)

        L_Gain.Location = New Point(L_Gain.Location.X, L_PriceBuying1.Location.Y + 27)
        TB_Gain.Location = New Point(TB_Gain.Location.X, L_PriceBuying1.Location.Y + 27)

        L_PriceBuyingToGain0.Location = New Point(L_PriceBuyingToGain0.Location.X, L_PriceBuying1.Location.Y + 54)
        TB_PriceBuyingToGain0.Location = New Point(TB_PriceBuyingToGain0.Location.X, L_PriceBuying1.Location.Y + 54)

        '-- Affichage des Labels
        L_Tax.Visible = True
        L_RateTax.Visible = True
        NUD_RateTax.Visible = True
        L_PriceBuying1.Visible = True
        NUD_PriceBuying1.Visible = True


        '-- Recuperation des Labels
        L_PriceBuying2.Text = oRM.GetString("GTD_BuyLab") & SpaceEx(1) & CStr(2)
        ' The second output box keeps its reverse-price value, and only its label text changes in
        ' this mode.
        L_PriceBuyingToGain0.Text = oRM.GetString("GTD_GainTit")


        '-- Calcul
        Calcul_Update()

      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Effectuer le Calcul
  ''' </summary>
  Private Sub Calcul_Update()
    ' Both results are declared outside the branches, so if neither radio button is checked they
    ' stay 0 and the display shows 0 rather than stale values.
    Dim dValueGain As Decimal, dValueBuyingReverse As Decimal
    Try
      ' The guard lets Open assign the stored rates without triggering calculations half-way
      ' through initialisation.
      If Not bGlobalInProgress Then
        '-- Price BUY/SALE
        Dim dCBuying1 As Decimal = Math.Abs(NUD_PriceBuying1.Value)
        Dim dRateBuying As Decimal = NUD_RateBuying.Value
        Dim dRateSale As Decimal = NUD_RateSale.Value
        Dim dRateTax As Decimal = NUD_RateTax.Value
        ' Purchase prices are taken as absolute values while the sale price is used as entered, so
        ' a negative sale price produces a loss instead of being flipped.
        Dim dCBuying2 As Decimal = Math.Abs(NUD_PriceBuying2.Value)
        Dim dPriceSale As Decimal = NUD_PriceSale.Value

        ' Example: sale 110, sale fee 1, buying fee 1, purchase 100. Net sale is 110 × 0.99 =
        ' 108.9 and cost is 100 × 1.01 = 101, so (7.9 / 100) × 0.99 × 100 gives about 7.82.
        If RB_ThresholdInf.Checked AndAlso dCBuying2 <> 0 Then
          dValueGain = ((((dPriceSale * (1 - (dRateSale / 100))) - (dCBuying2 * (1 + (dRateBuying / 100)))) / dCBuying2) * (1 - (dRateBuying / 100))) * 100
          ' This is the purchase price whose cost with fees equals the net sale: 108.9 / 1.01
          ' gives about 107.82 in the example above.
          dValueBuyingReverse = ((dPriceSale * (1 - (dRateSale / 100))) / (1 + (dRateBuying / 100)))
        End If
        If RB_ThresholdSup.Checked AndAlso dCBuying2 <> 0 Then
          ' The tax is RateTax percent of the net sale minus the first purchase cost with fees.
          ' With a first purchase of 90 and a tax rate of 30, that is (108.9 − 90.9) × 0.30 = 5.4,
          ' so (7.9 − 5.4) / 100 × 0.99 × 100 gives about 2.48.
          dValueGain = (((((dPriceSale * (1 - (dRateSale / 100))) - (dCBuying2 * (1 + (dRateBuying / 100)))) - ((((dPriceSale * (1 - (dRateSale / 100))) - (dCBuying1 * (1 + (dRateBuying / 100)))) * dRateTax) / 100)) / dCBuying2) * (1 - (dRateBuying / 100))) * 100
          ' In the same example, (108.9 − 5.4) / 1.01 gives about 102.48; the tax here depends on
          ' the first purchase only, not on the second.
          dValueBuyingReverse = ((dPriceSale * (1 - (dRateSale / 100))) - ((((dPriceSale * (1 - (dRateSale / 100))) - (dCBuying1 * (1 + (dRateBuying / 100)))) * dRateTax) / 100)) / (1 + (dRateBuying / 100))
        End If

        ' A zero second purchase price would divide by zero, so both outputs are cleared instead.
        If dCBuying2 <> 0 Then
          TB_Gain.Text = FormatNumber_Transaction(dValueGain, 2, 2, True, False) & "%"
          ' The gain box is coloured according to the value of dValueGain.
          TB_Forecolor(TB_Gain, dValueGain, 2)
          ' The number of decimals comes from NbDecimalDigitSignificant with a limit of 5, so
          ' small prices keep enough digits to be meaningful.
          TB_PriceBuyingToGain0.Text = FormatNumber_Transaction(dValueBuyingReverse, NbDecimalDigitSignificant(dValueBuyingReverse, 5), 0, True, False)
        Else
          TB_Gain.Text = String.Empty
          TB_PriceBuyingToGain0.Text = String.Empty
        End If
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Fermer le Form et deallocation de l'objet
  ''' </summary>
  ''' <remarks>A la fermeture du Form il faut décharger form pour libérer les ressources</remarks>
  Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      ' Close raises FormClosing and then FormClosed, which pass the parent handle on to
      ' CloseFormTopMost.
      Me.Close()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GSF_Up1, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' The price fields pass 15 and 0 to NUD_Format_Transaction, while the rate fields pass 2 and 2,
  ''' together with the shared initialisation flag.
  ''' </summary>
  Private Sub NUD_PriceBuying1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '-- Reformat NumericUpDown
    NUD_Format_Transaction(NUD_PriceBuying1, 15, 0, bGlobalInProgress)
    ' Recalculation follows the reformat, so it reads the value as the formatting left it.
    Calcul_Update()
  End Sub

  Private Sub NUD_PriceBuying1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub

  Private Sub NUD_PriceBuying1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub

  Private Sub NUD_PriceBuying1_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    Call NUD_Select(NUD_PriceBuying1, FormType.ManageGeneral)
  End Sub

  Private Sub NUD_PriceSale_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '-- Reformat NumericUpDown
    NUD_Format_Transaction(NUD_PriceSale, 15, 0, bGlobalInProgress)
    Calcul_Update()
  End Sub

  Private Sub NUD_PriceSale_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub

  Private Sub NUD_PriceSale_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub

  Private Sub NUD_PriceSale_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    NUD_Select(NUD_PriceSale, FormType.ManageGeneral)
  End Sub

  Private Sub NUD_RateBuying_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '-- Reformat NumericUpDown
    NUD_Format_Transaction(NUD_RateBuying, 2, 2, bGlobalInProgress)
    ' The rate is saved before recalculating, so it persists even if Calcul_Update fails
    ' afterwards.
    SetXml_KeyValue(GSF_TradCharge, NUD_RateBuying.Value, GSF_Up1)
    Calcul_Update()
  End Sub

  Private Sub NUD_RateBuying_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub

  Private Sub NUD_RateBuying_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub

  Private Sub NUD_RateBuying_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    NUD_Select(NUD_RateBuying, FormType.ManageGeneral)
  End Sub

  Private Sub NUD_RateSale_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '-- Reformat NumericUpDown
    NUD_Format_Transaction(NUD_RateSale, 2, 2, bGlobalInProgress)
    ' It is stored under the same key that Open reads for this field, so the next opening restores
    ' the value.
    SetXml_KeyValue(GSF_TradSale, NUD_RateSale.Value, GSF_Up1)
    Calcul_Update()
  End Sub

  Private Sub NUD_RateSale_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub

  Private Sub NUD_RateSale_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub

  Private Sub NUD_RateSale_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    NUD_Select(NUD_RateSale, FormType.ManageGeneral)
  End Sub

  Private Sub NUD_PriceBuying2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '-- Reformat NumericUpDown
    NUD_Format_Transaction(NUD_PriceBuying2, 15, 0, bGlobalInProgress)
    Calcul_Update()
  End Sub

  Private Sub NUD_PriceBuying2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub

  Private Sub NUD_PriceBuying2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub

  Private Sub NUD_PriceBuying2_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    NUD_Select(NUD_PriceBuying2, FormType.ManageGeneral)
  End Sub

  Private Sub NUD_RateTax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    '-- Reformat NumericUpDown
    NUD_Format_Transaction(NUD_RateTax, 2, 2, bGlobalInProgress)
    ' The tax rate is stored even in the tax-free mode, where the field is hidden and the formula
    ' ignores it.
    SetXml_KeyValue(GSF_TradPrice, NUD_RateTax.Value, GSF_Up1)
    Calcul_Update()
  End Sub

  Private Sub NUD_RateTax_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub

  Private Sub NUD_RateTax_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub

  Private Sub NUD_RateTax_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Entering any of the six fields goes through the same selection helper, with the same form
    ' type.
    NUD_Select(NUD_RateTax, FormType.ManageGeneral)
  End Sub

End Class
