' Defines a Windows Forms window whose controls are held in Friend WithEvents fields, so any
' handler declared with Handles on one of those fields is attached whenever a control object is
' assigned to it. The constructor calls InitializeComponent, which must run before any control
' field is read, because until then every field is Nothing. Dispose releases the component
' container first and then always passes control to the base Form, which keeps the standard
' disposal chain intact even when the container fails.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SourceEditorForm
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches its Handles-based handlers from the
    ''' previous control and reattaches them to the new one, so replacing a control at run time
    ''' keeps its event wiring.
    ''' </summary>
    Friend WithEvents _splitContainerTop As System.Windows.Forms.SplitContainer
    Friend WithEvents _splitContainerMiddle As System.Windows.Forms.SplitContainer
    Friend WithEvents _splitContainerBottom As System.Windows.Forms.SplitContainer
    Friend WithEvents _sourceLabel As System.Windows.Forms.Label
    Friend WithEvents _sourceToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _addSourceButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _deleteSourceButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Typed as GesFineClass.BufferedTreeView rather than the stock TreeView, so code and handlers
    ''' that use this field must match that type's members and events.
    ''' </summary>
    Friend WithEvents _sourceTreeView As GesFineClass.BufferedTreeView
    Friend WithEvents _saveButton As System.Windows.Forms.Button
    Friend WithEvents _closeButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A HelpProvider is an extender component, not a control, so it never appears in the form's
    ''' Controls collection.
    ''' </summary>
    Friend WithEvents _helpProvider As System.Windows.Forms.HelpProvider

    Friend WithEvents _methodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _methodLabel As System.Windows.Forms.Label
    Friend WithEvents _contentTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _contentTypeLabel As System.Windows.Forms.Label
    Friend WithEvents _urlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _urlLabel As System.Windows.Forms.Label
    Friend WithEvents _parameterStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _parameterStringLabel As System.Windows.Forms.Label
    Friend WithEvents _formatComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _formatLabel As System.Windows.Forms.Label
    Friend WithEvents _parameterPanel As System.Windows.Forms.Panel
    Friend WithEvents _referenceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _referenceLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach this grid directly, not just the form
    ''' itself.
    ''' </summary>
    Friend WithEvents _parameterDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _parameterToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _parameterToolStripLabel As System.Windows.Forms.ToolStripLabel

    Friend WithEvents _parameterSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _addParameterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _deleteParameterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _parameterSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _moveParameterUpButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _moveParameterDownButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _identificationComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _identificationLabel As System.Windows.Forms.Label
    Friend WithEvents _cookiesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _cookiesLabel As System.Windows.Forms.Label
    Friend WithEvents _htmlPanel As System.Windows.Forms.Panel
    Friend WithEvents _htmlDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _htmlToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _htmlToolStripLabel As System.Windows.Forms.ToolStripLabel

    Friend WithEvents _htmlSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _addHtmlButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _deleteHtmlButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _htmlSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _moveHtmlUpButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _moveHtmlDownButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _passwordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _passwordLabel As System.Windows.Forms.Label
    Friend WithEvents _loginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _loginLabel As System.Windows.Forms.Label
    Friend WithEvents _severalCodeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _maxCodeCountLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown exposes its Value as a Decimal clamped between Minimum and Maximum, so using
    ''' it as a count needs a conversion to an integer type.
    ''' </summary>
    Friend WithEvents _maxCodeCountNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _codeSeparatorTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _codeSeparatorLabel As System.Windows.Forms.Label
    Friend WithEvents _sourceToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _importSourceButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _exportSourceButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The parameter grid mixes text columns with one combo box column; a combo box cell whose
    ''' value is not among its column's items makes the grid raise DataError instead of displaying
    ''' the value.
    ''' </summary>
    Friend WithEvents _parameterTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _parameterKeyColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents _parameterIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _parameterSourceIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _maxDataCountLabel As System.Windows.Forms.Label
    Friend WithEvents _maxDataCountNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _fieldNeededLabel As System.Windows.Forms.Label
    Friend WithEvents _identificationUrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _identificationUrlLabel As System.Windows.Forms.Label
    Friend WithEvents _timeZoneComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _timeZoneLabel As System.Windows.Forms.Label
    Friend WithEvents _identificationParametersTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _identificationParametersLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' The HTML grid has three combo box columns, and each one follows the same rule: a cell value
    ''' must match an entry in its own column's item list, or the grid reports a DataError.
    ''' </summary>
    Friend WithEvents _htmlTextColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _htmlNavigationColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents _htmlMethodColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents _htmlValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _htmlStructureColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents _htmlSourceIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _htmlIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents _formatButton As System.Windows.Forms.Button
    Friend WithEvents _encodingComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _encodingLabel As System.Windows.Forms.Label

    Private _originalWidth As Integer
    Private _originalHeight As Integer
    Private _labelBeforeEdit As String

#Region "Declaration des variables publiques"
    '*************************************************************************************************
    'handle de la fenetre maitre
    '*************************************************************************************************
    Public oHandleParent As IntPtr
#End Region

    ''' <summary>
    ''' Because the controls are built here, a caller can read or set any control field as soon as
    ''' New returns. If this call were skipped, every WithEvents field would still be Nothing, and
    ''' the first access would throw a NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws, so
        ' the Form's window handle and child controls are still released.
        Try
            ' Managed objects are released only on an explicit Dispose, where disposing is True.
            ' On the finalizer path disposing is False, and the container is left alone because it
            ' may already be finalized. The Nothing check covers a form that never created a
            ' container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed through, so the base Form follows the same managed
            ' versus finalizer rule as this override.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
