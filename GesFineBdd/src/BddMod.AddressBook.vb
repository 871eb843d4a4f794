Imports System.Globalization
Imports System.Windows.Forms

' 014_MainAddressBook: the contacts of the address book (table Address, texts crypted with the holder's keys), their
' classifications (AddressClassification), kinds (GenreLegal) and countries (TableCountry), and the combos the
' address book's forms fill with them.
Partial Public Module BddMod

    ''' <summary>The title of the messages of the address book's small dialogs (F_Kind).</summary>
    Public Const CST_TITLE As String = "GesFine"
    ''' <summary>The settings key of the address book's help file.</summary>
    Public Const const_Xml_CGes_var_HelpAddressBook As String = "HelpAddressBook"

    ''' <summary>An address read from an import file, and whether it is new (Import) or replaces one (Update).</summary>
    Public Structure AddressImport
        Public strAddress As Address
        Public oUpdateType As UpdateType
    End Structure

#Region "Names"

    Public Function Get_TableName_ADDRESS_CLASSIFICATION() As String
        Return "AddressClassification"
    End Function

    Public Function Get_TableName_ADDRESSCOMMUNICATION() As String
        Return "AddressCommunication"
    End Function

    Public Function Get_TableName_REGARDING() As String
        Return "Regarding"
    End Function

    ''' <summary>The data set's table of the kinds of a contact (GenreLegal).</summary>
    Public Function Get_TableName_GENRE() As String
        Return "AddressGenre"
    End Function

    ''' <summary>The data set's table of the countries of a contact (read from TableCountry).</summary>
    Public Function Get_TableName_COUNTRY() As String
        Return "AddressCountry"
    End Function

    ''' <summary>The crypted name of a contact (Address) or of a classification (AddressClassification).</summary>
    Public Function Get_ColumnNameX() As String
        Return "NameX"
    End Function

    Public Function Get_ColumnNameNameX() As String
        Return "NameNameX"
    End Function

    Public Function Get_ColumnNameIdAddress() As String
        Return "IdAddress"
    End Function

    Public Function Get_ColumnNameIdRegarding() As String
        Return "IdRegarding"
    End Function

    Public Function Get_ColumnNameRegarding() As String
        Return "Regarding"
    End Function

    Public Function Get_ColumnNameIncoming() As String
        Return "Incoming"
    End Function

    Public Function Get_ColumnNameSendTo() As String
        Return "SendTo"
    End Function

    ''' <summary>The kind of a communication that regards an address.</summary>
    Public Function Get_RegardingRegardingAddress() As Integer
        Return 1
    End Function

    ''' <summary>The DLL of the plug-in the contact dialog asks whether it is installed (none in GesFine).</summary>
    Public Function Get_ConstantName() As String
        Return String.Empty
    End Function

    Public Function Get_MenuReplyAddressMail() As String
        Return "MenuReplyAddressMail"
    End Function

    Public Function Get_CodeIsoCountryUnitedStat() As String
        Return "US"
    End Function

    Public Function Get_MaskPhoneNumberUSA() As String
        Return "(999) 000-0000"
    End Function

    Public Function Get_ImageAddAddress() As String
        Return "icon_classificationadd.ico"
    End Function

    Public Function Get_ImageQuestion() As String
        Return "icon_help.ico"
    End Function

    Public Function Get_ImageClose() As String
        Return "icon_delete.ico"
    End Function

#End Region

#Region "Contacts"

    Private Function Get_AddressCrypt(ByVal iIdHolder As Integer) As GesFineClass.EncryptData
        Return New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue))
    End Function

    Private Function Get_AddressSQLText(ByVal oCrypt As GesFineClass.EncryptData, ByVal stText As String) As String
        If String.IsNullOrEmpty(stText) Then Return "NULL"
        Return "'" & SQLQuoteSecure(oCrypt.EncryptData(stText)) & "'"
    End Function

    ''' <summary>The values of oAddress in the order of the columns of Address after Id, IdHolder and IdDelete.</summary>
    Private Function Get_AddressSQLValues(ByVal oAddress As Address) As String()
        Dim oCrypt As GesFineClass.EncryptData = Get_AddressCrypt(oAddress.iIdHolder)
        Return New String() {
            Get_AddressSQLText(oCrypt, oAddress.stNameDecrypted),
            oAddress.iIdClassification.ToString(CultureInfo.InvariantCulture),
            CInt(If(oAddress.oKind, 0)).ToString(CultureInfo.InvariantCulture),
            Get_AddressSQLText(oCrypt, oAddress.stAddress1Decrypted),
            Get_AddressSQLText(oCrypt, oAddress.stAddress2Decrypted),
            Get_AddressSQLText(oCrypt, oAddress.stCodeDecrypted),
            Get_AddressSQLText(oCrypt, oAddress.stCityDecrypted),
            If(String.IsNullOrEmpty(oAddress.stCodeCountry), "NULL", "'" & SQLQuoteSecure(oAddress.stCodeCountry) & "'"),
            Get_AddressSQLText(oCrypt, oAddress.stPhone1Decrypted),
            Get_AddressSQLText(oCrypt, oAddress.stPhone2Decrypted),
            Get_AddressSQLText(oCrypt, oAddress.stPhone3Decrypted),
            Get_AddressSQLText(oCrypt, oAddress.stEmailDecrypted),
            Get_BoolToSQL(oAddress.bInMailingList),
            If(oAddress.dDateOfBirth = Nothing, "NULL", "'" & FormatDate_DateToBdd(oAddress.dDateOfBirth) & "'"),
            Get_AddressSQLText(oCrypt, oAddress.stNoteDecrypted)}
    End Function

    Private ReadOnly astAddressColumns As String() = {"NameX", "IdClassification", "Kind", "Address1X", "Address2X", "CodeX", "CityX",
        "CodeCountry", "Phone1X", "Phone2X", "Phone3X", "MailX", "InMailingList", "DateOfBirth", "NoteX"}

    ''' <summary>The statement that adds the contact oAddress (its texts crypted); run here when bExecute (String.Empty when it fails).</summary>
    Public Function Add_Address(ByVal oAddress As Address, ByVal bExecute As Boolean) As String
        Dim stSQL As String = "INSERT INTO " & Get_TableName_ADDRESS() & " (IdHolder, " & String.Join(", ", astAddressColumns) & ") VALUES (" &
            oAddress.iIdHolder.ToString(CultureInfo.InvariantCulture) & ", " & String.Join(", ", Get_AddressSQLValues(oAddress)) & ");"
        If bExecute AndAlso Not ExecuteSQLNonQuery(stSQL, oConnection, True, True, False) Then Return String.Empty
        Return stSQL
    End Function

    ''' <summary>The statement that writes the contact oAddress over its row (iIdAddress); run here when bExecute.</summary>
    Public Function Update_Address(ByVal oAddress As Address, ByVal bExecute As Boolean) As String
        Dim astValues As String() = Get_AddressSQLValues(oAddress)
        Dim astSet As New List(Of String)
        For i As Integer = 0 To astAddressColumns.Length - 1
            astSet.Add(astAddressColumns(i) & " = " & astValues(i))
        Next
        Dim stSQL As String = "UPDATE " & Get_TableName_ADDRESS() & " SET " & String.Join(", ", astSet) & " WHERE " & Get_ColumnNameId() & " = " &
            oAddress.iIdAddress.ToString(CultureInfo.InvariantCulture) & ";"
        If bExecute AndAlso Not ExecuteSQLNonQuery(stSQL, oConnection, True, True, False) Then Return String.Empty
        Return stSQL
    End Function

    ''' <summary>A row of the data set's table Address (its columns Id, IdHolder and the clear texts of oAddress).</summary>
    Public Function Set_AddressToDataRow(ByVal oAddress As Address) As DataRow
        Dim oTable As DataTable = oDataSetMain.Tables(Get_TableName_ADDRESS())
        Dim oRow As DataRow = oTable.NewRow()
        Dim aoValues As Object() = {oAddress.iIdAddress, oAddress.iIdHolder, 0, oAddress.stNameDecrypted, oAddress.iIdClassification, CInt(If(oAddress.oKind, 0)),
            oAddress.stAddress1Decrypted, oAddress.stAddress2Decrypted, oAddress.stCodeDecrypted, oAddress.stCityDecrypted, oAddress.stCodeCountry,
            oAddress.stPhone1Decrypted, oAddress.stPhone2Decrypted, oAddress.stPhone3Decrypted, oAddress.stEmailDecrypted, oAddress.bInMailingList,
            If(oAddress.dDateOfBirth = Nothing, CObj(DBNull.Value), oAddress.dDateOfBirth), oAddress.stNoteDecrypted}
        For i As Integer = 0 To Math.Min(aoValues.Length, oTable.Columns.Count) - 1
            oRow(i) = If(aoValues(i), DBNull.Value)
        Next
        Return oRow
    End Function

    ''' <summary>The other fields of the contact oAddress.iIdAddress read from Address (texts decrypted); unchanged when there is no such row.</summary>
    Public Sub Get_AddressDetails(ByRef oAddress As Address)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", oAddress.iIdAddress, DbType.Int32)
        LoadTableBddInTableDts("Address_Details", "SELECT * FROM " & Get_TableName_ADDRESS() & " WHERE " & Get_ColumnNameId() & " = @id", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables("Address_Details")
        If oTable.Rows.Count > 0 Then
            Dim oRow As DataRow = oTable.Rows(0)
            Dim oCrypt As GesFineClass.EncryptData = Get_AddressCrypt(oAddress.iIdHolder)
            Dim Text As Func(Of String, String) = Function(stColumn) oCrypt.DecryptData(oRow(stColumn).ToString)
            oAddress.stNameDecrypted = Text("NameX")
            oAddress.iIdClassification = CInt(oRow("IdClassification"))
            oAddress.oKind = CInt(oRow("Kind"))
            oAddress.stAddress1Decrypted = Text("Address1X")
            oAddress.stAddress2Decrypted = Text("Address2X")
            oAddress.stCodeDecrypted = Text("CodeX")
            oAddress.stCityDecrypted = Text("CityX")
            oAddress.stCodeCountry = oRow("CodeCountry").ToString
            oAddress.stPhone1Decrypted = Text("Phone1X")
            oAddress.stPhone2Decrypted = Text("Phone2X")
            oAddress.stPhone3Decrypted = Text("Phone3X")
            oAddress.stEmailDecrypted = Text("MailX")
            oAddress.bInMailingList = CBool(oRow("InMailingList"))
            If Not IsDBNull(oRow("DateOfBirth")) Then oAddress.dDateOfBirth = CDate(oRow("DateOfBirth"))
            oAddress.stNoteDecrypted = Text("NoteX")
        End If
        oDataSetMain.Tables.Remove(oTable)
    End Sub

    ''' <summary>
    ''' How many of the contacts stIdList (ids separated by ",") a third party points to; their ids are returned in
    ''' stIdUsed and the third parties' names in stNames (one a line).
    ''' </summary>
    Public Function Ctrl_UseAddress(ByVal stIdList As String, ByRef stIdUsed As String, ByRef stNames As String) As Integer
        Dim oIds As New List(Of Integer)
        For Each stId As String In If(stIdList, String.Empty).Split(","c)
            Dim iId As Integer
            If Integer.TryParse(stId.Trim, iId) Then oIds.Add(iId)
        Next
        Dim oUsed As New List(Of String)
        Dim oNames As New List(Of String)
        For Each iId As Integer In oIds
            Dim oParameters As New ParametersSQL
            oParameters.Add("@id", iId, DbType.Int32)
            LoadTableBddInTableDts("Address_Use", "SELECT NameCrypted FROM ThirdPartyMoneyTable WHERE IdAddress = @id", oConnection, oDataSetMain, oParameters)
            If oDataSetMain.Tables("Address_Use").Rows.Count > 0 Then
                oUsed.Add(iId.ToString(CultureInfo.InvariantCulture))
                For Each oRow As DataRow In oDataSetMain.Tables("Address_Use").Rows
                    oNames.Add(oRow(0).ToString)
                Next
            End If
        Next
        If oDataSetMain.Tables("Address_Use") IsNot Nothing Then oDataSetMain.Tables.Remove("Address_Use")
        stIdUsed = String.Join(",", oUsed)
        stNames = String.Join(Environment.NewLine, oNames)
        Return oUsed.Count
    End Function

#End Region

#Region "Combos"

    ''' <summary>
    ''' Fills oComboBox with the classifications of the holder iIdHolder (read into the data set's table stTable, names
    ''' decrypted, in the column Kind that F_Kind reads; value the id), an empty first item when bWithEmpty, iIdSelected selected.
    ''' </summary>
    Public Sub Get_AddressClassificationCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdHolder As Integer, ByVal bWithEmpty As Boolean, ByVal iIdSelected As Integer, ByRef bGlobalInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@holder", iIdHolder, DbType.Int32)
        LoadTableBddInTableDts(stTable, "SELECT Id, NameX AS Kind FROM " & Get_TableName_ADDRESS_CLASSIFICATION() & " WHERE IdHolder = @holder", oConnection, oDataSetMain, oParameters)
        Dim oCrypt As GesFineClass.EncryptData = Get_AddressCrypt(iIdHolder)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        For Each oRow As DataRow In oTable.Rows
            oRow("Kind") = oCrypt.DecryptData(oRow("Kind").ToString)
        Next
        oTable.DefaultView.Sort = "Kind"
        Dim oItems As DataTable = oTable.DefaultView.ToTable()
        If bWithEmpty Then
            Dim oEmpty As DataRow = oItems.NewRow()
            oEmpty("Id") = 0
            oEmpty("Kind") = String.Empty
            oItems.Rows.InsertAt(oEmpty, 0)
        End If
        Set_ComboItems(oComboBox, oItems, "Kind", "Id", iIdSelected, bGlobalInProgress)
    End Sub

    ''' <summary>The same combo for the list's filter (its first item "all" when bWithAll).</summary>
    Public Sub Get_AddressCountryCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdLanguage As Integer, ByVal stCodeSelected As String, ByVal bWithAll As Boolean, ByRef bGlobalInProgress As Boolean)
        Get_CountryCombo(oComboBox, stTable, stCodeSelected, bWithAll, bGlobalInProgress)
    End Sub

    ''' <summary>Fills oComboBox with the countries of TableCountry (English names; value the country's code), an empty first item when bWithEmpty.</summary>
    Public Sub Get_CountryCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal stCodeSelected As String, ByVal bWithEmpty As Boolean, ByRef bGlobalInProgress As Boolean)
        LoadTableBddInTableDts(stTable, "SELECT DISTINCT id_sd AS Code, nm_en AS Name FROM TableCountry WHERE id_sd IS NOT NULL ORDER BY nm_en", oConnection, oDataSetMain, Nothing)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        oTable.PrimaryKey = New DataColumn() {oTable.Columns("Code")}
        If bWithEmpty Then
            Dim oEmpty As DataRow = oTable.NewRow()
            oEmpty("Code") = String.Empty
            oEmpty("Name") = String.Empty
            oTable.Rows.InsertAt(oEmpty, 0)
        End If
        Set_ComboItems(oComboBox, oTable, "Name", "Code", If(stCodeSelected, String.Empty), bGlobalInProgress)
    End Sub

    ''' <summary>Fills oComboBox with the kinds of a contact (GenreLegal: none, then the kinds that have a text), oKind selected.</summary>
    Public Sub Get_GenreCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oKind As Object, ByVal bWithEmpty As Boolean, ByRef bGlobalInProgress As Boolean)
        Dim oTable As New DataTable(stTable)
        oTable.Columns.Add("Id", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        If bWithEmpty Then oTable.Rows.Add(0, String.Empty)
        Dim iKind As Integer = 1
        While Not String.IsNullOrEmpty(Get_Genre(iKind))
            oTable.Rows.Add(iKind, Get_Genre(iKind))
            iKind += 1
        End While
        If oDataSetMain.Tables(stTable) IsNot Nothing Then oDataSetMain.Tables.Remove(stTable)
        oDataSetMain.Tables.Add(oTable)
        Set_ComboItems(oComboBox, oTable, "Name", "Id", CInt(If(oKind, 0)), bGlobalInProgress)
    End Sub

    ''' <summary>The periods of the list's birthday filter: (all), the day, the week, the month of the date chosen (values 0 to 3).</summary>
    Public Sub Get_BirthDayCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByVal bWithAll As Boolean, ByRef bGlobalInProgress As Boolean)
        Dim oTable As New DataTable(stTable)
        oTable.Columns.Add("Id", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        If bWithAll Then oTable.Rows.Add(0, String.Empty)
        oTable.Rows.Add(1, oRM.GetString("BirthDay_Day"))
        oTable.Rows.Add(2, oRM.GetString("BirthDay_Week"))
        oTable.Rows.Add(3, oRM.GetString("BirthDay_Month"))
        Set_ComboItems(oComboBox, oTable, "Name", "Id", CInt(If(oSelected, 0)), bGlobalInProgress)
    End Sub

    Private Sub Set_ComboItems(ByVal oComboBox As ComboBox, ByVal oTable As DataTable, ByVal stDisplay As String, ByVal stValue As String, ByVal oSelected As Object, ByRef bGlobalInProgress As Boolean)
        Dim bInProgress As Boolean = bGlobalInProgress
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = stDisplay
            oComboBox.ValueMember = stValue
            oComboBox.DataSource = oTable
            oComboBox.SelectedValue = oSelected
            If oComboBox.SelectedIndex < 0 AndAlso oComboBox.Items.Count > 0 Then oComboBox.SelectedIndex = 0
        Finally
            bGlobalInProgress = bInProgress
        End Try
    End Sub

#End Region

#Region "Import"

    ''' <summary>The id of the classification named stName of the active holder, added when bAdd and it is missing (0 when none).</summary>
    Public Sub CtrlAdd_AddressClassification(ByVal bAdd As Boolean, ByVal iIdHolder As Integer, ByVal stName As String, ByRef iIdClassification As Integer)
        iIdClassification = 0
        Dim bInProgress As Boolean
        Dim oCombo As New ComboBox
        Get_AddressClassificationCombo(oCombo, "AddressClassification_Ctrl", iIdHolder, False, -1, bInProgress)
        For Each oRow As DataRow In oDataSetMain.Tables("AddressClassification_Ctrl").Rows
            If String.Equals(oRow("Kind").ToString, stName, StringComparison.OrdinalIgnoreCase) Then iIdClassification = CInt(oRow("Id"))
        Next
        oDataSetMain.Tables.Remove("AddressClassification_Ctrl")
        If iIdClassification = 0 AndAlso bAdd AndAlso Not String.IsNullOrEmpty(stName) Then
            Dim oParameters As New ParametersSQL
            oParameters.Add("@holder", iIdHolder, DbType.Int32)
            oParameters.Add("@name", Get_AddressCrypt(iIdHolder).EncryptData(stName))
            If ExecuteSQLNonQuery("INSERT INTO " & Get_TableName_ADDRESS_CLASSIFICATION() & " (IdHolder, NameX) VALUES (@holder, @name)", oConnection, True, True, False, oParameters) Then
                iIdClassification = Get_IdMaxTableNoInDataset("Id", New Integer() {iIdHolder}, New String() {"IdHolder"}, Get_TableName_ADDRESS_CLASSIFICATION(), oConnection)
            End If
        End If
    End Sub

    ''' <summary>The code of the country named (or coded) stCountry, String.Empty when TableCountry has none.</summary>
    Public Sub CtrlExist_Country(ByVal stTable As String, ByVal stCountry As String, ByRef stCodeCountry As String)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@country", If(stCountry, String.Empty).Trim)
        LoadTableBddInTableDts(stTable, "SELECT id_sd FROM TableCountry WHERE id_sd = @country OR nm_en = @country COLLATE NOCASE OR nm_s = @country COLLATE NOCASE LIMIT 1", oConnection, oDataSetMain, oParameters)
        stCodeCountry = If(oDataSetMain.Tables(stTable).Rows.Count > 0, oDataSetMain.Tables(stTable).Rows(0)(0).ToString, String.Empty)
        oDataSetMain.Tables.Remove(stTable)
    End Sub

#End Region

End Module
