' Declares the controls and per-instance state of a Windows Forms dialog, along with its
' constructor and disposal logic. The constructor builds the controls through InitializeComponent
' before any other code can use them. Dispose releases the component container first and then
' hands off to the base form.
Imports GesFineBdd.BddMod

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' Each label below is declared WithEvents, so Handles clauses in the other part of this
    ''' partial class can attach to its events.
    ''' </summary>
    Friend WithEvents L_DateBeginCurrent As System.Windows.Forms.Label
    Friend WithEvents L_InitialBalanceCurrent As System.Windows.Forms.Label
    Friend WithEvents L_RateToTerm As System.Windows.Forms.Label
    Friend WithEvents L_NbMonth As System.Windows.Forms.Label
    Friend WithEvents L_DateBeginToTerm As System.Windows.Forms.Label
    Friend WithEvents L_InitialBalancePaidToTerm As System.Windows.Forms.Label
    Friend WithEvents L_DateBeginByPeriod As System.Windows.Forms.Label
    Friend WithEvents L_InitialBalancePaidByPeriod As System.Windows.Forms.Label
    Friend WithEvents L_ValuePeriod As System.Windows.Forms.Label
    Friend WithEvents GP_PaidKind As System.Windows.Forms.GroupBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents L_Bank As System.Windows.Forms.Label
    Friend WithEvents L_Alert As System.Windows.Forms.Label
    Friend WithEvents L_Validated As System.Windows.Forms.Label
    Friend WithEvents L_DisplayDate As System.Windows.Forms.Label
    Friend WithEvents L_NbMonthToDisplayDate As System.Windows.Forms.Label
    Friend WithEvents L_DocCurrentRq As System.Windows.Forms.Label
    Friend WithEvents L_DocCurrentNote As System.Windows.Forms.Label
    Friend WithEvents L_DocCurrentDirectory As System.Windows.Forms.Label
    Friend WithEvents L_DocCurrent As System.Windows.Forms.Label
    Friend WithEvents L_NbDecimalDisplay As System.Windows.Forms.Label
    Friend WithEvents L_Precision As System.Windows.Forms.Label
    Friend WithEvents L_NbDecimalMax As System.Windows.Forms.Label
    Friend WithEvents L_Classification As System.Windows.Forms.Label
    Friend WithEvents L_RefMask As System.Windows.Forms.Label
    Friend WithEvents L_Display As System.Windows.Forms.Label

    Private _formWidth As Integer
    Private _currencyIndex As Integer
    Private _accountId As Integer
    Private _originalName As String
    Private _isAccountFormOpen As Boolean
    Private _initialAlert1 As Integer
    Private _originalAlert1 As Integer
    Private _initialAlert2 As Integer
    Private _originalAlert2 As Integer
    Private _initialAlert3 As Integer
    Private _originalAlert3 As Integer
    Private _paidValuePeriod As APaidValuePeriod
    Private _paidPaymentDate As APaidPaymentDate
    Private _alertCount As Integer
    Private _accountType As Integer
    Private _accountNotes As String
    Private _blankValue As String = String.Empty
    ''' <summary>
    ''' The ArrayList fields are created along with the form, so they are never Nothing when code
    ''' first reads them.
    ''' </summary>
    Private _kindList As New ArrayList
    Private _pendingAccountUpdates As New ArrayList
    Private _checkBookUpdates As New ArrayList
    Private _holderList As New ArrayList
    ''' <summary>
    ''' _isBusy starts as True, unlike the other Boolean flags, which start as False.
    ''' </summary>
    Private _isBusy As Boolean = True
    Private _isCustomNodeSelected As Boolean = False
    Private _hasChanges As Boolean = False
    Private _isLocked As Boolean = False
    Private _accountListForm As SelectAccountForm2
    ''' <summary>
    ''' eFormType and oHandleParent are Public, so the caller can set them directly on the instance.
    ''' </summary>
    Public eFormType As FormType
    Public oHandleParent As IntPtr

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed component
            ' container is left alone and only the base disposal runs.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
