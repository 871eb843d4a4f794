''' <summary>
''' Names and keys used by the marker panel and its dialogs.
''' </summary>
Public Module MarkerConstant

    ''' <summary>Key of this plug-in (its DLL's name; other parts ask for it as "Marker") and suffix of its tables t_SelectMarker / r_SelectMarker.</summary>
    Public Const Name_DllMarker As String = "SelectMarker"

    ''' <summary>Where LoadSelectMarker asks for the channel of the markers: class S_Get_NumInstance, function IdPluginSelect.</summary>
    Public Const Dir_FunctionStatic As String = "SelectMarker"
    Public Const Name_DllFunctionStatic As String = "SelectMarker.dll"
    Public Const IdPluginSelect As String = "IdPluginSelect"

End Module

''' <summary>File and text pieces of MarkerSelectForm2.</summary>
Friend Module ParagraphText
    Public Const dll As String = "SelectMarker.dll"
    ''' <summary>Put before the OK / Cancel texts, as MarkerSelectForm does.</summary>
    Public Const Zero1 As String = "  "
End Module

Friend Module ClassName
    Public Const mdlFonc As String = "mdlFonc"
End Module

Friend Module ProcName
    Public Const Load_Plug As String = "Load_Plug"
    Public Const Load_Conn As String = "Load_Conn"
End Module

''' <summary>Resource keys of MarkerSelectForm2 (ErrGen is the caption of its error messages).</summary>
Friend Module MsgText
    Public Const SearchMod As String = "SearchMod"
    Public Const ErrGen As String = "Marker"
    Public Const AddMarPan As String = "AddMarPan"
    Public Const AddMarInt As String = "AddMarInt"
End Module

''' <summary>Button texts: the same keys as MarkerSelectForm.</summary>
Friend Module TextText
    Public Const OK As String = "Lng_Ok"
    Public Const Cancel As String = "Lng_Cancel"
End Module

''' <summary>Data set table filled by Get_MarkerCombo for the picker.</summary>
Friend Module TableText
    Public Const Print_MarkComboName As String = "Print_MarkComboName"
End Module

''' <summary>Settings key of the picker's help file.</summary>
Friend Module RootsElement
    Public Const Lang As String = "F_MrkS"
End Module
