Imports System.Globalization

' Members of ClassMod that only 032_SelectAccount uses.
Partial Public Module ClassMod

    ''' <summary>
    ''' The message of a hidden id "ID_n" (the program's own texts hidden behind numbers). Like the stand-ins under
    ''' stubs/hidden-strings it decodes nothing: it gives the id's decimal text n.
    ''' </summary>
    Public Function GetMessage(ByVal stId As String) As String
        Dim stNumber As String = If(stId, String.Empty)
        If stNumber.StartsWith("ID_", StringComparison.Ordinal) Then stNumber = stNumber.Substring(3)
        Dim lId As Long
        If Long.TryParse(stNumber, NumberStyles.Integer, CultureInfo.InvariantCulture, lId) Then Return lId.ToString(CultureInfo.InvariantCulture)
        Return stNumber
    End Function

End Module
