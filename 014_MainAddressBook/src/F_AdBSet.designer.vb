<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AdBSet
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
        Me.components = New System.ComponentModel.Container()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DGV_Address = New System.Windows.Forms.DataGridView()
        Me.DGV_AD_set = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_AD_f_n = New System.Windows.Forms.DataGridViewImageColumn()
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
        Me.ContextMenu_Address = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_Address_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_Address = New System.Windows.Forms.ToolStrip()
        Me.Btn_Address_Modify = New System.Windows.Forms.ToolStripButton()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DGV_Address, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu_Address.SuspendLayout()
        Me.Tool_Address.SuspendLayout()
        Me.SuspendLayout()
        'SplitContainer1
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainer1.Panel1
        Me.SplitContainer1.Panel1.Controls.Add(Me.DGV_Address)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Tool_Address)
        'SplitContainer1.Panel2
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(664, 342)
        Me.SplitContainer1.SplitterDistance = 311
        Me.SplitContainer1.TabIndex = 6
        'DGV_Address
        Me.DGV_Address.AllowUserToAddRows = False
        Me.DGV_Address.AllowUserToDeleteRows = False
        Me.DGV_Address.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_Address.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Address.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_AD_set, Me.DGV_AD_f_n, Me.DGV_AD_f_name, Me.DGV_AD_classification, Me.DGV_AD_f_address, Me.DGV_AD_f_code, Me.DGV_AD_f_city, Me.DGV_AD_f_country, Me.DGV_AD_f_phone1, Me.DGV_AD_f_phone2, Me.DGV_AD_f_phone3, Me.DGV_AD_f_mail, Me.DGV_AD_f_mailinglist, Me.DGV_AD_f_dateofbirth, Me.DGV_AD_id})
        Me.DGV_Address.ContextMenuStrip = Me.ContextMenu_Address
        Me.DGV_Address.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Address.Location = New System.Drawing.Point(0, 25)
        Me.DGV_Address.Name = "DGV_Address"
        Me.DGV_Address.RowHeadersWidth = 21
        Me.DGV_Address.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Address.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Address.Size = New System.Drawing.Size(664, 286)
        Me.DGV_Address.TabIndex = 2
        Me.DGV_Address.VirtualMode = True
        'DGV_AD_set
        Me.DGV_AD_set.HeaderText = "DGV_AD_set"
        Me.DGV_AD_set.Name = "DGV_AD_set"
        Me.DGV_AD_set.Width = 58
        'DGV_AD_f_n
        Me.DGV_AD_f_n.HeaderText = "DGV_AD_f_n"
        Me.DGV_AD_f_n.Name = "DGV_AD_f_n"
        Me.DGV_AD_f_n.ReadOnly = True
        Me.DGV_AD_f_n.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_AD_f_n.Width = 19
        'DGV_AD_f_name
        Me.DGV_AD_f_name.HeaderText = "DGV_AD_f_name"
        Me.DGV_AD_f_name.Name = "DGV_AD_f_name"
        Me.DGV_AD_f_name.ReadOnly = True
        Me.DGV_AD_f_name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_name.Width = 140
        'DGV_AD_classification
        Me.DGV_AD_classification.HeaderText = "DGV_AD_classification"
        Me.DGV_AD_classification.Name = "DGV_AD_classification"
        Me.DGV_AD_classification.ReadOnly = True
        Me.DGV_AD_classification.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        'DGV_AD_f_address
        Me.DGV_AD_f_address.HeaderText = "DGV_AD_f_address"
        Me.DGV_AD_f_address.Name = "DGV_AD_f_address"
        Me.DGV_AD_f_address.ReadOnly = True
        Me.DGV_AD_f_address.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_address.Width = 120
        'DGV_AD_f_code
        Me.DGV_AD_f_code.HeaderText = "DGV_AD_f_code"
        Me.DGV_AD_f_code.Name = "DGV_AD_f_code"
        Me.DGV_AD_f_code.ReadOnly = True
        Me.DGV_AD_f_code.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_code.Width = 70
        'DGV_AD_f_city
        Me.DGV_AD_f_city.HeaderText = "DGV_AD_f_city"
        Me.DGV_AD_f_city.Name = "DGV_AD_f_city"
        Me.DGV_AD_f_city.ReadOnly = True
        Me.DGV_AD_f_city.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_city.Width = 120
        'DGV_AD_f_country
        Me.DGV_AD_f_country.HeaderText = "DGV_AD_f_country"
        Me.DGV_AD_f_country.Name = "DGV_AD_f_country"
        Me.DGV_AD_f_country.ReadOnly = True
        Me.DGV_AD_f_country.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_country.Width = 60
        'DGV_AD_f_phone1
        Me.DGV_AD_f_phone1.HeaderText = "DGV_AD_f_phone1"
        Me.DGV_AD_f_phone1.Name = "DGV_AD_f_phone1"
        Me.DGV_AD_f_phone1.ReadOnly = True
        Me.DGV_AD_f_phone1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_phone1.Width = 80
        'DGV_AD_f_phone2
        Me.DGV_AD_f_phone2.HeaderText = "DGV_AD_f_phone2"
        Me.DGV_AD_f_phone2.Name = "DGV_AD_f_phone2"
        Me.DGV_AD_f_phone2.ReadOnly = True
        Me.DGV_AD_f_phone2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_phone2.Width = 80
        'DGV_AD_f_phone3
        Me.DGV_AD_f_phone3.HeaderText = "DGV_AD_f_phone3"
        Me.DGV_AD_f_phone3.Name = "DGV_AD_f_phone3"
        Me.DGV_AD_f_phone3.ReadOnly = True
        Me.DGV_AD_f_phone3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_phone3.Width = 80
        'DGV_AD_f_mail
        Me.DGV_AD_f_mail.HeaderText = "DGV_AD_f_mail"
        Me.DGV_AD_f_mail.Name = "DGV_AD_f_mail"
        Me.DGV_AD_f_mail.ReadOnly = True
        Me.DGV_AD_f_mail.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_mail.Width = 120
        'DGV_AD_f_mailinglist
        Me.DGV_AD_f_mailinglist.HeaderText = "DGV_AD_f_mailinglist"
        Me.DGV_AD_f_mailinglist.Name = "DGV_AD_f_mailinglist"
        Me.DGV_AD_f_mailinglist.ReadOnly = True
        Me.DGV_AD_f_mailinglist.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_mailinglist.Width = 50
        'DGV_AD_f_dateofbirth
        Me.DGV_AD_f_dateofbirth.HeaderText = "DGV_AD_f_dateofbirth"
        Me.DGV_AD_f_dateofbirth.Name = "DGV_AD_f_dateofbirth"
        Me.DGV_AD_f_dateofbirth.ReadOnly = True
        Me.DGV_AD_f_dateofbirth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_AD_f_dateofbirth.Width = 70
        'DGV_AD_id
        Me.DGV_AD_id.HeaderText = "DGV_AD_id"
        Me.DGV_AD_id.Name = "DGV_AD_id"
        Me.DGV_AD_id.Visible = False
        'ContextMenu_Address
        Me.ContextMenu_Address.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Address_Modify})
        Me.ContextMenu_Address.Name = "ContextMenu_Address"
        Me.ContextMenu_Address.Size = New System.Drawing.Size(237, 26)
        'TSMI_Address_Modify
        Me.TSMI_Address_Modify.Name = "TSMI_Address_Modify"
        Me.TSMI_Address_Modify.Size = New System.Drawing.Size(236, 22)
        Me.TSMI_Address_Modify.Text = "&Modify Address ..."
        'Tool_Address
        Me.Tool_Address.AutoSize = False
        Me.Tool_Address.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Address.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Address_Modify})
        Me.Tool_Address.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Address.Name = "Tool_Address"
        Me.Tool_Address.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Address.Size = New System.Drawing.Size(664, 25)
        Me.Tool_Address.TabIndex = 6
        'Btn_Address_Modify
        Me.Btn_Address_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Address_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Address_Modify.Name = "Btn_Address_Modify"
        Me.Btn_Address_Modify.Size = New System.Drawing.Size(23, 22)
        'OK
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(469, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 1
        Me.OK.Text = "&OK"
        'Cancel
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(569, 1)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "&Cancel"
        'HelpProvider
        Me.HelpProvider.HelpNamespace = ""
        'F_AdBSet
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 362)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "SearchAddress.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_AdBSet"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DGV_Address, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu_Address.ResumeLayout(False)
        Me.Tool_Address.ResumeLayout(False)
        Me.Tool_Address.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents DGV_Address As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_AD_set As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_AD_f_n As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_AD_f_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_classification As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_address As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_code As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_city As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_country As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_phone1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_phone2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_phone3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_mail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_mailinglist As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_f_dateofbirth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_AD_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tool_Address As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Address_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenu_Address As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Address_Modify As System.Windows.Forms.ToolStripMenuItem
End Class
