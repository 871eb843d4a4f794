''' <summary>
''' The security state report's settings, Shared (process-wide) like those of the other state reports: the
''' numbers of decimals read from the settings plug-in.
''' </summary>
Public Class StateSSetting

    Public Shared Property A_NbDecimalMax As Integer
    Public Shared Property A_NbDecimalDisplay As Integer

End Class
