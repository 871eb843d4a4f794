Imports GesFineClass
Imports ZedGraph
Imports GesFineBdd
Imports GesFineMsg
Imports ToolGraph
Imports System.Drawing.Printing
Imports GesFineIcon
Imports ExpandableGridView
Imports PluginUIInterface

'Part 1 = Load - New - Declare Delegate - Refresh Language - Method Presentation
Partial Public Class F_SG

#Region "Declaration of the Form"

    Sub New()

        ' Field initializers, including the delegate fields below, run before this call, so
        ' InitializeComponent can already use them.
        InitializeComponent()

    End Sub
#End Region

#Region "Declaration of Delegate (Language, Generic Form and Personnal Form)"
    Private IsLanguageLoadDone As Boolean = False
    Public oToolGraph As ToolGraph.ToolGraphEx

    ''' <summary>
    ''' Each delegate below is bound to this form instance at construction, so invoking it runs the
    ''' method on this form.
    ''' </summary>
    Public Translate_F_SGDelegate As New Translate_F_SGDelegateHandler(AddressOf Translate_F_SG)

    Public Presentation_F_SGDelegate As New Presentation_F_SGDelegateHandler(AddressOf Presentation_F_SG)

    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf RefreshPluginSG_NbDecimal)

    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf RefreshSecurityGain)

    Public Btn_SG_Erase_ClickDelegate As New Btn_SG_Erase_ClickDelegateHandler(AddressOf BddMod_eLanguageChange)

#End Region

End Class
