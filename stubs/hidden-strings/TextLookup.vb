Imports System.Globalization

' Stand-in for the hidden-string class TextLookup of 014_MainAddressBook (TextLookup.ao(id) gives its table and column
' names, SQL pieces, plug-in paths, icon and XML keys and captions), whose texts are not part of the sources.
' It decodes nothing: it returns the id's decimal text.
Friend NotInheritable Class TextLookup

    Friend Shared Function ao(ByVal iId As Integer) As String
        Return iId.ToString(CultureInfo.InvariantCulture)
    End Function

End Class
