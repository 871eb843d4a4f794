' Writes the establishment addresses held in oDataSetMain to a delimited text file, following an
' export format stored in the database. RunFormatExportDialog checks through a plugin that the
' function is available and that no import is running, then lets the user pick a format and a
' target file through the message-wait plugin. ExportFormatFile confirms any overwrite, loads the
' format, may write a header line of localized titles, and has AppendExportRows add one line per
' address row. Both passes walk the same format column table, so the cell order on every line
' follows that table's row order. ExportFormatFile returns a status code that
' RunFormatExportDialog turns into a message.
Option Explicit On
Option Strict On

Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports GesFineBdd.BddMod
Imports GesFineClass.ComFileString
Imports GesFineClass.Str
Imports GesFineIcon.GesFineIcon
Imports GesFineMsg.ComMsgBox
Imports MainAddressBook.StrFunc

Partial Public Class AddressBookForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delegate types nested in the form; each fixes the parameter list a matching handler must
    ''' take, either Boolean flags, a RefreshType or the form instance itself.
    ''' </summary>
    Public Delegate Sub AddressSearchDelegateHandler(bReLoadData As Boolean)
    Public Delegate Sub AddressSearchEraseDelegateHandler(bReLoadData As Boolean, bEraseBeforeNavigation As Boolean)
    Public Delegate Sub LoadMainDelegateHandler(oRefreshType As RefreshType)
    Public Delegate Sub Presentation_F_AdBMDelegateHandler(oF_AdBM As AddressBookForm2)
    Public Delegate Sub Translate_F_AdBMDelegateHandler(oF_AdBM As AddressBookForm2)

#Region "Import (excel)"

#Region "Update data"

    ''' <summary>
    ''' Returns the number of exported address rows on success, 0 when the format is unusable or
    ''' nothing was built, -1 when the file write fails, -2 on any exception and -3 when the user
    ''' declines to overwrite. With a header line and no address rows, the file is still written and
    ''' the status is 0.
    ''' </summary>
    Private Function ExportFormatFile(iIdFormat As Integer, stNameFile As String) As Long
        Dim iStatus As Integer = 0
        Try
            Dim bImport As Boolean = False
            If oFileFolder.FileExists(stNameFile) Then
                ' Button2 (Cancel) is the default, so pressing Enter does not overwrite the
                ' existing file.
                If oMsg.ShowDialog(oRM.GetString("stFileExist"), oRM.GetString("stTitleApplication"), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' Lets pending window messages run so the dialog disappears and the wait
                    ' cursor shows before the export work starts.
                    Application.DoEvents()
                    bImport = True
                Else
                    ' Declining the overwrite runs the whole export dialog again as a nested call,
                    ' so the user can pick another file. This call then returns -3, which matches
                    ' none of the caller's message branches.
                    RunFormatExportDialog()
                    iStatus = -3
                End If
            Else
                bImport = True
            End If
            If bImport Then
                ' The format's column list is checked here, but the cells themselves are driven by
                ' the rows of the cst_Table_FormatExportColumn table in oDataSetMain.
                Dim oFormat As FormatImport = Get_FormatImportFromId(oConnection, oDataSetMain, iIdFormat, False, False, Nothing, False)
                If oFormat.iIdFormat > 0 AndAlso Not IsNothing(oFormat.oListOfColumns) AndAlso oFormat.oListOfColumns.Length > 0 Then
                    Dim oBuilderFormat As StringBuilder = New StringBuilder
                    ' The separator is taken from the format once and used for both the header
                    ' line and the data lines.
                    Dim stSeparator As String = ImportFormatFieldSeparator(oFormat.oFieldSeparator)
                    ' Header line: each column row of the format gets a localized title, passed
                    ' through ExportFormatText so it is formatted the same way as the data cells.
                    If oFormat.bStartRow Then
                        Dim stValue As String = String.Empty
                        For Each oDataRow As DataRow In oDataSetMain.Tables(cst_Table_FormatExportColumn).Rows
                            ' The column id is read as text and converted with CInt, so a
                            ' non-numeric value throws and the export ends with -2.
                            Select Case CInt(oDataRow(cst_Table_FormatExportColumn_Column).ToString)
                                Case FormatColumn.cst_Int_ColumnReference
                                    stValue = ExportFormatText(oRM.GetString("stColleReference"), oFormat)
                                Case FormatColumn.cst_Int_Columncivility
                                    stValue = ExportFormatText(oRM.GetString("stColleCivility"), oFormat)
                                Case FormatColumn.cst_Int_Columnindividual
                                    stValue = ExportFormatText(oRM.GetString("stColleIndividual"), oFormat)
                                Case FormatColumn.cst_Int_Columncorporation
                                    stValue = ExportFormatText(oRM.GetString("stColleCorporation"), oFormat)
                                Case FormatColumn.cst_Int_ColumnPhone
                                    stValue = ExportFormatText(oRM.GetString("stCollePhone"), oFormat)
                                Case FormatColumn.cst_Int_ColumnTitle_message
                                    stValue = ExportFormatText(oRM.GetString("stColleMTitle"), oFormat)
                                Case FormatColumn.cst_Int_ColumnTitle_dialog
                                    stValue = ExportFormatText(oRM.GetString("stColleDTitle"), oFormat)
                                Case FormatColumn.cst_Int_ColumnPostAddress
                                    stValue = ExportFormatText(oRM.GetString("stColleAdress"), oFormat)
                                Case FormatColumn.cst_Int_ColumnPostComplement
                                    stValue = ExportFormatText(oRM.GetString("stColleAdressC"), oFormat)
                                Case FormatColumn.cst_Int_ColumnPostCodeCedex
                                    stValue = ExportFormatText(oRM.GetString("stColleCodeCedex"), oFormat)
                                Case FormatColumn.cst_Int_ColumnPostTown
                                    stValue = ExportFormatText(oRM.GetString("stColleTown"), oFormat)
                                Case FormatColumn.cst_Int_ColumnFunction
                                    stValue = ExportFormatText(oRM.GetString("stColleFunction"), oFormat)
                                Case FormatColumn.cst_Int_ColumnActive
                                    stValue = ExportFormatText(oRM.GetString("stColleActive"), oFormat)
                                Case FormatColumn.cst_Int_ColumnDateCreation
                                    stValue = ExportFormatText(oRM.GetString("stColleDateCreation"), oFormat)
                                Case FormatColumn.cst_Int_ColumnCountry
                                    stValue = ExportFormatText(oRM.GetString("stColleCountry"), oFormat)
                                Case FormatColumn.cst_Int_ColumnNote
                                    stValue = ExportFormatText(oRM.GetString("stColleNote"), oFormat)
                                ' An unknown column id still yields a formatted empty title, so
                                ' the header keeps the same number of cells as the data lines.
                                Case Else
                                    stValue = ExportFormatText(String.Empty, oFormat)
                            End Select
                            oBuilderFormat.Append(stValue)
                            oBuilderFormat.Append(stSeparator)
                        Next
                        ' Drops one character, which is the trailing separator when the separator
                        ' is one character long. For example, with ";" the cells A and B build
                        ' "A;B;", which becomes "A;B". When there are no column rows, the builder
                        ' is empty here, Remove throws, and the Catch returns -2.
                        oBuilderFormat.Remove(oBuilderFormat.Length - 1, 1)
                        oBuilderFormat.AppendLine()
                    End If
                    AppendExportRows(cst_Table_ExportAddressesEstablishment, cst_Table_FormatExportColumn, oFormat, stSeparator, oBuilderFormat)
                    ' Without a header and with no address rows, the builder stays empty, nothing
                    ' is written and the status stays 0.
                    If oBuilderFormat.Length > 0 Then
                        Dim stBuilder As String = oBuilderFormat.ToString
                        ' The text is written in the system's default ANSI encoding, not UTF-8.
                        If oFileFolder.FileTextWriteMeth2(stNameFile, stBuilder, System.Text.Encoding.Default, String.Empty) Then
                            ' The status is the row count of the address table, not the number of
                            ' lines written, so a header line is not counted.
                            iStatus = CInt(oDataSetMain.Tables(cst_Table_ExportAddressesEstablishment).Rows.Count)
                        Else
                            iStatus = -1
                        End If
                    End If
                End If
                ' The column table is removed from the dataset after every confirmed export
                ' attempt, including one with an unusable format, so it does not stay in
                ' oDataSetMain for later calls. The cancel path (-3) does not reach this step.
                If Not IsNothing(oDataSetMain.Tables(cst_Table_FormatExportColumn)) Then
                    oDataSetMain.Tables.Remove(cst_Table_FormatExportColumn)
                End If
            End If
            Return iStatus
        Catch ex As Exception
            ' The error text and stack trace are shown here, because the caller receives only -2
            ' and shows a generic export error.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oRM.GetString("stTitleError"), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return -2
        End Try
    End Function
    ''' <summary>
    ''' Errors are passed on to the caller, which shows them, writes no file and returns -2.
    ''' </summary>
    Private Sub AppendExportRows(stTableData As String, stTableColumn As String, oFormat As FormatImport, stSeparator As String, ByRef oBuilderFormat As StringBuilder)
        Try
            Dim stValue As String
            ' Computed once per call. It is the text every null cell receives, so empty cells are
            ' formatted the same way as real values.
            Dim stDefaultValue As String = ExportFormatText(String.Empty, oFormat)
            For Each oDataRowAddress As DataRow In oDataSetMain.Tables(stTableData).Rows
                For Each oDataRowColumn As DataRow In oDataSetMain.Tables(stTableColumn).Rows
                    stValue = String.Empty
                    ' Each address row produces one line, and each column row produces one cell in
                    ' that line. Every branch sets stValue, so the line always has as many cells
                    ' as the column table has rows.
                    Select Case CType(CInt(oDataRowColumn(cst_Table_FormatExportColumn_Column).ToString), FormatColumn)

                        Case FormatColumn.cst_Int_ColumnReference
                            ' Null columns get stDefaultValue instead of calling ToString on
                            ' DBNull, keeping the empty-cell text uniform.
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stReference) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stReference).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_Columncivility
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_iIdCivility) IsNot System.DBNull.Value Then
                                ' The stored civility id is cast to GenreLegal and turned into
                                ' text by Get_Genre before formatting.
                                stValue = ExportFormatText(Get_Genre(CType(CInt(oDataRowAddress(cst_Table_ExportAddressesEstablishment_iIdCivility)), GenreLegal)), oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_Columnindividual
                            ' There is no DBNull check here, but DBNull.ToString gives an empty
                            ' string, so a null individual goes through the same
                            ' ExportFormatText(String.Empty) call as the default.
                            stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stIndividual).ToString, oFormat)
                        Case FormatColumn.cst_Int_Columncorporation
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stCorporation) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stCorporation).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnPhone
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stPhone) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stPhone).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnTitle_message
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stTitle_message) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stTitle_message).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnTitle_dialog
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stTitle_dialog) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stTitle_dialog).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnPostAddress
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_iIdAddressType) IsNot System.DBNull.Value Then
                                ' Rows.Find needs a primary key on the address type table. An
                                ' id with no matching row leaves oDataRowType as Nothing, and
                                ' the cell then gets the default value.
                                Dim oDataRowType As DataRow = oDataSetMain.Tables(cst_Table_ExportAddressType).Rows.Find(oDataRowAddress(cst_Table_ExportAddressesEstablishment_iIdAddressType).ToString)
                                If oDataRowType IsNot Nothing Then
                                    stValue = ExportFormatText(oDataRowType(cst_Table_ExportAddressType_stAddressType).ToString, oFormat)
                                Else
                                    stValue = stDefaultValue
                                End If
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnPostComplement
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stAddress_complement) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stAddress_complement).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnPostCodeCedex
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stCodeCedex) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stCodeCedex).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnPostTown
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stTown) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stTown).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnFunction
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stFunction) IsNot System.DBNull.Value Then
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stFunction).ToString, oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnActive
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_bActive) IsNot System.DBNull.Value Then
                                ' The Boolean is written in the text form that Get_BoolToSQL
                                ' returns, not as True or False.
                                stValue = ExportFormatText(Get_BoolToSQL(CBool(oDataRowAddress(cst_Table_ExportAddressesEstablishment_bActive))), oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnDateCreation
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_dtCreation) IsNot System.DBNull.Value Then
                                ' Dates go through ExportFormatDate with the format, so their
                                ' layout is set by the format rather than by the current culture's
                                ' ToString.
                                stValue = ExportFormatDate(CDate(oDataRowAddress(cst_Table_ExportAddressesEstablishment_dtCreation)), oFormat, True, False)
                            Else
                                stValue = stDefaultValue
                            End If
                        Case FormatColumn.cst_Int_ColumnCountry
                            If oDataRowAddress(cst_Table_ExportAddressesEstablishment_stCountry) IsNot System.DBNull.Value Then
                                ' Line breaks inside the country value are replaced by
                                ' cst_DelimiterSqlCarriageReturn, so a multi-line value cannot
                                ' split one address across several lines of the file.
                                stValue = ExportFormatText(oDataRowAddress(cst_Table_ExportAddressesEstablishment_stCountry).ToString.Replace(Environment.NewLine, cst_DelimiterSqlCarriageReturn), oFormat)
                            Else
                                stValue = stDefaultValue
                            End If
                        ' This column and any id without a case produce a formatted empty cell,
                        ' whereas the header line gives the note column a title.
                        Case FormatColumn.cst_Int_ColumnIdeNoNote
                            stValue = ExportFormatText(String.Empty, oFormat)
                        Case Else
                            stValue = ExportFormatText(String.Empty, oFormat)
                    End Select

                    oBuilderFormat.Append(stValue)
                    oBuilderFormat.Append(stSeparator)
                Next
                ' Same single-character trim of the trailing separator as for the header, followed
                ' by the line break that ends the address row.
                oBuilderFormat.Remove(oBuilderFormat.Length - 1, 1)
                oBuilderFormat.AppendLine()
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub RunFormatExportDialog()
        Try
            Dim stInfoPlugin As String = "Module_Service"
            ' The Module_Service plugin DLL is loaded from the plugin folder under the application
            ' directory, and its version-check function is called. A result of 0 or less makes the
            ' export unavailable.
            Dim iId As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, cst_FolderPlugin), stInfoPlugin & cst_ExtendedDll), stInfoPlugin & cst_Result, cst_staticFunction_GetRightVersion, Nothing))
            If iId > 0 Then
                ' An export is refused while Get_StatusImport reports an import in progress,
                ' because both use oDataSetMain.
                If Not Get_StatusImport(oConnection, oDataSetMain).bImportData Then
                    ' The message-wait plugin shows the file and format choice. It receives the
                    ' data format type, an integer pair made of the service id read from the
                    ' reference XML and 3, and this form's window handle as owner.
                    Dim oResult As Object = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, cst_FolderPlugin_MessageWait), cst_mw_Result, cst_staticFunction_ImportFileChoice, New Object() {FormatType.GetData, New Integer() {GetXml_KeyInteger(XmlDocReference, cst_Table_Service_iId, String.Empty), 3}, Me.Handle})
                    ' A Nothing result ends the method silently. Otherwise the result must be a
                    ' FormatFile, or the CType below throws and the Catch shows the error.
                    If Not IsNothing(oResult) Then
                        Application.DoEvents()
                        ' The wait window shows the export message while ExportFormatFile runs on
                        ' the UI thread.
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, cst_FolderPlugin_MessageWait), cst_mw_Result, cst_staticSubPrint, New Object() {oRM.GetString("stExportData"), True})
                        Dim oFormatFile As FormatFile = CType(oResult, FormatFile)
                        Dim iResult As Long = ExportFormatFile(oFormatFile.iIdFormat, oFormatFile.stFile)
                        ' Each status from ExportFormatFile has its own message: a positive count
                        ' means success, 0 means no data, -1 is a write failure, -2 an exception.
                        ' -3 (overwrite declined) gets no message, because the nested dialog run
                        ' has already handled the user's new choice.
                        If iResult > 0 Then
                            oMsg.ShowDialog(oRM.GetString("stExportSuccess") & Environment.NewLine & Environment.NewLine & oFormatFile.stFile, oRM.GetString("stTitleApplication"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf iResult = 0 Then
                            oMsg.ShowDialog(oRM.GetString("stImportNotData"), oRM.GetString("stTitleApplication"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf iResult = -1 Then
                            oMsg.ShowDialog(oRM.GetString("stExportError") & Environment.NewLine & Environment.NewLine & oRM.GetString("stErreurRepertoire"), oRM.GetString("stTitleApplication"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf iResult = -2 Then
                            oMsg.ShowDialog(oRM.GetString("stExportError"), oRM.GetString("stTitleApplication"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        ' The wait window is closed after the result message, on every status path
                        ' that reaches here.
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, cst_FolderPlugin_MessageWait), cst_mw_Result, cst_staticSubClose, New Object() {True})
                    End If
                Else
                    oMsg.ShowDialog(oRM.GetString("stImportInProgress"), oRM.GetString("stTitleInformation"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                oMsg.ShowDialog(oRM.GetString("stFonctionnalityNotAvailable"), oRM.GetString("stTitleInformation"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oRM.GetString("stTitleError"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#End Region

End Class
