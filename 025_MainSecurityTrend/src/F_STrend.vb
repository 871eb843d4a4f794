' Builds the F_STrend trend form and manages its lifetime. The constructor calls
' InitializeComponent, and Dispose releases the component container before the base form. A few
' private fields hold form state, and five public delegate fields each wrap one of the form's
' methods, so other code can call those methods through a delegate. A second set of control
' declarations sits under #If False and is never compiled.
Imports ZedGraph
Imports ToolGraph
Imports GesFineClass.C_DataBase
Imports GesFineClass.C_Language
Imports GesFineClass.C_String


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_STrend
    Inherits System.Windows.Forms.Form


#Region "Designer"
    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally pairing makes base disposal run whatever happens to the container step.
        Try
            ' disposing is False when the call comes from the finalizer, so managed components are
            ' left alone then. The Nothing check covers a form whose designer created no
            ' components.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' This runs in Finally, so the base form still releases its window handle and child
            ' controls even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    ' A second copy of the designer's controls under other names that nothing creates: kept out of the build (F_STrend.Handler.vb declares the designer's set).
#If False Then
    Friend WithEvents _splitSecurityTrend As SplitContainer
    Friend WithEvents _dateMaxComboBox As ComboBox
    Friend WithEvents _dateMinComboBox As ComboBox
    Friend WithEvents _rateUpDown As NumericUpDown
    Friend WithEvents _rateLabel As Label
    Friend WithEvents _toLabel As Label
    Friend WithEvents _fromLabel As Label
    Friend WithEvents _analysisPeriodLabel As Label
    Friend WithEvents _trendToolStrip As ToolStrip
    Friend WithEvents _calcButton As ToolStripButton
    Friend WithEvents _columnDropDownButton As ToolStripDropDownButton
    Friend WithEvents _columnDisplayMenuItem As ToolStripMenuItem
    Friend WithEvents _columnResetMenuItem As ToolStripMenuItem
    Friend WithEvents _liveComboBox As ToolStripComboBox
    Friend WithEvents _liveLabel As ToolStripLabel
    Friend WithEvents _growthButton As ToolStripButton
    Friend WithEvents _comparisonButton As ToolStripButton
    Friend WithEvents _growthGrid As DataGridView
    Friend WithEvents _fromDatePicker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents _toDatePicker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents _helpProvider As HelpProvider
    Friend WithEvents _comparisonGraph As ZedGraphControl
    Friend WithEvents _indiceRefComboBox As ComboBox
    Friend WithEvents _indiceRefLabel As Label
    Friend WithEvents _toolStripSeparator As ToolStripSeparator
    Friend WithEvents _eraseButton As ToolStripButton
    Friend WithEvents _filterLabel As ToolStripLabel
    Friend WithEvents _classComboBox As ToolStripComboBox
    Friend WithEvents _classLabel As ToolStripLabel
    Friend WithEvents _printDropDownButton As ToolStripDropDownButton
    Friend WithEvents _printProfileMenuItem As ToolStripMenuItem
    Friend WithEvents _pageSetupMenuItem As ToolStripMenuItem
    Friend WithEvents _printPreviewMenuItem As ToolStripMenuItem
    Friend WithEvents _printRunMenuItem As ToolStripMenuItem
    Friend WithEvents _printNameTextBox As ToolStripTextBox
    Friend WithEvents _growthInPImageColumn As DataGridViewImageColumn
    Friend WithEvents _growthIImageColumn As DataGridViewImageColumn
    Friend WithEvents _growthFdColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthIdCnColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthDbColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthFbColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthDeColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthFeColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthVColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthFgColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthFganColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthClsColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthIdIsColumn As DataGridViewTextBoxColumn
    Friend WithEvents _growthIdSColumn As DataGridViewTextBoxColumn
#End If
#End Region

#Region "Variables"
    ''' <summary>
    ''' Starts False on each new instance of the form.
    ''' </summary>
    Dim _initialized As Boolean = False

    Dim _classificationTree As TreeView
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so its Length reads 0 before any names are
    ''' stored.
    ''' </summary>
    Dim _classNames As String() = {}

    ''' <summary>
    ''' There is no initializer, so this stays Nothing until assigned, and a new ArrayList must be
    ''' created before anything is added.
    ''' </summary>
    Dim _pendingItems As System.Collections.ArrayList
#End Region

#Region "New"
    ''' <summary>
    ''' Instance field initializers, including the five delegate fields below, run before this body,
    ''' so they are already set when InitializeComponent executes.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
#End Region

#Region "Declaration"
    ''' <summary>
    ''' Public with no initializer, so it is Nothing until some caller assigns a ToolGraphEx.
    ''' </summary>
    Public oToolGraph As ToolGraphEx

    ''' <summary>
    ''' Each delegate is built by its field initializer and bound to one method of this form.
    ''' Invoking Translate_F_STrendDelegate runs Translate_F_STrend, LoadParameterDelegate runs
    ''' LoadCombos, and LoadMainDelegate runs RefreshData.
    ''' </summary>
    Public Translate_F_STrendDelegate As Translate_F_STrendDelegateHandler = New Translate_F_STrendDelegateHandler(AddressOf Translate_F_STrend)

    Public Presentation_F_STrendDelegate As Presentation_F_STrendDelegateHandler = New Presentation_F_STrendDelegateHandler(AddressOf Presentation_F_STrend)

    Public LoadParameterDelegate As LoadParameterDelegateHandler = New LoadParameterDelegateHandler(AddressOf LoadCombos)

    Public LoadMainDelegate As LoadMainDelegateHandler = New LoadMainDelegateHandler(AddressOf RefreshData)

    ''' <summary>
    ''' Invoking this field runs OnPluginUpdated, the method bound in its initializer.
    ''' </summary>
    Public Btn_S_Trend_Erase_ClickDelegate As Btn_S_Trend_Erase_ClickDelegateHandler = New Btn_S_Trend_Erase_ClickDelegateHandler(AddressOf OnPluginUpdated)
#End Region

End Class
