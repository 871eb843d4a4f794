Imports System.Data.SQLite
Imports System.Globalization

' The database layer: SQL commands, tables loaded into the data set, and the grid and number-box
' helpers that show them.
Partial Public Module BddMod

    ''' <summary>Log the SQL commands (set by the settings; see Set_LogWrite).</summary>
    Public bQuery As Boolean = False
    ''' <summary>Log the errors of the SQL commands.</summary>
    Public bNoQuery As Boolean = False
    ''' <summary>Logging on (the login's notes and the other logs); bNet: log the network calls.</summary>
    Public bLog As Boolean = False
    Public bNet As Boolean = False
    ''' <summary>The log file (GesFine.log beside the settings when empty).</summary>
    Public stPathFileLog As String = String.Empty

    ''' <summary>Adds to the log file a dated block "title" and its text (the file is begun again when bNewFile).</summary>
    Public Sub Set_LogWrite(ByVal stTitle As String, ByVal stText As String, ByVal bNewFile As Boolean)
        Dim stFile As String = stPathFileLog
        If stFile = String.Empty Then
            If stPathSetting = String.Empty Then Return
            stFile = IO.Path.Combine(IO.Path.GetDirectoryName(stPathSetting), "GesFine.log")
        End If
        Dim stBlock As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & stTitle & Environment.NewLine & stText & Environment.NewLine
        SyncLock oLock_T_Plugin
            If bNewFile Then IO.File.WriteAllText(stFile, stBlock) Else IO.File.AppendAllText(stFile, stBlock)
        End SyncLock
    End Sub


    ''' <summary>
    ''' Runs one or more SQL statements on oConnectionBdd. bShowError: a failure is shown in oMsg; bLog: the
    ''' command goes to the log when the query log is on; bTransaction: the statements run in one transaction
    ''' (all or none). The error text is returned in stError. True when the statements ran.
    ''' </summary>
    Public Function ExecuteSQLNonQuery(ByVal stSQL As String, ByVal oConnectionBdd As SQLiteConnection, Optional ByVal bShowError As Boolean = True, Optional ByVal bLog As Boolean = True, Optional ByVal bTransaction As Boolean = False, Optional ByVal oParameters As ParametersSQL = Nothing, Optional ByRef stError As String = "") As Boolean
        Dim oTransaction As SQLiteTransaction = Nothing
        Try
            Open_Connection(oConnectionBdd)
            If bTransaction Then oTransaction = oConnectionBdd.BeginTransaction()
            Using oCommand As New SQLiteCommand(stSQL, oConnectionBdd, oTransaction)
                If oParameters IsNot Nothing Then oParameters.AddTo(oCommand)
                oCommand.ExecuteNonQuery()
            End Using
            If oTransaction IsNot Nothing Then oTransaction.Commit()
            If bLog AndAlso bQuery Then Set_LogWrite("SQL", stSQL, False)
            stError = String.Empty
            Return True
        Catch ex As Exception
            If oTransaction IsNot Nothing Then
                Try
                    oTransaction.Rollback()
                Catch
                End Try
            End If
            stError = ex.Message
            If bNoQuery Then Set_LogWrite("SQL", ex.Message & Environment.NewLine & stSQL, False)
            If bShowError Then oMsg.ShowDialog(ex.Message & Environment.NewLine & stSQL, oRM.GetString("G_RM_MsgBox_Title_Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If oTransaction IsNot Nothing Then oTransaction.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads stSQL into the table stTable of oDataSet (created, or emptied and refilled, so that what is
    ''' bound to it stays bound), with the primary key of the database table.
    ''' </summary>
    Public Sub LoadTableBddInTableDts(ByVal stTable As String, ByVal stSQL As String, Optional ByVal oConnectionBdd As SQLiteConnection = Nothing, Optional ByVal oDataSet As DataSet = Nothing, Optional ByVal oParameters As ParametersSQL = Nothing)
        If oConnectionBdd Is Nothing Then oConnectionBdd = oConnection
        If oDataSet Is Nothing Then oDataSet = oDataSetMain
        ' Some callers give only the filter of the table (or none): the whole table, filtered.
        If Not System.Text.RegularExpressions.Regex.IsMatch(If(stSQL, String.Empty), "^\s*(SELECT|WITH|PRAGMA)\b", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            stSQL = "SELECT * FROM [" & stTable & "]" & If(String.IsNullOrWhiteSpace(stSQL), String.Empty, " WHERE " & stSQL)
        End If
        Open_Connection(oConnectionBdd)
        Using oCommand As New SQLiteCommand(stSQL, oConnectionBdd)
            If oParameters IsNot Nothing Then oParameters.AddTo(oCommand)
            Using oAdapter As New SQLiteDataAdapter(oCommand)
                oAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
                SyncLock oDataSet
                    If oDataSet.Tables.Contains(stTable) Then
                        Dim oTable As DataTable = oDataSet.Tables(stTable)
                        oTable.BeginLoadData()
                        oTable.Clear()
                        oAdapter.Fill(oTable)
                        oTable.EndLoadData()
                    Else
                        oAdapter.Fill(oDataSet, stTable)
                    End If
                End SyncLock
                If bQuery Then Set_LogWrite("SQL", stSQL, False)
            End Using
        End Using
    End Sub

    ''' <summary>Opens the connection when it is closed.</summary>
    Public Sub Open_Connection(ByVal oConnectionBdd As SQLiteConnection)
        If oConnectionBdd.State <> ConnectionState.Open Then oConnectionBdd.Open()
    End Sub

    ''' <summary>
    ''' The values of the column stColumn of the table stTable of oDataSet as a list for SQL "IN (...)",
    ''' comma-separated; numbers as they are when bNumber, otherwise quoted. NULL when the table is empty.
    ''' </summary>
    Public Function Get_SQLWhereFromDataTable(ByVal stColumn As String, ByVal stTable As String, ByVal oDataSet As DataSet, ByVal bNumber As Boolean) As String
        Dim oValues As New List(Of String)
        If oDataSet.Tables.Contains(stTable) Then
            For Each oRow As DataRow In oDataSet.Tables(stTable).Rows
                If oRow.RowState = DataRowState.Deleted OrElse IsDBNull(oRow(stColumn)) Then Continue For
                If bNumber Then
                    oValues.Add(Convert.ToString(oRow(stColumn), CultureInfo.InvariantCulture))
                Else
                    oValues.Add(SQLQuoteSecure(oRow(stColumn).ToString))
                End If
            Next
        End If
        If oValues.Count = 0 Then Return "NULL"
        Return String.Join(",", oValues)
    End Function

    ''' <summary>
    ''' The highest stIdColumn of the database table stTable among the rows whose columns astColumns hold
    ''' aiValues (all rows when none): the id of the row just added. 0 when there is none.
    ''' </summary>
    Public Function Get_IdMaxTableNoInDataset(ByVal stIdColumn As String, ByVal aiValues As Integer(), ByVal astColumns As String(), ByVal stTable As String, Optional ByVal oConnectionBdd As SQLiteConnection = Nothing, Optional ByVal oDataSet As DataSet = Nothing) As Integer
        If oConnectionBdd Is Nothing Then oConnectionBdd = oConnection
        Open_Connection(oConnectionBdd)
        Using oCommand As New SQLiteCommand("SELECT MAX(" & stIdColumn & ") FROM " & stTable, oConnectionBdd)
            If astColumns IsNot Nothing AndAlso aiValues IsNot Nothing AndAlso astColumns.Length > 0 Then
                Dim oWhere As New List(Of String)
                For i As Integer = 0 To astColumns.Length - 1
                    oWhere.Add(astColumns(i) & "=@p" & i)
                    oCommand.Parameters.AddWithValue("@p" & i, aiValues(i))
                Next
                oCommand.CommandText &= " WHERE " & String.Join(" AND ", oWhere)
            End If
            Dim oValue As Object = oCommand.ExecuteScalar()
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return 0
            Return Convert.ToInt32(oValue, CultureInfo.InvariantCulture)
        End Using
    End Function

    ''' <summary>The data row shown in the current line of a grid bound to the table stTable; its index in iIndex.</summary>
    Public Function DGV_Get_DataRowSelected(ByVal oDGV As DataGridView, ByVal stTable As String, Optional ByRef iIndex As Integer = 0) As DataRow
        iIndex = -1
        If oDGV Is Nothing OrElse oDGV.CurrentRow Is Nothing Then Return Nothing
        iIndex = oDGV.CurrentRow.Index
        Dim oView As DataRowView = TryCast(oDGV.CurrentRow.DataBoundItem, DataRowView)
        If oView IsNot Nothing Then Return oView.Row
        ' A grid in virtual mode shows the rows of the table by their index.
        If oDataSetMain.Tables.Contains(stTable) AndAlso iIndex < oDataSetMain.Tables(stTable).Rows.Count Then Return oDataSetMain.Tables(stTable).Rows(iIndex)
        Return Nothing
    End Function

    ''' <summary>A grid that shows data only: read-only, whole lines selected, alternate lines coloured.</summary>
    Public Sub Presentation_DGVReadOnly(ByVal oDGV As DataGridView)
        oDGV.ReadOnly = True
        oDGV.AllowUserToAddRows = False
        oDGV.AllowUserToDeleteRows = False
        oDGV.AllowUserToResizeRows = False
        oDGV.RowHeadersVisible = False
        oDGV.MultiSelect = False
        oDGV.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        oDGV.BackgroundColor = GesFineColor.ColorBack
        oDGV.DefaultCellStyle.Font = oFontMain
        oDGV.AlternatingRowsDefaultCellStyle.BackColor = GesFineColor.ColorBackAlterRow
    End Sub

    ''' <summary>A number box for amounts: iNbDecimalMax decimals, steps of its last decimal.</summary>
    Public Sub NUD_Format_Transaction(ByVal oNUD As NumericUpDown, ByVal iNbDecimalMax As Integer, ByVal iNbDecimalDisplay As Integer, Optional ByVal bInProgress As Boolean = False)
        oNUD.DecimalPlaces = Math.Max(iNbDecimalMax, iNbDecimalDisplay)
        oNUD.Increment = CDec(Math.Pow(10, -oNUD.DecimalPlaces))
        oNUD.ThousandsSeparator = True
    End Sub

    ''' <summary>Selects the whole text of a number box (so that typing replaces it).</summary>
    Public Sub NUD_Select(ByVal oNUD As NumericUpDown, Optional ByVal oFormType As FormType = FormType.Add)
        oNUD.Select(0, oNUD.Text.Length)
    End Sub

End Module

''' <summary>The parameters of an SQL command (ExecuteSQLNonQuery, LoadTableBddInTableDts).</summary>
Public Class ParametersSQL

    Private ReadOnly _oList As New List(Of SQLiteParameter)

    Public Sub Add(ByVal stName As String, ByVal oValue As Object, Optional ByVal oType As DbType = DbType.String)
        _oList.Add(New SQLiteParameter(stName, oType) With {.Value = If(oValue, DBNull.Value)})
    End Sub

    Friend Sub AddTo(ByVal oCommand As SQLiteCommand)
        For Each oParameter As SQLiteParameter In _oList
            oCommand.Parameters.Add(oParameter.Clone())
        Next
    End Sub

End Class
