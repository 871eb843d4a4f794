''' <summary>
''' Keeps the default currency and the saved parameter string in shared fields, so every PluginClass
''' instance reads and writes the same two values; both start as empty strings.
''' </summary>
Public Class StateASetting
    Private Shared m_stCurrencyDefault As String = String.Empty
    Private Shared m_stParametersSaved As String = String.Empty

    Public Shared Property CurrencyDefault() As String
        Get
            Return m_stCurrencyDefault
        End Get
        Set(ByVal value As String)
            m_stCurrencyDefault = value
        End Set
    End Property

    Public Shared Property stParametersSaved() As String
        Get
            Return m_stParametersSaved
        End Get
        Set(ByVal value As String)
            m_stParametersSaved = value
        End Set
    End Property

End Class
