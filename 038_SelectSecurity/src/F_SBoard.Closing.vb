' Closing logic for the F_SBoard form. Form_Closing proceeds only when bGlobalInProgress is false
' and the SWalk table exists in oDataSetMain. Close_Form wraps Close and shows any exception
' message and stack trace in a dialog.
Imports GesFineClass.GFCl
Imports GesFineBdd.BddMod
Imports GesFineClass.GFCl.Cl_LibCrypt
Imports GesFine.GesFineInter

Partial Public Class F_SBoard
    Inherits Form

#Region "Design"

    Private Sub Form_Closing(ByVal sender As Object, _
               ByVal e As System.EventArgs)

        If Not bGlobalInProgress Then

            ' The empty Then branch means the form is left as it is when the SWalk table is
            ' absent.
            If oDataSetMain.Tables(TypeOf_Table.SWalk) Is Nothing Then

            Else
                Close_Form()
            End If

        End If

    End Sub

    Private Sub Close_Form(ByVal sender As Object, _
               ByVal e As System.EventArgs)
        Try
            Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GFCl.Msg(GFCl.MsgID.ErrorTitle1), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
