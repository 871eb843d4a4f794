' The controls that F_TSOBuySell.Designer.vb's InitializeComponent creates (the form's own set of names).
Partial Class F_TSOBuySell

    ''' <summary>
    ''' Declares the form's controls as WithEvents fields, so their handlers can be attached with
    ''' Handles clauses. Add and Modify fill many of them from a TransactionSecurityOrigin record,
    ''' and the load handler points HelpProvider1 at the help directory setting.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' In Modify the radio button opposite the stored direction is disabled, so a saved buy or sell
    ''' keeps its direction.
    ''' </summary>
    Friend WithEvents RadioBuy As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSell As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cbx_secexch As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Modify checks this for any non-cash payment, and for a cash payment received on a later day
    ''' than the trade.
    ''' </summary>
    Friend WithEvents checkStop As System.Windows.Forms.CheckBox
    Friend WithEvents DateStop As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Label
    Friend WithEvents tbx_ref As System.Windows.Forms.TextBox
    Friend WithEvents nud_stpprice As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents udc_totalqty As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_displayqty As System.Windows.Forms.Label
    ''' <summary>
    ''' Holds the associated account, and is disabled when the selected account is not of the
    ''' securities kind.
    ''' </summary>
    Friend WithEvents cbx_tiftype As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbx_ItemType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbx_OrderType As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbx_Operator As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_expiration As System.Windows.Forms.Label
    Friend WithEvents dtp_expiration As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cbx_tifexpiration As System.Windows.Forms.ComboBox
    Friend WithEvents udc_displayqty As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents udc_price As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents dtp_GoodTil As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' The transaction kind decides which amount controls Modify fills: value and amount for
    ''' stocks, those plus option and accrued interest for options, and value only for bonds.
    ''' </summary>
    Friend WithEvents udc_iceberg As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btn_buy As System.Windows.Forms.Button
    Friend WithEvents btrn_cancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents secu_label As System.Windows.Forms.Label

End Class
