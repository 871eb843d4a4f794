<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_AM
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
        Me.Panel_Account = New System.Windows.Forms.Panel()
        Me.Split_Account = New System.Windows.Forms.SplitContainer()
        Me.L_Account = New System.Windows.Forms.Label()
        Me.LV_Account = New GesFineClass.BufferedListView()
        Me.LVCol_Account = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Amount = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Currency = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Date = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Last = New System.Windows.Forms.ColumnHeader()
        Me.Panel_Account.SuspendLayout()
        CType(Me.Split_Account, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Account.Panel1.SuspendLayout()
        Me.Split_Account.Panel2.SuspendLayout()
        Me.Split_Account.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Account
        '
        Me.Panel_Account.Controls.Add(Me.Split_Account)
        Me.Panel_Account.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Account.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Account.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.Panel_Account.Name = "Panel_Account"
        Me.Panel_Account.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel_Account.Size = New System.Drawing.Size(284, 262)
        Me.Panel_Account.TabIndex = 2
        '
        'Split_Account
        '
        Me.Split_Account.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Account.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Account.IsSplitterFixed = True
        Me.Split_Account.Location = New System.Drawing.Point(4, 4)
        Me.Split_Account.Margin = New System.Windows.Forms.Padding(2)
        Me.Split_Account.Name = "Split_Account"
        Me.Split_Account.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Account.Panel1
        '
        Me.Split_Account.Panel1.Controls.Add(Me.L_Account)
        '
        'Split_Account.Panel2
        '
        Me.Split_Account.Panel2.Controls.Add(Me.LV_Account)
        Me.Split_Account.Size = New System.Drawing.Size(276, 254)
        Me.Split_Account.SplitterDistance = 25
        Me.Split_Account.SplitterWidth = 1
        Me.Split_Account.TabIndex = 2
        '
        'L_Account
        '
        Me.L_Account.AutoSize = True
        Me.L_Account.Location = New System.Drawing.Point(10, 5)
        Me.L_Account.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L_Account.Name = "L_Account"
        Me.L_Account.Size = New System.Drawing.Size(47, 13)
        Me.L_Account.TabIndex = 1
        Me.L_Account.Text = "Account"
        '
        'LV_Account
        '
        Me.LV_Account.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.LV_Account.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LV_Account.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LVCol_Account, Me.LVCol_Amount, Me.LVCol_Currency, Me.LVCol_Date, Me.LVCol_Last})
        Me.LV_Account.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV_Account.FullRowSelect = True
        Me.LV_Account.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LV_Account.HotTracking = True
        Me.LV_Account.HoverSelection = True
        Me.LV_Account.Location = New System.Drawing.Point(0, 0)
        Me.LV_Account.Margin = New System.Windows.Forms.Padding(2)
        Me.LV_Account.MultiSelect = False
        Me.LV_Account.Name = "LV_Account"
        Me.LV_Account.Size = New System.Drawing.Size(276, 228)
        Me.LV_Account.TabIndex = 1
        Me.LV_Account.UseCompatibleStateImageBehavior = False
        Me.LV_Account.View = System.Windows.Forms.View.Details
        Me.LV_Account.VirtualMode = True
        '
        'LVCol_Account
        '
        Me.LVCol_Account.Text = ""
        Me.LVCol_Account.Width = 160
        '
        'LVCol_Amount
        '
        Me.LVCol_Amount.Text = ""
        Me.LVCol_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LVCol_Amount.Width = 80
        '
        'LVCol_Currency
        '
        Me.LVCol_Currency.Text = ""
        Me.LVCol_Currency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LVCol_Date
        '
        Me.LVCol_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LVCol_Date.Width = 70
        '
        'F_AM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Panel_Account)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "F_AM"
        Me.Panel_Account.ResumeLayout(False)
        Me.Split_Account.Panel1.ResumeLayout(False)
        Me.Split_Account.Panel1.PerformLayout()
        Me.Split_Account.Panel2.ResumeLayout(False)
        CType(Me.Split_Account, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Account.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Account As System.Windows.Forms.Panel
    Friend WithEvents Split_Account As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents LV_Account As GesFineClass.BufferedListView
    Friend WithEvents LVCol_Account As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Amount As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Currency As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Last As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Date As System.Windows.Forms.ColumnHeader
End Class
