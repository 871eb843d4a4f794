Imports System.ComponentModel
Imports GesFineClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_SG
    Inherits Form

    'Form effectue la liste des composants du formulaire
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Split_SG As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_SG_DisplayGlobalCurveOnly As System.Windows.Forms.CheckBox
    Friend WithEvents DTP_SG_GraphDateMax As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_SG_GraphDateMax As System.Windows.Forms.ComboBox
    Friend WithEvents DTP_SG_GraphDateMin As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_SG_GraphDateMin As System.Windows.Forms.ComboBox
    Friend WithEvents L_SG_GraphDateMax As System.Windows.Forms.Label
    Friend WithEvents L_SG_GraphDateMin As System.Windows.Forms.Label
    Friend WithEvents L_SG_GraphSearch As System.Windows.Forms.Label
    Friend WithEvents Tool_SG As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_SG_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSCB_SG_Live As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_SG_Live As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_SG_GroupingByGraph As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_SG_GroupingByGraph As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSCB_SG_Data As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_SG_Data As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CB_SG_DisplayGainOriginShareExist As System.Windows.Forms.CheckBox
    Friend WithEvents CB_SG_DisplayGainOriginShareAll As System.Windows.Forms.CheckBox
    Friend WithEvents TSS_SG2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_SG_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_SG_Filter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_SG_Graph As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_SG_Grid As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSS_SG1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_SGColumn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_SGColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SGColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSCB_SG_GroupingByGrid As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_SG_GroupingByGrid As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_SG_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_SG_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenu_SG As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_SG_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SG_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel_Graph As System.Windows.Forms.Panel
    Friend WithEvents Graph_SG As ZedGraph.ZedGraphControl
    Friend WithEvents Panel_Grid As System.Windows.Forms.Panel
End Class
