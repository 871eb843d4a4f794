' Removes every pending marker update in the category list that belongs to the marker selected in
' the tree view, and shows any error in a dialog.
Imports System.Net.Sockets
Imports System.ComponentModel
Imports GesFineBdd.BddMod

Partial Public Class F_TCP
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Private Sub RemoveSelectedMarkerUpdates()
        Try
            If TV_Marker.SelectedNode IsNot Nothing Then
                Dim Mark As Marker = CType(TV_Marker.SelectedNode.Tag, Marker)
                ' The loop's upper bound is evaluated only once, so after removals the index check
                ' below keeps i inside the shrinking list.
                For i As Integer = 0 To _categoryItems.Count - 1
                    If i < _categoryItems.Count Then
                        Dim m As MarkerUpd = CType(_categoryItems(i), MarkerUpd)
                        If m.strMarker.iIdMarker = Mark.iIdMarker Then
                            _categoryItems.RemoveAt(i)
                            ' Stepping back makes the loop check the item that moved into slot i
                            ' after the removal.
                            i -= 1
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
