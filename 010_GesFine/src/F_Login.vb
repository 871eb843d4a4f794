' Declares the designer half of a login window: its child controls, the disposal of its component
' container, and fields holding login state. The constructor only calls InitializeComponent, which
' fills the control fields. Delegate fields are each bound to an instance method of this form, so
' the login, loading, closing and update steps can be invoked through them. eLoginStatus starts as
' ActionAnnuler until other code assigns it.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form release its handle even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose; a finalizer call passes
            ' disposing as False and skips them.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents L_Log2 As System.Windows.Forms.Label
    Friend WithEvents L_Log1 As System.Windows.Forms.Label
    Friend WithEvents PB_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Back As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The tab control has two pages: TP_Pass holds the password entry and TP_Install holds the
    ''' database directory choice.
    ''' </summary>
    Friend WithEvents TC_Design As System.Windows.Forms.TabControl
    Friend WithEvents TP_Pass As System.Windows.Forms.TabPage
    Friend WithEvents TLP_Password As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents L_Password As System.Windows.Forms.Label
    Friend WithEvents TB_Password As System.Windows.Forms.TextBox
    Friend WithEvents CB_DisplayPassword As System.Windows.Forms.CheckBox
    Friend WithEvents TP_Install As System.Windows.Forms.TabPage
    Friend WithEvents TLP_Directory As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Inside one group box the two radio buttons exclude each other, so exactly one of new or
    ''' existing database is chosen once either is checked.
    ''' </summary>
    Friend WithEvents GP_OptionInstall As System.Windows.Forms.GroupBox
    Friend WithEvents RB_DataBaseNew As System.Windows.Forms.RadioButton
    Friend WithEvents RB_DataBaseExisting As System.Windows.Forms.RadioButton
    Friend WithEvents L_Directory As System.Windows.Forms.Label
    Friend WithEvents TB_Directory As System.Windows.Forms.TextBox
    Friend WithEvents B_Directory As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Quit As System.Windows.Forms.Button
    Friend WithEvents L_CheckPixel As System.Windows.Forms.Label

#Region "Variables"

    ''' <summary>Worker destiné à gérer la connexion de manière Asynchrone, c'est à dire sans bloquer l'interface durant le temps de connexion
    ''' </summary>
    Private _loginWorker As New BackgroundWorker
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private _logNote As String = String.Empty

    Public eLoginStatus As GesFineBdd.BddMod.LoginStatus = GesFineBdd.BddMod.LoginStatus.ActionAnnuler

    ''' <summary>
    ''' These integers all start at zero when the form is created.
    ''' </summary>
    Private _failedAttempts As Integer
    Private _mouseStartY As Integer
    Private _mouseStartX As Integer
    Private _loginCount As Integer

    ''' <summary>
    ''' Definit le mode de connexion en ouverture d'une base séléctionnée ou création d'une base.
    ''' </summary>
    Public eLoginType As GesFineBdd.BddMod.LoginType
#End Region

#Region "Propriétés"

    ''' <summary>Handle du parent</summary>
    Public oHandleParent As IntPtr

#End Region

#Region "Callback"

    ''' <summary>
    ''' VB runs field initializers before the constructor body, so these delegates already exist
    ''' when InitializeComponent runs.
    ''' </summary>
    Private _actionCallback As New FormActionHandler(AddressOf AttemptLogin)
    Private _loadSettingsDelegate As New FormStateHandler(AddressOf ApplyStartupSettings)
    Private _checkDataDelegate As New CheckDataDelegate(AddressOf InitializeLocalization)
    Private _closeCallback As New FormCloseHandler(AddressOf RunBackupRotation)
    Private _loadCallback As New FormLoadHandler(AddressOf ValidateDatabase)

    ''' <summary>Delegate Update Form Main</summary>
    Public LoginDataSetupDelegate As New LoginDataSetupDelegateHandler(AddressOf InitializeLoginForm)

    Private _dataUpdateCallback As New LoginDataUpdateHandler(AddressOf LoginDataUpdate)

    ''' <summary>Delegate InputPassword </summary>
    Public LoginInputPassDelegate As New LoginInputPassDelegateHandler(AddressOf HandleLoginType)

    ''' <summary>
    ''' Like the other delegate fields, this one is public, so outside code can call the bound
    ''' method through it.
    ''' </summary>
    Public LoginLoadCheckDelegate As New LoginLoadCheckDelegateHandler(AddressOf LoginLoadCheck)

#End Region

End Class
