<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'Icon du systray
    Friend WithEvents NotifyIconMain As System.Windows.Forms.NotifyIcon

    Friend WithEvents ImageListMain As System.Windows.Forms.ImageList

    Friend WithEvents ContextMenuStripMain As System.Windows.Forms.ContextMenuStrip

    Friend WithEvents TSMI_ShowNotification As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents TSMI_RunGesFine As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents TSMI_Setup As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents TSMI_DefinePosition As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents TSMI_Disable As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents TSMI_Close As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

    'Conteneur principal de notification type lync (au dessus de la barre des taches)
    Friend WithEvents SplitContainer0 As System.Windows.Forms.SplitContainer

    Friend WithEvents TabControl_Type As System.Windows.Forms.TabControl

    Friend WithEvents TP_History As System.Windows.Forms.TabPage

    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer

    Friend WithEvents L_Holder As System.Windows.Forms.Label

    Friend WithEvents DGV_Notification As System.Windows.Forms.DataGridView

    Friend WithEvents TP_Position As System.Windows.Forms.TabPage

    Friend WithEvents L_Position As System.Windows.Forms.Label

    Friend WithEvents Btn_Mask As System.Windows.Forms.Button

    Friend WithEvents TimerMain As System.Windows.Forms.Timer

    Friend WithEvents ImageListHistory As System.Windows.Forms.ImageList

    Friend WithEvents TSMI_RefreshNotification As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents DGV_IconInfo As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_Text As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_IconType As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_id_n As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Mise en forme du splash screen"
    Private _layoutValue1 As Integer
    Private _layoutValue2 As Integer
    Private _layoutValue3 As Integer
    Private _layoutValue4 As Integer
    Private _layoutValue5 As Integer
    Private _layoutValue6 As Integer
    Private _layoutFlag1 As Boolean = False
    Private _layoutFlag2 As Boolean = False
#End Region

#Region "variable de synchro service GesFine_<-->_GesFineNotify"
    Private _syncFlag1 As Boolean = False
    Private _syncFlag2 As Boolean = False
#End Region

#Region "Variable des composants windows"
    ''' <summary>
    ''' Any handler declared with Handles IdleWatch attaches only when this field is assigned, and
    ''' moves to the new object if the field is reassigned.
    ''' </summary>
    Friend WithEvents IdleWatch As IdleWatcher

    Private _componentFlag1 As Boolean = False
    Private _componentFlag2 As Boolean = False

#End Region

#Region "variable Système"
    Private _holder As GesFineBdd.BddMod.Holder
    Private _holderValue As Integer
#End Region

#Region "Variable Webclient"
    ''' <summary>
    ''' Field initializers run before the constructor body, so this client exists before
    ''' InitializeComponent builds the form.
    ''' </summary>
    Private _webClient As System.Net.WebClient = New System.Net.WebClient
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control field is used. Until then every WithEvents
    ''' field here is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Marks the method so the debugger steps over it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call. During finalization the
            ' other managed objects may already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its window handle and controls
            ' even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
