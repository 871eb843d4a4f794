<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Cur
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Cur))
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.L_CurrencyInfo = New System.Windows.Forms.Label
        Me.L_CurrencyInfoDefault = New System.Windows.Forms.Label
        Me.L_CurrencyDefault = New System.Windows.Forms.Label
        Me.L_CurrencyManaged = New System.Windows.Forms.Label
        Me.CB_Currency = New System.Windows.Forms.ComboBox
        Me.DGV_CurrencyManaged = New System.Windows.Forms.DataGridView
        Me.DGV_CurrencyManaged_p = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_CurrencyManaged_id_cn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CurrencyManaged_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CurrencyManaged_id_sd = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.Btn_CurrencyDeselect = New System.Windows.Forms.Button
        Me.Btn_CurrencySelect = New System.Windows.Forms.Button
        Me.DGV_CurrencyList = New System.Windows.Forms.DataGridView
        Me.DGV_CurrencyList_p = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_CurrencyList_id_cn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CurrencyList_f_c = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CB_Country = New System.Windows.Forms.ComboBox
        Me.Btn_CountryRefresh = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.ImageListCountry = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.DGV_CurrencyManaged, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DGV_CurrencyList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(664, 402)
        Me.SplitContainer1.SplitterDistance = 371
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(664, 371)
        Me.SplitContainer2.SplitterDistance = 378
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_CurrencyInfo)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_CurrencyInfoDefault)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_CurrencyDefault)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_CurrencyManaged)
        Me.SplitContainer4.Panel1.Controls.Add(Me.CB_Currency)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.DGV_CurrencyManaged)
        Me.SplitContainer4.Panel2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 6)
        Me.SplitContainer4.Size = New System.Drawing.Size(378, 371)
        Me.SplitContainer4.SplitterDistance = 157
        Me.SplitContainer4.SplitterWidth = 3
        Me.SplitContainer4.TabIndex = 0
        Me.SplitContainer4.TabStop = False
        '
        'L_CurrencyInfo
        '
        Me.L_CurrencyInfo.AutoEllipsis = True
        Me.L_CurrencyInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.L_CurrencyInfo.Location = New System.Drawing.Point(0, 105)
        Me.L_CurrencyInfo.Name = "L_CurrencyInfo"
        Me.L_CurrencyInfo.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.L_CurrencyInfo.Size = New System.Drawing.Size(378, 52)
        Me.L_CurrencyInfo.TabIndex = 5
        Me.L_CurrencyInfo.Text = "dev"
        '
        'L_CurrencyInfoDefault
        '
        Me.L_CurrencyInfoDefault.AutoSize = True
        Me.L_CurrencyInfoDefault.Location = New System.Drawing.Point(3, 27)
        Me.L_CurrencyInfoDefault.Name = "L_CurrencyInfoDefault"
        Me.L_CurrencyInfoDefault.Size = New System.Drawing.Size(25, 13)
        Me.L_CurrencyInfoDefault.TabIndex = 7
        Me.L_CurrencyInfoDefault.Text = "dev"
        Me.L_CurrencyInfoDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_CurrencyDefault
        '
        Me.L_CurrencyDefault.AutoSize = True
        Me.L_CurrencyDefault.Location = New System.Drawing.Point(3, 2)
        Me.L_CurrencyDefault.Name = "L_CurrencyDefault"
        Me.L_CurrencyDefault.Size = New System.Drawing.Size(49, 13)
        Me.L_CurrencyDefault.TabIndex = 1
        Me.L_CurrencyDefault.Text = "M_Information"
        Me.L_CurrencyDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_CurrencyManaged
        '
        Me.L_CurrencyManaged.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_CurrencyManaged.AutoEllipsis = True
        Me.L_CurrencyManaged.AutoSize = True
        Me.L_CurrencyManaged.Location = New System.Drawing.Point(0, 116)
        Me.L_CurrencyManaged.Name = "L_CurrencyManaged"
        Me.L_CurrencyManaged.Size = New System.Drawing.Size(0, 13)
        Me.L_CurrencyManaged.TabIndex = 3
        Me.L_CurrencyManaged.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Currency
        '
        Me.CB_Currency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Currency.FormattingEnabled = True
        Me.CB_Currency.Location = New System.Drawing.Point(3, 55)
        Me.CB_Currency.MaxDropDownItems = 30
        Me.CB_Currency.Name = "CB_Currency"
        Me.CB_Currency.Size = New System.Drawing.Size(119, 21)
        Me.CB_Currency.TabIndex = 2
        '
        'DGV_CurrencyManaged
        '
        Me.DGV_CurrencyManaged.AllowUserToAddRows = False
        Me.DGV_CurrencyManaged.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_CurrencyManaged.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_CurrencyManaged.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_CurrencyManaged_p, Me.DGV_CurrencyManaged_id_cn, Me.DGV_CurrencyManaged_f_d, Me.DGV_CurrencyManaged_id_sd})
        Me.DGV_CurrencyManaged.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CurrencyManaged.Location = New System.Drawing.Point(2, 0)
        Me.DGV_CurrencyManaged.Name = "DGV_CurrencyManaged"
        Me.DGV_CurrencyManaged.RowHeadersWidth = 21
        Me.DGV_CurrencyManaged.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_CurrencyManaged.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CurrencyManaged.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_CurrencyManaged.Size = New System.Drawing.Size(376, 205)
        Me.DGV_CurrencyManaged.TabIndex = 4
        Me.DGV_CurrencyManaged.VirtualMode = True
        '
        'DGV_CurrencyManaged_p
        '
        Me.DGV_CurrencyManaged_p.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_CurrencyManaged_p.HeaderText = "DGV_CurrencyManaged_p"
        Me.DGV_CurrencyManaged_p.Name = "DGV_CurrencyManaged_p"
        Me.DGV_CurrencyManaged_p.ReadOnly = True
        Me.DGV_CurrencyManaged_p.Width = 40
        '
        'DGV_CurrencyManaged_id_cn
        '
        Me.DGV_CurrencyManaged_id_cn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DGV_CurrencyManaged_id_cn.DefaultCellStyle = DataGridViewCellStyle9
        Me.DGV_CurrencyManaged_id_cn.HeaderText = "DGV_CurrencyManaged_id_cn"
        Me.DGV_CurrencyManaged_id_cn.Name = "DGV_CurrencyManaged_id_cn"
        Me.DGV_CurrencyManaged_id_cn.ReadOnly = True
        Me.DGV_CurrencyManaged_id_cn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CurrencyManaged_id_cn.Width = 50
        '
        'DGV_CurrencyManaged_f_d
        '
        Me.DGV_CurrencyManaged_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DGV_CurrencyManaged_f_d.HeaderText = "DGV_CurrencyManaged_f_d"
        Me.DGV_CurrencyManaged_f_d.Name = "DGV_CurrencyManaged_f_d"
        Me.DGV_CurrencyManaged_f_d.ReadOnly = True
        Me.DGV_CurrencyManaged_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CurrencyManaged_f_d.Width = 150
        '
        'DGV_CurrencyManaged_id_sd
        '
        Me.DGV_CurrencyManaged_id_sd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_CurrencyManaged_id_sd.HeaderText = "DGV_CurrencyManaged_id_sd"
        Me.DGV_CurrencyManaged_id_sd.Name = "DGV_CurrencyManaged_id_sd"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_CurrencyDeselect)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_CurrencySelect)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.DGV_CurrencyList)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 6)
        Me.SplitContainer3.Size = New System.Drawing.Size(282, 371)
        Me.SplitContainer3.SplitterDistance = 27
        Me.SplitContainer3.TabIndex = 0
        '
        'Btn_CurrencyDeselect
        '
        Me.Btn_CurrencyDeselect.Location = New System.Drawing.Point(1, 250)
        Me.Btn_CurrencyDeselect.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_CurrencyDeselect.Name = "Btn_CurrencyDeselect"
        Me.Btn_CurrencyDeselect.Size = New System.Drawing.Size(25, 25)
        Me.Btn_CurrencyDeselect.TabIndex = 8
        '
        'Btn_CurrencySelect
        '
        Me.Btn_CurrencySelect.Location = New System.Drawing.Point(1, 221)
        Me.Btn_CurrencySelect.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_CurrencySelect.Name = "Btn_CurrencySelect"
        Me.Btn_CurrencySelect.Size = New System.Drawing.Size(25, 25)
        Me.Btn_CurrencySelect.TabIndex = 7
        '
        'DGV_CurrencyList
        '
        Me.DGV_CurrencyList.AllowUserToAddRows = False
        Me.DGV_CurrencyList.AllowUserToDeleteRows = False
        Me.DGV_CurrencyList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_CurrencyList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_CurrencyList.ColumnHeadersVisible = False
        Me.DGV_CurrencyList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_CurrencyList_p, Me.DGV_CurrencyList_id_cn, Me.DGV_CurrencyList_f_c})
        Me.DGV_CurrencyList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CurrencyList.Location = New System.Drawing.Point(0, 27)
        Me.DGV_CurrencyList.Name = "DGV_CurrencyList"
        Me.DGV_CurrencyList.ReadOnly = True
        Me.DGV_CurrencyList.RowHeadersWidth = 21
        Me.DGV_CurrencyList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_CurrencyList.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CurrencyList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_CurrencyList.Size = New System.Drawing.Size(249, 338)
        Me.DGV_CurrencyList.TabIndex = 9
        Me.DGV_CurrencyList.VirtualMode = True
        '
        'DGV_CurrencyList_p
        '
        Me.DGV_CurrencyList_p.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_CurrencyList_p.HeaderText = "DGV_CurrencyList_p"
        Me.DGV_CurrencyList_p.Name = "DGV_CurrencyList_p"
        Me.DGV_CurrencyList_p.ReadOnly = True
        Me.DGV_CurrencyList_p.Width = 40
        '
        'DGV_CurrencyList_id_cn
        '
        Me.DGV_CurrencyList_id_cn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DGV_CurrencyList_id_cn.DefaultCellStyle = DataGridViewCellStyle10
        Me.DGV_CurrencyList_id_cn.HeaderText = "DGV_CurrencyList_id_cn"
        Me.DGV_CurrencyList_id_cn.Name = "DGV_CurrencyList_id_cn"
        Me.DGV_CurrencyList_id_cn.ReadOnly = True
        Me.DGV_CurrencyList_id_cn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CurrencyList_id_cn.Width = 55
        '
        'DGV_CurrencyList_f_c
        '
        Me.DGV_CurrencyList_f_c.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_CurrencyList_f_c.HeaderText = "DGV_CurrencyList_f_c"
        Me.DGV_CurrencyList_f_c.Name = "DGV_CurrencyList_f_c"
        Me.DGV_CurrencyList_f_c.ReadOnly = True
        Me.DGV_CurrencyList_f_c.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CB_Country)
        Me.Panel1.Controls.Add(Me.Btn_CountryRefresh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(249, 27)
        Me.Panel1.TabIndex = 10
        '
        'CB_Country
        '
        Me.CB_Country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Country.FormattingEnabled = True
        Me.CB_Country.Location = New System.Drawing.Point(0, 3)
        Me.CB_Country.MaxDropDownItems = 30
        Me.CB_Country.Name = "CB_Country"
        Me.CB_Country.Size = New System.Drawing.Size(200, 21)
        Me.CB_Country.TabIndex = 8
        '
        'Btn_CountryRefresh
        '
        Me.Btn_CountryRefresh.Location = New System.Drawing.Point(205, 1)
        Me.Btn_CountryRefresh.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_CountryRefresh.Name = "Btn_CountryRefresh"
        Me.Btn_CountryRefresh.Size = New System.Drawing.Size(25, 25)
        Me.Btn_CountryRefresh.TabIndex = 6
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(471, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 11
        Me.OK.Text = "<<"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(569, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 12
        Me.Cancel.Text = ">>"
        '
        'ImageListCountry
        '
        Me.ImageListCountry.ImageStream = CType(resources.GetObject("ImageListCountry.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListCountry.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListCountry.Images.SetKeyName(0, "CountryNotFound")
        Me.ImageListCountry.Images.SetKeyName(1, "CountryAL")
        Me.ImageListCountry.Images.SetKeyName(2, "CountryDZ")
        Me.ImageListCountry.Images.SetKeyName(3, "CountryAS")
        Me.ImageListCountry.Images.SetKeyName(4, "CountryAD")
        Me.ImageListCountry.Images.SetKeyName(5, "CountryAO")
        Me.ImageListCountry.Images.SetKeyName(6, "CountryAI")
        Me.ImageListCountry.Images.SetKeyName(7, "CountryAQ")
        Me.ImageListCountry.Images.SetKeyName(8, "CountryAG")
        Me.ImageListCountry.Images.SetKeyName(9, "CountryAR")
        Me.ImageListCountry.Images.SetKeyName(10, "CountryAM")
        Me.ImageListCountry.Images.SetKeyName(11, "CountryAW")
        Me.ImageListCountry.Images.SetKeyName(12, "CountryAU")
        Me.ImageListCountry.Images.SetKeyName(13, "CountryAT")
        Me.ImageListCountry.Images.SetKeyName(14, "CountryAZ")
        Me.ImageListCountry.Images.SetKeyName(15, "CountryBS")
        Me.ImageListCountry.Images.SetKeyName(16, "CountryBH")
        Me.ImageListCountry.Images.SetKeyName(17, "CountryBD")
        Me.ImageListCountry.Images.SetKeyName(18, "CountryBB")
        Me.ImageListCountry.Images.SetKeyName(19, "CountryBY")
        Me.ImageListCountry.Images.SetKeyName(20, "CountryBE")
        Me.ImageListCountry.Images.SetKeyName(21, "CountryBZ")
        Me.ImageListCountry.Images.SetKeyName(22, "CountryBJ")
        Me.ImageListCountry.Images.SetKeyName(23, "CountryBM")
        Me.ImageListCountry.Images.SetKeyName(24, "CountryBT")
        Me.ImageListCountry.Images.SetKeyName(25, "CountryBO")
        Me.ImageListCountry.Images.SetKeyName(26, "CountryBA")
        Me.ImageListCountry.Images.SetKeyName(27, "CountryBW")
        Me.ImageListCountry.Images.SetKeyName(28, "CountryBV")
        Me.ImageListCountry.Images.SetKeyName(29, "CountryBR")
        Me.ImageListCountry.Images.SetKeyName(30, "CountryIO")
        Me.ImageListCountry.Images.SetKeyName(31, "CountryBN")
        Me.ImageListCountry.Images.SetKeyName(32, "CountryBG")
        Me.ImageListCountry.Images.SetKeyName(33, "CountryBF")
        Me.ImageListCountry.Images.SetKeyName(34, "CountryBI")
        Me.ImageListCountry.Images.SetKeyName(35, "CountryKH")
        Me.ImageListCountry.Images.SetKeyName(36, "CountryCM")
        Me.ImageListCountry.Images.SetKeyName(37, "CountryCA")
        Me.ImageListCountry.Images.SetKeyName(38, "CountryCV")
        Me.ImageListCountry.Images.SetKeyName(39, "CountryKY")
        Me.ImageListCountry.Images.SetKeyName(40, "CountryCF")
        Me.ImageListCountry.Images.SetKeyName(41, "CountryTD")
        Me.ImageListCountry.Images.SetKeyName(42, "CountryCL")
        Me.ImageListCountry.Images.SetKeyName(43, "CountryCN")
        Me.ImageListCountry.Images.SetKeyName(44, "CountryCX")
        Me.ImageListCountry.Images.SetKeyName(45, "CountryCC")
        Me.ImageListCountry.Images.SetKeyName(46, "CountryCO")
        Me.ImageListCountry.Images.SetKeyName(47, "CountryKM")
        Me.ImageListCountry.Images.SetKeyName(48, "CountryCG")
        Me.ImageListCountry.Images.SetKeyName(49, "CountryCD")
        Me.ImageListCountry.Images.SetKeyName(50, "CountryCK")
        Me.ImageListCountry.Images.SetKeyName(51, "CountryCR")
        Me.ImageListCountry.Images.SetKeyName(52, "CountryCI")
        Me.ImageListCountry.Images.SetKeyName(53, "CountryHR")
        Me.ImageListCountry.Images.SetKeyName(54, "CountryCU")
        Me.ImageListCountry.Images.SetKeyName(55, "CountryCY")
        Me.ImageListCountry.Images.SetKeyName(56, "CountryCZ")
        Me.ImageListCountry.Images.SetKeyName(57, "CountryDK")
        Me.ImageListCountry.Images.SetKeyName(58, "CountryDJ")
        Me.ImageListCountry.Images.SetKeyName(59, "CountryDM")
        Me.ImageListCountry.Images.SetKeyName(60, "CountryDO")
        Me.ImageListCountry.Images.SetKeyName(61, "CountryEC")
        Me.ImageListCountry.Images.SetKeyName(62, "CountryEG")
        Me.ImageListCountry.Images.SetKeyName(63, "CountrySV")
        Me.ImageListCountry.Images.SetKeyName(64, "CountryGQ")
        Me.ImageListCountry.Images.SetKeyName(65, "CountryER")
        Me.ImageListCountry.Images.SetKeyName(66, "CountryEE")
        Me.ImageListCountry.Images.SetKeyName(67, "CountryET")
        Me.ImageListCountry.Images.SetKeyName(68, "CountryFK")
        Me.ImageListCountry.Images.SetKeyName(69, "CountryFO")
        Me.ImageListCountry.Images.SetKeyName(70, "CountryFJ")
        Me.ImageListCountry.Images.SetKeyName(71, "CountryFI")
        Me.ImageListCountry.Images.SetKeyName(72, "CountryFR")
        Me.ImageListCountry.Images.SetKeyName(73, "CountryGF")
        Me.ImageListCountry.Images.SetKeyName(74, "CountryPF")
        Me.ImageListCountry.Images.SetKeyName(75, "CountryTF")
        Me.ImageListCountry.Images.SetKeyName(76, "CountryGA")
        Me.ImageListCountry.Images.SetKeyName(77, "CountryGM")
        Me.ImageListCountry.Images.SetKeyName(78, "CountryGE")
        Me.ImageListCountry.Images.SetKeyName(79, "CountryDE")
        Me.ImageListCountry.Images.SetKeyName(80, "CountryGH")
        Me.ImageListCountry.Images.SetKeyName(81, "CountryGI")
        Me.ImageListCountry.Images.SetKeyName(82, "CountryGR")
        Me.ImageListCountry.Images.SetKeyName(83, "CountryGL")
        Me.ImageListCountry.Images.SetKeyName(84, "CountryGD")
        Me.ImageListCountry.Images.SetKeyName(85, "CountryGP")
        Me.ImageListCountry.Images.SetKeyName(86, "CountryGU")
        Me.ImageListCountry.Images.SetKeyName(87, "CountryGT")
        Me.ImageListCountry.Images.SetKeyName(88, "CountryGG")
        Me.ImageListCountry.Images.SetKeyName(89, "CountryGW")
        Me.ImageListCountry.Images.SetKeyName(90, "CountryGN")
        Me.ImageListCountry.Images.SetKeyName(91, "CountryGY")
        Me.ImageListCountry.Images.SetKeyName(92, "CountryHT")
        Me.ImageListCountry.Images.SetKeyName(93, "CountryHM")
        Me.ImageListCountry.Images.SetKeyName(94, "CountryVA")
        Me.ImageListCountry.Images.SetKeyName(95, "CountryHN")
        Me.ImageListCountry.Images.SetKeyName(96, "CountryHK")
        Me.ImageListCountry.Images.SetKeyName(97, "CountryHU")
        Me.ImageListCountry.Images.SetKeyName(98, "CountryIS")
        Me.ImageListCountry.Images.SetKeyName(99, "CountryIN")
        Me.ImageListCountry.Images.SetKeyName(100, "CountryID")
        Me.ImageListCountry.Images.SetKeyName(101, "CountryIR")
        Me.ImageListCountry.Images.SetKeyName(102, "CountryIQ")
        Me.ImageListCountry.Images.SetKeyName(103, "CountryIE")
        Me.ImageListCountry.Images.SetKeyName(104, "CountryIM")
        Me.ImageListCountry.Images.SetKeyName(105, "CountryIL")
        Me.ImageListCountry.Images.SetKeyName(106, "CountryIT")
        Me.ImageListCountry.Images.SetKeyName(107, "CountryJM")
        Me.ImageListCountry.Images.SetKeyName(108, "CountryJP")
        Me.ImageListCountry.Images.SetKeyName(109, "CountryJE")
        Me.ImageListCountry.Images.SetKeyName(110, "CountryJO")
        Me.ImageListCountry.Images.SetKeyName(111, "CountryKZ")
        Me.ImageListCountry.Images.SetKeyName(112, "CountryKE")
        Me.ImageListCountry.Images.SetKeyName(113, "CountryKI")
        Me.ImageListCountry.Images.SetKeyName(114, "CountryKP")
        Me.ImageListCountry.Images.SetKeyName(115, "CountryKR")
        Me.ImageListCountry.Images.SetKeyName(116, "CountryKW")
        Me.ImageListCountry.Images.SetKeyName(117, "CountryKG")
        Me.ImageListCountry.Images.SetKeyName(118, "CountryLA")
        Me.ImageListCountry.Images.SetKeyName(119, "CountryLV")
        Me.ImageListCountry.Images.SetKeyName(120, "CountryLB")
        Me.ImageListCountry.Images.SetKeyName(121, "CountryLS")
        Me.ImageListCountry.Images.SetKeyName(122, "CountryLR")
        Me.ImageListCountry.Images.SetKeyName(123, "CountryLY")
        Me.ImageListCountry.Images.SetKeyName(124, "CountryLI")
        Me.ImageListCountry.Images.SetKeyName(125, "CountryLT")
        Me.ImageListCountry.Images.SetKeyName(126, "CountryLU")
        Me.ImageListCountry.Images.SetKeyName(127, "CountryMO")
        Me.ImageListCountry.Images.SetKeyName(128, "CountryMK")
        Me.ImageListCountry.Images.SetKeyName(129, "CountryMG")
        Me.ImageListCountry.Images.SetKeyName(130, "CountryMW")
        Me.ImageListCountry.Images.SetKeyName(131, "CountryMY")
        Me.ImageListCountry.Images.SetKeyName(132, "CountryMV")
        Me.ImageListCountry.Images.SetKeyName(133, "CountryML")
        Me.ImageListCountry.Images.SetKeyName(134, "CountryMT")
        Me.ImageListCountry.Images.SetKeyName(135, "CountryMH")
        Me.ImageListCountry.Images.SetKeyName(136, "CountryMQ")
        Me.ImageListCountry.Images.SetKeyName(137, "CountryMR")
        Me.ImageListCountry.Images.SetKeyName(138, "CountryMU")
        Me.ImageListCountry.Images.SetKeyName(139, "CountryYT")
        Me.ImageListCountry.Images.SetKeyName(140, "CountryMX")
        Me.ImageListCountry.Images.SetKeyName(141, "CountryFM")
        Me.ImageListCountry.Images.SetKeyName(142, "CountryMD")
        Me.ImageListCountry.Images.SetKeyName(143, "CountryMC")
        Me.ImageListCountry.Images.SetKeyName(144, "CountryMN")
        Me.ImageListCountry.Images.SetKeyName(145, "CountryME")
        Me.ImageListCountry.Images.SetKeyName(146, "CountryMS")
        Me.ImageListCountry.Images.SetKeyName(147, "CountryMA")
        Me.ImageListCountry.Images.SetKeyName(148, "CountryMZ")
        Me.ImageListCountry.Images.SetKeyName(149, "CountryMM")
        Me.ImageListCountry.Images.SetKeyName(150, "CountryNA")
        Me.ImageListCountry.Images.SetKeyName(151, "CountryNR")
        Me.ImageListCountry.Images.SetKeyName(152, "CountryNP")
        Me.ImageListCountry.Images.SetKeyName(153, "CountryNL")
        Me.ImageListCountry.Images.SetKeyName(154, "CountryAN")
        Me.ImageListCountry.Images.SetKeyName(155, "CountryNC")
        Me.ImageListCountry.Images.SetKeyName(156, "CountryNZ")
        Me.ImageListCountry.Images.SetKeyName(157, "CountryNI")
        Me.ImageListCountry.Images.SetKeyName(158, "CountryNE")
        Me.ImageListCountry.Images.SetKeyName(159, "CountryNG")
        Me.ImageListCountry.Images.SetKeyName(160, "CountryNU")
        Me.ImageListCountry.Images.SetKeyName(161, "CountryNF")
        Me.ImageListCountry.Images.SetKeyName(162, "CountryMP")
        Me.ImageListCountry.Images.SetKeyName(163, "CountryNO")
        Me.ImageListCountry.Images.SetKeyName(164, "CountryOM")
        Me.ImageListCountry.Images.SetKeyName(165, "CountryPK")
        Me.ImageListCountry.Images.SetKeyName(166, "CountryPW")
        Me.ImageListCountry.Images.SetKeyName(167, "CountryPS")
        Me.ImageListCountry.Images.SetKeyName(168, "CountryPA")
        Me.ImageListCountry.Images.SetKeyName(169, "CountryPG")
        Me.ImageListCountry.Images.SetKeyName(170, "CountryPY")
        Me.ImageListCountry.Images.SetKeyName(171, "CountryPE")
        Me.ImageListCountry.Images.SetKeyName(172, "CountryPH")
        Me.ImageListCountry.Images.SetKeyName(173, "CountryPN")
        Me.ImageListCountry.Images.SetKeyName(174, "CountryPL")
        Me.ImageListCountry.Images.SetKeyName(175, "CountryPT")
        Me.ImageListCountry.Images.SetKeyName(176, "CountryPR")
        Me.ImageListCountry.Images.SetKeyName(177, "CountryQA")
        Me.ImageListCountry.Images.SetKeyName(178, "CountryRE")
        Me.ImageListCountry.Images.SetKeyName(179, "CountryRO")
        Me.ImageListCountry.Images.SetKeyName(180, "CountryRU")
        Me.ImageListCountry.Images.SetKeyName(181, "CountryRW")
        Me.ImageListCountry.Images.SetKeyName(182, "CountrySH")
        Me.ImageListCountry.Images.SetKeyName(183, "CountryKN")
        Me.ImageListCountry.Images.SetKeyName(184, "CountryLC")
        Me.ImageListCountry.Images.SetKeyName(185, "CountryPM")
        Me.ImageListCountry.Images.SetKeyName(186, "CountryVC")
        Me.ImageListCountry.Images.SetKeyName(187, "CountryWS")
        Me.ImageListCountry.Images.SetKeyName(188, "CountrySM")
        Me.ImageListCountry.Images.SetKeyName(189, "CountryST")
        Me.ImageListCountry.Images.SetKeyName(190, "CountrySA")
        Me.ImageListCountry.Images.SetKeyName(191, "CountrySN")
        Me.ImageListCountry.Images.SetKeyName(192, "CountryRS")
        Me.ImageListCountry.Images.SetKeyName(193, "CountrySC")
        Me.ImageListCountry.Images.SetKeyName(194, "CountrySL")
        Me.ImageListCountry.Images.SetKeyName(195, "CountrySG")
        Me.ImageListCountry.Images.SetKeyName(196, "CountrySK")
        Me.ImageListCountry.Images.SetKeyName(197, "CountrySI")
        Me.ImageListCountry.Images.SetKeyName(198, "CountrySB")
        Me.ImageListCountry.Images.SetKeyName(199, "CountrySO")
        Me.ImageListCountry.Images.SetKeyName(200, "CountryZA")
        Me.ImageListCountry.Images.SetKeyName(201, "CountryGS")
        Me.ImageListCountry.Images.SetKeyName(202, "CountryES")
        Me.ImageListCountry.Images.SetKeyName(203, "CountryLK")
        Me.ImageListCountry.Images.SetKeyName(204, "CountrySD")
        Me.ImageListCountry.Images.SetKeyName(205, "CountrySR")
        Me.ImageListCountry.Images.SetKeyName(206, "CountrySJ")
        Me.ImageListCountry.Images.SetKeyName(207, "CountrySZ")
        Me.ImageListCountry.Images.SetKeyName(208, "CountrySE")
        Me.ImageListCountry.Images.SetKeyName(209, "CountryCH")
        Me.ImageListCountry.Images.SetKeyName(210, "CountrySY")
        Me.ImageListCountry.Images.SetKeyName(211, "CountryTW")
        Me.ImageListCountry.Images.SetKeyName(212, "CountryTJ")
        Me.ImageListCountry.Images.SetKeyName(213, "CountryTZ")
        Me.ImageListCountry.Images.SetKeyName(214, "CountryTH")
        Me.ImageListCountry.Images.SetKeyName(215, "CountryTL")
        Me.ImageListCountry.Images.SetKeyName(216, "CountryTG")
        Me.ImageListCountry.Images.SetKeyName(217, "CountryTK")
        Me.ImageListCountry.Images.SetKeyName(218, "CountryTO")
        Me.ImageListCountry.Images.SetKeyName(219, "CountryTT")
        Me.ImageListCountry.Images.SetKeyName(220, "CountryTN")
        Me.ImageListCountry.Images.SetKeyName(221, "CountryTR")
        Me.ImageListCountry.Images.SetKeyName(222, "CountryTM")
        Me.ImageListCountry.Images.SetKeyName(223, "CountryTC")
        Me.ImageListCountry.Images.SetKeyName(224, "CountryTV")
        Me.ImageListCountry.Images.SetKeyName(225, "CountryUG")
        Me.ImageListCountry.Images.SetKeyName(226, "CountryUA")
        Me.ImageListCountry.Images.SetKeyName(227, "CountryAE")
        Me.ImageListCountry.Images.SetKeyName(228, "CountryGB")
        Me.ImageListCountry.Images.SetKeyName(229, "CountryUS")
        Me.ImageListCountry.Images.SetKeyName(230, "CountryUY")
        Me.ImageListCountry.Images.SetKeyName(231, "CountryUM")
        Me.ImageListCountry.Images.SetKeyName(232, "CountryUZ")
        Me.ImageListCountry.Images.SetKeyName(233, "CountryVU")
        Me.ImageListCountry.Images.SetKeyName(234, "CountryVE")
        Me.ImageListCountry.Images.SetKeyName(235, "CountryVN")
        Me.ImageListCountry.Images.SetKeyName(236, "CountryVG")
        Me.ImageListCountry.Images.SetKeyName(237, "CountryVI")
        Me.ImageListCountry.Images.SetKeyName(238, "CountryWF")
        Me.ImageListCountry.Images.SetKeyName(239, "CountryEH")
        Me.ImageListCountry.Images.SetKeyName(240, "CountryYE")
        Me.ImageListCountry.Images.SetKeyName(241, "CountryZM")
        Me.ImageListCountry.Images.SetKeyName(242, "CountryZW")
        Me.ImageListCountry.Images.SetKeyName(243, "CountryME.gif")
        Me.ImageListCountry.Images.SetKeyName(244, "CountryKOSOVO")
        '
        'F_Cur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 422)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "37068")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MinimumSize = New System.Drawing.Size(608, 452)
        Me.Name = "F_Cur"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.DGV_CurrencyManaged, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DGV_CurrencyList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_CurrencyInfo As System.Windows.Forms.Label
    Friend WithEvents L_CurrencyInfoDefault As System.Windows.Forms.Label
    Friend WithEvents L_CurrencyDefault As System.Windows.Forms.Label
    Friend WithEvents L_CurrencyManaged As System.Windows.Forms.Label
    Friend WithEvents CB_Currency As System.Windows.Forms.ComboBox
    Friend WithEvents DGV_CurrencyManaged As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_CountryRefresh As System.Windows.Forms.Button
    Friend WithEvents Btn_CurrencyDeselect As System.Windows.Forms.Button
    Friend WithEvents Btn_CurrencySelect As System.Windows.Forms.Button
    Friend WithEvents DGV_CurrencyList As System.Windows.Forms.DataGridView
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents ImageListCountry As System.Windows.Forms.ImageList
    Friend WithEvents DGV_CurrencyList_p As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_CurrencyList_id_cn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CurrencyList_f_c As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CB_Country As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DGV_CurrencyManaged_p As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_CurrencyManaged_id_cn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CurrencyManaged_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CurrencyManaged_id_sd As System.Windows.Forms.DataGridViewComboBoxColumn

End Class
