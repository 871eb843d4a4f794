' Runs a modal dialog that records a buy or a sell of contracts against an existing stock-option
' record, either as a new record (Add) or as an edit of an existing one (Modify). Both entry
' points load the security and the account, fill the combos, set the controls, then show the
' dialog; Ok_Click validates the input, writes the record to the database, and may post an entry
' in the linked cash account. Field values are adjusted by a capitalization split ratio wherever
' the option's date and the chosen date differ. The caller must set eFormType before calling Add
' or Modify, and reads the result back through the ByRef record once the dialog closes.
Imports PluginUIInterface
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms.Form
Imports System.ComponentModel
Imports System.Data
Imports System.Text
Imports System.Globalization
Imports System.Diagnostics
Imports GesFineBdd
Imports GesFineClass

Public Class F_TSOOption
    ''' <summary>
    ''' Scaled width and height of the form. InitControl_Form passes them to Set_ScaleVariableForm,
    ''' and that is the only place in this form that can set them; Add, Modify and
    ''' Init_Form_Original use them afterwards.
    ''' </summary>
    Private iWidth As Integer
    Private iHeight As Integer

    ''' <summary>
    ''' strTSOData is the record being created or edited and is handed back to the caller.
    ''' strTSOStockOptionData is the parent option that the contracts are taken from.
    ''' </summary>
    Private strTSOData As TransactionSecurityOrigin
    Private strTSOStockOptionData As TransactionSecurityOrigin
    Private strSecurityData As SecurityStock
    ''' <summary>
    ''' strAccountData is the account of the record itself. strAccountAssociatedData is only filled
    ''' from the portfolio tree when that account is of kind Titre, or later when the user picks an
    ''' entry in CB_AccountAssociated.
    ''' </summary>
    Private strAccountData As AccountHolder
    Private strAccountAssociatedData As AccountHolder

    ''' <summary>
    ''' Set by changes to DTP_Date. DTP_Date_Validated reads it and clears it, so the sell price is
    ''' recomputed at most once per date change.
    ''' </summary>
    Private bUpdateValueTemp As Boolean = False

    ''' <summary>
    ''' Chooses between Add and Modify behaviour in the title, the default price, the quantity cap
    ''' and the save path. It must be set before Add or Modify is called.
    ''' </summary>
    Public eFormType As FormType

    ''' <summary>
    ''' Window handle handed to CloseFormTopMost when the dialog closes.
    ''' </summary>
    Public oHandleParent As IntPtr

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

#Region "Init"
    ''' <summary>
    ''' Opens the dialog to record a new transaction against the option strTSOStockOptionSelected.
    ''' strTSOSelected is overwritten with the form's record after ShowDialog returns, whether the
    ''' user saved or cancelled. The caller tells the two apart through bNeedUpdateData.
    ''' </summary>
    Public Sub Add(ByVal strTSOStockOptionSelected As TransactionSecurityOrigin, ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            strTSOData = strTSOSelected
            strTSOStockOptionData = strTSOStockOptionSelected

            ' The security data comes from the item tree of the categorization plugin, so that
            ' plugin must be loaded. The label shows the security's currency next to the amount.
            Dim oTreeViewSecurities As TreeView = CType(Get_Plugin("categorization", True).ReturnControlOfItems(), TreeView)
            strSecurityData = Get_SecurityData(oTreeViewSecurities, strTSOData.iIdSecurity)
            L_Currency.Text = strSecurityData.stCurrency

            strAccountData = Get_AccountData(strTSOData.iIdAccount)
            ' Only a securities (Titre) account has a separate associated cash account. For any
            ' other kind the combo is disabled, and Ok_Click books the amount on the account
            ' itself.
            If strAccountData.Kind = AType.Titre Then
                Dim oTreeViewAccount As TreeView = CType(Get_Plugin("portfolio", True).ReturnControlOfItems(), TreeView)
                strAccountAssociatedData = Get_AccountAssociate(oTreeViewAccount, strAccountData)
            Else
                CB_AccountAssociated.Enabled = False
            End If

            Init_Form()
            Translate_Form(Me)
            InitControl_Form(Me)

            ' The combo is filled into the shared dataset table "account", with the associated
            ' account preselected. Me_FormClosed drops this table and the "tsoptionkind" table
            ' again.
            Get_AccountCombo(CB_AccountAssociated, "account", True, strAccountAssociatedData.iIdAccount, True, False, False, bGlobalInProgress, False)
            Get_TSOptionKindCombo(CB_Kind, "tsoptionkind", TSOptionKind.None, bGlobalInProgress)

            ' A new transaction defaults to today at 12:00, and the receipt date stays hidden
            ' until Deferred is checked. DTP_Date must be set before the split and history lookups
            ' below, because both use it as the target date.
            DTP_Date.Value = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 12, 0, 0)
            DTP_DateValue.Visible = False
            Dim dcNb As Decimal = strTSOStockOptionData.dcNb

            ' Converts the option's contract count to the chosen date. For example, a split ratio
            ' of 2 turns 10 contracts into 20, rounded to the security's maximum decimals.
            Dim Split As Double = Get_SplitRatioDivision("capitalization", strTSOStockOptionData.iIdSecurity, strTSOStockOptionData.dDate, DTP_Date.Value.Date)
            If Split <> 1 Then dcNb = Math.Round(Convert.ToDouble(dcNb) * Split, strSecurityData.iDecimalMaxSecurity)

            ' Proposes the contracts still available, which is the adjusted count minus those
            ' already used by earlier transactions. For example, 20 minus 5 used gives 15.
            NUD_NbOption.Value = dcNb - Add_TSOByParentTSO(strTSOStockOptionData)

            ' Called directly so that the label texts, colours, price lock and amount range match
            ' the kind selected before the dialog first shows.
            CB_Kind_SelectedIndexChanged(Nothing, Nothing)
            CB_Kind.Select()

            ' TopMost is set only for the opening; Shown_Form_Original clears it once the form is
            ' visible.
            Me.Size = New Size(iWidth, iHeight)
            Me.TopMost = True
            ShowDialog()

            ' Returns the record after the modal dialog ends. When the save succeeded, it carries
            ' the new iIdTSO and bNeedUpdateData set to True.
            strTSOSelected = strTSOData
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog to edit an existing transaction. The parent option is reloaded through
    ''' iIdLinkOption, and the kind is fixed from the stored status.
    ''' </summary>
    Public Sub Modify(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            strTSOData = strTSOSelected

            Dim oTreeViewSecurities As TreeView = CType(Get_Plugin("categorization", True).ReturnControlOfItems(), TreeView)
            strSecurityData = Get_SecurityData(oTreeViewSecurities, strTSOData.iIdSecurity)
            L_Currency.Text = strSecurityData.stCurrency

            strAccountData = Get_AccountData(strTSOData.iIdAccount)
            If strAccountData.Kind = AType.Titre Then
                ' The associated account is looked up only when the record is linked to a cash
                ' transaction with a positive id. It is resolved from the account of that
                ' transaction.
                If strTSOData.oKindLink = TSOLinkType.Transaction AndAlso strTSOData.iIdLinkTransaction > 0 Then
                    Dim oTreeViewAccount As TreeView = CType(Get_Plugin("portfolio", True).ReturnControlOfItems(), TreeView)
                    strAccountAssociatedData = Get_AccountAssociate(oTreeViewAccount, Get_AccountFromIdTransaction(strTSOData.iIdLinkTransaction, TCorTCPorTSO.TC, False))
                End If
            Else
                CB_AccountAssociated.Enabled = False
            End If

            ' Loads the parent option. The checks below treat an iIdTSO of 0 as meaning no parent
            ' record was found.
            strTSOStockOptionData = Get_TSOData(strTSOData.iIdLinkOption)

            Init_Form()
            Translate_Form(Me)
            InitControl_Form(Me)

            Get_AccountCombo(CB_AccountAssociated, "account", True, strAccountAssociatedData.iIdAccount, True, False, False, bGlobalInProgress, False)

            ' A Buy status maps to the Buy kind and anything else to Sell. When there is no parent
            ' option, its price fields are seeded from this record, so the price comparisons in
            ' Ok_Click and the sell-price display have values to use.
            Dim strKind As TSOptionKind
            If strTSOData.oStatus = TSStatus.Buy Then
                strKind = TSOptionKind.Buy
                If strTSOStockOptionData.iIdTSO = 0 Then strTSOStockOptionData.dcOption = strTSOData.dcOption
            Else
                strKind = TSOptionKind.Sell
                If strTSOStockOptionData.iIdTSO = 0 Then
                    strTSOStockOptionData.dcValue = strTSOData.dcOption
                    strTSOStockOptionData.dcOption = strTSOData.dcOption
                End If
            End If
            Get_TSOptionKindCombo(CB_Kind, "tsoptionkind", strKind, bGlobalInProgress)
            DTP_Date.Value = strTSOData.dDate
            If strTSOData.dDateReceipt <> Date.MinValue Then DTP_DateValue.Value = strTSOData.dDateReceipt

            ' The receipt date counts as deferred only when it is set and falls on a different day
            ' from the transaction date. Otherwise the Deferred box stays unchecked.
            If strTSOData.dDate.Date = strTSOData.dDateReceipt.Date OrElse strTSOData.dDateReceipt = Date.MinValue Then
                CB_Deferred.Checked = False
                DTP_DateValue.Visible = False
            Else
                CB_Deferred.Checked = True
                DTP_DateValue.Visible = True
            End If

            NUD_NbOption.Value = strTSOData.dcNb
            NUD_Quotation.Value = strTSOData.dcValue
            NUD_Amount.Value = strTSOData.dcAmount
            TB_Notes.Text = strTSOData.stNoteDecrypted

            ' Applies the kind-dependent layout. In Modify mode a buy keeps the loaded price,
            ' because only Add resets it to zero.
            CB_Kind_SelectedIndexChanged(Nothing, Nothing)

            ' The kind cannot change during an edit, because the stored status decides the title,
            ' the price rules and the sign of the amount.
            CB_Kind.Enabled = False
            Cancel.Select()

            Me.Size = New Size(iWidth, iHeight)
            Me.TopMost = True
            ShowDialog()

            strTSOSelected = strTSOData
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Form Init"
    ''' <summary>
    ''' Wires every event handler. The Created guard limits the wiring to the period before the
    ''' window handle exists, so a form instance that is already shown does not get its handlers
    ''' twice.
    ''' </summary>
    Private Sub Init_Form()
        Try
            If Not Me.Created Then

                AddHandler Me.Load, AddressOf Init_Form_Original
                AddHandler Me.Shown, AddressOf Shown_Form_Original
                AddHandler Me.FormClosing, AddressOf Me.Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me.Me_FormClosed

                'Button
                AddHandler OK.Click, AddressOf Ok_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                'Combobox
                AddHandler CB_Kind.SelectedIndexChanged, AddressOf CB_Kind_SelectedIndexChanged
                AddHandler CB_Kind.KeyDown, AddressOf Me.CB_KeyDown
                AddHandler CB_AccountAssociated.SelectedIndexChanged, AddressOf CB_AccountAssociated_SelectedIndexChanged
                AddHandler CB_AccountAssociated.KeyDown, AddressOf Me.CB_KeyDown_Form

                'Numeric updown
                AddHandler NUD_NbOption.ValueChanged, AddressOf NUD_NbOption_ValueChanged
                AddHandler NUD_NbOption.KeyPress, AddressOf Me.NUD_KeyPressEventHandler
                AddHandler NUD_NbOption.KeyDown, AddressOf Me.NUD_KeyDown_Cancel
                AddHandler NUD_NbOption.Enter, AddressOf Me.NUD_EnterEventHandler

                AddHandler CB_Deferred.CheckedChanged, AddressOf CB_Deferred_CheckedChanged
                ' The date picker uses four handlers together. ValueChanged marks a pending
                ' change. DropDown detaches that handler so browsing the calendar marks nothing.
                ' CloseUp reattaches it and forces a recompute. Validated recomputes the sell
                ' price for the new date.
                AddHandler DTP_Date.Validated, AddressOf DTP_Date_Validated
                AddHandler DTP_Date.ValueChanged, AddressOf DTP_Date_TemporaryValueChanged
                AddHandler DTP_Date.DropDown, AddressOf DTP_Date_TemporaryValueChanged_Remove
                AddHandler DTP_Date.CloseUp, AddressOf DTP_Date_TemporaryValueChanged_Add

                'Date time picker
                AddHandler Me.DTP_Date.KeyPress, AddressOf Me.TB_KeyPress
                AddHandler Me.DTP_DateValue.KeyPress, AddressOf Me.TB_KeyPress_Cancel

                'Numeric updown
                AddHandler Me.NUD_Quotation.ValueChanged, AddressOf Me.NUDPrice_ValueChanged
                AddHandler Me.NUD_Quotation.KeyPress, AddressOf Me.NUDPrice_KeyPressEventHandler
                AddHandler Me.NUD_Quotation.KeyDown, AddressOf Me.NUDPrice_KeyDown_Cancel
                AddHandler Me.NUD_Quotation.Enter, AddressOf Me.NUDQuotation_EnterEventHandler

                AddHandler Me.NUD_Amount.ValueChanged, AddressOf Me.NUD_Amount_ValueChanged
                AddHandler Me.NUD_Amount.KeyPress, AddressOf Me.NUDAmount_KeyPressEventHandler
                AddHandler Me.NUD_Amount.KeyDown, AddressOf Me.NUDAmount_KeyDown_Cancel
                AddHandler Me.NUD_Amount.Enter, AddressOf Me.NUDAmount_EnterEventHandler
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the title and the label texts from the resource manager. In Modify mode the title
    ''' depends on the stored status, so strTSOData must already be loaded. Any failure is swallowed
    ''' and reported only as False.
    ''' </summary>
    Private Function Translate_Form(ByVal F As F_TSOOption) As Boolean
        Try
            Select Case eFormType
                Case FormType.FTAdd

                    F.Text = oRM.GetString("add")

                Case FormType.FTModify

                    Select Case strTSOData.oStatus
                        Case TSStatus.Sell

                            F.Text = oRM.GetString("sell_option")

                        Case TSStatus.Buy

                            F.Text = oRM.GetString("purchase_option")

                    End Select

            End Select

            F.OK.Text = "&" & oRM.GetString("button_ok")
            F.Cancel.Text = "&" & oRM.GetString("button_cancel")

            F.L_Kind.Text = oRM.GetString("kind")
            F.L_AccountAssociated.Text = oRM.GetString("account_associate")
            F.L_Date.Text = oRM.GetString("actual_date")
            F.CB_Deferred.Text = oRM.GetString("postponed")
            F.L_NbOption.Text = oRM.GetString("contracts_number")
            F.L_Quotation.Text = oRM.GetString("price")
            F.L_Amount.Text = oRM.GetString("transaction_debit_credit_account_amount")
            F.L_Notes.Text = oRM.GetString("description")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the icon, font and scaling, and sets the bold fonts on the input controls.
    ''' Set_ScaleVariableForm derives iWidth and iHeight from a 530 by 390 base.
    ''' </summary>
    Private Function InitControl_Form(ByVal F As F_TSOOption) As Boolean
        Try
            F.Icon = oIconLogoGesFine
            F.Font = oFontMain

            Set_ScalePanel(F, F.Controls, Nothing)
            Set_ScaleVariableForm(F, 530, 390, iWidth, iHeight)

            F.CB_AccountAssociated.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.DTP_Date.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.DTP_DateValue.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.NUD_NbOption.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.NUD_Quotation.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.NUD_Amount.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F.L_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Uses a custom format because the standard formats cannot show the short date and the
            ' short time together.
            DTP_Date.Format = DateTimePickerFormat.Custom
            ' The picker shows both date and time in the regional format.
            DTP_Date.CustomFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & SpaceEx(2) & CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On Load, fixes the minimum size to the scaled size, points the help provider at the
    ''' configured help file, and calls the launcher plugin's WaitUntilFormRunning with True.
    ''' </summary>
    Private Sub Init_Form_Original(ByVal sender As Object, ByVal e As EventArgs)
        Try

            MinimumSize = New Size(iWidth, iHeight)
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "HelpFile", String.Empty)

            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "launcher"), "Launcher", "WaitUntilFormRunning", New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the TopMost flag that Add and Modify set just before ShowDialog, once the form has
    ''' appeared.
    ''' </summary>
    Private Sub Shown_Form_Original(ByVal sender As Object, ByVal e As EventArgs)
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Both closing events hand the form and the parent handle to CloseFormTopMost, with True while
    ''' closing and False once closed.
    ''' </summary>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' Removes the two shared dataset tables that the combo fillers created. The names
            ' match those passed to Get_AccountCombo and Get_TSOptionKindCombo.
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables("account") Is Nothing Then
                    oDataSetMain.Tables.Remove("account")
                End If
                If Not oDataSetMain.Tables("tsoptionkind") Is Nothing Then
                    oDataSetMain.Tables.Remove("tsoptionkind")
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the input in a fixed order, stopping with a message at the first failure. It then
    ''' saves through an INSERT (Add) or an UPDATE (Modify), optionally posts the cash entry, and
    ''' closes the form only when the save did not fail. The launcher call in Finally runs on every
    ''' path.
    ''' </summary>
    Public Sub Ok_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim arrLauncher(1) As Object
            arrLauncher(0) = oRM.GetString("launching_soft")
            arrLauncher(1) = True
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "launcher"), "Launcher", "SetTextAccountant", arrLauncher)

            Dim IdAccountTSO As Integer
            ' In Add mode the payment default is read for the parent option's account, and in
            ' Modify mode for the record's own account.
            If eFormType = FormType.FTAdd Then
                IdAccountTSO = strTSOStockOptionData.iIdAccount
            Else
                IdAccountTSO = strTSOData.iIdAccount
            End If

            Dim strTSOPaymentCombo As TSPayment = Get_TSOPaymentDefault(IdAccountTSO.ToString(), 0)
            Dim strTSOPayment As TSPayment = TSPayment.Cash
            ' The transaction proceeds only if the account's default payment is Cash or None. PEA
            ' gets its own message, and any other payment gets the term-account message.
            If strTSOPayment <> strTSOPaymentCombo AndAlso strTSOPaymentCombo <> TSPayment.None Then
                Select Case strTSOPaymentCombo
                    Case TSPayment.PEA
                        oMsg.ShowDialog(oRM.GetString("transaction_option_pea"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Case Else
                        oMsg.ShowDialog(oRM.GetString("transaction_option_termaccount"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End Select
            Else
                'Capitalization
                Dim strTSOStockOptionBase As TransactionSecurityOrigin = strTSOStockOptionData
                ' The parent option's price fields are divided by the split ratio and its count
                ' multiplied by it, with the chosen date as the target. For example, with a ratio
                ' of 2, a value of 50 becomes 25 and 10 contracts become 20.
                Dim Split As Double = Get_SplitRatioDivision("capitalization", strTSOStockOptionData.iIdSecurity, strTSOStockOptionData.dDate, DTP_Date.Value.Date)
                If Split <> 1 Then
                    strTSOStockOptionData.dcValue = Math.Round(Convert.ToDouble(strTSOStockOptionData.dcValue) / Split, strSecurityData.iDecimalMaxPrice)
                    strTSOStockOptionData.dcOption = Math.Round(Convert.ToDouble(strTSOStockOptionData.dcOption) / Split, strSecurityData.iDecimalMaxPrice)
                    strTSOStockOptionData.dcNb = Math.Round(Convert.ToDouble(strTSOStockOptionData.dcNb) * Split, strSecurityData.iDecimalMaxSecurity)
                End If

                Dim bNext As Boolean = False
                ' The kind, the count and the price must be positive and the amount nonzero. When
                ' they are not, the message shown depends on whether the kind is 1 (buy) or not.
                If CInt(CB_Kind.SelectedValue) > 0 AndAlso NUD_NbOption.Value > 0 AndAlso NUD_Quotation.Value > 0 AndAlso Math.Abs(NUD_Amount.Value) > 0 Then
                    ' An expiry date of Date.MinValue counts as no expiry. Otherwise the
                    ' transaction date may not be later than the expiry.
                    If strTSOStockOptionData.dDateExpiry <> Date.MinValue AndAlso DTP_Date.Value.Date > strTSOStockOptionData.dDateExpiry Then
                        oMsg.ShowDialog(oRM.GetString("transaction_option_expired"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ElseIf NUD_Quotation.Value < strTSOStockOptionData.dcValue Then
                        oMsg.ShowDialog(oRM.GetString("transaction_option_underlying_valued"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    ElseIf DTP_Date.Value < strTSOStockOptionData.dDate Then
                        oMsg.ShowDialog(oRM.GetString("transaction_option_underlying_datelower"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Else
                        bNext = True
                    End If
                Else
                    If CInt(CB_Kind.SelectedValue) = 1 Then
                        oMsg.ShowDialog(oRM.GetString("transaction_option_datanotcorrect_position"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    Else
                        oMsg.ShowDialog(oRM.GetString("transaction_option_datanotcorrect"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                End If

                If bNext Then
                    ' A deferred receipt date may not come before the transaction date. For a buy,
                    ' the price must also be strictly greater than the option's adjusted dcOption.
                    If CB_Deferred.Checked AndAlso DTP_DateValue.Value.Date < DTP_Date.Value.Date Then
                        oMsg.ShowDialog(oRM.GetString("transaction_date_valueinf"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                    ElseIf CInt(CB_Kind.SelectedValue) = 1 AndAlso NUD_Quotation.Value <= strTSOStockOptionData.dcOption Then
                        oMsg.ShowDialog(oRM.GetString("transaction_equal_zero"), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                    Else
                        ' Caps the count at what remains of the parent option. In Add mode the cap
                        ' is adjusted count minus used minus new, which must not be negative; for
                        ' example, 20 minus 5 minus 16 is -1, so it is refused with a maximum of
                        ' 15. In Modify mode with a parent option, the record's own stored count
                        ' is added back; for example, 20 plus 4 minus 9 minus 6 is 9, so it is
                        ' accepted.
                        Dim dcNb As Decimal = Add_TSOByParentTSO(strTSOStockOptionData)
                        If (eFormType = FormType.FTAdd AndAlso (strTSOStockOptionData.dcNb - dcNb - NUD_NbOption.Value) < 0) OrElse (eFormType = FormType.FTModify AndAlso strTSOStockOptionData.iIdTSO > 0 AndAlso (strTSOStockOptionData.dcNb + strTSOData.dcNb - dcNb - NUD_NbOption.Value) < 0) Then
                            oMsg.ShowDialog(String.Format(oRM.GetString("transaction_limited_maxauthorized"), strTSOStockOptionData.dcNb - dcNb + If(eFormType = FormType.FTModify, strTSOData.dcNb, 0D)), oRM.GetString("transaction"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Else
                            Dim accountAssociated As AccountHolder = Nothing
                            ' A securities account books the cash on its associated account, and
                            ' any other account books it on itself.
                            If strAccountData.Kind = AType.Titre Then
                                accountAssociated = strAccountAssociatedData
                            Else
                                accountAssociated = strAccountData
                            End If

                            Dim dateReceipt As Date
                            ' Without Deferred, the receipt date is the transaction day itself,
                            ' with the time dropped.
                            If CB_Deferred.Checked Then
                                dateReceipt = DTP_DateValue.Value.Date
                            Else
                                dateReceipt = DTP_Date.Value.Date
                            End If

                            Dim eUpdateType As UpdateType = UpdateType.None
                            Dim bRecordFailed As Boolean = False
                            ' eUpdateType starts as None. The cash entry further down is written
                            ' only if it is no longer None after this check and the record save
                            ' did not fail.
                            If CtrlDate_SecurityTransactionCurrentAssociated(eFormType, eUpdateType, strTSOData, accountAssociated, dateReceipt, NUD_Amount.Value) Then
                                Application.DoEvents()

                                Dim strTSStatus As TSStatus
                                Dim dcAmount As Decimal

                                'Actualization of Currency / Quotation if need
                                Add_PriceAndCurrencyToTS(strSecurityData, strTSStatus, TSKind.Option, DTP_Date.Value.Date, NUD_Quotation.Value, True, True)

                                ' The kind decides both the status and the sign: a buy stores the
                                ' absolute amount and a sell stores its negative, whatever sign
                                ' was typed.
                                If CInt(CB_Kind.SelectedValue) = 1 Then
                                    strTSStatus = TSStatus.Buy
                                    dcAmount = Math.Abs(NUD_Amount.Value)
                                Else
                                    strTSStatus = TSStatus.Sell
                                    dcAmount = -Math.Abs(NUD_Amount.Value)
                                End If

                                Select Case eFormType
                                    Case FormType.FTAdd
                                        ' A new record takes its security and account from the
                                        ' parent option and is always stored with Cash payment.
                                        strTSOData.iIdSecurity = strTSOStockOptionData.iIdSecurity
                                        strTSOData.iIdAccount = strTSOStockOptionData.iIdAccount
                                        strTSOData.oStatus = strTSStatus
                                        strTSOData.oKind = TSKind.Option
                                        strTSOData.oTSPayment = TSPayment.Cash

                                        ' For a buy, dcValue is the price the user entered. For a
                                        ' sell, it is the option's adjusted value, which
                                        ' CB_Kind_SelectedIndexChanged also locks the price box
                                        ' to. dcOption always receives the option's adjusted
                                        ' value.
                                        If CInt(CB_Kind.SelectedValue) = 1 Then
                                            strTSOData.dcValue = NUD_Quotation.Value
                                        Else
                                            strTSOData.dcValue = strTSOStockOptionData.dcValue
                                        End If
                                        strTSOData.dcOption = strTSOStockOptionData.dcValue

                                        strTSOData.dDate = DTP_Date.Value
                                        strTSOData.dDateReceipt = dateReceipt
                                        strTSOData.dcNb = NUD_NbOption.Value
                                        strTSOData.dcAmount = dcAmount
                                        strTSOData.stNoteDecrypted = TB_Notes.Text.Trim
                                        ' Links the new record to its parent option, and the text
                                        ' stored is the trimmed notes text.
                                        strTSOData.iIdLinkOption = strTSOStockOptionData.iIdTSO

                                        ' An empty query string skips execution, and bRecordFailed
                                        ' stays False.
                                        Dim strSQLQuery As String = Add_SecurityTransactionOrigin(strTSOData, False)
                                        Dim strError As String = String.Empty
                                        If strSQLQuery <> String.Empty Then
                                            If ExecuteSQLNonQuery(strSQLQuery, oConnection, True, False, True, Nothing, strError) Then
                                                strTSOData.bNeedUpdateData = True

                                                'Get Id of TSO
                                                strTSOData.iIdTSO = Get_IdMaxTableNoInDataset("transactionoption", New Integer() {strTSOData.iIdSecurity, strTSOData.iIdAccount}, New String() {"security", "account"}, "transaction", oConnection, oDataSetMain)

                                                ' The notes cache keeps the decrypted text and is
                                                ' keyed by the new id, and AcceptChanges keeps the
                                                ' row from counting as a pending change.
                                                If strTSOData.stNoteDecrypted <> String.Empty Then
                                                    oDataSetMain.Tables("cryptednotes").Rows.Add(strTSOData.iIdTSO, strTSOData.iIdAccount, strTSOData.stNoteDecrypted)
                                                    oDataSetMain.Tables("cryptednotes").AcceptChanges()
                                                End If
                                            Else
                                                'Rollback Id of TSO
                                                strTSOData.iIdTSO = 0
                                                ' Marks the failure so that neither the cash entry
                                                ' nor the closing of the form happens, and resets
                                                ' the id after a failed insert.
                                                bRecordFailed = True

                                                oMsg.ShowDialog(oRM.GetString("error_record") & Environment.NewLine & Environment.NewLine & strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End If
                                        End If

                                    Case FormType.FTModify

                                        ' oDataNotes keeps the plain text for the cache, while
                                        ' strSQLNotes holds the encrypted text as a quoted
                                        ' literal, or NULL when the notes are blank. The cipher's
                                        ' keys are derived from 0 and from the account id.
                                        Dim oDataNotes As Object = DBNull.Value
                                        Dim strSQLNotes As String = String.Empty

                                        If TB_Notes.Text.Trim <> String.Empty Then
                                            Dim oCrypto_NotesData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(strTSOData.iIdAccount, Integer.MaxValue))
                                            strSQLNotes = "'" & oCrypto_NotesData.EncryptData(TB_Notes.Text.Trim) & "'"
                                            oDataNotes = TB_Notes.Text.Trim
                                        Else
                                            strSQLNotes = "NULL"
                                        End If

                                        ' Decimals are written with the invariant culture so the
                                        ' separator does not depend on the user's locale. The
                                        ' receipt date goes into the dateexpiration column, and
                                        ' the parent option id into idso.
                                        Dim strSQLQuery As String = "UPDATE transactionoption SET security=" & strTSOData.iIdSecurity & ", account=" & strTSOData.iIdAccount & ", status=" & CInt(strTSStatus) & ", kind=" & 1 & ", datetime=" & FormatDate_TimeToBdd(DTP_Date.Value) & ", dateexpiration=" & FormatDate_DateToBdd(dateReceipt) & ", nb=" & NUD_NbOption.Value.ToString(CultureInfo.InvariantCulture) & ", pricevalue=" & NUD_Quotation.Value.ToString(CultureInfo.InvariantCulture) & ", amount=" & dcAmount.ToString(CultureInfo.InvariantCulture) & ", tspayment=" & 1 & ", crypt_notes=" & strSQLNotes & ", optionvalue=" & strTSOStockOptionData.dcOption.ToString(CultureInfo.InvariantCulture) & ", exercice=" & Get_BoolToSQL(False) & ", idso=" & strTSOStockOptionData.iIdTSO & " WHERE idtso=" & strTSOData.iIdTSO & ";"

                                        Dim strError As String = String.Empty
                                        If ExecuteSQLNonQuery(strSQLQuery, oConnection, True, False, True, Nothing, strError) Then
                                            strTSOData.bNeedUpdateData = True

                                            'Management of notes crypted
                                            'Record only if value changed
                                            If TB_Notes.Text.Trim <> strTSOData.stNoteDecrypted Then
                                                ' The cache is updated only when the notes changed.
                                                ' Empty old notes add a row; non-empty new notes
                                                ' edit the row found by id; blank new notes delete
                                                ' that row.
                                                If strTSOData.stNoteDecrypted = String.Empty Then
                                                    oDataSetMain.Tables("cryptednotes").Rows.Add(strTSOData.iIdTSO, strTSOStockOptionData.iIdAccount, TB_Notes.Text.Trim)
                                                    oDataSetMain.Tables("cryptednotes").AcceptChanges()

                                                ElseIf TB_Notes.Text.Trim <> String.Empty Then
                                                    ' Rows.Find needs the cryptednotes table to have a
                                                    ' primary key holding the transaction id.
                                                    Dim drNotes As DataRow = oDataSetMain.Tables("cryptednotes").Rows.Find(strTSOData.iIdTSO)
                                                    drNotes.BeginEdit()
                                                    drNotes.Item("account") = strTSOStockOptionData.iIdAccount
                                                    drNotes.Item("notes") = oDataNotes
                                                    drNotes.EndEdit()
                                                    drNotes.AcceptChanges()
                                                Else
                                                    oDataSetMain.Tables("cryptednotes").Rows.Find(strTSOData.iIdTSO).Delete()
                                                    oDataSetMain.Tables("cryptednotes").AcceptChanges()
                                                End If
                                            End If
                                        Else
                                            'Record not saved, the Id of TSO is kept
                                            bRecordFailed = True

                                            oMsg.ShowDialog(oRM.GetString("error_record") & Environment.NewLine & Environment.NewLine & strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If

                                End Select

                                ' The numbers are formatted for the ledger note, with the count
                                ' using the security's decimals and the prices using its price
                                ' decimals.
                                Dim dcFormattedNbValue As String = FormatNumber_Transaction(NUD_NbOption.Value, CInt(strSecurityData.iDecimalMaxSecurity), 0, True, False)
                                Dim dcFormattedOptValue As String = FormatNumber_Transaction(strTSOStockOptionData.dcOption, strSecurityData.iDecimalMaxPrice, CInt(strSecurityData.iDecimalDisplayPrice), True, False)
                                Dim dcFormattedQuotValue As String = FormatNumber_Transaction(NUD_Quotation.Value, strSecurityData.iDecimalMaxPrice, CInt(strSecurityData.iDecimalDisplayPrice), True, False)

                                Dim strNoteTransaction As String = String.Empty

                                Dim iIdCatTC As Integer
                                Dim strTCType As TCType

                                ' The ledger type, the category and the note depend on the status.
                                ' Only the buy note adds the exercise price line.
                                Select Case strTSStatus
                                    Case TSStatus.Buy

                                        strTCType = TCType.OptionAchatBuy
                                        iIdCatTC = Get_IdSubCategoryFromG(2)
                                        strNoteTransaction = oRM.GetString("purchase_option") & Environment.NewLine & oRM.GetString("number_contracts") & ": " & dcFormattedNbValue & Environment.NewLine & oRM.GetString("option_quotation") & ": " & dcFormattedOptValue & SpaceEx(1) & strSecurityData.stCurrency & Environment.NewLine & oRM.GetString("exercice_price") & ": " & dcFormattedQuotValue & SpaceEx(1) & strSecurityData.stCurrency

                                    Case TSStatus.Sell

                                        strTCType = TCType.OptionAchatSell
                                        iIdCatTC = Get_IdSubCategoryFromG(1)
                                        strNoteTransaction = oRM.GetString("sell_option") & Environment.NewLine & oRM.GetString("number_contracts") & ": " & dcFormattedNbValue & Environment.NewLine & oRM.GetString("option_quotation") & ": " & dcFormattedOptValue & SpaceEx(1) & strSecurityData.stCurrency

                                End Select

                                'Add recording in account
                                If Not bRecordFailed AndAlso eUpdateType <> UpdateType.None Then
                                    ' Posts or updates the linked cash entry on the chosen
                                    ' account, dated with the transaction day and the receipt
                                    ' date.
                                    AddModify_SecurityTransactionCurrentAssociated(eUpdateType, strTSOData, accountAssociated, strSecurityData, strTCType, DTP_Date.Value.Date, dateReceipt, dcAmount, iIdCatTC, TCLinkType.TSO, strNoteTransaction)
                                End If

                                ' A failed save leaves the dialog open so the user can correct the
                                ' input and retry.
                                If Not bRecordFailed Then Me.Close()
                            End If
                        End If
                    End If
                End If
                ' Reassigns the parent option from the value saved before the split adjustment at
                ' the top of this branch.
                strTSOStockOptionData = strTSOStockOptionBase
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
            ' The launcher call with True runs on every exit, including validation failures and
            ' exceptions.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "launcher"), "Launcher", "WaitUntilFormRunning", New Object() {True})
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Marks the record as unchanged for the caller before closing.
            strTSOData.bNeedUpdateData = False
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Switches the layout by kind. Value 2 (sell) locks the price to the option's split-adjusted
    ''' value, uses debit colours and allows a negative amount. Any other value (buy) unlocks the
    ''' price, resets it to zero in Add mode, uses credit colours and sets the amount minimum to
    ''' zero, which makes a NumericUpDown raise a lower value to zero.
    ''' </summary>
    Private Sub CB_Kind_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                If CInt(CB_Kind.SelectedValue) = 2 Then
                    'sell
                    L_Quotation.Text = oRM.GetString("option_quotation")
                    L_Quotation.Enabled = False
                    NUD_Quotation.Enabled = False
                    Dim Split As Double = Get_SplitRatioDivision("capitalization", strTSOStockOptionData.iIdSecurity, strTSOStockOptionData.dDate, DTP_Date.Value.Date)
                    If Split <> 1 Then
                        ' The option value is converted to the chosen date. For example, 50 with a
                        ' ratio of 2 shows 25.
                        NUD_Quotation.Value = Math.Round(Convert.ToDouble(strTSOStockOptionData.dcValue) / Split, strSecurityData.iDecimalMaxPrice)
                    Else
                        NUD_Quotation.Value = strTSOStockOptionData.dcValue
                    End If
                    L_Amount.Text = oRM.GetString("amount")
                    NUD_Amount.ForeColor = GesFineColor.ColorTextDebit
                    L_Currency.ForeColor = GesFineColor.ColorTextDebit
                    NUD_Amount.Minimum = -1000000000000D
                Else
                    'buy
                    L_Quotation.Text = oRM.GetString("exercice_price")
                    L_Quotation.Enabled = True
                    NUD_Quotation.Enabled = True
                    If eFormType = FormType.FTAdd Then
                        NUD_Quotation.Value = 0
                    End If
                    L_Amount.Text = oRM.GetString("withoutfees")
                    NUD_Amount.ForeColor = GesFineColor.ColorTextCredit
                    L_Currency.ForeColor = GesFineColor.ColorTextCredit
                    NUD_Amount.Minimum = 0
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Reloads the associated account data when the user picks another account, except while a
    ''' global load is in progress.
    ''' </summary>
    Private Sub CB_AccountAssociated_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                strAccountAssociatedData = Get_AccountData(CInt(CB_AccountAssociated.SelectedValue))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_KeyDown_Form(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Reformats the count to the security's maximum decimals, with 0 display decimals passed.
    ''' </summary>
    Private Sub NUD_NbOption_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        NUD_Format_Transaction(NUD_NbOption, CInt(strSecurityData.iDecimalMaxSecurity), 0, bGlobalInProgress)
    End Sub

    Private Sub NUD_KeyPressEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_KeyDown_Cancel(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Every NumericUpDown passes FTAdd to NUD_Select, whatever mode the form is in.
    ''' </summary>
    Private Sub NUD_EnterEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_NbOption, FormType.FTAdd)
    End Sub

    ''' <summary>
    ''' Sums the contracts already taken from an option by loading its "tso_history" rows into the
    ''' shared dataset. Each row's count is converted from its own date to the chosen date, so
    ''' DTP_Date must be set first. For example, rows of 3 (ratio 2) and 4 (ratio 1) give 10. Any
    ''' error is shown and gives 0.
    ''' </summary>
    Private Function Add_TSOByParentTSO(ByVal strTSOStockOption As TransactionSecurityOrigin) As Decimal
        Try
            Dim dcNb As Decimal

            Dim strSQLSearch As String = "SELECT * FROM tso_history WHERE idso=" & strTSOStockOption.iIdTSO & ";"

            LoadTableBddInTableDts("tso_history", strSQLSearch, oConnection, oDataSetMain, Nothing)
            For Each drRow As DataRow In oDataSetMain.Tables("tso_history").Rows
                ' The split is computed separately for each history row, because rows on either
                ' side of a split need different ratios.
                Dim Split As Double = Get_SplitRatioDivision("capitalization", strTSOStockOption.iIdSecurity, CType(drRow("datetime"), DateTime).Date, DTP_Date.Value.Date)
                If Split <> 1 Then
                    dcNb += CDec(Math.Round(Convert.ToDouble(CType(drRow("nb"), Decimal)) * Split, strSecurityData.iDecimalMaxSecurity))
                Else
                    dcNb += CType(drRow("nb"), Decimal)
                End If
            Next

            Return dcNb
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Shows the receipt date picker only while Deferred is checked.
    ''' </summary>
    Private Sub CB_Deferred_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CB_Deferred.Checked Then
                DTP_DateValue.Visible = True
            Else
                DTP_DateValue.Visible = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the sell price after the date changes, because the split ratio depends on the
    ''' chosen date. A buy price is left as entered.
    ''' </summary>
    Private Sub DTP_Date_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Acts only when a date change is pending and no global load is running, and then
            ' clears the pending flag.
            If bGlobalInProgress = False AndAlso bUpdateValueTemp Then
                If CInt(CB_Kind.SelectedValue) = 2 Then
                    Dim Split As Double = Get_SplitRatioDivision("capitalization", strTSOStockOptionData.iIdSecurity, strTSOStockOptionData.dDate, DTP_Date.Value.Date)
                    If Split <> 1 Then
                        NUD_Quotation.Value = Math.Round(Convert.ToDouble(strTSOStockOptionData.dcValue) / Split, strSecurityData.iDecimalMaxPrice)
                    Else
                        NUD_Quotation.Value = strTSOStockOptionData.dcValue
                    End If
                End If

                bUpdateValueTemp = False
            End If
        Catch ex As Exception
            ' Clears the global in-progress flag on error before reporting it.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Processing", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Flags a pending date change; changes made during a global load are ignored.
    ''' </summary>
    Private Sub DTP_Date_TemporaryValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then
            bUpdateValueTemp = True
        End If
    End Sub

    ''' <summary>
    ''' On calendar close, reattaches the ValueChanged handler removed at DropDown and forces a
    ''' recompute, since the date chosen in the calendar was not flagged.
    ''' </summary>
    Private Sub DTP_Date_TemporaryValueChanged_Add(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler Me.DTP_Date.ValueChanged, AddressOf DTP_Date_TemporaryValueChanged
        bUpdateValueTemp = True
        DTP_Date_Validated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Stops calendar browsing from flagging intermediate dates.
    ''' </summary>
    Private Sub DTP_Date_TemporaryValueChanged_Remove(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler Me.DTP_Date.ValueChanged, AddressOf DTP_Date_TemporaryValueChanged
    End Sub

    Private Sub TB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_KeyPress_Cancel(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Formats the price with the security's maximum and displayed price decimals.
    ''' </summary>
    Private Sub NUDPrice_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        NUD_Format_Transaction(NUD_Quotation, CInt(strSecurityData.iDecimalMaxPrice), CInt(strSecurityData.iDecimalDisplayPrice), bGlobalInProgress)
    End Sub

    Private Sub NUDPrice_KeyPressEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUDPrice_KeyDown_Cancel(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUDQuotation_EnterEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_Quotation, FormType.FTAdd)
    End Sub

    ''' <summary>
    ''' Uses the associated account's decimals when its currency matches the security's, and
    ''' otherwise the form account's decimals.
    ''' </summary>
    Private Sub NUD_Amount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If strAccountAssociatedData.stCurrency = strSecurityData.stCurrency Then
            NUD_Format_Transaction(NUD_Amount, strAccountAssociatedData.iNbDecimalMax, strAccountAssociatedData.iNbDecimalDisplay, bGlobalInProgress)
        Else
            NUD_Format_Transaction(NUD_Amount, strAccountData.iNbDecimalMax, strAccountData.iNbDecimalDisplay, bGlobalInProgress)
        End If
    End Sub

    Private Sub NUDAmount_KeyPressEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUDAmount_KeyDown_Cancel(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUDAmount_EnterEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        NUD_Select(NUD_Amount, FormType.FTAdd)
    End Sub
End Class
