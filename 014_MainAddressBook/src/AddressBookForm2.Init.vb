Partial Public Class AddressBookForm2
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Runs in VirtualMode with user row adding and deleting turned off, so its rows and cell
    ''' values come from code rather than from direct entry.
    ''' </summary>
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ImageColumn As System.Windows.Forms.DataGridViewImageColumn
    ''' <summary>
    ''' The column Names and headers set in InitializeComponent differ from these field names, so
    ''' lookups by name must use those strings. Programmatic columns sort only when code sorts them,
    ''' and DGV_AD_id starts hidden.
    ''' </summary>
    Friend WithEvents DGV_AD_f_name, DGV_AD_classification, DGV_AD_f_address, DGV_AD_f_code, DGV_AD_f_city, DGV_AD_f_country, DGV_AD_f_phone1, DGV_AD_f_phone2, DGV_AD_f_phone3, DGV_AD_f_mail, DGV_AD_f_mailinglist, DGV_AD_f_dateofbirth, DGV_AD_id As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Shadows the form's own ContextMenuStrip property. This menu is attached to the grid, not to
    ''' the form.
    ''' </summary>
    Friend Shadows WithEvents ContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_ColumnDisplay, TSMI_ColumnReset, TSMI_Address_Modify, TSMI_Address_Add, TSMI_Address_Delete, TSMI_Address_CopyMail, TSMI_Address_TickAll, TSMI_Address_UntickAll, TSMI_Address_ChangeClassification, TSMI_Address_Import, TSMI_Address_Export, TSMI_Address_DeleteAll, TSMI_Address_Copy, TSMI_PrintProfile, TSMI_PageSetup, TSMI_PrintPreview, TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1, ToolStripSeparator2, ToolStripSeparator3, ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Btn_Address_Search toggles its Checked state on each click, and Btn_Address_Calc sits
    ''' right-aligned.
    ''' </summary>
    Friend WithEvents Btn_Address_Calc, Btn_Address_Add, Btn_Address_Modify, Btn_Address_Erase, Btn_Address_Search As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Address_Column, Btn_Address_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' All five are DropDownList style, so only listed items can be chosen, and no items are added
    ''' here.
    ''' </summary>
    Friend WithEvents CB_Ticked, CB_MailingList, CB_BirthDay, CB_Country, CB_Classification As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox As System.Windows.Forms.TextBox
    Friend WithEvents L_Ticked, L_SearchText, L_Search, L_MailingList, L_BirthDay, L_Country, L_Classification As System.Windows.Forms.Label

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.DataGridView = New System.Windows.Forms.DataGridView()
        Me.CheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ImageColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DGV_AD_f_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_classification = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_address = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_city = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_country = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_phone1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_phone2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_phone3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_mail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_mailinglist = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_f_dateofbirth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_AD_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TSMI_Address_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_DeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Address_TickAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_UntickAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Address_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Address_CopyMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Address_ChangeClassification = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.Btn_Address_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Address_Modify = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_Address_Search = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Address_Erase = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Address_Calc = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Address_Column = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_ColumnDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ColumnReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_Address_Print = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.CB_Classification = New System.Windows.Forms.ComboBox()
        Me.L_Classification = New System.Windows.Forms.Label()
        Me.CB_Country = New System.Windows.Forms.ComboBox()
        Me.L_Country = New System.Windows.Forms.Label()
        Me.CB_BirthDay = New System.Windows.Forms.ComboBox()
        Me.DateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.L_BirthDay = New System.Windows.Forms.Label()
        Me.CB_MailingList = New System.Windows.Forms.ComboBox()
        Me.L_MailingList = New System.Windows.Forms.Label()
        Me.TextBox = New System.Windows.Forms.TextBox()
        Me.CB_Ticked = New System.Windows.Forms.ComboBox()
        Me.L_Ticked = New System.Windows.Forms.Label()
        Me.L_SearchText = New System.Windows.Forms.Label()
        Me.L_Search = New System.Windows.Forms.Label()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = System.String.Empty
        '
        'DataGridView
        '
        Me.DataGridView.AllowUserToAddRows = False
        Me.DataGridView.AllowUserToDeleteRows = False
        Me.DataGridView.AllowUserToOrderColumns = True
        Me.DataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CheckBoxColumn, Me.ImageColumn, Me.DGV_AD_f_name, Me.DGV_AD_classification, Me.DGV_AD_f_address, Me.DGV_AD_f_code, Me.DGV_AD_f_city, Me.DGV_AD_f_country, Me.DGV_AD_f_phone1, Me.DGV_AD_f_phone2, Me.DGV_AD_f_phone3, Me.DGV_AD_f_mail, Me.DGV_AD_f_mailinglist, Me.DGV_AD_f_dateofbirth, Me.DGV_AD_id})
        Me.DataGridView.ContextMenuStrip = Me.ContextMenuStrip
        Me.DataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView.Name = "GW"
        Me.DataGridView.RowHeadersWidth = 21
        Me.DataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView.Size = New System.Drawing.Size(861, 433)
        Me.DataGridView.TabIndex = 4
        Me.DataGridView.VirtualMode = True
        '
        'CheckBoxColumn
        '
        Me.CheckBoxColumn.HeaderText = ""
        Me.CheckBoxColumn.Name = ""
        Me.CheckBoxColumn.Width = 21
        '
        'ImageColumn
        '
        Me.ImageColumn.HeaderText = "photo"
        Me.ImageColumn.Name = "photo"
        Me.ImageColumn.ReadOnly = True
        Me.ImageColumn.Width = 19
        '
        'DGV_AD_f_name
        '
        Me.DGV_AD_f_name.HeaderText = "n"
        Me.DGV_AD_f_name.Name = "n"
        Me.DGV_AD_f_name.ReadOnly = True
        Me.DGV_AD_f_name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_AD_f_name.Width = 160
        '
        'DGV_AD_classification
        '
        Me.DGV_AD_classification.HeaderText = "prenom"
        Me.DGV_AD_classification.Name = "prenom"
        Me.DGV_AD_classification.ReadOnly = True
        Me.DGV_AD_classification.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_AD_classification.Width = 120
        '
        'DGV_AD_f_address
        '
        Me.DGV_AD_f_address.HeaderText = "nom"
        Me.DGV_AD_f_address.Name = "nom"
        Me.DGV_AD_f_address.ReadOnly = True
        Me.DGV_AD_f_address.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_address.Width = 140
        '
        'DGV_AD_f_code
        '
        Me.DGV_AD_f_code.HeaderText = "societe"
        Me.DGV_AD_f_code.Name = "societe"
        Me.DGV_AD_f_code.ReadOnly = True
        Me.DGV_AD_f_code.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_code.Width = 80
        '
        'DGV_AD_f_city
        '
        Me.DGV_AD_f_city.HeaderText = "eMail"
        Me.DGV_AD_f_city.Name = "eMail"
        Me.DGV_AD_f_city.ReadOnly = True
        Me.DGV_AD_f_city.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_city.Width = 120
        '
        'DGV_AD_f_country
        '
        Me.DGV_AD_f_country.HeaderText = "adresses"
        Me.DGV_AD_f_country.Name = "adresses"
        Me.DGV_AD_f_country.ReadOnly = True
        Me.DGV_AD_f_country.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_AD_f_country.Width = 120
        '
        'DGV_AD_f_phone1
        '
        Me.DGV_AD_f_phone1.HeaderText = "tags"
        Me.DGV_AD_f_phone1.Name = "tags"
        Me.DGV_AD_f_phone1.ReadOnly = True
        Me.DGV_AD_f_phone1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_AD_f_phone1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_AD_f_phone2
        '
        Me.DGV_AD_f_phone2.HeaderText = "tel"
        Me.DGV_AD_f_phone2.Name = "tel"
        Me.DGV_AD_f_phone2.ReadOnly = True
        Me.DGV_AD_f_phone2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_AD_f_phone2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_AD_f_phone3
        '
        Me.DGV_AD_f_phone3.HeaderText = "portable"
        Me.DGV_AD_f_phone3.Name = "portable"
        Me.DGV_AD_f_phone3.ReadOnly = True
        Me.DGV_AD_f_phone3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_AD_f_phone3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_AD_f_mail
        '
        Me.DGV_AD_f_mail.HeaderText = "fax"
        Me.DGV_AD_f_mail.Name = "fax"
        Me.DGV_AD_f_mail.ReadOnly = True
        Me.DGV_AD_f_mail.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_mail.Width = 160
        '
        'DGV_AD_f_mailinglist
        '
        Me.DGV_AD_f_mailinglist.HeaderText = "anniv"
        Me.DGV_AD_f_mailinglist.Name = "anniv"
        Me.DGV_AD_f_mailinglist.ReadOnly = True
        Me.DGV_AD_f_mailinglist.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_AD_f_mailinglist.Width = 60
        '
        'DGV_AD_f_dateofbirth
        '
        Me.DGV_AD_f_dateofbirth.HeaderText = "industry"
        Me.DGV_AD_f_dateofbirth.Name = "industry"
        Me.DGV_AD_f_dateofbirth.ReadOnly = True
        Me.DGV_AD_f_dateofbirth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_AD_f_dateofbirth.Width = 80
        '
        'DGV_AD_id
        '
        Me.DGV_AD_id.HeaderText = "classification"
        Me.DGV_AD_id.Name = "classification"
        Me.DGV_AD_id.ReadOnly = True
        Me.DGV_AD_id.Visible = False
        '
        'ContextMenuStrip
        '
        Me.ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Address_Modify, Me.TSMI_Address_Add, Me.TSMI_Address_Copy, Me.TSMI_Address_Delete, Me.TSMI_Address_DeleteAll, Me.ToolStripSeparator2, Me.TSMI_Address_TickAll, Me.TSMI_Address_UntickAll, Me.ToolStripSeparator3, Me.TSMI_Address_Export, Me.ToolStripSeparator4, Me.TSMI_Address_CopyMail, Me.TSMI_Address_Import, Me.TSMI_Address_ChangeClassification})
        Me.ContextMenuStrip.Name = "cmsListe"
        Me.ContextMenuStrip.Size = New System.Drawing.Size(380, 264)
        '
        'TSMI_Address_Modify
        '
        Me.TSMI_Address_Modify.Name = "editerFiche"
        Me.TSMI_Address_Modify.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_Modify.Text = "Editer la fiche"
        '
        'TSMI_Address_Add
        '
        Me.TSMI_Address_Add.Name = "supprimerFiches"
        Me.TSMI_Address_Add.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_Add.Text = "Supprimer la (les) fiche(s)"
        '
        'TSMI_Address_Copy
        '
        Me.TSMI_Address_Copy.Name = "imprimer"
        Me.TSMI_Address_Copy.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_Copy.Text = "Imprimer la (les) fiche(s)"
        '
        'TSMI_Address_Delete
        '
        Me.TSMI_Address_Delete.Name = "envoiPdf"
        Me.TSMI_Address_Delete.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_Delete.Text = "Envoyer au format PDF"
        '
        'TSMI_Address_DeleteAll
        '
        Me.TSMI_Address_DeleteAll.Name = "sonerie"
        Me.TSMI_Address_DeleteAll.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_DeleteAll.Text = "Programmer une sonnerie"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(376, 6)
        '
        'TSMI_Address_TickAll
        '
        Me.TSMI_Address_TickAll.Name = "ctrsBL"
        Me.TSMI_Address_TickAll.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_TickAll.Text = "Contrôle BL"
        '
        'TSMI_Address_UntickAll
        '
        Me.TSMI_Address_UntickAll.Name = "ctrsTarif"
        Me.TSMI_Address_UntickAll.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_UntickAll.Text = "Contrôle tarif"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(376, 6)
        '
        'TSMI_Address_Export
        '
        Me.TSMI_Address_Export.Name = "cacherCol"
        Me.TSMI_Address_Export.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_Export.Text = "Cacher cette colonne"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(376, 6)
        '
        'TSMI_Address_CopyMail
        '
        Me.TSMI_Address_CopyMail.Name = "initialColonne"
        Me.TSMI_Address_CopyMail.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_CopyMail.Text = "Initialiser les colonnes"
        '
        'TSMI_Address_Import
        '
        Me.TSMI_Address_Import.Name = "cacheRubuLocalis"
        Me.TSMI_Address_Import.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_Import.Text = "Cacher RubuLocalis"
        '
        'TSMI_Address_ChangeClassification
        '
        Me.TSMI_Address_ChangeClassification.Name = "rejoinRubuLocalis"
        Me.TSMI_Address_ChangeClassification.Size = New System.Drawing.Size(379, 22)
        Me.TSMI_Address_ChangeClassification.Text = "Rejoindre RubuLocalis"
        '
        'ToolStrip
        '
        Me.ToolStrip.AutoSize = False
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Address_Add, Me.Btn_Address_Modify, Me.ToolStripSeparator1, Me.Btn_Address_Search, Me.Btn_Address_Erase, Me.Btn_Address_Calc, Me.Btn_Address_Column, Me.ToolStripLabel, Me.Btn_Address_Print})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "TS_AdBM"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(861, 25)
        Me.ToolStrip.TabIndex = 5
        '
        'Btn_Address_Add
        '
        Me.Btn_Address_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Add.Name = "PS_Sauver"
        Me.Btn_Address_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Address_Modify
        '
        Me.Btn_Address_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Modify.Name = "PS_SearchFab"
        Me.Btn_Address_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_Address_Search
        '
        Me.Btn_Address_Search.CheckOnClick = True
        Me.Btn_Address_Search.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Search.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Search.Name = "B_reseau"
        Me.Btn_Address_Search.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Address_Erase
        '
        Me.Btn_Address_Erase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Erase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Erase.Name = "B_Imprimer"
        Me.Btn_Address_Erase.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Address_Calc
        '
        Me.Btn_Address_Calc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Address_Calc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Calc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Calc.Name = "B_annuRech"
        Me.Btn_Address_Calc.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Address_Column
        '
        Me.Btn_Address_Column.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Address_Column.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Column.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_ColumnDisplay, Me.TSMI_ColumnReset})
        Me.Btn_Address_Column.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Column.Name = "B_meilleures"
        Me.Btn_Address_Column.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_ColumnDisplay
        '
        Me.TSMI_ColumnDisplay.Name = "B_M_MajMeilleures"
        Me.TSMI_ColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_ColumnDisplay.Text = "Mettre à jour les meilleures maintenant"
        '
        'TSMI_ColumnReset
        '
        Me.TSMI_ColumnReset.Name = "B_aff_mm_menu"
        Me.TSMI_ColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_ColumnReset.Text = "(placeholder)"
        '
        'ToolStripLabel
        '
        Me.ToolStripLabel.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.ToolStripLabel.Name = "B_M_access"
        Me.ToolStripLabel.Size = New System.Drawing.Size(33, 22)
        Me.ToolStripLabel.Text = "Accès"
        '
        'Btn_Address_Print
        '
        Me.Btn_Address_Print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Address_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_PrintProfile, Me.TSMI_PageSetup, Me.TSMI_PrintPreview, Me.TSMI_PrintRun, Me.ToolStripTextBox})
        Me.Btn_Address_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Print.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.Btn_Address_Print.Name = "B_SL"
        Me.Btn_Address_Print.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_PrintProfile
        '
        Me.TSMI_PrintProfile.Name = "B_SL_all"
        Me.TSMI_PrintProfile.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintProfile.Text = "« All Contacts »"
        '
        'TSMI_PageSetup
        '
        Me.TSMI_PageSetup.Name = "B_SL_droit"
        Me.TSMI_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PageSetup.Text = "Direct Link"
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "B_SL_echappe"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintPreview.Text = "Escaping Link"
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "B_SL_unique"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "Unique Link"
        '
        'ToolStripTextBox
        '
        Me.ToolStripTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox.Name = "B_GoCtec_ctrl"
        Me.ToolStripTextBox.Size = New System.Drawing.Size(160, 16)
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer.Name = "T1"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.CB_Classification)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_Classification)
        Me.SplitContainer.Panel1.Controls.Add(Me.CB_Country)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_Country)
        Me.SplitContainer.Panel1.Controls.Add(Me.CB_BirthDay)
        Me.SplitContainer.Panel1.Controls.Add(Me.DateTimePicker)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_BirthDay)
        Me.SplitContainer.Panel1.Controls.Add(Me.CB_MailingList)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_MailingList)
        Me.SplitContainer.Panel1.Controls.Add(Me.TextBox)
        Me.SplitContainer.Panel1.Controls.Add(Me.CB_Ticked)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_Ticked)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_SearchText)
        Me.SplitContainer.Panel1.Controls.Add(Me.L_Search)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.DataGridView)
        Me.SplitContainer.Size = New System.Drawing.Size(861, 530)
        Me.SplitContainer.SplitterDistance = 93
        Me.SplitContainer.TabIndex = 6
        Me.SplitContainer.TabStop = False
        '
        'CB_Classification
        '
        Me.CB_Classification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Classification.FormattingEnabled = True
        Me.CB_Classification.Location = New System.Drawing.Point(366, 23)
        Me.CB_Classification.MaxDropDownItems = 30
        Me.CB_Classification.Name = "B_visibiliteSousGroupe"
        Me.CB_Classification.Size = New System.Drawing.Size(120, 21)
        Me.CB_Classification.TabIndex = 7
        '
        'L_Classification
        '
        Me.L_Classification.AutoEllipsis = True
        Me.L_Classification.Location = New System.Drawing.Point(260, 23)
        Me.L_Classification.Name = "B_lbl_visibiliteSous"
        Me.L_Classification.Size = New System.Drawing.Size(104, 20)
        Me.L_Classification.TabIndex = 6
        Me.L_Classification.Text = "Visibilité Sous-Group"
        Me.L_Classification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Country
        '
        Me.CB_Country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Country.FormattingEnabled = True
        Me.CB_Country.Location = New System.Drawing.Point(366, 47)
        Me.CB_Country.MaxDropDownItems = 30
        Me.CB_Country.Name = "B_triSousGroupes"
        Me.CB_Country.Size = New System.Drawing.Size(120, 21)
        Me.CB_Country.TabIndex = 9
        '
        'L_Country
        '
        Me.L_Country.AutoEllipsis = True
        Me.L_Country.Location = New System.Drawing.Point(260, 47)
        Me.L_Country.Name = "B_lbl_triSousGroupe"
        Me.L_Country.Size = New System.Drawing.Size(104, 20)
        Me.L_Country.TabIndex = 8
        Me.L_Country.Text = "Tri Sous-groupe"
        Me.L_Country.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_BirthDay
        '
        Me.CB_BirthDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_BirthDay.FormattingEnabled = True
        Me.CB_BirthDay.Location = New System.Drawing.Point(600, 47)
        Me.CB_BirthDay.Name = "B_triGroupes"
        Me.CB_BirthDay.Size = New System.Drawing.Size(120, 21)
        Me.CB_BirthDay.TabIndex = 13
        '
        'DateTimePicker
        '
        Me.DateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker.Location = New System.Drawing.Point(720, 47)
        Me.DateTimePicker.Name = "PS_DernModif"
        Me.DateTimePicker.Size = New System.Drawing.Size(100, 20)
        Me.DateTimePicker.TabIndex = 14
        '
        'L_BirthDay
        '
        Me.L_BirthDay.AutoEllipsis = True
        Me.L_BirthDay.Location = New System.Drawing.Point(494, 47)
        Me.L_BirthDay.Name = "B_lblModif"
        Me.L_BirthDay.Size = New System.Drawing.Size(104, 20)
        Me.L_BirthDay.TabIndex = 12
        Me.L_BirthDay.Text = "Dern. Modif"
        Me.L_BirthDay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_MailingList
        '
        Me.CB_MailingList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_MailingList.FormattingEnabled = True
        Me.CB_MailingList.Location = New System.Drawing.Point(600, 23)
        Me.CB_MailingList.Name = "B_VisibiliteGroupe"
        Me.CB_MailingList.Size = New System.Drawing.Size(120, 21)
        Me.CB_MailingList.TabIndex = 11
        '
        'L_MailingList
        '
        Me.L_MailingList.AutoEllipsis = True
        Me.L_MailingList.Location = New System.Drawing.Point(494, 23)
        Me.L_MailingList.Name = "B_lblModes"
        Me.L_MailingList.Size = New System.Drawing.Size(104, 20)
        Me.L_MailingList.TabIndex = 10
        Me.L_MailingList.Text = "Visibilité groupe"
        Me.L_MailingList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox
        '
        Me.TextBox.Location = New System.Drawing.Point(129, 23)
        Me.TextBox.MaxLength = 30
        Me.TextBox.Name = "PS_RechFab"
        Me.TextBox.Size = New System.Drawing.Size(120, 20)
        Me.TextBox.TabIndex = 3
        '
        'CB_Ticked
        '
        Me.CB_Ticked.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Ticked.FormattingEnabled = True
        Me.CB_Ticked.Location = New System.Drawing.Point(129, 47)
        Me.CB_Ticked.Name = "B_visibiliteTag"
        Me.CB_Ticked.Size = New System.Drawing.Size(120, 21)
        Me.CB_Ticked.TabIndex = 5
        '
        'L_Ticked
        '
        Me.L_Ticked.AutoEllipsis = True
        Me.L_Ticked.Location = New System.Drawing.Point(3, 47)
        Me.L_Ticked.Name = "Label1"
        Me.L_Ticked.Size = New System.Drawing.Size(125, 20)
        Me.L_Ticked.TabIndex = 4
        Me.L_Ticked.Text = "Visibilité des tags"
        Me.L_Ticked.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_SearchText
        '
        Me.L_SearchText.AutoEllipsis = True
        Me.L_SearchText.Location = New System.Drawing.Point(3, 23)
        Me.L_SearchText.Name = "Label2"
        Me.L_SearchText.Size = New System.Drawing.Size(125, 20)
        Me.L_SearchText.TabIndex = 2
        Me.L_SearchText.Text = "Recherche fiche contact"
        Me.L_SearchText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Search
        '
        Me.L_Search.AutoSize = True
        Me.L_Search.Location = New System.Drawing.Point(3, 3)
        Me.L_Search.Name = "Label7"
        Me.L_Search.Size = New System.Drawing.Size(41, 13)
        Me.L_Search.TabIndex = 1
        Me.L_Search.Text = "Label7"
        '
        'AddressBookForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(861, 555)
        Me.Controls.Add(Me.SplitContainer)
        Me.Controls.Add(Me.ToolStrip)
        Me.HelpProvider.SetHelpKeyword(Me, "cAdBM.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_AdBM"
        Me.HelpProvider.SetShowHelp(Me, True)
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip.ResumeLayout(False)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel1.PerformLayout()
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
