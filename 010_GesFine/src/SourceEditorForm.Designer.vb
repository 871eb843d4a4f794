Partial Class SourceEditorForm
    Inherits System.Windows.Forms.Form

    ' InitializeComponent was missing from this form: it creates the controls declared below and lays
    ' them out (tree of sources on the left; source fields, parameter grid, element grid and
    ' identification fields on the right; save and close buttons at the bottom).
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New SplitContainer : Me.SplitContainer2 = New SplitContainer : Me.SplitContainer3 = New SplitContainer
        Me.Label1 = New Label : Me.ToolStrip1 = New ToolStrip : Me.ToolStripButton1 = New ToolStripButton : Me.ToolStripButton2 = New ToolStripButton
        Me.ToolStripSeparator5 = New ToolStripSeparator : Me.ToolStripButton11 = New ToolStripButton : Me.ToolStripButton12 = New ToolStripButton
        Me.BufferedTreeView1 = New GesFineClass.BufferedTreeView : Me.Button1 = New Button : Me.Button2 = New Button : Me.HelpProvider1 = New HelpProvider
        Me.ComboBox1 = New ComboBox : Me.ComboBox2 = New ComboBox : Me.ComboBox3 = New ComboBox : Me.ComboBox4 = New ComboBox
        Me.ComboBox5 = New ComboBox : Me.ComboBox6 = New ComboBox : Me.ComboBox7 = New ComboBox
        Me.TextBox1 = New TextBox : Me.TextBox2 = New TextBox : Me.TextBox3 = New TextBox : Me.TextBox4 = New TextBox
        Me.TextBox5 = New TextBox : Me.TextBox6 = New TextBox : Me.TextBox7 = New TextBox : Me.TextBox8 = New TextBox
        Me.Label2 = New Label : Me.Label3 = New Label : Me.Label4 = New Label : Me.Label5 = New Label : Me.Label6 = New Label
        Me.Label7 = New Label : Me.Label8 = New Label : Me.Label9 = New Label : Me.Label10 = New Label : Me.Label11 = New Label
        Me.Label12 = New Label : Me.Label13 = New Label : Me.Label14 = New Label : Me.Label15 = New Label : Me.Label16 = New Label
        Me.Label17 = New Label : Me.Label18 = New Label : Me.Label19 = New Label
        Me.CheckBox1 = New CheckBox : Me.NumericUpDown1 = New NumericUpDown : Me.NumericUpDown2 = New NumericUpDown : Me.Button3 = New Button
        Me.Panel1 = New Panel : Me.DataGridView1 = New DataGridView : Me.ToolStrip2 = New ToolStrip : Me.ToolStripLabel1 = New ToolStripLabel
        Me.ToolStripSeparator1 = New ToolStripSeparator : Me.ToolStripButton3 = New ToolStripButton : Me.ToolStripButton4 = New ToolStripButton
        Me.ToolStripSeparator2 = New ToolStripSeparator : Me.ToolStripButton5 = New ToolStripButton : Me.ToolStripButton6 = New ToolStripButton
        Me.Panel2 = New Panel : Me.DataGridView2 = New DataGridView : Me.ToolStrip3 = New ToolStrip : Me.ToolStripLabel2 = New ToolStripLabel
        Me.ToolStripSeparator3 = New ToolStripSeparator : Me.ToolStripButton7 = New ToolStripButton : Me.ToolStripButton8 = New ToolStripButton
        Me.ToolStripSeparator4 = New ToolStripSeparator : Me.ToolStripButton9 = New ToolStripButton : Me.ToolStripButton10 = New ToolStripButton
        Me.DataGridViewTextBoxColumn1 = New DataGridViewTextBoxColumn : Me.DataGridViewComboBoxColumn1 = New DataGridViewComboBoxColumn
        Me.DataGridViewTextBoxColumn2 = New DataGridViewTextBoxColumn : Me.DataGridViewTextBoxColumn3 = New DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New DataGridViewTextBoxColumn : Me.DataGridViewComboBoxColumn2 = New DataGridViewComboBoxColumn
        Me.DataGridViewComboBoxColumn3 = New DataGridViewComboBoxColumn : Me.DataGridViewTextBoxColumn5 = New DataGridViewTextBoxColumn
        Me.DataGridViewComboBoxColumn4 = New DataGridViewComboBoxColumn : Me.DataGridViewTextBoxColumn6 = New DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New DataGridViewTextBoxColumn
        Me.SplitContainer1.SuspendLayout() : Me.SplitContainer2.SuspendLayout() : Me.SplitContainer3.SuspendLayout() : Me.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1044, 662)
        Me.Name = "SourceEditorForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        '
        'SplitContainer1: work area above, buttons below
        '
        Me.SplitContainer1.Dock = DockStyle.Fill
        Me.SplitContainer1.Orientation = Orientation.Horizontal
        Me.SplitContainer1.FixedPanel = FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Size = New System.Drawing.Size(1044, 662)
        Me.SplitContainer1.SplitterDistance = 620
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button2)
        Me.Button1.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Button1.Location = New System.Drawing.Point(740, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(140, 28)
        Me.Button2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Button2.Location = New System.Drawing.Point(890, 6)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 28)
        '
        'SplitContainer2: sources tree on the left, details on the right
        '
        Me.SplitContainer2.Dock = DockStyle.Fill
        Me.SplitContainer2.FixedPanel = FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Size = New System.Drawing.Size(1044, 620)
        Me.SplitContainer2.SplitterDistance = 260
        Me.SplitContainer2.Panel1.Controls.Add(Me.BufferedTreeView1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.Label1.Dock = DockStyle.Top
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 24)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStrip1.GripStyle = ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator5, Me.ToolStripButton11, Me.ToolStripButton12})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.BufferedTreeView1.Dock = DockStyle.Fill
        Me.BufferedTreeView1.HideSelection = False
        Me.BufferedTreeView1.Name = "BufferedTreeView1"
        '
        'SplitContainer3: source fields above, grids and identification below
        '
        Me.SplitContainer3.Dock = DockStyle.Fill
        Me.SplitContainer3.Orientation = Orientation.Horizontal
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Size = New System.Drawing.Size(780, 620)
        Me.SplitContainer3.SplitterDistance = 290
        Me.SplitContainer3.Panel1.AutoScroll = True
        Me.SplitContainer3.Panel2.AutoScroll = True
        PlaceField(Me.SplitContainer3.Panel1, Me.Label7, Me.ComboBox4, 10, 300)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label19, Me.ComboBox7, 38, 300)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label17, Me.ComboBox6, 66, 600)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label4, Me.TextBox1, 94, 600)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label5, Me.TextBox2, 122, 600)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label2, Me.ComboBox1, 150, 300)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label3, Me.ComboBox2, 178, 300)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label6, Me.ComboBox3, 206, 300)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label14, Me.NumericUpDown2, 234, 80)
        Me.Button3.Location = New System.Drawing.Point(475, 205)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(30, 23)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Button3)
        Me.CheckBox1.Location = New System.Drawing.Point(10, 264)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(200, 20)
        Me.SplitContainer3.Panel1.Controls.Add(Me.CheckBox1)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label13, Me.TextBox6, 262, 60, 220)
        PlaceField(Me.SplitContainer3.Panel1, Me.Label12, Me.NumericUpDown1, 262, 60, 450)
        Me.ComboBox1.Name = "ComboBox1" : Me.ComboBox2.Name = "ComboBox2" : Me.ComboBox3.Name = "ComboBox3" : Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox5.Name = "ComboBox5" : Me.ComboBox6.Name = "ComboBox6" : Me.ComboBox7.Name = "ComboBox7"
        Me.TextBox1.Name = "TextBox1" : Me.TextBox2.Name = "TextBox2" : Me.TextBox3.Name = "TextBox3" : Me.TextBox4.Name = "TextBox4"
        Me.TextBox5.Name = "TextBox5" : Me.TextBox6.Name = "TextBox6" : Me.TextBox7.Name = "TextBox7" : Me.TextBox8.Name = "TextBox8"
        Me.NumericUpDown1.Name = "NumericUpDown1" : Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown1.Maximum = 1000
        Me.NumericUpDown2.Maximum = 100000
        For Each oCombo As ComboBox In New ComboBox() {Me.ComboBox1, Me.ComboBox2, Me.ComboBox3, Me.ComboBox4, Me.ComboBox5, Me.ComboBox6, Me.ComboBox7}
            oCombo.DropDownStyle = ComboBoxStyle.DropDownList
        Next
        '
        'Panel1: parameters of the source
        '
        Me.Panel1.Location = New System.Drawing.Point(10, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(330, 150)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Controls.Add(Me.ToolStrip2)
        Me.ToolStrip2.GripStyle = ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator2, Me.ToolStripButton5, Me.ToolStripButton6})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Columns.AddRange(New DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewComboBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.DataGridView1.Dock = DockStyle.Fill
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 50
        Me.DataGridViewComboBoxColumn1.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'Panel2: elements read from the source
        '
        Me.Panel2.Location = New System.Drawing.Point(350, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(420, 150)
        Me.Panel2.Controls.Add(Me.DataGridView2)
        Me.Panel2.Controls.Add(Me.ToolStrip3)
        Me.ToolStrip3.GripStyle = ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator3, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripSeparator4, Me.ToolStripButton9, Me.ToolStripButton10})
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.Columns.AddRange(New DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewComboBoxColumn2, Me.DataGridViewComboBoxColumn3, Me.DataGridViewTextBoxColumn5, Me.DataGridViewComboBoxColumn4, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7})
        Me.DataGridView2.Dock = DockStyle.Fill
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 50
        Me.DataGridViewComboBoxColumn2.Name = "DataGridViewComboBoxColumn2"
        Me.DataGridViewComboBoxColumn3.Name = "DataGridViewComboBoxColumn3"
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewComboBoxColumn4.Name = "DataGridViewComboBoxColumn4"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Visible = False
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel2)
        '
        'Identification of the source, under the grids
        '
        PlaceField(Me.SplitContainer3.Panel2, Me.Label8, Me.ComboBox5, 162, 300)
        PlaceField(Me.SplitContainer3.Panel2, Me.Label11, Me.TextBox5, 190, 300)
        PlaceField(Me.SplitContainer3.Panel2, Me.Label10, Me.TextBox4, 218, 300)
        PlaceField(Me.SplitContainer3.Panel2, Me.Label16, Me.TextBox7, 246, 600)
        PlaceField(Me.SplitContainer3.Panel2, Me.Label18, Me.TextBox8, 274, 600)
        PlaceField(Me.SplitContainer3.Panel2, Me.Label9, Me.TextBox3, 302, 600)
        Me.Label15.Location = New System.Drawing.Point(480, 192)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(290, 40)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.SplitContainer1)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False) : Me.SplitContainer2.ResumeLayout(False) : Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Places a caption and its input on one row of a panel.</summary>
    Private Sub PlaceField(ByVal oPanel As Control, ByVal oLabel As Label, ByVal oInput As Control, ByVal iTop As Integer, ByVal iWidth As Integer, Optional ByVal iLeft As Integer = 10)
        oLabel.Location = New System.Drawing.Point(iLeft, iTop + 3)
        oLabel.Size = New System.Drawing.Size(150, 18)
        oInput.Location = New System.Drawing.Point(iLeft + 155, iTop)
        oInput.Size = New System.Drawing.Size(iWidth, 21)
        oPanel.Controls.Add(oLabel)
        oPanel.Controls.Add(oInput)
    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents Label1 As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents BufferedTreeView1 As GesFineClass.BufferedTreeView
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton5 As ToolStripButton
    Friend WithEvents ToolStripButton6 As ToolStripButton
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents ToolStrip3 As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripButton7 As ToolStripButton
    Friend WithEvents ToolStripButton8 As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripButton9 As ToolStripButton
    Friend WithEvents ToolStripButton10 As ToolStripButton
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Label12 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripButton11 As ToolStripButton
    Friend WithEvents ToolStripButton12 As ToolStripButton
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents Label14 As Label
    Friend WithEvents NumericUpDown2 As NumericUpDown
    Friend WithEvents Label15 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn2 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn3 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn4 As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents Button3 As Button
    Friend WithEvents ComboBox7 As ComboBox
    Friend WithEvents Label19 As Label
End Class
