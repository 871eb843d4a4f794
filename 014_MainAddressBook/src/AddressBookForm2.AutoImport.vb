' Imports a contact's addresses from a text file in a chosen import format into the form's address
' table, and starts that import on user request. StartImport requires a configured export format,
' brings forward an import window that is already open, or refuses if the stored import status
' shows an import running. Otherwise it asks for a format and file and passes them to
' ImportAddressFile. ImportAddressFile reads the file, rebuilds the address table schema, loads
' and decrypts the existing addresses, and hands everything to ImportAddressFormatted. It then
' copies the surviving result rows into the address table and reports through AddressImportForm or
' ImportAddressMsg. oDataSetMain, oConnection and the import status stored through
' Set_StatusImport are shared by all these steps.
Imports System.Text
Imports System.IO
Imports GesFineBdd
Imports System.Globalization
Imports System.Resources
Imports GesFineClass

Partial Public Class AddressBookForm2
    Inherits System.Windows.Forms.Form

#Region "Importation automatique"

    ''' <summary>
    ''' It is curious we have to call the function ImportAddressFormatted in two ways (one by the button import and another the addressform) :
    ''' in automatic way 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportAddressFile(ByVal iIdContact As Integer, ByVal iIdFormat As Integer, ByVal stFile As String)
        ' Any exception in the import clears the import status, resets the progress bar, signals
        ' completion and shows the message with its stack trace, so a failure does not leave the
        ' import marked as running.
        Try

            ' A format id of zero or less, or a missing file, makes the method return without
            ' doing anything; the import status is not touched in that case.
            If iIdFormat > 0 AndAlso oFileFolder.FileExists(stFile) Then
                ' Marks an address import as running, which StartImport checks through
                ' Get_StatusImport. Every branch below that does not open AddressImportForm clears
                ' the mark again.
                Set_StatusImport(True, ImportType.Addressco, oConnection)
                Dim alLineFile As ArrayList = New ArrayList
                Dim srFile As StreamReader = New StreamReader(stFile, Encoding.Default)
                Dim stLine As String = String.Empty
                'we load all data from file
                Do
                    ' ReadLine returns Nothing only at end of file, so blank lines are kept as
                    ' empty strings and the list holds exactly one entry per line of the file.
                    stLine = srFile.ReadLine()
                    If stLine IsNot Nothing Then
                        alLineFile.Add(stLine)
                    End If
                Loop Until stLine Is Nothing
                srFile.Close()

                ' The address table is dropped and recreated so its columns are exactly the list
                ' below, whatever an earlier load left in the dataset.
                If (oDataSetMain.Tables.Item(stTableAdress) IsNot Nothing) Then oDataSetMain.Tables.Remove(stTableAdress)
                oDataSetMain.Tables.Add(stTableAdress)
                ' The last column name is built as the city table name plus "_" plus C_NAME, the
                ' same form as the city alias in the SQL below, so imported rows can carry the
                ' city name.
                Dim stColumnName As String = C_ID + "," + C_ADDRESS + "," + C_CONTACT + "," + C_ISWORK + "," + C_COUNTRY + "," + C_STATE + "," + C_ZIPCODE + "," + C_COMMENTARY + "," + C_IDFORMAT + "," + C_MAINADDRESS + "," + C_REFIDADDRESS + "," + C_DATECREATE + "," + C_DATEUPDATE + "," + C_VISIBLE + "," + C_COORDINATE + "," + NAME_TABLECITY + "_" + C_NAME
                Dim iIndex As Integer
                Dim stColumn As String() = stColumnName.Split(","c)
                For iIndex = 0 To stColumn.Length - 1
                    Dim dc As DataColumn = New DataColumn()
                    dc.ColumnName = stColumn(iIndex)
                    ' Ids and the reference id are typed Long, the creation date DateTime, and the
                    ' main and visible flags Boolean. Every other column, including the update
                    ' date and coordinate, is typed String.
                    Select Case stColumn(iIndex)
                        Case C_ID, C_IDFORMAT, C_IDADDRESSFORMAT, C_REFIDADDRESS
                            dc.DataType = GetType(Long)
                        Case C_DATECREATE
                            dc.DataType = GetType(DateTime)
                        Case C_MAINADDRESS, C_VISIBLE
                            dc.DataType = GetType(Boolean)
                        Case Else
                            dc.DataType = GetType(String)
                    End Select
                    oDataSetMain.Tables(stTableAdress).Columns.Add(dc)
                Next
                ' With C_ID as primary key, importing two result rows with the same id at the end
                ' raises a constraint exception, which the outer Catch handles.
                oDataSetMain.Tables(stTableAdress).PrimaryKey = New DataColumn() {oDataSetMain.Tables(stTableAdress).Columns.Item(C_ID)}

                ' Clone copies only the schema and key, not rows. ImportAddressFormatted receives
                ' this empty table as the buffer for the rows it produces.
                Dim dtResultData As DataTable = oDataSetMain.Tables(stTableAdress).Clone

                ' The current export format comes from the associated-data plugin. It selects
                ' which ref_idaddress_data rows join below and is also passed to the import.
                Dim iFormatExport As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, stDirAssociateData), stDllAssociateData), stFunctionGetCurrentFormatExport, enumAction.GetFormatExportType, Nothing))

                ' Joined columns are aliased as table name, "_" and column, so they do not clash
                ' with the Address columns. The ref_idaddress_data join treats a null
                ' idformatexport as the configured default id. For example, with default 1 and
                ' current format 1, rows with null or 1 join; with current format 2, only rows
                ' with 2 join.
                Dim stCommandsql As String = "SELECT Address.*,Commentary as " + NAME_TABLECOMMENTARY + "_" + C_COMMENTARY + ",c.DisplayName as " + NAME_TABLECONTACT + "_" + C_DISPLAYNAME + ",s.Name as " + NAME_TABLESTATE + "_" + C_NAME + ",cnt.Name as " + NAME_TABLECOUNTRY + "_" + C_NAME + ",cty.Name as " + NAME_TABLECITY + "_" + C_NAME + ",ftr.name as " + NAME_TABLECOMPOSITIONFORMAT + "_" + C_NAME + ",f.name as " + NAME_TABLEFORMAT + "_" + C_NAME + ",f.iOrderBy as " + NAME_TABLEFORMAT + "_" + "iOrderBy" + ",f.iExportType as " + NAME_TABLEFORMAT + "_" + "iExportType," + _
                "a.*,b.*,ra.* FROM Address " + _
               "LEFT JOIN Commentary ON Address.IdCommentary = Commentary.Id " + _
                "LEFT JOIN Contact AS c ON Address.IdContact = c.Id " + _
                "LEFT JOIN State AS s ON Address.IdState = s.Id " + _
                "LEFT JOIN Country AS cnt ON Address.IdCountry = cnt.Id " + _
                "LEFT JOIN City AS cty ON Address.IdCity = cty.Id " + _
                "LEFT JOIN Format AS f ON Address.IdFormat=f.id " + _
                "LEFT JOIN CompositionFormat AS ftr ON f.id=ftr.idformat " + _
                "LEFT JOIN Type AS a ON Address.IdType=a.Id " + _
                "LEFT JOIN Type AS b ON Commentary.IdType=b.Id " + _
                "LEFT JOIN ref_idaddress_data as ra on ra.idaddress=Address.id AND ifnull(ra.idformatexport," + CStr(GetXml_KeyInteger(XmlDocReference, "IdFormatExportDefault", String.Empty)) + ")=" + CStr(iFormatExport)

                ' The existing addresses go into stTableImportAddress, a table separate from
                ' stTableAdress, and that table is what ImportAddressFormatted compares against.
                LoadTableBddInTableDts(stTableImportAddress, stCommandsql, oConnection, oDataSetMain, Nothing)

                ' The key material is built from Get_StringId of 0 and of the contact id, so
                ' decryption is tied to the contact being imported for.
                Dim oEncrypt As EncryptData = New EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(iIdContact, Int32.MaxValue))
                For Each row As DataRow In oDataSetMain.Tables(stTableImportAddress).Rows
                    ' Unlike the fields below, the name is decrypted without a DBNull check, so a
                    ' null name is passed on as the empty string from ToString. Any value that
                    ' fails to decrypt is replaced by the localized Data_Unbreakable text instead
                    ' of stopping the import.
                    Try
                        'we decrypt data
                        row(C_NAME) = oEncrypt.DecryptData(row(C_NAME).ToString)
                    Catch ex As Exception
                        row(C_NAME) = oRM.GetString("Data_Unbreakable")
                    End Try
                    ' The remaining fields are decrypted only when present, so missing values stay
                    ' DBNull for the import to see.
                    If row(C_ADDRESS) IsNot DBNull.Value Then
                        Try
                            'we decrypt data
                            row(C_ADDRESS) = oEncrypt.DecryptData(row(C_ADDRESS).ToString)
                        Catch ex As Exception
                            row(C_ADDRESS) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If

                    If row(C_STATE) IsNot DBNull.Value Then
                        Try
                            row(C_STATE) = oEncrypt.DecryptData(row(C_STATE).ToString)
                        Catch ex As Exception
                            row(C_STATE) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If

                    If row(C_COUNTRY) IsNot DBNull.Value Then
                        Try
                            row(C_COUNTRY) = oEncrypt.DecryptData(row(C_COUNTRY).ToString)
                        Catch ex As Exception
                            row(C_COUNTRY) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_CITY) IsNot DBNull.Value Then
                        Try
                            row(C_CITY) = oEncrypt.DecryptData(row(C_CITY).ToString)
                        Catch ex As Exception
                            row(C_CITY) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_ZIPCODE) IsNot DBNull.Value Then
                        Try
                            row(C_ZIPCODE) = oEncrypt.DecryptData(row(C_ZIPCODE).ToString)
                        Catch ex As Exception
                            row(C_ZIPCODE) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_MAIL) IsNot DBNull.Value Then
                        Try
                            row(C_MAIL) = oEncrypt.DecryptData(row(C_MAIL).ToString)
                        Catch ex As Exception
                            row(C_MAIL) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_WEBSITE) IsNot DBNull.Value Then
                        Try
                            row(C_WEBSITE) = oEncrypt.DecryptData(row(C_WEBSITE).ToString)
                        Catch ex As Exception
                            row(C_WEBSITE) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_TEL) IsNot DBNull.Value Then
                        Try
                            row(C_TEL) = oEncrypt.DecryptData(row(C_TEL).ToString)
                        Catch ex As Exception
                            row(C_TEL) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_FAX) IsNot DBNull.Value Then
                        Try
                            row(C_FAX) = oEncrypt.DecryptData(row(C_FAX).ToString)
                        Catch ex As Exception
                            row(C_FAX) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                    If row(C_COMMENTARY) IsNot DBNull.Value Then
                        Try
                            row(C_COMMENTARY) = oEncrypt.DecryptData(row(C_COMMENTARY).ToString)
                        Catch ex As Exception
                            row(C_COMMENTARY) = oRM.GetString("Data_Unbreakable")
                        End Try
                    End If
                Next
                ' These flags, lists and counters are handed to ImportAddressFormatted, and
                ' afterwards they decide whether the detailed import form or a simple message is
                ' shown.
                Dim bErrorHappen As Boolean = False

                Dim htOrderSubPartNotFound As SortedList = New SortedList
                Dim htAddressNotExport As SortedList = New SortedList
                Dim iCountImport As Integer = 0

                Dim bBtnImportEnabled As Boolean = True
                ' The status strip is fetched from the icon plugin so ImportAddressFormatted can
                ' report progress on the main window.
                Dim oStatus As StatusStrip = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.GetStatus, Nothing), StatusStrip)
                Dim stTableNameSource As String = C_ADDRESSFORMAT
                ' Loads the import format definition. stTableNameSource is the name prefix of the
                ' helper tables that are removed once the import returns.
                Dim oFormatImport As FormatImport = Get_FormatImportFromId(oConnection, oDataSetMain, iIdFormat, True, False, stTableNameSource, False)
                ' Progress is set to 0 of 100 before the import and to 100 of 100 right after it.
                Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.ShowProgress, 1, 0, 100, oRM.GetString("Action_ImportContact"), False, String.Empty, True)
                ImportAddressFormatted(Me, oStatus, "Msg_ErrorWithFormatImportPart1", CultureInfo.CurrentCulture, oConnection, oDataSetMain, ImportOriginType.ImportFromMain, oFormatImport, alLineFile, stTableImportAddress, stTableNameSource, iFormatExport, htOrderSubPartNotFound, htAddressNotExport, dtResultData, iCountImport, bBtnImportEnabled, bErrorHappen)
                Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.ShowProgress, 1, 100, 100, oRM.GetString("Action_ImportContact"), False, String.Empty, True)

                ' The helper tables with suffixes 0, 1, 2 and _Type are removed, so a later import
                ' does not find stale copies in the shared dataset.
                If oDataSetMain.Tables.Item(stTableNameSource + "0") IsNot Nothing Then oDataSetMain.Tables.Remove(stTableNameSource + "0")
                If oDataSetMain.Tables.Item(stTableNameSource + "1") IsNot Nothing Then oDataSetMain.Tables.Remove(stTableNameSource + "1")
                If oDataSetMain.Tables.Item(stTableNameSource + "2") IsNot Nothing Then oDataSetMain.Tables.Remove(stTableNameSource + "2")
                If oDataSetMain.Tables.Item(stTableNameSource + "_Type") IsNot Nothing Then oDataSetMain.Tables.Remove(stTableNameSource + "_Type")
                Dim drRowAdd() As DataRow
                ' Only result rows with an address are kept, ordered by operation type, then type,
                ' then main addresses first, then work addresses first. For example, of two rows
                ' with the same operation and type, the one with main set to True is imported
                ' first.
                drRowAdd = dtResultData.Select(C_ADDRESS & " IS NOT NULL", C_OPERATIONTYPEADDRESS + "," + C_TYPE + "," + C_MAINADDRESS + " DESC," + C_WORK + " DESC")
                Dim drRow As DataRow
                For Each drRow In drRowAdd
                    oDataSetMain.Tables.Item(stTableAdress).ImportRow(drRow)
                Next
                ' AcceptChanges leaves the imported rows Unchanged rather than Added, so they are
                ' not seen as pending edits of the address table.
                oDataSetMain.Tables(stTableAdress).AcceptChanges()
                dtResultData = Nothing
                ' When an error was flagged and there are unmatched subparts or at least one
                ' imported address, AddressImportForm gets the details. In that branch the import
                ' table and the running status are left in place.
                If bErrorHappen = True Then
                    If htOrderSubPartNotFound.Count > 0 OrElse iCountImport > 0 Then
                        Dim oAddressImportForm As AddressImportForm = New AddressImportForm
                        oAddressImportForm.oHandleParent = Me.Handle
                        oAddressImportForm.Open(Me, iIdContact, htOrderSubPartNotFound, htAddressNotExport, iCountImport)
                        oAddressImportForm.Activate()
                    Else
                        Dim iNbAddressImport As Integer
                        ' Otherwise the message code is -1 when nothing was imported and the
                        ' import button flag came back False, and 0 in every other case.
                        If iCountImport = 0 AndAlso bBtnImportEnabled = False Then
                            iNbAddressImport = -1
                        Else
                            iNbAddressImport = 0
                        End If
                        ImportAddressMsg(iNbAddressImport)
                        oDataSetMain.Tables.Remove(stTableImportAddress)
                        Set_StatusImport(False, ImportType.Addressco, oConnection)
                    End If
                Else
                    ' Without errors, no message is shown here; only the temporary import table is
                    ' dropped and the running status cleared.
                    oDataSetMain.Tables.Remove(stTableImportAddress)

                    Set_StatusImport(False, ImportType.Addressco, oConnection)
                End If
            End If
        Catch ex As Exception
            Set_StatusImport(False, ImportType.Addressco, oConnection)
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.ShowProgress, 1, 100, 100, String.Empty, True, String.Empty, True)
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.ImportComplete, True)
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Msg_ExceptionAppear", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Maps a code to a message: a positive count is shown in the success text, 0 means no result,
    ''' -1 nothing to import, and -2 errors found. Any other negative value shows nothing.
    ''' </summary>
    Public Sub ImportAddressMsg(ByVal iNbAddressImport As Integer)
        Try
            Select Case iNbAddressImport
                Case Is > 0
                    oMsg.ShowDialog(String.Format(oRM.GetString("Msg_SucessImportAddress"), iNbAddressImport), oRM.GetString("Msg_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 0
                    oMsg.ShowDialog(oRM.GetString("Msg_NoresultImport"), oRM.GetString("Msg_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case -1
                    oMsg.ShowDialog(oRM.GetString("Msg_NoAddressToImport"), oRM.GetString("Msg_Information"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Case -2
                    oMsg.ShowDialog(oRM.GetString("Msg_Import_ErrorFound"), oRM.GetString("Msg_Information"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Msg_ExceptionAppear", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Description :
    ''' Call the import address masse
    ''' </summary>
    Private Sub StartImport()
        Try
            ' An import is possible only when the plugin reports an export format id greater than
            ' zero; otherwise the user is told to configure one first.
            Dim iFormatExport As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, stDirAssociateData), stDllAssociateData), stFunctionGetCurrentFormatExport, enumAction.GetFormatExportType, Nothing))
            If iFormatExport > 0 Then
                ' The Open action returns the handle of an import window that is already open, or
                ' IntPtr.Zero when there is none.
                Dim oHandleImport As Object = Run_FunctionStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.Open, "Msg_Chooseafile")

                If CType(oHandleImport, IntPtr) = IntPtr.Zero Then
                    ' The stored import status guards against starting a second import while one
                    ' is still marked as running.
                    If Not Get_StatusImport(oConnection, oDataSetMain).bImportData Then
                        ' The format chooser is limited to address formats and gets the default
                        ' import format id read from the XML reference. It returns Nothing when
                        ' the user cancels.
                        Dim oFormatChoose As Object = Run_FunctionStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.OpenFormatFile, FormatType.Address, New Integer() {GetXml_KeyInteger(XmlDocReference, "IdFormatImportAddress", String.Empty), 3}, Me.Handle)
                        If oFormatChoose IsNot Nothing Then
                            ' Pending window messages are processed before the wait indicator and
                            ' the long import start, so the form can repaint after the chooser
                            ' closes.
                            Application.DoEvents()
                            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.ShowWait, oRM.GetString("Action_ImportContact"), True)
                            Dim oFormatFile As FormatFile = CType(oFormatChoose, FormatFile)
                            ' The address import is run for the contact returned by
                            ' Get_IdHolderChecked, using the format and file the user chose.
                            ImportAddressFile(Get_IdHolderChecked(), oFormatFile.iIdFormat, oFormatFile.stFile)
                            ' Completion is signalled after ImportAddressFile returns whether or
                            ' not it succeeded, because that method catches its own exceptions.
                            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.ImportComplete, True)
                        End If
                    Else
                        oMsg.ShowDialog(oRM.GetString("Msg_ImportAlreadyRunning"), oRM.GetString("Msg_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    'we call the imported form
                    Dim oImportForm As Object = Run_FunctionStaticFromPlugin(IO.Path.Combine(AppHost.Current_Plugin.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.Get_MainProgressBar", enumAction.GetForm, CType(oHandleImport, IntPtr))
                    If oImportForm IsNot Nothing Then CType(oImportForm, Form).Select()
                End If
            Else
                oMsg.ShowDialog(oRM.GetString("Msg_Import_ConfiguratedFormatExport"), oRM.GetString("Msg_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Msg_ExceptionAppear", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

End Class
