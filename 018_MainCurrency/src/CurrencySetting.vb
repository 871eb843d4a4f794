''' <summary>
''' Shared by every instance: the currency shown and the currency it is converted in. ApplyParameters
''' and the combos of F_CurM set them; an empty value makes LoadParameter read the saved one.
''' </summary>
Public Class CurrencySetting
    Public Shared Property Currency As String = String.Empty 'Devise affichée
    Public Shared Property CurrencyDefault As String = String.Empty 'Devise de conversion
End Class
