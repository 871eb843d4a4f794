' Declares the designer half of the main account book window as a partial Windows Forms class. It
' holds the control fields that other parts of the class wire up: a toolbar and a context menu of
' commands, a search panel of filter controls, a synthesis grid, and two grids with identical
' column sets for current and older entries. Alongside the controls it keeps a few private flags,
' plus calculator state made of a five-slot result buffer, an index and an operator string. It
' also exposes seven public delegates bound to its own loading, translation, search and
' configuration methods. The constructor builds the components and then calls LoadMain, and
' Dispose releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-control components; it can be Nothing, so Dispose checks it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every control below is declared WithEvents, so Handles clauses elsewhere in the class attach
    ''' to whatever instance the field holds, and assigning a new instance moves those handlers to
    ''' it automatically.
    ''' </summary>
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu_TC As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_TC_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TC_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TC_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_NoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TC_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Transfers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TC_Separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TC_Separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TC_Validated As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The toolbar buttons repeat several context-menu commands, such as Add, Modify and Transfers,
    ''' so a change to one command may need the matching item on the other strip.
    ''' </summary>
    Friend WithEvents Tool_TC As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_TC_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_TC_Transfers As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_TC_Search As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Synthesis As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_TC_Compare As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_TC_Compare As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_TC_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_TC_Column As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_TC_ColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Split_TC_Synthesis As System.Windows.Forms.SplitContainer
    Friend WithEvents Split_TC_Search As System.Windows.Forms.SplitContainer
    Friend WithEvents TB_TC_Text As System.Windows.Forms.TextBox
    Friend WithEvents CB_TC_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TC_Validated As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TC_DateMax As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TC_DateMin As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TC_Ticked As System.Windows.Forms.ComboBox
    Friend WithEvents L_TC_Ticked As System.Windows.Forms.Label
    Friend WithEvents L_TC_DateSearch As System.Windows.Forms.Label
    Friend WithEvents CB_TC_BankStatement As System.Windows.Forms.ComboBox
    Friend WithEvents L_TC_BankStatement As System.Windows.Forms.Label
    Friend WithEvents NUD_TC_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_TC_Text As System.Windows.Forms.Label
    Friend WithEvents L_TC_Amount As System.Windows.Forms.Label
    Friend WithEvents L_TC_Kind As System.Windows.Forms.Label
    Friend WithEvents L_TC_ValidatedCompared As System.Windows.Forms.Label
    Friend WithEvents L_TC_DateMax As System.Windows.Forms.Label
    Friend WithEvents L_TC_DateMin As System.Windows.Forms.Label
    Friend WithEvents L_TC_Search As System.Windows.Forms.Label
    ''' <summary>
    ''' Summary grid with six text columns, declared below in the order name, credit, debit,
    ''' balance, Validated, notValidated.
    ''' </summary>
    Friend WithEvents DGV_TC_Synthesis As System.Windows.Forms.DataGridView
    Friend WithEvents Split_TC As System.Windows.Forms.SplitContainer
    Friend WithEvents Split_TC_Futur As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_TC_ArchivedDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents L_TC_Old As System.Windows.Forms.Label
    ''' <summary>
    ''' The Old and Futur grids declare the same seventeen columns in the same order with the same
    ''' column types, so code shared between the two grids can address a column by its position or
    ''' suffix in either grid.
    ''' </summary>
    Friend WithEvents DGV_TC_Old As System.Windows.Forms.DataGridView
    Friend WithEvents Split_TC_Old As System.Windows.Forms.SplitContainer
    Friend WithEvents L_TC_Futur As System.Windows.Forms.Label
    Friend WithEvents DGV_TC_Futur As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Both date bounds use the BufferedDateTimePicker type from the GesFineClass library rather
    ''' than the standard picker.
    ''' </summary>
    Friend WithEvents DTP_TC_DateMax As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DTP_TC_DateMin As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DGV_TC_Synthesis_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Synthesis_credit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Synthesis_debit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Synthesis_balance As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Synthesis_Validated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Synthesis_notValidated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TSMI_TC_EnableMultiAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSL_TC_AlertCurrency As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CB_TC_CBCheck As System.Windows.Forms.ComboBox
    Friend WithEvents TSMI_TC_RegroupDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ShowArchived As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Synthesis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_RegroupCompare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_RegroupData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_RegroupAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Compare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_CompareReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ChangeSubCategory As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ChangeThirdParty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_AssignMarker As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_DeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Archive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_EmailClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_CompareMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ArchiveRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ValidateAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_UnvalidateAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_Cancel As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Futur grid columns: a checkbox first, five image columns, seven text columns, a checkbox at
    ''' the p position, and three trailing text columns.
    ''' </summary>
    Friend WithEvents DGV_TC_Futur_tick As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_TC_Futur_c As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Futur_n As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Futur_l As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Futur_ms As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Futur_ev As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Futur_ac As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_cb_c As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_tp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_cts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_p As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_TC_Futur_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_id_tc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Futur_SB As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Old grid columns, matching the Futur list above one for one, so a column added to one grid
    ''' needs its twin in the other.
    ''' </summary>
    Friend WithEvents DGV_TC_Old_tick As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_TC_Old_c As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Old_n As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Old_l As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Old_ms As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Old_ev As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TC_Old_ac As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_cb_c As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_tp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_cts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_p As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_TC_Old_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_id_tc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TC_Old_SB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CB_TC_DateReference As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The second amount field has its own combo box, next to the first amount's CB_TC_Amount, so
    ''' each amount can carry its own selection.
    ''' </summary>
    Friend WithEvents NUD_TC_Amount2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_TC_Amount2 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TC_Amount As System.Windows.Forms.ComboBox
    Friend WithEvents TSMI_TC_ChangeDateValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSL_TC_Filter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CB_TC_CBCheckLabel As System.Windows.Forms.ComboBox
    Friend WithEvents TSMI_TC_InitTCP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ModifyAssociated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TC_ChangeKind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Starts True, so handlers act from the moment the form exists; code that fills controls
    ''' programmatically can set it False to keep handlers from reacting, and must set it back
    ''' afterwards.
    ''' </summary>
    Dim _bEnableEvent As Boolean = True          ' Définit si les évènements doivent être traité ou non

    ''' <summary>
    ''' Starts False, so the balance counts as not valid until other code marks it valid.
    ''' </summary>
    Dim _bTC_BalanceIsValide As Boolean = False

    ''' <summary>
    ''' Starts False, so no regrouped search is pending when the form opens.
    ''' </summary>
    Dim _bTSMI_TC_RegroupSearch As Boolean = False   ' Déclanche un nouvelle recherche

    'Calculatrice
    Dim _aTC_CalcResult(4) As Decimal               ' Montant calculé par calculatrice
    ''' <summary>
    ''' Starts at 0, the first slot of the five-entry result buffer; any code that moves it must
    ''' keep it between 0 and 4.
    ''' </summary>
    Dim _iTC_CalcResult As Integer = 0              ' Répertoire du nouveau résultat
    ''' <summary>
    ''' Starts as an empty string, before any operator has been stored.
    ''' </summary>
    Dim _sTC_CalcOrder As String = String.Empty     ' Opérateur

#Region "Delegate F_ABM"
    ''' <summary>
    ''' Each public field wraps one of the form's own methods in its matching handler type. The
    ''' fields are created once per form instance, so other code can call these methods through the
    ''' delegate instead of by name. Instance field initializers run before the constructor body, so
    ''' all seven delegates already exist when LoadMain is called.
    ''' </summary>
    Public Translate_F_ABMDelegate As New Translate_F_ABMDelegateHandler(AddressOf Translate_F_ABM)
    Public Presentation_F_ABMDelegate As New Presentation_F_ABMDelegateHandler(AddressOf Presentation_F_ABM)
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadParameter)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)
    Public AccountBookSearchDelegate As New AccountBookSearchDelegateHandler(AddressOf AccountBookSearch)
    Public AccountBookSearchEraseDelegate As New AccountBookSearchEraseDelegateHandler(AddressOf AccountBookSearchErase)
    ''' <summary>
    ''' This field's name differs from its target: it is bound to MultiAccountConfig.
    ''' </summary>
    Public EnableMultiAccountDelegate As New EnableMultiAccountDelegateHandler(AddressOf MultiAccountConfig)
#End Region


    ''' <summary>
    ''' Construction order: field initializers first, including the flags and delegates above, then
    ''' InitializeComponent, then LoadMain.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        ' LoadMain runs only after InitializeComponent has returned, so if it uses the control
        ' fields declared above, they have already been assigned.
        LoadMain()

    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger treat this method as non-user code, so it is stepped
    ''' over by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the components throws, so
        ' the base form still releases its own handle and resources.
        Try
            ' Components are released only on an explicit Dispose call (disposing True); on the
            ' finalizer path (disposing False) they are left alone. The Nothing check covers a
            ' form whose container was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passes the same disposing flag up, so the base form follows the same
            ' explicit-versus-finalizer path as this method.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
