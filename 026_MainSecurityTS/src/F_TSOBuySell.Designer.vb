Partial Class F_TSOBuySell
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel
        Me.RadioBuy = New System.Windows.Forms.RadioButton
        Me.RadioSell = New System.Windows.Forms.RadioButton
        Me.Button2 = New System.Windows.Forms.Button
        Me.cbx_secexch = New System.Windows.Forms.ComboBox
        Me.checkStop = New System.Windows.Forms.CheckBox
        Me.DateStop = New System.Windows.Forms.DateTimePicker
        Me.Button1 = New System.Windows.Forms.Label
        Me.tbx_ref = New System.Windows.Forms.TextBox
        Me.nud_stpprice = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.udc_totalqty = New System.Windows.Forms.NumericUpDown
        Me.lbl_displayqty = New System.Windows.Forms.Label
        Me.cbx_tiftype = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbx_ItemType = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbx_OrderType = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbx_Operator = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.lbl_expiration = New System.Windows.Forms.Label
        Me.dtp_expiration = New System.Windows.Forms.DateTimePicker
        Me.Label20 = New System.Windows.Forms.Label
        Me.cbx_tifexpiration = New System.Windows.Forms.ComboBox
        Me.udc_displayqty = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.udc_price = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.dtp_GoodTil = New System.Windows.Forms.DateTimePicker
        Me.Label16 = New System.Windows.Forms.Label
        Me.udc_iceberg = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.btn_buy = New System.Windows.Forms.Button
        Me.btrn_cancel = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.secu_label = New System.Windows.Forms.Label
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.nud_stpprice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udc_totalqty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udc_displayqty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udc_price, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udc_iceberg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbx_secexch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.checkStop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DateStop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbx_ref)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nud_stpprice)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label19)
        Me.SplitContainer1.Panel1.Controls.Add(Me.udc_totalqty)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl_displayqty)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbx_tiftype)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbx_ItemType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbx_OrderType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbx_Operator)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label15)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbl_expiration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtp_expiration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label20)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbx_tifexpiration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.udc_displayqty)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label14)
        Me.SplitContainer1.Panel1.Controls.Add(Me.udc_price)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label17)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtp_GoodTil)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label16)
        Me.SplitContainer1.Panel1.Controls.Add(Me.udc_iceberg)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label13)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label18)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_buy)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btrn_cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.secu_label)
        Me.SplitContainer1.Size = New System.Drawing.Size(494, 582)
        Me.SplitContainer1.SplitterDistance = 551
        Me.SplitContainer1.TabIndex = 8
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlowLayoutPanel2.Controls.Add(Me.RadioBuy)
        Me.FlowLayoutPanel2.Controls.Add(Me.RadioSell)
        Me.FlowLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(494, 40)
        Me.FlowLayoutPanel2.TabIndex = 0
        '
        'RadioBuy
        '
        Me.RadioBuy.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioBuy.Location = New System.Drawing.Point(6, 3)
        Me.RadioBuy.Name = "RadioBuy"
        Me.RadioBuy.Size = New System.Drawing.Size(160, 31)
        Me.RadioBuy.TabIndex = 2
        Me.RadioBuy.Text = "Buy"
        Me.RadioBuy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioBuy.UseVisualStyleBackColor = True
        '
        'RadioSell
        '
        Me.RadioSell.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioSell.Location = New System.Drawing.Point(172, 3)
        Me.RadioSell.Name = "RadioSell"
        Me.RadioSell.Size = New System.Drawing.Size(160, 31)
        Me.RadioSell.TabIndex = 3
        Me.RadioSell.Text = "Sell"
        Me.RadioSell.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadioSell.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(437, 196)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 23)
        Me.Button2.TabIndex = 46
        Me.Button2.TabStop = False
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cbx_secexch
        '
        Me.cbx_secexch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbx_secexch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_secexch.FormattingEnabled = True
        Me.cbx_secexch.Location = New System.Drawing.Point(148, 197)
        Me.cbx_secexch.Name = "cbx_secexch"
        Me.cbx_secexch.Size = New System.Drawing.Size(143, 21)
        Me.cbx_secexch.TabIndex = 43
        '
        'checkStop
        '
        Me.checkStop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.checkStop.AutoEllipsis = True
        Me.checkStop.Location = New System.Drawing.Point(4, 198)
        Me.checkStop.Name = "checkStop"
        Me.checkStop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.checkStop.Size = New System.Drawing.Size(130, 20)
        Me.checkStop.TabIndex = 42
        Me.checkStop.TabStop = False
        Me.checkStop.Text = "Stop"
        '
        'DateStop
        '
        Me.DateStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateStop.CustomFormat = ""
        Me.DateStop.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateStop.Location = New System.Drawing.Point(301, 198)
        Me.DateStop.Name = "DateStop"
        Me.DateStop.Size = New System.Drawing.Size(130, 20)
        Me.DateStop.TabIndex = 44
        '
        'Button1
        '
        Me.Button1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(3, 456)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(489, 20)
        Me.Button1.TabIndex = 61
        Me.Button1.Text = "Note (Optional): 255 Characters Max"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbx_ref
        '
        Me.tbx_ref.AcceptsReturn = True
        Me.tbx_ref.AcceptsTab = True
        Me.tbx_ref.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbx_ref.Location = New System.Drawing.Point(4, 479)
        Me.tbx_ref.Multiline = True
        Me.tbx_ref.Name = "tbx_ref"
        Me.tbx_ref.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbx_ref.Size = New System.Drawing.Size(487, 70)
        Me.tbx_ref.TabIndex = 62
        Me.tbx_ref.TabStop = False
        '
        'nud_stpprice
        '
        Me.nud_stpprice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nud_stpprice.DecimalPlaces = 2
        Me.nud_stpprice.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nud_stpprice.Location = New System.Drawing.Point(301, 288)
        Me.nud_stpprice.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.nud_stpprice.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.nud_stpprice.Name = "nud_stpprice"
        Me.nud_stpprice.Size = New System.Drawing.Size(130, 20)
        Me.nud_stpprice.TabIndex = 51
        Me.nud_stpprice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_stpprice.ThousandsSeparator = True
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.Location = New System.Drawing.Point(3, 289)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(292, 20)
        Me.Label19.TabIndex = 50
        Me.Label19.Text = "Stop Price"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udc_totalqty
        '
        Me.udc_totalqty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udc_totalqty.Location = New System.Drawing.Point(301, 228)
        Me.udc_totalqty.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.udc_totalqty.Name = "udc_totalqty"
        Me.udc_totalqty.Size = New System.Drawing.Size(130, 20)
        Me.udc_totalqty.TabIndex = 47
        Me.udc_totalqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udc_totalqty.ThousandsSeparator = True
        '
        'lbl_displayqty
        '
        Me.lbl_displayqty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_displayqty.Location = New System.Drawing.Point(3, 229)
        Me.lbl_displayqty.Name = "lbl_displayqty"
        Me.lbl_displayqty.Size = New System.Drawing.Size(292, 20)
        Me.lbl_displayqty.TabIndex = 45
        Me.lbl_displayqty.Text = "Total Quantity"
        Me.lbl_displayqty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbx_tiftype
        '
        Me.cbx_tiftype.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbx_tiftype.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_tiftype.FormattingEnabled = True
        Me.cbx_tiftype.Location = New System.Drawing.Point(209, 108)
        Me.cbx_tiftype.MaxDropDownItems = 30
        Me.cbx_tiftype.Name = "cbx_tiftype"
        Me.cbx_tiftype.Size = New System.Drawing.Size(282, 21)
        Me.cbx_tiftype.TabIndex = 37
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(3, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(200, 20)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Time in Force"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbx_ItemType
        '
        Me.cbx_ItemType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbx_ItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_ItemType.FormattingEnabled = True
        Me.cbx_ItemType.Location = New System.Drawing.Point(209, 48)
        Me.cbx_ItemType.MaxDropDownItems = 30
        Me.cbx_ItemType.Name = "cbx_ItemType"
        Me.cbx_ItemType.Size = New System.Drawing.Size(282, 21)
        Me.cbx_ItemType.TabIndex = 33
        '
        'Label7
        '
        Me.Label7.AutoEllipsis = True
        Me.Label7.Location = New System.Drawing.Point(3, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(200, 20)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Type"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbx_OrderType
        '
        Me.cbx_OrderType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbx_OrderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_OrderType.FormattingEnabled = True
        Me.cbx_OrderType.Location = New System.Drawing.Point(301, 138)
        Me.cbx_OrderType.Name = "cbx_OrderType"
        Me.cbx_OrderType.Size = New System.Drawing.Size(190, 21)
        Me.cbx_OrderType.TabIndex = 39
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(3, 139)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(292, 20)
        Me.Label10.TabIndex = 38
        Me.Label10.Text = "Order Type"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbx_Operator
        '
        Me.cbx_Operator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbx_Operator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_Operator.FormattingEnabled = True
        Me.cbx_Operator.Location = New System.Drawing.Point(209, 78)
        Me.cbx_Operator.MaxDropDownItems = 30
        Me.cbx_Operator.Name = "cbx_Operator"
        Me.cbx_Operator.Size = New System.Drawing.Size(282, 21)
        Me.cbx_Operator.TabIndex = 35
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(3, 79)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(200, 20)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Operator"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_expiration
        '
        Me.lbl_expiration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_expiration.Location = New System.Drawing.Point(3, 169)
        Me.lbl_expiration.Name = "lbl_expiration"
        Me.lbl_expiration.Size = New System.Drawing.Size(292, 20)
        Me.lbl_expiration.TabIndex = 40
        Me.lbl_expiration.Text = "Expiration"
        Me.lbl_expiration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp_expiration
        '
        Me.dtp_expiration.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtp_expiration.CustomFormat = ""
        Me.dtp_expiration.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_expiration.Location = New System.Drawing.Point(301, 168)
        Me.dtp_expiration.Name = "dtp_expiration"
        Me.dtp_expiration.Size = New System.Drawing.Size(190, 20)
        Me.dtp_expiration.TabIndex = 41
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.Location = New System.Drawing.Point(3, 409)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(487, 20)
        Me.Label20.TabIndex = 59
        Me.Label20.Text = "Remark (Optional)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbx_tifexpiration
        '
        Me.cbx_tifexpiration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbx_tifexpiration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbx_tifexpiration.FormattingEnabled = True
        Me.cbx_tifexpiration.Location = New System.Drawing.Point(4, 430)
        Me.cbx_tifexpiration.Name = "cbx_tifexpiration"
        Me.cbx_tifexpiration.Size = New System.Drawing.Size(487, 21)
        Me.cbx_tifexpiration.TabIndex = 60
        Me.cbx_tifexpiration.TabStop = False
        '
        'udc_displayqty
        '
        Me.udc_displayqty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udc_displayqty.DecimalPlaces = 2
        Me.udc_displayqty.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udc_displayqty.Location = New System.Drawing.Point(301, 348)
        Me.udc_displayqty.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.udc_displayqty.Name = "udc_displayqty"
        Me.udc_displayqty.Size = New System.Drawing.Size(130, 20)
        Me.udc_displayqty.TabIndex = 56
        Me.udc_displayqty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udc_displayqty.ThousandsSeparator = True
        '
        'Label14
        '
        Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.Location = New System.Drawing.Point(3, 349)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(292, 20)
        Me.Label14.TabIndex = 55
        Me.Label14.Text = "Display Quantity"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udc_price
        '
        Me.udc_price.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udc_price.DecimalPlaces = 2
        Me.udc_price.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udc_price.Location = New System.Drawing.Point(301, 378)
        Me.udc_price.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.udc_price.Name = "udc_price"
        Me.udc_price.Size = New System.Drawing.Size(130, 20)
        Me.udc_price.TabIndex = 58
        Me.udc_price.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udc_price.ThousandsSeparator = True
        '
        'Label17
        '
        Me.Label17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.Location = New System.Drawing.Point(3, 379)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(292, 20)
        Me.Label17.TabIndex = 57
        Me.Label17.Text = "Price"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtp_GoodTil
        '
        Me.dtp_GoodTil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtp_GoodTil.Checked = False
        Me.dtp_GoodTil.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_GoodTil.Location = New System.Drawing.Point(301, 318)
        Me.dtp_GoodTil.Name = "dtp_GoodTil"
        Me.dtp_GoodTil.ShowCheckBox = True
        Me.dtp_GoodTil.Size = New System.Drawing.Size(150, 20)
        Me.dtp_GoodTil.TabIndex = 54
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.Location = New System.Drawing.Point(3, 319)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(292, 20)
        Me.Label16.TabIndex = 53
        Me.Label16.Text = "Good Til"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'udc_iceberg
        '
        Me.udc_iceberg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.udc_iceberg.DecimalPlaces = 2
        Me.udc_iceberg.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udc_iceberg.Location = New System.Drawing.Point(301, 258)
        Me.udc_iceberg.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.udc_iceberg.Name = "udc_iceberg"
        Me.udc_iceberg.Size = New System.Drawing.Size(130, 20)
        Me.udc_iceberg.TabIndex = 49
        Me.udc_iceberg.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udc_iceberg.ThousandsSeparator = True
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.Location = New System.Drawing.Point(3, 259)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(292, 20)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Iceberg"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.Location = New System.Drawing.Point(447, 288)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(43, 20)
        Me.Label18.TabIndex = 52
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_buy
        '
        Me.btn_buy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_buy.Location = New System.Drawing.Point(398, 0)
        Me.btn_buy.Name = "btn_buy"
        Me.btn_buy.Size = New System.Drawing.Size(94, 25)
        Me.btn_buy.TabIndex = 4
        Me.btn_buy.Text = "Buy"
        '
        'btrn_cancel
        '
        Me.btrn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btrn_cancel.Location = New System.Drawing.Point(298, 0)
        Me.btrn_cancel.Name = "btrn_cancel"
        Me.btrn_cancel.Size = New System.Drawing.Size(94, 25)
        Me.btrn_cancel.TabIndex = 3
        Me.btrn_cancel.Text = "Cancel"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoEllipsis = True
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(6, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(488, 20)
        Me.Label3.TabIndex = 1
        '
        'secu_label
        '
        Me.secu_label.AutoEllipsis = True
        Me.secu_label.Location = New System.Drawing.Point(5, 8)
        Me.secu_label.Name = "secu_label"
        Me.secu_label.Size = New System.Drawing.Size(286, 16)
        Me.secu_label.TabIndex = 2
        Me.secu_label.Text = "#secu_code#"
        Me.secu_label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F_TSOBuySell
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 602)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me, "Buy_Sell.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TSOBuySell"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        CType(Me.nud_stpprice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udc_totalqty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udc_displayqty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udc_price, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udc_iceberg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
