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
        ' LoadMain can already use them.
        LoadMain()

    End Sub
#End Region

#Region "Declaration of Delegate (Language, Generic Form and Personnal Form)"
    Private IsLanguageLoadDone As Boolean = False
    Public oToolGraph As ToolGraph.ToolGraphEx

    ''' <summary>
    ''' Each delegate below is bound to this form instance at construction, so invoking it runs the
    ''' method on this form.
    ''' </summary>
    Public Delegate Sub Translate_F_SGDelegateHandler()
    Public Translate_F_SGDelegate As New Translate_F_SGDelegateHandler(AddressOf Translate_F_SG)

    Public Delegate Sub Presentation_F_SGDelegateHandler()
    Public Presentation_F_SGDelegate As New Presentation_F_SGDelegateHandler(AddressOf Presentation_F_SG)

    Public Delegate Sub LoadParameterDelegateHandler()
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadParameter)

    Public Delegate Sub LoadMainDelegateHandler()
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)

    Public Delegate Sub Btn_SG_Erase_ClickDelegateHandler()
    Public Btn_SG_Erase_ClickDelegate As New Btn_SG_Erase_ClickDelegateHandler(AddressOf Btn_SG_Erase_Click)

#End Region

End Class
