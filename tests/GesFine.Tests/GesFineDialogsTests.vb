Imports System.Data.SQLite
Imports GesFine
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The dialogs of the main program (010_GesFine), each opened as its menu opens it and used while it is shown: the
''' main window exists (not shown), the database is a new one with the program's schema.
''' </summary>
Public Class GesFineDialogsTests
    Implements IDisposable

    Public Sub New()
        ' The library's shared connection is replaced by one on a new temp file, so each test
        ' starts from an empty database built with the program's schema; an earlier connection is
        ' closed first.
        If oConnection IsNot Nothing Then oConnection.Close()
        oConnection = New SQLiteConnection(Get_ConnectionString(IO.Path.Combine(IO.Path.GetTempPath(), "GesFineDialogs_" & Guid.NewGuid.ToString("N") & ".db")))
        Assert.True(ExecuteBuildDataBase(String.Empty, oConnection))
        ' A main window is made only when none exists or the last one was disposed.
        If SharedContext.MainForm Is Nothing OrElse SharedContext.MainForm.IsDisposed Then SharedContext.MainForm = New F_Main
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oConnection.Close()
        ' The main window stays no longer than the test: the other tests run without one.
        SharedContext.MainForm.Dispose()
        SharedContext.MainForm = Nothing
    End Sub

    ''' <summary>Runs oOpen (which shows a modal dialog of type T); oUse acts on the dialog once shown, then it is closed if still open.</summary>
    Private Shared Sub Use_Dialog(Of T As Form)(ByVal oDialog As T, ByVal oOpen As Action(Of T), ByVal oUse As Action(Of T))
        ' Set once the dialog of type T is found, so oUse runs on it once however many ticks
        ' follow.
        Dim bUsed As Boolean = False
        ' Texts of the other modal windows met, shown if the dialog never appeared.
        Dim stMessages As String = String.Empty
        ' An exception from oUse, kept and rethrown after oOpen returns, since thrown inside the
        ' message loop it would not reach the test.
        Dim oError As Exception = Nothing
        ' The Windows Forms timer ticks on the UI thread and keeps ticking while oOpen blocks in
        ' the dialog's modal loop, which is what lets the handler see the dialog.
        Using oTimer As New Timer With {.Interval = 200}
            AddHandler oTimer.Tick, Sub()
                                        ' A copy of the open forms, since closing one during the
                                        ' loop changes the collection.
                                        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If TypeOf oForm Is T AndAlso oForm.Visible AndAlso Not bUsed Then
                                                bUsed = True
                                                ' Run from the message loop, not inside the tick, so that the ticks go on
                                                ' closing the messages the dialog shows meanwhile.
                                                Dim oDialogShown As Form = oForm
                                                oForm.BeginInvoke(New Action(Sub()
                                                                                 Try
                                                                                     oUse(CType(oDialogShown, T))
                                                                                 Catch ex As Exception
                                                                                     oError = ex
                                                                                 End Try
                                                                                 ' The dialog is closed if oUse left it open, so that
                                                                                 ' oOpen returns.
                                                                                 If Not oDialogShown.IsDisposed AndAlso oDialogShown.Visible Then oDialogShown.Close()
                                                                             End Sub))
                                            ElseIf oForm.Modal AndAlso Not TypeOf oForm Is T AndAlso oForm.Visible Then
                                                ' The window's title and every text inside it are
                                                ' recorded for the failure message.
                                                stMessages &= oForm.Text & ": " & Get_Texts(oForm) & Environment.NewLine
                                                oForm.Close()   ' a message the dialog shows: answered by closing it
                                            End If
                                        Next
                                    End Sub
            oTimer.Start()
            ' Blocks until the dialog closes; the timer is stopped only then.
            oOpen(oDialog)
            oTimer.Stop()
        End Using
        ' Thrown with oUse's exception as the inner one.
        If oError IsNot Nothing Then Throw New Exception("While the dialog was shown", oError)
        ' Fails when no visible T ever appeared; the recorded messages explain what came up
        ' instead.
        Assert.True(bUsed, GetType(T).Name & " was not shown. " & stMessages)
    End Sub

    Private Shared Function Get_Texts(ByVal oControl As Control) As String
        ' Depth-first: each child's text followed by its own children's texts; a control with no
        ' children gives an empty string.
        Return String.Join(" ", oControl.Controls.Cast(Of Control).Select(Function(c) c.Text & " " & Get_Texts(c)))
    End Function

    ''' <summary>The control named stName on oForm (the dialogs' controls are Friend to the program).</summary>
    Private Shared Function Find(ByVal oForm As Form, ByVal stName As String) As Object
        ' Searches every nested control and takes the first match; a missing name throws. Callers
        ' use the Object result late-bound or cast it.
        Return oForm.Controls.Find(stName, True)(0)
    End Function

    Private Shared Function Scalar(ByVal stSQL As String) As Object
        ' Runs on the shared connection of the test database; SQLite returns COUNT(*) as a Long,
        ' hence 0L and 1L in the checks.
        Using oCommand As New SQLiteCommand(stSQL, oConnection)
            Return oCommand.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub F_Setup_SaveSettings_WritesTheTickedSettingToTheSettingsFile()
        ' Settings are saved to this temp file, so the check reads it and not the user's file.
        stPathSetting = IO.Path.Combine(IO.Path.GetTempPath(), "GesFineDialogs_" & Guid.NewGuid.ToString("N") & ".xml")
        ' A settings file holds the numbers the dialog's boxes accept (scale, proxy port, backups, currencies).
        ' (The settings keys are hidden: their stand-in gives the id's text.)
        For Each oKey In {({"-1934114623", 20}), ({"-1934103588", 7}), ({"-1934103753", 30}), ({"-1934103609", 4})}
            SetXml_KeyValue(CStr(oKey(0)), oKey(1), String.Empty)
        Next
        SetXml_KeyValue("-1934102054", False, String.Empty)

        ' Tick CheckBox78, then press Button76; the setting must be true both in the shared
        ' document and in the saved file.
        Use_Dialog(New F_Setup, Sub(oDlg) oDlg.Open(),
                               Sub(oDlg)
                                   Find(oDlg, "CheckBox78").Checked = True
                                   Find(oDlg, "Button76").PerformClick()
                               End Sub)

        Assert.True(GetXml_KeyBoolean(XmlDocReference, "-1934102054", String.Empty))
        Dim oSaved As New Xml.XmlDocument
        oSaved.Load(stPathSetting)
        Assert.True(GetXml_KeyBoolean(oSaved, "-1934102054", String.Empty))
    End Sub

    <Fact>
    Public Sub F_Prt_Save_StoresTheNewProfileOfThePlugin()
        Dim oGrid As New DataGridView
        oGrid.Columns.Add("Date", "Date")
        ' These grid columns are handed to the dialog as the ones to print.
        oGrid.Columns.Add("Amount", "Amount")

        Use_Dialog(New F_Prt, Sub(oDlg) oDlg.Open("MainAccountBook", "Accounts", oGrid.Columns, New PrintingProfile),
                             Sub(oDlg)
                                 ' Adding a profile puts a new node, selected, in label edit; the
                                 ' edit is cancelled first so the name set next is not overwritten
                                 ' when it ends.
                                 Find(oDlg, "ProfileToolStrip").Items("AddProfileButton").PerformClick()
                                 Dim oTree As TreeView = Find(oDlg, "ProfileTree")
                                 oTree.SelectedNode.EndEdit(True)
                                 oTree.SelectedNode.Text = "Monthly"
                                 Find(oDlg, "SaveButton").PerformClick()
                             End Sub)

        ' The profile is stored under the table name passed to Open.
        Assert.Equal("Monthly", Scalar("SELECT " & C_Label & " FROM " & C_PrtProfile & " WHERE " & C_Table & "='MainAccountBook'"))
    End Sub

    <Fact>
    Public Sub F_Cur_OK_MakesTheChosenManagedCurrencyTheDefault()
        ' Two currencies already managed.
        ExecuteSQLNonQuery("INSERT INTO TableCurrencyManaged (id_cy, id_cn) VALUES ('EUR', 1), ('USD', 2);", oConnection)

        Use_Dialog(New F_Cur, Sub(oDlg) oDlg.Open(),
                             Sub(oDlg)
                                 Find(oDlg, "CB_Currency").SelectedItem = "USD"
                                 Find(oDlg, "OK").PerformClick()
                             End Sub)

        ' The chosen currency becomes the default row of id cIDCurrencyDefault with ctoa = 1.
        Assert.Equal("USD", Scalar("SELECT id_cy FROM TableCurrencyDefault WHERE id_cd='" & cIDCurrencyDefault & "' AND ctoa=1"))
    End Sub

    <Fact>
    Public Sub F_Cur_SelectingACurrencyWithASourceAndANewOne_GivesTheNewOneNoSource()
        ' Two currencies exist; only USD is managed yet, with source 5.
        ExecuteSQLNonQuery("INSERT INTO TableCurrency (id_cn, id_cy, nm_en) VALUES (1, 'EUR', 'Euro'), (2, 'USD', 'Dollar');" &
                           "INSERT INTO TableCurrencyManaged (id_cy, id_cn, id_sd) VALUES ('USD', 2, '5');", oConnection)

        Use_Dialog(New F_Cur, Sub(oDlg) oDlg.Open(),
                             Sub(oDlg)
                                 Dim oList As DataGridView = Find(oDlg, "DGV_CurrencyList")
                                 ' Both rows are selected and moved to the managed list: EUR is
                                 ' new there, USD already in it.
                                 oList.Rows(0).Selected = True
                                 oList.Rows(1).Selected = True
                                 Find(oDlg, "Btn_CurrencySelect").PerformClick()
                                 Find(oDlg, "CB_Currency").SelectedItem = "USD"
                                 Find(oDlg, "OK").PerformClick()
                             End Sub)

        ' USD keeps its source; EUR, newly managed, gets NULL.
        Assert.Equal("5", Scalar("SELECT id_sd FROM TableCurrencyManaged WHERE id_cy='USD'"))
        Assert.Equal(DBNull.Value, Scalar("SELECT id_sd FROM TableCurrencyManaged WHERE id_cy='EUR'"))
    End Sub

    <Fact>
    Public Sub F_Cur_RemovingANewManagedCurrencyWhileNoDefaultIsChosen_DeletesIt()
        ' No currency is managed at the start.
        ExecuteSQLNonQuery("INSERT INTO TableCurrency (id_cn, id_cy, nm_en) VALUES (1, 'EUR', 'Euro'), (2, 'USD', 'Dollar');", oConnection)

        Use_Dialog(New F_Cur, Sub(oDlg) oDlg.Open(),
                             Sub(oDlg)
                                 Dim oList As DataGridView = Find(oDlg, "DGV_CurrencyList")
                                 oList.Rows(0).Selected = True
                                 oList.Rows(1).Selected = True
                                 Find(oDlg, "Btn_CurrencySelect").PerformClick()
                                 Dim oManaged As DataGridView = Find(oDlg, "DGV_CurrencyManaged")
                                 ' Only the USD row is selected, found by the code in its id_cn
                                 ' column.
                                 oManaged.ClearSelection()
                                 For Each oRow As DataGridViewRow In oManaged.Rows
                                     If oRow.Cells("DGV_CurrencyManaged_id_cn").Value.ToString = "USD" Then oRow.Selected = True
                                 Next
                                 Find(oDlg, "Btn_CurrencyDeselect").PerformClick()
                                 ' EUR is chosen as default only after the removal.
                                 Find(oDlg, "CB_Currency").SelectedItem = "EUR"
                                 Find(oDlg, "OK").PerformClick()
                             End Sub)

        ' The USD row, never saved before, is not stored; EUR is.
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM TableCurrencyManaged WHERE id_cy='USD'"))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM TableCurrencyManaged WHERE id_cy='EUR'"))
    End Sub

    <Fact>
    Public Sub FormatDetailForm_OK_StoresTheFormatWithItsColumns()
        Use_Dialog(New FormatDetailForm, Sub(oDlg) oDlg.Open(FormatDataType.Transaction, 0),
                                        Sub(oDlg)
                                            Find(oDlg, "TB_Name").Text = "Bank"
                                            ' The extension is typed with its dot and stored
                                            ' without it.
                                            Find(oDlg, "TB_Extension").Text = ".csv"
                                            Dim oColumns As DataGridView = Find(oDlg, "DGV_Columns")
                                            ' Two columns added by their FormatColumn codes,
                                            ' stored in that order.
                                            oColumns.Rows.Add(New Object() {CInt(FormatColumn.cst_Int_ColumnReference)})
                                            oColumns.Rows.Add(New Object() {CInt(FormatColumn.cst_Int_ColumnNote)})
                                            Find(oDlg, "OK").PerformClick()
                                        End Sub)

        ' Read back through the id found from the data type and the name.
        Dim oFormat As FormatImport = Get_FormatImportFromId(oConnection, Nothing, Get_FormatIdFromName(FormatDataType.Transaction, "Bank"), True, False, String.Empty, True)
        Assert.Equal("csv", oFormat.stExtension)
        Assert.Equal({FormatColumn.cst_Int_ColumnReference, FormatColumn.cst_Int_ColumnNote}, oFormat.oListOfColumns)
    End Sub

    <Fact>
    Public Sub SourceEditorForm_ShowsAStoredSourceUnderItsCategory_WithItsFields()
        Dim oSource As New Source With {.stName = "Quotes site", .oSourceImportedData = SourceImportedData.Quotation, .stPassword = "secret",
                                        .oSourceMethod = SourceMethod.Post, .iEncoding = 65001, .stURL = "https://quotes.example/q"}
        ' Stored before the dialog opens; its iIdSource is what the tree keys its node with.
        AddModify_Source(oSource)
        Dim oNode As TreeNode = Nothing
        ' Read inside the dialog, while its controls still exist.
        Dim oMethod, oEncoding As Object
        Dim stURL As String = Nothing

        Use_Dialog(New SourceEditorForm, Sub(oDlg) oDlg.Open(),
                   Sub(oDlg)
                       Dim oTree As TreeView = CType(Find(oDlg, "BufferedTreeView1"), TreeView)
                       ' Sources sit under the node of their imported-data kind, keyed by its
                       ' number, and are keyed by their own id.
                       oNode = oTree.Nodes(CInt(SourceImportedData.Quotation).ToString()).Nodes(oSource.iIdSource.ToString())
                       ' Selecting the node fills the editor's fields.
                       oTree.SelectedNode = oNode
                       oMethod = CType(Find(oDlg, "ComboBox1"), ComboBox).SelectedValue
                       oEncoding = CType(Find(oDlg, "ComboBox7"), ComboBox).SelectedValue
                       stURL = CType(Find(oDlg, "TextBox1"), TextBox).Text
                   End Sub)

        Assert.Equal("Quotes site", oNode.Text)
        ' The method is the combo's SelectedValue, as its Integer number.
        Assert.Equal(CInt(SourceMethod.Post), oMethod)
        Assert.Equal(65001, oEncoding)
        Assert.Equal("https://quotes.example/q", stURL)
        ' The node's Source carries the password as given, while the stored column holds a
        ' different text.
        Assert.Equal("secret", CType(oNode.Tag, Source).stPassword)
        Assert.NotEqual("secret", Scalar("SELECT stPassword FROM T_Source"))
    End Sub

    <Fact>
    Public Sub F_Color_OK_SavesTheColoursBesideTheDatabase()
        ' The database path points into a new temp folder, beside which the colours file is
        ' written.
        stPathFileDB = IO.Path.Combine(IO.Path.GetTempPath(), "GesFineDialogs_" & Guid.NewGuid.ToString("N"), NomFicDb)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(stPathFileDB))
        ' The shared selector form is made and opened first, as the program has it when this
        ' dialog opens.
        SharedContext.SelectorForm = New F_Selector
        SharedContext.SelectorForm.Open()

        Use_Dialog(New F_Color, Sub(oDlg) oDlg.Open(), Sub(oDlg) CType(Find(oDlg, "OK"), Button).PerformClick())

        ' color.xml in the database's folder must hold a Color element with that key.
        Dim oColors As XElement = XElement.Load(IO.Path.Combine(IO.Path.GetDirectoryName(stPathFileDB), "color.xml"))
        Assert.Contains(oColors.Elements("Color"), Function(e) e.Attribute("Key").Value = "c_No Use 3 Line")
    End Sub

    <Fact>
    Public Sub F_Selector_ScheduleAction_OpensTheMonthlySchedule()
        Dim oSelector As New F_Selector
        oSelector.Open()
        ' The schedule link of the selector, found by its name constant.
        Dim oLink As LinkLabel = CType(Find(oSelector, C_NAME_ACTION_EMAIL_TREASURER_CS_PROFIL), LinkLabel)
        Try
            ' The click goes through LinkLabel's protected OnLinkClicked by reflection, on its
            ' first link. The schedule form is found open once the call returns, so it is shown
            ' modeless; Single fails if there is none or more than one.
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oLink, {New LinkLabelLinkClickedEventArgs(oLink.Links(0))})
            Dim oSchedule As MonthScheduleForm = Application.OpenForms.OfType(Of MonthScheduleForm).Single()
            ' One row a month of the current year, each with its deferred-settlement liquidation day (a business day).
            Dim oGrid As DataGridView = CType(Find(oSchedule, "DGV_DS"), DataGridView)
            ' Twelve months; the first row's liquidation day, in column 1, falls in January and
            ' not on a weekend.
            Assert.Equal(12, oGrid.Rows.Count)
            Dim dLiquidation As Date = Date.Parse(oGrid.Rows(0).Cells(1).Value.ToString())
            Assert.Equal(1, dLiquidation.Month)
            Assert.NotEqual(DayOfWeek.Saturday, dLiquidation.DayOfWeek)
            Assert.NotEqual(DayOfWeek.Sunday, dLiquidation.DayOfWeek)
            oSchedule.Close()
        Finally
            ' The selector is disposed even when a check fails.
            oSelector.Dispose()
        End Try
    End Sub

End Class
