Partial Public Class F_ABM
    Inherits Form

    ''' <summary>
    ''' Attaches the account book's handlers (PluginClass.Init calls it once). F_ABM.EventWiring.vb, left out, wired 125
    ''' handlers that exist in no file; of its lines only this one names a control and a handler that exist.
    ''' </summary>
    Public Sub Handler_F_ABM()
        If Created = False AndAlso L_TC_Futur IsNot Nothing Then AddHandler L_TC_Futur.Click, AddressOf L_TC_Futur_Click
    End Sub

End Class
