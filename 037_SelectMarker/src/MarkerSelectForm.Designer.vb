<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MarkerSelectForm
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
		Me.HelpProvider = New System.Windows.Forms.HelpProvider()
		Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
		Me.Btn_ColorReset = New System.Windows.Forms.Button()
		Me.L_InputColor = New System.Windows.Forms.Label()
		Me.Btn_Color = New System.Windows.Forms.Button()
		Me.L_Color = New System.Windows.Forms.Label()
		Me.TB_Marker = New System.Windows.Forms.TextBox()
		Me.OK = New System.Windows.Forms.Button()
		Me.Cancel = New System.Windows.Forms.Button()
		Me.ColorDialogMain = New System.Windows.Forms.ColorDialog()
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
		Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_ColorReset)
		Me.SplitContainer1.Panel1.Controls.Add(Me.L_InputColor)
		Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_Color)
		Me.SplitContainer1.Panel1.Controls.Add(Me.L_Color)
		Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Marker)
		'
		'SplitContainer1.Panel2
		'
		Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
		Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
		Me.SplitContainer1.Size = New System.Drawing.Size(324, 142)
		Me.SplitContainer1.SplitterDistance = 111
		Me.SplitContainer1.TabIndex = 2
		'
		'Btn_ColorReset
		'
		Me.Btn_ColorReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Btn_ColorReset.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.Btn_ColorReset.Location = New System.Drawing.Point(292, 62)
		Me.Btn_ColorReset.Name = "Btn_ColorReset"
		Me.Btn_ColorReset.Size = New System.Drawing.Size(24, 23)
		Me.Btn_ColorReset.TabIndex = 10
		Me.Btn_ColorReset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Btn_ColorReset.UseVisualStyleBackColor = True
		'
		'L_InputColor
		'
		Me.L_InputColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.L_InputColor.AutoEllipsis = True
		Me.L_InputColor.Location = New System.Drawing.Point(3, 3)
		Me.L_InputColor.Name = "L_InputColor"
		Me.L_InputColor.Size = New System.Drawing.Size(318, 20)
		Me.L_InputColor.TabIndex = 6
		Me.L_InputColor.Text = "_l_10018"
		Me.L_InputColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Btn_Color
		'
		Me.Btn_Color.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Btn_Color.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.Btn_Color.Location = New System.Drawing.Point(262, 62)
		Me.Btn_Color.Name = "Btn_Color"
		Me.Btn_Color.Size = New System.Drawing.Size(24, 23)
		Me.Btn_Color.TabIndex = 9
		Me.Btn_Color.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Btn_Color.UseVisualStyleBackColor = True
		'
		'L_Color
		'
		Me.L_Color.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.L_Color.AutoEllipsis = True
		Me.L_Color.Location = New System.Drawing.Point(3, 63)
		Me.L_Color.Name = "L_Color"
		Me.L_Color.Size = New System.Drawing.Size(253, 20)
		Me.L_Color.TabIndex = 8
		Me.L_Color.Text = "_l_10001"
		Me.L_Color.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TB_Marker
		'
		Me.TB_Marker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.TB_Marker.Location = New System.Drawing.Point(6, 25)
		Me.TB_Marker.MaxLength = 40
		Me.TB_Marker.Name = "TB_Marker"
		Me.TB_Marker.Size = New System.Drawing.Size(280, 20)
		Me.TB_Marker.TabIndex = 7
		'
		'OK
		'
		Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.OK.Location = New System.Drawing.Point(128, 0)
		Me.OK.Name = "OK"
		Me.OK.Size = New System.Drawing.Size(94, 25)
		Me.OK.TabIndex = 13
		Me.OK.Text = "  Ok"
		'
		'Cancel
		'
		Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Cancel.Location = New System.Drawing.Point(228, 0)
		Me.Cancel.Name = "Cancel"
		Me.Cancel.Size = New System.Drawing.Size(94, 25)
		Me.Cancel.TabIndex = 14
		Me.Cancel.Text = "  &Cancel"
		'
		'MarkerSelectForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(344, 162)
		Me.Controls.Add(Me.SplitContainer1)
		Me.HelpProvider.SetHelpKeyword(Me, "103")
		Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "F_Mrk"
		Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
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
	Friend WithEvents OK As System.Windows.Forms.Button
	Friend WithEvents Cancel As System.Windows.Forms.Button
	Friend WithEvents Btn_ColorReset As System.Windows.Forms.Button
	Friend WithEvents L_InputColor As System.Windows.Forms.Label
	Friend WithEvents Btn_Color As System.Windows.Forms.Button
	Friend WithEvents L_Color As System.Windows.Forms.Label
	Friend WithEvents TB_Marker As System.Windows.Forms.TextBox
	Public WithEvents ColorDialogMain As System.Windows.Forms.ColorDialog
End Class
