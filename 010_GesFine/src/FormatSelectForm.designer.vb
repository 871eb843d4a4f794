<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatSelectForm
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
        Me.L_DataToExport = New System.Windows.Forms.Label()
        Me.L_Security = New System.Windows.Forms.Label()
        Me.CB_Security = New System.Windows.Forms.ComboBox()
        Me.L_Account = New System.Windows.Forms.Label()
        Me.CB_Account = New System.Windows.Forms.ComboBox()
        Me.CB_SetCatAuto = New System.Windows.Forms.CheckBox()
        Me.LL_Format = New System.Windows.Forms.LinkLabel()
        Me.L_Format = New System.Windows.Forms.Label()
        Me.TB_FileImport = New System.Windows.Forms.TextBox()
        Me.L_FileImport = New System.Windows.Forms.Label()
        Me.Btn_FileImport = New System.Windows.Forms.Button()
        Me.Btn_Format = New System.Windows.Forms.Button()
        Me.CB_Format = New System.Windows.Forms.ComboBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DataToExport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_SetCatAuto)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LL_Format)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Format)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_FileImport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_FileImport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_FileImport)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_Format)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Format)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(422, 217)
        Me.SplitContainer1.SplitterDistance = 188
        Me.SplitContainer1.TabIndex = 2
        '
        'L_DataToExport
        '
        Me.L_DataToExport.AutoEllipsis = True
        Me.L_DataToExport.Location = New System.Drawing.Point(7, 108)
        Me.L_DataToExport.Name = "L_DataToExport"
        Me.L_DataToExport.Size = New System.Drawing.Size(175, 20)
        Me.L_DataToExport.TabIndex = 9
        Me.L_DataToExport.Text = "L_DataToExport"
        Me.L_DataToExport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Security
        '
        Me.L_Security.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Security.AutoEllipsis = True
        Me.L_Security.Location = New System.Drawing.Point(182, 131)
        Me.L_Security.Name = "L_Security"
        Me.L_Security.Size = New System.Drawing.Size(225, 20)
        Me.L_Security.TabIndex = 12
        Me.L_Security.Text = "L_Security"
        Me.L_Security.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Security
        '
        Me.CB_Security.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Security.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Security.FormattingEnabled = True
        Me.CB_Security.Location = New System.Drawing.Point(185, 155)
        Me.CB_Security.MaxDropDownItems = 30
        Me.CB_Security.Name = "CB_Security"
        Me.CB_Security.Size = New System.Drawing.Size(228, 21)
        Me.CB_Security.TabIndex = 13
        '
        'L_Account
        '
        Me.L_Account.AutoEllipsis = True
        Me.L_Account.Location = New System.Drawing.Point(7, 131)
        Me.L_Account.Name = "L_Account"
        Me.L_Account.Size = New System.Drawing.Size(175, 20)
        Me.L_Account.TabIndex = 10
        Me.L_Account.Text = "L_Account"
        Me.L_Account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Account
        '
        Me.CB_Account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Account.FormattingEnabled = True
        Me.CB_Account.Location = New System.Drawing.Point(10, 155)
        Me.CB_Account.MaxDropDownItems = 30
        Me.CB_Account.Name = "CB_Account"
        Me.CB_Account.Size = New System.Drawing.Size(170, 21)
        Me.CB_Account.TabIndex = 11
        '
        'CB_SetCatAuto
        '
        Me.CB_SetCatAuto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_SetCatAuto.AutoEllipsis = True
        Me.CB_SetCatAuto.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_SetCatAuto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_SetCatAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_SetCatAuto.Location = New System.Drawing.Point(5, 130)
        Me.CB_SetCatAuto.Name = "CB_SetCatAuto"
        Me.CB_SetCatAuto.Size = New System.Drawing.Size(408, 39)
        Me.CB_SetCatAuto.TabIndex = 8
        Me.CB_SetCatAuto.Text = "CB_SetCatAuto"
        Me.CB_SetCatAuto.UseVisualStyleBackColor = True
        '
        'LL_Format
        '
        Me.LL_Format.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LL_Format.AutoEllipsis = True
        Me.LL_Format.Location = New System.Drawing.Point(7, 110)
        Me.LL_Format.Name = "LL_Format"
        Me.LL_Format.Size = New System.Drawing.Size(411, 20)
        Me.LL_Format.TabIndex = 7
        Me.LL_Format.TabStop = True
        Me.LL_Format.Text = "LL_Format"
        '
        'L_Format
        '
        Me.L_Format.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Format.AutoEllipsis = True
        Me.L_Format.Location = New System.Drawing.Point(7, 2)
        Me.L_Format.Name = "L_Format"
        Me.L_Format.Size = New System.Drawing.Size(411, 20)
        Me.L_Format.TabIndex = 1
        Me.L_Format.Text = "L_Format"
        Me.L_Format.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_FileImport
        '
        Me.TB_FileImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_FileImport.Enabled = False
        Me.TB_FileImport.Location = New System.Drawing.Point(10, 78)
        Me.TB_FileImport.Name = "TB_FileImport"
        Me.TB_FileImport.Size = New System.Drawing.Size(378, 20)
        Me.TB_FileImport.TabIndex = 5
        '
        'L_FileImport
        '
        Me.L_FileImport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_FileImport.AutoEllipsis = True
        Me.L_FileImport.Location = New System.Drawing.Point(7, 56)
        Me.L_FileImport.Name = "L_FileImport"
        Me.L_FileImport.Size = New System.Drawing.Size(411, 20)
        Me.L_FileImport.TabIndex = 4
        Me.L_FileImport.Text = "L_FileImport"
        Me.L_FileImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_FileImport
        '
        Me.Btn_FileImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_FileImport.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Btn_FileImport.Location = New System.Drawing.Point(394, 76)
        Me.Btn_FileImport.Name = "Btn_FileImport"
        Me.Btn_FileImport.Size = New System.Drawing.Size(24, 23)
        Me.Btn_FileImport.TabIndex = 6
        Me.Btn_FileImport.Text = "0"
        Me.Btn_FileImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Btn_FileImport.UseVisualStyleBackColor = True
        '
        'Btn_Format
        '
        Me.Btn_Format.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Format.Location = New System.Drawing.Point(394, 22)
        Me.Btn_Format.Name = "Btn_Format"
        Me.Btn_Format.Size = New System.Drawing.Size(24, 23)
        Me.Btn_Format.TabIndex = 3
        Me.Btn_Format.TabStop = False
        Me.Btn_Format.UseVisualStyleBackColor = True
        '
        'CB_Format
        '
        Me.CB_Format.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Format.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Format.FormattingEnabled = True
        Me.CB_Format.Location = New System.Drawing.Point(10, 24)
        Me.CB_Format.MaxDropDownItems = 30
        Me.CB_Format.Name = "CB_Format"
        Me.CB_Format.Size = New System.Drawing.Size(342, 21)
        Me.CB_Format.TabIndex = 2
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(226, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(326, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'FormatSelectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 237)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "49-Filedimport.xhtml")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FormatSelectForm"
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
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_SetCatAuto As System.Windows.Forms.CheckBox
    Friend WithEvents LL_Format As System.Windows.Forms.LinkLabel
    Friend WithEvents L_Format As System.Windows.Forms.Label
    Friend WithEvents TB_FileImport As System.Windows.Forms.TextBox
    Friend WithEvents L_FileImport As System.Windows.Forms.Label
    Friend WithEvents Btn_FileImport As System.Windows.Forms.Button
    Friend WithEvents Btn_Format As System.Windows.Forms.Button
    Friend WithEvents CB_Format As System.Windows.Forms.ComboBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents L_Security As System.Windows.Forms.Label
    Friend WithEvents CB_Security As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_DataToExport As System.Windows.Forms.Label
End Class
