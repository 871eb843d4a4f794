' Declares the controls and private state of a form built around a security grid (DGV_S), with a
' toolbar, a context menu and a row of filter inputs for text, currency, sources, tick state,
' alert, classification and values. These fields are shared with the rest of the partial class,
' which reads and writes them. None of the control fields has an initializer, so each stays
' Nothing until the constructor's call to InitializeComponent. Dispose releases the designer's
' component container first and the form itself last.
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineIcon.MainClass
Imports GesFineMsg
Imports PluginUIInterface

Imports FuncToBdd = GesFineBdd.BddMod.FuncToBdd

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_SBoard
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Every control is declared WithEvents, so any handler that names it in a Handles clause is
    ''' attached when the field is assigned. If a new instance is assigned to the field later, the
    ''' handler moves to that instance.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents L_S_Search As System.Windows.Forms.Label
    Friend WithEvents DGV_S As System.Windows.Forms.DataGridView
    Friend WithEvents Tool_S As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_S_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_S_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_S_Column As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_S_ColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_ColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSL_S_Filter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenu_S As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_S_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_S_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TB_S_Text As System.Windows.Forms.TextBox
    Friend WithEvents L_S_Text As System.Windows.Forms.Label
    Friend WithEvents CB_S_Currency As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_Currency As System.Windows.Forms.Label
    Friend WithEvents CB_S_PL_Source As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_PL_Source As System.Windows.Forms.Label
    Friend WithEvents CB_S_PC_Source As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_PC_Source As System.Windows.Forms.Label
    Friend WithEvents CB_S_Ticked As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_Ticked As System.Windows.Forms.Label
    Friend WithEvents CB_S_Alert As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_Alert As System.Windows.Forms.Label
    Friend WithEvents CB_S_Classification As System.Windows.Forms.ComboBox
    Friend WithEvents L_S_Classification As System.Windows.Forms.Label
    Friend WithEvents TSMI_S_SourceClosing As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_NbYear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Class As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Decimal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Alert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_AlertDelInactive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_AlertDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_S_NbSecurity As System.Windows.Forms.Label
    ''' <summary>
    ''' DGV_S_tick is the only check-box column, and the three columns after it hold images. All the
    ''' other grid columns are text columns.
    ''' </summary>
    Friend WithEvents DGV_S_tick As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_S_f_n As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_f_e As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_f_k As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_S_f_kl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_id_cn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_id_is As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_PC_f_dls As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_PC_f_dlc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_PL_f_dls As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_PL_f_dlc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_f_ay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Class As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_Alert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_dmaxs As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_dmaxp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_ddisp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_S_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TSMI_S_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_S_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_NoCheck As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' CB_S_ValueType sits with two value pairs, each made of a ComboBox and a NumericUpDown; the
    ''' second pair carries the suffix 2. Which input is shown or read is decided elsewhere in the
    ''' class.
    ''' </summary>
    Friend WithEvents CB_S_ValueType As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Value2 As System.Windows.Forms.ComboBox
    Friend WithEvents CB_S_Value As System.Windows.Forms.ComboBox
    Friend WithEvents NUD_S_Value2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_S_Value As System.Windows.Forms.NumericUpDown
    Friend WithEvents TSMI_S_SourceLive As System.Windows.Forms.ToolStripMenuItem

#Region "Attributes & Properties"

    Private hPlugin As Integer                                   ' handle plugin
    Private hIndicator As Integer                                ' handle indicator
    ''' <summary>
    ''' Starts True, so the security list is shown by default unless other code clears the flag.
    ''' </summary>
    Private bShowSecurityList As Boolean = True                  ' Show security list ?
    Private oSecurityList As GesFineBdd.BddMod.SecurityList      ' List pour réactualiser la Combo titre indicator
    Private oFormSM As F_SM                                      ' Fiche sélection simplifiée
    Private sSelectType As String                                ' variable type de sélection titre pour fiche SM
    Private oTreeSource As TreeView                              ' Select source fiche SM
    ''' <summary>
    ''' Starts as an empty array rather than Nothing, so Length (0), For Each and UBound (-1) work
    ''' before any classification list has been loaded.
    ''' </summary>
    Private aClassification() As String = New String() {}        ' Tableau des listes déroulantes de classification des titres

    ''' <summary>
    ''' Public, unlike the other state fields, so code outside the form can set it; it is
    ''' IntPtr.Zero until then.
    ''' </summary>
    Public oHandleParent As IntPtr                               ' handle fiche

#End Region

#Region " Control Box Form Constructor(s) "

    ''' <summary>
    ''' This is the only constructor and it takes no argument. hPlugin and hIndicator start at 0,
    ''' and oSecurityList, oFormSM and oTreeSource start at Nothing, until other code sets them.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the form and its child controls are still released.
        Try
            ' The container is disposed only on an explicit Dispose (disposing True) and only when
            ' it exists. On the finalizer path, other managed objects may already be finalized, so
            ' they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing through lets the base Form make the same managed/unmanaged split
            ' for its own resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
