''' <summary>
''' Holds one shared program-wide Boolean flag that starts False and that any code in the project
''' can read or set.
''' </summary>
Public Module MarkerVariable
    '---------------------------------------------------------------------------------------------------
    'Variabili Class Marker
    '---------------------------------------------------------------------------------------------------
    Public bGlobalInProgress As Boolean = False
End Module
