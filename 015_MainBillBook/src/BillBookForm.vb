' Designer-side part of the bill book form: it declares the component container, the print menu
' controls and the form's state flags, and exposes delegate instances that let outside code call
' the form's translation, layout, settings-loading, refresh and search-reset routines. Disposal
' releases the container before the base form.
Imports PluginUIInterface
Imports GesFineMsg
Imports MainBillBook.BibliOpe
Imports System.Windows.Forms.Control
Imports GesFineBdd.BddConnect
Imports GesFineBdd.BddTable
Imports System.Data.SQLite
Imports GesFineIcon.GesFineIcon
Imports GesFineBdd.BddCalc
Imports GesFineClass.FineBufferedGridView
Imports GesFineClass.FineControlInsert
Imports GesFineClass.FineDocument
Imports GesFineClass.DataTableXML


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BillBookForm
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class attach with Handles clauses.
    ''' </summary>
    Friend WithEvents _printPreviewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _printRunMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _printNameBox As System.Windows.Forms.ToolStripTextBox

    '--------------------------------------------------
    Private _isLoading As Boolean = False
    Private _selectedIndex As Integer = 0

    '--------------------------------------------------
    Private _currentFilter As String = String.Empty

    'Traduction des composants
    Public Translate_F_BBMDelegate As New Translate_F_BBMDelegateHandler(AddressOf Translate_F_BBM)
    'Mise en forme des composants
    Public Presentation_F_BBMDelegate As New Presentation_F_BBMDelegateHandler(AddressOf Presentation_F_BBM)
    'Chargement des paramètres
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadDecimalSettings)
    'Chargement des informations
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf RefreshTransactions)
    ''' <summary>
    ''' The lambda ignores bReLoadData, so every search call does a full refresh with
    ''' RefreshType.All.
    ''' </summary>
    Public BillBookSearchDelegate As New BillBookSearchDelegateHandler(Sub(bReLoadData As Boolean) RefreshTransactions(GesFineBdd.BddMod.RefreshType.All))
    Public BillBookSearchEraseDelegate As New BillBookSearchEraseDelegateHandler(AddressOf BillBookSearchErase)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, not from the finalizer
            ' path, and only when a container was created.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Inside Finally so the base form is disposed even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
