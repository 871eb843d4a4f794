Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' The handlers that Handler_F_AdBM (AddressBookForm2.Handler) attaches to the controls of InitializeComponent, joined to
''' the list's own methods. Toolbar: Btn_Address_Add add, Btn_Address_Modify modify (the context menu's
''' TSMI_Address_Add and TSMI_Address_Modify share their captions and icons), Btn_Address_Search the search panel,
''' Btn_Address_Erase erase the filters, Btn_Address_Calc the calculator, Btn_Address_Column the columns,
''' Btn_Address_Print the printing. The context menu's items (TSMI_Address_...) are named for what they do.
''' </summary>
Partial Public Class AddressBookForm2

#Region "Toolbar"

    Private Sub Btn_Address_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        AddNewAddress()
    End Sub

    Private Sub Btn_Address_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The context menu's TSMI_Address_Modify_Click makes this same call, and
        ' TSMI_Address_Copy_Click calls the same method with FormType.Copie.
        EditSelectedAddress(FormType.Modify)
    End Sub

    Private Sub Btn_Address_Search_Click(ByVal sender As Object, ByVal e As EventArgs)
        TogglePanelCollapsed(True)
    End Sub

    Private Sub Btn_Address_Erase_Click(ByVal sender As Object, ByVal e As EventArgs)
        ResetSearchFilters(True, False)
    End Sub

    Private Sub Btn_Address_Calc_Click(ByVal sender As Object, ByVal e As EventArgs)
        Run_Calc()
    End Sub

    ''' <summary>The saved column layout applied again.</summary>
    Private Sub TSMI_ColumnDisplay_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Reads the layout saved under the ColumnHidden_ToInt32 key in the section named by
        ' AddressBDD.Address, and applies it to every grid column, passing the current
        ' bGlobalInProgress state along.
        DGV_Apply_DisplayColumn(DataGridView.Columns, GetXml_KeyString(XmlDocReference, AddressVariable.ColumnHidden_ToInt32(), AddressBDD.Address.ToString()), AddressVariable.bGlobalInProgress)
    End Sub

    ''' <summary>The default column layout applied and saved.</summary>
    Private Sub TSMI_ColumnReset_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The default layout must be written before the display handler runs, because that handler
        ' reads the layout back from the saved settings rather than taking it as an argument.
        SetXml_KeyValue(AddressVariable.ColumnHidden_ToInt32(), ColumnDefault.Address, AddressBDD.Address.ToString())
        TSMI_ColumnDisplay_Click(sender, e)
    End Sub

    Private Sub DataGridView_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        ' Width changes made while bGlobalInProgress is set are not written back to the saved
        ' layout.
        If AddressVariable.bGlobalInProgress Then Return
        ' This is a read, modify, write sequence: the saved layout is read, updated for this
        ' column's index and width, then stored under the same key and section.
        Dim stSetting As String = GetXml_KeyString(XmlDocReference, AddressVariable.ColumnHidden_ToInt32(), AddressBDD.Address.ToString())
        DGV_Set_DisplayColumnWidth(stSetting, e.Column.Index, e.Column.Width)
        SetXml_KeyValue(AddressVariable.ColumnHidden_ToInt32(), stSetting, AddressBDD.Address.ToString())
    End Sub

    Private Sub DataGridView_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If AddressVariable.bGlobalInProgress Then Return
        Dim stSetting As String = GetXml_KeyString(XmlDocReference, AddressVariable.ColumnHidden_ToInt32(), AddressBDD.Address.ToString())
        ' The whole column collection is passed, not just e.Column, so the saved order is taken
        ' from all columns together.
        DGV_Set_DisplayColumnIndex(DataGridView.Columns, stSetting)
        SetXml_KeyValue(AddressVariable.ColumnHidden_ToInt32(), stSetting, AddressBDD.Address.ToString())
    End Sub

#End Region

#Region "Printing"

    Private Sub Btn_Address_Print_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        ' The profile items are reloaded into Btn_Address_Print's menu each time it opens, and
        ' again when a profile is clicked.
        PrintingProfiles_LoadItem(Btn_Address_Print, AddressBDD.Address.ToString())
    End Sub

    Private Sub TSMI_PrintProfile_Click(ByVal sender As Object, ByVal e As EventArgs)
        PrintingProfiles_LoadItem(Btn_Address_Print, AddressBDD.Address.ToString())
    End Sub

    Private Sub TSMI_PageSetup_Click(ByVal sender As Object, ByVal e As EventArgs)
        oPrintGrid.PageSetup()
    End Sub

    Private Sub TSMI_PrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Preview and print take the same arguments: the title, a one-grid array, and the profile
        ' checked in the print menu.
        oPrintGrid.PrintPreview(Get_PrintTitle(), New DataGridView() {DataGridView}, DGVType.DGV, PrintingProfiles_GetItemChecked(Btn_Address_Print), Nothing, Nothing)
    End Sub

    Private Sub TSMI_PrintRun_Click(ByVal sender As Object, ByVal e As EventArgs)
        oPrintGrid.PrintRun(Get_PrintTitle(), New DataGridView() {DataGridView}, DGVType.DGV, PrintingProfiles_GetItemChecked(Btn_Address_Print), Nothing, Nothing)
    End Sub

    ''' <summary>The title printed: the text typed in the print menu, else the plug-in's name.</summary>
    Private Function Get_PrintTitle() As String
        ' Whitespace-only text counts as empty, and the title is returned trimmed. For example, "
        ' Clients  " becomes "Clients", while "   " falls back to the plug-in's name.
        If ToolStripTextBox.Text.Trim <> String.Empty Then Return ToolStripTextBox.Text.Trim
        Return AddressBDD.Address.ToString()
    End Function

#End Region

#Region "Filters"

    Private Sub TextBox_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' Filters are reapplied when a text box loses focus after editing, unless
        ' bGlobalInProgress is set.
        If Not AddressVariable.bGlobalInProgress Then ApplyFilterAndSort()
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Enter applies the filter at once without leaving the box. Marking the key handled keeps
        ' it from reaching the text box's default processing.
        If e.KeyChar = ChrW(Keys.Enter) AndAlso Not AddressVariable.bGlobalInProgress Then
            e.Handled = True
            ApplyFilterAndSort()
        End If
    End Sub

    Private Sub CB_Ticked_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' The five filter combo boxes share CB_KeyEnterToTab for their KeyDown.
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_MailingList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_BirthDay_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Country_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Classification_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Ticked_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each selection change refilters unless bGlobalInProgress is set, so selections changed
        ' while that flag is on trigger no filtering.
        If Not AddressVariable.bGlobalInProgress Then ApplyFilterAndSort()
    End Sub

    Private Sub CB_MailingList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not AddressVariable.bGlobalInProgress Then ApplyFilterAndSort()
    End Sub

    Private Sub CB_BirthDay_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not AddressVariable.bGlobalInProgress Then ApplyFilterAndSort()
    End Sub

    ''' <summary>The country chosen is kept (AddressBookSetting.stCountry) for the next load and the saved parameters.</summary>
    Private Sub CB_Country_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If AddressVariable.bGlobalInProgress Then Return
        ' The If operator turns a Nothing SelectedValue into an empty string, so no country
        ' selected stores "" rather than failing on ToString.
        AddressBookSetting.stCountry = If(CB_Country.SelectedValue, String.Empty).ToString
        ApplyFilterAndSort()
    End Sub

    ''' <summary>The classification chosen is kept (AddressBookSetting.iClassification) for the next load and the saved parameters.</summary>
    Private Sub CB_Classification_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If AddressVariable.bGlobalInProgress Then Return
        ' A non-numeric or Nothing selection is stored as 0. For example, a SelectedValue of 3
        ' stores 3, and Nothing stores 0.
        AddressBookSetting.iClassification = If(IsNumeric(CB_Classification.SelectedValue), CInt(CB_Classification.SelectedValue), 0)
        ApplyFilterAndSort()
    End Sub

    ''' <summary>True while the calendar is open: the birthday filter is applied once it closes.</summary>
    Private bDateTimePickerDropped As Boolean

    Private Sub DateTimePicker_DropDown(ByVal sender As Object, ByVal e As EventArgs)
        ' While the calendar is open, ValueChanged does not refilter, so moving through dates does
        ' not rerun the filter at each step.
        bDateTimePickerDropped = True
    End Sub

    Private Sub DateTimePicker_CloseUp(ByVal sender As Object, ByVal e As EventArgs)
        ' The flag must be cleared before the call below, or the ValueChanged check would skip the
        ' filter for the date finally chosen.
        bDateTimePickerDropped = False
        DateTimePicker_ValueChanged(sender, e)
    End Sub

    Private Sub DateTimePicker_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A date change refilters only when the calendar is closed, no global operation is
        ' running, and CB_BirthDay has an entry past its first one selected. With index 0 or -1,
        ' the date is ignored.
        If Not bDateTimePickerDropped AndAlso Not AddressVariable.bGlobalInProgress AndAlso CB_BirthDay.SelectedIndex > 0 Then ApplyFilterAndSort()
    End Sub

    Private Sub DateTimePicker_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' Validation goes through the same checks as a value change.
        DateTimePicker_ValueChanged(sender, e)
    End Sub

    Private Sub DateTimePicker_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' The picker uses the text-box helper on KeyPress, unlike the combo boxes, which handle
        ' Enter on KeyDown.
        TB_KeyEnterToTab(e)
    End Sub

#End Region

#Region "Context menu"

    Private Sub TSMI_Address_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        EditSelectedAddress(FormType.Modify)
    End Sub

    Private Sub TSMI_Address_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        AddNewAddress()
    End Sub

    Private Sub TSMI_Address_Copy_Click(ByVal sender As Object, ByVal e As EventArgs)
        EditSelectedAddress(FormType.Copie)
    End Sub

    Private Sub TSMI_Address_Delete_Click(ByVal sender As Object, ByVal e As EventArgs)
        DeleteSelectedAddress()
    End Sub

    Private Sub TSMI_Address_DeleteAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        DeleteMultipleAddresses()
    End Sub

    Private Sub TSMI_Address_TickAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetAllTicks(True)
    End Sub

    Private Sub TSMI_Address_UntickAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        SetAllTicks(False)
    End Sub

    ''' <summary>Ticks (or unticks) every contact listed, as a click in the tick column does (SaveCellCheckValue).</summary>
    Private Sub SetAllTicks(ByVal bValue As Boolean)
        ' Only the rows the grid currently holds are ticked or unticked. With no rows, the loop
        ' does nothing.
        For iRow As Integer = 0 To DataGridView.RowCount - 1
            ' A cell-value event for the tick column is built for each row, so the same save path
            ' as a user's click is used.
            SaveCellCheckValue(DataGridView, New DataGridViewCellValueEventArgs(CheckBoxColumn.Index, iRow) With {.Value = bValue})
        Next
        ' The grid is repainted once after all rows are saved, so the new tick states show.
        DataGridView.Invalidate()
    End Sub

    Private Sub TSMI_Address_Export_Click(ByVal sender As Object, ByVal e As EventArgs)
        RunFormatExportDialog()
    End Sub

    ''' <summary>The e-mail addresses of the contacts listed, one a line, put on the clipboard.</summary>
    Private Sub TSMI_Address_CopyMail_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The addresses come from the cst_Table_AddressDialog table, not from cst_Table_Address,
        ' which the classification change uses.
        Dim oTable As DataTable = oDataSetMain.Tables(AddressBook.cst_Table_AddressDialog)
        If oTable Is Nothing Then Return
        Dim astMail As New List(Of String)
        For Each oRow As DataRow In oTable.Rows
            If oRow(AddressBook.cst_Col_Email).ToString <> String.Empty Then astMail.Add(oRow(AddressBook.cst_Col_Email).ToString)
        Next
        ' Clipboard.SetText rejects an empty string, so the clipboard is left unchanged when no
        ' address was found.
        If astMail.Count > 0 Then Clipboard.SetText(String.Join(Environment.NewLine, astMail))
    End Sub

    ''' <summary>The import of an address file (AddressBookForm2.AutoImport) is not in this build (see the project file).</summary>
    Private Sub TSMI_Address_Import_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>The classification chosen in F_Classif given to the contacts ticked.</summary>
    Private Sub TSMI_Address_ChangeClassification_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim oTable As DataTable = oDataSetMain.Tables(AddressBook.cst_Table_Address)
        If oTable Is Nothing Then Return
        ' The value -1 serves as the "nothing chosen" marker and is checked after the dialog
        ' returns.
        Dim iIdClassification As Integer = -1
        Dim oF_Classif As New F_Classif With {.oHandleParent = Me.Handle}
        oF_Classif.Open(iIdClassification)
        ' If the value is still negative after the dialog, no contact is changed and no refresh is
        ' made.
        If iIdClassification < 0 Then Return
        ' Only the rows ticked in cst_Table_Address are updated, one UPDATE statement per row.
        For Each oRow As DataRow In oTable.Select(AddressBook.cst_Col_Selection & " = True")
            Dim oParameters As New ParametersSQL
            oParameters.Add("@c", iIdClassification, DbType.Int32)
            oParameters.Add("@id", CInt(oRow(AddressBook.cst_Col_IdAddress)), DbType.Int32)
            ' Table and key-column names are joined into the text from the naming functions, while
            ' the classification and the id are passed as typed parameters.
            ExecuteSQLNonQuery("UPDATE " & Get_TableName_ADDRESS() & " SET IdClassification = @c WHERE " & Get_ColumnNameId() & " = @id", oConnection, True, True, False, oParameters)
        Next
        ' One data-only refresh follows all the updates, so the list shows the new
        ' classifications.
        Update_PluginData(RefreshType.WithDataOnly, String.Empty)
    End Sub

#End Region

End Class
