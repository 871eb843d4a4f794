Imports System.Globalization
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

    ' The display settings of a grid's columns ("display;order;width;minimum width;frozen" for each column, joined
    ' by "|", as DGV_Apply_DisplayColumn reads them) and the last-entry area of the input dialogs, shared with the
    ' other parts that show a grid or an input dialog.

    ''' <summary>The default display setting of a grid as designed; the columns from iIndexAlwaysInvisible on (-1: none) hidden.</summary>
    Public Function DGV_Reset_DisplayColumn(ByVal oColumns As DataGridViewColumnCollection, ByVal iIndexAlwaysInvisible As Integer) As String
        Dim astEntries As New List(Of String)
        For Each oColumn As DataGridViewColumn In oColumns
            Dim bVisible As Boolean = oColumn.Visible AndAlso (iIndexAlwaysInvisible < 0 OrElse oColumn.Index < iIndexAlwaysInvisible)
            astEntries.Add(String.Join(";", bVisible.ToString, oColumn.DisplayIndex.ToString(CultureInfo.InvariantCulture), oColumn.Width.ToString(CultureInfo.InvariantCulture), oColumn.MinimumWidth.ToString(CultureInfo.InvariantCulture), oColumn.Frozen.ToString))
        Next
        Return String.Join("|", astEntries)
    End Function

    ''' <summary>True when stSetting is a display setting of iNbColumns columns (each entry well formed, each order once).</summary>
    Public Function DGV_Ctrl_DisplayColumn(ByVal iNbColumns As Integer, ByVal stSetting As String) As Boolean
        If String.IsNullOrEmpty(stSetting) Then Return False
        Dim astEntries As String() = stSetting.Split("|"c)
        If astEntries.Length <> iNbColumns Then Return False
        Dim oOrders As New HashSet(Of Integer)
        For Each stEntry As String In astEntries
            Dim astFields As String() = stEntry.Split(";"c)
            Dim bValue As Boolean, iValue As Integer
            If astFields.Length <> 5 OrElse Not Boolean.TryParse(astFields(0), bValue) OrElse Not Boolean.TryParse(astFields(4), bValue) Then Return False
            If Not Integer.TryParse(astFields(2), iValue) OrElse Not Integer.TryParse(astFields(3), iValue) Then Return False
            If Not Integer.TryParse(astFields(1), iValue) OrElse iValue < 0 OrElse iValue >= iNbColumns OrElse Not oOrders.Add(iValue) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Writes the width of the column iIndex into the display setting.</summary>
    Public Sub DGV_Set_DisplayColumnWidth(ByRef stSetting As String, ByVal iIndex As Integer, ByVal iWidth As Integer)
        If String.IsNullOrEmpty(stSetting) Then Exit Sub
        Dim astEntries As String() = stSetting.Split("|"c)
        If iIndex < 0 OrElse iIndex >= astEntries.Length Then Exit Sub
        Dim astFields As String() = astEntries(iIndex).Split(";"c)
        If astFields.Length < 3 Then Exit Sub
        astFields(2) = iWidth.ToString(CultureInfo.InvariantCulture)
        astEntries(iIndex) = String.Join(";", astFields)
        stSetting = String.Join("|", astEntries)
    End Sub

    ''' <summary>Writes the display order of every column into the display setting.</summary>
    Public Sub DGV_Set_DisplayColumnIndex(ByVal oColumns As DataGridViewColumnCollection, ByRef stSetting As String)
        If String.IsNullOrEmpty(stSetting) Then Exit Sub
        Dim astEntries As String() = stSetting.Split("|"c)
        For i As Integer = 0 To Math.Min(astEntries.Length, oColumns.Count) - 1
            Dim astFields As String() = astEntries(i).Split(";"c)
            If astFields.Length < 2 Then Continue For
            astFields(1) = oColumns(i).DisplayIndex.ToString(CultureInfo.InvariantCulture)
            astEntries(i) = String.Join(";", astFields)
        Next
        stSetting = String.Join("|", astEntries)
    End Sub

    ''' <summary>The height an input dialog grows by to show its last entries, and that area's label height and top, at the program's font.</summary>
    Public ReadOnly Property LastDataSplitScale As Integer
        Get
            Return CInt(Math.Ceiling(55 * Get_ScaleFactor()))
        End Get
    End Property
    Public ReadOnly Property LastDataHeightScale As Integer
        Get
            Return CInt(Math.Ceiling(45 * Get_ScaleFactor()))
        End Get
    End Property
    Public ReadOnly Property LastDataLocationScale As Integer
        Get
            Return CInt(Math.Ceiling(30 * Get_ScaleFactor()))
        End Get
    End Property

    ''' <summary>Shows the label of the last entries as holding an entry just added.</summary>
    Public Sub Presentation_LastDataAdd(ByVal oLabel As Label)
        oLabel.ForeColor = GesFineColor.ColorTextSelect
        oLabel.BackColor = GesFineColor.ColorBackFlash
    End Sub

End Module
