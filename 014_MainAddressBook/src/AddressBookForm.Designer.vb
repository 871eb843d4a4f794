<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressBookForm
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TB_Address2 = New System.Windows.Forms.TextBox()
        Me.TB_Address1 = New System.Windows.Forms.TextBox()
        Me.MTB_Phone3 = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_Phone2 = New System.Windows.Forms.MaskedTextBox()
        Me.MTB_Phone1 = New System.Windows.Forms.MaskedTextBox()
        Me.L_Phone3 = New System.Windows.Forms.Label()
        Me.Btn_ClassificationModify = New System.Windows.Forms.Button()
        Me.Btn_ClassificationAdd = New System.Windows.Forms.Button()
        Me.Btn_ClassificationDel = New System.Windows.Forms.Button()
        Me.CB_Classification = New System.Windows.Forms.ComboBox()
        Me.TB_Mail = New System.Windows.Forms.TextBox()
        Me.CB_Country = New System.Windows.Forms.ComboBox()
        Me.TB_City = New System.Windows.Forms.TextBox()
        Me.CB_Kind = New System.Windows.Forms.ComboBox()
        Me.TB_Code = New System.Windows.Forms.TextBox()
        Me.TB_Name = New System.Windows.Forms.TextBox()
        Me.L_Country = New System.Windows.Forms.Label()
        Me.L_Classification = New System.Windows.Forms.Label()
        Me.L_Mail = New System.Windows.Forms.Label()
        Me.L_Phone2 = New System.Windows.Forms.Label()
        Me.L_CodeCity = New System.Windows.Forms.Label()
        Me.DTP_DateOfBirth = New System.Windows.Forms.DateTimePicker()
        Me.L_DateOfBirth = New System.Windows.Forms.Label()
        Me.L_Address = New System.Windows.Forms.Label()
        Me.L_Notes = New System.Windows.Forms.Label()
        Me.TB_Notes = New System.Windows.Forms.TextBox()
        Me.L_Phone1 = New System.Windows.Forms.Label()
        Me.CB_InMailingList = New System.Windows.Forms.CheckBox()
        Me.L_Name = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.L_LastData = New System.Windows.Forms.Label()
        Me.L_Last = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Address2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Address1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.MTB_Phone3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.MTB_Phone2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.MTB_Phone1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Phone3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_ClassificationModify)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_ClassificationAdd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_ClassificationDel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Classification)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Mail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Country)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_City)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Code)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Name)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Country)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Classification)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Mail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Phone2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_CodeCity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateOfBirth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateOfBirth)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Address)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Phone1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_InMailingList)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Name)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_LastData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Last)
        Me.SplitContainer1.Size = New System.Drawing.Size(504, 447)
        Me.SplitContainer1.SplitterDistance = 416
        Me.SplitContainer1.TabIndex = 3
        '
        'TB_Address2
        '
        Me.TB_Address2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Address2.Location = New System.Drawing.Point(180, 83)
        Me.TB_Address2.MaxLength = 40
        Me.TB_Address2.Name = "TB_Address2"
        Me.TB_Address2.Size = New System.Drawing.Size(238, 20)
        Me.TB_Address2.TabIndex = 11
        '
        'TB_Address1
        '
        Me.TB_Address1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Address1.Location = New System.Drawing.Point(180, 57)
        Me.TB_Address1.MaxLength = 40
        Me.TB_Address1.Name = "TB_Address1"
        Me.TB_Address1.Size = New System.Drawing.Size(238, 20)
        Me.TB_Address1.TabIndex = 10
        '
        'MTB_Phone3
        '
        Me.MTB_Phone3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MTB_Phone3.Location = New System.Drawing.Point(180, 220)
        Me.MTB_Phone3.Name = "MTB_Phone3"
        Me.MTB_Phone3.Size = New System.Drawing.Size(113, 20)
        Me.MTB_Phone3.TabIndex = 22
        Me.MTB_Phone3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MTB_Phone2
        '
        Me.MTB_Phone2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MTB_Phone2.Location = New System.Drawing.Point(180, 194)
        Me.MTB_Phone2.Name = "MTB_Phone2"
        Me.MTB_Phone2.Size = New System.Drawing.Size(113, 20)
        Me.MTB_Phone2.TabIndex = 20
        Me.MTB_Phone2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MTB_Phone1
        '
        Me.MTB_Phone1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MTB_Phone1.Location = New System.Drawing.Point(180, 168)
        Me.MTB_Phone1.Name = "MTB_Phone1"
        Me.MTB_Phone1.Size = New System.Drawing.Size(113, 20)
        Me.MTB_Phone1.TabIndex = 18
        Me.MTB_Phone1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_Phone3
        '
        Me.L_Phone3.AutoEllipsis = True
        Me.L_Phone3.Location = New System.Drawing.Point(3, 222)
        Me.L_Phone3.Name = "L_Phone3"
        Me.L_Phone3.Size = New System.Drawing.Size(171, 20)
        Me.L_Phone3.TabIndex = 21
        Me.L_Phone3.Text = "Phone3"
        Me.L_Phone3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_ClassificationModify
        '
        Me.Btn_ClassificationModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ClassificationModify.Location = New System.Drawing.Point(443, 2)
        Me.Btn_ClassificationModify.Name = "Btn_ClassificationModify"
        Me.Btn_ClassificationModify.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ClassificationModify.TabIndex = 4
        Me.Btn_ClassificationModify.TabStop = False
        Me.Btn_ClassificationModify.UseVisualStyleBackColor = True
        '
        'Btn_ClassificationAdd
        '
        Me.Btn_ClassificationAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ClassificationAdd.Location = New System.Drawing.Point(418, 2)
        Me.Btn_ClassificationAdd.Name = "Btn_ClassificationAdd"
        Me.Btn_ClassificationAdd.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ClassificationAdd.TabIndex = 3
        Me.Btn_ClassificationAdd.TabStop = False
        Me.Btn_ClassificationAdd.UseVisualStyleBackColor = True
        '
        'Btn_ClassificationDel
        '
        Me.Btn_ClassificationDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ClassificationDel.Location = New System.Drawing.Point(468, 2)
        Me.Btn_ClassificationDel.Name = "Btn_ClassificationDel"
        Me.Btn_ClassificationDel.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ClassificationDel.TabIndex = 5
        Me.Btn_ClassificationDel.TabStop = False
        Me.Btn_ClassificationDel.UseVisualStyleBackColor = True
        '
        'CB_Classification
        '
        Me.CB_Classification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Classification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Classification.FormattingEnabled = True
        Me.CB_Classification.Location = New System.Drawing.Point(180, 3)
        Me.CB_Classification.MaxDropDownItems = 30
        Me.CB_Classification.Name = "CB_Classification"
        Me.CB_Classification.Size = New System.Drawing.Size(203, 21)
        Me.CB_Classification.TabIndex = 2
        '
        'TB_Mail
        '
        Me.TB_Mail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Mail.Location = New System.Drawing.Point(180, 246)
        Me.TB_Mail.MaxLength = 40
        Me.TB_Mail.Name = "TB_Mail"
        Me.TB_Mail.Size = New System.Drawing.Size(238, 20)
        Me.TB_Mail.TabIndex = 24
        Me.TB_Mail.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CB_Country
        '
        Me.CB_Country.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Country.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Country.FormattingEnabled = True
        Me.CB_Country.Location = New System.Drawing.Point(180, 135)
        Me.CB_Country.MaxDropDownItems = 30
        Me.CB_Country.Name = "CB_Country"
        Me.CB_Country.Size = New System.Drawing.Size(113, 21)
        Me.CB_Country.TabIndex = 16
        '
        'TB_City
        '
        Me.TB_City.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_City.Location = New System.Drawing.Point(266, 109)
        Me.TB_City.MaxLength = 40
        Me.TB_City.Name = "TB_City"
        Me.TB_City.Size = New System.Drawing.Size(152, 20)
        Me.TB_City.TabIndex = 14
        '
        'CB_Kind
        '
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(180, 30)
        Me.CB_Kind.MaxDropDownItems = 30
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(90, 21)
        Me.CB_Kind.TabIndex = 7
        '
        'TB_Code
        '
        Me.TB_Code.Location = New System.Drawing.Point(180, 109)
        Me.TB_Code.MaxLength = 20
        Me.TB_Code.Name = "TB_Code"
        Me.TB_Code.Size = New System.Drawing.Size(80, 20)
        Me.TB_Code.TabIndex = 13
        Me.TB_Code.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_Name
        '
        Me.TB_Name.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Name.Location = New System.Drawing.Point(278, 30)
        Me.TB_Name.MaxLength = 40
        Me.TB_Name.Name = "TB_Name"
        Me.TB_Name.Size = New System.Drawing.Size(215, 20)
        Me.TB_Name.TabIndex = 8
        '
        'L_Country
        '
        Me.L_Country.AutoEllipsis = True
        Me.L_Country.Location = New System.Drawing.Point(3, 135)
        Me.L_Country.Name = "L_Country"
        Me.L_Country.Size = New System.Drawing.Size(171, 20)
        Me.L_Country.TabIndex = 15
        Me.L_Country.Text = "Country"
        Me.L_Country.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Classification
        '
        Me.L_Classification.AutoEllipsis = True
        Me.L_Classification.Location = New System.Drawing.Point(3, 3)
        Me.L_Classification.Name = "L_Classification"
        Me.L_Classification.Size = New System.Drawing.Size(171, 20)
        Me.L_Classification.TabIndex = 1
        Me.L_Classification.Text = "Classification"
        Me.L_Classification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Mail
        '
        Me.L_Mail.AutoEllipsis = True
        Me.L_Mail.Location = New System.Drawing.Point(3, 248)
        Me.L_Mail.Name = "L_Mail"
        Me.L_Mail.Size = New System.Drawing.Size(171, 20)
        Me.L_Mail.TabIndex = 23
        Me.L_Mail.Text = "Mail"
        Me.L_Mail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Phone2
        '
        Me.L_Phone2.AutoEllipsis = True
        Me.L_Phone2.Location = New System.Drawing.Point(3, 196)
        Me.L_Phone2.Name = "L_Phone2"
        Me.L_Phone2.Size = New System.Drawing.Size(171, 20)
        Me.L_Phone2.TabIndex = 19
        Me.L_Phone2.Text = "Phone2"
        Me.L_Phone2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_CodeCity
        '
        Me.L_CodeCity.AutoEllipsis = True
        Me.L_CodeCity.Location = New System.Drawing.Point(3, 109)
        Me.L_CodeCity.Name = "L_CodeCity"
        Me.L_CodeCity.Size = New System.Drawing.Size(171, 20)
        Me.L_CodeCity.TabIndex = 12
        Me.L_CodeCity.Text = "CodeCity"
        Me.L_CodeCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateOfBirth
        '
        Me.DTP_DateOfBirth.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateOfBirth.Location = New System.Drawing.Point(180, 297)
        Me.DTP_DateOfBirth.Name = "DTP_DateOfBirth"
        Me.DTP_DateOfBirth.ShowCheckBox = True
        Me.DTP_DateOfBirth.Size = New System.Drawing.Size(120, 20)
        Me.DTP_DateOfBirth.TabIndex = 27
        '
        'L_DateOfBirth
        '
        Me.L_DateOfBirth.AutoEllipsis = True
        Me.L_DateOfBirth.Location = New System.Drawing.Point(3, 299)
        Me.L_DateOfBirth.Name = "L_DateOfBirth"
        Me.L_DateOfBirth.Size = New System.Drawing.Size(171, 20)
        Me.L_DateOfBirth.TabIndex = 26
        Me.L_DateOfBirth.Text = "DateOfBirth"
        Me.L_DateOfBirth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Address
        '
        Me.L_Address.AutoEllipsis = True
        Me.L_Address.Location = New System.Drawing.Point(3, 57)
        Me.L_Address.Name = "L_Address"
        Me.L_Address.Size = New System.Drawing.Size(171, 20)
        Me.L_Address.TabIndex = 9
        Me.L_Address.Text = "Address"
        Me.L_Address.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.AutoEllipsis = True
        Me.L_Notes.Location = New System.Drawing.Point(3, 322)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(490, 20)
        Me.L_Notes.TabIndex = 28
        Me.L_Notes.Text = "Note"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(2, 344)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(490, 72)
        Me.TB_Notes.TabIndex = 29
        Me.TB_Notes.TabStop = False
        '
        'L_Phone1
        '
        Me.L_Phone1.AutoEllipsis = True
        Me.L_Phone1.Location = New System.Drawing.Point(3, 170)
        Me.L_Phone1.Name = "L_Phone1"
        Me.L_Phone1.Size = New System.Drawing.Size(171, 20)
        Me.L_Phone1.TabIndex = 17
        Me.L_Phone1.Text = "Phone1"
        Me.L_Phone1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_InMailingList
        '
        Me.CB_InMailingList.AutoEllipsis = True
        Me.CB_InMailingList.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_InMailingList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_InMailingList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_InMailingList.Location = New System.Drawing.Point(2, 273)
        Me.CB_InMailingList.Name = "CB_InMailingList"
        Me.CB_InMailingList.Size = New System.Drawing.Size(227, 22)
        Me.CB_InMailingList.TabIndex = 25
        Me.CB_InMailingList.Text = "CheckBox1"
        Me.CB_InMailingList.UseVisualStyleBackColor = True
        '
        'L_Name
        '
        Me.L_Name.AutoEllipsis = True
        Me.L_Name.Location = New System.Drawing.Point(3, 32)
        Me.L_Name.Name = "L_Name"
        Me.L_Name.Size = New System.Drawing.Size(171, 20)
        Me.L_Name.TabIndex = 6
        Me.L_Name.Text = "Kind"
        Me.L_Name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(400, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 10
        Me.Cancel.Text = "Btn_Cancel"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(300, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 9
        Me.OK.Text = "Btn_Ok"
        '
        'L_LastData
        '
        Me.L_LastData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LastData.AutoEllipsis = True
        Me.L_LastData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LastData.Location = New System.Drawing.Point(3, 4)
        Me.L_LastData.Name = "L_LastData"
        Me.L_LastData.Size = New System.Drawing.Size(490, 20)
        Me.L_LastData.TabIndex = 28
        '
        'L_Last
        '
        Me.L_Last.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(3, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(290, 16)
        Me.L_Last.TabIndex = 27
        Me.L_Last.Text = "LastInsert"
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AddressBookForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(524, 467)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "/P240_Modify/P240_Contrib.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddressBookForm"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_Phone1 As System.Windows.Forms.Label
    Friend WithEvents CB_InMailingList As System.Windows.Forms.CheckBox
    Friend WithEvents L_Name As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
    Friend WithEvents DTP_DateOfBirth As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DateOfBirth As System.Windows.Forms.Label
    Friend WithEvents L_Address As System.Windows.Forms.Label
    Friend WithEvents L_CodeCity As System.Windows.Forms.Label
    Friend WithEvents L_Phone2 As System.Windows.Forms.Label
    Friend WithEvents L_Mail As System.Windows.Forms.Label
    Friend WithEvents L_Classification As System.Windows.Forms.Label
    Friend WithEvents L_Country As System.Windows.Forms.Label
    Friend WithEvents Btn_ClassificationModify As System.Windows.Forms.Button
    Friend WithEvents Btn_ClassificationAdd As System.Windows.Forms.Button
    Friend WithEvents Btn_ClassificationDel As System.Windows.Forms.Button
    Friend WithEvents CB_Classification As System.Windows.Forms.ComboBox
    Friend WithEvents TB_Mail As System.Windows.Forms.TextBox
    Friend WithEvents CB_Country As System.Windows.Forms.ComboBox
    Friend WithEvents TB_City As System.Windows.Forms.TextBox
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents TB_Code As System.Windows.Forms.TextBox
    Friend WithEvents TB_Name As System.Windows.Forms.TextBox
    Friend WithEvents L_Phone3 As System.Windows.Forms.Label
    Friend WithEvents MTB_Phone3 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_Phone2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MTB_Phone1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TB_Address2 As System.Windows.Forms.TextBox
    Friend WithEvents TB_Address1 As System.Windows.Forms.TextBox
End Class
