' Stand-in for the hidden-string class StringDecoder of the main program 010_GesFine
' (StringDecoder.DecodeString(id), also written Global.StringDecoder). It decodes nothing:
' each call returns the id's decimal text.
Imports System.Globalization

Namespace Global

    Friend NotInheritable Class StringDecoder

        ''' <summary>Stand-in for StringDecoder.DecodeString(id): the id's decimal text.</summary>
        Friend Shared Function DecodeString(ByVal id As Integer) As String
            Return id.ToString(CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
