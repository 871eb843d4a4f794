' The members of F_TSOBuySell that Add and Modify (F_TSOBuySell.AddModify) call and no file writes, written from their
' callers: the texts, the window's place, the fields a buy or a sell uses and the value date of a deferred payment.
Partial Public Class F_TSOBuySell

    Private Sub Fill_RegionLangage()
        Text = If(oRM.GetString("RM_Word_Add_TSO"), Text)
        AddHandler btrn_cancel.Click, Sub() Close()
        AddHandler checkStop.CheckedChanged, AddressOf CB_PaymentOption_SelectedIndexChanged
        AddHandler cbx_ItemType.SelectedIndexChanged, AddressOf Security_SelectedIndexChanged
        AddHandler RadioSell.CheckedChanged, Sub()
                                                 If Not bGlobalInProgress Then SetFields_Kind(If(RadioSell.Checked, TSStatus.Sell, TSStatus.Buy))
                                             End Sub
    End Sub

    Private Sub Centre_Fenetre(ByVal frmParent As Form)
        frmParent.StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>Empties the text boxes of the form.</summary>
    Private Sub InitializeText(ByVal frmParent As Form)
        tbx_ref.Text = String.Empty
    End Sub

    ''' <summary>A buy has an availability date; a sell has the choice of its sell option.</summary>
    Private Sub SetFields_Kind(ByVal oStatus As TSStatus)
        dtp_GoodTil.Enabled = (oStatus = TSStatus.Buy)
        Unlock_SellOnlyFields()
    End Sub

    Private Sub Unlock_SellOnlyFields()
        cbx_tifexpiration.Enabled = RadioSell.Checked
    End Sub

    ''' <summary>The security chosen becomes the one the entry prices and stores, as Add and Modify load it.</summary>
    Private Sub Security_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress Then Exit Sub
        Dim tvwSecurities As TreeView = CType(Get_Plugin(String.Concat("Add", "SecurityStock"), True).ReturnControlOfItems(), TreeView)
        recSecuritySelected = Get_SecurityData(tvwSecurities, CInt(cbx_ItemType.SelectedValue))
        Label18.Text = recSecuritySelected.stCurrency
    End Sub

    ''' <summary>A deferred payment has its own payment mode and value date.</summary>
    Private Sub CB_PaymentOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        cbx_secexch.Enabled = checkStop.Checked
        DateStop.Enabled = checkStop.Checked
    End Sub

End Class
