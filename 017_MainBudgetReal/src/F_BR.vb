' Declares a budget-reporting form whose toolbar, split panels, date pickers, synthesis grid and
' ZedGraph chart are built by the designer code in InitializeComponent. The constructor creates
' those controls and binds six public delegate fields to the form's own methods. Other code can
' then reach translation, presentation, parameter loading, main loading and multi-account
' switching through those delegates. The constructor ends by running the first load itself.
' Private fields hold state that the form's methods share: a first-load flag, two busy flags, a
' seeded random source and a colour list.
Imports System.Resources
Imports System.Data.SQLite

Imports ZedGraph

Imports GesFine
Imports GesFine.Budget
Imports GesFine.Icon
Imports GesFine.Bdd
Imports GesFine.Error
Imports GesFine.Translation
Imports GesFine.Accounting
Imports GesFine.Reporting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_BR
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any method with a Handles clause on it is attached
    ''' when the designer assigns the field. Assigning a new instance to the field moves those
    ''' handlers to the new control.
    ''' </summary>
    Friend WithEvents Tool_BR As ToolStrip
    Friend WithEvents Btn_BR_Grid As ToolStripButton
    Friend WithEvents Btn_BR_ByPeriod As ToolStripButton
    Friend WithEvents Btn_BR_ByCategoryPeriod As ToolStripButton
    Friend WithEvents Btn_BR_ByCategory As ToolStripButton
    Friend WithEvents Btn_BR_Separator1 As ToolStripSeparator
    Friend WithEvents TSCB_BR_Grid_Period As ToolStripComboBox
    Friend WithEvents Btn_BR_Erase As ToolStripButton
    Friend WithEvents TSL_BR_GroupingBy As ToolStripLabel
    Friend WithEvents TSCB_BR_GroupingBy As ToolStripComboBox
    Friend WithEvents Btn_BR_Calc As ToolStripButton
    Friend WithEvents TSMI_BR_Column As ToolStripDropDownButton
    Friend WithEvents TSMI_BR_ColumnDisplay As ToolStripMenuItem
    Friend WithEvents TSMI_BR_ColumnReset As ToolStripMenuItem
    Friend WithEvents TSL_BR_ReferenceDate As ToolStripLabel
    Friend WithEvents TSCB_BR_ReferenceDate As ToolStripComboBox
    Friend WithEvents Split_BR_Graph As SplitContainer
    Friend WithEvents Split_BR_Synthesis As SplitContainer
    Friend WithEvents CB_BR_Graph_DateMax As ComboBox
    Friend WithEvents CB_BR_Graph_DateMin As ComboBox
    Friend WithEvents L_BR_Level As Label
    Friend WithEvents RB_BR_Cat As RadioButton
    Friend WithEvents RB_BR_SubCat As RadioButton
    Friend WithEvents CB_BR_ByPeriodDisplayBalanceCumul As CheckBox
    Friend WithEvents CB_BR_ByPeriodDisplayBalance As CheckBox
    Friend WithEvents CB_BR_ThirdParty As ComboBox
    Friend WithEvents L_BR_ThirdParty As Label
    Friend WithEvents GB_BR_ByPeriodGroupingBy As GroupBox
    Friend WithEvents RB_BR_ByPeriodYear As RadioButton
    Friend WithEvents RB_BR_ByPeriodQuarter As RadioButton
    Friend WithEvents RB_BR_ByPeriodMonth As RadioButton
    Friend WithEvents L_BR_Graph_AnalysisPeriod As Label
    Friend WithEvents L_BR_Graph_To As Label
    Friend WithEvents L_BR_Graph_From As Label
    Friend WithEvents DGV_BR_Synthesis As DataGridView
    Friend WithEvents DGV_BR_name As DataGridViewTextBoxColumn
    Friend WithEvents DGV_BR_average As DataGridViewTextBoxColumn
    Friend WithEvents DGV_BR_total As DataGridViewTextBoxColumn
    Friend WithEvents Graph_BR As ZedGraph.ZedGraphControl
    Friend WithEvents ContextMenu_BR As ContextMenuStrip
    Friend WithEvents TSMI_BR_DisplayCatWithoutValue As ToolStripMenuItem
    Friend WithEvents TSMI_BR_Separator1 As ToolStripSeparator
    Friend WithEvents TSMI_BR_Collapse As ToolStripMenuItem
    Friend WithEvents TSMI_BR_Expand As ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents DTP_BR_Graph_To As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DTP_BR_Graph_From As GesFineClass.BufferedDateTimePicker
    Friend WithEvents Btn_BR_Separator2 As ToolStripSeparator
    Friend WithEvents TSMI_BR_EnableMultiAccount As ToolStripMenuItem
    Friend WithEvents TSL_BR_AlertCurrency As ToolStripLabel
    Friend WithEvents Split_BR_Grid As SplitContainer
    Friend WithEvents DTP_BR_Grid_To As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DTP_BR_Grid_From As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_BR_Grid_DateMax As ComboBox
    Friend WithEvents CB_BR_Grid_DateMin As ComboBox
    Friend WithEvents L_BR_Grid_AnalysisPeriod As Label
    Friend WithEvents L_BR_Grid_To As Label
    Friend WithEvents L_BR_Grid_From As Label
    Friend WithEvents TSL_BR_Grid_Period As ToolStripLabel
    Friend WithEvents CB_BR_Grid_YearNb As ComboBox
    Friend WithEvents L_BR_Grid_YearNb As Label
    Friend WithEvents CB_BR_Grid_ReferenceYear As ComboBox
    Friend WithEvents L_BR_Grid_ReferenceYear As Label
    Friend WithEvents TSL_BR_Filter As ToolStripLabel
    Friend WithEvents Btn_BR_Expand As ToolStripButton
    Friend WithEvents Btn_BR_Collapse As ToolStripButton
    Friend WithEvents TSMI_Print As ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As ToolStripTextBox

    ''' <summary>
    ''' Starts True, so it already holds True when the constructor makes its first LoadMain call.
    ''' </summary>
    Private m_FirstLoad As Boolean = True
    ''' <summary>
    ''' A fixed seed of 36 makes the sequence of values identical on every run of the program, so
    ''' anything drawn from it repeats the same way between sessions.
    ''' </summary>
    Private m_Random As New Random(36)
    ''' <summary>
    ''' A SortedList keeps its entries ordered by key and throws on Add if the key is already
    ''' present.
    ''' </summary>
    Private m_ColorList As New SortedList
    ''' <summary>
    ''' Both busy flags start False before the constructor's first LoadMain call.
    ''' </summary>
    Private m_Loading As Boolean = False
    Private m_Calculating As Boolean = False

    ''' <summary>
    ''' These public delegate fields are assigned in the constructor right after
    ''' InitializeComponent, so they hold Nothing only until that point.
    ''' </summary>
    Public Translate_F_BRDelegate As Translate_F_BRDelegateHandler
    Public Presentation_F_BRDelegate As Presentation_F_BRDelegateHandler
    Public LoadParameterDelegate As LoadParameterDelegateHandler
    Public LoadMainDelegate As LoadMainDelegateHandler
    Public Btn_BR_Erase_ClickDelegate As Btn_BR_Erase_ClickDelegateHandler
    Public EnableMultiAccountDelegate As EnableMultiAccountDelegateHandler

#Region "Constructors"
    ''' <summary>
    ''' InitializeComponent runs first so that every control declared above exists before any
    ''' delegate target or LoadMain can use it. The delegates are bound next, so they are already
    ''' set while the first LoadMain executes.
    ''' </summary>
    Sub New()
        InitializeComponent()

        'Indication des méthodes à utiliser lors des délégations
        Translate_F_BRDelegate = New Translate_F_BRDelegateHandler(AddressOf Translate_F_BR)
        Presentation_F_BRDelegate = New Presentation_F_BRDelegateHandler(AddressOf Presentation_F_BR)
        LoadParameterDelegate = New LoadParameterDelegateHandler(AddressOf F_BR_LoadParameter)
        LoadMainDelegate = New LoadMainDelegateHandler(AddressOf LoadMain)
        ' The erase-button delegate targets LoadMain, the same method as LoadMainDelegate, so
        ' invoking either one runs the identical load.
        Btn_BR_Erase_ClickDelegate = New Btn_BR_Erase_ClickDelegateHandler(AddressOf LoadMain)
        EnableMultiAccountDelegate = New EnableMultiAccountDelegateHandler(AddressOf Switch_MultiAccount)
        '-----------------------------------

        'Chargement de la page principale
        LoadMain()
    End Sub

#End Region

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base Form still releases its own resources even when
        ' disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed components
            ' are left untouched. The Nothing check covers a form for which the designer created
            ' no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
