Imports System.Data.SQLite
Imports System.Globalization

' Small helpers several parts call: counting rows of a database table, the decimal key of number boxes.
Partial Public Module BddMod

    ''' <summary>
    ''' The number of rows of the database table stTable whose columns astColumns hold the values astValues (all
    ''' rows when none): for instance the items of a holder, to give a new one the next place.
    ''' </summary>
    Public Function Get_NbRecordTableNoInDataset(ByVal astValues As String(), ByVal astColumns As String(), ByVal stTable As String, Optional ByVal oConnectionBdd As SQLiteConnection = Nothing) As Integer
        If oConnectionBdd Is Nothing Then oConnectionBdd = oConnection
        Open_Connection(oConnectionBdd)
        Using oCommand As New SQLiteCommand("SELECT COUNT(*) FROM " & stTable, oConnectionBdd)
            If astColumns IsNot Nothing AndAlso astValues IsNot Nothing AndAlso astColumns.Length > 0 Then
                Dim oWhere As New List(Of String)
                For i As Integer = 0 To astColumns.Length - 1
                    oWhere.Add(astColumns(i) & "=@p" & i)
                    oCommand.Parameters.AddWithValue("@p" & i, astValues(i))
                Next
                oCommand.CommandText &= " WHERE " & String.Join(" AND ", oWhere)
            End If
            Return Convert.ToInt32(oCommand.ExecuteScalar(), CultureInfo.InvariantCulture)
        End Using
    End Function

    ''' <summary>In a number box, the "." and "," keys both give the decimal separator of the current culture.</summary>
    Public Sub NUD_KeyDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If e.KeyChar = "."c OrElse e.KeyChar = ","c Then
            e.KeyChar = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator(0)
        End If
    End Sub

    ''' <summary>
    ''' The first column of the first row that stSQL gives, in oResult (Nothing when no row or NULL). bShowError: a
    ''' failure is shown in oMsg; its text is returned in stError. True when the query ran.
    ''' </summary>
    Public Function ExecuteSQLScalar(ByVal stSQL As String, ByVal oConnectionBdd As SQLiteConnection, ByRef oResult As Object, Optional ByVal bShowError As Boolean = True, Optional ByVal oParameters As ParametersSQL = Nothing, Optional ByRef stError As String = "") As Boolean
        oResult = Nothing
        Try
            If oConnectionBdd Is Nothing Then oConnectionBdd = oConnection
            Open_Connection(oConnectionBdd)
            Using oCommand As New SQLiteCommand(stSQL, oConnectionBdd)
                If oParameters IsNot Nothing Then oParameters.AddTo(oCommand)
                Dim oValue As Object = oCommand.ExecuteScalar()
                If oValue IsNot Nothing AndAlso Not IsDBNull(oValue) Then oResult = oValue
            End Using
            stError = String.Empty
            Return True
        Catch ex As Exception
            stError = ex.Message
            If bShowError Then oMsg.ShowDialog(ex.Message & Environment.NewLine & stSQL, oRM.GetString("G_RM_MsgBox_Title_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
