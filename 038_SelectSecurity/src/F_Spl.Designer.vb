<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Spl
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.L_Info = New System.Windows.Forms.Label()
        Me.CB_SplitType = New System.Windows.Forms.ComboBox()
        Me.L_SplitType = New System.Windows.Forms.Label()
        Me.NUD_Ratio = New System.Windows.Forms.NumericUpDown()
        Me.L_Ratio = New System.Windows.Forms.Label()
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.L_Date = New System.Windows.Forms.Label()
        Me.CB_RatioKind = New System.Windows.Forms.ComboBox()
        Me.L_RatioKind = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_Ratio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Info)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_SplitType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_SplitType)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Ratio)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Ratio)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_RatioKind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_RatioKind)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(344, 192)
        Me.SplitContainer1.SplitterDistance = 161
        Me.SplitContainer1.TabIndex = 2
        '
        'L_Info
        '
        Me.L_Info.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.L_Info.AutoEllipsis = True
        Me.L_Info.Location = New System.Drawing.Point(3, 126)
        Me.L_Info.Name = "L_Info"
        Me.L_Info.Size = New System.Drawing.Size(338, 33)
        Me.L_Info.TabIndex = 10
        '
        'CB_SplitType
        '
        Me.CB_SplitType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_SplitType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_SplitType.FormattingEnabled = True
        Me.CB_SplitType.Location = New System.Drawing.Point(171, 3)
        Me.CB_SplitType.Name = "CB_SplitType"
        Me.CB_SplitType.Size = New System.Drawing.Size(170, 21)
        Me.CB_SplitType.TabIndex = 2
        '
        'L_SplitType
        '
        Me.L_SplitType.Location = New System.Drawing.Point(3, 3)
        Me.L_SplitType.Name = "L_SplitType"
        Me.L_SplitType.Size = New System.Drawing.Size(162, 20)
        Me.L_SplitType.TabIndex = 1
        Me.L_SplitType.Text = "Label7"
        Me.L_SplitType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Ratio
        '
        Me.NUD_Ratio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Ratio.Location = New System.Drawing.Point(248, 94)
        Me.NUD_Ratio.Name = "NUD_Ratio"
        Me.NUD_Ratio.Size = New System.Drawing.Size(94, 20)
        Me.NUD_Ratio.TabIndex = 8
        Me.NUD_Ratio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Ratio
        '
        Me.L_Ratio.Location = New System.Drawing.Point(3, 93)
        Me.L_Ratio.Name = "L_Ratio"
        Me.L_Ratio.Size = New System.Drawing.Size(239, 20)
        Me.L_Ratio.TabIndex = 7
        Me.L_Ratio.Text = "Label6"
        Me.L_Ratio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(213, 33)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(128, 20)
        Me.DTP_Date.TabIndex = 4
        '
        'L_Date
        '
        Me.L_Date.Location = New System.Drawing.Point(3, 33)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(204, 20)
        Me.L_Date.TabIndex = 3
        Me.L_Date.Text = "Label4"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_RatioKind
        '
        Me.CB_RatioKind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_RatioKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_RatioKind.FormattingEnabled = True
        Me.CB_RatioKind.Location = New System.Drawing.Point(213, 63)
        Me.CB_RatioKind.Name = "CB_RatioKind"
        Me.CB_RatioKind.Size = New System.Drawing.Size(128, 21)
        Me.CB_RatioKind.TabIndex = 6
        '
        'L_RatioKind
        '
        Me.L_RatioKind.Location = New System.Drawing.Point(3, 63)
        Me.L_RatioKind.Name = "L_RatioKind"
        Me.L_RatioKind.Size = New System.Drawing.Size(204, 20)
        Me.L_RatioKind.TabIndex = 5
        Me.L_RatioKind.Text = "Label5"
        Me.L_RatioKind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(148, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 1
        Me.OK.Text = """Button1"""
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(248, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = """Button2"""
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'F_Spl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 212)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "hlp_Edit.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Spl"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_Ratio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents NUD_Ratio As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Ratio As System.Windows.Forms.Label
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents CB_RatioKind As System.Windows.Forms.ComboBox
    Friend WithEvents L_RatioKind As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents CB_SplitType As System.Windows.Forms.ComboBox
    Friend WithEvents L_SplitType As System.Windows.Forms.Label
    Friend WithEvents L_Info As System.Windows.Forms.Label
End Class
