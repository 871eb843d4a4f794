''' <summary>
''' Fenêtre main de gesFine
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose always runs, even if disposing the
        ' component container throws, so the window handle and child controls are still released.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. The Nothing check covers a form that never created its components
            ' container.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Every control below is declared WithEvents, so any handler with a matching Handles clause
    ''' attaches automatically when InitializeComponent assigns the field. Until then these fields
    ''' are Nothing.
    ''' </summary>
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider

    Friend WithEvents MI_MenuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents MI_Previous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_Next As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_Main As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_MainNotify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_MainOffLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_MainSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_MainQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_Backup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_BackupExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_BackupImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ImportCurrency As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ImportPrice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ImportPriceLive As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ImportPriceFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_Configuration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationCurrency As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationColour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationRestart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_ConfigurationPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_HelpHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_HelpUpdateGesFine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_HelpOnline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_HelpDonate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_HelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_StatusMain As System.Windows.Forms.StatusStrip
    Friend WithEvents TS_1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TS_Bar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TS_2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TS_3 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Drop-down in the status strip whose three items, High, Medium and Low, are the only child
    ''' entries declared for it here.
    ''' </summary>
    Friend WithEvents TS_Live As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TS_LiveHigh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_LiveMedium As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_LiveLow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS_Connection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Split_SelectMain As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Two separate WinForms timers; their Tick events are raised on the UI thread, so handlers may
    ''' touch controls directly.
    ''' </summary>
    Friend WithEvents TimerSession As System.Windows.Forms.Timer
    Friend WithEvents TimerLive As System.Windows.Forms.Timer
    Friend WithEvents TLP_Select As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TLP_DashBoard As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MI_Display As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayBanner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayBookmark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayDashboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayDashboardAddColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayDashboardDelColumn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayDashboardUnlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool_Selector As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Selector As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Panel_MainPlugin As System.Windows.Forms.Panel
    Friend WithEvents MI_TSCB_History As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MI_PreviousKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_NextKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_LiveUpdated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_RunCode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_DisplayDashboardPlugin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_MainAccountOnline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MI_ConfigurationSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MI_ImportCurrencyFile As System.Windows.Forms.ToolStripMenuItem

    'Donnée
    Private _isRunning As Boolean = False
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so reads before the first assignment need no
    ''' null check.
    ''' </summary>
    Private _currentValue As String = String.Empty

    ''' <summary>
    ''' Together with the next three fields, these positions start at zero, the Integer default,
    ''' until code assigns them.
    ''' </summary>
    Private _panelX As Integer
    Private _panelY As Integer
    Private _dragStartX As Integer
    Private _dragStartY As Integer

    ''' <summary>
    ''' The starting value comes from StringDecoder.DecodeString, evaluated once per instance during
    ''' field initialization, before InitializeComponent runs.
    ''' </summary>
    Private _selectedItemName As String = StringDecoder.DecodeString(-1934140304)

    ''' <summary>
    ''' Non-generic Hashtable: keys and values are typed Object, so values read from it must be cast
    ''' back, and a missing key returns Nothing instead of throwing.
    ''' </summary>
    Private _itemTextCache As New Hashtable

    ''' <summary>
    ''' These public delegate instances are built in field initializers bound to this form's
    ''' methods. They therefore exist before any control does, and other code can pass them to the
    ''' form's Invoke or BeginInvoke to run the target on the UI thread.
    ''' </summary>
    Public FLP_Dashboard_AjustSizeDelegate As New FLP_Dashboard_AjustSizeDelegateHandler(AddressOf Me.ArrangeDashboardRow)
    Public TSStatusUpdateDelegate As New TSStatusUpdateDelegateHandler(AddressOf Me.SetItemText)
    Public TSStatusLoadDelegate As New TSStatusLoadDelegateHandler(AddressOf Me.ShowItemText)

    Public Build_SelectorDelegate As New Build_SelectorDelegateHandler(AddressOf Build_Selector)
    Public HistoryUpdateDelegate As New HistoryUpdateDelegateHandler(AddressOf Me.HistoryUpdate)
    Public HistoryResetDelegate As New HistoryResetDelegateHandler(AddressOf HistoryReset)

    ''' <summary>
    ''' VB runs the field initializers above right after MyBase.New returns, so the delegates, cache
    ''' and starting strings are set before the controls are created.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Creates the controls and assigns the WithEvents fields. Any code touching a control
        ' field must run after this call, or it will see Nothing.
        Me.InitializeComponent()
    End Sub

End Class
