Imports GesFineClass
Imports GesFineBdd

''' <summary>
''' Cette classe contient tout le code applicatif de paramétrage utile seulement pour l'application
''' </summary>
Public Class SetGetSetting

    ''' <summary>
    ''' Retourne la devise par défaut
    ''' </summary>
    Public Shared Function Get_CurrencyDefault() As String

        ' Thin wrapper: reads from ItemRegistry on every call, nothing is cached here.
        Get_CurrencyDefault = ItemRegistry.Get_CurrencyDefault()

    End Function

    ''' <summary>
    ''' Retourne le tag du plugin sélectionné par défaut
    ''' </summary>
    Public Shared Function Get_MainPluginSelected() As String

        ' Returns the tag exactly as ItemRegistry gives it.
        Return ItemRegistry.Get_MainPluginSelected()

    End Function

End Class
