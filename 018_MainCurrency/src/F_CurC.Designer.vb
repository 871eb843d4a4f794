Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class F_CurC
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'Remarque : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Btn_Swap = New System.Windows.Forms.Button()
        Me.L_Egal = New System.Windows.Forms.Label()
        Me.NUD_AmountSource = New System.Windows.Forms.NumericUpDown()
        Me.CB_CurTarget = New System.Windows.Forms.ComboBox()
        Me.L_AsOf = New System.Windows.Forms.Label()
        Me.TB_AmountTarget = New System.Windows.Forms.TextBox()
        Me.CB_CurSource = New System.Windows.Forms.ComboBox()
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_AmountSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_Swap)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Egal)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_AmountSource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_CurTarget)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AsOf)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_AmountTarget)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_CurSource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(379, 112)
        Me.SplitContainer1.SplitterDistance = 81
        Me.SplitContainer1.TabIndex = 4
        '
        'Btn_Swap
        '
        Me.Btn_Swap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Swap.Location = New System.Drawing.Point(352, 2)
        Me.Btn_Swap.Name = "Btn_Swap"
        Me.Btn_Swap.Size = New System.Drawing.Size(24, 23)
        Me.Btn_Swap.TabIndex = 3
        Me.Btn_Swap.TabStop = False
        Me.Btn_Swap.UseVisualStyleBackColor = True
        '
        'L_Egal
        '
        Me.L_Egal.Location = New System.Drawing.Point(183, 39)
        Me.L_Egal.Name = "L_Egal"
        Me.L_Egal.Size = New System.Drawing.Size(26, 21)
        Me.L_Egal.TabIndex = 5
        Me.L_Egal.Text = "="
        Me.L_Egal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NUD_AmountSource
        '
        Me.NUD_AmountSource.DecimalPlaces = 2
        Me.NUD_AmountSource.Location = New System.Drawing.Point(3, 41)
        Me.NUD_AmountSource.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_AmountSource.Name = "NUD_AmountSource"
        Me.NUD_AmountSource.Size = New System.Drawing.Size(100, 20)
        Me.NUD_AmountSource.TabIndex = 4
        Me.NUD_AmountSource.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_AmountSource.ThousandsSeparator = True
        '
        'CB_CurTarget
        '
        Me.CB_CurTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_CurTarget.FormattingEnabled = True
        Me.CB_CurTarget.Location = New System.Drawing.Point(304, 40)
        Me.CB_CurTarget.MaxDropDownItems = 30
        Me.CB_CurTarget.Name = "CB_CurTarget"
        Me.CB_CurTarget.Size = New System.Drawing.Size(71, 21)
        Me.CB_CurTarget.TabIndex = 7
        '
        'L_AsOf
        '
        Me.L_AsOf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_AsOf.Location = New System.Drawing.Point(3, 6)
        Me.L_AsOf.Name = "L_AsOf"
        Me.L_AsOf.Size = New System.Drawing.Size(97, 20)
        Me.L_AsOf.TabIndex = 1
        Me.L_AsOf.Text = "As of (today)"
        Me.L_AsOf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_AmountTarget
        '
        Me.TB_AmountTarget.Location = New System.Drawing.Point(211, 41)
        Me.TB_AmountTarget.MaxLength = 23
        Me.TB_AmountTarget.Name = "TB_AmountTarget"
        Me.TB_AmountTarget.ReadOnly = True
        Me.TB_AmountTarget.Size = New System.Drawing.Size(88, 20)
        Me.TB_AmountTarget.TabIndex = 6
        Me.TB_AmountTarget.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CB_CurSource
        '
        Me.CB_CurSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_CurSource.FormattingEnabled = True
        Me.CB_CurSource.Location = New System.Drawing.Point(109, 40)
        Me.CB_CurSource.MaxDropDownItems = 30
        Me.CB_CurSource.Name = "CB_CurSource"
        Me.CB_CurSource.Size = New System.Drawing.Size(71, 21)
        Me.CB_CurSource.TabIndex = 5
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(106, 3)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(118, 20)
        Me.DTP_Date.TabIndex = 2
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(284, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 12
        Me.Cancel.Text = "&Close"
        '
        'F_CurC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(399, 132)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "currency-converter.html")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_CurC"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_AmountSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_Swap As System.Windows.Forms.Button
    Friend WithEvents L_Egal As System.Windows.Forms.Label
    Friend WithEvents NUD_AmountSource As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_CurTarget As System.Windows.Forms.ComboBox
    Friend WithEvents L_AsOf As System.Windows.Forms.Label
    Friend WithEvents TB_AmountTarget As System.Windows.Forms.TextBox
    Friend WithEvents CB_CurSource As System.Windows.Forms.ComboBox
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
