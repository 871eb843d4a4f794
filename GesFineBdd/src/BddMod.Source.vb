Imports System.Data.SQLite

' Internet sources (the web sites the program imports data from): their tables, structures and lists.
' Edited in SourceEditorForm (010); read by the imports (F_Cur 010, 038).
Partial Public Module BddMod

    ''' <summary>Tables of the sources, their parameters and their elements, and the source id column.</summary>
    Public Const CST_DT_SOURCE As String = "T_Source"
    ''' <summary>
    ''' These names serve both as the database table names and as the data set table names in
    ''' Get_SourceFromId. The SQL texts in this file spell the table names out, so changing a
    ''' constant does not change the queries.
    ''' </summary>
    Public Const CST_DT_S_PARAMETER As String = "T_SourceParameter"
    Public Const CST_DT_S_DM_ELEMENT As String = "T_SourceElement"
    Public Const CST_DT_FIELD_ISOURCE As String = "iIdSource"
    ''' <summary>
    ''' The text is "iIdSource=", to which a caller appends an id; for example "iIdSource=" &amp; 5
    ''' gives the filter expression "iIdSource=5".
    ''' </summary>
    Public Const CST_DT_FILTER_ID_SOURCE As String = CST_DT_FIELD_ISOURCE & "="


    ''' <summary>What a source imports; the categories of the sources tree.</summary>
    Public Enum SourceImportedData
        ''' <summary>
        ''' The members are stored as integers in the column iSourceImportedData. Only members 0 to
        ''' 8 have explicit values; the rest count on from 8. Inserting a member in the middle would
        ''' renumber every member after it and change the meaning of stored rows.
        ''' </summary>
        None = 0
        General = 1
        Edition = 2
        Result = 3
        GuaranteeResult = 4
        Quotation = 5
        Forecasting = 6
        Dividend = 7
        BalanceSheet = 8
        ''' <summary>
        ''' Without an explicit value this member is 9, Code is 10, ISIN is 11, and so on down the
        ''' list.
        ''' </summary>
        Source
        Code
        ISIN
        Site
        Bank
        ClosingPrice
        LivePrice
        Countries
        Excel
        File
        CSV
        XLS
        ODS
        clipBoard
        InputOrManualEntered
        SourceClosingPrice
        SourceLivePrice
        SourceLiveIndex
        SourceIndexComposition
        SourceTickerCodePriceClosing
        JokerDistributionBySecurity
        JokerHistoricBySecurity
        JokerLastBySecurity
        JokerLiveBySecurity
        JokerYieldBySecurity
        Lecture
        Lexique
        Nomenclature
        Remplacements
        ParametresMetier
        RecuperationDeDocument
        RecuperationDeDonnees
        VerificationDeDonnees
        Circuit
        Interrogation
        Exportation
        Mail_Bassin
        Mail_Ecole
        Mail_Evaluations
        Papier_ECM
        Papier_Examen
        Papier_TEP
        Papier_Autre
    End Enum

    ''' <summary>
    ''' This is stored as an integer in iSourceMethod. None (0) is left out of the combo list by
    ''' New_SourceEnumTable, which keeps only values above 0.
    ''' </summary>
    Public Enum SourceMethod
        None = 0
        ''' <summary>
        ''' The brackets are needed because Get is a Visual Basic keyword.
        ''' </summary>
        [Get] = 1
        Post = 2
    End Enum

    ''' <summary>
    ''' The list built by New_SourceEnumTable skips unspecified (0) and starts with Aucun (1).
    ''' </summary>
    Public Enum SourceContentType
        unspecified = 0
        Aucun = 1
        Html = 2
        Xml = 3
        Text = 4
    End Enum

    ''' <summary>
    ''' This is stored in iSourceIdentification. Only the members above 0 are offered in the combo.
    ''' </summary>
    Public Enum SourceIdentification
        None = 0
        Aucun = 1
        Login = 2
        Cookies = 3
    End Enum

    ''' <summary>
    ''' This is stored in iSourceReference. Get_SourceFromRowOnly reads a NULL column as None.
    ''' </summary>
    Public Enum SourceReference
        None = 0
        Code = 1
        ISIN = 2
        Name = 3
    End Enum

    ''' <summary>
    ''' This is stored per parameter row in iParameter of T_SourceParameter.
    ''' </summary>
    Public Enum SourceParameterType
        None = 0
        Code = 1
        ISIN = 2
        DateBegin = 3
        DateEnd = 4
    End Enum

    ''' <summary>
    ''' This is stored per element row in iElementNavigation. The grid's combo column receives these
    ''' values as text.
    ''' </summary>
    Public Enum SourceElementNavigation
        None = 0
        Aucune = 1
        Balise = 2
        BaliseAttribut = 3
        Fichier = 4
        FichierAttribut = 5
        Ligne = 6
    End Enum

    ''' <summary>
    ''' This is stored per element row in iElementMethode, with the same numbering scheme as the
    ''' other enumerations here.
    ''' </summary>
    Public Enum SourceElementMethode
        None = 0
        Aucune = 1
        Meta = 2
        EnrichisseurJournal = 3
        Tile = 4
        Lien = 5
        Valeur = 6
    End Enum

    ''' <summary>
    ''' One row of T_SourceParameter. iIndex is its stored place, and the rows are loaded sorted on
    ''' it.
    ''' </summary>
    Public Structure SourceParameter
        Public iIdParameter As Integer
        Public iIdSource As Integer
        Public iIndex As Integer
        Public oParameter As SourceParameterType
    End Structure

    ''' <summary>
    ''' One row of T_SourceElement. oElementStructure is stored as the integer iElementStructure and
    ''' cast back to FormatColumn on reading.
    ''' </summary>
    Public Structure SourceElement
        Public iIdElement As Integer
        Public iIdSource As Integer
        Public iIndex As Integer
        Public oElementNavigation As SourceElementNavigation
        Public oElementMethode As SourceElementMethode
        Public stValue As String
        Public oElementStructure As FormatColumn
    End Structure

    ''' <summary>
    ''' Mirrors the columns of T_Source. Get_SourceFromRowOnly fills it and AddModify_Source writes
    ''' it. stPassword holds the decrypted text after Get_SourceFromDataRow but the stored text
    ''' after Get_SourceIdFromName.
    ''' </summary>
    Public Structure Source
        Public iIdSource As Integer
        Public stName As String
        Public oSourceImportedData As SourceImportedData
        Public oSourceReference As SourceReference
        ''' <summary>
        ''' This is stored as 0 or 1 and read back as true for any nonzero value.
        ''' </summary>
        Public bCodeMultiple As Boolean
        Public stCodeSeparator As String
        Public iCodeNbMax As Integer
        ''' <summary>
        ''' A code page number, as listed by Get_SourceEncodingCombo.
        ''' </summary>
        Public iEncoding As Integer
        ''' <summary>
        ''' An index into TimeZoneInfo.GetSystemTimeZones, as listed by Get_SourceTimeZoneInfoCombo.
        ''' </summary>
        Public iTimeZoneInfo As Integer
        Public stURL As String
        Public stParametersString As String
        Public oSourceMethod As SourceMethod
        Public oSourceContentType As SourceContentType
        Public iIdFormat As Integer
        Public iDataNbMax As Integer
        Public oSourceIdentification As SourceIdentification
        Public stLogin As String
        Public stPassword As String
        Public stIdentificationURL As String
        Public stIdentificationParameters As String
        Public stCookiesString As String
        ''' <summary>
        ''' Stays Nothing when the source has no parameter rows; AddModify_Source then inserts none.
        ''' </summary>
        Public strListOfParameters() As SourceParameter
        Public strListOfElements() As SourceElement
        ''' <summary>The import format of the source, carried only in an exported source file.</summary>
        Public strFormatImport As FormatImport
    End Structure

    ''' <summary>One request of an import: the codes to fetch and the rows that receive the data.</summary>
    Public Structure SourceDataToImport
        Public dDateEnd As Date
        Public dDateLast As Date
        Public slListCodeReference As SortedList
        Public oDataRowInOut() As DataRow
    End Structure


    ''' <summary>The source of a row of T_Source with its parameter and element rows (password decrypted).</summary>
    Public Function Get_SourceFromDataRow(ByVal oRow As DataRow, ByVal oRowsParameter() As DataRow, ByVal oRowsElement() As DataRow) As Source
        ' The columns of T_Source are copied first; the password and the two lists are filled in
        ' afterwards.
        Dim oSource As Source = Get_SourceFromRowOnly(oRow)
        ' An empty stored password stays empty and is never passed to DecryptData.
        If oSource.stPassword <> String.Empty Then
            Try
                ' The same Get_StringId value is given as both arguments of EncryptData, matching
                ' AddModify_Source. Any exception, for example from text that EncryptData did not
                ' produce, leaves the password empty instead of failing the load.
                oSource.stPassword = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue)).DecryptData(oSource.stPassword)
            Catch
                oSource.stPassword = String.Empty
            End Try
        End If
        ' With Nothing or no rows, the array stays Nothing rather than becoming empty.
        If oRowsParameter IsNot Nothing AndAlso oRowsParameter.Length > 0 Then
            ' ReDim to Length - 1 gives one slot per row; for example, three rows give slots 0 to
            ' 2, in the order the rows were passed.
            ReDim oSource.strListOfParameters(oRowsParameter.Length - 1)
            For i As Integer = 0 To oRowsParameter.Length - 1
                With oSource.strListOfParameters(i)
                    .iIdParameter = Get_IntegerField(oRowsParameter(i), "iIdParameter")
                    ' The source id is taken from the source itself, not from the parameter row.
                    .iIdSource = oSource.iIdSource
                    .iIndex = Get_IntegerField(oRowsParameter(i), "iIndex")
                    ' CType keeps any integer, even one with no named member of
                    ' SourceParameterType.
                    .oParameter = CType(Get_IntegerField(oRowsParameter(i), "iParameter"), SourceParameterType)
                End With
            Next
        End If
        If oRowsElement IsNot Nothing AndAlso oRowsElement.Length > 0 Then
            ReDim oSource.strListOfElements(oRowsElement.Length - 1)
            For i As Integer = 0 To oRowsElement.Length - 1
                With oSource.strListOfElements(i)
                    .iIdElement = Get_IntegerField(oRowsElement(i), "iIdElement")
                    .iIdSource = oSource.iIdSource
                    .iIndex = Get_IntegerField(oRowsElement(i), "iIndex")
                    .oElementNavigation = CType(Get_IntegerField(oRowsElement(i), "iElementNavigation"), SourceElementNavigation)
                    .oElementMethode = CType(Get_IntegerField(oRowsElement(i), "iElementMethode"), SourceElementMethode)
                    ' A NULL stValue turns into an empty string through ToString.
                    .stValue = oRowsElement(i).Item("stValue").ToString()
                    .oElementStructure = CType(Get_IntegerField(oRowsElement(i), "iElementStructure"), FormatColumn)
                End With
            Next
        End If
        Return oSource
    End Function

    ''' <summary>The source iIdSource read from the database (iIdSource 0 when there is none).</summary>
    Public Function Get_SourceFromId(ByVal iIdSource As Integer, ByVal oConnectionBdd As SQLiteConnection, ByVal oDataSet As DataSet) As Source
        ' One parameter set carrying @Id serves all three queries below.
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Id", iIdSource, DbType.Int32)
        ' The rows go into a new local data set, so the tables of oDataSetMain are left as they
        ' were.
        Dim oDts As New DataSet
        LoadTableBddInTableDts(CST_DT_SOURCE, "SELECT * FROM T_Source WHERE iIdSource = @Id", oConnectionBdd, oDts, oParameters)
        ' ORDER BY iIndex fills the parameter and element arrays in their stored order.
        LoadTableBddInTableDts(CST_DT_S_PARAMETER, "SELECT * FROM T_SourceParameter WHERE iIdSource = @Id ORDER BY iIndex", oConnectionBdd, oDts, oParameters)
        LoadTableBddInTableDts(CST_DT_S_DM_ELEMENT, "SELECT * FROM T_SourceElement WHERE iIdSource = @Id ORDER BY iIndex", oConnectionBdd, oDts, oParameters)
        ' When no row matches, a default Source is returned: iIdSource 0, Nothing strings and
        ' Nothing arrays.
        If oDts.Tables(CST_DT_SOURCE).Rows.Count = 0 Then Return New Source
        ' Select() with no filter passes every row of each table.
        Return Get_SourceFromDataRow(oDts.Tables(CST_DT_SOURCE).Rows(0), oDts.Tables(CST_DT_S_PARAMETER).Select(), oDts.Tables(CST_DT_S_DM_ELEMENT).Select())
    End Function

    ''' <summary>The source named stName of the category oImportedData as stored (password encrypted; iIdSource 0 when there is none).</summary>
    Public Function Get_SourceIdFromName(ByVal oImportedData As SourceImportedData, ByVal stName As String) As Source
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Data", CInt(oImportedData), DbType.Int32)
        oParameters.Add("@Name", stName)
        Dim oDts As New DataSet
        ' When several sources of the category share the name, only the first row returned is
        ' used.
        LoadTableBddInTableDts(CST_DT_SOURCE, "SELECT * FROM T_Source WHERE iSourceImportedData = @Data AND stName = @Name", oConnection, oDts, oParameters)
        If oDts.Tables(CST_DT_SOURCE).Rows.Count = 0 Then Return New Source
        ' Only the T_Source row is read, so the two lists stay Nothing and the password is not
        ' decrypted.
        Return Get_SourceFromRowOnly(oDts.Tables(CST_DT_SOURCE).Rows(0))
    End Function

    ''' <summary>Stores oSource (new when iIdSource is 0, then given its id) with its parameters and elements; the password is stored encrypted.</summary>
    Public Sub AddModify_Source(ByRef oSource As Source)
        ' A Nothing or empty password is stored as an empty string, which Get_SourceFromDataRow
        ' then leaves undecrypted.
        Dim stPassword As String = String.Empty
        If oSource.stPassword IsNot Nothing AndAlso oSource.stPassword <> String.Empty Then
            stPassword = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue)).EncryptData(oSource.stPassword)
        End If
        ' A new source gets its row (and so its id) first; every value is then written by the update.
        If oSource.iIdSource <= 0 Then
            ' Any id of 0 or below counts as new. The empty name is only a placeholder until the
            ' UPDATE below writes every column.
            ExecuteSQLNonQuery("INSERT INTO T_Source (stName) VALUES ('');", oConnection, True, True)
            ' last_insert_rowid is read on oConnection, the same connection the INSERT ran on, so
            ' no other insert may run on it in between. The id goes back to the caller through
            ' ByRef.
            oSource.iIdSource = Get_LastInsertId()
        End If
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Id", oSource.iIdSource, DbType.Int32)
        ' If(x, String.Empty) stores an empty string wherever a text field is Nothing.
        oParameters.Add("@Name", If(oSource.stName, String.Empty))
        oParameters.Add("@Data", CInt(oSource.oSourceImportedData), DbType.Int32)
        oParameters.Add("@Reference", CInt(oSource.oSourceReference), DbType.Int32)
        ' The boolean is written as 0 or 1; Get_SourceFromRowOnly reads it back as a nonzero test.
        oParameters.Add("@CodeMultiple", If(oSource.bCodeMultiple, 1, 0), DbType.Int32)
        oParameters.Add("@CodeSeparator", If(oSource.stCodeSeparator, String.Empty))
        oParameters.Add("@CodeNbMax", oSource.iCodeNbMax, DbType.Int32)
        oParameters.Add("@Encoding", oSource.iEncoding, DbType.Int32)
        oParameters.Add("@TimeZone", oSource.iTimeZoneInfo, DbType.Int32)
        oParameters.Add("@URL", If(oSource.stURL, String.Empty))
        oParameters.Add("@ParametersString", If(oSource.stParametersString, String.Empty))
        oParameters.Add("@Method", CInt(oSource.oSourceMethod), DbType.Int32)
        oParameters.Add("@ContentType", CInt(oSource.oSourceContentType), DbType.Int32)
        oParameters.Add("@IdFormat", oSource.iIdFormat, DbType.Int32)
        oParameters.Add("@DataNbMax", oSource.iDataNbMax, DbType.Int32)
        oParameters.Add("@Identification", CInt(oSource.oSourceIdentification), DbType.Int32)
        oParameters.Add("@Login", If(oSource.stLogin, String.Empty))
        oParameters.Add("@Password", stPassword)
        oParameters.Add("@IdentificationURL", If(oSource.stIdentificationURL, String.Empty))
        oParameters.Add("@IdentificationParameters", If(oSource.stIdentificationParameters, String.Empty))
        oParameters.Add("@Cookies", If(oSource.stCookiesString, String.Empty))
        ' The column list is a compile-time constant. Every value goes through a parameter, so no
        ' text from the source is concatenated into the SQL.
        Const stColumns As String = "stName=@Name, iSourceImportedData=@Data, iSourceReference=@Reference, bCodeMultiple=@CodeMultiple, stCodeSeparator=@CodeSeparator, " &
            "iCodeNbMax=@CodeNbMax, iEncoding=@Encoding, iTimeZoneInfo=@TimeZone, stURL=@URL, stParametersString=@ParametersString, iSourceMethod=@Method, " &
            "iSourceContentType=@ContentType, iIdFormat=@IdFormat, iDataNbMax=@DataNbMax, iSourceIdentification=@Identification, stLogin=@Login, " &
            "stPassword=@Password, stIdentificationURL=@IdentificationURL, stIdentificationParameters=@IdentificationParameters, stCookiesString=@Cookies"
        ExecuteSQLNonQuery("UPDATE T_Source SET " & stColumns & " WHERE iIdSource=@Id;", oConnection, True, True, False, oParameters)
        ' The parameters and elements are written anew in their grid order.
        Dim oIdParameters As New ParametersSQL
        oIdParameters.Add("@Id", oSource.iIdSource, DbType.Int32)
        ' Both DELETEs run in one command sharing @Id. The lists are therefore replaced rather
        ' than updated, and iIdParameter and iIdElement are not written, so the database assigns
        ' the new rows' ids.
        ExecuteSQLNonQuery("DELETE FROM T_SourceParameter WHERE iIdSource=@Id; DELETE FROM T_SourceElement WHERE iIdSource=@Id;", oConnection, True, True, True, oIdParameters)
        If oSource.strListOfParameters IsNot Nothing Then
            ' iIndex is written as the struct holds it, not recomputed from the array position.
            For Each oParam As SourceParameter In oSource.strListOfParameters
                Dim oRowParameters As New ParametersSQL
                oRowParameters.Add("@Id", oSource.iIdSource, DbType.Int32)
                oRowParameters.Add("@Index", oParam.iIndex, DbType.Int32)
                oRowParameters.Add("@Parameter", CInt(oParam.oParameter), DbType.Int32)
                ExecuteSQLNonQuery("INSERT INTO T_SourceParameter (iIdSource, iIndex, iParameter) VALUES (@Id, @Index, @Parameter);", oConnection, True, True, False, oRowParameters)
            Next
        End If
        If oSource.strListOfElements IsNot Nothing Then
            For Each oElement As SourceElement In oSource.strListOfElements
                Dim oRowParameters As New ParametersSQL
                oRowParameters.Add("@Id", oSource.iIdSource, DbType.Int32)
                oRowParameters.Add("@Index", oElement.iIndex, DbType.Int32)
                oRowParameters.Add("@Navigation", CInt(oElement.oElementNavigation), DbType.Int32)
                oRowParameters.Add("@Methode", CInt(oElement.oElementMethode), DbType.Int32)
                oRowParameters.Add("@Value", If(oElement.stValue, String.Empty))
                ' The FormatColumn value is written as its integer, which Get_SourceFromDataRow
                ' casts back.
                oRowParameters.Add("@Structure", CInt(oElement.oElementStructure), DbType.Int32)
                ExecuteSQLNonQuery("INSERT INTO T_SourceElement (iIdSource, iIndex, iElementNavigation, iElementMethode, stValue, iElementStructure) VALUES (@Id, @Index, @Navigation, @Methode, @Value, @Structure);", oConnection, True, True, False, oRowParameters)
            Next
        End If
    End Sub

    ''' <summary>Fills oComboBox with the sources of the category oImportedData (table stTable: iIdSource, stName); bEmpty puts a blank entry first.</summary>
    Public Sub Get_SourceCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oImportedData As SourceImportedData, ByVal bEmpty As Boolean, ByVal bSelectFirst As Boolean, ByVal bDefault As Boolean, ByVal oSelected As Object, ByRef bInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Data", CInt(oImportedData), DbType.Int32)
        ' The list is sorted by name and is read from oConnection, whatever connection other calls
        ' use.
        LoadTableBddInTableDts(stTable, "SELECT iIdSource, stName FROM T_Source WHERE iSourceImportedData = @Data ORDER BY stName", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If bEmpty Then
            ' The key and the column constraints loaded from the database are loosened so that a
            ' row with id 0 and an empty name can be added.
            oTable.PrimaryKey = Nothing
            For Each oColumn As DataColumn In oTable.Columns
                oColumn.ReadOnly = False : oColumn.AutoIncrement = False : oColumn.AllowDBNull = True
            Next
            Dim oRow As DataRow = oTable.NewRow
            oRow("iIdSource") = 0 : oRow("stName") = String.Empty
            ' InsertAt(0) puts the blank entry before the sorted sources.
            oTable.Rows.InsertAt(oRow, 0)
        End If
        Dim iSelected As Integer = 0
        ' A selection that is Nothing or not numeric counts as 0, which means no choice.
        If oSelected IsNot Nothing AndAlso IsNumeric(oSelected) Then iSelected = CInt(oSelected)
        ' The first real source is chosen, skipping the blank entry. For example, with bEmpty and
        ' 3 sources there are 4 rows; since 4 > 1, the id of row 1 is taken.
        If iSelected = 0 AndAlso bSelectFirst AndAlso oTable.Rows.Count > If(bEmpty, 1, 0) Then iSelected = CInt(oTable.Rows(If(bEmpty, 1, 0))("iIdSource"))
        Set_SourceComboTable(oComboBox, oTable, "stName", "iIdSource", iSelected, bInProgress)
    End Sub

    ''' <summary>The encodings a source may use (value: code page).</summary>
    Public Sub Get_SourceEncodingCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        ' The stored value is the code page number itself and the displayed text is the encoding's
        ' WebName. A source whose iEncoding is none of the five ends up with no selection.
        Dim oTable As DataTable = New_SourceListTable(stTable, "id", "Name")
        For Each iCodePage As Integer In New Integer() {65001, 1252, 28591, 1200, 20127}
            oTable.Rows.Add(iCodePage, System.Text.Encoding.GetEncoding(iCodePage).WebName)
        Next
        Set_SourceComboTable(oComboBox, oTable, "Name", "id", iSelected, bInProgress)
    End Sub

    ''' <summary>The time zones of the system (value: index in TimeZoneInfo.GetSystemTimeZones).</summary>
    Public Sub Get_SourceTimeZoneInfoCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iSelected As Integer, ByRef bInProgress As Boolean)
        Dim oTable As DataTable = New_SourceListTable(stTable, "id", "Name")
        ' The id is the zone's position in the list returned at run time.
        Dim oZones = TimeZoneInfo.GetSystemTimeZones()
        For i As Integer = 0 To oZones.Count - 1
            oTable.Rows.Add(i, oZones(i).DisplayName)
        Next
        Set_SourceComboTable(oComboBox, oTable, "Name", "id", iSelected, bInProgress)
    End Sub

    Public Sub Get_SourceMethodCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As SourceMethod, ByRef bInProgress As Boolean)
        ' The enum passes as Object, and Set_SourceComboTable turns it into its number with CInt.
        Set_SourceComboTable(oComboBox, New_SourceEnumTable(stTable, GetType(SourceMethod), "id", "Name"), "Name", "id", oSelected, bInProgress)
    End Sub

    Public Sub Get_SourceIdentificationCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oSelected As Object, ByRef bInProgress As Boolean)
        Set_SourceComboTable(oComboBox, New_SourceEnumTable(stTable, GetType(SourceIdentification), "id", "Name"), "Name", "id", oSelected, bInProgress)
    End Sub

    Public Sub Get_SourceContentTypeCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oImportedData As SourceImportedData, ByVal oSelected As Object, ByRef bInProgress As Boolean)
        Set_SourceComboTable(oComboBox, New_SourceEnumTable(stTable, GetType(SourceContentType), "id", "Name"), "Name", "id", oSelected, bInProgress)
    End Sub

    Public Sub Get_SourceReferenceCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oImportedData As SourceImportedData, ByVal oSelected As Object, ByRef bInProgress As Boolean)
        Set_SourceComboTable(oComboBox, New_SourceEnumTable(stTable, GetType(SourceReference), "id", "Name"), "Name", "id", oSelected, bInProgress)
    End Sub

    ''' <summary>Table stTable (id, Name) of the element navigations, for the element grid.</summary>
    Public Sub Get_SourceElementNavigationCombo(ByVal stTable As String)
        ' bText True builds the values as text, because the cells of the grid's combo column hold
        ' text.
        New_SourceEnumTable(stTable, GetType(SourceElementNavigation), "id", "Name", True)
    End Sub

    ''' <summary>Table stTable (PARAMETRE_TYPE_ID, PARAMETRE_TYPE_MODELE) of the parameter types, for the parameter grid.</summary>
    Public Sub Get_SourceParameterTypeCombo(ByVal stTable As String, ByVal oImportedData As SourceImportedData)
        New_SourceEnumTable(stTable, GetType(SourceParameterType), "PARAMETRE_TYPE_ID", "PARAMETRE_TYPE_MODELE", True)
    End Sub

    ''' <summary>Table stTable (ELEMENT_METHODE_ID, PARAMETRE_TYPE_MODELE) of the element methods.</summary>
    Public Sub Get_SourceElementMethodeCombo(ByVal stTable As String, ByVal oNavigation As SourceElementNavigation)
        New_SourceEnumTable(stTable, GetType(SourceElementMethode), "ELEMENT_METHODE_ID", "PARAMETRE_TYPE_MODELE", True)
    End Sub

    ''' <summary>Table stTable (ELEMENT_STRUCTURE_ID, PARAMETRE_TYPE_MODELE) of the columns an element may fill.</summary>
    Public Sub Get_SourceElementStructureCombo(ByVal stTable As String, ByVal oImportedData As SourceImportedData, ByVal oNavigation As SourceElementNavigation, ByVal oMethode As SourceElementMethode)
        New_SourceEnumTable(stTable, GetType(FormatColumn), "ELEMENT_STRUCTURE_ID", "PARAMETRE_TYPE_MODELE", True)
    End Sub

    ' The values of an enumeration as a table of oDataSetMain (value as text, as the grids' cells hold it).
    ' The values of an enumeration as a table of oDataSetMain: as Integer for a combo box (its SelectedValue is set
    ' with CInt), as text for a grid's combo column (its cells hold the value's text).
    Private Function New_SourceEnumTable(ByVal stTable As String, ByVal oEnumType As Type, ByVal stValue As String, ByVal stDisplay As String, Optional ByVal bText As Boolean = False) As DataTable
        ' The table is rebuilt from scratch on each call by New_SourceListTable.
        Dim oTable As DataTable = New_SourceListTable(stTable, stValue, stDisplay, bText)
        For Each oValue As Object In [Enum].GetValues(oEnumType)
            ' Members at 0 or below, such as None and unspecified, are left out.
            If CInt(oValue) > 0 Then
                ' The display text comes from the resource key "TypeName_Member", for example
                ' "SourceMethod_Post". When GetString finds no such key it returns Nothing, and
                ' the member name is shown instead.
                Dim stText As String = oRM.GetString(oEnumType.Name & "_" & oValue.ToString())
                ' Both branches go through CObj so the If operator yields Object. The value is a
                ' string such as "2" in text mode, or the Integer 2 otherwise.
                oTable.Rows.Add(If(bText, CObj(CInt(oValue).ToString()), CObj(CInt(oValue))), If(stText, oValue.ToString()))
            End If
        Next
        Return oTable
    End Function

    Private Function New_SourceListTable(ByVal stTable As String, ByVal stValue As String, ByVal stDisplay As String, Optional ByVal bText As Boolean = False) As DataTable
        ' Any table already using the name is removed, so each call starts from empty columns and
        ' rows.
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As DataTable = oDataSetMain.Tables.Add(stTable)
        oTable.Columns.Add(stValue, If(bText, GetType(String), GetType(Integer)))
        oTable.Columns.Add(stDisplay, GetType(String))
        Return oTable
    End Function

    Private Sub Set_SourceComboTable(ByVal oComboBox As ComboBox, ByVal oTable As DataTable, ByVal stDisplay As String, ByVal stValue As String, ByVal oSelected As Object, ByRef bInProgress As Boolean)
        ' The caller's flag is saved and restored in Finally, so a nested fill cannot clear an
        ' outer True. The flag stays True while the combo is rebound, letting the caller tell
        ' these selection changes from the user's.
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            ' DataSource is cleared before DisplayMember and ValueMember change, so the new table
            ' binds with the new column names.
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = stDisplay
            oComboBox.ValueMember = stValue
            oComboBox.DataSource = oTable
            ' Starting at -1 means no row stays selected when nothing matches.
            oComboBox.SelectedIndex = -1
            ' The values are compared as text, so this works for both Integer and String value
            ' columns. For example, SourceMethod.Post gives "2", which matches a row holding 2 or
            ' "2".
            Dim stSelected As String = If(oSelected Is Nothing, String.Empty, CInt(oSelected).ToString())
            For i As Integer = 0 To oTable.Rows.Count - 1
                ' The search stops at the first match, so only one row can be selected.
                If oTable.Rows(i).Item(stValue).ToString() = stSelected Then oComboBox.SelectedIndex = i : Exit For
            Next
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>
    ''' Only the T_Source columns are read; the password stays exactly as stored.
    ''' </summary>
    Private Function Get_SourceFromRowOnly(ByVal oRow As DataRow) As Source
        Dim oSource As New Source
        With oSource
            .iIdSource = Get_IntegerField(oRow, "iIdSource")
            .stName = oRow.Item("stName").ToString()
            .oSourceImportedData = CType(Get_IntegerField(oRow, "iSourceImportedData"), SourceImportedData)
            .oSourceReference = CType(Get_IntegerField(oRow, "iSourceReference"), SourceReference)
            .bCodeMultiple = Get_IntegerField(oRow, "bCodeMultiple") <> 0
            .stCodeSeparator = oRow.Item("stCodeSeparator").ToString()
            .iCodeNbMax = Get_IntegerField(oRow, "iCodeNbMax")
            .iEncoding = Get_IntegerField(oRow, "iEncoding")
            .iTimeZoneInfo = Get_IntegerField(oRow, "iTimeZoneInfo")
            .stURL = oRow.Item("stURL").ToString()
            .stParametersString = oRow.Item("stParametersString").ToString()
            .oSourceMethod = CType(Get_IntegerField(oRow, "iSourceMethod"), SourceMethod)
            .oSourceContentType = CType(Get_IntegerField(oRow, "iSourceContentType"), SourceContentType)
            .iIdFormat = Get_IntegerField(oRow, "iIdFormat")
            .iDataNbMax = Get_IntegerField(oRow, "iDataNbMax")
            .oSourceIdentification = CType(Get_IntegerField(oRow, "iSourceIdentification"), SourceIdentification)
            .stLogin = oRow.Item("stLogin").ToString()
            .stPassword = oRow.Item("stPassword").ToString()
            .stIdentificationURL = oRow.Item("stIdentificationURL").ToString()
            .stIdentificationParameters = oRow.Item("stIdentificationParameters").ToString()
            .stCookiesString = oRow.Item("stCookiesString").ToString()
        End With
        Return oSource
    End Function

    Private Function Get_IntegerField(ByVal oRow As DataRow, ByVal stColumn As String) As Integer
        ' NULL reads as 0, which maps to the None (or unspecified) member of each enumeration.
        If oRow.Item(stColumn) Is DBNull.Value Then Return 0
        Return CInt(oRow.Item(stColumn))
    End Function

    ''' <summary>The id given to the last row inserted on oConnection.</summary>
    Public Function Get_LastInsertId() As Integer
        ' This must be the connection that ran the INSERT, because last_insert_rowid is tracked
        ' per connection.
        Open_Connection(oConnection)
        Using oCommand As New SQLiteCommand("SELECT last_insert_rowid();", oConnection)
            Return CInt(oCommand.ExecuteScalar())
        End Using
    End Function

End Module
