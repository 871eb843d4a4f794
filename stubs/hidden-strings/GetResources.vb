' Stand-in for GetResources(id) (021_MainSecurityGain's own strings hidden behind numeric ids, F_SG.PrintExport). It decodes
' nothing: it returns the id's decimal text.
Imports System.Globalization

Friend Module GetResourcesModule

    ''' <summary>Stand-in for GetResources(id): the id's decimal text.</summary>
    Friend Function GetResources(ByVal id As Integer) As String
        Return id.ToString(CultureInfo.InvariantCulture)
    End Function

End Module
