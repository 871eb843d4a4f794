<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class F_SLive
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
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.Tool_S_Live = New System.Windows.Forms.ToolStrip
        Me.Btn_S_LiveCalc = New System.Windows.Forms.ToolStripButton
        Me.TSMI_S_LiveColumn = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_S_LiveColumnDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_LiveColumnReset = New System.Windows.Forms.ToolStripMenuItem
        Me.Btn_S_Live_Erase = New System.Windows.Forms.ToolStripButton
        Me.TSL_S_Live_Filter = New System.Windows.Forms.ToolStripLabel
        Me.TSMI_Print = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintName = New System.Windows.Forms.ToolStripTextBox
        Me.TSCB_S_LiveClass = New System.Windows.Forms.ToolStripComboBox
        Me.TSL_S_LiveClass = New System.Windows.Forms.ToolStripLabel
        Me.DGV_S_Live = New System.Windows.Forms.DataGridView
        Me.DGV_S_Live_sa = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_S_Live_InP = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_S_Live_i = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_S_Live_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_id_cn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_s = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_S_Live_f_e = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_f_g = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_v = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_f_p = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_f_b = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_f_h = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_f_l = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_f_v = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_cls = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_id_is = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_S_Live_id_s = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Tool_S_Live.SuspendLayout()
        CType(Me.DGV_S_Live, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'Tool_S_Live
        '
        Me.Tool_S_Live.AutoSize = False
        Me.Tool_S_Live.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_S_Live.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_S_LiveCalc, Me.TSMI_S_LiveColumn, Me.Btn_S_Live_Erase, Me.TSL_S_Live_Filter, Me.TSMI_Print, Me.TSCB_S_LiveClass, Me.TSL_S_LiveClass})
        Me.Tool_S_Live.Location = New System.Drawing.Point(0, 0)
        Me.Tool_S_Live.Name = "Tool_S_Live"
        Me.Tool_S_Live.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_S_Live.Size = New System.Drawing.Size(784, 25)
        Me.Tool_S_Live.TabIndex = 0
        '
        'Btn_S_LiveCalc
        '
        Me.Btn_S_LiveCalc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_LiveCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_LiveCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_LiveCalc.Name = "Btn_S_LiveCalc"
        Me.Btn_S_LiveCalc.Size = New System.Drawing.Size(23, 22)
        '
        'TSMI_S_LiveColumn
        '
        Me.TSMI_S_LiveColumn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_S_LiveColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_S_LiveColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_S_LiveColumnDisplay, Me.TSMI_S_LiveColumnReset})
        Me.TSMI_S_LiveColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_S_LiveColumn.Name = "TSMI_S_LiveColumn"
        Me.TSMI_S_LiveColumn.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_S_LiveColumnDisplay
        '
        Me.TSMI_S_LiveColumnDisplay.Name = "TSMI_S_LiveColumnDisplay"
        Me.TSMI_S_LiveColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_S_LiveColumnDisplay.Text = "Modifier la sélection des colonnes"
        '
        'TSMI_S_LiveColumnReset
        '
        Me.TSMI_S_LiveColumnReset.Name = "TSMI_S_LiveColumnReset"
        Me.TSMI_S_LiveColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_S_LiveColumnReset.Text = "Réinitialisation de la sélection des colonnes"
        '
        'Btn_S_Live_Erase
        '
        Me.Btn_S_Live_Erase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Live_Erase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Live_Erase.Name = "Btn_S_Live_Erase"
        Me.Btn_S_Live_Erase.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_S_Live_Erase.Size = New System.Drawing.Size(23, 22)
        '
        'TSL_S_Live_Filter
        '
        Me.TSL_S_Live_Filter.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.TSL_S_Live_Filter.Name = "TSL_S_Live_Filter"
        Me.TSL_S_Live_Filter.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSL_S_Live_Filter.Size = New System.Drawing.Size(33, 22)
        Me.TSL_S_Live_Filter.Text = "label1"
        '
        'TSMI_Print
        '
        Me.TSMI_Print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_PrintProfile, Me.TSMI_PageSetup, Me.TSMI_PrintPreview, Me.TSMI_PrintRun, Me.TSMI_PrintName})
        Me.TSMI_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_Print.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.TSMI_Print.Name = "TSMI_Print"
        Me.TSMI_Print.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_PrintProfile
        '
        Me.TSMI_PrintProfile.Name = "TSMI_PrintProfile"
        Me.TSMI_PrintProfile.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintProfile.Text = "Imprimer le profil"
        '
        'TSMI_PageSetup
        '
        Me.TSMI_PageSetup.Name = "TSMI_PageSetup"
        Me.TSMI_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PageSetup.Text = "Configurer la mise en page..."
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "TSMI_PrintPreview"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintPreview.Text = "Aperçu avant impression..."
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "TSMI_PrintRun"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "Imprimer..."
        '
        'TSMI_PrintName
        '
        Me.TSMI_PrintName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSMI_PrintName.Name = "TSMI_PrintName"
        Me.TSMI_PrintName.Size = New System.Drawing.Size(160, 16)
        '
        'TSCB_S_LiveClass
        '
        Me.TSCB_S_LiveClass.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_S_LiveClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_S_LiveClass.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_S_LiveClass.Name = "TSCB_S_LiveClass"
        Me.TSCB_S_LiveClass.Size = New System.Drawing.Size(120, 25)
        '
        'TSL_S_LiveClass
        '
        Me.TSL_S_LiveClass.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_S_LiveClass.BackColor = System.Drawing.Color.Transparent
        Me.TSL_S_LiveClass.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_S_LiveClass.Name = "TSL_S_LiveClass"
        Me.TSL_S_LiveClass.Size = New System.Drawing.Size(77, 22)
        Me.TSL_S_LiveClass.Text = "Classification :"
        '
        'DGV_S_Live
        '
        Me.DGV_S_Live.AllowUserToAddRows = False
        Me.DGV_S_Live.AllowUserToDeleteRows = False
        Me.DGV_S_Live.AllowUserToOrderColumns = True
        Me.DGV_S_Live.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle32.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_S_Live.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle32
        Me.DGV_S_Live.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_S_Live.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_S_Live_sa, Me.DGV_S_Live_InP, Me.DGV_S_Live_i, Me.DGV_S_Live_f_d, Me.DGV_S_Live_id_cn, Me.DGV_S_Live_d, Me.DGV_S_Live_s, Me.DGV_S_Live_f_e, Me.DGV_S_Live_f_g, Me.DGV_S_Live_v, Me.DGV_S_Live_f_p, Me.DGV_S_Live_f_b, Me.DGV_S_Live_f_h, Me.DGV_S_Live_f_l, Me.DGV_S_Live_f_v, Me.DGV_S_Live_cls, Me.DGV_S_Live_id_is, Me.DGV_S_Live_id_s})
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle33.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle33.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle33.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_S_Live.DefaultCellStyle = DataGridViewCellStyle33
        Me.DGV_S_Live.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_S_Live.Location = New System.Drawing.Point(0, 25)
        Me.DGV_S_Live.Name = "DGV_S_Live"
        Me.DGV_S_Live.RowHeadersWidth = 21
        Me.DGV_S_Live.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_S_Live.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_S_Live.Size = New System.Drawing.Size(784, 537)
        Me.DGV_S_Live.TabIndex = 4
        Me.DGV_S_Live.VirtualMode = True
        '
        'DGV_S_Live_sa
        '
        Me.DGV_S_Live_sa.HeaderText = "DGV_S_Live_sa"
        Me.DGV_S_Live_sa.Name = "DGV_S_Live_sa"
        Me.DGV_S_Live_sa.ReadOnly = True
        Me.DGV_S_Live_sa.Width = 23
        '
        'DGV_S_Live_InP
        '
        Me.DGV_S_Live_InP.HeaderText = "DGV_S_Live_InP"
        Me.DGV_S_Live_InP.Name = "DGV_S_Live_InP"
        Me.DGV_S_Live_InP.ReadOnly = True
        Me.DGV_S_Live_InP.Width = 23
        '
        'DGV_S_Live_i
        '
        Me.DGV_S_Live_i.HeaderText = "DGV_S_Live_i"
        Me.DGV_S_Live_i.Name = "DGV_S_Live_i"
        Me.DGV_S_Live_i.ReadOnly = True
        Me.DGV_S_Live_i.Width = 23
        '
        'DGV_S_Live_f_d
        '
        Me.DGV_S_Live_f_d.HeaderText = "DGV_S_Live_f_d"
        Me.DGV_S_Live_f_d.Name = "DGV_S_Live_f_d"
        Me.DGV_S_Live_f_d.ReadOnly = True
        Me.DGV_S_Live_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_S_Live_f_d.Width = 120
        '
        'DGV_S_Live_id_cn
        '
        Me.DGV_S_Live_id_cn.HeaderText = "DGV_S_Live_id_cn"
        Me.DGV_S_Live_id_cn.Name = "DGV_S_Live_id_cn"
        Me.DGV_S_Live_id_cn.ReadOnly = True
        Me.DGV_S_Live_id_cn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_id_cn.Width = 40
        '
        'DGV_S_Live_d
        '
        Me.DGV_S_Live_d.HeaderText = "DGV_S_Live_d"
        Me.DGV_S_Live_d.Name = "DGV_S_Live_d"
        Me.DGV_S_Live_d.ReadOnly = True
        Me.DGV_S_Live_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_d.Width = 110
        '
        'DGV_S_Live_s
        '
        Me.DGV_S_Live_s.HeaderText = "DGV_S_Live_s"
        Me.DGV_S_Live_s.Name = "DGV_S_Live_s"
        Me.DGV_S_Live_s.ReadOnly = True
        Me.DGV_S_Live_s.Width = 22
        '
        'DGV_S_Live_f_e
        '
        Me.DGV_S_Live_f_e.HeaderText = "DGV_S_Live_f_e"
        Me.DGV_S_Live_f_e.Name = "DGV_S_Live_f_e"
        Me.DGV_S_Live_f_e.ReadOnly = True
        Me.DGV_S_Live_f_e.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_f_e.Width = 70
        '
        'DGV_S_Live_f_g
        '
        Me.DGV_S_Live_f_g.HeaderText = "DGV_S_Live_f_g"
        Me.DGV_S_Live_f_g.Name = "DGV_S_Live_f_g"
        Me.DGV_S_Live_f_g.ReadOnly = True
        Me.DGV_S_Live_f_g.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_S_Live_f_g.Width = 60
        '
        'DGV_S_Live_v
        '
        Me.DGV_S_Live_v.HeaderText = "DGV_S_Live_v"
        Me.DGV_S_Live_v.Name = "DGV_S_Live_v"
        Me.DGV_S_Live_v.ReadOnly = True
        Me.DGV_S_Live_v.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_v.Width = 60
        '
        'DGV_S_Live_f_p
        '
        Me.DGV_S_Live_f_p.HeaderText = "DGV_S_Live_f_p"
        Me.DGV_S_Live_f_p.Name = "DGV_S_Live_f_p"
        Me.DGV_S_Live_f_p.ReadOnly = True
        Me.DGV_S_Live_f_p.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_f_p.Width = 70
        '
        'DGV_S_Live_f_b
        '
        Me.DGV_S_Live_f_b.HeaderText = "DGV_S_Live_f_b"
        Me.DGV_S_Live_f_b.Name = "DGV_S_Live_f_b"
        Me.DGV_S_Live_f_b.ReadOnly = True
        Me.DGV_S_Live_f_b.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_f_b.Width = 70
        '
        'DGV_S_Live_f_h
        '
        Me.DGV_S_Live_f_h.HeaderText = "DGV_S_Live_f_h"
        Me.DGV_S_Live_f_h.Name = "DGV_S_Live_f_h"
        Me.DGV_S_Live_f_h.ReadOnly = True
        Me.DGV_S_Live_f_h.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_f_h.Width = 70
        '
        'DGV_S_Live_f_l
        '
        Me.DGV_S_Live_f_l.HeaderText = "DGV_S_Live_f_l"
        Me.DGV_S_Live_f_l.Name = "DGV_S_Live_f_l"
        Me.DGV_S_Live_f_l.ReadOnly = True
        Me.DGV_S_Live_f_l.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_f_l.Width = 70
        '
        'DGV_S_Live_f_v
        '
        Me.DGV_S_Live_f_v.HeaderText = "DGV_S_Live_f_v"
        Me.DGV_S_Live_f_v.Name = "DGV_S_Live_f_v"
        Me.DGV_S_Live_f_v.ReadOnly = True
        Me.DGV_S_Live_f_v.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DGV_S_Live_f_v.Width = 80
        '
        'DGV_S_Live_cls
        '
        Me.DGV_S_Live_cls.HeaderText = "DGV_S_Live_cls"
        Me.DGV_S_Live_cls.Name = "DGV_S_Live_cls"
        Me.DGV_S_Live_cls.ReadOnly = True
        Me.DGV_S_Live_cls.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_cls.Width = 140
        '
        'DGV_S_Live_id_is
        '
        Me.DGV_S_Live_id_is.HeaderText = "DGV_S_Live_id_is"
        Me.DGV_S_Live_id_is.Name = "DGV_S_Live_id_is"
        Me.DGV_S_Live_id_is.ReadOnly = True
        Me.DGV_S_Live_id_is.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_id_is.Width = 90
        '
        'DGV_S_Live_id_s
        '
        Me.DGV_S_Live_id_s.HeaderText = "DGV_S_Live_id_s"
        Me.DGV_S_Live_id_s.Name = "DGV_S_Live_id_s"
        Me.DGV_S_Live_id_s.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_S_Live_id_s.Visible = False
        '
        'F_SLive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.DGV_S_Live)
        Me.Controls.Add(Me.Tool_S_Live)
        Me.HelpProvider.SetHelpKeyword(Me, "34")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_SLive"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Tool_S_Live.ResumeLayout(False)
        Me.Tool_S_Live.PerformLayout()
        CType(Me.DGV_S_Live, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Tool_S_Live As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_S_LiveCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_S_LiveColumn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_S_LiveColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_LiveColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGV_S_Live As System.Windows.Forms.DataGridView
    Friend WithEvents Btn_S_Live_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_S_Live_Filter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_S_LiveClass As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_S_LiveClass As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents DGV_S_Live_sa As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_Live_InP As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_Live_i As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_Live_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_id_cn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_s As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_Live_f_e As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_f_g As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_f_p As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_f_b As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_f_h As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_f_l As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_cls As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_id_is As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Live_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
