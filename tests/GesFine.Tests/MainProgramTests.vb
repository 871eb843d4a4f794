Imports System.Data.SQLite
Imports GesFine
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The main program (010): the login at the start, and the jobs of the main window's menu entries, each run as its
''' entry runs it (the handler that WireEventHandlers attaches to it) on a main window shown as the start shows it,
''' with a new database of the program's schema and a new settings file.
''' </summary>
Public Class MainProgramTests
    Implements IDisposable

    Private ReadOnly oMain As F_Main
    Private ReadOnly stFolder As String = IO.Path.Combine(IO.Path.GetTempPath(), "GesFineMain_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        New_Database()
        IO.Directory.CreateDirectory(stFolder)
        stPathFileDB = Get_FileBddFromConnectionString(oConnection)
        stPathSetting = IO.Path.Combine(stFolder, NomFicSetting)
        XmlDocReference.LoadXml(LineEnde)
        oMain = New F_Main
        SharedContext.MainForm = oMain
        ' Its Shown handler stops at a hidden table name (README): the message it shows is closed.
        Run_WithDialogs(Sub() oMain.Show())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oMain.Dispose()
        SharedContext.MainForm = Nothing
        Update_PluginReset()
    End Sub

    ''' <summary>Runs the handler of a menu entry as the entry's Click does; the dialogs it opens are answered in turn.</summary>
    Private Function Run_Entry(ByVal stHandler As String, ParamArray aoAnswers() As Action(Of Form)) As List(Of String)
        Dim oHandler As Reflection.MethodInfo = GetType(F_Main).GetMethod(stHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim oMessages As List(Of String) = Run_WithDialogs(Sub() oHandler.Invoke(oMain, {oMain, EventArgs.Empty}), aoAnswers)
        If oAnswerError IsNot Nothing Then Throw New Exception("While the dialog was shown", oAnswerError)
        Return oMessages
    End Function

    ''' <summary>The control (or menu entry) of a form under its designer's name (the forms' controls are Friend).</summary>
    Private Shared Function Member(Of T)(ByVal oForm As Object, ByVal stName As String) As T
        Const iFlags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim oProperty As Reflection.PropertyInfo = oForm.GetType().GetProperty(stName, iFlags)
        Return CType(If(oProperty IsNot Nothing, oProperty.GetValue(oForm), oForm.GetType().GetField(stName, iFlags).GetValue(oForm)), T)
    End Function

    ''' <summary>The number of tables of a database file (0 when there is no such file).</summary>
    Private Shared Function Count_Tables(ByVal stFile As String) As Integer
        If Not IO.File.Exists(stFile) Then Return 0
        Using oDatabase As New SQLiteConnection(Get_ConnectionString(stFile))
            oDatabase.Open()
            Using oCommand As New SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type='table'", oDatabase)
                Return CInt(oCommand.ExecuteScalar())
            End Using
        End Using
    End Function

    Private Shared Function All_Controls(ByVal oControl As Control) As IEnumerable(Of Control)
        Return oControl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All_Controls(c)))
    End Function

    Private Function Entry(ByVal stName As String) As ToolStripMenuItem
        Return Member(Of ToolStripMenuItem)(oMain, stName)
    End Function

    Private oAnswerError As Exception

    ''' <summary>An answer acting on the dialog, which is then closed if still open (a failure of it is thrown by Run_Entry).</summary>
    Private Function Close_Dialog(ByVal oAction As Action(Of Form)) As Action(Of Form)
        Return Sub(oForm)
                   Try
                       oAction(oForm)
                   Catch ex As Exception
                       oAnswerError = ex
                   End Try
                   If Not oForm.IsDisposed AndAlso oForm.Visible Then oForm.Close()
               End Sub
    End Function

#Region "Start (issue 12)"

    ''' <summary>
    ''' The login as the start shows it (the program's Startup), on a first start (no database path in the registry):
    ''' shown until its background work has proposed a folder; the test's database and settings are kept.
    ''' </summary>
    Private Function Show_Login() As F_Login
        Dim stSavedPath As String = GetReg_KeyString(KeyNameDb, String.Empty)
        Dim stSavedDB As String = stPathFileDB
        Dim stSavedSetting As String = stPathSetting
        SetReg_KeyString(KeyNameDb, String.Empty)
        bLoadingGesFine = True
        Dim oLogin As New F_Login
        Try
            Quiet(Sub()
                      oLogin.Show()
                      Dim dEnd As Date = Date.Now.AddSeconds(20)
                      While Member(Of TextBox)(oLogin, "TextBoxDirectory").Text = String.Empty AndAlso Date.Now < dEnd
                          Application.DoEvents()
                      End While
                  End Sub)
        Finally
            bLoadingGesFine = False
            SetReg_KeyString(KeyNameDb, stSavedPath)
            stPathFileDB = stSavedDB
            stPathSetting = stSavedSetting
        End Try
        Return oLogin
    End Function

    <Fact>
    Public Sub F_Login_Load_AtTheFirstStart_LeavesTheLoginOpenWithItsPicture()
        Using oLogin As F_Login = Show_Login()
            Assert.False(oLogin.IsDisposed)
            Assert.True(oLogin.Visible)
            Assert.NotNull(Member(Of PictureBox)(oLogin, "PictureBack").Image)
            Assert.Equal(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "-1934141200"), Member(Of TextBox)(oLogin, "TextBoxDirectory").Text)
        End Using
    End Sub

    ''' <summary>
    ''' The login's settings step as its existing-database path runs it (its worker idle; the path itself stops at the
    ''' hidden version, README), on settings that hold no language: the language stays and the defaults are written.
    ''' </summary>
    <Fact>
    Public Sub Login_SettingsStep_OnSettingsWithoutALanguage_KeepsTheLanguageAndWritesTheDefaults()
        Dim oCulture As Globalization.CultureInfo
        Using oLogin As F_Login = Show_Login()
            While Member(Of ComponentModel.BackgroundWorker)(oLogin, "_loginWorker").IsBusy
                Application.DoEvents()
            End While
            oCulture = Threading.Thread.CurrentThread.CurrentUICulture
            XmlDocReference.LoadXml(LineEnde)
            Quiet(Sub() GetType(F_Login).GetMethod("ApplyStartupSettings", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oLogin, Nothing))
        End Using
        Assert.Equal(oCulture, Threading.Thread.CurrentThread.CurrentUICulture)
        Assert.Equal(5, GetXml_KeyInteger(XmlDocReference, _cKeyValue, String.Empty))
    End Sub

    ''' <summary>The currency tile (004), asked from the plug-in table, on the settings that the login makes at the first start.</summary>
    <Fact>
    Public Sub CurrencyTile_OnTheSettingsOfTheFirstStart_ShowsTheRatesWithTheirDecimals()
        Show_Login().Dispose()
        Dim dLast As Date = Get_DateLastWorkingDay(Date.Today.AddDays(-1), Globalization.CultureInfo.CurrentCulture, WorkingDayType.BankOpen)
        Dim dBefore As Date = Get_DateLastWorkingDay(dLast.AddDays(-1), Globalization.CultureInfo.CurrentCulture, WorkingDayType.BankOpen)
        For Each oRate As Object() In {New Object() {"EUR", 1.0, 1.0}, New Object() {"USD", 1.08, 1.1}, New Object() {"GBP", 0.85, 0.84}}
            Add_CurrencyValue(New CurrencyValue With {.stIdCurrency = CStr(oRate(0)), .dDate = dBefore, .dbValue = CDbl(oRate(1))}, True)
            Add_CurrencyValue(New CurrencyValue With {.stIdCurrency = CStr(oRate(0)), .dDate = dLast, .dbValue = CDbl(oRate(2))}, True)
        Next
        Dim oTile As PluginUIInterface.IPlugin = Get_Plugin("DashboardCurrency")
        Using oHost As Form = Show_Plugin(oTile)
            Quiet(Sub() oTile.LoadDataAll(CInt(RefreshType.All)))
        End Using

        Dim oRates As Dictionary(Of String, String) = oDataSetMain.Tables(_cTableCurrencyVirtual).Rows.Cast(Of DataRow).ToDictionary(Function(r) r("Currency").ToString, Function(r) r(_cFieldReferenceSymbol).ToString)
        Assert.Equal(1.1D.ToString("N4"), oRates("EUR/USD"))
        Assert.Equal(0.84D.ToString("N5"), oRates("EUR/GBP"))
    End Sub

    <Fact>
    Public Sub About_OpensWithItsPicture()
        Dim oPicture As Image = Nothing
        Assert.Empty(Run_Entry("OpenAboutForm", Close_Dialog(Sub(f) oPicture = f.BackgroundImage)))
        Assert.NotNull(oPicture)
    End Sub

    <Fact>
    Public Sub Donate_OpensWithItsPictures()
        Dim aoPictures As New List(Of Image)
        Assert.Empty(Run_Entry("OpenDonateForm", Close_Dialog(Sub(f) aoPictures.AddRange({"VisaPicture", "MasterCardPicture", "PaypalPicture"}.Select(Function(n) Member(Of PictureBox)(f, n).Image)))))
        Assert.Equal(3, aoPictures.Count)
        Assert.DoesNotContain(Nothing, aoPictures)
    End Sub

#End Region

#Region "Display"

    <Fact>
    Public Sub MenuPanel_HidesTheSideMenu_AndKeepsTheChoice()
        SetXml_KeyValue(ksMenuMaximized, True)
        Quiet(Sub() Run_Entry("ToggleMenuPanel"))
        Assert.True(Member(Of SplitContainer)(oMain, "MainSplitContainer").Panel1Collapsed)
        Assert.False(GetXml_KeyBoolean(XmlDocReference, ksMenuMaximized))
    End Sub

    <Fact>
    Public Sub HeaderRow_HidesTheHeaderRow_AndKeepsTheChoice()
        SetXml_KeyValue(ksList, True, "-1934101785")
        Quiet(Sub() Run_Entry("ToggleHeaderRow"))
        Assert.Equal(0, Member(Of TableLayoutPanel)(oMain, "SelectLayoutPanel").RowStyles(0).Height)
        Assert.False(GetXml_KeyBoolean(XmlDocReference, ksList, "-1934101785"))
    End Sub

    <Fact>
    Public Sub FullScreen_IsTicked_AndKept()
        Quiet(Sub() Run_Entry("ToggleFullScreen"))
        Assert.True(GetXml_KeyBoolean(XmlDocReference, ksFullScreenXml))
        Assert.NotNull(Entry("FullScreenMenuItem").Image)
    End Sub

    <Fact>
    Public Sub DashboardUnlock_EnablesTheColumnEntries()
        Quiet(Sub() Run_Entry("ToggleCursorMode"))
        Assert.True(Entry("AddColumnMenuItem").Enabled)
        Assert.True(Entry("RemoveColumnMenuItem").Enabled)
    End Sub

    <Fact>
    Public Sub DashboardColumns_AddAndRemove_KeepTheLayout()
        Dim oDashboard As TableLayoutPanel = Member(Of TableLayoutPanel)(oMain, "DashboardLayoutPanel")
        Quiet(Sub() Run_Entry("AddDashboardColumn"))
        Assert.Equal(3, oDashboard.ColumnCount)
        Assert.IsType(Of FlowLayoutPanel)(oDashboard.GetControlFromPosition(2, 0))
        Assert.Equal("25|75", GetXml_KeyString(XmlDocReference, ksDashboardPercentXml))
        Quiet(Sub() Run_Entry("RemoveDashboardColumn"))
        Assert.Equal(1, oDashboard.ColumnCount)
        Assert.Equal(100, oDashboard.ColumnStyles(0).Width)
    End Sub

    <Fact>
    Public Sub Previous_WithAnEmptyHistory_ShowsNoError()
        Assert.Equal(0, Member(Of ToolStripComboBox)(oMain, "HistoryComboBox").Items.Count)
        Assert.Empty(Run_Entry("SelectPreviousItem"))
    End Sub

    <Fact>
    Public Sub RefreshInterval_OfTenMinutes_IsKept()
        Quiet(Sub() Run_Entry("SelectInterval10"))
        Assert.Equal(10, GetXml_KeyInteger(XmlDocReference, "-1934104413"))
        Assert.Equal(600000, Member(Of Timer)(oMain, "PollTimer").Interval)
    End Sub

#End Region

#Region "Backup"

    <Fact>
    Public Sub DatabaseCopy_IsWrittenToTheBackupFolder()
        ' The backup folder's settings key and the copy's file name are hidden: their stand-ins give the ids' text.
        SetXml_KeyValue("-1934161013", stFolder)
        Assert.Empty(Run_Entry("ImportDatabaseFile", Answer(DialogResult.OK)))   ' the message telling where the copy is
        Dim stCopy As String = IO.Path.Combine(stFolder, "-1934158961")
        Assert.True(Count_Tables(stCopy) > 50)
    End Sub

    <Fact>
    Public Sub DatabaseCopy_IsRestored()
        Show_Login().Dispose()   ' the start's login attaches the restore to the program's worker
        SetXml_KeyValue("-1934161013", stFolder)
        Run_Entry("ImportDatabaseFile", Answer(DialogResult.OK))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TableCurrency (id_cn, id_cy, nm_en) VALUES (41, 'CHF', 'Switzerland');", oConnection, False))
        Dim stCopy As String = IO.Path.Combine(stFolder, "-1934158961")
        Assert.Empty(Run_Entry("ChooseImportFile", Answer(DialogResult.Yes), Sub(f)
                                                                              ' The file dialog: the copy's path typed as its file name, then Open.
                                                                              All_Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = stCopy
                                                                              All_Controls(f).OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                                                                          End Sub))
        Dim dEnd As Date = Date.Now.AddSeconds(20)
        While SharedContext.Worker.IsBusy AndAlso Date.Now < dEnd
            Application.DoEvents()
        End While
        Open_Connection(oConnection)
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM TableCurrency"))
    End Sub

#End Region

#Region "Dialogs"

    <Fact>
    Public Sub Currencies_AnAddedCurrencyIsListedWhenOpenedAgain()
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TableCurrency (id_cn, id_cy, nm_en) VALUES (41, 'CHF', 'Switzerland');", oConnection, False))
        Assert.Empty(Run_Entry("OpenCurrencyForm", Close_Dialog(Sub(f)
                                                                     Dim oList As DataGridView = Member(Of DataGridView)(f, "DGV_CurrencyList")
                                                                     oList.Rows(0).Selected = True
                                                                     Member(Of Button)(f, "Btn_CurrencySelect").PerformClick()
                                                                     Member(Of ComboBox)(f, "CB_Currency").SelectedItem = "CHF"
                                                                     Member(Of Button)(f, "OK").PerformClick()
                                                                 End Sub)))
        Dim aoManaged As New List(Of Object)
        Assert.Empty(Run_Entry("OpenCurrencyForm", Close_Dialog(Sub(f)
                                                                     Dim oManaged As DataGridView = Member(Of DataGridView)(f, "DGV_CurrencyManaged")
                                                                     aoManaged.AddRange(oManaged.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DGV_CurrencyManaged_id_cn").Value))
                                                                 End Sub)))
        Assert.Contains("CHF", aoManaged)
    End Sub

    ''' <summary>
    ''' A source file of another database imported in the source editor over the source of the same name: its format
    ''' of a name that is here too is not replaced (No), so the source takes the format of that name here.
    ''' </summary>
    <Fact>
    Public Sub SourceImport_KeepingTheFormatOfTheSameName_PointsTheSourceAtIt()
        Dim oFormat As New FormatImport With {.stName = "Quotes", .oKind = FormatDataType.Data}
        AddModify_FormatImport(oFormat, False)
        Dim oOther As New FormatImport With {.stName = "Other", .oKind = FormatDataType.Data}
        AddModify_FormatImport(oOther, False)
        Dim oSource As New Source With {.stName = "Quote site", .oSourceImportedData = SourceImportedData.Quotation, .iIdFormat = oFormat.iIdFormat}
        AddModify_Source(oSource)
        ' The same source in the other database, whose format "Quotes" has the id that "Other" has here.
        Dim stFile As String = IO.Path.Combine(stFolder, "Source.xml")
        Using oWriter As New IO.StreamWriter(stFile)
            oSource.iIdFormat = oOther.iIdFormat
            oSource.strFormatImport = New FormatImport With {.iIdFormat = oOther.iIdFormat, .stName = "Quotes", .oKind = FormatDataType.Data}
            Dim oSerializer As New Xml.Serialization.XmlSerializer(GetType(Source))
            oSerializer.Serialize(oWriter, oSource)
        End Using

        ' The editor is asked again while the import lets the messages through: its import is clicked once.
        Dim bImported As Boolean = False
        Dim astOther As New List(Of String)
        Dim oAnswer As Action(Of Form) = Sub(f)
                                             Dim stText As String = String.Join(" ", All_Controls(f).Select(Function(c) c.Text))
                                             If TypeOf f Is SourceEditorForm Then
                                                 If bImported Then Exit Sub
                                                 bImported = True
                                                 Member(Of ToolStripButton)(f, "ToolStripButton11").PerformClick()
                                                 f.Close()
                                             ElseIf stText.Contains(oRM.GetString("k_Sd_SourceImportImportFormatAlreadyExist")) Then
                                                 Answer(DialogResult.No)(f)
                                             ElseIf stText.Contains(oRM.GetString("k_Sd_SourceImportAlreadyExist")) Then
                                                 Answer(DialogResult.Yes)(f)
                                             ElseIf All_Controls(f).OfType(Of Button).Any(Function(o) o.Text = "Open") Then
                                                 ' The file dialog: the file's path typed as its file name, then Open.
                                                 All_Controls(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = stFile
                                                 All_Controls(f).OfType(Of Button).First(Function(o) o.Text = "Open").PerformClick()
                                             Else
                                                 astOther.Add(stText)
                                                 f.Close()
                                             End If
                                         End Sub
        Assert.Empty(Run_Entry("OpenSdForm", Enumerable.Repeat(oAnswer, 8).ToArray()))
        Assert.Empty(astOther)

        Assert.Equal(CLng(oFormat.iIdFormat), CLng(Scalar("SELECT iIdFormat FROM T_Source WHERE stName = 'Quote site'")))
    End Sub

    <Fact>
    Public Sub Colours_AChosenColourIsKept()
        Dim oTextColour As Color = GesFineColor.ColorText
        SharedContext.SelectorForm = New F_Selector
        SharedContext.SelectorForm.Open()
        Try
            Dim oChosen As Color = Color.FromArgb(255, 10, 120, 200)
            ' The colour picked for the text of the lines, as the grid's colour picker leaves it in its cell. The OK
            ' ends by rebuilding the selector bar, which reads the plug-in table under a hidden name (README): that
            ' message is closed.
            Run_Entry("OpenColorForm", Close_Dialog(Sub(f)
                                                        Color_Cell(f, "c_No Use 3 Line").Style.ForeColor = oChosen
                                                        Member(Of Button)(f, "OkButton").PerformClick()
                                                    End Sub))
            Dim oShown As Color
            Assert.Empty(Run_Entry("OpenColorForm", Close_Dialog(Sub(f) oShown = Color_Cell(f, "c_No Use 3 Line").Style.ForeColor)))
            Assert.Equal(oChosen.ToArgb(), oShown.ToArgb())
        Finally
            GesFineColor.ColorText = oTextColour   ' the colours are the program's: the other tests keep theirs
            SharedContext.SelectorForm.Dispose()
        End Try
    End Sub

    Private Shared Function Color_Cell(ByVal oForm As Form, ByVal stKey As String) As DataGridViewCell
        Dim oGrid As DataGridView = Member(Of DataGridView)(oForm, "ColorGrid")
        Dim oRow As DataGridViewRow = oGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Tag IsNot Nothing AndAlso CType(r.Tag, ColorItem).stKey = stKey)
        Return oRow.Cells(Member(Of DataGridViewColumn)(oForm, "DisplayColumn").Index)
    End Function

    <Fact>
    Public Sub Licence_WithAnEmptyField_GetsTheProgramsMessage()
        Dim oMessages As List(Of String) = Run_Entry("OpenListForm", Close_Dialog(Sub(f)
                                                                                      Member(Of TextBox)(f, "TB_Mail").Text = "me@example.org"
                                                                                      Member(Of Button)(f, "OK").PerformClick()
                                                                                  End Sub))
        Assert.Equal(1, oMessages.Count)
        Assert.Contains(oRM.GetString("Form_Empty_Data"), oMessages(0))
    End Sub

    <Fact>
    Public Sub Licence_IsStoredEncrypted()
        Assert.Empty(Run_Entry("OpenListForm", Close_Dialog(Sub(f)
                                                                Member(Of TextBox)(f, "TB_Mail").Text = "me@example.org"
                                                                Member(Of TextBox)(f, "TB_License").Text = "ABCD-1234"
                                                                Member(Of Button)(f, "OK").PerformClick()
                                                            End Sub)))
        Dim stMail As String = CStr(Scalar("SELECT " & NAME_COLUMN_PASS & " FROM " & NAME_TABLE_ADMIN))
        Dim stLicence As String = CStr(Scalar("SELECT " & NAME_COLUMN_USER & " FROM " & NAME_TABLE_ADMIN))
        Assert.Equal("me@example.org", New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue)).DecryptData(stMail))
        Assert.DoesNotContain("ABCD", stLicence)
    End Sub

    <Fact>
    Public Sub UpdateCheck_OffersTheNewerVersionOfTheUpdateAddress()
        Dim stVersion As String = IO.Path.Combine(stFolder, "version.txt")
        IO.File.WriteAllLines(stVersion, {"99.0.0.0", "file://" & stFolder & "/GesFine-99.zip"})
        SetXml_KeyValue("UpdateUrl", New Uri(stVersion).AbsoluteUri)
        ' The question whether to download it (its texts and title are hidden) is answered No.
        Dim stAsked As String = Nothing
        Assert.Empty(Run_Entry("CheckForUpdates", Sub(f)
                                                      stAsked = f.Text
                                                      Answer(DialogResult.No)(f)
                                                  End Sub))
        Assert.Equal("-1934141200", stAsked)
    End Sub

    <Fact>
    Public Sub NewDatabase_IsCreatedInTheChosenFolder_WithItsTables()
        Dim stNew As String = IO.Path.Combine(stFolder, "New")
        IO.Directory.CreateDirectory(stNew)
        Dim stSavedPath As String = GetReg_KeyString(KeyNameDb, String.Empty)
        Try
            Assert.Empty(Run_Entry("LoginAndInitialize", Close_Dialog(Sub(f)
                                                                          Member(Of TextBox)(f, "TextBoxDirectory").Text = stNew
                                                                          Member(Of Button)(f, "ButtonOk").PerformClick()
                                                                      End Sub)))
        Finally
            SetReg_KeyString(KeyNameDb, stSavedPath)
        End Try
        ' The new database's file name is hidden: its stand-in gives the id's text.
        Assert.True(Count_Tables(IO.Path.Combine(stNew, "-1934158868")) > 50)
    End Sub

#End Region

End Class
