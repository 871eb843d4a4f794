' Declares a Windows Forms window: its controls, and private fields that hold a transaction, an
' address, event notifications and lists of categories, markers, schedules, event definitions and
' third parties. Every control field is declared WithEvents, so any handler bound with a Handles
' clause attaches only once a control is assigned to that field. The constructor runs
' InitializeComponent, so everything after construction can rely on that call having run. Dispose
' releases the components container, then always hands over to the base form.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg
Imports GesFineClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_TC
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field is Nothing until assigned; reassigning one detaches Handles-bound
    ''' handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents FLP_Kind As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents Tool_Category As System.Windows.Forms.ToolStrip
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents Tool_Marker As System.Windows.Forms.ToolStrip
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' RB_Debit and RB_Credit are radio buttons, so a read of the entry's direction should check
    ''' which one is Checked.
    ''' </summary>
    Friend WithEvents RB_Debit As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Credit As System.Windows.Forms.RadioButton
    Friend WithEvents Btn_EventDelete As System.Windows.Forms.Button
    Friend WithEvents Btn_EventDef As System.Windows.Forms.Button
    Friend WithEvents L_Event As System.Windows.Forms.Label
    Friend WithEvents DTP_DateValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DateValue As System.Windows.Forms.Label
    Friend WithEvents CB_Deferred As System.Windows.Forms.CheckBox
    Friend WithEvents Btn_Repart As System.Windows.Forms.Button
    Friend WithEvents DTP_DateReal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Btn_ADExist As System.Windows.Forms.Button
    Friend WithEvents Btn_LinkDelete As System.Windows.Forms.Button
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents Btn_LinkDef As System.Windows.Forms.Button
    ''' <summary>
    ''' NUD_Amount returns a Decimal bounded by its Minimum and Maximum; a value typed outside that
    ''' range is clamped when the control validates.
    ''' </summary>
    Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents Btn_LinkOpen As System.Windows.Forms.Button
    Friend WithEvents L_Link As System.Windows.Forms.Label
    Friend WithEvents CB_Validated As System.Windows.Forms.CheckBox
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_SelectedCategory As System.Windows.Forms.Label
    Friend WithEvents L_Amount As System.Windows.Forms.Label
    Friend WithEvents L_DateReal As System.Windows.Forms.Label
    Friend WithEvents L_Cheque As System.Windows.Forms.Label
    Friend WithEvents CB_ThirdParty As System.Windows.Forms.ComboBox
    Friend WithEvents L_ThirdParty As System.Windows.Forms.Label
    Friend WithEvents CB_CBCH As System.Windows.Forms.ComboBox
    Friend WithEvents L_CBCH As System.Windows.Forms.Label
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents L_Category As System.Windows.Forms.Label
    Friend WithEvents Btn_CategoryExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategorySubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents L_Marker As System.Windows.Forms.Label
    Friend WithEvents Btn_MarkerAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_MarkerModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
    Friend WithEvents ContextMenuMarker As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_MarkerModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarkerSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_MarkerAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarkerDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_MarkerMerge As System.Windows.Forms.ToolStripMenuItem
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
    ''' <summary>
    ''' TV_Category and TV_Marker use BufferedTreeView from GesFineClass instead of the standard
    ''' TreeView, so node handling follows whatever that class adds.
    ''' </summary>
    Friend WithEvents TV_Category As GesFineClass.BufferedTreeView
    Friend WithEvents TV_Marker As GesFineClass.BufferedTreeView
    Friend WithEvents CB_AccountAssociated As System.Windows.Forms.CheckBox
    Friend WithEvents Btn_ADDefine As System.Windows.Forms.Button
    Friend WithEvents Btn_ADDelete As System.Windows.Forms.Button
    Friend WithEvents Btn_CatSwap As System.Windows.Forms.Button
    Friend WithEvents TSMI_CategorySortAsc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_Date As System.Windows.Forms.Label
    ''' <summary>
    ''' label catégorie sélectionnée
    ''' </summary>
    ''' <remarks></remarks>
    Friend WithEvents L_SelectedCategoryInput As System.Windows.Forms.Label
    ''' <summary>
    ''' MTB_Reference is a MaskedTextBox, so its Text depends on the mask and on its TextMaskFormat
    ''' setting.
    ''' </summary>
    Friend WithEvents MTB_Reference As System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' mvIndexMarker and mvIndexCategory are plain Integers that start at zero, like all Integer
    ''' fields, until code assigns them.
    ''' </summary>
    Private mvIndexMarker As Integer
    Private mvIndexCategory As Integer
    ''' <summary>
    ''' mvTransaction and mvAddress are reference fields that stay Nothing until assigned, so code
    ''' reading them must handle Nothing.
    ''' </summary>
    Private mvTransaction As GesFineBdd.BddMod.Transaction
    Private mvEventDateName As String
    Private mvAddress As GesFineBdd.BddMod.Address
    ''' <summary>
    ''' mvEventNotification is an array declared without a size, so it is Nothing until it is
    ''' created or assigned; mvCurrentEventNotification holds a single element separately.
    ''' </summary>
    Private mvEventNotification() As GesFineBdd.BddMod.EventNotification
    Private mvCurrentEventNotification As GesFineBdd.BddMod.EventNotification
    ''' <summary>
    ''' These lists are non-generic ArrayLists created with the form, so they start empty rather
    ''' than Nothing, and each item comes back as Object and must be cast before use.
    ''' </summary>
    Private mvListCategory As New ArrayList
    Private mvListMarker As New ArrayList
    Private mvListSchedule As New ArrayList
    Private mvListEventDef As New ArrayList
    Private mvListThirdParty As New ArrayList
    Private mvAccountHolderSource As GesFineBdd.BddMod.AccountHolder
    Private mvAccountHolderDestination As GesFineBdd.BddMod.AccountHolder
    ''' <summary>
    ''' Dim at class level declares a private field, so mvREAL has the same visibility as its
    ''' Private neighbours; it starts False.
    ''' </summary>
    Dim mvREAL As Boolean = False
    Private mvTest As Boolean
    ''' <summary>
    ''' The ToolTip is created by the field initializer, which runs when the form is constructed,
    ''' before InitializeComponent in the constructor body.
    ''' </summary>
    Private mvToolTip As System.Windows.Forms.ToolTip = New ToolTip()

    ''' <summary>
    ''' Handle d'appel
    ''' </summary>
    ''' <remarks></remarks>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Type de formulaire
    ''' </summary>
    ''' <remarks></remarks>
    Public eFormType As FormType

    ''' <summary>
    ''' Mémorisation du status
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared mvCheckStatus As CheckStatus

    ''' <summary>
    ''' InitializeComponent runs here, so members used after construction can rely on that call
    ''' having completed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base form's Dispose runs even if disposing the components
        ' container throws.
        Try
            ' disposing is False when called from a finalizer; managed objects are then left
            ' alone. The Nothing check covers a form whose components container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the form's own resources, such as its window handle; it must
            ' run on both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
