' Holds the declarations half of the partial settings form: the controls it exposes as WithEvents
' fields, a few private fields for tab position, two connection identifiers and a font flag, a
' public window handle, and the constructor and Dispose override. The constructor only calls
' InitializeComponent, and Dispose releases the component container before handing off to the base
' form.
Imports System.Resources
Imports GesFineClass.ClassUtil
Imports GesFineClass.ClassAction
Imports GesFineClass.ClassFileDir
Imports GesFineClass.ClassForm
Imports GesFineClass.ClassList
Imports GesFineClass.ClassLog
Imports GesFineClass.ClassSql
Imports GesFineClass.ClassTreeView
Imports GesFineClass.ClassXml
Imports GesFineBdd.BddCurrencyMod
Imports GesFineBdd.BddMod
Imports System.Data.SQLite

''' <summary>Formulaire de configuration du logiciels</summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_Setup
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets any method with a matching Handles clause attach to
    ''' their events automatically whenever the field is assigned.
    ''' </summary>
    Friend WithEvents L_BackupAutomatic As System.Windows.Forms.Label
    Friend WithEvents TP_Security As System.Windows.Forms.TabPage
    Friend WithEvents GB_SecuritySellOption As System.Windows.Forms.GroupBox
    Friend WithEvents L_SecuritySellGroup As System.Windows.Forms.Label
    Friend WithEvents L_SecuritySellKeep As System.Windows.Forms.Label
    Friend WithEvents RB_SecuritySellGroup As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SecuritySellKeep As System.Windows.Forms.RadioButton
    Friend WithEvents L_SecuritySellOption As System.Windows.Forms.Label
    Friend WithEvents L_SecurityAlert As System.Windows.Forms.Label
    Friend WithEvents L_SecurityAlertDelete As System.Windows.Forms.Label
    Friend WithEvents Btn_SecurityAlertDelete As System.Windows.Forms.Button
    Friend WithEvents L_SecurityIndiceRefresh As System.Windows.Forms.Label
    Friend WithEvents L_SecurityIndice As System.Windows.Forms.Label
    Friend WithEvents Btn_SecurityIndiceRefresh As System.Windows.Forms.Button
    Friend WithEvents L_NbNumberMaxCurrency As System.Windows.Forms.Label
    Friend WithEvents NUD_NbNumberMaxCurrency As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Check As System.Windows.Forms.Label
    Friend WithEvents Btn_Check As System.Windows.Forms.Button
    Friend WithEvents Btn_Compact As System.Windows.Forms.Button
    Friend WithEvents L_ResetBdd As System.Windows.Forms.Label
    Friend WithEvents Btn_ResetBdd As System.Windows.Forms.Button
    Friend WithEvents L_Compact As System.Windows.Forms.Label
    Friend WithEvents CB_ResetColor As System.Windows.Forms.CheckBox
    Friend WithEvents L_RowHeight As System.Windows.Forms.Label
    Friend WithEvents NUD_RowHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_DisplayFullScreen As System.Windows.Forms.CheckBox
    Friend WithEvents L_Printer As System.Windows.Forms.Label
    Friend WithEvents CB_SetWindowsDefaultPrinterToPrint As System.Windows.Forms.CheckBox
    Friend WithEvents CB_DisablePerfoDB As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Both tab indices start at 0 until code assigns them.
    ''' </summary>
    Private _previousTabIndex As Integer
    Private _currentTabIndex As Integer
    Private _connectionId As GesFineBdd.BddMod.ConnectionIdType
    ''' <summary>
    ''' A second connection identifier is kept apart from the main one, so the two can refer to
    ''' different connections.
    ''' </summary>
    Private _backupConnectionId As GesFineBdd.BddMod.ConnectionIdType
    ''' <summary>
    ''' Starts False explicitly, so the form begins with no font change recorded.
    ''' </summary>
    Private _fontChanged As Boolean = False
    ''' <summary>
    ''' Public so a caller can set it, and it stays IntPtr.Zero until one does.
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' InitializeComponent is the constructor's only call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base form's Dispose still runs even if disposing the
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose, not from the finalizer, and
            ' only if it was ever created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
