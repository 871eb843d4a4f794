' Designer half of a Windows Forms dialog built around a periodic transaction record
' (BddMod.TransactionPeriodic), declaring its controls and working state. The controls cover a
' debit/credit choice, account, kind, third party, amount, start and end dates, notes, a link, an
' event, and two tree views for categories and markers, each tree with a toolbar and a context
' menu. The form keeps its data in private fields: the transaction, an address, current and edited
' event notifications, account holders, and several untyped lists. The constructor builds the
' controls, and Dispose tears down the designer container before the base form releases its
' window.
Imports GesFineIcon
Imports GesFineClass
Imports GesFineBdd
Imports GesFineMsg
Imports PluginUIInterface
Imports BddMod = GesFineBdd.BddMod
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_TCP
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs, and frees its window and
        ' child controls, even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched. The container can also be Nothing if no designer component
            ' needed one.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' The base class releases the window handle and disposes the child controls. It must
            ' run last so that the components are gone before the form itself.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new instance to one of
    ''' these fields moves its event handlers to that new instance.
    ''' </summary>
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents FLP_Kind As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' RB_Debit and RB_Credit are RadioButtons, so Windows Forms keeps at most one of them checked
    ''' among radio buttons that share the same parent.
    ''' </summary>
    Friend WithEvents RB_Debit As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Credit As System.Windows.Forms.RadioButton
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_EventDelete As System.Windows.Forms.Button
    Friend WithEvents Btn_EventDef As System.Windows.Forms.Button
    Friend WithEvents L_Event As System.Windows.Forms.Label
    Friend WithEvents CB_CB As System.Windows.Forms.ComboBox
    Friend WithEvents L_CB As System.Windows.Forms.Label
    Friend WithEvents CB_KindTC As System.Windows.Forms.ComboBox
    Friend WithEvents L_KindTC As System.Windows.Forms.Label
    Friend WithEvents Btn_Repart As System.Windows.Forms.Button
    Friend WithEvents CB_WorkingDay As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The end and start DateTimePickers are independent controls, and nothing in these
    ''' declarations forces the end date to come after the start.
    ''' </summary>
    Friend WithEvents DTP_DateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTP_DateBegin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Btn_ADExist As System.Windows.Forms.Button
    Friend WithEvents Btn_LinkDelete As System.Windows.Forms.Button
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents Btn_LinkDef As System.Windows.Forms.Button
    ''' <summary>
    ''' NumericUpDown holds a Decimal and clamps entries to its Minimum and Maximum, so amounts
    ''' outside that range are coerced rather than rejected.
    ''' </summary>
    Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Btn_LinkOpen As System.Windows.Forms.Button
    Friend WithEvents L_Link As System.Windows.Forms.Label
    Friend WithEvents L_DateEnd As System.Windows.Forms.Label
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_SelectedCategory As System.Windows.Forms.Label
    Friend WithEvents L_Amount As System.Windows.Forms.Label
    Friend WithEvents L_DateBegin As System.Windows.Forms.Label
    Friend WithEvents CB_ThirdParty As System.Windows.Forms.ComboBox
    Friend WithEvents L_ThirdParty As System.Windows.Forms.Label
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Category As System.Windows.Forms.Label
    Friend WithEvents Tool_Category As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_CategoryExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategorySubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Marker As System.Windows.Forms.Label
    Friend WithEvents Tool_Marker As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_MarkerAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_MarkerModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
    ''' <summary>
    ''' Both trees use GesFineClass.BufferedTreeView instead of the standard TreeView, so Handles
    ''' clauses for these fields bind to the events of that type.
    ''' </summary>
    Friend WithEvents TV_Category As GesFineClass.BufferedTreeView
    Friend WithEvents ContextMenuCategory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_CategoryModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TV_Marker As GesFineClass.BufferedTreeView
    Friend WithEvents ContextMenuMarker As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_MarkerModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarkerSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_MarkerAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarkerDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarkerMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_AccountAssociated As System.Windows.Forms.CheckBox
    Friend WithEvents Btn_ADDefine As System.Windows.Forms.Button
    Friend WithEvents Btn_ADDelete As System.Windows.Forms.Button
    Friend WithEvents Btn_CatSwap As System.Windows.Forms.Button
    Friend WithEvents TSMI_CategorySortAsc As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' NUD_Number is a second NumericUpDown, bounded the same way by its own Minimum and Maximum.
    ''' </summary>
    Friend WithEvents NUD_Number As System.Windows.Forms.NumericUpDown
    Friend WithEvents Btn_MaturityAmount As System.Windows.Forms.Button
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents L_SelectedCategoryInput As System.Windows.Forms.Label

#Region "DECLARATIONS"
#Region "Declarations Variables"

    Private _baseWidth As Integer
    Private _baseHeight As Integer
    ''' <summary>
    ''' The periodic transaction this form works with. It stays Nothing until some code assigns it.
    ''' </summary>
    Private _periodicTransaction As BddMod.TransactionPeriodic
    Private _documentPath As String
    ''' <summary>
    ''' oHandleParent is Public so the caller can set it before showing the form. It stays
    ''' IntPtr.Zero if left unset.
    ''' </summary>
    Public oHandleParent As IntPtr
    Private _address As BddMod.Address
    ''' <summary>
    ''' Current and edited event notifications are kept in separate fields, so a pending edit can
    ''' exist alongside the stored value.
    ''' </summary>
    Private _currentEvent As BddMod.EventNotification
    Private _editedEvent As BddMod.EventNotification

    ''' <summary>
    ''' These ArrayLists are untyped, so every item comes back as Object and must be cast when read.
    ''' They are created with the form, so they are empty rather than Nothing on first use.
    ''' </summary>
    Private _categories As New ArrayList
    Private _markers As New ArrayList
    Private _categoryItems As New ArrayList
    Private _addressUpdates As New ArrayList
    Private _accountItems As New ArrayList
    Private _checkedNodeIds As New ArrayList

    Private _accountHolder As BddMod.AccountHolder
    Private _associatedAccount As BddMod.AccountHolder
    ''' <summary>
    ''' eFormType is Public so callers can set it before the form is shown. Until then it holds the
    ''' default value of BddMod.FormType.
    ''' </summary>
    Public eFormType As BddMod.FormType
    ''' <summary>
    ''' Because it is Shared, one value is shared by every F_TCP instance and survives from one
    ''' opening of the form to the next within the process.
    ''' </summary>
    Private Shared _checkStateValue As BddMod.CheckStatus

    ''' <summary>
    ''' The explicit False matches the Boolean default. _isDirty below starts False in the same way.
    ''' </summary>
    Private _accountNotAssociated As Boolean = False
    Private _isDirty As Boolean
    ''' <summary>
    ''' A new ToolTip is created for each form instance, separate from the designer container.
    ''' </summary>
    Private _toolTip As New ToolTip

#End Region
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any other use of the WithEvents fields, since they stay
    ''' Nothing until it creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
