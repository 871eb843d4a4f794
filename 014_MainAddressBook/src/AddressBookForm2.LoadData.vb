' Loads the address book into a shared DataSet, filters and sorts it into a second result table,
' and feeds that table to a DataGridView that asks for each cell's value on demand.
' LoadAddressData reloads the source table from the database, decrypts its text columns and puts
' back the user's ticks, then calls ApplyFilterAndSort. ApplyFilterAndSort builds a filter
' expression and a sort expression from the form's controls and copies the matching source rows
' into the result table. It then sets the grid's row count. OnCellValueNeeded reads that result
' table by row index, so it depends on ApplyFilterAndSort having filled it.
Imports System.IO
Imports System.Resources

Imports GesFineBdd
Imports GesFineClass
Imports GesFineIcon
Imports GesFineMsg
Imports PluginUIInterface

Partial Public Class AddressBookForm2
    Inherits Form

#Region "Initializations"

    ''' <summary>
    ''' Load data table and refresh grid
    ''' </summary>
    ''' <param name="RefreshType">Indicate type of refresh</param>
    ''' <remarks></remarks>
    Private Sub LoadAddressData(ByVal RefreshType As BddMod.RefreshType)
        ' Every failure in the reload, whether a plugin call, a query or a missing column, ends in
        ' the catch below and is shown to the user in a dialog. It is not rethrown, so the caller
        ' carries on with whatever tables were already in place.
        Try
            ' The reload only runs on a form whose handle exists and that is not being torn down.
            ' Otherwise the method does nothing at all, and ApplyFilterAndSort is not called
            ' either.
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then

                ' First display form
                BddMod.Run_SubStaticFromPlugin(Path.Combine(AppHost.ni().Info.DirectoryPath, TextLookup.ao(-302132175)), _
                                                    TextLookup.ao(-302132185), _
                                                    TextLookup.ao(-302132137), _
                                                    New Object() {BddMod.oRM.GetString(TextLookup.ao(-302132102)), _
                                                                  True})

                ' Get values selected of user
                Dim WhereSelected As String = String.Empty
                ' The ticks must be read before the source table is reloaded, because the reload
                ' rebuilds the Boolean column that holds them. On the first load the table does
                ' not yet exist, so nothing is captured.
                If BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)) IsNot Nothing Then
                    ' The filter expression ends in Boolean.TrueString, so Select returns only the
                    ' rows whose flag is True.
                    Dim SelectedDataRow() As DataRow = _
                        BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Select( _
                                                                TextLookup.ao(-302124232) & Boolean.TrueString)
                    ' When no row is ticked, WhereSelected stays empty and the restore step after
                    ' decryption is skipped. Otherwise the ids of the ticked rows are turned into
                    ' a filter on the id column, wrapped between two fixed fragments.
                    If SelectedDataRow.Length > 0 Then
                        WhereSelected = TextLookup.ao(-302124246) & _
                                BddMod.Get_SQLWhereFromDataRow(TextLookup.ao(-302130359), SelectedDataRow, False) & _
                                TextLookup.ao(-302124200)
                    End If
                End If

                ' Get configuration and read address book
                Dim MaxRowOnPage As Integer = _
                    BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, TextLookup.ao(-302124208), String.Empty)
                ' The plugin result is cast straight to Integer, so a result of another type
                ' throws and the catch handles it. The same value is used for the two combo boxes,
                ' the load query and the key of EncryptData, so all of them see the same language.
                Dim LANGUAGE_ID As Integer = _
                    CType(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(AppHost.ni().Info.DirectoryPath, TextLookup.ao(-302136424)), TextLookup.ao(-302136446)), _
                                                    TextLookup.ao(-302136405), _
                                                    TextLookup.ao(-302136353), _
                                                    Nothing), Integer)

                ' Construct classification scroll
                BddMod.Get_AddressClassificationCombo(CB_Classification, _
                                                    TextLookup.ao(-302124165), _
                                                    LANGUAGE_ID, True, AddressBookSetting.iClassification, _
                                                    AddressVariable.bGlobalInProgress)

                ' Construct country scroll
                BddMod.Get_AddressCountryCombo(CB_Country, _
                                                    TextLookup.ao(-302136534), _
                                                    LANGUAGE_ID, AddressBookSetting.stCountry, True, _
                                                    AddressVariable.bGlobalInProgress)

                ' Get entries of table
                Dim sSQLQuery As String = TextLookup.ao(-302124143) & MaxRowOnPage & _
                    TextLookup.ao(-302124450) & LANGUAGE_ID & TextLookup.ao(-302130810)
                ' MaxRowOnPage and LANGUAGE_ID are placed into the query text as numbers, so the
                ' query only depends on those two integers and on fixed fragments.
                BddMod.LoadTableBddInTableDts(TextLookup.ao(-302133153), sSQLQuery, _
                                        BddMod.oConnection, _
                                        BddMod.oDataSetMain, _
                                        Nothing)

                ' Add column selected
                Dim column As New DataColumn()
                ' The flag column is not read from the database but created here after each load.
                ' It accepts no nulls and defaults to False, so every freshly loaded row starts
                ' unticked until the restore step sets it.
                With column
                    .ColumnName = TextLookup.ao(-302124475)
                    .ReadOnly = False
                    .DataType = GetType(Boolean)
                    .AllowDBNull = False
                    .DefaultValue = False
                End With
                ' The primary key set just after this lets the id column be used for lookups
                ' later. The result table is a Clone of this table, so it takes on the same
                ' columns and key.
                BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Columns.Add(column)

                ' Set the primary key
                BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).PrimaryKey = _
                    New DataColumn() {BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Columns(TextLookup.ao(-302130359))}

                ' Decrypt data included in grid
                Dim objEncryptData As New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), _
                                BddMod.Get_StringId(LANGUAGE_ID, Integer.MaxValue))
                ' EncryptData is built from two ids, the second one derived from LANGUAGE_ID, so
                ' rows are decrypted with a key that depends on the current language. The
                ' decrypted values replace the stored ones in the DataSet, so every later filter,
                ' sort and grid cell works on plain text.
                For Each row1 As DataRow In BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Rows
                    ' This first column is decrypted without a DBNull check, unlike the columns
                    ' after it, so a null there is turned into text before decryption. Any
                    ' decryption error puts a localized resource string in the field instead of
                    ' stopping the whole load.
                    Try
                        row1.Item(TextLookup.ao(-302130778)) = objEncryptData.DecryptData( _
                            row1.Item(TextLookup.ao(-302130778)).ToString())
                    Catch ex As Exception
                        row1.Item(TextLookup.ao(-302130778)) = BddMod.oRM.GetString(TextLookup.ao(-302124430))
                    End Try
                    ' From here on each column is only decrypted when it holds a value, so nulls
                    ' stay DBNull. A failure puts the same localized placeholder text in the field
                    ' as the first column does.
                    If row1(TextLookup.ao(-302136680)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136680)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136680)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136680)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302135955)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302135955)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302135955)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302135955)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302135821)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302135821)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302135821)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302135821)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302136684)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136684)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136684)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136684)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302136703)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136703)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136703)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136703)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302136642)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136642)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136642)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136642)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302136661)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136661)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136661)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136661)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302136672)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136672)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136672)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136672)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    If row1(TextLookup.ao(-302136611)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136611)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136611)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136611)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                    ' If decryption fails here, the field still holds the placeholder text rather
                    ' than DBNull. Because of that, the image column in OnCellValueNeeded, which
                    ' only checks this field for DBNull, still shows the first icon.
                    If row1(TextLookup.ao(-302136580)) IsNot DBNull.Value Then
                        Try
                            row1.Item(TextLookup.ao(-302136580)) = _
                                objEncryptData.DecryptData( _
                                row1.Item(TextLookup.ao(-302136580)).ToString())
                        Catch ex As Exception
                            row1.Item(TextLookup.ao(-302136580)) = _
                                BddMod.oRM.GetString(TextLookup.ao(-302124430))
                        End Try
                    End If
                Next

                ' Make selection again
                If WhereSelected <> String.Empty Then
                    ' The ids captured before the reload are matched against the new rows. An id
                    ' that no longer exists simply matches nothing, and the other restored rows
                    ' get their flag set back to True.
                    Dim SelectedDataRow() As DataRow = _
                        BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Select( _
                                    WhereSelected)
                    For Each row As DataRow In SelectedDataRow
                        row(TextLookup.ao(-302124475)) = True
                    Next
                End If

                ' Display information to restart form
                ApplyFilterAndSort()

            End If
        Catch ex As Exception
            ' The dialog shows the exception message followed by its stack trace, with a fixed
            ' title key, one OK button and no icon.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                TextLookup.ao(-302132961), _
                MessageBoxButtons.OK, _
                MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Filter, sort and display the address book
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ApplyFilterAndSort()
        ' IsAdmin starts as False and is set on both branches below. It decides whether any filter
        ' control is taken into account at all.
        Dim IsAdmin As Boolean

        Try
            ' First display form
            BddMod.Run_SubStaticFromPlugin(Path.Combine(AppHost.ni().Info.DirectoryPath, TextLookup.ao(-302132175)), _
                                        TextLookup.ao(-302132185), _
                                        TextLookup.ao(-302132137), _
                                        New Object() {BddMod.oRM.GetString(TextLookup.ao(-302132102)), _
                                                      True})

            ' Verify user authorizations
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, TextLookup.ao(-302132941), TextLookup.ao(-302132961)) = True Then
                ' When this XML setting reads True, IsAdmin is False. The filter label is then
                ' hidden and SQLWhere stays empty, so every source row is copied into the result
                ' and only the sort applies.
                IsAdmin = False
            Else
                IsAdmin = True
            End If

            ' Make visible row used to filter the search
            If IsAdmin = True Then
                ' The label is shown as soon as any one filter is active: text has been typed, or
                ' any of the five combo boxes is past its first entry. Index 0 is treated as "no
                ' filter" for every combo.
                If TextBox.Text <> String.Empty _
                    OrElse CB_Ticked.SelectedIndex > 0 _
                    OrElse CB_Classification.SelectedIndex > 0 _
                    OrElse CB_MailingList.SelectedIndex > 0 _
                    OrElse CB_BirthDay.SelectedIndex > 0 _
                    OrElse CB_Country.SelectedIndex > 0 Then
                    ToolStripLabel.Visible = True
                Else
                    ToolStripLabel.Visible = False
                End If
            Else
                ' Ticks and text are not checked here, so the label stays hidden whatever the
                ' controls hold.
                ToolStripLabel.Visible = False
            End If

            ' Build the search filter
            Dim SQLWhere As String = String.Empty
            ' Each active control appends its own fragment to SQLWhere. A control left at its
            ' default adds nothing, so with all defaults SQLWhere stays empty and the Select below
            ' keeps only its fixed prefix.
            If IsAdmin = True Then
                ' Index 1 filters on the tick column being True and index 2 on it being False. Any
                ' other index, including 0, adds no condition.
                Select Case CB_Ticked.SelectedIndex
                    Case 1
                        SQLWhere += TextLookup.ao(-302124441) & Boolean.TrueString
                    Case 2
                        SQLWhere += TextLookup.ao(-302124441) & Boolean.FalseString
                End Select
                If TextBox.Text <> String.Empty Then
                    ' The typed text is escaped for LIKE wildcards first and then for quotes. The
                    ' result is used as a single value inserted ten times, once for each searched
                    ' column in the expression.
                    Dim TextValue As String = _
                      BddMod.SQLQuoteSecure(BddMod.SQLLikeSecure(TextBox.Text))
                    SQLWhere += TextLookup.ao(-302124396) & TextValue & TextLookup.ao(-302124356) & TextValue & _
                                TextLookup.ao(-302124326) & TextValue & TextLookup.ao(-302124352) & TextValue & _
                                TextLookup.ao(-302124305) & TextValue & TextLookup.ao(-302123754) & TextValue & _
                                TextLookup.ao(-302123715) & TextValue & TextLookup.ao(-302123740) & TextValue & _
                                TextLookup.ao(-302123709) & TextValue & TextLookup.ao(-302123670) & TextValue & _
                                TextLookup.ao(-302123630)
                End If
                If CB_Classification.SelectedIndex > 0 Then
                    ' The classification filter uses the combo's bound value, converted with CInt,
                    ' not its position in the list. Because of that, the ordering of the list does
                    ' not affect which id is matched.
                    SQLWhere += TextLookup.ao(-302130565) & CInt(CB_Classification.SelectedValue)
                End If

                If CB_MailingList.SelectedIndex > 0 Then
                    ' Index 1 keeps rows with the mailing-list flag True and index 2 rows with it
                    ' False. The outer check already rules out index 0.
                    Select Case CB_MailingList.SelectedIndex
                        Case 1
                            SQLWhere += TextLookup.ao(-302123640) & Boolean.TrueString
                        Case 2
                            SQLWhere += TextLookup.ao(-302123640) & Boolean.FalseString
                    End Select
                End If
                If CB_BirthDay.SelectedIndex > 0 Then
                    Dim ListId As String = String.Empty
                    ' The birthday mode comes from the combo's SelectedValue, not its index. Value
                    ' 1 matches the picker's day, 2 its week number and 3 its month, each
                    ' formatted with the same format string. Any other value leaves ListId empty.
                    Select Case CInt(CB_BirthDay.SelectedValue)
                        Case 1
                            ' Date is the day
                            ListId = TextLookup.ao(-302123587) & DateTimePicker.Value.Day.ToString( _
                                TextLookup.ao(-302123522)) & TextLookup.ao(-302123531)
                        ' The week number follows the current culture's CalendarWeekRule and
                        ' FirstDayOfWeek. The same picked date can therefore give different week
                        ' numbers on machines with different regional settings.
                        Case 2
                            ' Date is the week number
                            ListId = TextLookup.ao(-302123540) & _
                                System.Globalization.CultureInfo.CurrentCulture.Calendar.GetWeekOfYear( _
                                DateTimePicker.Value.Date, _
                                System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.CalendarWeekRule, _
                                System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek).ToString( _
                                TextLookup.ao(-302123522)) & TextLookup.ao(-302123531)
                        Case 3
                            ' Date is the month
                            ListId = TextLookup.ao(-302123987) & DateTimePicker.Value.Month.ToString( _
                                TextLookup.ao(-302123522)) & TextLookup.ao(-302123531)
                    End Select

                    ' ListId is used as the query text, and the rows it returns are loaded into a
                    ' separate table of the main DataSet. That table is then turned into an id
                    ' filter just below.
                    BddMod.LoadTableBddInTableDts(TextLookup.ao(-302123922), ListId, _
                                            BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                    Dim SQLWhereStat As String = BddMod.Get_SQLWhereFromDataTable( _
                        TextLookup.ao(-302130359), TextLookup.ao(-302123922), BddMod.oDataSetMain, True)
                    ' When the birthday query returns ids, the filter keeps only those ids,
                    ' wrapped between two fixed fragments. When it returns none, a different fixed
                    ' fragment is appended in their place.
                    If SQLWhereStat <> String.Empty Then
                        SQLWhere += TextLookup.ao(-302123896) & SQLWhereStat & TextLookup.ao(-302124200)
                    Else
                        SQLWhere += TextLookup.ao(-302123855)
                    End If
                End If
                If CB_Country.SelectedIndex > 0 Then
                    ' The country value is taken as text from SelectedValue and placed between two
                    ' fixed fragments, unlike classification, which is converted to an integer.
                    SQLWhere += TextLookup.ao(-302123813) & CB_Country.SelectedValue.ToString() & TextLookup.ao(-302131052)
                End If
            End If

            ' Get the sort field
            Dim ColumnSort As String = String.Empty
            ' The sort follows the column whose header currently shows a sort glyph. Each of the
            ' five sortable columns has one fixed sort string for ascending and another for any
            ' other glyph direction.
            Dim CurrentColumn As DataGridViewColumn = BddMod.DGV_Get_ColumnWithGlyph( _
                DataGridView)
            If CurrentColumn IsNot Nothing Then
                Select Case CurrentColumn.Name
                    Case DGV_AD_f_name.Name
                        If DGV_AD_f_name.HeaderCell.SortGlyphDirection = _
                            SortOrder.Ascending Then
                            ColumnSort = TextLookup.ao(-302123825)
                        Else
                            ColumnSort = TextLookup.ao(-302123783)
                        End If
                    Case DGV_AD_classification.Name
                        If DGV_AD_classification.HeaderCell.SortGlyphDirection = _
                            SortOrder.Ascending Then
                            ColumnSort = TextLookup.ao(-302123798)
                        Else
                            ColumnSort = TextLookup.ao(-302123237)
                        End If
                    Case DGV_AD_f_country.Name
                        If DGV_AD_f_country.HeaderCell.SortGlyphDirection = _
                            SortOrder.Ascending Then
                            ColumnSort = TextLookup.ao(-302123253)
                        Else
                            ColumnSort = TextLookup.ao(-302123260)
                        End If
                    Case DGV_AD_f_mailinglist.Name
                        If DGV_AD_f_mailinglist.HeaderCell.SortGlyphDirection = _
                            SortOrder.Ascending Then
                            ColumnSort = TextLookup.ao(-302123212)
                        Else
                            ColumnSort = TextLookup.ao(-302123227)
                        End If
                    Case DGV_AD_f_dateofbirth.Name
                        If DGV_AD_f_dateofbirth.HeaderCell.SortGlyphDirection = _
                            SortOrder.Ascending Then
                            ColumnSort = TextLookup.ao(-302123179)
                        Else
                            ColumnSort = TextLookup.ao(-302123194)
                        End If
                    ' A glyph on any other column, or on no column at all as in the Else branch
                    ' below, falls back to the same sort string as ascending by name.
                    Case Else
                        ColumnSort = TextLookup.ao(-302123825)
                End Select
            Else
                ColumnSort = TextLookup.ao(-302123825)
            End If

            ' The result table is created only once, as a Clone of the source table, so it has the
            ' same columns and primary key but no rows. On later calls it is only cleared, so its
            ' schema is not rebuilt when the source table is reloaded.
            If (BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)) Is Nothing) Then
                ' Construct a result table
                Dim tempTable As DataTable = BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Clone
                tempTable.TableName = TextLookup.ao(-302133195)
                Call BddMod.oDataSetMain.Tables.Add(tempTable)
            Else
                BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)).Clear()
            End If

            ' Get result of search
            Dim filteredRows() As DataRow = _
                BddMod.oDataSetMain.Tables(TextLookup.ao(-302133153)).Select(TextLookup.ao(-302123146) & _
                SQLWhere, ColumnSort)
            ' Put the row in the table
            For Each row As DataRow In filteredRows
                ' ImportRow copies each row's values into the result table in the order given by
                ' the sort string. The grid's row index is then simply the position in this table.
                Call BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)).ImportRow(row)
            Next
            ' Accepting the changes marks the imported rows as unchanged, so the result table
            ' holds no pending edits after each filter run.
            Call BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)).AcceptChanges()

            ' Update the grid
            If Not AddressBookSetting.bOnlySortData Then
                ' Setting RowCount to 0 first clears every grid row, so the following count
                ' rebuilds them and makes the grid request every value again through
                ' OnCellValueNeeded, even when the number of rows has not changed.
                DataGridView.RowCount = 0
                DataGridView.RowCount = _
                    BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)).Rows.Count
                If DataGridView.FirstDisplayedCell IsNot Nothing Then
                    DataGridView.FirstDisplayedCell.Selected = False
                End If
            Else
                ' In sort-only mode the row count is left as it is and the grid is just repainted.
                ' The new order shows through OnCellValueNeeded reading the freshly filled result
                ' table.
                DataGridView.Invalidate()
            End If
            ' The flag is cleared after every run, so only the call right after it was set skips
            ' the row-count reset.
            AddressBookSetting.bOnlySortData = False
            ' Add the information for the status bar
            Dim stTitle As String = BddMod.SpaceEx(1) & _
                    String.Format(BddMod.oRM.GetString(TextLookup.ao(-302123163)), _
                    DataGridView.RowCount)
            ' The status message built before this line is passed with the fixed title key and an
            ' empty user message. The count it shows is the grid's RowCount, read after the update
            ' above.
            Dim stUserMessage As String = String.Empty
            BddMod.Run_SubStaticFromPlugin(Path.Combine(AppHost.ni().Info.DirectoryPath, TextLookup.ao(-302132175)), _
                                       TextLookup.ao(-302132185), _
                                       TextLookup.ao(-302123122), _
                                       New Object() {TextLookup.ao(-302132961), stTitle, stUserMessage})

            ' Success
            BddMod.Run_SubStaticFromPlugin(Path.Combine(AppHost.ni().Info.DirectoryPath, TextLookup.ao(-302132175)), _
                                        TextLookup.ao(-302132185), _
                                        TextLookup.ao(-302130873), _
                                        New Object() {True})

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
        TextLookup.ao(-302132961), _
        MessageBoxButtons.OK, _
        MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Display value in cell
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnCellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try
            ' A value is only supplied when no global operation is running, the result table
            ' exists, and the requested row is within it. Otherwise e.Value is left untouched,
            ' which covers requests that arrive while the table is being rebuilt.
            If AddressVariable.bGlobalInProgress = False _
                    AndAlso BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)) IsNot Nothing _
                    AndAlso e.RowIndex < _
                        BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)).Rows.Count Then
                Dim row As DataRow = _
                    BddMod.oDataSetMain.Tables(TextLookup.ao(-302133195)).Rows(e.RowIndex)

                ' Each grid column is matched by its Index to one field of the result row. A
                ' column not listed here gets no value.
                Select Case e.ColumnIndex
                    Case CheckBoxColumn.Index
                        e.Value = row.Item(TextLookup.ao(-302124475))
                    Case DGV_AD_classification.Index
                        ' The classification label is shown only when both the classification
                        ' field and its label field are non-null. Otherwise the cell stays empty.
                        If ((row.Item(TextLookup.ao(-302123094)) IsNot DBNull.Value) AndAlso (row.Item(TextLookup.ao(-302135821)) IsNot DBNull.Value)) Then
                            e.Value = row.Item(TextLookup.ao(-302135821)).ToString()
                        End If
                    Case DGV_AD_f_name.Index
                        If (row.Item(TextLookup.ao(-302136733)) IsNot DBNull.Value) Then
                            ' A non-null value is cast to GenreLegal and its label is put before the
                            ' name, separated by one space.
                            e.Value = BddMod.Get_Genre(CType(row.Item(TextLookup.ao(-302136733)), BddMod.GenreLegal)) & BddMod.SpaceEx(1) & row.Item(TextLookup.ao(-302130778)).ToString()
                        Else
                            e.Value = row.Item(TextLookup.ao(-302130778)).ToString()
                        End If
                    Case DGV_AD_f_address.Index
                        If (row.Item(TextLookup.ao(-302136680)) IsNot DBNull.Value) Then
                            e.Value = row.Item(TextLookup.ao(-302136680)).ToString()
                        End If
                    Case DGV_AD_f_code.Index
                        If (row.Item(TextLookup.ao(-302136684)) IsNot DBNull.Value) Then
                            e.Value = row.Item(TextLookup.ao(-302136684)).ToString()
                        End If
                    Case DGV_AD_f_city.Index
                        If (row.Item(TextLookup.ao(-302136703)) IsNot DBNull.Value) Then
                            e.Value = row.Item(TextLookup.ao(-302136703)).ToString()
                        End If
                    Case DGV_AD_f_country.Index
                        ' Get the country label
                        If (row.Item(TextLookup.ao(-302135832)) IsNot DBNull.Value) Then
                            ' Rows.Find searches the country table by its primary key, using the
                            ' row's country value as a string. A country with no matching row
                            ' returns Nothing and leaves the cell empty.
                            Dim selectedRowForSearchCountry As DataRow = _
                                BddMod.oDataSetMain.Tables(TextLookup.ao(-302136534)).Rows.Find(row.Item(TextLookup.ao(-302135832)).ToString())

                            If selectedRowForSearchCountry IsNot Nothing Then
                                e.Value = selectedRowForSearchCountry.Item(TextLookup.ao(-302131095)).ToString()
                            End If
                        End If
                    Case DGV_AD_f_phone1.Index
                        If (row.Item(TextLookup.ao(-302136642)) IsNot DBNull.Value) Then
                            ' For one specific country value, the field is read as a Long and
                            ' printed with a fixed pattern. Text that is not numeric, such as the
                            ' placeholder written on a decryption failure, is shown as it is.
                            If row.Item(TextLookup.ao(-302135832)) IsNot DBNull.Value AndAlso row.Item(TextLookup.ao(-302135832)).ToString = TextLookup.ao(-302130434) AndAlso IsNumeric(row.Item(TextLookup.ao(-302136642))) Then
                                ' CLng is only reached after IsNumeric succeeds, so the conversion
                                ' to Long does not fail on text. The Long is then printed with a
                                ' fixed format string.
                                e.Value = CLng(row.Item(TextLookup.ao(-302136642))).ToString(TextLookup.ao(-302130443))
                            Else
                                e.Value = row.Item(TextLookup.ao(-302136642)).ToString()
                            End If
                        End If
                    Case DGV_AD_f_phone2.Index
                        If (row.Item(TextLookup.ao(-302136661)) IsNot DBNull.Value) Then
                            If row.Item(TextLookup.ao(-302135832)) IsNot DBNull.Value AndAlso row.Item(TextLookup.ao(-302135832)).ToString = TextLookup.ao(-302130434) AndAlso IsNumeric(row.Item(TextLookup.ao(-302136661))) Then
                                e.Value = CLng(row.Item(TextLookup.ao(-302136661))).ToString(TextLookup.ao(-302130443))
                            Else
                                e.Value = row.Item(TextLookup.ao(-302136661)).ToString()
                            End If
                        End If
                    Case DGV_AD_f_phone3.Index
                        If (row.Item(TextLookup.ao(-302136672)) IsNot DBNull.Value) Then
                            If row.Item(TextLookup.ao(-302135832)) IsNot DBNull.Value AndAlso row.Item(TextLookup.ao(-302135832)).ToString = TextLookup.ao(-302130434) AndAlso IsNumeric(row.Item(TextLookup.ao(-302136672))) Then
                                e.Value = CLng(row.Item(TextLookup.ao(-302136672))).ToString(TextLookup.ao(-302130443))
                            Else
                                e.Value = row.Item(TextLookup.ao(-302136672)).ToString()
                            End If
                        End If
                    Case DGV_AD_f_mail.Index
                        If (row.Item(TextLookup.ao(-302136611)) IsNot DBNull.Value) Then
                            e.Value = row.Item(TextLookup.ao(-302136611)).ToString()
                        End If
                    Case DGV_AD_f_mailinglist.Index
                        ' The mailing-list flag is converted to Boolean without a DBNull check. A
                        ' null there throws, and the catch below shows the error dialog for that
                        ' cell.
                        e.Value = BddMod.Get_YesOrNo(CType(row.Item(TextLookup.ao(-302136630)), Boolean))
                    Case DGV_AD_f_dateofbirth.Index
                        If (row.Item(TextLookup.ao(-302136633)) IsNot DBNull.Value) Then
                            ' The date is shown with ToShortDateString, so its layout follows the
                            ' current culture.
                            e.Value = CType(row.Item(TextLookup.ao(-302136633)), Date).ToShortDateString()
                        End If
                    ' The icon choice depends only on whether this field is null: any stored
                    ' value, including the decryption placeholder, shows the first image, and a
                    ' null shows the second.
                    Case ImageColumn.Index
                        If (row.Item(TextLookup.ao(-302136580)) IsNot DBNull.Value) Then
                            e.Value = BddMod.oIcon.ImageList_item.Images(TextLookup.ao(-302136598))
                        Else
                            e.Value = BddMod.oIcon.ImageList_item.Images(TextLookup.ao(-302136034))
                        End If
                    Case DGV_AD_id.Index
                        ' The id is converted to Integer for display, taken from the same column
                        ' that serves as the primary key and as the key for restoring ticks.
                        e.Value = _
                             CType(row.Item(TextLookup.ao(-302130359)), Integer)
                End Select
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                    TextLookup.ao(-302132961), _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.None)
        End Try
    End Sub


#End Region

End Class
