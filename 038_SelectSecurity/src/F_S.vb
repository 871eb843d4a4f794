' Declares the controls and the per-instance state of a Windows Forms dialog built around a tab
' control, with pages for a security's identity, price download settings, splits, alerts, lists,
' classes and decimal precision, along with the toolbars, grids and context menus those pages use.
' Private fields next to the controls keep the selected security id, a second id for splits, a
' SecurityStock record and four lists that start empty and gather deleted keys and ids from the
' class pages. The constructor only runs InitializeComponent, and Dispose frees the components
' container before handing off to the base form.
Imports GesFineBdd.BddMod
Imports System.Data.SQLite

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_S
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets other code in the same assembly reach each control, and WithEvents lets methods
    ''' bind to its events through Handles clauses. If one of these fields is assigned a new object,
    ''' VB unhooks the handlers from the old object and hooks them to the new one. Every field here
    ''' stays Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' The split and alert menus share one layout: modify, a separator, add and delete. Only the
    ''' alert menu adds a delete-all item. Each item is its own field, so code can enable, hide or
    ''' handle any single entry by its name.
    ''' </summary>
    Friend WithEvents ContextMenu_Split As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_SplitModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SplitSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_SplitAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SplitDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Alert As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_AlertModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_AlertSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_AlertAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_AlertDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_AlertDeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Each page of this tab control is a TP_ field declared below. Code that selects or hides a
    ''' page uses these fields and not page indexes, so reordering the pages in the designer does
    ''' not change which page a field names.
    ''' </summary>
    Friend WithEvents TC_Security As System.Windows.Forms.TabControl
    Friend WithEvents TP_Kind As System.Windows.Forms.TabPage
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The CB_ prefix is shared by check boxes and combo boxes. This field is a CheckBox, so read
    ''' its Checked state. The CB_ fields that are ComboBox controls expose a selection instead.
    ''' </summary>
    Friend WithEvents CB_CreateList As System.Windows.Forms.CheckBox
    Friend WithEvents L_Issuer As System.Windows.Forms.Label
    Friend WithEvents TB_Issuer As System.Windows.Forms.TextBox
    Friend WithEvents L_ISIN As System.Windows.Forms.Label
    ''' <summary>
    ''' Input here is limited by whatever mask the MaskedTextBox carries. Reading Text may include
    ''' or leave out literal and prompt characters, depending on its TextMaskFormat setting.
    ''' </summary>
    Friend WithEvents MTB_ISIN As System.Windows.Forms.MaskedTextBox
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents Btn_Currency As System.Windows.Forms.Button
    Friend WithEvents L_Nature As System.Windows.Forms.Label
    Friend WithEvents TB_Security As System.Windows.Forms.TextBox
    Friend WithEvents CB_Nature As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Currency As System.Windows.Forms.ComboBox
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents L_Security As System.Windows.Forms.Label
    Friend WithEvents TP_Price As System.Windows.Forms.TabPage
    Friend WithEvents CB_DownloadSourceClosing As System.Windows.Forms.ComboBox
    Friend WithEvents L_DownloadSourceClosing As System.Windows.Forms.Label
    Friend WithEvents L_DownloadPrice As System.Windows.Forms.Label
    Friend WithEvents TP_Split As System.Windows.Forms.TabPage
    Friend WithEvents Tool_Split As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_SplitAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_SplitModify As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The split grid's columns are declared separately as DGV_Split_ fields further down. Cells
    ''' can therefore be reached through a column object instead of a hard-coded index.
    ''' </summary>
    Friend WithEvents DGV_Split As System.Windows.Forms.DataGridView
    Friend WithEvents TP_Alert As System.Windows.Forms.TabPage
    Friend WithEvents Tool_Alert As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_AlertAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_AlertModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGV_Alert As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Column fields take the grid's name plus a suffix. The suffix id_s appears on the alert,
    ''' split and class grids alike, so code that reads that column can use the same suffix in all
    ''' three grids.
    ''' </summary>
    Friend WithEvents DGV_Alert_id_sa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Alert_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' This image column holds images in its cells, not text. Code that fills it must supply an
    ''' Image (or an icon the column converts), not a string.
    ''' </summary>
    Friend WithEvents DGV_Alert_st As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_Alert_f_ks As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Alert_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Alert_d_b As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Alert_d_e As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Alert_f_p As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TP_List As System.Windows.Forms.TabPage
    Friend WithEvents Tool_List As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Associate As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_ListAssociate As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ListDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents TP_Advanced As System.Windows.Forms.TabPage
    Friend WithEvents L_NbDecimalDisplayPrice As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown stores its Value as Decimal, and the value is held within the control's
    ''' Minimum and Maximum. Code that needs a count of decimals or years must convert it to an
    ''' integer type.
    ''' </summary>
    Friend WithEvents NUD_NbDecimalDisplayPrice As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbDecimalMaxPrice As System.Windows.Forms.Label
    Friend WithEvents NUD_NbDecimalMaxPrice As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Precision As System.Windows.Forms.Label
    Friend WithEvents L_NbDecimalMaxNbSecurity As System.Windows.Forms.Label
    Friend WithEvents NUD_NbDecimalMaxNbSecurity As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    ''' <summary>
    ''' The security, list and class trees are GesFineClass.BufferedTreeView rather than the stock
    ''' TreeView. That means the designer and the build both need the GesFineClass assembly
    ''' referenced.
    ''' </summary>
    Friend WithEvents TV_Security As GesFineClass.BufferedTreeView
    Friend WithEvents TV_List As GesFineClass.BufferedTreeView
    ''' <summary>
    ''' The split grid's column fields follow the same grid-name-plus-suffix pattern as the alert
    ''' columns above. They share the id_s suffix as well.
    ''' </summary>
    Friend WithEvents DGV_Split_id_spl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Split_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Split_f_ks As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Split_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Split_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Split_f_r As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TP_Class As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Tool_ClassSecurity As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_ClassSecurityAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ClassSecurityDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGV_Class As System.Windows.Forms.DataGridView
    Friend WithEvents Tool_Class As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Class_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_SubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV_Class As GesFineClass.BufferedTreeView
    ''' <summary>
    ''' The class menu repeats the class toolbar's expand, collapse, add, sub-add and modify
    ''' actions. It also adds delete and merge, which have no toolbar button here.
    ''' </summary>
    Friend WithEvents ContextMenu_Class As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Class_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Class_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Class_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_SubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Merge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGV_Class_id_cls As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Class_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Class_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CB_DownloadRatioType As System.Windows.Forms.ComboBox
    Friend WithEvents L_DownloadRatioType As System.Windows.Forms.Label
    Friend WithEvents L_NbYearPreservationPrice As System.Windows.Forms.Label
    Friend WithEvents NUD_NbYearPreservationPrice As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_DownloadRatio As System.Windows.Forms.Label
    Friend WithEvents NUD_DownloadRatio As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Each download code has its own combo box, text box and button: closing uses CB_, TB_ and
    ''' Btn_DownloadCodeClosing, and live uses the matching Live trio. Any change to one set should
    ''' be mirrored in the other.
    ''' </summary>
    Friend WithEvents L_DownloadCodeClosing As System.Windows.Forms.Label
    Friend WithEvents Btn_DownloadCodeLive As System.Windows.Forms.Button
    Friend WithEvents CB_DownloadCodeLive As System.Windows.Forms.ComboBox
    Friend WithEvents TB_DownloadCodeLive As System.Windows.Forms.TextBox
    Friend WithEvents L_DownloadCodeLive As System.Windows.Forms.Label
    Friend WithEvents CB_DownloadSourceLive As System.Windows.Forms.ComboBox
    Friend WithEvents L_DownloadSourceLive As System.Windows.Forms.Label
    Friend WithEvents Btn_DownloadCodeClosing As System.Windows.Forms.Button
    Friend WithEvents CB_DownloadCodeClosing As System.Windows.Forms.ComboBox
    Friend WithEvents TB_DownloadCodeClosing As System.Windows.Forms.TextBox
    Friend WithEvents CB_DownloadSourceIndiceComposition As System.Windows.Forms.ComboBox
    Friend WithEvents L_DownloadSourceIndiceComposition As System.Windows.Forms.Label
    Friend WithEvents L_DownloadSourceLiveNote As System.Windows.Forms.Label
    Friend WithEvents L_SourceName As System.Windows.Forms.Label
    Friend WithEvents Btn_SourceName As System.Windows.Forms.Button
    Friend WithEvents CB_SourceName As System.Windows.Forms.ComboBox
    Friend WithEvents TB_DownloadCodeIndice As System.Windows.Forms.TextBox
    Friend WithEvents L_DownloadCodeIndice As System.Windows.Forms.Label
    Friend WithEvents CB_DownloadSourceIndiceLive As System.Windows.Forms.ComboBox
    Friend WithEvents L_DownloadSourceIndiceLive As System.Windows.Forms.Label
    Friend WithEvents CB_DownloadSourceISIN As System.Windows.Forms.ComboBox
    Friend WithEvents L_DownloadSourceISIN As System.Windows.Forms.Label

    '------------------------------------- Property -------------------------------------
    ''' <summary>id du titre séléctionné dans la vue principale</summary>
    Private m_IdS As Integer
    ''' <summary>id du titre séléctionné pour partage</summary>
    Private m_IdS_Split As Integer
    ''' <summary>Structure stockant les carcatérisques principales du titre</summary>
    Private m_ts As SecurityStock
    ''' <summary>Message pour test sur le libellé du titre existant</summary>
    Private m_lbltxt_Security As String
    ''' <summary>Message pour test sur le libellé de l'émetteur existant</summary>
    Private m_lbltxt_Issuer As String
    ''' <summary>Liste des replacement keys supprimées pour la classification du titre</summary>
    Private m_DelRk_ClassSec As ArrayList = New ArrayList()
    ''' <summary>Liste des replacement keys supprimées pour les classifications disponibles</summary>
    Private m_DelRk_Class As ArrayList = New ArrayList()
    ''' <summary>Liste des id classe supprimés pour les classifications disponibles</summary>
    Private m_DelId_Class As ArrayList = New ArrayList()
    ''' <summary>Liste des id classification supprimés pour les classifications disponibles</summary>
    Private m_DelId_Classification As ArrayList = New ArrayList()
    ''' <summary>Indicateur de la présence de la colonne de sélection des classes</summary>
    Private m_IsClassColumn As Boolean = True
    ''' <summary>Indicateur de la présence d'une alerte de cours</summary>
    Private m_HadAlert As Boolean = False
    ''' <summary>formulaire de modification du tableau des matières</summary>
    Private m_F_SM As F_SM
    ''' <summary>pointeur de tooltip</summary>
    Private m_ToolTipForListAssociate As ToolTip = New ToolTip()

    '------------------------------------- Declaration Variable -------------------------------------
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' This field and oHandleParent are public and can be set by the creating code. The constructor
    ''' takes no arguments and does not set them.
    ''' </summary>
    Public eFormType As FormType

    ''' <summary>
    ''' InitializeComponent must run first, since it assigns every WithEvents control field. Code
    ''' placed before it would find those fields still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its window and child controls even
        ' if disposing the components container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, and other managed
            ' objects must not be touched. components is Nothing when the form holds no component
            ' that needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose frees the window handle and the child controls that were added
            ' to the form.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
