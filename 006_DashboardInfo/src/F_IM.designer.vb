<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_IM
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel_Info = New System.Windows.Forms.Panel()
        Me.Split_Info = New System.Windows.Forms.SplitContainer()
        Me.L_DateToday = New System.Windows.Forms.Label()
        Me.L_DateImport = New System.Windows.Forms.Label()
        Me.L_Welcome = New System.Windows.Forms.Label()
        Me.PB_Info = New System.Windows.Forms.PictureBox()
        Me.Panel_Info.SuspendLayout()
        CType(Me.Split_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Info.Panel1.SuspendLayout()
        Me.Split_Info.Panel2.SuspendLayout()
        Me.Split_Info.SuspendLayout()
        CType(Me.PB_Info, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel_Info
        '
        Me.Panel_Info.Controls.Add(Me.Split_Info)
        Me.Panel_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Info.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Info.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.Panel_Info.Name = "Panel_Info"
        Me.Panel_Info.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel_Info.Size = New System.Drawing.Size(284, 262)
        Me.Panel_Info.TabIndex = 1
        '
        'Split_Info
        '
        Me.Split_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Info.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Info.IsSplitterFixed = True
        Me.Split_Info.Location = New System.Drawing.Point(3, 3)
        Me.Split_Info.Margin = New System.Windows.Forms.Padding(2)
        Me.Split_Info.Name = "Split_Info"
        Me.Split_Info.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Info.Panel1
        '
        Me.Split_Info.Panel1.Controls.Add(Me.L_DateToday)
        Me.Split_Info.Panel1.Controls.Add(Me.L_DateImport)
        Me.Split_Info.Panel1.Controls.Add(Me.L_Welcome)
        '
        'Split_Info.Panel2
        '
        Me.Split_Info.Panel2.BackColor = System.Drawing.SystemColors.Window
        Me.Split_Info.Panel2.Controls.Add(Me.PB_Info)
        Me.Split_Info.Size = New System.Drawing.Size(278, 256)
        Me.Split_Info.SplitterDistance = 90
        Me.Split_Info.SplitterWidth = 1
        Me.Split_Info.TabIndex = 0
        Me.Split_Info.TabStop = False
        '
        'L_DateToday
        '
        Me.L_DateToday.AutoEllipsis = True
        Me.L_DateToday.AutoSize = True
        Me.L_DateToday.BackColor = System.Drawing.Color.Transparent
        Me.L_DateToday.ForeColor = System.Drawing.Color.White
        Me.L_DateToday.Location = New System.Drawing.Point(5, 29)
        Me.L_DateToday.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L_DateToday.Name = "L_DateToday"
        Me.L_DateToday.Size = New System.Drawing.Size(63, 13)
        Me.L_DateToday.TabIndex = 2
        Me.L_DateToday.Text = "Aujourd'hui"
        Me.L_DateToday.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_DateImport
        '
        Me.L_DateImport.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DateImport.AutoEllipsis = True
        Me.L_DateImport.BackColor = System.Drawing.Color.Transparent
        Me.L_DateImport.ForeColor = System.Drawing.Color.White
        Me.L_DateImport.Location = New System.Drawing.Point(5, 53)
        Me.L_DateImport.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L_DateImport.Name = "L_DateImport"
        Me.L_DateImport.Size = New System.Drawing.Size(265, 37)
        Me.L_DateImport.TabIndex = 3
        Me.L_DateImport.Text = "L_DateImport"
        '
        'L_Welcome
        '
        Me.L_Welcome.AutoSize = True
        Me.L_Welcome.Location = New System.Drawing.Point(10, 5)
        Me.L_Welcome.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L_Welcome.Name = "L_Welcome"
        Me.L_Welcome.Size = New System.Drawing.Size(52, 13)
        Me.L_Welcome.TabIndex = 1
        Me.L_Welcome.Text = "Bienvenue"
        '
        'PB_Info
        '
        Me.PB_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB_Info.Location = New System.Drawing.Point(0, 0)
        Me.PB_Info.Margin = New System.Windows.Forms.Padding(2)
        Me.PB_Info.Name = "PB_Info"
        Me.PB_Info.Size = New System.Drawing.Size(278, 165)
        Me.PB_Info.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_Info.TabIndex = 0
        Me.PB_Info.TabStop = False
        '
        'F_IM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Panel_Info)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "F_IM"
        Me.Panel_Info.ResumeLayout(False)
        Me.Split_Info.Panel1.ResumeLayout(False)
        Me.Split_Info.Panel1.PerformLayout()
        Me.Split_Info.Panel2.ResumeLayout(False)
        CType(Me.Split_Info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Info.ResumeLayout(False)
        CType(Me.PB_Info, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_Info As System.Windows.Forms.Panel
    Friend WithEvents Split_Info As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Welcome As System.Windows.Forms.Label
    Friend WithEvents L_DateToday As System.Windows.Forms.Label
    Friend WithEvents L_DateImport As System.Windows.Forms.Label
    Friend WithEvents PB_Info As System.Windows.Forms.PictureBox
End Class
