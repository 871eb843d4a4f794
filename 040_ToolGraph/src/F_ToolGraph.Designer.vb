<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ToolGraph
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
        Me.Tool_Graph = New System.Windows.Forms.ToolStrip()
        Me.Btn_Graph_RetV = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_RetH = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_Graph_LineV = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_LineH = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_LineO = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Arrow = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_ChannelRaff = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_ChannelTrend = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Box = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Ellipse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Text = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_Graph_Move = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Modify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Delete = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_Graph_Font = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Graph_Color = New System.Windows.Forms.ToolStripButton()
        Me.TSDDB_Graph_LineWidth = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_Graph_LineWidth1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineWidth2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineWidth3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineWidth4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineWidth5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSDDB_Graph_LineType = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_Graph_LineSolid = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineDash = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineDot = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineDashDot = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Graph_LineDashDotDot = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_Graph.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tool_Graph
        '
        Me.Tool_Graph.AutoSize = False
        Me.Tool_Graph.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Graph.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Graph_RetV, Me.Btn_Graph_RetH, Me.Btn_Graph_Separator1, Me.Btn_Graph_LineV, Me.Btn_Graph_LineH, Me.Btn_Graph_LineO, Me.Btn_Graph_Arrow, Me.Btn_Graph_ChannelRaff, Me.Btn_Graph_ChannelTrend, Me.Btn_Graph_Box, Me.Btn_Graph_Ellipse, Me.Btn_Graph_Text, Me.Btn_Graph_Separator2, Me.Btn_Graph_Move, Me.Btn_Graph_Modify, Me.Btn_Graph_Delete, Me.Btn_Graph_Separator3, Me.Btn_Graph_Font, Me.Btn_Graph_Color, Me.TSDDB_Graph_LineWidth, Me.TSDDB_Graph_LineType})
        Me.Tool_Graph.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Graph.Name = "Tool_Graph"
        Me.Tool_Graph.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Graph.Size = New System.Drawing.Size(684, 25)
        Me.Tool_Graph.Stretch = True
        Me.Tool_Graph.TabIndex = 1
        '
        'Btn_Graph_RetV
        '
        Me.Btn_Graph_RetV.CheckOnClick = True
        Me.Btn_Graph_RetV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_RetV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_RetV.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.Btn_Graph_RetV.Name = "Btn_Graph_RetV"
        Me.Btn_Graph_RetV.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_RetH
        '
        Me.Btn_Graph_RetH.CheckOnClick = True
        Me.Btn_Graph_RetH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_RetH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_RetH.Name = "Btn_Graph_RetH"
        Me.Btn_Graph_RetH.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Separator1
        '
        Me.Btn_Graph_Separator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_Graph_Separator1.Name = "Btn_Graph_Separator1"
        Me.Btn_Graph_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_Graph_LineV
        '
        Me.Btn_Graph_LineV.CheckOnClick = True
        Me.Btn_Graph_LineV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_LineV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_LineV.Name = "Btn_Graph_LineV"
        Me.Btn_Graph_LineV.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_LineH
        '
        Me.Btn_Graph_LineH.CheckOnClick = True
        Me.Btn_Graph_LineH.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_LineH.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_LineH.Name = "Btn_Graph_LineH"
        Me.Btn_Graph_LineH.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_LineO
        '
        Me.Btn_Graph_LineO.CheckOnClick = True
        Me.Btn_Graph_LineO.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_LineO.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_LineO.Name = "Btn_Graph_LineO"
        Me.Btn_Graph_LineO.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Arrow
        '
        Me.Btn_Graph_Arrow.CheckOnClick = True
        Me.Btn_Graph_Arrow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Arrow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Arrow.Name = "Btn_Graph_Arrow"
        Me.Btn_Graph_Arrow.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_ChannelRaff
        '
        Me.Btn_Graph_ChannelRaff.CheckOnClick = True
        Me.Btn_Graph_ChannelRaff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_ChannelRaff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_ChannelRaff.Name = "Btn_Graph_ChannelRaff"
        Me.Btn_Graph_ChannelRaff.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_ChannelTrend
        '
        Me.Btn_Graph_ChannelTrend.CheckOnClick = True
        Me.Btn_Graph_ChannelTrend.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_ChannelTrend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_ChannelTrend.Name = "Btn_Graph_ChannelTrend"
        Me.Btn_Graph_ChannelTrend.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Box
        '
        Me.Btn_Graph_Box.CheckOnClick = True
        Me.Btn_Graph_Box.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Box.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Box.Name = "Btn_Graph_Box"
        Me.Btn_Graph_Box.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Ellipse
        '
        Me.Btn_Graph_Ellipse.CheckOnClick = True
        Me.Btn_Graph_Ellipse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Ellipse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Ellipse.Name = "Btn_Graph_Ellipse"
        Me.Btn_Graph_Ellipse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Text
        '
        Me.Btn_Graph_Text.CheckOnClick = True
        Me.Btn_Graph_Text.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Text.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Text.Name = "Btn_Graph_Text"
        Me.Btn_Graph_Text.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Separator2
        '
        Me.Btn_Graph_Separator2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_Graph_Separator2.Name = "Btn_Graph_Separator2"
        Me.Btn_Graph_Separator2.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_Graph_Move
        '
        Me.Btn_Graph_Move.CheckOnClick = True
        Me.Btn_Graph_Move.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Move.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Move.Name = "Btn_Graph_Move"
        Me.Btn_Graph_Move.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Modify
        '
        Me.Btn_Graph_Modify.CheckOnClick = True
        Me.Btn_Graph_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Modify.Name = "Btn_Graph_Modify"
        Me.Btn_Graph_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Delete
        '
        Me.Btn_Graph_Delete.CheckOnClick = True
        Me.Btn_Graph_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Delete.Name = "Btn_Graph_Delete"
        Me.Btn_Graph_Delete.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Separator3
        '
        Me.Btn_Graph_Separator3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_Graph_Separator3.Name = "Btn_Graph_Separator3"
        Me.Btn_Graph_Separator3.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_Graph_Font
        '
        Me.Btn_Graph_Font.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Font.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Font.Name = "Btn_Graph_Font"
        Me.Btn_Graph_Font.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Graph_Color
        '
        Me.Btn_Graph_Color.AutoSize = False
        Me.Btn_Graph_Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Graph_Color.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Graph_Color.Name = "Btn_Graph_Color"
        Me.Btn_Graph_Color.Size = New System.Drawing.Size(20, 20)
        '
        'TSDDB_Graph_LineWidth
        '
        Me.TSDDB_Graph_LineWidth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Graph_LineWidth1, Me.TSMI_Graph_LineWidth2, Me.TSMI_Graph_LineWidth3, Me.TSMI_Graph_LineWidth4, Me.TSMI_Graph_LineWidth5})
        Me.TSDDB_Graph_LineWidth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDB_Graph_LineWidth.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.TSDDB_Graph_LineWidth.Name = "TSDDB_Graph_LineWidth"
        Me.TSDDB_Graph_LineWidth.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_Graph_LineWidth1
        '
        Me.TSMI_Graph_LineWidth1.Name = "TSMI_Graph_LineWidth1"
        Me.TSMI_Graph_LineWidth1.Size = New System.Drawing.Size(80, 22)
        Me.TSMI_Graph_LineWidth1.Text = "1"
        '
        'TSMI_Graph_LineWidth2
        '
        Me.TSMI_Graph_LineWidth2.Name = "TSMI_Graph_LineWidth2"
        Me.TSMI_Graph_LineWidth2.Size = New System.Drawing.Size(80, 22)
        Me.TSMI_Graph_LineWidth2.Text = "2"
        '
        'TSMI_Graph_LineWidth3
        '
        Me.TSMI_Graph_LineWidth3.Name = "TSMI_Graph_LineWidth3"
        Me.TSMI_Graph_LineWidth3.Size = New System.Drawing.Size(80, 22)
        Me.TSMI_Graph_LineWidth3.Text = "3"
        '
        'TSMI_Graph_LineWidth4
        '
        Me.TSMI_Graph_LineWidth4.Name = "TSMI_Graph_LineWidth4"
        Me.TSMI_Graph_LineWidth4.Size = New System.Drawing.Size(80, 22)
        Me.TSMI_Graph_LineWidth4.Text = "4"
        '
        'TSMI_Graph_LineWidth5
        '
        Me.TSMI_Graph_LineWidth5.Name = "TSMI_Graph_LineWidth5"
        Me.TSMI_Graph_LineWidth5.Size = New System.Drawing.Size(80, 22)
        Me.TSMI_Graph_LineWidth5.Text = "5"
        '
        'TSDDB_Graph_LineType
        '
        Me.TSDDB_Graph_LineType.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Graph_LineSolid, Me.TSMI_Graph_LineDash, Me.TSMI_Graph_LineDot, Me.TSMI_Graph_LineDashDot, Me.TSMI_Graph_LineDashDotDot})
        Me.TSDDB_Graph_LineType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSDDB_Graph_LineType.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.TSDDB_Graph_LineType.Name = "TSDDB_Graph_LineType"
        Me.TSDDB_Graph_LineType.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_Graph_LineSolid
        '
        Me.TSMI_Graph_LineSolid.Name = "TSMI_Graph_LineSolid"
        Me.TSMI_Graph_LineSolid.Size = New System.Drawing.Size(67, 22)
        '
        'TSMI_Graph_LineDash
        '
        Me.TSMI_Graph_LineDash.Name = "TSMI_Graph_LineDash"
        Me.TSMI_Graph_LineDash.Size = New System.Drawing.Size(67, 22)
        '
        'TSMI_Graph_LineDot
        '
        Me.TSMI_Graph_LineDot.Name = "TSMI_Graph_LineDot"
        Me.TSMI_Graph_LineDot.Size = New System.Drawing.Size(67, 22)
        '
        'TSMI_Graph_LineDashDot
        '
        Me.TSMI_Graph_LineDashDot.Name = "TSMI_Graph_LineDashDot"
        Me.TSMI_Graph_LineDashDot.Size = New System.Drawing.Size(67, 22)
        '
        'TSMI_Graph_LineDashDotDot
        '
        Me.TSMI_Graph_LineDashDotDot.Name = "TSMI_Graph_LineDashDotDot"
        Me.TSMI_Graph_LineDashDotDot.Size = New System.Drawing.Size(67, 22)
        '
        'F_ToolGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 25)
        Me.Controls.Add(Me.Tool_Graph)
        Me.Name = "F_ToolGraph"
        Me.Tool_Graph.ResumeLayout(False)
        Me.Tool_Graph.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Graph_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_Graph_LineV As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_LineH As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_LineO As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Arrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Box As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Ellipse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Text As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_Graph_Move As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Graph_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_Graph_Font As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_Graph_LineWidth1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineWidth2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineWidth3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineWidth4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineWidth5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineSolid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineDash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineDot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineDashDot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Graph_LineDashDotDot As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Btn_Graph_RetV As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_Graph_RetH As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_Graph_ChannelRaff As System.Windows.Forms.ToolStripButton
    Public WithEvents Btn_Graph_ChannelTrend As System.Windows.Forms.ToolStripButton
    Public WithEvents Tool_Graph As System.Windows.Forms.ToolStrip
    Public WithEvents Btn_Graph_Color As System.Windows.Forms.ToolStripButton
    Public WithEvents TSDDB_Graph_LineWidth As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents TSDDB_Graph_LineType As System.Windows.Forms.ToolStripDropDownButton

End Class
