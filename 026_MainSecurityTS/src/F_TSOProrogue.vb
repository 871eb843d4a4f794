' Drives a modal dialog for recording a prorogation of a security position held on a deferred
' account. Open loads the selected security and account, fills the combos from cached dataset
' tables, sets the first-of-month value date and its liquidation date, then calls
' Calcul_TransValueAmount to show the unit count, quotation and signed amount. Combo and date
' events update the selected security or account and call Calcul_TransValueAmount again. Every
' handler does nothing while SecurityTSVariable.bGlobalInProgress is set. Closing the form removes
' the four cached tables from oDataSetMain.
Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod

Public Class F_TSOProrogue
#Region "Variables" '========================================================================================================================
    ''' <summary>
    ''' Set by Set_ScaleVariableForm in Set_Label, then used both as the opening size in Open and as
    ''' MinimumSize in F_Load, so the dialog cannot shrink below its first size.
    ''' </summary>
    Private itMaxWidth As Integer                                             'Taille maximum de la taille du Form
    Private itMaxHeight As Integer                                            'Taille maximum de la taille du Form

    ''' <summary>
    ''' Raised when the liquidation date changes and cleared once Change_Date has recomputed, so
    ''' validating the picker without a new date does no work.
    ''' </summary>
    Private bDate_Change As Boolean = False                            'reporte recurrence en cours

    ''' <summary>
    ''' Copied back to the caller's ByRef argument after ShowDialog returns.
    ''' </summary>
    Private tiTSOSelected As TransactionSecurityOrigin                  'Transaction à modifier
    Private tiSecuritySelected As SecurityStock                         'émetteur sélectionné
    Private tiAccountSelected As AccountHolder                          'compte sélectionné (titulaire)
    ''' <summary>
    ''' Written only by the cash-account combo handler; cleared indirectly when a Placement kind
    ''' empties that combo.
    ''' </summary>
    Private tiAccountCashSelected As AccountHolder                      'compte de trésorerie sélectionné
    ''' <summary>
    ''' Only filled when the titular account is of kind Associate, otherwise Nothing;
    ''' NumericAmount_KeyPressEvent reads its currency and decimal settings.
    ''' </summary>
    Private tiAccountSelected_Associate As AccountHolder                        'compte associé

    Private ToolTip1 As New System.Windows.Forms.ToolTip

#End Region 'Variables

    ''' <summary>
    ''' Passed to CloseFormTopMost on both FormClosing and FormClosed.
    ''' </summary>
    Public oHandleParent As System.IntPtr                               'handle de la fenêtre parent

#Region "Handle function"
    ''' <summary>
    ''' Show the form 
    ''' </summary>
    ''' <param name="strTSOSelected"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Open(ByRef strTSOSelected As BddMod.TransactionSecurityOrigin)
        ' Left unassigned here; the value it holds after Get_DateDelayed becomes the default
        ' liquidation date.
        Dim tmpDateLiquidation As DateTime
        Try
            tiTSOSelected = strTSOSelected

            ' An id of 0 means no security was preselected, so the currency label stays empty
            ' until the user picks one.
            If tiTSOSelected.iIdSecurity > 0 Then
                Dim tiTvSelected As TreeView = DirectCast(BddMod.Get_Plugin(PluginSecurity, True), PluginUIInterface.IPlugin).ReturnControlOfItems
                tiSecuritySelected = BddMod.Get_SecurityData(tiTvSelected, tiTSOSelected.iIdSecurity)
                Me.L_Currency.Text = tiSecuritySelected.stCurrency
            End If
            
            ' The account lookup only runs for a positive id; the Associate test right after reads
            ' whatever tiAccountSelected holds at that point.
            If tiTSOSelected.iIdAccount > 0 Then tiAccountSelected = BddMod.Get_AccountData(tiTSOSelected.iIdAccount)
            
            ' The associate account is found through the account plugin's tree of items, as in
            ' CB_AccountDeferred_SelectedIndexChanged.
            If tiAccountSelected.Kind = BddMod.AType.Associate Then
                Dim tiTvSelected As TreeView = DirectCast(BddMod.Get_Plugin(PluginAccount, True), PluginUIInterface.IPlugin).ReturnControlOfItems
                tiAccountSelected_Associate = BddMod.Get_AccountAssociate(tiTvSelected, tiAccountSelected)
            End If

            'Chargement de la fenêtre
            InitializeComponent_Events()
            ' Labels and scaling run after the handlers are attached, and Set_Label computes
            ' itMaxWidth and itMaxHeight that are used further down.
            Show_Label(Me)
            Set_Label(Me)

            'Chargement des combos
            Get_SecurityKindProrogationCombo(CB_Kind, DtSet_KindProrogation, TSProrogation.Prorogation, SecurityTSVariable.bGlobalInProgress)
            ' The preselected security id and account id are passed so the combos open on the
            ' items already chosen by the caller.
            Get_SecurityAllCombo(CB_Security, DtSet_Security, True, tiTSOSelected.iIdSecurity, SecurityTSVariable.bGlobalInProgress)
            Get_AccountCombo(CB_AccountDeferred, DtSet_AccountTitular, True, tiTSOSelected.iIdAccount, True, True, False, SecurityTSVariable.bGlobalInProgress, False)
            ' The cash account combo is loaded with id 0, so no cash account is preselected.
            Get_AccountCombo(CB_AccountCash, DtSet_AccountAssociate, True, 0, True, True, False, SecurityTSVariable.bGlobalInProgress, False)

            ' Called by hand so the Placement rule (empty and disable the cash account) also
            ' applies to the kind selected when the combo was loaded.
            CB_Kind_SelectedIndexChanged(Nothing, Nothing)

            'Selection de date par défaut
            DTP_DateValue.Value = Get_DateDelayed(New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1), tmpDateLiquidation)
            DTP_DateLiquidation.Value = tmpDateLiquidation
            ' Must run after both dates are set, because the holding is counted up to the end of
            ' the liquidation day.
            Calcul_TransValueAmount()

            'premier champ selectionner
            If tiTSOSelected.iIdSecurity = 0 Then
                CB_Security.Select()
            ElseIf tiTSOSelected.iIdAccount = 0 Then
                CB_AccountDeferred.Select()
            Else
                CB_Kind.Select()
            End If

            ' TopMost is set before ShowDialog and reset in F_Shown, so the dialog opens in front
            ' once and then stacks normally.
            Me.Size = New Size(itMaxWidth, itMaxHeight)
            TopMost = True
            ShowDialog()
            ' Runs only after the dialog closes; on an exception before this point the caller's
            ' argument keeps its old value.
            strTSOSelected = tiTSOSelected
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
  
    End Sub

    '========================================================================================================================

    ''' <summary>
    ''' Managemet of different event of the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeComponent_Events()
        Try
            If Not Me.Created Then
                'Form Event 
                AddHandler Me.Load, AddressOf F_Load
                AddHandler Me.Shown, AddressOf F_Shown
                AddHandler Me.FormClosing, AddressOf F_FormClosing
                AddHandler Me.FormClosed, AddressOf F_FormClosed

                'Button
                AddHandler OK.Click, AddressOf OK_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                'Combo
                AddHandler CB_Kind.SelectedIndexChanged, AddressOf CB_Kind_SelectedIndexChanged
                AddHandler CB_Security.SelectedIndexChanged, AddressOf CB_Security_SelectedIndexChanged
                AddHandler CB_AccountDeferred.SelectedIndexChanged, AddressOf CB_AccountDeferred_SelectedIndexChanged
                AddHandler CB_AccountCash.SelectedIndexChanged, AddressOf CB_AccountAssociate_SelectedIndexChanged


                'combo KeyENter
                AddHandler CB_Kind.KeyDown, AddressOf CB_Kind_KeyEnter
                AddHandler CB_AccountDeferred.KeyDown, AddressOf CB_AccountDeferred_KeyEnter
                AddHandler CB_AccountCash.KeyDown, AddressOf CB_AccountCash_KeyEnter
                AddHandler CB_Security.KeyDown, AddressOf CB_Security_KeyEnter


                'date
                AddHandler DTP_DateLiquidation.Validated, AddressOf Change_Date
                AddHandler DTP_DateLiquidation.ValueChanged, AddressOf Change_Date_Change
                AddHandler DTP_DateLiquidation.DropDown, AddressOf DropDown_DTP_DateLiquidation
                AddHandler DTP_DateLiquidation.CloseUp, AddressOf CloseUp_DTP_DateLiquidation
                AddHandler DTP_DateLiquidation.KeyPress, AddressOf DTP_DateLiquidation_KeyPress
                AddHandler Btn_Calendar.Click, AddressOf Select_GesFineCalendar

                AddHandler DTP_DateValue.KeyPress, AddressOf DTP_Esc_Press

                'decimal
                AddHandler NUD_NbSecurity.ValueChanged, AddressOf NumericNbSecurity_KeyPressEvent
                AddHandler NUD_Quotation.ValueChanged, AddressOf NumericQuotation_KeyPressEvent
                AddHandler NUD_Quotation.KeyPress, AddressOf NUPress_TB_Security_KeyPress
                AddHandler NUD_Quotation.KeyDown, AddressOf NumericQuotation_KeyEnter
                AddHandler NUD_Quotation.Enter, AddressOf NumericQuotation_GotFocus

                AddHandler NUD_Amount.ValueChanged, AddressOf NumericAmount_KeyPressEvent
                AddHandler NUD_Amount.KeyPress, AddressOf NUPress_TB_AccountKey_Press
                AddHandler NUD_Amount.KeyDown, AddressOf NumericAmount_KeyEnter
                AddHandler NUD_Amount.Enter, AddressOf NumericAmount_GotFocus
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '========================================================================================================================

    ''' <summary>
    ''' Show all labels non editable in form
    ''' </summary>
    ''' <param name="myForm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Show_Label(ByVal myForm As F_TSOProrogue) As Boolean
        ' Texts come from the resource manager oRM by key; any failure just returns False, and
        ' Open ignores the result.
        Try
            With myForm
                'text
                .Text = oRM.GetString("L_TitleFormProrogation")

                'button
                .OK.Text = "    " & oRM.GetString("Save")
                ' Four leading spaces pad both button captions the same way.
                .Cancel.Text = "    " & oRM.GetString("L_Cancel")

                'label
                .L_Kind.Text = oRM.GetString("L_Kind")
                .L_Security.Text = oRM.GetString("L_Security")
                .L_AccountDelayed.Text = oRM.GetString("L_AccountDelayed")
                .L_AccountCash.Text = oRM.GetString("L_AccountCash")
                .L_DateLiquidation.Text = oRM.GetString("L_DateLiquidation")
                .L_DateValue.Text = oRM.GetString("L_DateValue")
                .L_NbSecurity.Text = oRM.GetString("L_NbSecurity")
                .L_Quotation.Text = oRM.GetString("L_Quotation")
                .L_Notes.Text = oRM.GetString("L_Notes")

                'tooltip
                ToolTip1.AutoPopDelay = 10000
                ' AutoPopDelay is in milliseconds, so the calendar tooltip stays visible 10
                ' seconds.
                ToolTip1.SetToolTip(.Btn_Calendar, oRM.GetString("L_CalendarColumn"))
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '========================================================================================================================

    ''' <summary>
    ''' Define ellements of differents controls in form
    ''' </summary>
    ''' <param name="myForm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Set_Label(ByVal myForm As F_TSOProrogue) As Boolean
        ' Returns False on any exception without a message, unlike the event handlers, which show
        ' the error.
        Try
            With myForm
                .Icon = oIconLogoGesFine
                .Font = oFontMain
                ' Panels are scaled first; Set_ScaleVariableForm then takes a base of 500 by 450
                ' and writes the resulting size into itMaxWidth and itMaxHeight.
                Set_ScalePanel(Me, .Controls, Nothing)
                Set_ScaleVariableForm(Me, 500, 450, itMaxWidth, itMaxHeight)

                'Font 
                .CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                ' Each input control gets the main font with Bold added to its existing style.
                .CB_Security.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .CB_AccountCash.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .CB_AccountDeferred.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .DTP_DateLiquidation.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .Btn_Calendar.Image = oIcon.ImageList_generic.Images("Calendar")
                .DTP_DateValue.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .NUD_NbSecurity.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .NUD_Quotation.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .NUD_Amount.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .L_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

                'color
                .NUD_Amount.ForeColor = GesFineColor.ColorTextDebit
                ' The amount starts in the debit colour, which matches the positive-holding case;
                ' Calcul_TransValueAmount recolours it for the actual count.
                .L_Currency.ForeColor = GesFineColor.ColorTextDebit

                Return True
            End With
        Catch ex As Exception
            Return False
        End Try
    End Function

    '========================================================================================================================

    Private Sub F_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs when ShowDialog first shows the form, after Open has filled the combos.
        Try

            'init taille minimum
            Me.MinimumSize = New Size(itMaxWidth, itMaxHeight)

            'init help provider
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "HelpFile", String.Empty)

            'cache dataset Account Titular & AccountAssociate
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFileName), PdbDefault.Account, "LoadDataSetAccount", True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the TopMost set in Open once the dialog is on screen.
    ''' </summary>
    Private Sub F_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub
    Private Sub F_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, Me.oHandleParent, True)
    End Sub
    ''' <summary>
    ''' Removes the cached tables so the next dialog reloads them; the DataTableCollection name
    ''' indexer returns Nothing for a missing table, which the checks rely on.
    ''' </summary>
    Private Sub F_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, Me.oHandleParent, False)

            'supprimer la mise en cache
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables(DtSet_KindProrogation) Is Nothing Then oDataSetMain.Tables.Remove(DtSet_KindProrogation)
                If Not oDataSetMain.Tables(DtSet_Security) Is Nothing Then oDataSetMain.Tables.Remove(DtSet_Security)
                If Not oDataSetMain.Tables(DtSet_AccountTitular) Is Nothing Then oDataSetMain.Tables.Remove(DtSet_AccountTitular)
                If Not oDataSetMain.Tables(DtSet_AccountAssociate) Is Nothing Then oDataSetMain.Tables.Remove(DtSet_AccountAssociate)
            End If
           
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '========================================================================================================================

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    '========================================================================================================================

    Private Sub Calcul_TransValueAmount()
        ' Counts the units held on the selected security and account, shows that count, picks
        ' label, colour and amount range from its sign, then prices it.
        Try
            Dim tmpNumberOfUnit As Decimal = 0
            ' The cutoff is the last minute of the liquidation day; for example a liquidation date
            ' at any time on a given day becomes 23:59 of that same day. Only the unit count is
            ' read back; the other output slots get Decimal.Zero.
            Get_TSOCalculValueTotal(tiSecuritySelected.iIdSecurity, tiAccountSelected.iIdAccount,
                    DTP_DateLiquidation.Value.Date.AddDays(1).AddMinutes(-1), True, False, tmpNumberOfUnit, Decimal.Zero, Decimal.Zero, Decimal.Zero, Nothing)

            ' This assignment fires NumericNbSecurity_KeyPressEvent, which formats the box with
            ' the security's decimal settings.
            NUD_NbSecurity.Value = tmpNumberOfUnit

            Select Case tmpNumberOfUnit
                Case Is > 0
                    L_Amount.Text = oRM.GetString("L_Refundable")
                    NUD_Amount.ForeColor = GesFineColor.ColorTextDebit
                    ' Minimum and Maximum are set before any amount is written, so the value
                    ' computed below stays inside the range chosen for this sign.
                    NUD_Amount.Minimum = -1000000000000D
                    NUD_Amount.Maximum = 1000000000000D
                    L_Currency.ForeColor = GesFineColor.ColorTextDebit
                Case Is < 0
                    L_Amount.Text = oRM.GetString("L_Contribution")
                    NUD_Amount.ForeColor = GesFineColor.ColorTextCredit
                    ' With a short position the amount is minus the units times the price, which
                    ' is positive, so a minimum of 0 still admits it: for example -10 units at 25
                    ' gives 250.
                    NUD_Amount.Minimum = 0
                    NUD_Amount.Maximum = 1000000000000D
                    L_Currency.ForeColor = GesFineColor.ColorTextCredit
                ' A zero count keeps the wide range and the neutral colour, and the amount then
                ' becomes 0 when a price is found.
                Case Else
                    L_Amount.Text = oRM.GetString("L_Amount")
                    NUD_Amount.ForeColor = GesFineColor.ColorTextZero
                    NUD_Amount.Minimum = -1000000000000D
                    NUD_Amount.Maximum = 1000000000000D
                    L_Currency.ForeColor = GesFineColor.ColorTextZero
            End Select

            'quotation
            If tiSecuritySelected.iIdSecurity > 0 AndAlso tiAccountSelected.iIdAccount > 0 Then
                Dim tmpPrice As Decimal = Get_Price(tiSecuritySelected.iIdSecurity, DTP_DateLiquidation.Value.Date)
                ' A price of zero or less leaves the quotation and amount untouched. Otherwise 10
                ' units at 25 gives an amount of -250.
                If tmpPrice > 0 Then
                    NUD_Quotation.Value = tmpPrice
                    NUD_Amount.Value = -tmpNumberOfUnit * tmpPrice
                End If
            End If
           
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '========================================================================================================================

    Private Sub CB_Kind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' For the Placement kind the cash account is emptied and disabled; setting
            ' SelectedIndex to -1 also fires the cash-account handler.
            If Not SecurityTSVariable.bGlobalInProgress Then
                If CInt(CB_Kind.SelectedValue) = TSKind.PLACEMENT Then
                    Me.CB_AccountCash.SelectedIndex = -1
                    Me.CB_AccountCash.Enabled = False
                Else
                    Me.CB_AccountCash.Enabled = True
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub CB_Kind_KeyEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The key handlers on the combos all route through CB_KeyEnterToTab.
        CB_KeyEnterToTab(e)
    End Sub

    '========================================================================================================================

    Private Sub CB_Security_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress Then

                ' The security is looked up in the security plugin's tree by the combo's
                ' SelectedValue, then the currency label and the amounts are refreshed.
                Dim tmpTvSelected As TreeView = DirectCast(BddMod.Get_Plugin(PluginSecurity, True), PluginUIInterface.IPlugin).ReturnControlOfItems
                tiSecuritySelected = Get_SecurityData(tmpTvSelected, Me.CB_Security.SelectedValue)
                L_Currency.Text = tiSecuritySelected.stCurrency

                Calcul_TransValueAmount()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub CB_Security_KeyEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    '========================================================================================================================

    Private Sub CB_AccountDeferred_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress Then

                ' The associate is recomputed on each change and reset to Nothing for other kinds,
                ' so an earlier associate is never kept for a plain account.
                tiAccountSelected = BddMod.Get_AccountData(Me.CB_AccountDeferred.SelectedValue)
                If tiAccountSelected.Kind = BddMod.AType.Associate Then
                    Dim tmpTvSelected As TreeView = DirectCast(BddMod.Get_Plugin(PluginAccount, True), PluginUIInterface.IPlugin).ReturnControlOfItems
                    tiAccountSelected_Associate = BddMod.Get_AccountAssociate(tmpTvSelected, tiAccountSelected)
                Else
                    tiAccountSelected_Associate = Nothing
                End If

                ' A new account changes the holding counted, so the unit count, colours and amount
                ' are recomputed.
                Calcul_TransValueAmount()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub CB_AccountDeferred_KeyEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    '========================================================================================================================

    Private Sub CB_AccountAssociate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityTSVariable.bGlobalInProgress Then
                ' Only records the chosen cash account; it has no effect on the computed amount.
                tiAccountCashSelected = GesFineBdd.BddMod.Get_AccountData(Me.CB_AccountCash.SelectedValue)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub CB_AccountCash_KeyEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    '========================================================================================================================

    Private Sub Change_Date(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Runs on Validated: when the liquidation date changed, the value date is reset to the
            ' first-of-month date derived from the liquidation month and the amounts are
            ' recomputed.
            If Not SecurityTSVariable.bGlobalInProgress Then
                If bDate_Change Then
                    DTP_DateValue.Value = Get_DateDelayed(New DateTime(DTP_DateLiquidation.Value.Year, DTP_DateLiquidation.Value.Month, 1), DateTime.MinValue)
                    Calcul_TransValueAmount()
                    ' Cleared last, so an exception in the recompute leaves the flag set and the
                    ' next validation tries again.
                    bDate_Change = False
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Change_Date_Change(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SecurityTSVariable.bGlobalInProgress Then
            bDate_Change = True
        End If
    End Sub
    ''' <summary>
    ''' Re-attaches the change handler removed in DropDown and recomputes at once, without waiting
    ''' for the picker to be validated.
    ''' </summary>
    Private Sub CloseUp_DTP_DateLiquidation(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler DTP_DateLiquidation.ValueChanged, AddressOf Change_Date_Change
        bDate_Change = True
        Change_Date(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Detaching during the drop-down stops month browsing in the calendar from raising
    ''' bDate_Change; CloseUp puts the handler back.
    ''' </summary>
    Private Sub DropDown_DTP_DateLiquidation(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler DTP_DateLiquidation.ValueChanged, AddressOf Change_Date_Change
    End Sub
    Private Sub Select_GesFineCalendar(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Passes this form's handle and the value date's year to the account plugin's
            ' Select_GesFineCalendar routine.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, PluginFileName), PdbDefault.Account, "Select_GesFineCalendar", Me.Handle, Me.DTP_DateValue.Value.Date.Year)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '========================================================================================================================

    Private Sub DTP_DateLiquidation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Both date pickers use the same Enter-to-Tab key routine on KeyPress.
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub DTP_Esc_Press(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
#End Region 'Handle function

#Region "Number nd combo"
    ''' <summary>
    ''' Unit counts use the security's maximum decimals with 0 display decimals.
    ''' </summary>
    Private Sub NumericNbSecurity_KeyPressEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NUD_Format_Transaction(Me.NUD_NbSecurity, tiSecuritySelected.iDecimalMaxSecurity, 0, SecurityTSVariable.bGlobalInProgress)
    End Sub
    Private Sub NumericQuotation_KeyPressEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The quotation uses the security's price decimal settings, both maximum and display.
        NUD_Format_Transaction(Me.NUD_Quotation, tiSecuritySelected.iDecimalMaxPrice, tiSecuritySelected.iDecimalDisplayPrice, SecurityTSVariable.bGlobalInProgress)
    End Sub
    Private Sub NUPress_TB_Security_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key presses in the numeric boxes go through NUD_KeyDecimalSeparator.
        NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub NumericQuotation_KeyEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    Private Sub NumericQuotation_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' On entering the box, NUD_Select is called with the Transaction form type.
        NUD_Select(Me.NUD_Quotation, BddMod.FormType.Transaction)
    End Sub

    '========================================================================================================================

    Private Sub NumericAmount_KeyPressEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' If the associate account shares the security's currency, the amount uses the associate's
        ' decimal settings; otherwise it uses the titular account's.
        If tiAccountSelected_Associate.stCurrency = tiSecuritySelected.stCurrency Then
            NUD_Format_Transaction(Me.NUD_Amount, tiAccountSelected_Associate.iNbDecimalMax, tiAccountSelected_Associate.iNbDecimalDisplay, SecurityTSVariable.bGlobalInProgress)
        Else
            NUD_Format_Transaction(Me.NUD_Amount, tiAccountSelected.iNbDecimalMax, tiAccountSelected.iNbDecimalDisplay, SecurityTSVariable.bGlobalInProgress)
        End If
    End Sub
    Private Sub NUPress_TB_AccountKey_Press(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub NumericAmount_KeyEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    Private Sub NumericAmount_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same focus handling as the quotation box, applied to the amount.
        NUD_Select(Me.NUD_Amount, BddMod.FormType.Transaction)
    End Sub

#End Region 'Number nd combo

End Class
