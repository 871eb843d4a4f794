' Handles the account book form's combo, numeric and text box events, and imports bank transaction
' files into the selected account. Most change handlers do nothing while
' AccountBookVariable.bGlobalInProgress is set. Otherwise they take the single checked account
' from the AccountBook plugin and reload the view through AccountBookLoadOldFutur. ImportTCFiles
' checks the account and the import state, asks the progress bar module for a format and a file,
' then calls ImportTCFile. ImportTCFile reads the file, builds a typed temporary table in
' oDataSetMain and lets ImportTCFormatted fill it. It then either opens F_TCI for review or
' reports the result and clears the import status.
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Private Sub CB_AccountHolderId_SelectedValueChanged
    ''' </summary>
    Private Sub CB_AccountHolderId_SelectedValueChanged(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' Any failure while reading the plugin or the combo values is shown to the user with its
        ' stack trace, so the exception does not leave the event handler.
        Try
            ' The whole handler is skipped while bGlobalInProgress is set; the settings write and
            ' the reload below run only when the flag is clear.
            If Not AccountBookVariable.bGlobalInProgress Then
                ' A new, empty AccountHolder is the fallback passed to the reload whenever the
                ' plugin does not report exactly one checked account.
                Dim oAccount As AccountHolder
                oAccount = New AccountHolder
                Dim oBank As IPlugin
                oBank = Get_Plugin(Plugin.AccountBook, True)
                Dim stItemName As String = Nothing
                ' The plugin's checked items are cast to an AccountHolder array; stItemName is
                ' passed in as Nothing.
                Dim oItem As AccountHolder() = CType(oBank.ReturnCheckedItem(stItemName), AccountHolder())
                ' Only a single checked account is used. With none checked, or with two or more,
                ' the empty holder created above is kept.
                If Not oItem Is Nothing AndAlso oItem.Length = 1 Then
                    oAccount = oItem(0)
                End If

                ' The archive display combo decides which setting stores the chosen checkbook. A
                ' value of 1 writes iIdCheckBook and any other value writes iIdCB. For example,
                ' with CB_AffichageArchivesSI on 1 and checkbook 7 selected, iIdCheckBook becomes
                ' 7 and iIdCB is left unchanged.
                If CInt(CB_AffichageArchivesSI.SelectedValue) = 1 Then
                    AccountBookSetting.iIdCheckBook = CInt(CB_CheckBookId.SelectedValue)
                Else
                    AccountBookSetting.iIdCB = CInt(CB_CheckBookId.SelectedValue)
                End If

                ' The setting is written before this call, and the account passed is either the
                ' single checked one or the empty fallback.
                AccountBookLoadOldFutur(oAccount)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Plugin.MessageBoxTitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Private Sub CB_AffichageArchivesSI_SelectedValueChanged
    ''' </summary>
    Private Sub CB_AffichageArchivesSI_SelectedValueChanged(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' This handler has no Try block, unlike the checkbook handler above, so an exception from
        ' the plugin or the reload leaves the event.
        If Not AccountBookVariable.bGlobalInProgress Then
            Dim oAccount As AccountHolder
            oAccount = New AccountHolder
            Dim oBank As IPlugin
            oBank = Get_Plugin(Plugin.AccountBook, True)
            Dim stItemName As String = Nothing
            ' The account is resolved the same way as in the other handlers: the single checked
            ' item if there is exactly one, otherwise the empty holder.
            Dim oItem As AccountHolder() = CType(oBank.ReturnCheckedItem(stItemName), AccountHolder())
            If Not oItem Is Nothing AndAlso oItem.Length = 1 Then
                oAccount = oItem(0)
            End If

            ' Changing the archive display only reloads the view; unlike CB_AccountHolderId it
            ' writes no checkbook setting.
            AccountBookLoadOldFutur(oAccount)
        End If
    End Sub

    ''' <summary>
    ''' Private Sub CB_CheckBookId_KeyDown
    ''' </summary>
    Private Sub CB_CheckBookId_KeyDown(ByVal e As Object, ByVal [as] As System.Windows.Forms.KeyEventArgs)
        ' The key event goes to GesFineBdd.BddMod.CB_KeyEnterToTab, the same helper used by
        ' CB_AccountBook32.
        GesFineBdd.BddMod.CB_KeyEnterToTab([as])
    End Sub

    ''' <summary>
    ''' Private Sub CB_CheckBookId_SelectedIndexChanged
    ''' </summary>
    Private Sub CB_CheckBookId_SelectedIndexChanged(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        If Not AccountBookVariable.bGlobalInProgress Then
            ' Set_OperatorNUDDisplay is applied to the credit, debit and solder numeric controls
            ' first. The operation type handler is then called directly; its Nothing arguments are
            ' never read, and it repeats the same bGlobalInProgress check.
            Set_OperatorNUDDisplay(NUD_CreditValue, NUD_DebitValue, NUD_SolderValue)
            CB_TypeOperationId_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Private Sub CB_TypeOperationId_SelectedIndexChanged
    ''' </summary>
    Private Sub CB_TypeOperationId_SelectedIndexChanged(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' This handler is also reached from CB_CheckBookId_SelectedIndexChanged, which calls it
        ' with Nothing arguments after refreshing the numeric display.
        If Not AccountBookVariable.bGlobalInProgress Then
            Dim oAccount As AccountHolder
            oAccount = New AccountHolder
            Dim oBank As IPlugin
            oBank = Get_Plugin(Plugin.AccountBook, True)
            Dim stItemName As String = Nothing
            Dim oItem As AccountHolder() = CType(oBank.ReturnCheckedItem(stItemName), AccountHolder())
            If Not oItem Is Nothing AndAlso oItem.Length = 1 Then
                oAccount = oItem(0)
            End If

            ' NUD_AccountHolder is reformatted with the maximum and displayed decimal counts from
            ' AccountBookSetting. The in-progress flag passed here is always False, because the
            ' check above has already returned otherwise.
            NUD_Format_Transaction(NUD_AccountHolder, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, AccountBookVariable.bGlobalInProgress)

            ' The reload comes after the numeric format change, using the account resolved above.
            AccountBookLoadOldFutur(oAccount)
        End If
    End Sub

    ''' <summary>
    ''' Private Sub NUD_AccountHolder_KeyPress
    ''' </summary>
    Private Sub NUD_AccountHolder_KeyPress(ByVal e As System.Object, ByVal [as] As System.Windows.Forms.KeyPressEventArgs)
        ' Both the sender and the key press arguments are forwarded unchanged to
        ' NUD_KeyDecimalSeparator.
        NUD_KeyDecimalSeparator(e, [as])
    End Sub

    ''' <summary>
    ''' Private Sub NUD_AccountHolder_KeyDown
    ''' </summary>
    Private Sub NUD_AccountHolder_KeyDown(ByVal e As Object, ByVal [as] As System.Windows.Forms.KeyEventArgs)
        ' Key handling for this numeric control is delegated to NUD_KeyEnterToTab.
        NUD_KeyEnterToTab([as])
    End Sub

    ''' <summary>
    ''' Private Sub NUD_AccountHolder_Enter
    ''' </summary>
    Private Sub NUD_AccountHolder_Enter(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' On entry the control is passed to NUD_Select together with FormType.ContentPanel.
        NUD_Select(NUD_AccountHolder, FormType.ContentPanel)
    End Sub


    ''' <summary>
    ''' Private Sub CB_AccountBook32_KeyDown
    ''' </summary>
    Private Sub CB_AccountBook32_KeyDown(ByVal e As Object, ByVal [as] As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab([as])
    End Sub

    ''' <summary>
    ''' Private Sub CB_CategorieId_SelectedIndexChanged
    ''' </summary>
    Private Sub CB_CategorieId_SelectedIndexChanged(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' This follows the same two-step pattern as the checkbook combo: first the numeric display
        ' refresh, then the correspondent handler called directly with Nothing arguments.
        If Not AccountBookVariable.bGlobalInProgress Then
            Set_OperatorNUDDisplay(NUD_CreditValue, NUD_DebitValue, NUD_SolderValue)
            CB_CorrespondantId_SelectedIndexChanged(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Private Sub CB_CorrespondantId_SelectedIndexChanged
    ''' </summary>
    Private Sub CB_CorrespondantId_SelectedIndexChanged(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' This handler is also run from CB_CategorieId_SelectedIndexChanged after that handler
        ' refreshes the numeric controls.
        If Not AccountBookVariable.bGlobalInProgress Then
            Dim oAccount As AccountHolder
            oAccount = New AccountHolder
            Dim oBank As IPlugin
            oBank = Get_Plugin(Plugin.AccountBook, True)
            Dim stItemName As String = Nothing
            Dim oItem As AccountHolder() = CType(oBank.ReturnCheckedItem(stItemName), AccountHolder())
            If Not oItem Is Nothing AndAlso oItem.Length = 1 Then
                oAccount = oItem(0)
            End If

            ' As in the operation type handler, the flag passed is always False at this point
            ' because of the guard above.
            NUD_Format_Transaction(NUD_AccountHolder, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, AccountBookVariable.bGlobalInProgress)

            AccountBookLoadOldFutur(oAccount)
        End If
    End Sub

    ''' <summary>
    ''' Private Sub NUD_AccountBook32_KeyPress
    ''' </summary>
    Private Sub NUD_AccountBook32_KeyPress(ByVal e As System.Object, ByVal [as] As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(e, [as])
    End Sub

    ''' <summary>
    ''' Private Sub NUD_AccountBook32_KeyDown
    ''' </summary>
    Private Sub NUD_AccountBook32_KeyDown(ByVal e As Object, ByVal [as] As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab([as])
    End Sub

    ''' <summary>
    ''' Private Sub NUD_AccountBook32_Enter
    ''' </summary>
    Private Sub NUD_AccountBook32_Enter(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        NUD_Select(NUD_SolderValue, FormType.ContentPanel)
    End Sub

    ''' <summary>
    ''' Private Sub TB_Information_KeyPress
    ''' </summary>
    Private Sub TB_Information_KeyPress(ByVal e As Object, ByVal [as] As System.Windows.Forms.KeyPressEventArgs)
        ' Key presses in the information box go to TB_KeyEnterToTab.
        TB_KeyEnterToTab([as])
    End Sub

    ''' <summary>
    ''' Private Sub TB_Information_Leave
    ''' </summary>
    Private Sub TB_Information_Leave(ByVal e As System.Object, ByVal [as] As System.EventArgs)
        ' The reload runs only when the form is idle and the account book "-List" table exists in
        ' oDataSetMain; without that table, leaving the box does nothing.
        If Not AccountBookVariable.bGlobalInProgress AndAlso Not GesFineBdd.BddMod.oDataSetMain.Tables(TableNameAccountBook & "-List") Is Nothing Then
            Dim oAccount As AccountHolder
            oAccount = New AccountHolder
            Dim oBank As IPlugin
            oBank = Get_Plugin(Plugin.AccountBook, True)
            Dim stItemName As String = Nothing
            Dim oItem As AccountHolder() = CType(oBank.ReturnCheckedItem(stItemName), AccountHolder())
            If Not oItem Is Nothing AndAlso oItem.Length = 1 Then
                oAccount = oItem(0)
            End If

            ' The reload uses the single checked account, or the empty holder when there is not
            ' exactly one.
            AccountBookLoadOldFutur(oAccount)
        End If
    End Sub

    ''' <summary>
    ''' Imports stFile, read with format iIdFormatTC, into strAccount. oHandleSource becomes the
    ''' parent handle of the review dialog, and bSetCategoryAuto is passed through to
    ''' ImportTCFormatted.
    ''' </summary>
    Public Sub ImportTCFile(ByVal oHandleSource As IntPtr, ByVal iIdFormatTC As Integer, ByVal stFile As String, ByVal strAccount As AccountHolder, ByVal bSetCategoryAuto As Boolean)
        Dim oListMessageTC As ArrayList
        Dim bOFXAutomatic As Boolean
        Dim dStDateTCDefault As Decimal
        Dim iIdFormatOperation As Integer
        Dim iOccurence As Integer
        Dim iOldStatementNumber As Integer
        Dim iNewStatementNumber As Integer
        Dim oCustomerKey As EncryptData
        Dim stFormat As String
        Dim iIdOperation As Integer
        Dim oRows() As DataRow
        Dim oSortedListDuplication As SortedList
        Dim oSortedListDate As SortedList
        Dim oRow2 As DataRow
        Dim oTableTemTCSource As DataTable
        Dim iNbRecord As Integer
        Dim ststatustrip As StatusStrip
        Dim oOpt As FormatImport
        Dim stFormatName As String
        Dim stSQLString As String
        Dim stReader As IO.StreamReader
        Dim stLine As String
        Dim oColumn As DataColumn
        Dim oRow As DataRow
        Dim frmdialog As F_TCI
        Dim oFieldInfo As System.Reflection.PropertyInfo
        Dim oType As Type
        Dim iResult As Integer
        Dim ex As Exception
        Dim iCnt3 As Integer
        Dim stColumns() As String
        Try

            ' Nothing happens, and no message is shown, unless both the account id and the format
            ' id are positive and the file exists.
            If strAccount.iIdAccount > 0 AndAlso iIdFormatTC > 0 AndAlso oFileFolder.FileExists(stFile) Then

                ' Marks a line import as running. Each path below resets it to False, except the
                ' path that opens the review dialog.
                Set_StatusImport(True, ImportType.ImportType_Lines, oConnection)

                stFormatName = Plugin.TableNameAccountBook
                ' Loads the import format; its stExtension chooses between the plain text reader
                ' and the OFX or QIF parsers.
                oOpt = Get_FormatImportFromId(oConnection, oDataSetMain, iIdFormatTC, True, False, stFormatName, False)

                oListMessageTC = New ArrayList
                ' Decimal.MinValue marks that no default date is known yet; of the readers, only
                ' the OFX one receives this variable.
                dStDateTCDefault = Decimal.MinValue

                ' Formats other than OFX and QIF are read line by line into oListMessageTC with
                ' the system default encoding. The loop ends when ReadLine returns Nothing, and
                ' that final Nothing is not added.
                If oOpt.stExtension <> Plugin.FileTypeOFX AndAlso oOpt.stExtension <> Plugin.FileTypeQIF Then
                    stReader = New IO.StreamReader(stFile, System.Text.Encoding.Default)
                    stLine = String.Empty
                    Do
                        stLine = stReader.ReadLine
                        If Not stLine Is Nothing Then
                            oListMessageTC.Add(stLine)
                        End If
                    Loop Until stLine Is Nothing
                    stReader.Close()

                Else

                    Select Case oOpt.stExtension
                        Case Plugin.FileTypeOFX
                            ' OFX and QIF files are parsed by their own helpers, which return the
                            ' whole message list; only the OFX helper is given dStDateTCDefault.
                            oListMessageTC = ImportTCOfx.toArraylistFromFile(stFile, oOpt, dStDateTCDefault)
                        Case Plugin.FileTypeQIF
                            oListMessageTC = ImportTCQif.toArraylistFromFile(stFile, oOpt)
                    End Select

                End If


                ' Any TempImport table left from an earlier run is removed first, so the new table
                ' can be added under the same name.
                If oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport") IsNot Nothing Then
                    oDataSetMain.Tables.Remove(TableNameAccountBook & "-" & "TempImport")
                End If
                oDataSetMain.Tables.Add(TableNameAccountBook & "-" & "TempImport")

                stFormat = FormatImport_AccountBookColumn
                ' The column list comes from splitting FormatImport_AccountBookColumn on commas,
                ' and each name becomes one column of TempImport.
                stColumns = stFormat.Split(CChar(","))
                For iCnt3 = 0 To stColumns.Length - 1
                    oColumn = New DataColumn
                    oColumn.ColumnName = stColumns(iCnt3)

                    ' Column types are chosen by name. The ID, rule and checkbook id columns
                    ' become Int64, and the two date columns become DateTime. The credit value
                    ' column becomes Double and the OFX flag becomes Boolean. Any other name
                    ' becomes a String column.
                    Select Case stColumns(iCnt3)
                        Case Plugin.FormatImportAccountBook_ID, Plugin.FormatImportAccountBook_IdRule, Plugin.FormatImportAccountBook_IdCheckbook
                            oColumn.DataType = GetType(Int64)

                        Case Plugin.FormatImportAccountBook_DateImport, Plugin.FormatImportAccountBook_DateRealized
                            oColumn.DataType = GetType(DateTime)

                        Case Plugin.FormatImportAccountBook_CreditValue
                            oColumn.DataType = GetType(Double)

                        Case Plugin.FormatImportAccountBook_FlagOFX
                            oColumn.DataType = GetType(Boolean)

                        Case Else
                            oColumn.DataType = GetType(String)

                    End Select

                    oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport").Columns.Add(oColumn)
                Next
                ' The ID column is the primary key of TempImport, and the clone below keeps that
                ' key.
                oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport").PrimaryKey = {oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport").Columns(Plugin.FormatImportAccountBook_ID)}
                ' Clone copies only the schema, giving an empty table of the same layout.
                ' ImportTCFormatted fills it, and its rows are then copied back into TempImport in
                ' sorted order.
                oTableTemTCSource = oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport").Clone

                'Set new IdAccountBook
                iIdOperation = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryResourcesDBName), Plugin.DirectoryBDDName), Plugin.FunctionName_GetID, Plugin.ParamName_Id, Nothing))

                ' Categories are limited to the current user's id from XmlDocReference, the
                ' operation id just obtained, and rows whose CA_Display is true. They are loaded
                ' under the name FormatImport_CategorieColumn and removed after the import.
                stSQLString = "SELECT * FROM [" & Field_Categorie.CA_Id.ToString & "] WHERE [CA_IdUser]=" & GetXml_KeyInteger(XmlDocReference, Plugin.KeyIdUser, String.Empty) & " AND [CA_IdOperation]=" & iIdOperation & " AND [" & Field_Categorie.CA_Display.ToString & "]=" & Get_BoolToSQL(True) & ";"
                LoadTableBddInTableDts(FormatImport_CategorieColumn, stSQLString, oConnection, oDataSetMain, Nothing)

                'Get the account book data

                stSQLString = "SELECT * FROM [" & Field_AccountBook.A_Id.ToString & "]" & "WHERE [" & Field_AccountBook.A_IdAccount.ToString & "]=" & strAccount.iIdAccount & ";"
                ' Loads only this account's existing account book rows into the
                ' TableNameAccountBook table.
                LoadTableBddInTableDts(TableNameAccountBook, stSQLString, oConnection, oDataSetMain, Nothing)


                ' The decryption key is built from the ids 0 and strAccount.iIdAccount, so the
                ' Information texts are read with a key tied to this account.
                oCustomerKey = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(strAccount.iIdAccount, Integer.MaxValue))

                ' Each loaded row's A_Information is replaced in memory by its decrypted text
                ' before ImportTCFormatted runs.
                For Each oRow2 In oDataSetMain.Tables(TableNameAccountBook).Rows
                    oRow2(Field_AccountBook.A_Information.ToString) = oCustomerKey.DecryptData(oRow2(Field_AccountBook.A_Information.ToString).ToString)
                Next

                ' bOFXAutomatic changes only through ImportTCFormatted; if it is still False
                ' afterwards, the review dialog branch is skipped.
                bOFXAutomatic = False
                oSortedListDuplication = New SortedList
                oSortedListDate = New SortedList
                iNbRecord = 0
                Dim bUpdate As Boolean
                bUpdate = True
                Dim dDatePreviousOldValue As DateTime
                dDatePreviousOldValue = DateTime.MinValue

                ' Gets the main status strip from the progress bar module. The bar is then set to
                ' 0 of 100 with the loading text before the import, and to 100 after it.
                ststatustrip = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.TableNameMainStatusStrip, Nothing), StatusStrip)

                Run_SubStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_InitializeLoadProgressBar, 1, 0, 100, oRM.GetString(Plugin.LangIdLoading), False, String.Empty, True)

                ' ImportTCFormatted must fill oTableTemTCSource, which is empty until this call
                ' and whose rows are copied afterwards. The duplicate list, date list, counters
                ' and flags are passed along for the review step.
                ImportTCFormatted(Me, ststatustrip, Plugin.TableNameAccountBook, System.Globalization.CultureInfo.CurrentCulture, oConnection, oDataSetMain, ImportOriginType.ImportOriginType_TD, oOpt, oListMessageTC, FormatImport_CategorieColumn, TableNameAccountBook, stFormatName, strAccount, bSetCategoryAuto, stSortData, oSortedListDuplication, oSortedListDate, oTableTemTCSource, iNbRecord, bUpdate, bOFXAutomatic, dDatePreviousOldValue, iIdFormatOperation, iOccurence, iOldStatementNumber, iNewStatementNumber)

                Run_SubStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_InitializeLoadProgressBar, 1, 100, 100, oRM.GetString(Plugin.LangIdLoading), False, String.Empty, True)

                ' The four per-format list tables are removed after the import, each only if it
                ' exists.
                If oDataSetMain.Tables(stFormatName & TableNameCheckBookListSuffix) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(stFormatName & TableNameCheckBookListSuffix)
                End If
                If oDataSetMain.Tables(stFormatName & TableNameOperationTypeListSuffix) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(stFormatName & TableNameOperationTypeListSuffix)
                End If

                If oDataSetMain.Tables(stFormatName & TableNameCategoryListSuffix) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(stFormatName & TableNameCategoryListSuffix)
                End If
                If oDataSetMain.Tables(stFormatName & TableNameCorrespondentListSuffix) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(stFormatName & TableNameCorrespondentListSuffix)
                End If

                ' Rows are copied into TempImport in the order given by OperationOrderByClause and
                ' stSortData. AcceptChanges then marks them as unchanged rather than added.
                oRows = oTableTemTCSource.Select(OperationOrderByClause, stSortData)
                For Each oRow In oRows
                    oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport").ImportRow(oRow)
                Next
                oDataSetMain.Tables(TableNameAccountBook & "-" & "TempImport").AcceptChanges()
                oTableTemTCSource = Nothing

                ' The category table loaded before the import is no longer needed and is removed
                ' without an existence check.
                oDataSetMain.Tables.Remove(FormatImport_CategorieColumn)

                If bOFXAutomatic Then

                    ' The review dialog opens only when duplicates were recorded or at least one
                    ' record was counted; otherwise the result is reported directly.
                    If oSortedListDuplication.Count > 0 OrElse iNbRecord > 0 Then

                        frmdialog = New F_TCI
                        oType = frmdialog.GetType
                        ' F_TCI's non-public Loading property is set through reflection before
                        ' Open, and oHandleParent receives the caller's handle.
                        oFieldInfo = oType.GetProperty("Loading", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        oFieldInfo.SetValue(frmdialog, True, Nothing)
                        frmdialog.oHandleParent = oHandleSource

                        ' On this path the account book table and the import status are left in
                        ' place; this method does not release them.
                        frmdialog.Open(Me, strAccount, dDatePreviousOldValue, dStDateTCDefault, oSortedListDuplication, oSortedListDate, iIdFormatOperation, iOccurence, iOldStatementNumber, iNewStatementNumber, iNbRecord)

                        frmdialog.Activate()
                    Else
                        ' The result code is -1 when no record was counted and bUpdate was
                        ' cleared, and 0 otherwise. For example, iNbRecord 0 with bUpdate still
                        ' True gives 0.
                        If iNbRecord = 0 AndAlso Not bUpdate Then
                            iResult = -1
                        Else
                            iResult = 0
                        End If

                        ImportTCMsg(iResult)

                        ' After the message, the loaded account book table is dropped and the line
                        ' import status is cleared.
                        oDataSetMain.Tables.Remove(TableNameAccountBook)

                        Set_StatusImport(False, ImportType.ImportType_Lines, oConnection)

                    End If

                Else
                    ' When automatic OFX handling was not set, the account book table is discarded
                    ' and the status cleared, with no message shown.
                    oDataSetMain.Tables.Remove(TableNameAccountBook)
                    Set_StatusImport(False, ImportType.ImportType_Lines, oConnection)

                End If

            End If

        Catch ex
            ' On any error the import status is cleared first. The bar is then set to 100 with
            ' empty text and the loading flag restored, and only after that is the error shown.
            Set_StatusImport(False, ImportType.ImportType_Lines, oConnection)
            Run_SubStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_InitializeLoadProgressBar, 1, 100, 100, String.Empty, True, String.Empty, True)
            Run_SubStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_Loading, New Object() {True})
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Plugin.MessageBoxTitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Private Sub ImportTCFiles
    ''' </summary>
    Private Sub ImportTCFiles(ByVal e As IntPtr)
        ' Starts a transaction file import for the checked account. It does nothing when
        ' EnableMultiAccount is set, and it shows a message for each check that fails.
        Dim oAccount As AccountHolder
        Dim iId As Integer
        Try

            If Not AccountBookSetting.EnableMultiAccount Then

                ' The id read from the resources database plugin must be positive; otherwise the
                ' no-account message is shown.
                iId = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryResourcesDBName), Plugin.DirectoryBDDName), Plugin.FunctionName_GetID, Plugin.ParamName_Id, Nothing))

                If iId > 0 Then

                    oAccount = New AccountHolder
                    Dim oBank As IPlugin
                    oBank = Get_Plugin(Plugin.AccountBook, True)
                    Dim stItemName As String = Nothing
                    Dim oItem As AccountHolder() = CType(oBank.ReturnCheckedItem(stItemName), AccountHolder())
                    If Not oItem Is Nothing AndAlso oItem.Length = 1 Then
                        oAccount = oItem(0)
                    End If

                    ' The checked account must have a positive id and must not be of the cash
                    ' kind. Each failure shows its own message.
                    If oAccount.iIdAccount > 0 Then

                        If oAccount.Kind <> AType.CashID Then

                            Dim oRes As Object
                            ' OpenDialog returns the handle of an already open search dialog.
                            ' IntPtr.Zero means none is open, so a new import may start; a
                            ' non-zero handle brings the existing dialog forward instead.
                            oRes = Run_FunctionStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_OpenDialog, New Object() {Plugin.TableNameSearchTC})

                            If CType(oRes, IntPtr) = IntPtr.Zero Then

                                ' A second import is refused with a message while Get_StatusImport
                                ' reports bImportData.
                                If Not Get_StatusImport(oConnection, oDataSetMain).bImportData Then

                                    Dim oNewImportObj As Object
                                    ' The format select dialog is seeded with the saved format id
                                    ' key and 1, and owned by this form's handle. A Nothing result
                                    ' ends the import with no message.
                                    oNewImportObj = Run_FunctionStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_AddDialog, New Object() {FormatType.ImportTCSelect, New Integer() {GetXml_KeyInteger(XmlDocReference, Plugin.KeyFormatImportTCSelect, String.Empty), 1}, Me.Handle})

                                    If Not oNewImportObj Is Nothing Then
                                        ' DoEvents lets pending window messages run before the
                                        ' loading message appears and the import begins.
                                        System.Windows.Forms.Application.DoEvents()
                                        Run_SubStaticFromPlugin(System.IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_LoadingMessage, oRM.GetString(Plugin.LangIdLoading), True)
                                        Dim oFormat As FormatFile = CType(oNewImportObj, FormatFile)
                                        ' The handle e is passed on as the source handle, which
                                        ' ImportTCFile gives to the review dialog as its parent.
                                        ImportTCFile(e, oFormat.iIdFormat, oFormat.stFile, oAccount, oFormat.bSetCategoryAuto)
                                        ' Once ImportTCFile returns, the Loading function of the
                                        ' progress bar module is called with True.
                                        Run_SubStaticFromPlugin(System.IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, Plugin.FunctionName_Loading, True)
                                    End If

                                Else
                                    oMsg.ShowDialog(oRM.GetString(Plugin.LangIdSynchronizeFTPInprogress), oRM.GetString(Plugin.LangIdImportTCProcessReadOnlyTitle), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                End If

                            Else
                                Dim oResObject As Object
                                ' The module looks up the open dialog from its handle, and a
                                ' non-null result is cast to a Form and selected.
                                oResObject = Run_FunctionStaticFromPlugin(IO.Path.Combine(GetPlugin().Info.DirectoryPath, Plugin.DirectoryNameModuleProgressBar), Plugin.FunctionName_SetProgressBar, "Select", New Object() {CType(oRes, IntPtr)})
                                If Not oResObject Is Nothing Then
                                    CType(oResObject, Form).Select()
                                End If

                            End If

                        Else
                            oMsg.ShowDialog(oRM.GetString(Plugin.LangIdImportAccountCATypeTCNotEnter), oRM.GetString(Plugin.LangIdImportTCProcessReadOnlyTitle), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If


                    Else
                        oMsg.ShowDialog(oRM.GetString(Plugin.LangIdImportAccountTCNotEnter), oRM.GetString(Plugin.LangIdImportTCProcessReadOnlyTitle), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If

                Else
                    oMsg.ShowDialog(oRM.GetString(Plugin.LangIdImportTCNoAccount), oRM.GetString(Plugin.LangIdImportTCProcessReadOnlyTitle), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

            End If

        Catch ex As Exception
            ' Errors from the plugin calls or the import are shown with their stack trace, so the
            ' exception does not leave this method.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Plugin.MessageBoxTitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
