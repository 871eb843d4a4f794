Imports ZedGraph
Imports GraphControl = ZedGraph.ZedGraphControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BudgetProvisionForm
	Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer
    <DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Initialisation F_BP"
    Private _isLoading As Boolean = True

    '- Déclaration des fonctions de traduction, qui renvoient un string à une chaine etendue, indicée
    Public Translate_F_BPDelegate As New Translate_F_BPDelegateHandler(AddressOf Me.Translate_F_BP)

    '- Déclaration de la procedure de presentation
    Public Presentation_F_BPDelegate As New Presentation_F_BPDelegateHandler(AddressOf Me.Presentation_F_BP)

    '- Declaration des DELEGATES PARAMETRES
    Private _budgetHolder As GesFineBdd.BddMod.BPHolder
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf Me.LoadBudgetProvCombo)

    '- Declaration des DELEGATES HORSPARAMETRES
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf Me.LoadMain)

    '- Declaration des DELEGATES
    Public Btn_BP_Erase_ClickDelegate As New Btn_BP_Erase_ClickDelegateHandler(AddressOf Me.OnEraseClick)

    Public Sub New()
        InitializeComponent()
    End Sub

    '- Declaration des composants
    Friend WithEvents _toolBpStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _gridButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _graphButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _designationComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _addButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _adjustButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _calcButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _columnDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents _columnDisplayMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _columnResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _collapseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _expandButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _eraseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _groupingByLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _groupingByComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _graphSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _synthesisSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents _displayDeltaCumulCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _displayDeltaCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _byPeriodGroupingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _byQuarterRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _byMonthRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _synthesisGrid As System.Windows.Forms.DataGridView
    Friend WithEvents _nameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _provColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _realColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _deltaColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _graphControl As GraphControl
    Friend WithEvents _contextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _collapseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _expandMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _addMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _adjustMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _deleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents _gridPanel As System.Windows.Forms.Panel
    Friend WithEvents _modifyButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _modifyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _menuSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _initButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _initMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _alertCurrencyLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _referenceDateComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents _referenceDateLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _filterLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents _printDropDownButton As ToolStripDropDownButton
    Friend WithEvents _printProfileMenuItem As ToolStripMenuItem
    Friend WithEvents _pageSetupMenuItem As ToolStripMenuItem
    Friend WithEvents _printPreviewMenuItem As ToolStripMenuItem
    Friend WithEvents _printRunMenuItem As ToolStripMenuItem
    Friend WithEvents _printNameTextBox As System.Windows.Forms.ToolStripTextBox
#End Region

End Class
