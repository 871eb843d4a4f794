Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inherits System.Windows.Forms.Form. Dispose(Boolean)
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        'biblio_pub_2015-01-19 [] Context of use, when the MainForm close and delete from the memory the instance MainForm then this Dispose() is automatically executed
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.Container = Nothing

End Class
