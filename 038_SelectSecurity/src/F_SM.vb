Imports System.Drawing
Imports System.Resources
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports PluginUIInterface
Imports GesFineClass.DynamicDatabase
Imports GesFineBdd.Bdd
Imports GesFineMsg.Msg
Imports GesFineIcon.Ico
Imports GesFineClass.ManageDossier

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose. On the finalizer path
            ' (disposing False) they are left alone, and the container is Nothing when the
            ' designer created none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are Nothing until InitializeComponent runs. Because they are WithEvents,
    ''' assigning a new instance moves any Handles subscriptions to it.
    ''' </summary>
    Friend WithEvents Split_S As System.Windows.Forms.SplitContainer
    Friend WithEvents L_S As System.Windows.Forms.Label
    Friend WithEvents Tool_S As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_S_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_SubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_AllCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_NoCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenu_S As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_S_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_S_NoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_S_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_S_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_SubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Associate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_DeleteWithoutList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents TV_S As GesFineClass.BufferedTreeView
    Friend WithEvents L_Check As System.Windows.Forms.Label
    Friend WithEvents Tool_S_Search As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_S_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSTB_S_Search As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents Btn_S_ModifyBoard As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_S_ModifyBoard As System.Windows.Forms.ToolStripMenuItem

    Private m_SelectedNode As TreeNode
    Private m_ToolTip As New ToolTip
    ''' <summary>
    ''' Starts at -1 so that no valid zero-based index is recorded before one is set.
    ''' </summary>
    Private m_LastIndex As Integer = -1

#Region "Delegate"
    Public Sub New()

        ' MyBase.New must come first. The field initializers, including the tooltip and the
        ' delegates below, run right after it and before InitializeComponent.
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Each delegate is created once per form and bound to this instance's method, so callers
    ''' holding it always reach this form.
    ''' </summary>
    Public Translate_F_SMDelegate As New Translate_F_SMDelegateHandler(AddressOf Translate_F_SM)
    Public Presentation_F_SMDelegate As New Presentation_F_SMDelegateHandler(AddressOf Presentation_F_SM)
    Public LoadSelectSecurityDelegate As New LoadSelectSecurityDelegateHandler(AddressOf Me.LoadSelectSecurity)
    Public LoadSelectPortfolioDelegate As New LoadSelectPortfolioDelegateHandler(AddressOf LoadSelectPortfolio)
    Public LoadSelectSecurityAlertDelegate As New LoadSelectSecurityAlertDelegateHandler(AddressOf LoadSelectSecurityAlert)
    Public TVSecuritySetCheckedDefaultDelegate As New TVSecuritySetCheckedDefaultDelegateHandler(AddressOf Me.TVSecuritySetCheckedDefault)
    Public SelectSecurityModeTickingDelegate As New SelectSecurityModeTickingDelegateHandler(AddressOf SelectSecurityModeTicking)
    Public SelectSecurityAllCheckDelegate As New SelectSecurityAllCheckDelegateHandler(AddressOf TVSecurityCheck)
    Public SelectSecurityUpdateLabelDelegate As New SelectSecurityUpdateLabelDelegateHandler(AddressOf TVSecurityDispTextSelection)
#End Region


End Class
