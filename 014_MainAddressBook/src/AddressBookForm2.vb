' Partial form class that binds five public delegate fields to its own methods and releases its
' component container when disposed; the field initializers run before the constructor calls
' InitializeComponent.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AddressBookForm2
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private _components As System.ComponentModel.IContainer

    Private _initialized As Boolean = False

    Public Translate_F_AdBMDelegate As Translate_F_AdBMDelegateHandler = AddressOf Translate_F_AdBM
    Public Presentation_F_AdBMDelegate As Presentation_F_AdBMDelegateHandler = AddressOf Presentation_F_AdBM
    Public LoadMainDelegate As LoadMainDelegateHandler = AddressOf LoadAddressData
    ''' <summary>
    ''' Invoking AddressSearchDelegate runs TogglePanelCollapsed, not a search routine.
    ''' </summary>
    Public AddressSearchDelegate As AddressSearchDelegateHandler = AddressOf TogglePanelCollapsed
    Public AddressSearchEraseDelegate As AddressSearchEraseDelegateHandler = AddressOf ResetSearchFilters

    Public Sub New()

        InitializeComponent()

    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only when disposing is True, so the finalizer path skips
            ' them.
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            ' Runs in Finally so base disposal happens even if releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
