' Add and Modify open this form as a modal dialog for a TransactionSecurityOrigin record passed
' ByRef. They fill the form's controls from that record and, after the dialog closes, copy the
' form-held record back into the caller's argument. Both look up the security, the account and,
' for Securities-kind accounts, an associated account through plugin TreeViews before filling the
' combos. Add starts from defaults: buy side, today at noon, cash payment. Modify loads the stored
' values and locks the buy/sell choice and the order type. bGlobalInProgress is set to True around
' code-driven radio and checkbox changes.
Imports GesFineBdd.BddMod
Imports PluginUIInterface
Partial Public Class F_TSOBuySell
    Inherits System.Windows.Forms.Form

#Region "VARIABLES"

    ''' <summary>
    ''' Record being added or edited; both entry points return it to the caller through the ByRef
    ''' argument once ShowDialog returns.
    ''' </summary>
    Private recTSOSelected As TransactionSecurityOrigin
    Private recSecuritySelected As SecurityStock
    Private recAccountSelected As AccountHolder
    ''' <summary>
    ''' Assigned only for Securities-kind accounts (and in Modify only for associated links);
    ''' otherwise the associate combo receives whatever iIdAccount this field already held.
    ''' </summary>
    Private recAccountAssociate As AccountHolder

#End Region

#Region "Load & Closing"

    Public Sub Add(ByRef strTSOSelected As TransactionSecurityOrigin)

        Try
            recTSOSelected = strTSOSelected

            ' With an id of 0 the security is not looked up and Label18 keeps its text; the focus
            ' logic further down then puts the cursor on the security combo.
            If recTSOSelected.iIdSecurity > 0 Then
                Dim tvwSecurities As System.Windows.Forms.TreeView = CType(CType(Get_Plugin(String.Concat("Add", "SecurityStock"), True), PluginUIInterface.IPlugin).ReturnControlOfItems(), System.Windows.Forms.TreeView)
                recSecuritySelected = Get_SecurityData(tvwSecurities, recTSOSelected.iIdSecurity)
                Label18.Text = recSecuritySelected.stCurrency
            End If

            ' With no account id the account is not reloaded, so the Kind test below reads
            ' whatever recAccountSelected already held.
            If recTSOSelected.iIdAccount > 0 Then
                recAccountSelected = Get_AccountData(recTSOSelected.iIdAccount)
            End If

            If recAccountSelected.Kind = AType.Securities Then
                Dim tvwAccountHolder As System.Windows.Forms.TreeView = CType(CType(Get_Plugin(String.Concat("Add", "AccountHolder", "MainAccount"), True), PluginUIInterface.IPlugin).ReturnControlOfItems(), System.Windows.Forms.TreeView)
                recAccountAssociate = Get_AccountAssociate(tvwAccountHolder, recAccountSelected)
            Else
                ' The associate-account combo only applies to Securities accounts, so it is
                ' disabled for every other kind.
                cbx_tiftype.Enabled = False
            End If
            Fill_RegionLangage()
            Dim frmParent As Form = Me 'Possibilité d'ajouter des composants avant de recentrer la fenêtre.
            Centre_Fenetre(frmParent)

            'TextBox à l'initialisation
            InitializeText(Me)

            ' The buy radio is set while the flag is True, and the flag is cleared again right
            ' after.
            bGlobalInProgress = True
            RadioBuy.Checked = True
            bGlobalInProgress = False

            'ComboBox
            Get_SecurityAllCombo(cbx_ItemType, String.Concat("Add", "Security"), True, recTSOSelected.iIdSecurity, bGlobalInProgress)
            Get_AccountCombo(cbx_Operator, String.Concat("Add", "AccountHolder", "MainAccount"), True, recTSOSelected.iIdAccount, True, True, False, bGlobalInProgress, False)
            Get_AccountCombo(cbx_tiftype, String.Concat("AccountHolder", "Associate"), True, recAccountAssociate.iIdAccount, True, False, False, bGlobalInProgress, False)

            Get_TSKindCombo(cbx_OrderType, "KindOption", Get_TSOKindDefault(recTSOSelected.iIdSecurity), False, bGlobalInProgress)

            SetFields_Kind(TSStatus.Buy)

            ' Default date is today at 12:00:00, with the time part fixed whatever the current
            ' clock time.
            dtp_expiration.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 12, 0, 0)
            Get_TSPaymentOptionCombo(cbx_secexch, "TransactionPaymentMethod", TSPayment.Cash, bGlobalInProgress)
            ' The default sell option comes from the boolean XML key "TSOFurtherSell".
            Get_TSSellOptionCombo(cbx_tifexpiration, "SellOptionCombo", GetXml_KeyBoolean(XmlDocReference, "TSOFurtherSell", String.Empty), bGlobalInProgress)

            ' Focus goes to the first missing input: security, then account, else the order type.
            If recTSOSelected.iIdSecurity = 0 Then
                cbx_ItemType.Select()
            ElseIf recTSOSelected.iIdAccount = 0 Then
                cbx_Operator.Select()
            Else
                cbx_OrderType.Select()
            End If

            Unlock_SellOnlyFields()
            ' The handler is called directly with Nothing sender and args to apply the
            ' payment-option state, so it must not depend on its arguments.
            CB_PaymentOption_SelectedIndexChanged(Nothing, Nothing)
            'Je désactive l'affichage de la prochaine date de paiement
            Label3.Height = LastDataHeightScale
            Label3.Location = New Point(Label3.Location.X, LastDataLocationScale)
            Label3.Text = oRM.GetString("NoPayment")
            Me.TopMost = True
            Me.ShowDialog()
            ' Runs only after the modal dialog closes without an exception; on an error this
            ' copy-back is skipped.
            strTSOSelected = recTSOSelected
        Catch ex As Exception
            ' The message and stack trace are shown under the "AddTSOBuySell" title, which Modify
            ' also uses.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Concat("Add", "TSOBuySell"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Public Sub Modify(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            recTSOSelected = strTSOSelected
            'Récupère les datas du Security
            Dim tvwSecurities As System.Windows.Forms.TreeView = CType(CType(Get_Plugin(String.Concat("Add", "SecurityStock"), True), PluginUIInterface.IPlugin).ReturnControlOfItems(), System.Windows.Forms.TreeView)
            recSecuritySelected = Get_SecurityData(tvwSecurities, recTSOSelected.iIdSecurity)
            Label18.Text = recSecuritySelected.stCurrency

            'Récupère les datas de l'AccountHolder
            recAccountSelected = Get_AccountData(recTSOSelected.iIdAccount)

            If recAccountSelected.Kind = AType.Securities Then
                ' The associate is resolved only for an Associated link with a positive linked
                ' transaction id. The account is taken from that linked TSO transaction.
                If recTSOSelected.oKindLink = TSOLinkType.Associated AndAlso recTSOSelected.iIdLinkTransaction > 0 Then
                    Dim tvwAccountHolder As System.Windows.Forms.TreeView = CType(CType(Get_Plugin(String.Concat("Add", "AccountHolder", "MainAccount"), True), PluginUIInterface.IPlugin).ReturnControlOfItems(), System.Windows.Forms.TreeView)
                    recAccountAssociate = Get_AccountAssociate(tvwAccountHolder, Get_AccountFromIdTransaction(recTSOSelected.iIdLinkTransaction, TCorTCPorTSO.TSO, False))
                End If
            Else
                cbx_tiftype.Enabled = False
            End If

            'Fill the forms
            Fill_RegionLangage()
            Dim frmParent As Form = Me 'Possibilité d'ajouter des composants avant de recentrer la fenêtre.
            Centre_Fenetre(frmParent)

            InitializeText(Me)

            bGlobalInProgress = True

            ' The stored status selects one radio and disables the other. A status other than Buy
            ' or Sell leaves both enabled.
            Select Case recTSOSelected.oStatus
                Case TSStatus.Buy
                    RadioBuy.Checked = True
                    RadioSell.Enabled = False
                Case TSStatus.Sell
                    RadioSell.Checked = True
                    RadioBuy.Enabled = False
            End Select
            bGlobalInProgress = False

            Get_SecurityAllCombo(cbx_ItemType, String.Concat("Add", "Security"), True, recTSOSelected.iIdSecurity, bGlobalInProgress)
            Get_AccountCombo(cbx_Operator, String.Concat("Add", "AccountHolder", "MainAccount"), True, recTSOSelected.iIdAccount, True, True, False, bGlobalInProgress, False)
            Get_AccountCombo(cbx_tiftype, String.Concat("AccountHolder", "Associate"), True, recAccountAssociate.iIdAccount, True, False, False, bGlobalInProgress, False)

            Get_TSKindCombo(cbx_OrderType, "KindOption", recTSOSelected.oKind, True, bGlobalInProgress)

            SetFields_Kind(recTSOSelected.oStatus)

            udc_totalqty.Value = recTSOSelected.dcNb
            dtp_expiration.Value = recTSOSelected.dDate
            ' An unset receipt date (Nothing, the DateTime default) falls back to the transaction
            ' date.
            If recTSOSelected.dDateReceipt <> Nothing Then
                DateStop.Value = recTSOSelected.dDateReceipt
            Else
                DateStop.Value = recTSOSelected.dDate
            End If

            bGlobalInProgress = True
            ' checkStop is unchecked only for cash payment when the receipt date is unset or falls
            ' on the same calendar day as dDate. For example, 10:00 and 15:00 on one day gives
            ' unchecked, and a receipt on the next day gives checked. Any non-cash payment gives
            ' checked.
            If recTSOSelected.oTSPayment = TSPayment.Cash Then
                If recTSOSelected.dDate.Date = recTSOSelected.dDateReceipt.Date OrElse recTSOSelected.dDateReceipt = Nothing Then
                    checkStop.Checked = False
                Else
                    checkStop.Checked = True
                End If
            Else
                checkStop.Checked = True
            End If

            bGlobalInProgress = False

            Get_TSPaymentOptionCombo(cbx_secexch, "TransactionPaymentMethod", recTSOSelected.oTSPayment, bGlobalInProgress)

            ' Stock and Option both load value and amount, Option also loads the option and
            ' accrued-interest fields, and Bond loads only the value.
            Select Case recTSOSelected.oKind
                Case TSKind.Stock
                    udc_iceberg.Value = recTSOSelected.dcValue
                    nud_stpprice.Value = recTSOSelected.dcAmount
                Case TSKind.[Option]
                    udc_iceberg.Value = recTSOSelected.dcValue
                    nud_stpprice.Value = recTSOSelected.dcAmount
                    udc_displayqty.Value = recTSOSelected.dcOption
                    udc_price.Value = recTSOSelected.dcAccruedInterest
                Case TSKind.Bond
                    udc_iceberg.Value = recTSOSelected.dcValue
            End Select
            ' For a buy, bonds show dDateExpiry and other kinds show dDateAvailable, ticking
            ' dtp_GoodTil only when that date is set. For a sell, the stored sell option fills the
            ' sell combo instead.
            If recTSOSelected.oStatus = TSStatus.Buy Then
                If recTSOSelected.oKind <> TSKind.Bond Then
                    If recTSOSelected.dDateAvailable <> Nothing Then
                        dtp_GoodTil.Checked = True
                        dtp_GoodTil.Value = recTSOSelected.dDateAvailable
                    End If
                Else
                    If recTSOSelected.dDateExpiry <> Nothing Then
                        dtp_GoodTil.Checked = True
                        dtp_GoodTil.Value = recTSOSelected.dDateExpiry
                    End If
                End If
                RadioSell.Enabled = False
            Else
                Get_TSSellOptionCombo(cbx_tifexpiration, "SellOptionCombo", recTSOSelected.bSellOption, bGlobalInProgress)
                RadioBuy.Enabled = False
            End If

            tbx_ref.Text = recTSOSelected.stNoteDecrypted
            CB_PaymentOption_SelectedIndexChanged(Nothing, Nothing)

            ' The kind cannot be changed once a record exists, so the order type combo is locked.
            cbx_OrderType.Enabled = False
            Label3.Visible = False
            btrn_cancel.Select()
            Me.TopMost = True
            Me.ShowDialog()
            strTSOSelected = recTSOSelected
        Catch ex As Exception
            ' The flag is cleared here because an exception between the True and False assignments
            ' above would otherwise leave it set.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, String.Concat("Add", "TSOBuySell"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
