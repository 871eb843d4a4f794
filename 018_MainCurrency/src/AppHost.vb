''' <summary>
''' The application objects the forms ask for the folder of the program and its plug-ins.
''' </summary>
Friend Module AppHost
    Friend ReadOnly Property oMainApp As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property
    Friend ReadOnly Property oGesFineObject As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property
End Module
