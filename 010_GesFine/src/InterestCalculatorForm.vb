Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Partial Public Class InterestCalculatorForm
    'Enregistrement des variables public de la form instanciant la classe (MUST)
    Dim iWidth As Integer
    ''' <summary>
    ''' Together with iWidth above, only assigned through Set_ScaleVariableForm in SetScreen_Object
    ''' from a 665 x 360 base. They are reused as the form size in Open and as the minimum size in
    ''' F_Load, and stay 0 if that call fails.
    ''' </summary>
    Dim iHeight As Integer

    ''' <summary>
    ''' True while a radio handler switches the tab itself, so TC_Kind_SelectedIndexChanged does not
    ''' check a radio in return.
    ''' </summary>
    Dim bool_TC_KindChange As Boolean = False

    ''' <summary>
    ''' Passed to CloseFormTopMost on both FormClosing and FormClosed.
    ''' </summary>
    Public oHandleParent As IntPtr

#Region "Variables"

#Region "Constructeur"
    'A chaque initilialisation de la classe
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
#End Region

#Region "Open"
    '------------------------------------------------------------------------------------
    ' Open de la form : open
    '------------------------------------------------------------------------------------

    ''' <summary>
    ''' Evenement Show de la form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Open()
        ' Shows the simulator. Order matters here. ControlEvents must run before the rate is
        ' loaded and the default radio is checked, or no handler would compute. SetScreen_Object
        ' must run before the resize, because it fills iWidth and iHeight.
        Try
            'Mise en route de la Toolstrip lors du lancement de la form
            Call TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("TOOL_RADIO_SIMULATION_SAVINGS_PLAN"), True)


            'Enregistrement des évènements de la form (Load, Formclosing, FormClosed)
            Call ControlEvents()

            'Affectation des textes visibles (commun à l'ensemble des forms)
            Call SetScreen_Text(Me)

            'Affectation des objets visibles et comportement (commun à l'ensemble des forms)
            'APPLICATION TOUTES FORMS
            Call SetScreen_Object(Me)

            'Resize
            Me.Size = New System.Drawing.Size(iWidth, iHeight)

            'Affectations ---------------------------------------
            SharedContext.IsRunning = True

            ' The saved value must lie in the control's default range of 0 to 100, or the Value
            ' setter throws. The catch then runs and the form is never shown. ValueChanged fires
            ' during this assignment and writes the same node back, but its Set_Computing call
            ' returns at once while IsRunning is True.
            NUD_RateAnnual.Value = GetXml_KeyDouble(XmlDocReference, XML_NODE_SIMULATION_SAVINGS_PLAN, String.Empty)
            ' Must be reset before the default radio is checked, or Set_Computing would skip the
            ' first calculation.
            SharedContext.IsRunning = False

            'Valeur par defaut
            RB_SavingsGrowNoReinvest.Checked = True

            ' Gives the first focus to the close button rather than to a numeric input, whose
            ' Enter handler would run NUD_Select.
            Cancel.Select()

            'Affichage de la form
            Me.Show()
        Catch ex As Exception
            'Invalidation automatique
            SharedContext.IsRunning = False

            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "ControlEvents"
    '------------------------------------------------------------------------------------
    ' Gestion des différents evenements de la form et des différents controles
    '------------------------------------------------------------------------------------
    Private Sub ControlEvents()
        ' Attaches every handler once. Created stays False until the first Show, so a second Open
        ' on a live form does not double the handlers, which would run each calculation twice.
        Try
            If Not Me.Created Then
                'Evenement sur la form
                AddHandler Me.Load, AddressOf F_Load
                AddHandler Me.FormClosing, AddressOf F_FormClosing
                AddHandler Me.FormClosed, AddressOf F_FormClosed

                'Evenement sur les radios pour les types
                AddHandler Me.RB_SavingsGrowReinvest.CheckedChanged, AddressOf RB_SavingsGrowReinvest_CheckedChanged
                AddHandler Me.RB_SavingsGrowNoReinvest.CheckedChanged, AddressOf RB_SavingsGrowNoReinvest_CheckedChanged
                AddHandler Me.RB_SavingsDecreaseNoReinvest.CheckedChanged, AddressOf RB_SavingsDecreaseNoReinvest_CheckedChanged
                AddHandler Me.RB_SavingsConstantNoReinvest.CheckedChanged, AddressOf RB_SavingsConstantNoReinvest_CheckedChanged


                'Evenement sur le tab control
                AddHandler Me.TC_Kind.SelectedIndexChanged, AddressOf TC_Kind_SelectedIndexChanged

                'Evenement sur le Cancel
                AddHandler Me.Cancel.Click, AddressOf B_Cancel_Click

                'Evenement sur le control renseignant le taux annuel
                AddHandler Me.NUD_RateAnnual.ValueChanged, AddressOf NumericRateAnnual_ValueChanged
                AddHandler Me.NUD_RateAnnual.KeyPress, AddressOf NumericRateAnnual_KeyPress
                AddHandler Me.NUD_RateAnnual.KeyDown, AddressOf NumericRateAnnual_KeyDown

                'ENTER
                AddHandler Me.NUD_RateAnnual.Enter, AddressOf NumericRateAnnual_Enter

                'Evenement sur le control renseignant le nombre de mois
                AddHandler Me.NUD_Incr_Month.ValueChanged, AddressOf NumericIncr_Month_ValueChanged
                AddHandler Me.NUD_Incr_Month.KeyPress, AddressOf NumericIncr_Month_KeyPress
                AddHandler Me.NUD_Incr_Month.KeyDown, AddressOf NumericIncr_Month_KeyDown
                AddHandler Me.NUD_Incr_Month.Enter, AddressOf NumericIncr_Month_Enter

                'Evenement sur le control renseignant le montant versé par mois
                AddHandler Me.NUD_Incr_AmountMonth.ValueChanged, AddressOf NumericIncr_AmountMonth_ValueChanged
                AddHandler Me.NUD_Incr_AmountMonth.KeyPress, AddressOf NumericIncr_AmountMonth_KeyPress
                AddHandler Me.NUD_Incr_AmountMonth.KeyDown, AddressOf NumericIncr_AmountMonth_KeyDown
                AddHandler Me.NUD_Incr_AmountMonth.Enter, AddressOf NumericIncr_AmountMonth_Enter

                'Evenement sur le control renseignant le capital versé
                AddHandler Me.NUD_Incr_AmountContrib.ValueChanged, AddressOf NumericIncr_AmountContrib_ValueChanged
                AddHandler Me.NUD_Incr_AmountContrib.KeyPress, AddressOf NumericIncr_AmountContrib_KeyPress
                AddHandler Me.NUD_Incr_AmountContrib.KeyDown, AddressOf NumericIncr_AmountContrib_KeyDown
                AddHandler Me.NUD_Incr_AmountContrib.Enter, AddressOf NumericIncr_AmountContrib_Enter

                'Evenement sur le control renseignant le nombre de mois
                AddHandler Me.NUD_Desc_Month.ValueChanged, AddressOf NumericDesc_Month_ValueChanged
                AddHandler Me.NUD_Desc_Month.KeyPress, AddressOf NumericDesc_Month_KeyPress
                AddHandler Me.NUD_Desc_Month.KeyDown, AddressOf NumericDesc_Month_KeyDown
                AddHandler Me.NUD_Desc_Month.Enter, AddressOf NumericDesc_Month_Enter

                'Evenement sur les controles renseignant le capital initial
                AddHandler Me.NUD_Desc_InitialCapital.ValueChanged, AddressOf NumericDesc_InitialCapital_ValueChanged
                AddHandler Me.NUD_Desc_InitialCapital.KeyPress, AddressOf NumericDesc_InitialCapital_KeyPress
                AddHandler Me.NUD_Desc_InitialCapital.KeyDown, AddressOf NumericDesc_InitialCapital_KeyDown
                AddHandler Me.NUD_Desc_InitialCapital.Enter, AddressOf NumericDesc_InitialCapital_Enter

                'Evenement sur le control renseignant le nombre de mois
                AddHandler Me.NUD_Cons_Month.ValueChanged, AddressOf NumericCons_Month_ValueChanged
                AddHandler Me.NUD_Cons_Month.KeyPress, AddressOf NumericCons_Month_KeyPress
                AddHandler Me.NUD_Cons_Month.KeyDown, AddressOf NumericCons_Month_KeyDown
                AddHandler Me.NUD_Cons_Month.Enter, AddressOf NumericCons_Month_Enter

                'Evenement sur les controles renseignant le capital
                AddHandler Me.NUD_Cons_Capital.ValueChanged, AddressOf NumericCons_Capital_ValueChanged
                AddHandler Me.NUD_Cons_Capital.KeyPress, AddressOf NumericCons_Capital_KeyPress
                AddHandler Me.NUD_Cons_Capital.KeyDown, AddressOf NumericCons_Capital_KeyDown
                AddHandler Me.NUD_Cons_Capital.Enter, AddressOf NumericCons_Capital_Enter

            End If
        Catch ex As Exception
            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "SetScreen_Text"
    '------------------------------------------------------------------------------------
    ' Affectation des textes visibles en fonction de l'html choisi
    '------------------------------------------------------------------------------------
    Private Function SetScreen_Text(ByVal oForm As InterestCalculatorForm) As Boolean
        ' Returns False on the first failing resource lookup. Labels after it keep their designer
        ' text, and Open does not test the result.
        Dim bOK As Boolean
        Try

            oForm.Text = oRM.GetString("TITLE_SIMULATION_SAVINGS_PLAN")


            'Lables----------------------------------
            oForm.GB_Kind.Text = oRM.GetString("GROUPBOX_SAVINGS_PLAN")
            oForm.RB_SavingsGrowReinvest.Text = oRM.GetString("RADIO_SAVINGS_GROW_REINVEST")
            oForm.RB_SavingsGrowNoReinvest.Text = oRM.GetString("RADIO_SAVINGS_GROW_NOREINVEST")
            oForm.RB_SavingsDecreaseNoReinvest.Text = oRM.GetString("RADIO_SAVINGS_DECREASE_NOREINVEST")
            oForm.RB_SavingsConstantNoReinvest.Text = oRM.GetString("RADIO_SAVINGS_CONSTANT_NOREINVEST")

            oForm.L_RateAnnual.Text = oRM.GetString("TEXT_RATE_ANNUAL")

            oForm.L_Incr_AmountContrib.Text = oRM.GetString("TEXT_SAVINGS_TERM_CONTRIB")
            oForm.L_Incr_AmountMonth.Text = oRM.GetString("TEXT_SAVINGS_TERM_AMOUNT_MONTH")

            oForm.L_Incr_CapitalDeposited.Text = oRM.GetString("CAPITAL_DEPOSITED")
            oForm.L_Incr_Interest.Text = oRM.GetString("INTEREST_EARNED")

            oForm.L_Incr_Month.Text = oRM.GetString("TEXT_PER_MONTH")
            oForm.L_Incr_Total.Text = oRM.GetString("TEXT_SAVINGS_TERM_TOTAL")

            oForm.L_Desc_AmountInterest.Text = oRM.GetString("INTEREST_EARNED")
            oForm.L_Desc_AmountMonth.Text = oRM.GetString("TEXT_SAVINGS_TERM_AMOUNT_MONTH")

            oForm.L_Desc_AnnualRate.Text = oRM.GetString(StringDecoder.DecodeString(-1934151171))
            oForm.L_Desc_InitialCapital.Text = oRM.GetString("INITIAL_CAPITAL")
            oForm.L_Desc_Note.Text = oRM.GetString(StringDecoder.DecodeString(-1934151254))
            oForm.L_Desc_Month.Text = oRM.GetString("TEXT_PER_MONTH")

            oForm.L_Cons_Capital.Text = oRM.GetString("CAPITAL")
            oForm.L_Cons_AmountInterest.Text = oRM.GetString("INTEREST_EARNED")
            oForm.L_Cons_Month.Text = oRM.GetString(StringDecoder.DecodeString(-1934151562))
            oForm.L_Cons_Total.Text = oRM.GetString("TEXT_SAVINGS_TERM_TOTAL")

            'Bouton---------------------------------------------------

            oForm.Cancel.Text = CHAR_AND & oRM.GetString("BUTTON_CLOSE")

            bOK = True
        Catch ex As Exception
            bOK = False
        End Try
        Return bOK
    End Function
#End Region

#Region "SetScreen_Object"
    '------------------------------------------------------------------------------------
    ' gestion des couleurs des différentes labels et numerics de la fenetre
    '------------------------------------------------------------------------------------
    Private Function SetScreen_Object(ByVal oForm As InterestCalculatorForm) As Boolean
        ' Returns False on the first failure, leaving later fonts and colours unset. Open does not
        ' test the result.
        Dim bOK As Boolean
        Try

            oForm.Icon = oIconLogoGesFine
            oForm.Font = oFontMain

            'Mise à l'échelle des panels
            Call Set_ScalePanel(oForm, oForm.Controls, Nothing)

            'Ajustements de la taille
            Call Set_ScaleVariableForm(oForm, 665, 360, iWidth, iHeight)

            'Ajustements des polices
            oForm.NUD_RateAnnual.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.NUD_RateAnnual.ForeColor = ColorTextSelect

            oForm.GB_Kind.ForeColor = ColorTextControl

            oForm.RB_SavingsGrowReinvest.ForeColor = SystemColors.ControlText
            oForm.RB_SavingsGrowNoReinvest.ForeColor = SystemColors.ControlText
            oForm.RB_SavingsDecreaseNoReinvest.ForeColor = SystemColors.ControlText
            oForm.RB_SavingsConstantNoReinvest.ForeColor = SystemColors.ControlText

            oForm.L_RateAnnual.ForeColor = ColorTextControl

            oForm.NUD_Incr_Month.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.NUD_Incr_AmountMonth.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.NUD_Incr_AmountContrib.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Incr_CapitalDeposited.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Incr_AmountInterest.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Incr_Total.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Incr_AmountInterest.BackColor = SystemColors.Control
            oForm.TB_Incr_AmountInterest.ForeColor = ColorTextCredit
            oForm.TB_Incr_Total.BackColor = SystemColors.Control
            oForm.TB_Incr_Total.ForeColor = ColorTextCredit

            oForm.NUD_Desc_Month.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.NUD_Desc_InitialCapital.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.L_Desc_Note.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            oForm.TB_Desc_AmountInterest.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Desc_AmountMonth.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Desc_AnnualRate.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Desc_AmountMonth.BackColor = SystemColors.Control
            oForm.TB_Desc_AmountMonth.ForeColor = ColorTextDebit
            oForm.TB_Desc_AmountInterest.BackColor = SystemColors.Control
            oForm.TB_Desc_AmountInterest.ForeColor = ColorTextCredit
            oForm.TB_Desc_AnnualRate.BackColor = SystemColors.Control
            oForm.TB_Desc_AnnualRate.ForeColor = ColorTextCredit

            oForm.NUD_Cons_Capital.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.NUD_Cons_Month.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Cons_AmountInterest.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Cons_Total.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Cons_AmountInterest.BackColor = SystemColors.Control

            oForm.TB_Cons_AmountInterest.ForeColor = ColorTextCredit

            oForm.TB_Cons_Total.BackColor = SystemColors.Control
            oForm.TB_Cons_Total.ForeColor = ColorTextCredit

            bOK = True
        Catch ex As Exception
            bOK = False
        End Try
        Return bOK
    End Function
#End Region

#Region "Evènements genériques"
    '------------------------------------------------------------------------------------
    ' Evènements 
    '------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------
    ' F_Load : Evènement sur le Load de la main
    '------------------------------------------------------------------------------------
    ''' <summary>
    ''' Evenement Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub F_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Setup dimension minimale
            Me.MinimumSize = New Size(iWidth, iHeight)

            'Reset Menu
            Me.HelpProvider.HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace
            ' The designer leaves HelpNamespace empty. The topic ids set there only resolve after
            ' this copy from the main form.
            Call TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)

        Catch ex As Exception
            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    ' F_FormClosing : Evènement sur le FormClosing
    '------------------------------------------------------------------------------------
    ''' <summary>
    ''' Evènement FormClosing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub F_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    '------------------------------------------------------------------------------------
    ' F_FormClosed : Evènement sur le FormClosed
    '------------------------------------------------------------------------------------
    ''' <summary>
    ''' Evènement FormClosed
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub F_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, False)
    End Sub


#End Region

#Region "Evènements"
    '------------------------------------------------------------------------------------
    ' Evènements spécifiques au formulaire
    '------------------------------------------------------------------------------------
    Private Sub RB_SavingsGrowReinvest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' CheckedChanged fires both for the radio losing the check and for the one gaining it. The
        ' If keeps the work to the newly checked radio, so each switch computes once.
        Try
            If RB_SavingsGrowReinvest.Checked Then
                ' The compounded formula uses only the monthly payment, so the initial capital
                ' input is hidden. Its value stays in the control and counts again when simple
                ' growth is chosen.
                L_Incr_AmountContrib.Visible = False
                NUD_Incr_AmountContrib.Visible = False

                Call Set_Computing()

                ' Tab 0 maps back to simple growth in TC_Kind_SelectedIndexChanged. Without this
                ' flag, selecting TP_Increase from the compounded radio would uncheck it in favour
                ' of RB_SavingsGrowNoReinvest.
                bool_TC_KindChange = True

                Me.TC_Kind.SelectTab(Me.TP_Increase)

                bool_TC_KindChange = False

                RB_SavingsGrowReinvest.Select()
            End If
        Catch ex As Exception
            'Invalidation automatique
            bool_TC_KindChange = False

            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shares TP_Increase with the compounded scheme but shows the initial capital input, which
    ''' this formula adds to the contributions.
    ''' </summary>
    Private Sub RB_SavingsGrowNoReinvest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If RB_SavingsGrowNoReinvest.Checked Then
                L_Incr_AmountContrib.Visible = True
                NUD_Incr_AmountContrib.Visible = True

                Call Set_Computing()

                bool_TC_KindChange = True

                Me.TC_Kind.SelectTab(Me.TP_Increase)

                bool_TC_KindChange = False

                RB_SavingsGrowNoReinvest.Select()
            End If
        Catch ex As Exception
            'Invalidation automatique
            bool_TC_KindChange = False

            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Selects TP_Constant. The flag keeps the tab change from re-entering the radio logic.
    ''' </summary>
    Private Sub RB_SavingsConstantNoReinvest_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If RB_SavingsConstantNoReinvest.Checked Then
                Call Set_Computing()

                bool_TC_KindChange = True

                Me.TC_Kind.SelectTab(Me.TP_Constant)

                bool_TC_KindChange = False

                RB_SavingsConstantNoReinvest.Select()
            End If
        Catch ex As Exception
            'Invalidation automatique
            bool_TC_KindChange = False

            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Selects TP_Decrease. The flag keeps the tab change from re-entering the radio logic.
    ''' </summary>
    Private Sub RB_SavingsDecreaseNoReinvest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If RB_SavingsDecreaseNoReinvest.Checked Then
                Call Set_Computing()

                bool_TC_KindChange = True

                Me.TC_Kind.SelectTab(Me.TP_Decrease)

                bool_TC_KindChange = False

                RB_SavingsDecreaseNoReinvest.Select()
            End If
        Catch ex As Exception
            'Invalidation automatique
            bool_TC_KindChange = False

            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The tab headers are one pixel high in the designer, so the radios normally drive the page.
    ''' The indexes follow the order the pages are added to TC_Kind: Increase, Decrease, Constant.
    ''' Reordering them there breaks this mapping.
    ''' </summary>
    Private Sub TC_Kind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not bool_TC_KindChange Then
                Select Case Me.TC_Kind.SelectedIndex
                    Case 0
                        'Onglet Increase
                        RB_SavingsGrowNoReinvest.Checked = True
                    Case 1
                        'Onglet Decrease
                        RB_SavingsDecreaseNoReinvest.Checked = True
                    Case 2
                        'Onglet Constant
                        RB_SavingsConstantNoReinvest.Checked = True
                End Select
            End If
        Catch ex As Exception
            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Calculation"
    '-- Calculation --

    Private Sub Set_Computing()
        ' Computes only the scheme whose radio is checked; the four radios share GB_Kind, so at
        ' most one branch runs. The annual rate is a percentage and is turned monthly by dividing
        ' by 12. Results go only to that scheme's read-only boxes.
        Dim decimal_TauxAnnuel As Decimal

        Dim decimal_AmountContrib As Decimal
        Dim decimal_AmountTotalContrib As Decimal
        Dim decimal_AmountTotal As Decimal

        Dim decimal_AmountCapital As Decimal
        Dim decimal_AmountInterest As Decimal
        Dim decimal_AmountTotalGen As Decimal

        Dim decimal_AmountTotalMonth As Decimal

        Dim decimal_InterestByMonth As Decimal


        Dim int_NumberMonths As Integer

        Try
            ' SharedContext.IsRunning is raised by Open while it loads the saved rate. Every input
            ' handler ends here, so nothing is computed during that load.
            If Not SharedContext.IsRunning Then
                decimal_TauxAnnuel = NUD_RateAnnual.Value

                'Onglet Increase, avec réinvestissement
                If RB_SavingsGrowReinvest.Checked Then
                    ' Month inputs allow 0 to 999. With 0 months every result here is 0.
                    int_NumberMonths = NUD_Incr_Month.Value

                    'Capital investi (capital versé tous les mois * le nombre de mois)
                    decimal_AmountContrib = NUD_Incr_AmountMonth.Value
                    ' FV takes the payment as negative, an outflow, so it returns a positive
                    ' future value. DueDate.BegOfPeriod credits each payment with interest for its
                    ' own month. Example: 3 % and 100 a month for 12 months gives a monthly rate
                    ' of 0.0025. The future value is 100 x ((1.0025^12 - 1) / 0.0025) x 1.0025,
                    ' about 1219.68, of which about 19.68 is interest.
                    decimal_AmountTotalContrib = decimal_AmountContrib * int_NumberMonths

                    'Valeur acquise, intérêts capitalisés chaque mois
                    decimal_AmountTotal = FV(((decimal_TauxAnnuel / 100) / 12), int_NumberMonths, -decimal_AmountContrib, , DueDate.BegOfPeriod)
                    ' FV returns a Double that is converted to Decimal here. Rounding to 2 places
                    ' happens only when the result is displayed.
                    decimal_AmountInterest = decimal_AmountTotal - decimal_AmountTotalContrib

                    'Affichage
                    TB_Incr_CapitalDeposited.Text = FormatNumber_Transaction(decimal_AmountTotalContrib, 2, 2, True, False)
                    TB_Incr_AmountInterest.Text = FormatNumber_Transaction(decimal_AmountInterest, 2, 2, True, False)
                    TB_Incr_Total.Text = FormatNumber_Transaction(decimal_AmountTotal, 2, 2, True, False)
                End If

                'Onglet Increase, pas de réinvestissement
                If RB_SavingsGrowNoReinvest.Checked Then
                    int_NumberMonths = NUD_Incr_Month.Value

                    'Capital investi (capital initial + capital versé tous les mois * le nombre de mois)
                    decimal_AmountContrib = NUD_Incr_AmountMonth.Value
                    decimal_AmountCapital = NUD_Incr_AmountContrib.Value

                    ' Deposits are the initial capital plus every monthly payment, with no
                    ' interest added back.
                    decimal_AmountTotalContrib = decimal_AmountCapital + (decimal_AmountContrib * int_NumberMonths)

                    ' Simple interest. The capital earns for all n months. The k-th payment from
                    ' the end earns for k months, and 1 + 2 + ... + n = n(n+1)/2, hence the
                    ' division by 24. Example: capital 1000, 100 a month, 3 %, 12 months. That
                    ' gives 1000 x 0.03 x 12/12 = 30 plus 100 x 0.03 x 13 x 12/24 = 19.5. Interest
                    ' is 49.50, and the total is 2200 + 49.50 = 2249.50.
                    decimal_AmountInterest = ((((decimal_AmountCapital * decimal_TauxAnnuel) / 100) * int_NumberMonths) / 12) +
                                             ((((decimal_AmountContrib * decimal_TauxAnnuel) / 100) * (int_NumberMonths + 1) * int_NumberMonths) / 24)

                    decimal_AmountTotal = decimal_AmountTotalContrib + decimal_AmountInterest

                    'Affichage
                    TB_Incr_CapitalDeposited.Text = FormatNumber_Transaction(decimal_AmountTotalContrib, 2, 2, True, False)
                    TB_Incr_AmountInterest.Text = FormatNumber_Transaction(decimal_AmountInterest, 2, 2, True, False)
                    TB_Incr_Total.Text = FormatNumber_Transaction(decimal_AmountTotal, 2, 2, True, False)
                End If

                If RB_SavingsDecreaseNoReinvest.Checked Then
                    'Onglet Decrease
                    int_NumberMonths = NUD_Desc_Month.Value
                    ' Both values must be above 0, because the lines below divide by the month
                    ' count and by the capital.
                    decimal_AmountCapital = NUD_Desc_InitialCapital.Value

                    'Si valeurs supérieures à 0
                    If int_NumberMonths > 0 AndAlso decimal_AmountCapital > 0 Then

                        ' Capital is paid out in equal monthly parts. It is negative so it shows
                        ' as an outflow in the debit colour.
                        decimal_AmountContrib = -decimal_AmountCapital / int_NumberMonths

                        ' The balance falls from C to C/n, so the average balance is C(n+1)/(2n).
                        ' Interest at t % over n/12 years on that average is C x t/100 x (n+1)/24.
                        ' Example: 12000 over 12 months at 3 % gives -1000 a month and 12000 x
                        ' 0.03 x 13/24 = 195 interest.
                        decimal_AmountInterest = (((decimal_AmountCapital * decimal_TauxAnnuel) / 100) * (int_NumberMonths + 1)) / 24

                        ' The rate on the full initial capital that would yield the same interest;
                        ' it reduces to t(n+1)/(2n). Example: 195 / 12000 / 12 x 12 x 100 = 1.625
                        ' % for 3 % over 12 months. It tends towards half the annual rate as n
                        ' grows.
                        decimal_InterestByMonth = (((decimal_AmountInterest / decimal_AmountCapital) / int_NumberMonths) * 12) * 100

                        'Display with formating
                        TB_Desc_AmountMonth.Text = FormatNumber_Transaction(decimal_AmountContrib, 2, 2, True, False)
                        TB_Desc_AmountInterest.Text = FormatNumber_Transaction(decimal_AmountInterest, 2, 2, True, False)
                        TB_Desc_AnnualRate.Text = FormatNumber_Transaction(decimal_InterestByMonth, 2, 2, True, False) & SpaceEx(1) & CHAR_PERCENT
                    Else
                        ' Zero months or zero capital clears the outputs instead of showing stale
                        ' figures from earlier inputs.
                        TB_Desc_AmountMonth.Text = String.Empty
                        TB_Desc_AmountInterest.Text = String.Empty
                        TB_Desc_AnnualRate.Text = String.Empty
                    End If
                End If

                ' Simple interest on a capital held unchanged for n months. Example: 10000 at 3 %
                ' for 6 months gives 150 interest and 10150 in total.
                If RB_SavingsConstantNoReinvest.Checked Then
                    'Onglet Constant
                    decimal_AmountTotalMonth = NUD_Cons_Capital.Value
                    int_NumberMonths = NUD_Cons_Month.Value

                    'Montant des intérêts sur le nombre de mois
                    decimal_AmountInterest = ((((decimal_AmountTotalMonth * decimal_TauxAnnuel) / 100) * int_NumberMonths) / 12)

                    'Montant total
                    decimal_AmountTotalGen = decimal_AmountTotalMonth + decimal_AmountInterest

                    'Display with formating
                    TB_Cons_AmountInterest.Text = FormatNumber_Transaction(decimal_AmountInterest, 2, 2, True, False)
                    TB_Cons_Total.Text = FormatNumber_Transaction(decimal_AmountTotalGen, 2, 2, True, False)
                End If
            End If
        Catch ex As Exception
            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub



#End Region

#Region "NumericValueChanged"
    ''' <summary>
    ''' Close raises FormClosing and FormClosed, whose handlers call CloseFormTopMost.
    ''' </summary>
    Private Sub B_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            'Afficher un message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MSG_ERROR_GESFINE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub NumericRateAnnual_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericRateAnnual_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericRateAnnual_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle a l'entrée
        Call NUD_Select(NUD_RateAnnual, FormType.Simulation_Checkbook)
    End Sub

    ''' <summary>
    ''' Changement du taux global : enregistre le taux et lance le calcul
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericRateAnnual_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Formatage du montant
        Call NUD_Format_Transaction(NUD_RateAnnual, 2, 2, SharedContext.IsRunning)

        'Enregistrement du taux à la mise a jour
        Call SetXml_KeyValue(XML_NODE_SIMULATION_SAVINGS_PLAN, NUD_RateAnnual.Value, String.Empty)

        'Lancement du calcul
        Call Set_Computing()
    End Sub

#Region "NumericIncr"
    Private Sub NumericIncr_AmountContrib_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericIncr_AmountContrib_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericIncr_AmountContrib_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle a l'entrée
        Call NUD_Select(NUD_Incr_AmountContrib, FormType.Simulation_Checkbook)
    End Sub

    ''' <summary>
    ''' This value is read only by the simple growth branch. Under any other scheme the
    ''' recomputation leaves that scheme's results unchanged.
    ''' </summary>
    Private Sub NumericIncr_AmountContrib_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Formatage du montant
        Call NUD_Format_Transaction(NUD_Incr_AmountContrib, 15, 0, SharedContext.IsRunning)

        Call Set_Computing()

    End Sub

    Private Sub NumericIncr_Month_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericIncr_Month_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericIncr_Month_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle à l'entrée
        Call NUD_Select(NUD_Incr_Month, FormType.Simulation_Checkbook)
    End Sub

    ''' <summary>
    ''' Month inputs are not passed through NUD_Format_Transaction like the amounts; a change only
    ''' recomputes.
    ''' </summary>
    Private Sub NumericIncr_Month_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Set_Computing()

    End Sub

    Private Sub NumericIncr_AmountMonth_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericIncr_AmountMonth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericIncr_AmountMonth_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle à l'entrée
        Call NUD_Select(NUD_Incr_AmountMonth, FormType.Simulation_Checkbook)
    End Sub

    Private Sub NumericIncr_AmountMonth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Formatage du montant
        Call NUD_Format_Transaction(NUD_Incr_AmountMonth, 15, 0, SharedContext.IsRunning)

        Call Set_Computing()

    End Sub
#End Region

#Region "NumericDesc"
    Private Sub NumericDesc_InitialCapital_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericDesc_InitialCapital_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericDesc_InitialCapital_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle a l'entrée
        Call NUD_Select(NUD_Desc_InitialCapital, FormType.Simulation_Checkbook)
    End Sub

    Private Sub NumericDesc_InitialCapital_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Formatage du montant
        Call NUD_Format_Transaction(NUD_Desc_InitialCapital, 15, 0, SharedContext.IsRunning)

        Call Set_Computing()

    End Sub

    Private Sub NumericDesc_Month_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericDesc_Month_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericDesc_Month_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle à l'entrée
        Call NUD_Select(NUD_Desc_Month, FormType.Simulation_Checkbook)
    End Sub

    Private Sub NumericDesc_Month_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Set_Computing()

    End Sub
#End Region

#Region "NumericCons"

    Private Sub NumericCons_Capital_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericCons_Capital_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericCons_Capital_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle à l'entrée
        Call NUD_Select(NUD_Cons_Capital, FormType.Simulation_Checkbook)
    End Sub

    Private Sub NumericCons_Capital_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Formatage du montant
        Call NUD_Format_Transaction(NUD_Cons_Capital, 15, 0, SharedContext.IsRunning)

        Call Set_Computing()

    End Sub

    Private Sub NumericCons_Month_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Test de validation de la keypress dans le cadre d'une gestion numeric
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NumericCons_Month_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Sur le key down, si on presse la touche entrée -> tab
        Call NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NumericCons_Month_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Selection du controle à l'entrée
        Call NUD_Select(NUD_Cons_Month, FormType.Simulation_Checkbook)
    End Sub

    Private Sub NumericCons_Month_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Set_Computing()
    End Sub

#End Region


#End Region

#End Region

#End Region


End Class
