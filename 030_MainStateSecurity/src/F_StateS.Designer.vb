<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_StateS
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Tool_StateS = New System.Windows.Forms.ToolStrip()
        Me.TSL_DateReference = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_StateS_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_StateS_Previous = New System.Windows.Forms.ToolStripButton()
        Me.Btn_StateS_Next = New System.Windows.Forms.ToolStripButton()
        Me.TSL_StateS_Page = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_Title = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_StateS_Calc = New System.Windows.Forms.ToolStripButton()
        Me.TSCB_StateS_Live = New System.Windows.Forms.ToolStripComboBox()
        Me.TSL_StateS_Live = New System.Windows.Forms.ToolStripLabel()
        Me.TSCB_StateS_Sort = New System.Windows.Forms.ToolStripComboBox()
        Me.TSL_StateS_Sort = New System.Windows.Forms.ToolStripLabel()
        Me.Graph_StateS = New ZedGraph.ZedGraphControl()
        Me.Tool_StateS.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'Tool_StateS
        '
        Me.Tool_StateS.AutoSize = False
        Me.Tool_StateS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_StateS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_DateReference, Me.Btn_StateS_Separator1, Me.Btn_StateS_Previous, Me.Btn_StateS_Next, Me.TSL_StateS_Page, Me.TSL_Title, Me.Btn_StateS_Calc, Me.TSCB_StateS_Live, Me.TSL_StateS_Live, Me.TSCB_StateS_Sort, Me.TSL_StateS_Sort})
        Me.Tool_StateS.Location = New System.Drawing.Point(0, 0)
        Me.Tool_StateS.Name = "Tool_StateS"
        Me.Tool_StateS.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_StateS.Size = New System.Drawing.Size(784, 25)
        Me.Tool_StateS.TabIndex = 1
        '
        'TSL_DateReference
        '
        Me.TSL_DateReference.BackColor = System.Drawing.Color.Transparent
        Me.TSL_DateReference.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_DateReference.Name = "TSL_DateReference"
        Me.TSL_DateReference.Size = New System.Drawing.Size(85, 22)
        Me.TSL_DateReference.Text = ""
        '
        'Btn_StateS_Separator1
        '
        Me.Btn_StateS_Separator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_StateS_Separator1.Name = "Btn_StateS_Separator1"
        Me.Btn_StateS_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_StateS_Previous
        '
        Me.Btn_StateS_Previous.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateS_Previous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateS_Previous.Name = "Btn_StateS_Previous"
        Me.Btn_StateS_Previous.Size = New System.Drawing.Size(23, 22)
        Me.Btn_StateS_Previous.Visible = False
        '
        'Btn_StateS_Next
        '
        Me.Btn_StateS_Next.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateS_Next.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateS_Next.Name = "Btn_StateS_Next"
        Me.Btn_StateS_Next.Size = New System.Drawing.Size(23, 22)
        Me.Btn_StateS_Next.Visible = False
        '
        'TSL_StateS_Page
        '
        Me.TSL_StateS_Page.Name = "TSL_StateS_Page"
        Me.TSL_StateS_Page.Size = New System.Drawing.Size(39, 22)
        Me.TSL_StateS_Page.Text = ""
        Me.TSL_StateS_Page.Visible = False
        '
        'TSL_Title
        '
        Me.TSL_Title.Name = "TSL_Title"
        Me.TSL_Title.Size = New System.Drawing.Size(0, 22)
        '
        'Btn_StateS_Calc
        '
        Me.Btn_StateS_Calc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_StateS_Calc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateS_Calc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateS_Calc.Name = "Btn_StateS_Calc"
        Me.Btn_StateS_Calc.Size = New System.Drawing.Size(23, 22)
        '
        'TSCB_StateS_Live
        '
        Me.TSCB_StateS_Live.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_StateS_Live.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_StateS_Live.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_StateS_Live.Name = "TSCB_StateS_Live"
        Me.TSCB_StateS_Live.Size = New System.Drawing.Size(120, 25)
        '
        'TSL_StateS_Live
        '
        Me.TSL_StateS_Live.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_StateS_Live.BackColor = System.Drawing.Color.Transparent
        Me.TSL_StateS_Live.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_StateS_Live.Name = "TSL_StateS_Live"
        Me.TSL_StateS_Live.Size = New System.Drawing.Size(57, 22)
        Me.TSL_StateS_Live.Text = ""
        '
        'TSCB_StateS_Sort
        '
        Me.TSCB_StateS_Sort.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_StateS_Sort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_StateS_Sort.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_StateS_Sort.Name = "TSCB_StateS_Sort"
        Me.TSCB_StateS_Sort.Size = New System.Drawing.Size(100, 25)
        '
        'TSL_StateS_Sort
        '
        Me.TSL_StateS_Sort.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_StateS_Sort.BackColor = System.Drawing.Color.Transparent
        Me.TSL_StateS_Sort.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_StateS_Sort.Name = "TSL_StateS_Sort"
        Me.TSL_StateS_Sort.Size = New System.Drawing.Size(28, 22)
        Me.TSL_StateS_Sort.Text = "A_State_SecuritySort"
        '
        'Graph_StateS
        '
        Me.Graph_StateS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph_StateS.IsEnableHPan = False
        Me.Graph_StateS.IsEnableHZoom = False
        Me.Graph_StateS.IsEnableVPan = False
        Me.Graph_StateS.IsEnableVZoom = False
        Me.Graph_StateS.IsEnableWheelZoom = False
        Me.Graph_StateS.Location = New System.Drawing.Point(0, 25)
        Me.Graph_StateS.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Graph_StateS.Name = "Graph_StateS"
        Me.Graph_StateS.ScrollGrace = 0.0R
        Me.Graph_StateS.ScrollMaxX = 0.0R
        Me.Graph_StateS.ScrollMaxY = 0.0R
        Me.Graph_StateS.ScrollMaxY2 = 0.0R
        Me.Graph_StateS.ScrollMinX = 0.0R
        Me.Graph_StateS.ScrollMinY = 0.0R
        Me.Graph_StateS.ScrollMinY2 = 0.0R
        Me.Graph_StateS.Size = New System.Drawing.Size(784, 537)
        Me.Graph_StateS.TabIndex = 2
        Me.Graph_StateS.TabStop = False
        '
        'F_StateS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.Graph_StateS)
        Me.Controls.Add(Me.Tool_StateS)
        Me.HelpProvider.SetHelpKeyword(Me, "")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_StateS"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Tool_StateS.ResumeLayout(False)
        Me.Tool_StateS.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Tool_StateS As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_StateS_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSCB_StateS_Live As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_StateS_Live As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_StateS_Previous As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_StateS_Next As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_StateS_Page As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Graph_StateS As ZedGraph.ZedGraphControl
    Friend WithEvents TSL_Title As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_DateReference As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_StateS_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSCB_StateS_Sort As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_StateS_Sort As System.Windows.Forms.ToolStripLabel
End Class
