' Builds the designer-generated half of a Windows Forms window with a toolbar, a data grid, a
' ZedGraph chart, and date, combo and numeric controls laid out in split containers. Dispose frees
' the designer component container, then hands off to the base form. The constructor first hands
' this form's own ToolTip to the shared oToolTipControls, then builds the controls, then calls
' SecurityFollowed_DisplayCombo. The three delegate fields expose the instance methods
' Translate_F_SGraph, Presentation_F_SGraph and SecurityFollowed_DisplayCombo, so other code
' holding only a delegate can call them.
Imports GesFineClass.M_CtlBufferedChkRb
Imports GesFineBdd.BddMod
Imports GesFineClass.FctMsgBox
Imports ToolGraph
Imports ZedGraph
Imports PluginUIInterface
Imports GesFineClass.A_Plugin


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if releasing the components throws, so the
        ' form's own window and child controls are still released.
        Try
            ' Components are released only on an explicit Dispose (disposing = True), not on the
            ' finalizer path. The Nothing check covers a form whose container was never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' This container holds the non-control components that Dispose releases. It stays Nothing
    ''' unless assigned, which is why Dispose tests it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls Friend WithEvents lets any method with a matching Handles clause
    ''' attach to a control automatically. Assigning a new instance to one of these fields moves
    ''' those handlers to the new control.
    ''' </summary>
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu_SP As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_SP_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SP_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_SP_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SP_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SP_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_SP_DeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool_S_Followed As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_S_FollowedCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_S_FollowedColumn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_S_FollowedColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_FollowedColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSCB_S_FollowedLive As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_S_FollowedLive As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_S_FollowedDisplayBoard As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_FollowedNewGraph As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Followed_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_TS_Alert As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_FollowedDisplayCG As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSCB_S_FollowedGroup As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_S_FollowedGroup As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSDDB_Import As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_ImportCurrency As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ImportClosingPrice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ImportLivePrice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Split_SGraph1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Split_SGraph2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' The grid and the eight text columns below it are separate fields, so code can reach a single
    ''' column directly without looking it up by name.
    ''' </summary>
    Friend WithEvents DGV_S_Followed As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_S_Followed_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_f_e As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_g As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_f_b As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_f_h As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_f_l As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Followed_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This ZedGraph control is the chart surface of the form.
    ''' </summary>
    Friend WithEvents Graph_S_Followed As ZedGraph.ZedGraphControl
    Friend WithEvents Split_SParameters As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Both date pickers use GesFineClass.BufferedDateTimePicker instead of the standard
    ''' DateTimePicker.
    ''' </summary>
    Friend WithEvents DTP_S_Followed_To As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DTP_S_Followed_From As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_SP_DateMax As System.Windows.Forms.ComboBox
    Friend WithEvents CB_SP_DateMin As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_Followed_Security As System.Windows.Forms.Label
    Friend WithEvents L_S_Followed_AnalysisPeriod As System.Windows.Forms.Label
    Friend WithEvents L_S_Followed_To As System.Windows.Forms.Label
    Friend WithEvents L_S_Followed_From As System.Windows.Forms.Label
    Friend WithEvents CB_S_Followed_RatioDisplay As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_S_Followed_G223 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G222 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G221 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G213 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G212 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G211 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G203 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G202 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G201 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G123 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G122 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G121 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G113 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G112 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Followed_G111 As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_S_Followed_OthersGraphs As System.Windows.Forms.Label
    Friend WithEvents L_S_Followed_Graph1 As System.Windows.Forms.Label
    Friend WithEvents CB_S_Followed_G22 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Followed_G21 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Followed_G20 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Followed_G12 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Followed_G11 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Followed_G10 As System.Windows.Forms.ComboBox
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox

#Region "Fields"
    ''' <summary>
    ''' This flag starts False, so any code that checks it treats the controls as not yet
    ''' initialized until it is set to True.
    ''' </summary>
    Private bControlsInitialized As Boolean = False 'les controles sont initialisés
    ''' <summary>
    ''' Boolean fields default to False in VB, so bFlagA starts False even without an initializer,
    ''' just like bFlagB.
    ''' </summary>
    Private bFlagA As Boolean
    Private bFlagB As Boolean = False
    Private oToolTip As New ToolTip
    ''' <summary>
    ''' These four public flags start False and can be read or changed by any code that holds the
    ''' form.
    ''' </summary>
    Public bSecurityFollowedShowAlert As Boolean
    Public bSecurityFollowedShowOperation As Boolean
    Public bSecurityFollowedShowStep As Boolean
    Public bSecurityFollowedShowTips As Boolean

    ''' <summary>
    ''' bMainForm is the only flag here that starts True. Code that creates the form must set it to
    ''' False explicitly to get the other case.
    ''' </summary>
    Public bMainForm As Boolean = True

    ''' <summary>
    ''' This field is public, so callers assign it on the instance after construction. The
    ''' constructor never sets it.
    ''' </summary>
    Public strSecurity As SecurityStock

    Public oToolGraph As ToolGraphEx
    ''' <summary>
    ''' This handle starts as IntPtr.Zero until it is assigned.
    ''' </summary>
    Public oHandleParent As IntPtr

#End Region


#Region "Delegate declaration"
    'Traduction
    Public Translate_F_SGraphDelegate As Translate_F_SGraphDelegateHandler = AddressOf Translate_F_SGraph

    'Presentation
    Public Presentation_F_SGraphDelegate As Presentation_F_SGraphDelegateHandler = AddressOf Presentation_F_SGraph

    'SecurityFollowed
    Public SecurityFollowed_DisplayComboDelegate As SecurityFollowed_DisplayComboDelegateHandler = AddressOf SecurityFollowed_DisplayCombo

#End Region

#Region "Others"
    ''' <summary>
    ''' The order of the three steps matters because each one depends on state that the one before
    ''' it sets up.
    ''' </summary>
    Public Sub New()
        ' This assignment comes first, so oToolTipControls already refers to this form's ToolTip
        ' while InitializeComponent and SecurityFollowed_DisplayCombo run.
        oToolTipControls = oToolTip
        InitializeComponent()
        ' This call runs after InitializeComponent, so every control field it may touch already
        ' holds an instance. If it ran earlier, those fields would still be Nothing.
        SecurityFollowed_DisplayCombo()

    End Sub
#End Region


End Class
