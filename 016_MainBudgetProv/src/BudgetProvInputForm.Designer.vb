<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BudgetProvInputForm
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
    Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.HelpProvider = New System.Windows.Forms.HelpProvider()
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
    Me.TcStep = New System.Windows.Forms.TabControl()
    Me.TpStep1 = New System.Windows.Forms.TabPage()
    Me.CbYearRef = New System.Windows.Forms.ComboBox()
    Me.GbValue = New System.Windows.Forms.GroupBox()
    Me.GB_Average = New System.Windows.Forms.GroupBox()
    Me.RbBlank = New System.Windows.Forms.RadioButton()
    Me.LAverage1Yearpc = New System.Windows.Forms.Label()
    Me.NudAverage1Yearpc = New System.Windows.Forms.NumericUpDown()
    Me.RbAverage1Yearpc = New System.Windows.Forms.RadioButton()
    Me.LAverageNYear = New System.Windows.Forms.Label()
    Me.NudAverageNYear = New System.Windows.Forms.NumericUpDown()
    Me.RB_Average1Year = New System.Windows.Forms.RadioButton()
    Me.RbAverageNYear = New System.Windows.Forms.RadioButton()
    Me.RbValueAll = New System.Windows.Forms.RadioButton()
    Me.RB_ValueCat = New System.Windows.Forms.RadioButton()
    Me.CbRound = New System.Windows.Forms.ComboBox()
    Me.LRound = New System.Windows.Forms.Label()
    Me.GbCat = New System.Windows.Forms.GroupBox()
    Me.RbCat = New System.Windows.Forms.RadioButton()
    Me.RbSubCat = New System.Windows.Forms.RadioButton()
    Me.LYear = New System.Windows.Forms.Label()
    Me.TpStep2 = New System.Windows.Forms.TabPage()
    Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
    Me.LCatValue = New System.Windows.Forms.Label()
    Me.DgvCatValue = New System.Windows.Forms.DataGridView()
    Me.DgvIdCat = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DgvCat = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DgvSubCat = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DgvKind = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.DgvValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DgvUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
    Me.Cancel = New System.Windows.Forms.Button()
    Me.BtnEnd = New System.Windows.Forms.Button()
    Me.BtnPrevious = New System.Windows.Forms.Button()
    Me.BtnNext = New System.Windows.Forms.Button()
    Me.RbClone = New System.Windows.Forms.RadioButton()
    Me.CbBudgetClone = New System.Windows.Forms.ComboBox()
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.Panel2.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    Me.TcStep.SuspendLayout()
    Me.TpStep1.SuspendLayout()
    Me.GbValue.SuspendLayout()
    Me.GB_Average.SuspendLayout()
    CType(Me.NudAverage1Yearpc, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NudAverageNYear, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GbCat.SuspendLayout()
    Me.TpStep2.SuspendLayout()
    CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer2.Panel1.SuspendLayout()
    Me.SplitContainer2.Panel2.SuspendLayout()
    Me.SplitContainer2.SuspendLayout()
    CType(Me.DgvCatValue, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.FlowLayoutPanel1.SuspendLayout()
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
    Me.SplitContainer1.Panel1.Controls.Add(Me.TcStep)
    '
    'SplitContainer1.Panel2
    '
    Me.SplitContainer1.Panel2.Controls.Add(Me.FlowLayoutPanel1)
    Me.SplitContainer1.Size = New System.Drawing.Size(734, 467)
    Me.SplitContainer1.SplitterDistance = 435
    Me.SplitContainer1.TabIndex = 2
    '
    'TcStep
    '
    Me.TcStep.Appearance = System.Windows.Forms.TabAppearance.Buttons
    Me.TcStep.Controls.Add(Me.TpStep1)
    Me.TcStep.Controls.Add(Me.TpStep2)
    Me.TcStep.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TcStep.ItemSize = New System.Drawing.Size(0, 1)
    Me.TcStep.Location = New System.Drawing.Point(0, 0)
    Me.TcStep.Margin = New System.Windows.Forms.Padding(0)
    Me.TcStep.Multiline = True
    Me.TcStep.Name = "TC_Step"
    Me.TcStep.SelectedIndex = 0
    Me.TcStep.Size = New System.Drawing.Size(734, 435)
    Me.TcStep.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
    Me.TcStep.TabIndex = 25
    Me.TcStep.TabStop = False
    '
    'TpStep1
    '
    Me.TpStep1.Controls.Add(Me.CbYearRef)
    Me.TpStep1.Controls.Add(Me.GbValue)
    Me.TpStep1.Controls.Add(Me.CbRound)
    Me.TpStep1.Controls.Add(Me.LRound)
    Me.TpStep1.Controls.Add(Me.GbCat)
    Me.TpStep1.Controls.Add(Me.LYear)
    Me.TpStep1.Location = New System.Drawing.Point(4, 5)
    Me.TpStep1.Name = "TP_Step1"
    Me.TpStep1.Padding = New System.Windows.Forms.Padding(3)
    Me.TpStep1.Size = New System.Drawing.Size(726, 426)
    Me.TpStep1.TabIndex = 0
    Me.TpStep1.UseVisualStyleBackColor = True
    '
    'CbYearRef
    '
    Me.CbYearRef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.CbYearRef.FormattingEnabled = True
    Me.CbYearRef.Location = New System.Drawing.Point(3, 19)
    Me.CbYearRef.MaxDropDownItems = 30
    Me.CbYearRef.Name = "CB_YearRef"
    Me.CbYearRef.Size = New System.Drawing.Size(119, 21)
    Me.CbYearRef.TabIndex = 4
    '
    'GbValue
    '
    Me.GbValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GbValue.Controls.Add(Me.GB_Average)
    Me.GbValue.Controls.Add(Me.RbValueAll)
    Me.GbValue.Controls.Add(Me.RB_ValueCat)
    Me.GbValue.Location = New System.Drawing.Point(3, 183)
    Me.GbValue.Name = "GB_Value"
    Me.GbValue.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
    Me.GbValue.Size = New System.Drawing.Size(717, 235)
    Me.GbValue.TabIndex = 8
    Me.GbValue.TabStop = False
    Me.GbValue.Text = "Valeur"
    '
    'GB_Average
    '
    Me.GB_Average.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GB_Average.Controls.Add(Me.CbBudgetClone)
    Me.GB_Average.Controls.Add(Me.RbClone)
    Me.GB_Average.Controls.Add(Me.RbBlank)
    Me.GB_Average.Controls.Add(Me.LAverage1Yearpc)
    Me.GB_Average.Controls.Add(Me.NudAverage1Yearpc)
    Me.GB_Average.Controls.Add(Me.RbAverage1Yearpc)
    Me.GB_Average.Controls.Add(Me.LAverageNYear)
    Me.GB_Average.Controls.Add(Me.NudAverageNYear)
    Me.GB_Average.Controls.Add(Me.RB_Average1Year)
    Me.GB_Average.Controls.Add(Me.RbAverageNYear)
    Me.GB_Average.Location = New System.Drawing.Point(30, 40)
    Me.GB_Average.Name = "GB_Average"
    Me.GB_Average.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
    Me.GB_Average.Size = New System.Drawing.Size(678, 152)
    Me.GB_Average.TabIndex = 2
    Me.GB_Average.TabStop = False
    Me.GB_Average.Text = "Moyenne"
    '
    'RbBlank
    '
    Me.RbBlank.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbBlank.AutoEllipsis = True
    Me.RbBlank.Location = New System.Drawing.Point(14, 119)
    Me.RbBlank.Name = "RB_Blank"
    Me.RbBlank.Size = New System.Drawing.Size(655, 20)
    Me.RbBlank.TabIndex = 10
    Me.RbBlank.TabStop = True
    Me.RbBlank.Text = "Montants vides"
    '
    'LAverage1Yearpc
    '
    Me.LAverage1Yearpc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LAverage1Yearpc.AutoEllipsis = True
    Me.LAverage1Yearpc.Location = New System.Drawing.Point(599, 42)
    Me.LAverage1Yearpc.Name = "L_Average1Yearpc"
    Me.LAverage1Yearpc.Size = New System.Drawing.Size(70, 20)
    Me.LAverage1Yearpc.TabIndex = 4
    Me.LAverage1Yearpc.Text = "% / 1 année"
    Me.LAverage1Yearpc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'NudAverage1Yearpc
    '
    Me.NudAverage1Yearpc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.NudAverage1Yearpc.DecimalPlaces = 2
    Me.NudAverage1Yearpc.Location = New System.Drawing.Point(514, 43)
    Me.NudAverage1Yearpc.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
    Me.NudAverage1Yearpc.Name = "NUD_Average1Yearpc"
    Me.NudAverage1Yearpc.Size = New System.Drawing.Size(79, 20)
    Me.NudAverage1Yearpc.TabIndex = 3
    Me.NudAverage1Yearpc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'RbAverage1Yearpc
    '
    Me.RbAverage1Yearpc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbAverage1Yearpc.AutoEllipsis = True
    Me.RbAverage1Yearpc.Location = New System.Drawing.Point(14, 44)
    Me.RbAverage1Yearpc.Name = "RB_Average1Yearpc"
    Me.RbAverage1Yearpc.Size = New System.Drawing.Size(494, 20)
    Me.RbAverage1Yearpc.TabIndex = 2
    Me.RbAverage1Yearpc.TabStop = True
    Me.RbAverage1Yearpc.Text = "Montants identiques à l'année de référence tenant comptes"
    '
    'LAverageNYear
    '
    Me.LAverageNYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LAverageNYear.AutoEllipsis = True
    Me.LAverageNYear.Location = New System.Drawing.Point(599, 67)
    Me.LAverageNYear.Name = "L_AverageNYear"
    Me.LAverageNYear.Size = New System.Drawing.Size(70, 20)
    Me.LAverageNYear.TabIndex = 7
    Me.LAverageNYear.Text = "des années"
    Me.LAverageNYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'NudAverageNYear
    '
    Me.NudAverageNYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.NudAverageNYear.Location = New System.Drawing.Point(514, 68)
    Me.NudAverageNYear.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
    Me.NudAverageNYear.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
    Me.NudAverageNYear.Name = "NUD_AverageNYear"
    Me.NudAverageNYear.Size = New System.Drawing.Size(79, 20)
    Me.NudAverageNYear.TabIndex = 6
    Me.NudAverageNYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    Me.NudAverageNYear.Value = New Decimal(New Integer() {2, 0, 0, 0})
    '
    'RB_Average1Year
    '
    Me.RB_Average1Year.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RB_Average1Year.AutoEllipsis = True
    Me.RB_Average1Year.Location = New System.Drawing.Point(14, 19)
    Me.RB_Average1Year.Name = "RB_Average1Year"
    Me.RB_Average1Year.Size = New System.Drawing.Size(655, 20)
    Me.RB_Average1Year.TabIndex = 1
    Me.RB_Average1Year.TabStop = True
    Me.RB_Average1Year.Text = "Montants identiques avec l'option 1 Moyenne pour chaque rubrique"
    '
    'RbAverageNYear
    '
    Me.RbAverageNYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbAverageNYear.AutoEllipsis = True
    Me.RbAverageNYear.Location = New System.Drawing.Point(14, 69)
    Me.RbAverageNYear.Name = "RB_AverageNYear"
    Me.RbAverageNYear.Size = New System.Drawing.Size(494, 20)
    Me.RbAverageNYear.TabIndex = 3
    Me.RbAverageNYear.TabStop = True
    Me.RbAverageNYear.Text = "Montants identiques avec l'option 1 Moyenne pour chaque rubrique sur "
    '
    'RbValueAll
    '
    Me.RbValueAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbValueAll.AutoSize = True
    Me.RbValueAll.Location = New System.Drawing.Point(14, 19)
    Me.RbValueAll.Name = "RB_ValueAll"
    Me.RbValueAll.Size = New System.Drawing.Size(188, 17)
    Me.RbValueAll.TabIndex = 1
    Me.RbValueAll.TabStop = True
    Me.RbValueAll.Text = "Montant identique pour la liste"
    '
    'RB_ValueCat
    '
    Me.RB_ValueCat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RB_ValueCat.AutoEllipsis = True
    Me.RB_ValueCat.Location = New System.Drawing.Point(14, 201)
    Me.RB_ValueCat.Name = "RB_ValueCat"
    Me.RB_ValueCat.Size = New System.Drawing.Size(697, 20)
    Me.RB_ValueCat.TabIndex = 3
    Me.RB_ValueCat.TabStop = True
    Me.RB_ValueCat.Text = "Montant suivant le paramétre de chaque rubrique"
    '
    'CbRound
    '
    Me.CbRound.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CbRound.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.CbRound.FormattingEnabled = True
    Me.CbRound.Location = New System.Drawing.Point(3, 152)
    Me.CbRound.MaxDropDownItems = 30
    Me.CbRound.Name = "CB_Round"
    Me.CbRound.Size = New System.Drawing.Size(278, 21)
    Me.CbRound.TabIndex = 7
    '
    'LRound
    '
    Me.LRound.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LRound.AutoSize = True
    Me.LRound.Location = New System.Drawing.Point(10, 133)
    Me.LRound.Name = "L_Round"
    Me.LRound.Size = New System.Drawing.Size(79, 13)
    Me.LRound.TabIndex = 6
    Me.LRound.Text = "Arrondir suivant"
    '
    'GbCat
    '
    Me.GbCat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GbCat.Controls.Add(Me.RbCat)
    Me.GbCat.Controls.Add(Me.RbSubCat)
    Me.GbCat.Location = New System.Drawing.Point(3, 50)
    Me.GbCat.Name = "GB_Cat"
    Me.GbCat.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
    Me.GbCat.Size = New System.Drawing.Size(717, 73)
    Me.GbCat.TabIndex = 5
    Me.GbCat.TabStop = False
    Me.GbCat.Text = "Type"
    '
    'RbCat
    '
    Me.RbCat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbCat.AutoEllipsis = True
    Me.RbCat.Location = New System.Drawing.Point(14, 19)
    Me.RbCat.Name = "RB_Cat"
    Me.RbCat.Size = New System.Drawing.Size(697, 20)
    Me.RbCat.TabIndex = 1
    Me.RbCat.TabStop = True
    Me.RbCat.Text = "Catégorie"
    '
    'RbSubCat
    '
    Me.RbSubCat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbSubCat.AutoEllipsis = True
    Me.RbSubCat.Location = New System.Drawing.Point(14, 45)
    Me.RbSubCat.Name = "RB_SubCat"
    Me.RbSubCat.Size = New System.Drawing.Size(697, 20)
    Me.RbSubCat.TabIndex = 2
    Me.RbSubCat.TabStop = True
    Me.RbSubCat.Text = "Sous Catégorie"
    '
    'LYear
    '
    Me.LYear.AutoSize = True
    Me.LYear.Location = New System.Drawing.Point(10, 0)
    Me.LYear.Name = "L_Year"
    Me.LYear.Size = New System.Drawing.Size(69, 13)
    Me.LYear.TabIndex = 1
    Me.LYear.Text = "Année Réf.:"
    '
    'TpStep2
    '
    Me.TpStep2.Controls.Add(Me.SplitContainer2)
    Me.TpStep2.Location = New System.Drawing.Point(4, 5)
    Me.TpStep2.Name = "TP_Step2"
    Me.TpStep2.Size = New System.Drawing.Size(726, 396)
    Me.TpStep2.TabIndex = 1
    Me.TpStep2.UseVisualStyleBackColor = True
    '
    'SplitContainer2
    '
    Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
    Me.SplitContainer2.IsSplitterFixed = True
    Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainer2.Name = "SplitContainer2"
    Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SplitContainer2.Panel1
    '
    Me.SplitContainer2.Panel1.Controls.Add(Me.LCatValue)
    '
    'SplitContainer2.Panel2
    '
    Me.SplitContainer2.Panel2.Controls.Add(Me.DgvCatValue)
    Me.SplitContainer2.Size = New System.Drawing.Size(726, 396)
    Me.SplitContainer2.SplitterDistance = 31
    Me.SplitContainer2.TabIndex = 0
    Me.SplitContainer2.TabStop = False
    '
    'LCatValue
    '
    Me.LCatValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.LCatValue.AutoSize = True
    Me.LCatValue.Location = New System.Drawing.Point(8, 5)
    Me.LCatValue.Name = "L_CatValue"
    Me.LCatValue.Size = New System.Drawing.Size(119, 13)
    Me.LCatValue.TabIndex = 2
    Me.LCatValue.Text = "Valeur:  Catégorie + %"
    '
    'DgvCatValue
    '
    Me.DgvCatValue.AllowUserToAddRows = False
    Me.DgvCatValue.AllowUserToDeleteRows = False
    Me.DgvCatValue.BorderStyle = System.Windows.Forms.BorderStyle.None
    DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DgvCatValue.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
    Me.DgvCatValue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DgvCatValue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DgvIdCat, Me.DgvCat, Me.DgvSubCat, Me.DgvKind, Me.DgvValue, Me.DgvUnit})
    Me.DgvCatValue.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DgvCatValue.Location = New System.Drawing.Point(0, 0)
    Me.DgvCatValue.Name = "DGV_CatValue"
    Me.DgvCatValue.RowHeadersWidth = 21
    Me.DgvCatValue.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.DgvCatValue.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DgvCatValue.Size = New System.Drawing.Size(726, 361)
    Me.DgvCatValue.TabIndex = 2
    '
    'DgvIdCat
    '
    Me.DgvIdCat.HeaderText = "DGV_id_cat"
    Me.DgvIdCat.Name = "DGV_id_cat"
    Me.DgvIdCat.ReadOnly = True
    Me.DgvIdCat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DgvIdCat.Visible = False
    '
    'DgvCat
    '
    Me.DgvCat.HeaderText = "DGV_Cat"
    Me.DgvCat.Name = "DGV_Cat"
    Me.DgvCat.ReadOnly = True
    Me.DgvCat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DgvCat.Width = 120
    '
    'DgvSubCat
    '
    Me.DgvSubCat.HeaderText = "DGV_SubCat"
    Me.DgvSubCat.Name = "DGV_SubCat"
    Me.DgvSubCat.ReadOnly = True
    Me.DgvSubCat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DgvSubCat.Width = 150
    '
    'DgvKind
    '
    Me.DgvKind.HeaderText = "DGV_Kind"
    Me.DgvKind.Name = "DGV_Kind"
    Me.DgvKind.Width = 280
    '
    'DgvValue
    '
    Me.DgvValue.HeaderText = "DGV_Value"
    Me.DgvValue.Name = "DGV_Value"
    Me.DgvValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DgvValue.Width = 80
    '
    'DgvUnit
    '
    Me.DgvUnit.HeaderText = "DGV_Unit"
    Me.DgvUnit.Name = "DGV_Unit"
    Me.DgvUnit.ReadOnly = True
    Me.DgvUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DgvUnit.Width = 54
    '
    'FlowLayoutPanel1
    '
    Me.FlowLayoutPanel1.Controls.Add(Me.Cancel)
    Me.FlowLayoutPanel1.Controls.Add(Me.BtnEnd)
    Me.FlowLayoutPanel1.Controls.Add(Me.BtnPrevious)
    Me.FlowLayoutPanel1.Controls.Add(Me.BtnNext)
    Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
    Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
    Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
    Me.FlowLayoutPanel1.Size = New System.Drawing.Size(734, 28)
    Me.FlowLayoutPanel1.TabIndex = 1
    '
    'Cancel
    '
    Me.Cancel.Location = New System.Drawing.Point(637, 3)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(94, 25)
    Me.Cancel.TabIndex = 4
    Me.Cancel.Text = "F_Gnr_BtnQuit"
    '
    'BtnEnd
    '
    Me.BtnEnd.Location = New System.Drawing.Point(537, 3)
    Me.BtnEnd.Name = "Btn_End"
    Me.BtnEnd.Size = New System.Drawing.Size(94, 25)
    Me.BtnEnd.TabIndex = 3
    Me.BtnEnd.Text = "Butn:End"
    '
    'BtnPrevious
    '
    Me.BtnPrevious.Location = New System.Drawing.Point(437, 3)
    Me.BtnPrevious.Name = "Btn_Previous"
    Me.BtnPrevious.Size = New System.Drawing.Size(94, 25)
    Me.BtnPrevious.TabIndex = 2
    Me.BtnPrevious.Text = "Butn:Previous"
    '
    'BtnNext
    '
    Me.BtnNext.Location = New System.Drawing.Point(337, 3)
    Me.BtnNext.Name = "Btn_Next"
    Me.BtnNext.Size = New System.Drawing.Size(94, 25)
    Me.BtnNext.TabIndex = 1
    Me.BtnNext.Text = "Butn:Next"
    '
    'RbClone
    '
    Me.RbClone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.RbClone.AutoEllipsis = True
    Me.RbClone.Location = New System.Drawing.Point(14, 94)
    Me.RbClone.Name = "RB_Clone"
    Me.RbClone.Size = New System.Drawing.Size(494, 20)
    Me.RbClone.TabIndex = 8
    Me.RbClone.TabStop = True
    Me.RbClone.Text = "Montants identiques à la copie d'un autre budget"
    '
    'CbBudgetClone
    '
    Me.CbBudgetClone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.CbBudgetClone.FormattingEnabled = True
    Me.CbBudgetClone.Location = New System.Drawing.Point(514, 95)
    Me.CbBudgetClone.MaxDropDownItems = 30
    Me.CbBudgetClone.Name = "CB_BudgetClone"
    Me.CbBudgetClone.Size = New System.Drawing.Size(155, 21)
    Me.CbBudgetClone.TabIndex = 9
    '
    'BudgetProvInputForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(754, 487)
    Me.Controls.Add(Me.SplitContainer1)
    Me.HelpProvider.SetHelpKeyword(Me, "BPInit.htm")
    Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.Name = "F_BPI"
    Me.Padding = New System.Windows.Forms.Padding(10)
    Me.HelpProvider.SetShowHelp(Me, True)
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer1.ResumeLayout(False)
    Me.TcStep.ResumeLayout(False)
    Me.TpStep1.ResumeLayout(False)
    Me.TpStep1.PerformLayout()
    Me.GbValue.ResumeLayout(False)
    Me.GbValue.PerformLayout()
    Me.GB_Average.ResumeLayout(False)
    CType(Me.NudAverage1Yearpc, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NudAverageNYear, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GbCat.ResumeLayout(False)
    Me.TpStep2.ResumeLayout(False)
    Me.SplitContainer2.Panel1.ResumeLayout(False)
    Me.SplitContainer2.Panel1.PerformLayout()
    Me.SplitContainer2.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer2.ResumeLayout(False)
    CType(Me.DgvCatValue, System.ComponentModel.ISupportInitialize).EndInit()
    Me.FlowLayoutPanel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
  Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
  Friend WithEvents TcStep As System.Windows.Forms.TabControl
  Friend WithEvents TpStep1 As System.Windows.Forms.TabPage
  Friend WithEvents CbYearRef As System.Windows.Forms.ComboBox
  Friend WithEvents GbValue As System.Windows.Forms.GroupBox
  Friend WithEvents GB_Average As System.Windows.Forms.GroupBox
  Friend WithEvents RbBlank As System.Windows.Forms.RadioButton
  Friend WithEvents LAverage1Yearpc As System.Windows.Forms.Label
  Friend WithEvents NudAverage1Yearpc As System.Windows.Forms.NumericUpDown
  Friend WithEvents RbAverage1Yearpc As System.Windows.Forms.RadioButton
  Friend WithEvents LAverageNYear As System.Windows.Forms.Label
  Friend WithEvents NudAverageNYear As System.Windows.Forms.NumericUpDown
  Friend WithEvents RB_Average1Year As System.Windows.Forms.RadioButton
  Friend WithEvents RbAverageNYear As System.Windows.Forms.RadioButton
  Friend WithEvents RbValueAll As System.Windows.Forms.RadioButton
  Friend WithEvents RB_ValueCat As System.Windows.Forms.RadioButton
  Friend WithEvents CbRound As System.Windows.Forms.ComboBox
  Friend WithEvents LRound As System.Windows.Forms.Label
  Friend WithEvents GbCat As System.Windows.Forms.GroupBox
  Friend WithEvents RbCat As System.Windows.Forms.RadioButton
  Friend WithEvents RbSubCat As System.Windows.Forms.RadioButton
  Friend WithEvents LYear As System.Windows.Forms.Label
  Friend WithEvents TpStep2 As System.Windows.Forms.TabPage
  Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
  Friend WithEvents LCatValue As System.Windows.Forms.Label
  Friend WithEvents DgvCatValue As System.Windows.Forms.DataGridView
  Friend WithEvents DgvIdCat As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DgvCat As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DgvSubCat As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DgvKind As System.Windows.Forms.DataGridViewComboBoxColumn
  Friend WithEvents DgvValue As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DgvUnit As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
  Friend WithEvents Cancel As System.Windows.Forms.Button
  Friend WithEvents BtnEnd As System.Windows.Forms.Button
  Friend WithEvents BtnPrevious As System.Windows.Forms.Button
  Friend WithEvents BtnNext As System.Windows.Forms.Button
  Friend WithEvents CbBudgetClone As System.Windows.Forms.ComboBox
  Friend WithEvents RbClone As System.Windows.Forms.RadioButton
End Class
