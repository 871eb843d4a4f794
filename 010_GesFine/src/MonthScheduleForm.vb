Imports GesFineBdd

''' <summary>
''' Window listing, for one chosen year, each month's closing and payment due dates in a read-only
''' grid, with the next upcoming ones highlighted.
''' </summary>
Public Class MonthScheduleForm

#Region "Declaration"

    'Dimension du formulaire
    Private iMinWidthForm As Integer
    ''' <summary>
    ''' Set by Set_ScaleVariableForm in Init_Charge(f). That must run before Open sets Size and
    ''' before Load sets MinimumSize.
    ''' </summary>
    Private iMinHeightForm As Integer

    Private bIgnoreQueryEvent As Boolean = False

#End Region

#Region "Public interface"

    ''' <summary>
    ''' Handle parent (allow/disallow focus when form is not modal)
    ''' </summary>
    ''' <remarks></remarks>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Open Form
    ''' </summary>
    ''' <param name="iYearDefault"></param>
    ''' <remarks></remarks>
    Public Sub Open(iYearDefault As Integer)
        ' Order matters. Handlers are attached before NUD_Year.Value is set, so the ValueChanged
        ' event fills the grid. A year outside 1970 to 9999 throws here and ends up in the Catch.
        Try
            'Reactive the toolstrip if it was disable previously
            BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString("bCadencier"), True)

            'Active le double buffering du datagridview
            Dim typeIn As Type = Me.DGV_DS.GetType()
            ' DoubleBuffered is protected on DataGridView, so it is reached by reflection. If the
            ' property is not found, propertyInfo is Nothing and the next line throws.
            Dim propertyInfo As System.Reflection.PropertyInfo = typeIn.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            propertyInfo.SetValue(Me.DGV_DS, True, Nothing)

            'Initialise tous les evenements
            Init_Charge()

            'Initialise les textes
            Init_Charte(Me)

            'Initialise les composants du formulaire
            Init_Charge(Me)

            'Ecriture des valeurs dans le datagridview
            NUD_Year.Value = iYearDefault

            'Set Min Size Form
            Me.Size = New Size(iMinWidthForm, iMinHeightForm)

            'Set Focus
            Cancel.Select()

            'Affiche la form
            Me.Show()

        Catch ex As Exception
            ' Any failure while opening clears the running flag before the error is shown.
            SharedContext.IsRunning = False

            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "bInfoTitle", MessageBoxButtons.OK, Nothing)

        End Try
    End Sub

#End Region

#Region "Init/Set"

    ''' <summary>
    ''' Initiatilise les proprietes de charge du formulaire
    ''' </summary>
    ''' <remarks>Cette fonction ne doit etre lance qu'une seule fois vus qu'elle ajoute les event de loading du formulaire</remarks>
    Private Sub Init_Charge()
        Try

            ' Created stays False until the handle exists, so handlers are attached only on the
            ' first Open. A later Open does not attach them twice.
            If Created = False Then

                'Initialise les events
                AddHandler Load, AddressOf F_DS_Form
                AddHandler FormClosing, AddressOf F_DS_FormClose
                AddHandler FormClosed, AddressOf F_DS_FormClosed
                AddHandler Cancel.Click, AddressOf Boutton_Cancel_Click
                AddHandler DGV_DS.LostFocus, AddressOf DGV_LostFocus
                AddHandler NUD_Year.ValueChanged, AddressOf Year_Changed

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "bInfoTitle", MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Initialise tous les controls du formulaire
    ''' </summary>
    ''' <remarks>Permet d'appelers tous la moindre modification d'un textbox/control</remarks>
    Private Function Init_Charte(f As MonthScheduleForm) As Boolean
        Try
            ' Resource strings replace the placeholder texts set in the designer.
            f.Text = BddMod.oRM.GetString("Form_TitleDS")

            f.DGV_DS_Month.HeaderText = BddMod.oRM.GetString("Form_SSM")
            f.DGV_DS_Liquidation.HeaderText = BddMod.oRM.GetString("Form_BdTLiquidation")
            f.DGV_DS_Settlement.HeaderText = BddMod.oRM.GetString("Form_BdTSettlement")

            f.L_Year.Text = BddMod.oRM.GetString("Form_BTPeriodYear")
            f.Cancel.Text = BddMod.chrShortcut & BddMod.oRM.GetString("Form_BCancel")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Initialize tous les composants reliers au charge de la form
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Init_Charge(f As MonthScheduleForm) As Boolean
        Try
            f.Icon = BddMod.oIconLogoGesFine

            'Font used
            f.Font = BddMod.oFontMain

            'Set Scale Factor for all controls on pannels
            BddMod.Set_ScalePanel(f, f.Controls, Nothing)

            'Set Scale Factor for Datagridview
            BddMod.Set_ScaleDGVColumns(f, f.DGV_DS)

            'Set Scale Factor for Current Form
            BddMod.Set_ScaleVariableForm(f, 400, 380, iMinWidthForm, iMinHeightForm)

            'Change Alignment for header
            f.DGV_DS_Liquidation.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            f.DGV_DS_Settlement.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            f.DGV_DS_Liquidation.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            f.DGV_DS_Settlement.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Adapt Font
            f.NUD_Year.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            'Presentation readonly
            BddMod.Presentation_DGVReadOnly(f.DGV_DS)

            'Ecriture des informations
            If f.IsHandleCreated Then
                ' Only when the handle already exists, as on a later Open. On the first Open the
                ' grid is filled by Year_Changed instead.
                Ecriture_Date(NUD_Year.Value)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Event Form"

    ''' <summary>
    ''' Loading du formulaire avec tous les parametres
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub F_DS_Form(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            'Taille du formulaire minimale
            Me.MinimumSize = New Size(iMinWidthForm, iMinHeightForm)

            'Help Topic
            HelpProvider.HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace

            'Reactive the toolstrip if it was disable previously
            BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "bInfoTitle", MessageBoxButtons.OK, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fermeture
    ''' </summary>
    Private Sub F_DS_FormClose(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' Form officially closed
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub F_DS_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        BddMod.CloseFormTopMost(sender, oHandleParent, False)
    End Sub

    ''' <summary>
    ''' Ecriture des informations du datagridview
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Ecriture_Date(iYear As Integer)
        Try

            ' Rows are cleared first, so month N is always row N - 1 in the loop below.
            DGV_DS.Rows.Clear()

            Dim bFirstLiquiDone As Boolean = False
            Dim bFirstSettleDone As Boolean = False
            Dim dDateNow As Date = Date.Today
            ' Despite the name, this is the last day of the current month. For example, a day in
            ' February of a leap year gives the 29th of that February.
            Dim dDateFirstDayCurrentMonth As Date = New Date(dDateNow.Date.Year, dDateNow.Date.Month, 1).AddMonths(1).AddDays(-1).Date
            Dim dDateLiquidationDelayed As Date

            'Cherge les dates de cloture et de regelement selon le fichier de configuration
            BddMod.Get_DateDelayed(dDateNow, dDateLiquidationDelayed)

            'Verifie que l'annee ancienne min ou max par rapport a la date en cours
            If dDateLiquidationDelayed.Year <> iYear Then bFirstLiquiDone = True
            ' Highlighting is skipped for a column when the chosen year is not the year of its
            ' reference date. In that case no cell of that column is marked.
            If dDateFirstDayCurrentMonth.Year <> iYear Then bFirstSettleDone = True

            ' NUD_Year keeps the year within 1970 to 9999, so New Date(iYear, iMonth, 1) is always
            ' valid.
            For iMonth = 1 To 12

                'Set date
                Dim dDateCurrent = New Date(iYear, iMonth, 1)

                'Set legal date
                Dim dDateSettlementLegal = BddMod.Get_DateDelayed(dDateCurrent, dDateLiquidationDelayed)

                'Ajoute les informations
                DGV_DS.Rows.Add(BddMod.Translate_Month(iMonth), dDateLiquidationDelayed.ToShortDateString, dDateSettlementLegal.ToShortDateString)

                'Color active cell
                If bFirstLiquiDone = False AndAlso dDateLiquidationDelayed >= dDateNow Then
                    DGV_DS.Rows(iMonth - 1).Cells(DGV_DS_Liquidation.Index).Style.BackColor = GesFineColor.ColorGraphLineSelect
                    DGV_DS.Rows(iMonth - 1).Cells(DGV_DS_Liquidation.Index).Style.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                    bFirstLiquiDone = True
                End If
                ' The settlement column is marked on its own, and may fall on a different row than
                ' the closing column.
                If bFirstSettleDone = False AndAlso dDateSettlementLegal >= dDateNow Then
                    DGV_DS.Rows(iMonth - 1).Cells(DGV_DS_Settlement.Index).Style.BackColor = GesFineColor.ColorGraphLineSelect
                    DGV_DS.Rows(iMonth - 1).Cells(DGV_DS_Settlement.Index).Style.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                    bFirstSettleDone = True
                End If
            Next

            ' The grid selects its first cell by default. Deselecting it keeps the highlighted
            ' cells visible.
            If DGV_DS.FirstDisplayedCell IsNot Nothing Then DGV_DS.FirstDisplayedCell.Selected = False

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "bInfoTitle", MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

#End Region

#Region "Event DGV"

    ''' <summary>
    ''' DGV lost focus
    ''' </summary>
    ''' <param name="sender">The source of the event</param>
    ''' <param name="e">A System.EventArgs that contains no event data</param>
    ''' <remarks>Need this to remove multiselect</remarks>
    Private Sub DGV_LostFocus(sender As Object, e As EventArgs)
        ' Switching MultiSelect off and back on clears any selection when focus leaves the grid.
        ' The grid ends with MultiSelect True.
        DGV_DS.MultiSelect = False
        DGV_DS.MultiSelect = True
    End Sub

#End Region

#Region "Event NumericUpDown"

    ''' <summary>
    ''' Value of the year has changed
    ''' </summary>
    ''' <param name="sender">The source of the event</param>
    ''' <param name="e">A System.EventArgs that contains no event data</param>
    ''' <remarks></remarks>
    Private Sub Year_Changed(sender As Object, e As EventArgs)
        ' The Decimal value is converted to Integer. Every change of year rebuilds all twelve
        ' rows.
        Ecriture_Date(NUD_Year.Value)
    End Sub

#End Region

#Region "Event Button"

    ''' <summary>
    ''' Cancelled
    ''' </summary>
    ''' <param name="sender">The source of the event</param>
    ''' <param name="e">A System.EventArgs that contains no event data</param>
    ''' <remarks></remarks>
    Private Sub Boutton_Cancel_Click(sender As Object, e As EventArgs)
        Try
            Close()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "bInfoTitle", MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

#End Region

End Class
