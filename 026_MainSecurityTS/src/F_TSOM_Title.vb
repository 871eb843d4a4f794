' Declares the designer half of a Windows Forms window that presents a security's records in
' DGV_TSO, with a search panel and a synthesis grid, a tool strip and a context menu. The form
' keeps two private state fields, a BackgroundWorker and an AddUpdate flag, and exposes delegate
' fields that let other threads run its translate, presentation, load and multi-security methods.
' Construction first builds the controls, then calls LoadMain_F_TSOM. Disposal releases the
' designer container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_TSOM
    Inherits System.Windows.Forms.Form

    'Declaration des objets Formulaire
    Dim BackGroundWorker_F_TSOM As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Starts False for each new form; declared with Dim, so only code inside F_TSOM can read or
    ''' change it.
    ''' </summary>
    Dim AddUpdate_F_TSOM As Boolean = False

    'Déclaration des Multithreading
    ''' <summary>
    ''' Field initializers run before the constructor body, so every delegate below already exists
    ''' when LoadMain_F_TSOM is called from New. Their types, with the arguments PluginClass passes
    ''' to Control.Invoke, are declared in F_TSOM.ExportText.
    ''' </summary>
    Public Translate_F_TSOMDelegate As New Translate_F_TSOMDelegateHandler(AddressOf Translate_F_TSOM)

    ''' <summary>
    ''' Wraps Presentation_F_TSOM in its own handler type, so a caller holding only this field can
    ''' run it on the form's thread.
    ''' </summary>
    Public Presentation_F_TSOMDelegate As New Presentation_F_TSOMDelegateHandler(AddressOf Presentation_F_TSOM)

    ''' <summary>
    ''' LoadParameterDelegate and SecurityTSSearchDelegate below both target LoadParameter_F_TSOM,
    ''' so invoking either one runs the same method with the same effect.
    ''' </summary>
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadParameter_F_TSOM)

    ''' <summary>
    ''' LoadMainDelegate and SecurityTSSearchEraseDelegate both target LoadMain_F_TSOM, which is
    ''' also the method the constructor calls after InitializeComponent.
    ''' </summary>
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain_F_TSOM)

    Public SecurityTSSearchDelegate As New SecurityTSSearchDelegateHandler(AddressOf LoadParameter_F_TSOM)

    Public SecurityTSSearchEraseDelegate As New SecurityTSSearchEraseDelegateHandler(AddressOf LoadMain_F_TSOM)

    ''' <summary>
    ''' Targets EnableMultiSecurity_F_TSOM; because it is a field, the bound method is fixed when
    ''' the form is created and cannot be swapped per call.
    ''' </summary>
    Public EnableMultiSecurityDelegate As New EnableMultiSecurityDelegateHandler(AddressOf EnableMultiSecurity_F_TSOM)

    ''' <summary>
    ''' The WithEvents control fields are declared without New, so they stay Nothing until
    ''' InitializeComponent creates them; calling LoadMain_F_TSOM first would find no controls to
    ''' work on.
    ''' </summary>
    Public Sub New()
        ' The controls come from the designer; the rest of the form's setup depends on
        ' LoadMain_F_TSOM.
        InitializeComponent()
        ' Runs on the thread that constructs the form, before any caller can show it, so its setup
        ' is in place by the first paint.
        LoadMain_F_TSOM()
    End Sub

    ''' <summary>
    ''' Tells the debugger to step over this method as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even when disposing the component container
        ' throws.
        Try
            ' When disposing is False, managed objects are left alone; components stays Nothing if
            ' the designer created nothing that needs the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Lets the base Form release its window handle and child controls after the container
            ' is handled.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Split_TSO_Synthesis, Split_TSO_Search and Split_TSO_DGV divide the window, each holding two
    ''' resizable panels.
    ''' </summary>
    Friend WithEvents Split_TSO_Synthesis As System.Windows.Forms.SplitContainer
    Friend WithEvents Split_TSO_Search As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' A BufferedDateTimePicker from GesFineClass rather than the standard DateTimePicker;
    ''' DTP_TSO_DateMin on the next line uses the same type.
    ''' </summary>
    Friend WithEvents DTP_TSO_DateMax As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DTP_TSO_DateMin As GesFineClass.BufferedDateTimePicker
    Friend WithEvents TB_TSO_Text As System.Windows.Forms.TextBox
    Friend WithEvents CB_TSO_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TSO_DateMax As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TSO_DateMin As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TSO_Ticked As System.Windows.Forms.ComboBox
    Friend WithEvents L_TSO_Ticked As System.Windows.Forms.Label
    Friend WithEvents L_TSO_DateSearch As System.Windows.Forms.Label
    Friend WithEvents L_TSO_Text As System.Windows.Forms.Label
    Friend WithEvents L_TSO_Kind As System.Windows.Forms.Label
    Friend WithEvents L_TSO_DateMax As System.Windows.Forms.Label
    Friend WithEvents L_TSO_DateMin As System.Windows.Forms.Label
    Friend WithEvents L_TSO_Search As System.Windows.Forms.Label
    Friend WithEvents Split_TSO_DGV As System.Windows.Forms.SplitContainer
    Friend WithEvents L_TSO As System.Windows.Forms.Label
    ''' <summary>
    ''' DGV_TSO and DGV_TSO_Synthesis are separate grids, so their columns and data sources are set
    ''' independently.
    ''' </summary>
    Friend WithEvents DGV_TSO As System.Windows.Forms.DataGridView
    Friend WithEvents Panel_Synthesis As System.Windows.Forms.Panel
    Friend WithEvents Tool_TSO As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_TSO_BoughtSold As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TSO_Coupon As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TC_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_TSO_AddDelShare As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TSO_Synthesis As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TSO_Search As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TSO_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TSO_Calc As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A drop-down button whose items TSMI_TSO_ColumnDisplay and TSMI_TSO_ColumnReset sit on the
    ''' tool strip, not in ContextMenu_TSO.
    ''' </summary>
    Friend WithEvents TSMI_TSO_Column As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_TSO_ColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_ColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_TSO As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_TSO_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TSO_RegroupDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Search As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Synthesis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_EnableMultiSecurity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TSO_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_NoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TSO_BoughtSold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Coupon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_AddDelShare As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TSO_Separator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TSO_RegroupData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_DeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_RegroupAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_TSO_Status As System.Windows.Forms.ComboBox
    Friend WithEvents L_TSO_Status As System.Windows.Forms.Label
    Friend WithEvents TSMI_TSO_LevyingOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_TSO_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_TSO_TransfersAccount As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGV_TSO_Synthesis As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Typed as DataGridViewTextBoxColumn, so its cells hold text and edit through a text box.
    ''' </summary>
    Friend WithEvents DGV_TSO_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_charge As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSO_amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TSMI_TSO_ConversionSecurity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_ReturnCapital As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_AddDelShareAll As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' CB_TSO_Value and CB_TSO_Value2 are paired with NUD_TSO_Value and NUD_TSO_Value2, giving two
    ''' value inputs beside CB_TSO_ValueType.
    ''' </summary>
    Friend WithEvents CB_TSO_Value2 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TSO_Value As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_TSO_Value2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_TSO_Value As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_TSO_ValueType As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A ToolStripLabel, so it shows text on the tool strip and takes no input.
    ''' </summary>
    Friend WithEvents TSL_TSO_Filter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSMI_TSO_ModifyAssociated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_TSO_Payment As System.Windows.Forms.ComboBox
    Friend WithEvents L_TSO_Payment As System.Windows.Forms.Label
    Friend WithEvents TSMI_TSO_Prorogue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TSO_ChargeInCurrency As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its TSMI prefix, this is a ToolStripDropDownButton rather than a ToolStripMenuItem,
    ''' so it opens its own drop-down list.
    ''' </summary>
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton

End Class
