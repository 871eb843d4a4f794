''' <summary>
''' Shared by every instance; ApplyParameters sets it from the host's parameters.
''' </summary>
Public Class PassSetting
    'Propriétés globales
    Private Shared giKind As Integer 'Type de Mot de passe sélectionné

    ' Description : Déclare la propriété iKind.
    Public Shared Property iKind() As Integer
        Get
            Return giKind
        End Get
        Set(ByVal Value As Integer)
            giKind = Value
        End Set
    End Property
End Class
