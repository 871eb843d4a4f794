' Defines the application's main form, which sits in the system tray with a notification icon, a
' context menu and a notification panel holding tabs, a grid, a timer and image lists. The
' constructor builds the controls first, then calls Translate_F_Main, Handler_F_Main and
' ResetAlertState in that order. Private integer and boolean fields hold layout, sync and
' component state for the form's other members. Dispose releases the designer's component
' container and then the base form.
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

    Friend WithEvents QuitApplication As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

    'Conteneur principal de notification type lync (au dessus de la barre des taches)
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    Friend WithEvents LblSecteur As System.Windows.Forms.Label

    Friend WithEvents DgvWait As System.Windows.Forms.DataGridView

    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage

    Friend WithEvents LbStop As System.Windows.Forms.Label

    Friend WithEvents BtnOpt As System.Windows.Forms.Button

    Friend WithEvents TimClear As System.Windows.Forms.Timer

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    Friend WithEvents TSMI_RefreshNotification As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents IconCol As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents NumaffCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtcrCol As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DcrCol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DlmtCol As System.Windows.Forms.DataGridViewTextBoxColumn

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
    ''' Because the field is declared WithEvents, any handlers declared with Handles on IdleWatch
    ''' are attached or detached whenever the field is reassigned.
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
    ''' The field initializer runs when the form is constructed, before the body of New, so each
    ''' form instance has its own WebClient.
    ''' </summary>
    Private _webClient As System.Net.WebClient = New System.Net.WebClient
#End Region

    ''' <summary>
    ''' InitializeComponent has to run first, since the WithEvents control fields stay Nothing until
    ''' something assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Translate_F_Main()
        Handler_F_Main()
        ResetAlertState()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even when components.Dispose
        ' throws.
        Try
            ' components stays Nothing when no designer component needed a container, and it is
            ' only touched when disposing is True, not when called from the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
