' Declares the designer half of a Windows Forms form built around a buffered tree view, with a
' toolbar, search box and menu items held as WithEvents fields so that handler methods can bind to
' their events. On construction the base form is created, the instance field initializers then
' build the tooltip, the index sentinel and the public delegates, and InitializeComponent finally
' creates the controls. Dispose frees the designer's component container and then always releases
' the form itself.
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
        ' The Finally block makes the base Dispose run even if disposing the components throws, so
        ' the window handle is still released.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components stays Nothing if the designer added none.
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
    ''' WithEvents lets Handles clauses attach to these controls; reassigning a field moves its
    ''' handlers to the new object.
    ''' </summary>
    Friend WithEvents tlbCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuDeselectionnerTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSelectionnerTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssociateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TreeViewSecurity As GesFineClass.BufferedTreeView
    Friend WithEvents LblTitreSelect As System.Windows.Forms.Label
    Friend WithEvents SearchToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents TsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsbErase As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBoxSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents mnuModifyBoard As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Private state kept between events, outside the designer-built controls.
    ''' </summary>
    Private m_SelectedNode As TreeNode
    Private m_ToolTip As New ToolTip
    ''' <summary>
    ''' Starts at -1, below any zero-based index, so the first real index always differs from it.
    ''' </summary>
    Private m_LastIndex As Integer = -1

#Region "Delegate"
    Public Sub New()

        ' In Visual Basic the field initializers below run right after this call and before
        ' InitializeComponent, so the delegates exist before any control does.
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Each delegate is bound to a method of this form when the instance is created, and being
    ''' public it can be invoked or replaced by any code holding the form.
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
