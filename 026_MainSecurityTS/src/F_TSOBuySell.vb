Imports GesFineClass.ClassSecurity
Imports GesFineClass.ClassAccount

Imports GesFineBdd
Imports GesFineBdd.GesFineUtil
Imports GesFineBdd.BddMod
Imports GesFineIcon
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_TSOBuySell
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally so the form still releases its own resources when
        ' disposing a component throws.
        Try
            ' components can be Nothing. disposing is False on the finalizer path, where other
            ' managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both paths, so the base class always receives the same disposing flag
            ' it was called with.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. The form's controls are declared in
    ''' F_TSOBuySell.Controls.vb under the names the designer creates.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

#Region "Variable"
    ''' <summary>
    ''' Indique avec l'axe de lecture de la DB
    ''' </summary>
    ''' <remarks></remarks>
    Private nIndex As Integer
    ''' <summary>
    ''' Permet de connaitre l'ID de la transaction que l'on double clisque, ou 0 dans le cas d'un ajout
    ''' </summary>
    ''' <remarks></remarks>
    Private nID_Transaction As Integer
    ''' <summary>
    ''' ID_TS_OTransaction
    ''' </summary>
    ''' <remarks></remarks>
    Private eTransactionSecurityOrigin As BddMod.TransactionSecurityOrigin
    ''' <summary>
    ''' Contiendra le titre dans le cas d'un achat
    ''' </summary>
    ''' <remarks></remarks>
    Private eStockSecurity As BddMod.SecurityStock
    ''' <summary>
    ''' Le compte que l'on sélectionne cette variable pointera sur lui-même
    ''' </summary>
    ''' <remarks></remarks>
    Private eAccount As BddMod.AccountHolder
    Private eAccountProcessed As BddMod.AccountHolder
    ''' <summary>
    ''' Permet de déterminer si l'enregistrement est un tranfert
    ''' </summary>
    ''' <remarks></remarks>
    Private bIsTransfer As Boolean = False
    ''' <summary>
    ''' Et ici on annule les modifications pour ne pas update
    ''' </summary>
    ''' <remarks></remarks>
    Private bIsNotChanged As Boolean = False
    ''' <summary>
    ''' Info bulle
    ''' </summary>
    ''' <remarks></remarks>
    Private eTTip As New ToolTip()
#End Region

    ''' <summary>
    ''' Gestion de l'ajout dans la DB
    ''' </summary>
    ''' <remarks></remarks>
    Public eFormType As BddMod.FormType
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Every control field above stays Nothing until InitializeComponent assigns it. Code in this
    ''' constructor must not touch those controls before that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler btn_buy.Click, AddressOf Ok_Click
    End Sub

End Class
