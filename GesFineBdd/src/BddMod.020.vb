Imports System.Text.RegularExpressions

' Members of BddMod that the password book (020_MainPass) uses.
Partial Public Module BddMod

    ''' <summary>One login of the password book (table Pass): its texts decrypted, its password crypted.</summary>
    Public Structure LoginPass
        Dim iIdLoginPass As Integer
        Dim iIdHolder As Integer
        Dim iIdKind As Integer
        Dim stNameDecrypted As String
        Dim stLoginDecrypted As String
        Dim stPassCrypted As String
        Dim stMailDecrypted As String
        Dim stNoteDecrypted As String
        ''' <summary>Set by the dialog when the data changed, so that the caller reloads.</summary>
        Dim bNeedUpdateData As Boolean
    End Structure

    ''' <summary>The mark put before a button text so that its first letter is its access key (Alt+letter).</summary>
    Public Function GetUnCK() As String
        Return "&"
    End Function

    ''' <summary>True when stMail is an e-mail address; otherwise tells the user and returns False.</summary>
    Public Function Ctrl_EmailCheck(ByVal stMail As String) As Boolean
        If Regex.IsMatch(If(stMail, String.Empty).Trim, "^[^@\s]+@[^@\s]+\.[^@\s]+$") Then Return True
        oMsg.ShowDialog(oRM.GetString("ErrorEmail"), oRM.GetString("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    ''' <summary>
    ''' Fills a combo with the kinds of a holder, read from the table stTableKind (Kind_Id, Kind_IdHolder,
    ''' Kind_Name), by name. bAllKind puts an "all kinds" entry (value 0) first. The kind iIdKindSelected is
    ''' selected, else the first entry. bInProgress is raised while the combo changes, so that its own
    ''' handlers do nothing.
    ''' </summary>
    Public Sub Get_PassKindCombo(ByVal oComboBox As ComboBox, ByVal stTableKind As String, ByVal iIdHolder As Integer, ByVal bAllKind As Boolean, ByVal iIdKindSelected As Integer, ByRef bInProgress As Boolean)
        Dim oDataSet As New DataSet
        Dim oParameters As New ParametersSQL
        oParameters.Add("@IdHolder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts(stTableKind, "SELECT Kind_Id, Kind_Name FROM " & stTableKind & " WHERE Kind_IdHolder = @IdHolder ORDER BY Kind_Name", oConnection, oDataSet, oParameters)
        Dim oTable As DataTable = oDataSet.Tables(stTableKind)
        oTable.PrimaryKey = Nothing
        For Each oColumn As DataColumn In oTable.Columns
            oColumn.ReadOnly = False
            oColumn.AutoIncrement = False
        Next
        If bAllKind Then
            Dim oRowAll As DataRow = oTable.NewRow
            oRowAll("Kind_Id") = 0
            oRowAll("Kind_Name") = oRM.GetString("Kind_All")
            oTable.Rows.InsertAt(oRowAll, 0)
        End If

        Dim bInProgressBefore As Boolean = bInProgress
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Kind_Name"
            oComboBox.ValueMember = "Kind_Id"
            oComboBox.DataSource = oTable
            Dim iIndex As Integer = -1
            For i As Integer = 0 To oTable.Rows.Count - 1
                If CInt(oTable.Rows(i)("Kind_Id")) = iIdKindSelected Then iIndex = i
            Next
            If iIndex < 0 AndAlso oTable.Rows.Count > 0 Then iIndex = 0
            oComboBox.SelectedIndex = iIndex
        Finally
            bInProgress = bInProgressBefore
        End Try
    End Sub

End Module
