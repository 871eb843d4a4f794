<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoanSelectForm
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
        Me.Split_SelectLoan = New System.Windows.Forms.SplitContainer
        Me.L_Ln = New System.Windows.Forms.Label
        Me.L_Check = New System.Windows.Forms.Label
        Me.Tool_Ln = New System.Windows.Forms.ToolStrip
        Me.Btn_Ln_Down = New System.Windows.Forms.ToolStripButton
        Me.Btn_Ln_Up = New System.Windows.Forms.ToolStripButton
        Me.Btn_Ln_Add = New System.Windows.Forms.ToolStripButton
        Me.Btn_Ln_Modify = New System.Windows.Forms.ToolStripButton
        Me.TV_Loan = New GesFineClass.BufferedTreeView
        Me.ContextMenu_Ln = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_Ln_Modify = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Ln_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_Ln_First = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Ln_Up = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Ln_Down = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Ln_Last = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Ln_Separator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_Ln_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Ln_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        CType(Me.Split_SelectLoan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_SelectLoan.Panel1.SuspendLayout()
        Me.Split_SelectLoan.Panel2.SuspendLayout()
        Me.Split_SelectLoan.SuspendLayout()
        Me.Tool_Ln.SuspendLayout()
        Me.ContextMenu_Ln.SuspendLayout()
        Me.SuspendLayout()
        '
        'Split_SelectLoan
        '
        Me.Split_SelectLoan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_SelectLoan.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_SelectLoan.IsSplitterFixed = True
        Me.Split_SelectLoan.Location = New System.Drawing.Point(0, 0)
        Me.Split_SelectLoan.Name = "Split_SelectLoan"
        Me.Split_SelectLoan.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_SelectLoan.Panel1
        '
        Me.Split_SelectLoan.Panel1.Controls.Add(Me.L_Ln)
        Me.Split_SelectLoan.Panel1.Controls.Add(Me.L_Check)
        Me.Split_SelectLoan.Panel1.Controls.Add(Me.Tool_Ln)
        '
        'Split_SelectLoan.Panel2
        '
        Me.Split_SelectLoan.Panel2.Controls.Add(Me.TV_Loan)
        Me.Split_SelectLoan.Size = New System.Drawing.Size(214, 262)
        Me.Split_SelectLoan.SplitterDistance = 51
        Me.Split_SelectLoan.SplitterWidth = 1
        Me.Split_SelectLoan.TabIndex = 7
        '
        'L_Ln
        '
        Me.L_Ln.AutoSize = True
        Me.L_Ln.BackColor = System.Drawing.Color.Transparent
        Me.L_Ln.Location = New System.Drawing.Point(3, 6)
        Me.L_Ln.Name = "L_Ln"
        Me.L_Ln.Size = New System.Drawing.Size(31, 13)
        Me.L_Ln.TabIndex = 2
        Me.L_Ln.Text = "Prêt"
        '
        'L_Check
        '
        Me.L_Check.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Check.AutoEllipsis = True
        Me.L_Check.BackColor = System.Drawing.Color.Transparent
        Me.L_Check.Location = New System.Drawing.Point(174, 6)
        Me.L_Check.Name = "L_Check"
        Me.L_Check.Size = New System.Drawing.Size(38, 13)
        Me.L_Check.TabIndex = 3
        Me.L_Check.Text = "Option"
        Me.L_Check.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Tool_Ln
        '
        Me.Tool_Ln.AutoSize = False
        Me.Tool_Ln.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Ln.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Ln.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Ln_Down, Me.Btn_Ln_Up, Me.Btn_Ln_Add, Me.Btn_Ln_Modify})
        Me.Tool_Ln.Location = New System.Drawing.Point(0, 26)
        Me.Tool_Ln.Name = "Tool_Ln"
        Me.Tool_Ln.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Ln.Size = New System.Drawing.Size(214, 25)
        Me.Tool_Ln.TabIndex = 2
        '
        'Btn_Ln_Down
        '
        Me.Btn_Ln_Down.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Ln_Down.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Ln_Down.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Ln_Down.Name = "Btn_Ln_Down"
        Me.Btn_Ln_Down.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Ln_Up
        '
        Me.Btn_Ln_Up.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Ln_Up.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Ln_Up.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Ln_Up.Name = "Btn_Ln_Up"
        Me.Btn_Ln_Up.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Ln_Add
        '
        Me.Btn_Ln_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Ln_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Ln_Add.Name = "Btn_Ln_Add"
        Me.Btn_Ln_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Ln_Modify
        '
        Me.Btn_Ln_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Ln_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Ln_Modify.Name = "Btn_Ln_Modify"
        Me.Btn_Ln_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'TV_Loan
        '
        Me.TV_Loan.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Loan.CheckBoxes = True
        Me.TV_Loan.ContextMenuStrip = Me.ContextMenu_Ln
        Me.TV_Loan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Loan.Location = New System.Drawing.Point(0, 0)
        Me.TV_Loan.Name = "TV_Loan"
        Me.TV_Loan.ShowLines = False
        Me.TV_Loan.Size = New System.Drawing.Size(214, 210)
        Me.TV_Loan.TabIndex = 0
        '
        'ContextMenu_Ln
        '
        Me.ContextMenu_Ln.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Ln_Modify, Me.TSMI_Ln_Separator1, Me.TSMI_Ln_First, Me.TSMI_Ln_Up, Me.TSMI_Ln_Down, Me.TSMI_Ln_Last, Me.TSMI_Ln_Separator2, Me.TSMI_Ln_Add, Me.TSMI_Ln_Delete})
        Me.ContextMenu_Ln.Name = "Menu_Ln"
        Me.ContextMenu_Ln.Size = New System.Drawing.Size(216, 170)
        '
        'TSMI_Ln_Modify
        '
        Me.TSMI_Ln_Modify.Name = "TSMI_Ln_Modify"
        Me.TSMI_Ln_Modify.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_Modify.Text = "Modifier"
        '
        'TSMI_Ln_Separator1
        '
        Me.TSMI_Ln_Separator1.Name = "TSMI_Ln_Separator1"
        Me.TSMI_Ln_Separator1.Size = New System.Drawing.Size(212, 6)
        '
        'TSMI_Ln_First
        '
        Me.TSMI_Ln_First.Name = "TSMI_Ln_First"
        Me.TSMI_Ln_First.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_First.Text = "Monter tout en haut"
        '
        'TSMI_Ln_Up
        '
        Me.TSMI_Ln_Up.Name = "TSMI_Ln_Up"
        Me.TSMI_Ln_Up.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_Up.Text = "Monter d'un cran"
        '
        'TSMI_Ln_Down
        '
        Me.TSMI_Ln_Down.Name = "TSMI_Ln_Down"
        Me.TSMI_Ln_Down.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_Down.Text = "Descendre d'un cran"
        '
        'TSMI_Ln_Last
        '
        Me.TSMI_Ln_Last.Name = "TSMI_Ln_Last"
        Me.TSMI_Ln_Last.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_Last.Text = "Descendre tout en bas"
        '
        'TSMI_Ln_Separator2
        '
        Me.TSMI_Ln_Separator2.Name = "TSMI_Ln_Separator2"
        Me.TSMI_Ln_Separator2.Size = New System.Drawing.Size(212, 6)
        '
        'TSMI_Ln_Add
        '
        Me.TSMI_Ln_Add.Name = "TSMI_Ln_Add"
        Me.TSMI_Ln_Add.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_Add.Text = "Ajouter"
        '
        'TSMI_Ln_Delete
        '
        Me.TSMI_Ln_Delete.Name = "TSMI_Ln_Delete"
        Me.TSMI_Ln_Delete.Size = New System.Drawing.Size(215, 22)
        Me.TSMI_Ln_Delete.Text = "Supprimer"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'LoanSelectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.Split_SelectLoan)
        Me.HelpProvider.SetHelpKeyword(Me, "ih_selectloan.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_LnM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Split_SelectLoan.Panel1.ResumeLayout(False)
        Me.Split_SelectLoan.Panel1.PerformLayout()
        Me.Split_SelectLoan.Panel2.ResumeLayout(False)
        CType(Me.Split_SelectLoan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_SelectLoan.ResumeLayout(False)
        Me.Tool_Ln.ResumeLayout(False)
        Me.Tool_Ln.PerformLayout()
        Me.ContextMenu_Ln.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Split_SelectLoan As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Ln As System.Windows.Forms.Label
    Friend WithEvents Tool_Ln As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Ln_Down As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Ln_Up As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Ln_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Ln_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV_Loan As GesFineClass.BufferedTreeView
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents L_Check As System.Windows.Forms.Label
    Friend WithEvents ContextMenu_Ln As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Ln_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Ln_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Ln_First As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Ln_Up As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Ln_Down As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Ln_Last As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Ln_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Ln_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Ln_Delete As System.Windows.Forms.ToolStripMenuItem

End Class
