<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadForm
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
        Me.SplitMain = New System.Windows.Forms.SplitContainer()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.QuantityLabel = New System.Windows.Forms.Label()
        Me.PercentLabel = New System.Windows.Forms.Label()
        Me.DownloadBar = New System.Windows.Forms.ProgressBar()
        Me.ProgressLabel = New System.Windows.Forms.Label()
        Me.SpeedLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitMain.Panel1.SuspendLayout()
        Me.SplitMain.Panel2.SuspendLayout()
        Me.SplitMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitMain
        '
        Me.SplitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitMain.IsSplitterFixed = True
        Me.SplitMain.Location = New System.Drawing.Point(10, 10)
        Me.SplitMain.Name = "SplitContainer1"
        Me.SplitMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitMain.Panel1
        '
        Me.SplitMain.Panel1.Controls.Add(Me.NotesLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.TitleLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.QuantityLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.PercentLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.DownloadBar)
        Me.SplitMain.Panel1.Controls.Add(Me.ProgressLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.SpeedLabel)
        '
        'SplitMain.Panel2
        '
        Me.SplitMain.Panel2.Controls.Add(Me.CancelButton)
        Me.SplitMain.Size = New System.Drawing.Size(414, 164)
        Me.SplitMain.SplitterDistance = 131
        Me.SplitMain.TabIndex = 2
        Me.SplitMain.TabStop = False
        '
        'NotesLabel
        '
        Me.NotesLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotesLabel.AutoEllipsis = True
        Me.NotesLabel.Location = New System.Drawing.Point(3, 99)
        Me.NotesLabel.Name = "L_Notes"
        Me.NotesLabel.Size = New System.Drawing.Size(407, 32)
        Me.NotesLabel.TabIndex = 7
        Me.NotesLabel.Text = "Notes"
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.AutoEllipsis = True
        Me.TitleLabel.Location = New System.Drawing.Point(3, 1)
        Me.TitleLabel.Name = "L_Title"
        Me.TitleLabel.Size = New System.Drawing.Size(407, 20)
        Me.TitleLabel.TabIndex = 1
        Me.TitleLabel.Text = "Text"
        '
        'QuantityLabel
        '
        Me.QuantityLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.QuantityLabel.Location = New System.Drawing.Point(183, 74)
        Me.QuantityLabel.Name = "L_Quantity"
        Me.QuantityLabel.Size = New System.Drawing.Size(227, 20)
        Me.QuantityLabel.TabIndex = 6
        Me.QuantityLabel.Text = "Quantity"
        Me.QuantityLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PercentLabel
        '
        Me.PercentLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PercentLabel.Location = New System.Drawing.Point(228, 25)
        Me.PercentLabel.Name = "L_Percent"
        Me.PercentLabel.Size = New System.Drawing.Size(182, 20)
        Me.PercentLabel.TabIndex = 3
        Me.PercentLabel.Text = "Percent"
        Me.PercentLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DownloadBar
        '
        Me.DownloadBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DownloadBar.Location = New System.Drawing.Point(4, 45)
        Me.DownloadBar.Name = "PB_Download"
        Me.DownloadBar.Size = New System.Drawing.Size(406, 23)
        Me.DownloadBar.TabIndex = 4
        '
        'ProgressLabel
        '
        Me.ProgressLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressLabel.AutoEllipsis = True
        Me.ProgressLabel.Location = New System.Drawing.Point(3, 25)
        Me.ProgressLabel.Name = "L_Progress"
        Me.ProgressLabel.Size = New System.Drawing.Size(216, 20)
        Me.ProgressLabel.TabIndex = 2
        Me.ProgressLabel.Text = "Progress"
        '
        'SpeedLabel
        '
        Me.SpeedLabel.AutoEllipsis = True
        Me.SpeedLabel.Location = New System.Drawing.Point(3, 74)
        Me.SpeedLabel.Name = "L_Speed"
        Me.SpeedLabel.Size = New System.Drawing.Size(174, 20)
        Me.SpeedLabel.TabIndex = 5
        Me.SpeedLabel.Text = "Speed"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(318, 1)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 6
        Me.CancelButton.Text = "Cancel"
        '
        'DownloadForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 184)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "F_DL"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.SplitMain.Panel1.ResumeLayout(False)
        Me.SplitMain.Panel2.ResumeLayout(False)
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents QuantityLabel As System.Windows.Forms.Label
    Friend WithEvents PercentLabel As System.Windows.Forms.Label
    Friend WithEvents DownloadBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents SpeedLabel As System.Windows.Forms.Label
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
End Class
