' Drives the buy/sell direction, security and account fields of a security transaction form, and
' keeps the dependent controls consistent with them. The direction radio buttons call
' ChangeTypeOperation, then Prov_AutoChange. Validating the account reloads the selling account
' and its counterpart before calling Prov_AutoChange. Choosing a security loads its data and may
' prefill the price. The shared bGlobalInProgress flag makes handlers exit early while
' Prov_AutoChange is rewriting controls, so its own changes do not re-enter it.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports PluginUIInterface
Imports GesFineClass.GFC

Partial Public Class F_TSOBuySell
    Inherits Form

#Region "Property"



#End Region
#Region "Variables"

    ''' <summary>
    ''' Security chosen in G_Security. Validated_Security reads its id and live price source.
    ''' </summary>
    Private ssEditedSecurity As SecurityStock
    ''' <summary>
    ''' Account read from G_Account. Prov_AutoChange dereferences it for the payment lookup, so
    ''' G_Account_Validated must have set it first.
    ''' </summary>
    Private ssSellAccount As AccountHolder
    ''' <summary>
    ''' Counterpart account. It comes from the associate lookup for common accounts, or from a
    ''' manual pick in Associate_Account.
    ''' </summary>
    Private ssBuyAccount As AccountHolder

    ''' <summary>
    ''' Shows the delayed execution date on dtp_DateExecute, and is cleared when no delay applies.
    ''' </summary>
    Private toTip As ToolTip

#End Region

#Region " G_TYPEOPERATION "

    Private Sub G_TypeOperation_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            Me.Close()
        Catch ex As Exception

            ' Handlers here that use a Try block report failures this way, with message and stack
            ' trace, instead of letting the exception leave the event.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the title from the form type, the colours, the quantity range and the portfolio
    ''' controls for the given direction. It then reloads cb_Type, keeping its current value, with
    ''' True for buy and False for sell. Any other status skips the Select but still reaches
    ''' ChangeTypeOperationEx.
    ''' </summary>
    Private Sub ChangeTypeOperation(ByVal ePStatus As TSStatus)

        Try

            Select Case ePStatus

                Case TSStatus.Buy

                    If eFormType = FormType.InputForm Then
                        Me.Text = oRM.GetString(g.ap(1302228607))
                    Else
                        Me.Text = oRM.GetString(g.ap(1302228569))
                    End If

                    cmBuy.ForeColor = GesFineColor.ColorTextDebit
                    cmSell.ForeColor = GesFineColor.ColorTextValueDark

                    G_Quantity.ForeColor = GesFineColor.ColorTextDebit
                    ' Buy accepts -1e12 to 1e12, so negative quantities are allowed. Sell below
                    ' narrows this to 0 to 1e12.
                    G_Quantity.Minimum = -1000000000000D
                    G_Quantity.Maximum = 1000000000000D
                    Currency.ForeColor = GesFineColor.ColorTextDebit

                    msi_EntirePortfolio.Visible = True
                    chk_EntirePortfolio.Visible = True

                    pls_EntirePortfolio.Visible = False
                    chk_ProfitLoss.Visible = False


                    Get_TSKindCombo(cb_Type, g.ap(1302232749), cb_Type.SelectedValue, True, bGlobalInProgress)

                Case TSStatus.Sell

                    If eFormType = FormType.InputForm Then
                        Me.Text = oRM.GetString(g.ap(1302227361))
                    Else
                        Me.Text = oRM.GetString(g.ap(1302228569))
                    End If

                    cmBuy.ForeColor = GesFineColor.ColorTextValueDark
                    cmSell.ForeColor = GesFineColor.ColorTextCredit

                    G_Quantity.ForeColor = GesFineColor.ColorTextCredit
                    G_Quantity.Minimum = Decimal.Zero
                    G_Quantity.Maximum = 1000000000000D
                    Currency.ForeColor = GesFineColor.ColorTextCredit

                    msi_EntirePortfolio.Visible = False

                    chk_EntirePortfolio.Visible = False
                    ' Cleared as well as hidden, so a check made in buy mode does not stay in
                    ' effect while invisible.
                    chk_EntirePortfolio.Checked = False

                    pls_EntirePortfolio.Visible = True
                    chk_ProfitLoss.Visible = True


                    Get_TSKindCombo(cb_Type, g.ap(1302232749), cb_Type.SelectedValue, False, bGlobalInProgress)

            End Select

            Call ChangeTypeOperationEx(ePStatus)

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    ''' <summary>
    ''' Acts only when cmBuy becomes checked, so the button being unchecked does nothing. It also
    ''' skips programmatic changes made while the flag is set.
    ''' </summary>
    Private Sub ChangeTypeOperation_OnCheckedChange(ByVal sender As Object, ByVal e As System.EventArgs)

        If cmBuy.Checked = True Then
            If bGlobalInProgress = True Then Exit Sub
            Call ChangeTypeOperation(TSStatus.Buy)
            Call Prov_AutoChange()

        End If

    End Sub

    ''' <summary>
    ''' Mirror of the buy handler, for cmSell becoming checked.
    ''' </summary>
    Private Sub ChangeTypeOperation_OnCheckedChange2(ByVal sender As Object, ByVal e As System.EventArgs)

        If cmSell.Checked = True Then
            If bGlobalInProgress = True Then Exit Sub
            Call ChangeTypeOperation(TSStatus.Sell)
            Call Prov_AutoChange()

        End If

    End Sub

    ''' <summary>
    ''' Recomputes type, profit, execution date and portfolio controls from the account's default
    ''' payment and the operation kind. The flag is set for the whole run and reset on both the
    ''' normal and the error path.
    ''' </summary>
    Private Sub Prov_AutoChange()

        Dim e_KindOfOperation As TSKind
        Dim e_Payment As TSPayment
        Dim dt As DateTime
        Dim e As TSStatus
        Dim dtt As DateTime

        Try

            If bGlobalInProgress = True Then Exit Sub

            bGlobalInProgress = True

            e_KindOfOperation = cb_Type.SelectedValue

            ' The account id, as a string, is the login passed to Get_TSOPaymentDefault with order
            ' 0.
            Dim sLogin As String = ssSellAccount.iIdAccount.ToString
            Dim iOrder As Integer = 0

            e_Payment = Get_TSOPaymentDefault(sLogin, iOrder)

            ' Undefined payment goes to the Else branch. A defined payment acts only when the
            ' account id is above 0. With id 0, neither branch runs and only the steps from the
            ' portfolio check onward apply.
            If e_Payment <> TSPayment.Undefined Then

                If ssSellAccount.iIdAccount > 0 Then

                    ' AutoDebit forces type value 1, locks the type, forces and locks
                    ' affect-profit, and fixes profit at 2. It also moves the execution date to
                    ' Get_DateDelayed of the operation date, and the tooltip shows dt as returned
                    ' by that call.
                    If e_Payment = TSPayment.AutoDebit Then

                        cb_Type.SelectedValue = 1

                        If cmBuy.Checked = True Then

                            e = TSStatus.Buy
                        Else

                            e = TSStatus.Sell
                        End If

                        ' Re-run with the direction read from cmBuy, because cb_Type was just
                        ' overwritten.
                        ChangeTypeOperationEx(e)

                        cb_Type.Enabled = False

                        chk_AffectProfit.Checked = True
                        chk_AffectProfit.Enabled = False
                        cb_Profit.SelectedValue = 2
                        cb_Profit.Enabled = False

                        dtp_DateExecute.Value = Get_DateDelayed(dtp_DateOperation.Value, dt)

                        toTip.SetToolTip(dtp_DateExecute, String.Format(oRM.GetString(g.ap(1302227338)), dt.ToShortDateString))

                        btn_DateExecutedDelayed.Visible = True

                    Else

                        ' In MAJForm the type combo keeps whatever enabled state it had.
                        If Me.eFormType <> Me.eFormType.MAJForm Then

                            cb_Type.Enabled = True

                        End If
                        ' Deposits cannot affect profit, so the box is both cleared and locked.
                        If e_KindOfOperation = TSKind.Deposits Then

                            chk_AffectProfit.Checked = False
                            chk_AffectProfit.Enabled = False

                        Else

                            chk_AffectProfit.Enabled = True

                        End If

                        cb_Profit.SelectedValue = 1
                        cb_Profit.Enabled = False
                        toTip.SetToolTip(dtp_DateExecute, String.Empty)

                        btn_DateExecutedDelayed.Visible = False

                    End If

                End If

            Else

                If Me.eFormType <> Me.eFormType.MAJForm Then

                    cb_Type.Enabled = True

                End If
                If e_KindOfOperation = TSKind.Deposits Then

                    chk_AffectProfit.Checked = False
                    chk_AffectProfit.Enabled = False

                Else

                    chk_AffectProfit.Enabled = True

                End If
                ' Only the Entry kind lets the user choose profit. Every other kind resets it to 1
                ' and locks it, so the delayed-date path below can only be reached for Entry.
                If e_KindOfOperation <> TSKind.Entry Then

                    cb_Profit.SelectedValue = 1
                    cb_Profit.Enabled = False

                Else

                    cb_Profit.Enabled = True

                End If
                ' Example: kind Entry, and the user had profit at 2. The execution date moves to
                ' the delayed date and the delay button appears. With profit at 1, the tooltip is
                ' cleared and the button is hidden.
                If CInt(cb_Profit.SelectedValue) = 2 Then

                    dtp_DateExecute.Value = Get_DateDelayed(dtp_DateOperation.Value, dtt)
                    toTip.SetToolTip(dtp_DateExecute, String.Format(oRM.GetString(g.ap(1302227338)), dtt.ToShortDateString))

                    btn_DateExecutedDelayed.Visible = True

                Else

                    toTip.SetToolTip(dtp_DateExecute, String.Empty)

                    btn_DateExecutedDelayed.Visible = False

                End If

            End If

            ' Entire-portfolio is locked off whenever the payment is AutoDebit or profit is 2.
            If e_Payment = TSPayment.AutoDebit OrElse CInt(cb_Profit.SelectedValue) = 2 Then

                chk_EntirePortfolio.Enabled = False
                chk_EntirePortfolio.Checked = False

            Else

                chk_EntirePortfolio.Enabled = True

            End If

            ' Profit and execution date are shown only while affect-profit is checked, whichever
            ' branch set it.
            If chk_AffectProfit.Checked = True Then

                cb_Profit.Visible = True
                dtp_DateExecute.Visible = True

            Else

                cb_Profit.Visible = False
                dtp_DateExecute.Visible = False

            End If

            bGlobalInProgress = False

        Catch ex As Exception

            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


#End Region


#Region " G_SECURITY "

    ''' <summary>
    ''' Prefills the price only on an input form, for a chosen security (id above 0) with live price
    ''' source 0, on a non-deposit type. A price of 0 or less leaves G_Price unchanged.
    ''' </summary>
    Private Sub Validated_Security()

        Dim decCurrentPrice As Decimal

        Try

            If eFormType = FormType.InputForm AndAlso ssEditedSecurity.iIdSecurity > 0 AndAlso ssEditedSecurity.iSourcePriceLive = 0 AndAlso CInt(cb_Type.SelectedValue) <> TSKind.Deposits Then

                decCurrentPrice = Get_Price(ssEditedSecurity.iIdSecurity, dtp_DateOperation.Value.Date)
                If decCurrentPrice > 0 Then

                    G_Price.Value = decCurrentPrice

                End If

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub
    ''' <summary>
    ''' Resolves the selected value against the tree view from the plugin, updates the currency
    ''' label, then tries the price prefill.
    ''' </summary>
    Private Sub G_Security_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If bGlobalInProgress = True Then Exit Sub
            Dim tvwSearch As TreeView = DirectCast(DirectCast(Get_Plugin(g.ap(1302232876), True), IPlugin).ReturnControlOfItems(), TreeView)
            ssEditedSecurity = Get_SecurityData(tvwSearch, G_Security.SelectedValue)
            Currency.Text = ssEditedSecurity.stCurrency

            Call Validated_Security()

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    Private Sub G_Security_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter handling is delegated to CB_KeyEnterToTab, as in the other KeyDown handlers here.
        CB_KeyEnterToTab(e)
    End Sub

#End Region

#Region " G_ACCOUNT "

    ''' <summary>
    ''' A common-kind account on a non-deposit type gets its counterpart from the account plugin's
    ''' tree, and the counterpart field stays editable. Otherwise the counterpart is cleared and
    ''' disabled. Prov_AutoChange then runs because the default payment depends on the account.
    ''' </summary>
    Private Sub G_Account_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If bGlobalInProgress = True Then Exit Sub
            ssSellAccount = Get_AccountData(G_Account.SelectedValue)
            If ssSellAccount.Kind = AType.Common AndAlso CInt(cb_Type.SelectedValue) <> TSKind.Deposits Then
                Dim tvwAccount As TreeView = DirectCast(DirectCast(Get_Plugin(g.ap(1302232839), True), IPlugin).ReturnControlOfItems(), TreeView)
                ssBuyAccount = Get_AccountAssociate(tvwAccount, ssSellAccount)
                Associate_Account.SelectedValue = ssBuyAccount.iIdAccount
                Associate_Account.Enabled = True
            Else
                Associate_Account.SelectedIndex = -1
                Associate_Account.Enabled = False
            End If
            Call Prov_AutoChange()

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub G_Account_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

#End Region

#Region " ASSOCIATE_ACCOUNT "

    Private Sub Associate_Account_Validate(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If bGlobalInProgress = True Then Exit Sub
            ' Lets the user override the counterpart found by G_Account_Validated.
            ssBuyAccount = Get_AccountData(Associate_Account.SelectedValue)

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    Private Sub Associate_Account_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

#End Region


End Class
