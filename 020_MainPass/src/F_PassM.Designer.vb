<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_PassM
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Tool_Pass = New System.Windows.Forms.ToolStrip()
        Me.Btn_Pass_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Pass_Modify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Pass_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.L_Pass_Kind = New System.Windows.Forms.ToolStripLabel()
        Me.Cb_Pass_Kind = New System.Windows.Forms.ToolStripComboBox()
        Me.L_Pass_Search = New System.Windows.Forms.ToolStripLabel()
        Me.TxtBx_GlobalSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.Btn_Pass_Erase = New System.Windows.Forms.ToolStripButton()
        Me.Dgv_Main = New System.Windows.Forms.DataGridView()
        Me.TxtBx_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtBx_Kind = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtBx_Login = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtBx_eMail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtBx_Notes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtBx_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tool_Pass.SuspendLayout()
        CType(Me.Dgv_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'Tool_Pass
        '
        Me.Tool_Pass.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Pass.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Pass_Add, Me.Btn_Pass_Modify, Me.Btn_Pass_Separator1, Me.L_Pass_Kind, Me.Cb_Pass_Kind, Me.L_Pass_Search, Me.TxtBx_GlobalSearch, Me.Btn_Pass_Erase})
        Me.Tool_Pass.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Pass.Name = "Tool_Pass"
        Me.Tool_Pass.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Pass.Size = New System.Drawing.Size(684, 25)
        Me.Tool_Pass.TabIndex = 0
        '
        'Btn_Pass_Add
        '
        Me.Btn_Pass_Add.Name = "Btn_Pass_Add"
        Me.Btn_Pass_Add.Size = New System.Drawing.Size(33, 22)
        Me.Btn_Pass_Add.Text = "Add"
        '
        'Btn_Pass_Modify
        '
        Me.Btn_Pass_Modify.Name = "Btn_Pass_Modify"
        Me.Btn_Pass_Modify.Size = New System.Drawing.Size(49, 22)
        Me.Btn_Pass_Modify.Text = "Modify"
        '
        'Btn_Pass_Separator1
        '
        Me.Btn_Pass_Separator1.Name = "Btn_Pass_Separator1"
        Me.Btn_Pass_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'L_Pass_Kind
        '
        Me.L_Pass_Kind.Name = "L_Pass_Kind"
        Me.L_Pass_Kind.Size = New System.Drawing.Size(31, 22)
        Me.L_Pass_Kind.Text = "Kind"
        '
        'Cb_Pass_Kind
        '
        Me.Cb_Pass_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cb_Pass_Kind.Name = "Cb_Pass_Kind"
        Me.Cb_Pass_Kind.Size = New System.Drawing.Size(150, 25)
        '
        'L_Pass_Search
        '
        Me.L_Pass_Search.Name = "L_Pass_Search"
        Me.L_Pass_Search.Size = New System.Drawing.Size(42, 22)
        Me.L_Pass_Search.Text = "Search"
        '
        'TxtBx_GlobalSearch
        '
        Me.TxtBx_GlobalSearch.TextBox.MinimumSize = New System.Drawing.Size(150, 0)
        Me.TxtBx_GlobalSearch.Name = "TxtBx_GlobalSearch"
        Me.TxtBx_GlobalSearch.Size = New System.Drawing.Size(150, 25)
        '
        'Btn_Pass_Erase
        '
        Me.Btn_Pass_Erase.Name = "Btn_Pass_Erase"
        Me.Btn_Pass_Erase.Size = New System.Drawing.Size(38, 22)
        Me.Btn_Pass_Erase.Text = "Erase"
        '
        'Dgv_Main
        '
        Me.Dgv_Main.AllowUserToAddRows = False
        Me.Dgv_Main.AllowUserToDeleteRows = False
        Me.Dgv_Main.AllowUserToResizeRows = False
        Me.Dgv_Main.AutoGenerateColumns = False
        Me.Dgv_Main.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Dgv_Main.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TxtBx_Name, Me.TxtBx_Kind, Me.TxtBx_Login, Me.TxtBx_eMail, Me.TxtBx_Notes, Me.TxtBx_ID})
        Me.Dgv_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Dgv_Main.Location = New System.Drawing.Point(0, 25)
        Me.Dgv_Main.MultiSelect = False
        Me.Dgv_Main.Name = "Dgv_Main"
        Me.Dgv_Main.ReadOnly = True
        Me.Dgv_Main.RowHeadersVisible = False
        Me.Dgv_Main.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Dgv_Main.Size = New System.Drawing.Size(684, 337)
        Me.Dgv_Main.TabIndex = 1
        '
        'TxtBx_Name
        '
        Me.TxtBx_Name.DataPropertyName = "Pass_Name"
        Me.TxtBx_Name.Name = "TxtBx_Name"
        Me.TxtBx_Name.ReadOnly = True
        Me.TxtBx_Name.Width = 150
        '
        'TxtBx_Kind
        '
        Me.TxtBx_Kind.DataPropertyName = "Pass_Kind"
        Me.TxtBx_Kind.Name = "TxtBx_Kind"
        Me.TxtBx_Kind.ReadOnly = True
        Me.TxtBx_Kind.Width = 110
        '
        'TxtBx_Login
        '
        Me.TxtBx_Login.DataPropertyName = "Pass_UserLogin"
        Me.TxtBx_Login.Name = "TxtBx_Login"
        Me.TxtBx_Login.ReadOnly = True
        Me.TxtBx_Login.Width = 130
        '
        'TxtBx_eMail
        '
        Me.TxtBx_eMail.DataPropertyName = "Pass_eMail"
        Me.TxtBx_eMail.Name = "TxtBx_eMail"
        Me.TxtBx_eMail.ReadOnly = True
        Me.TxtBx_eMail.Width = 140
        '
        'TxtBx_Notes
        '
        Me.TxtBx_Notes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.TxtBx_Notes.DataPropertyName = "Pass_Notes"
        Me.TxtBx_Notes.Name = "TxtBx_Notes"
        Me.TxtBx_Notes.ReadOnly = True
        '
        'TxtBx_ID
        '
        Me.TxtBx_ID.DataPropertyName = "Pass_Id"
        Me.TxtBx_ID.Name = "TxtBx_ID"
        Me.TxtBx_ID.ReadOnly = True
        Me.TxtBx_ID.Visible = False
        '
        'F_PassM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 362)
        Me.Controls.Add(Me.Dgv_Main)
        Me.Controls.Add(Me.Tool_Pass)
        Me.HelpProvider.SetHelpKeyword(Me, "F_PassM")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_PassM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Tool_Pass.ResumeLayout(False)
        Me.Tool_Pass.PerformLayout()
        CType(Me.Dgv_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Tool_Pass As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Pass_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Pass_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Pass_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents L_Pass_Kind As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Cb_Pass_Kind As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents L_Pass_Search As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TxtBx_GlobalSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents Btn_Pass_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents Dgv_Main As System.Windows.Forms.DataGridView
    Friend WithEvents TxtBx_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtBx_Kind As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtBx_Login As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtBx_eMail As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtBx_Notes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtBx_ID As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
