' Holders that F_SL (and F_SBoard.Closing) name and no file declares, written from their callers: the message and text
' keys, the help key, the DLL and class of the translation plug-in they call. Their values are in no file: as in
' the hidden holders' stand-ins, each constant holds its own name.

''' <summary>The captions of the dialogs' messages by id.</summary>
Friend NotInheritable Class GFCl
    Friend Enum MsgID
        ErrorTitle1
        Err_RMNoExist
    End Enum

    ''' <summary>The text key of the message iId (its name).</summary>
    Friend Shared Function Msg(ByVal iId As MsgID) As String
        Return iId.ToString
    End Function
End Class

Friend NotInheritable Class TypeOf_Msg
    Friend Const ListSelection As String = "ListSelection"
End Class

Friend NotInheritable Class TypeOf_GlobalResourceKey
    Friend Const ptxt_Ok1 As String = "ptxt_Ok1"
    Friend Const ptxt_Cancel As String = "ptxt_Cancel"
End Class

Friend NotInheritable Class F_Help
    Friend NotInheritable Class List
        Friend Const ClassNameKey As String = "ClassNameKey"
    End Class
End Class

Friend NotInheritable Class FileDLL
    Friend Const GesFineInter As String = "GesFineInter"
End Class

''' <summary>The translation plug-in class F_SL names (GetType(GesFineInter).Name); it is not part of GesFine.</summary>
Friend NotInheritable Class GesFineInter
End Class
