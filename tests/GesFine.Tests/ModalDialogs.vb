''' <summary>Test helper: runs an action that opens modal dialogs (messages, forms), closing each one as it
''' appears with the given result and keeping the texts it showed. Nothing in a test may wait for a user.</summary>
Friend Module ModalDialogs

    Friend Function RunClosingDialogs(action As Action, Optional result As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Dim oTimer As New Timer With {.Interval = 50}
        AddHandler oTimer.Tick,
            Sub()
                For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If oForm.Modal Then
                        texts.Add(TextsOf(oForm))
                        oForm.DialogResult = result
                        oForm.Close()
                    End If
                Next
            End Sub
        oTimer.Start()
        Try
            action()
        Finally
            oTimer.Stop()
            oTimer.Dispose()
        End Try
        Return texts
    End Function

    Private Function TextsOf(oControl As Control) As String
        Dim stText As String = oControl.Text
        For Each oChild As Control In oControl.Controls
            stText &= " " & TextsOf(oChild)
        Next
        Return stText
    End Function

End Module
