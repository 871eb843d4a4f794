' Writes the account book's transactions to a text file in a layout the user picks, although names
' and messages speak of importing. ImportFileProcedure checks the version plugin, takes the single
' checked account and asks the format plugin for a format and target file. It then calls
' _ImportTransactionFile and turns the numeric result into a message. _ImportTransactionFile
' confirms any overwrite, builds all the text in one StringBuilder, writes it and then drops the
' ABM table from oDataSetMain. For delimited formats the rows of that ABM table decide which
' columns appear and in what order, and _AppendBodyFromDgv emits one line per transaction row in
' that order.
Imports System.IO
Imports System.Text
Imports PluginUIInterface
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ' *** 
    ' *** IMPORT TRANSACTION COME FILE
    ' *** 

    Private Function _ImportTransactionFile(ByVal iIdAccount As Integer, ByVal iIdFormat As Integer, ByVal stFile As String) As Long
        ' Returns the number of transaction rows written, counting both transaction tables. It
        ' returns 0 when nothing was written, -1 when the write fails, -2 on any exception and -3
        ' when the user declines to overwrite an existing file.
        Dim _Res As Long
        ' _Res2 starts at 0, so an unusable format or an empty text falls through to a result of
        ' 0.
        Dim _Res2 As Integer
        Dim _bContinue As Boolean
        Dim _oFormatImport As FormatImport
        Dim _oStringBuilder As StringBuilder
        Dim _stSeparation, _stValue, _stText As String

        Try
            _bContinue = False
            _Res2 = 0

            ' An existing file is overwritten only after the user confirms, and the dialog
            ' defaults to Cancel; a missing file goes straight on.
            If oFileFolder.FileExists(stFile) Then
                If oMsg.ShowDialog(oRM.GetString("da_import_tr_file_end"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor and the closed dialog repaint before the build
                    ' starts.
                    Application.DoEvents()
                    _bContinue = True
                Else
                    ' On Cancel the whole selection procedure runs again from inside this call, so
                    ' the user can choose another file. The outer ImportFileProcedure has no
                    ' message for -3, since the nested run reports its own outcome.
                    ImportFileProcedure()
                    _Res2 = -3
                End If
            Else
                _bContinue = True
            End If

            If _bContinue Then
                ' get format import
                _oFormatImport = Get_FormatImportFromId(oConnection, oDataSetMain, iIdFormat, False, False, _stNdEmp, False)
                ' import file
                If _oFormatImport.iIdFormat > 0 AndAlso (_oFormatImport.oListOfColumns IsNot Nothing AndAlso _oFormatImport.oListOfColumns.Length > 0 OrElse _oFormatImport.stExtension = _stExt2 OrElse _oFormatImport.stExtension = _stExt3) Then
                    _oStringBuilder = New StringBuilder

                    ' get separation
                    Select Case _oFormatImport.stExtension
                        ' The _stExt2 and _stExt3 layouts use the other _AppendBodyFromDgv
                        ' overload, which takes no separator and no ABM table. With _stExt3 the
                        ' original table is appended before the current one.
                        Case _stExt2
                            _AppendBodyFromDgv(_stTcTableName, _stTcTableNameOriginal, _oFormatImport, _oStringBuilder)
                        Case _stExt3
                            _AppendBodyFromDgv(_stTcTableNameOriginal, False, _oFormatImport, _oStringBuilder)
                            _AppendBodyFromDgv(_stTcTableName, True, _oFormatImport, _oStringBuilder)
                        Case Else
                            ' Every other extension is treated as delimited text: the separator
                            ' comes from the format, and each ABM row stands for one output
                            ' column, identified by its id column.
                            _stSeparation = ImportFormatFieldSeparator(_oFormatImport.oFieldSeparator)

                            ' start row
                            If _oFormatImport.bStartRow Then
                                _stValue = String.Empty
                                For Each _oDataRow As DataRow In oDataSetMain.Tables(_stAbmTableName).Rows
                                    Select Case CInt(_oDataRow(_stIdAbmCol).ToString)
                                        Case 5
                                            _stValue = ExportFormatText(oRM.GetString("da_import_fc_1"), _oFormatImport)
                                        Case 10
                                            _stValue = ExportFormatText(oRM.GetString("da_import_fc_2"), _oFormatImport)
                                        Case 15
                                            _stValue = ExportFormatText(oRM.GetString("ds_txt2"), _oFormatImport)
                                        Case 20
                                            _stValue = ExportFormatText(oRM.GetString("ds_kind"), _oFormatImport)
                                        Case 25
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_benef"), _oFormatImport)
                                        Case 30
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_ben"), _oFormatImport)
                                        Case 35
                                            _stValue = ExportFormatText(oRM.GetString("ds_amo"), _oFormatImport)
                                        Case 36
                                            _stValue = ExportFormatText(oRM.GetString("ds_amo_credit"), _oFormatImport)
                                        Case 37
                                            _stValue = ExportFormatText(oRM.GetString("ds_amo_debit"), _oFormatImport)
                                        Case 40
                                            _stValue = ExportFormatText(oRM.GetString("ds_fitid_statement"), _oFormatImport)
                                        Case 45
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_cat"), _oFormatImport)
                                        Case 50
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_subcat"), _oFormatImport)
                                        Case 55
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_txt3"), _oFormatImport)
                                        Case 60
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_nd"), _oFormatImport)
                                        Case 70
                                            _stValue = ExportFormatText(oRM.GetString("ds_fitid_acc"), _oFormatImport)
                                        Case 80
                                            _stValue = ExportFormatText(oRM.GetString("ds_marker"), _oFormatImport)
                                        Case 100
                                            _stValue = ExportFormatText(oRM.GetString("ds_tr_txt4"), _oFormatImport)
                                    End Select
                                    ' Each label is followed by the separator, so the line ends
                                    ' with one surplus separator.
                                    _oStringBuilder.Append(_stValue)
                                    _oStringBuilder.Append(_stSeparation)
                                Next ' field name
                                ' Removing one character drops that trailing separator. For
                                ' example, with a ';' separator and formatted labels A and B, the
                                ' builder holds 'A;B;' and becomes 'A;B' before the line break.
                                _oStringBuilder.Remove(_oStringBuilder.Length - 1, 1)
                                _oStringBuilder.AppendLine()
                            End If

                            ' --- body       
                            _AppendBodyFromDgv(_stTcTableNameOriginal, False, _stAbmTableName, _oFormatImport, _stSeparation, _oStringBuilder)
                            _AppendBodyFromDgv(_stTcTableName, True, _stAbmTableName, _oFormatImport, _stSeparation, _oStringBuilder)
                    End Select

                    ' An empty builder leaves the file untouched and the result at 0.
                    If _oStringBuilder.Length > 0 Then
                        _stText = _oStringBuilder.ToString
                        ' The whole text is written in one call, using Encoding.Default.
                        If oFileFolder.FileTextWriteMeth2(stFile, _stText, System.Text.Encoding.Default, String.Empty) Then
                            ' The count is the sum of both tables' rows whatever layout was used.
                            ' With 3 rows in the original table and 5 in the current one, the
                            ' caller receives 8.
                            _Res2 = oDataSetMain.Tables(_stTcTableNameOriginal).Rows.Count + oDataSetMain.Tables(_stTcTableName).Rows.Count
                        Else
                            _Res2 = -1
                        End If
                    End If

                End If

                ' remove dataset table
                If oDataSetMain.Tables(_stAbmTableName) IsNot Nothing Then
                    ' The ABM table is removed after every pass through this block, whether or not
                    ' a file was written, so a later run needs it added to oDataSetMain again.
                    oDataSetMain.Tables.Remove(_stAbmTableName)
                End If
            End If

            _Res = _Res2
        Catch ex As Exception
            ' Exceptions end here with a message and -2, including those rethrown by
            ' _AppendBodyFromDgv after its own message.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ds_error2", MessageBoxButtons.OK, MessageBoxIcon.None)
            _Res = -2
        End Try

        Return _Res

    End Function ' _importTransactionFile()

    ''' <summary>
    ''' Drives one export from selection to result message, and does nothing at all when
    ''' multi-account mode is enabled. Each stop short of the export shows an information message,
    ''' and any exception is shown in a dialog instead of being passed on.
    ''' </summary>
    Private Sub ImportFileProcedure()
        Dim _IdAccount As Integer
        Dim _aoLaac() As AccountHolder
        Dim _oLaac As AccountHolder
        Dim _oObjResult As Object
        Dim _oFormat As FormatFile
        Dim _stResult As String

        Try
            If AccountBookSetting.EnableMultiAccount = False Then
                ' check version 
                ' _IdAccount <= 0 -> no version active
                _IdAccount = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, _stMainAccountBook), _stAppVersion), _stAppVersionClass, _stAppVersionProcedure01, Nothing))
                If _IdAccount > 0 Then
                    ' select account
                    _oLaac = Nothing
                    Dim _spif As IPlugin
                    _spif = Get_Plugin("F_Account", True)
                    _stResult = Nothing
                    ' ReturnCheckedItem yields the checked accounts as an AccountHolder array, and
                    ' only a single checked account is taken into _oLaac.
                    _aoLaac = CType(_spif.ReturnCheckedItem(_stResult), AccountHolder())
                    If _aoLaac IsNot Nothing AndAlso _aoLaac.Length = 1 Then
                        _oLaac = _aoLaac(0)
                    End If

                    If _oLaac.iIdAccount > 0 Then
                        ' The export goes ahead only while bImportData in the import status is
                        ' False; otherwise da_import_msg13 is shown.
                        If Get_StatusImport(oConnection, oDataSetMain).bImportData = False Then
                            ' get format
                            _oObjResult = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, _stPlgFormat), _stPlgFormatClass, _stPlgFormatProcedure01, New Object() {FormatType.Import, New Integer() {GetXml_KeyInteger(XmlDocReference, _stPlgFormatIdType, String.Empty), 1}, Me.Handle})
                            If _oObjResult IsNot Nothing Then
                                ' refresh !!
                                Application.DoEvents()

                                ' After the repaint, a second procedure of the format plugin
                                ' receives the localized _stImportMsgKey text and True.
                                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, _stPlgFormat), _stPlgFormatClass, _stPlgFormatProcedure02, New Object() {oRM.GetString(_stImportMsgKey), True})

                                _oFormat = CType(_oObjResult, FormatFile)

                                ' import file
                                Dim _lResult As Long = _ImportTransactionFile(_oLaac.iIdAccount, _oFormat.iIdFormat, _oFormat.stFile)
                                ' The -3 result has no branch here: when the user refused to
                                ' overwrite, the nested ImportFileProcedure run has already shown
                                ' its own messages.
                                If _lResult > 0 Then
                                    oMsg.ShowDialog(oRM.GetString("da_import_msg6") & Environment.NewLine & Environment.NewLine & _oFormat.stFile, oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ElseIf _lResult = 0 Then
                                    oMsg.ShowDialog(oRM.GetString("da_import_msg7"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ElseIf _lResult = -1 Then
                                    oMsg.ShowDialog(oRM.GetString("da_import_msg8") & Environment.NewLine & Environment.NewLine & oRM.GetString("da_import_msg11"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ElseIf _lResult = -2 Then
                                    oMsg.ShowDialog(oRM.GetString("da_import_msg8"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If

                                ' end import procedure 2 
                                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, _stPlgFormat), _stPlgFormatClass, _stAppVersionProcedure02, New Object() {True})
                            End If
                        Else
                            oMsg.ShowDialog(oRM.GetString("da_import_msg13"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        oMsg.ShowDialog(oRM.GetString("da_imp_select_account"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    oMsg.ShowDialog(oRM.GetString("ds_msg1226"), oRM.GetString("ds_pgm_name"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ds_error2", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub ' ImportFileProcedure()

    ''' <summary>
    ''' Appends one delimited line per row of stTableName, with one field per ABM row. Each row only
    ''' provides a transaction id; the values come from the matching transaction row plus lookups in
    ''' the currency and statement tables. Absent values are written as _stHelp, so every line keeps
    ''' the same number of fields.
    ''' </summary>
    Private Sub _AppendBodyFromDgv(ByVal stTableName As String, ByVal bReverse As Boolean, ByVal stAbmTable As String, ByVal oFormatImport As FormatImport, ByVal stSeparation As String, ByRef oStringBuilder As StringBuilder)
        Dim _i, _Start, _Max, _Step, _iIdAbm As Integer
        Dim _stValue, _stHelp As String
        Dim _bIsCredit As Boolean
        Dim _oDataRowTransaction As DataRow
        Dim _amTransactionNumber As Decimal
        Dim _oItemData As EncryptData

        Try
            ' _stHelp is an empty string passed through the format's text rules, and serves as the
            ' placeholder for every absent value.
            _stHelp = ExportFormatText(String.Empty, oFormatImport)

            ' With 3 rows, True visits indices 0, 1, 2 and False visits 2, 1, 0. An empty table
            ' gives a loop that runs in neither direction.
            If bReverse Then
                _Start = 0
                _Max = oDataSetMain.Tables(stTableName).Rows.Count - 1
                _Step = 1
            Else
                _Start = oDataSetMain.Tables(stTableName).Rows.Count - 1
                _Max = 0
                _Step = -1
            End If

            For _i = _Start To _Max Step _Step
                ' Find needs a primary key on the transaction table. Any exception in the loop
                ' ends the whole body after one message and is passed on to the caller, which
                ' then writes no file.
                _oDataRowTransaction = oDataSetMain.Tables(_stTransactionTableName).Rows.Find(CType(oDataSetMain.Tables(stTableName).Rows(_i)(_stIdTransactionCol), Integer))
                _amTransactionNumber = CType(_oDataRowTransaction(_stAmountCol), Decimal)
                ' Zero counts as a credit here, and the flag is only passed on to the category and
                ' sub-category columns.
                Select Case _amTransactionNumber
                    Case Is < Decimal.Zero
                        _bIsCredit = False
                    Case Is >= Decimal.Zero
                        _bIsCredit = True
                End Select

                ' A new decryptor is built per transaction because its second argument comes from
                ' that transaction's account id; both arguments are produced by Get_StringId with
                ' Integer.MaxValue.
                _oItemData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(_oDataRowTransaction(_stIdAccountCol)), Integer.MaxValue))

                ' ***
                For Each _oDataRowAbm As DataRow In oDataSetMain.Tables(stAbmTable).Rows
                    _stValue = String.Empty
                    _iIdAbm = CInt(_oDataRowAbm(_stIdAbmCol).ToString)
                    Select Case _iIdAbm
                        Case 5
                            _stValue = ExportFormatDate(CType(_oDataRowTransaction(_stTrDOpCol), Date), oFormatImport, True, False)
                        Case 10
                            _stValue = ExportFormatDate(CType(_oDataRowTransaction(_stDateCol), Date), oFormatImport, True, False)
                        Case 15
                            ' A null value date becomes the placeholder instead of failing the
                            ' Date conversion.
                            If _oDataRowTransaction(_stValueDateCol) IsNot DBNull.Value Then
                                _stValue = ExportFormatDate(CType(_oDataRowTransaction(_stValueDateCol), Date), oFormatImport, True, False)
                            Else
                                _stValue = _stHelp
                            End If
                        Case 20
                            _stValue = ExportFormatText(Get_KindTransaction(CType(_oDataRowTransaction("Kind"), TCType)), oFormatImport)
                        Case 25
                            Dim _stDecrypt As String
                            _stDecrypt = _oDataRowTransaction(_stInfo2Col).ToString
                            ' A value that cannot be decrypted becomes the localized
                            ' da_import_decr_err text in that field, and the line goes on with the
                            ' next column; id 55 below works the same way.
                            If _stDecrypt <> String.Empty Then
                                Try
                                    _stValue = ExportFormatText(_oItemData.DecryptData(_stDecrypt), oFormatImport)
                                Catch ex As Exception
                                    _stValue = ExportFormatText(oRM.GetString("da_import_decr_err"), oFormatImport)
                                End Try
                            Else
                                _stValue = _stHelp
                            End If
                        Case 30
                            Dim _stDecrypt As String
                            Dim _stIdDec As String
                            Dim _oRowDec As DataRow
                            _stDecrypt = _oDataRowTransaction(_stInfo3Col).ToString
                            ' Only a non-empty info3 on the transaction triggers the lookup. The
                            ' text written comes from the currency table row found by the
                            ' transaction id, not from the transaction's own column.
                            If _stDecrypt <> String.Empty Then
                                _stIdDec = _oDataRowTransaction(_stIdTransactionCol).ToString
                                _oRowDec = oDataSetMain.Tables(_stCurrencyTableName).Rows.Find(_stIdDec)
                                If _oRowDec IsNot Nothing Then
                                    _stValue = ExportFormatText(_oRowDec(_stInfo3Col).ToString, oFormatImport)
                                Else
                                    _stValue = _stHelp
                                End If
                            Else
                                _stValue = _stHelp
                            End If
                        Case 35
                            _stValue = ExportFormatNumber(_amTransactionNumber, oFormatImport, True)
                        Case 36
                            ' The credit and debit columns split the signed amount. For example,
                            ' -12.50 gives an empty credit and -12.50 as debit, 40 gives 40 as
                            ' credit and an empty debit, and 0 leaves both empty.
                            If _amTransactionNumber > Decimal.Zero Then
                                _stValue = ExportFormatNumber(Math.Abs(_amTransactionNumber), oFormatImport, True)
                            Else
                                _stValue = _stHelp
                            End If
                        Case 37
                            If _amTransactionNumber < Decimal.Zero Then
                                ' -Math.Abs of a negative amount is the amount itself, so the
                                ' debit keeps its minus sign.
                                _stValue = ExportFormatNumber(-Math.Abs(_amTransactionNumber), oFormatImport, True)
                            Else
                                _stValue = _stHelp
                            End If
                        Case 40
                            Dim _stDec As String
                            Dim _oRowDec2 As DataRow
                            _stDec = _oDataRowTransaction(_stIdFitIdStCol).ToString
                            ' The statement name is found by the statement id stored on the
                            ' transaction; an unknown id gives the placeholder.
                            If _stDec <> String.Empty Then
                                _oRowDec2 = oDataSetMain.Tables(_stFitIdStatementTableName).Rows.Find(_stDec)
                                If _oRowDec2 IsNot Nothing Then
                                    _stValue = ExportFormatText(_oRowDec2(_stFitIdNameCol).ToString, oFormatImport)
                                Else
                                    _stValue = _stHelp
                                End If
                            Else
                                _stValue = _stHelp
                            End If
                        Case 45
                            _stValue = ExportFormatCat(oFormatImport, _oDataRowTransaction, _bIsCredit)
                        Case 50
                            _stValue = ExportFormatSubCat(oFormatImport, _oDataRowTransaction, _bIsCredit)
                        Case 55
                            Dim _stDecrypt As String
                            _stDecrypt = _oDataRowTransaction(_stInfo6Col).ToString
                            If _stDecrypt <> String.Empty Then
                                Try
                                    _stValue = ExportFormatText(_oItemData.DecryptData(_stDecrypt), oFormatImport)
                                Catch ex As Exception
                                    _stValue = ExportFormatText(oRM.GetString("da_import_decr_err"), oFormatImport)
                                End Try
                            Else
                                _stValue = _stHelp
                            End If
                        Case 60
                            Dim _stDecrypt As String
                            _stDecrypt = _oDataRowTransaction(_stInfo9Col).ToString
                            If _stDecrypt <> String.Empty Then
                                Dim _oRowDec2 As DataRow
                                _oRowDec2 = oDataSetMain.Tables(_stCurrencyTableName).Rows.Find(_oDataRowTransaction(_stIdTransactionCol))
                                If _oRowDec2 IsNot Nothing Then
                                    ' Line breaks become _stSpace so a multi-line value cannot
                                    ' split the record across output lines.
                                    _stValue = ExportFormatText(_oRowDec2(_stInfo9Col).ToString.Replace(Environment.NewLine, _stSpace), oFormatImport)
                                Else
                                    _stValue = _stHelp
                                End If
                            Else
                                _stValue = _stHelp
                            End If
                        Case 70
                            ' Id 70 has no empty check; a null column gives an empty string
                            ' through ToString and is formatted like any text.
                            _stValue = ExportFormatText(_oDataRowTransaction(_stNoteCol).ToString, oFormatImport)
                        Case 80
                            _stValue = ExportFormatMarker(oFormatImport, _oDataRowTransaction)
                        Case 100
                            ' Id 100 and any unknown id give an empty formatted field, which keeps
                            ' the field count equal to the ABM row count.
                            _stValue = ExportFormatText(String.Empty, oFormatImport)
                        Case Else
                            _stValue = ExportFormatText(String.Empty, oFormatImport)
                    End Select
                    ' Every field, placeholder included, is followed by the separator, and the
                    ' surplus one is cut after the inner loop just as for the header.
                    oStringBuilder.Append(_stValue)
                    oStringBuilder.Append(stSeparation)
                Next ' field name

                ' remove last _stSeparation
                oStringBuilder.Remove(oStringBuilder.Length - 1, 1)
                ' new line
                oStringBuilder.AppendLine()
            Next ' transaction row
        Catch ex As Exception
            ' Throw passes the same exception on without resetting its stack trace.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ds_error2", MessageBoxButtons.OK, MessageBoxIcon.None)
            Throw
        End Try

    End Sub ' _appendBodyFromDgv()

End Class
