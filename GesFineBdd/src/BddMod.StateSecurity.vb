' Members only the security state report (030_MainStateSecurity) asks for.
Partial Public Module BddMod

    ''' <summary>The width of a date picker placed in a tool bar.</summary>
    Public DTPInToolBarScale As Integer = 100

    ''' <summary>
    ''' Fills oComboBox with the sorts of the security state report (0 name, 1 value, 2 cost price, 3 one-day
    ''' change, 4 change since the start of the year) and selects iSelected (the first when out of range).
    ''' </summary>
    Public Sub Get_StateSSortCombo(ByVal oComboBox As ComboBox, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.Items.Clear()
            For i As Integer = 0 To 4
                oComboBox.Items.Add(oRM.GetString("StateSSort_" & i))
            Next
            oComboBox.SelectedIndex = If(iSelected >= 0 AndAlso iSelected < oComboBox.Items.Count, iSelected, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

End Module
