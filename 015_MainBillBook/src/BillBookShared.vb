''' <summary>
''' The bill book's shared state, named by its callers: the "in progress" flag every handler of the
''' part checks and sets (passed ByRef to the library's fillers), the grid's lost-focus choice, and the
''' decimal settings LoadDecimalSettings reads from the settings plug-in.
''' </summary>
Friend Module BillBookVariable
    Friend bGlobalInProgress As Boolean = False
    Friend bDeSelectOnLostFocusMain As Boolean = True
End Module

Friend Module BillBookSetting
    Friend A_NbDecimalMax As Integer = 2
    Friend A_NbDecimalDisplay As Integer = 2
    Friend bOnlySortData As Boolean = False
End Module

''' <summary>
''' The application objects the forms ask for the folder of the program and its plug-ins.
''' </summary>
Friend Module AppHost
    Friend ReadOnly Property oPluginCollection As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property
    Friend Function GetHost() As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Return My.Application
    End Function
    Friend Function st() As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Return My.Application
    End Function
    Friend ReadOnly Property oPI As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property
End Module

Friend Module ApplicationHost
    Friend Function st() As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Return My.Application
    End Function
End Module

''' <summary>The default column layouts of the two grids, computed by InitializeOform (DGV_Reset_DisplayColumn).</summary>
Friend NotInheritable Class ColumnDefault
    Friend Shared TCP As String = String.Empty
    Friend Shared TCPSynthesis As String = String.Empty
End Class
