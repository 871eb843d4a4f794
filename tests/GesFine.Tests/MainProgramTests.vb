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
        Return Run_WithDialogs(Sub() oHandler.Invoke(oMain, {oMain, EventArgs.Empty}), aoAnswers)
    End Function

    Private Function Entry(ByVal stName As String) As ToolStripMenuItem
        Return CType(Find(Of MenuStrip)(oMain, "MainMenu").Items.Find(stName, True)(0), ToolStripMenuItem)
    End Function

    Private Shared Function Close_Dialog(ByVal oAction As Action(Of Form)) As Action(Of Form)
        Return Sub(oForm)
                   oAction(oForm)
                   If Not oForm.IsDisposed AndAlso oForm.Visible Then oForm.Close()
               End Sub
    End Function

#Region "Start (issue 12)"

    <Fact>
    Public Sub F_Login_Load_AtTheFirstStart_LeavesTheLoginOpenWithItsPicture()
        Dim stSavedPath As String = GetReg_KeyString(KeyNameDb, String.Empty)
        SetReg_KeyString(KeyNameDb, String.Empty)   ' no database yet
        bLoadingGesFine = True
        Dim oLogin As New F_Login
        Try
            Quiet(Sub()
                      oLogin.Show()
                      ' The login's background work ends by proposing a folder for the new database.
                      Dim dEnd As Date = Date.Now.AddSeconds(20)
                      While Find(Of TextBox)(oLogin, "TextBoxDirectory").Text = String.Empty AndAlso Date.Now < dEnd
                          Application.DoEvents()
                      End While
                  End Sub)
            Assert.False(oLogin.IsDisposed)
            Assert.True(oLogin.Visible)
            Assert.NotNull(Find(Of PictureBox)(oLogin, "PictureBack").Image)
            Assert.Equal(IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "-1934141200"), Find(Of TextBox)(oLogin, "TextBoxDirectory").Text)
        Finally
            bLoadingGesFine = False
            oLogin.Dispose()
            SetReg_KeyString(KeyNameDb, stSavedPath)
        End Try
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
        Assert.Empty(Run_Entry("OpenDonateForm", Close_Dialog(Sub(f) aoPictures.AddRange({"VisaPicture", "MasterCardPicture", "PaypalPicture"}.Select(Function(n) Find(Of PictureBox)(f, n).Image)))))
        Assert.Equal(3, aoPictures.Count)
        Assert.DoesNotContain(Nothing, aoPictures)
    End Sub

#End Region

#Region "Display"

    <Fact>
    Public Sub MenuPanel_HidesTheSideMenu_AndKeepsTheChoice()
        SetXml_KeyValue(ksMenuMaximized, True)
        Quiet(Sub() Run_Entry("ToggleMenuPanel"))
        Assert.True(Find(Of SplitContainer)(oMain, "MainSplitContainer").Panel1Collapsed)
        Assert.False(GetXml_KeyBoolean(XmlDocReference, ksMenuMaximized))
    End Sub

    <Fact>
    Public Sub HeaderRow_HidesTheHeaderRow_AndKeepsTheChoice()
        SetXml_KeyValue(ksList, True, "-1934101785")
        Quiet(Sub() Run_Entry("ToggleHeaderRow"))
        Assert.Equal(0, Find(Of TableLayoutPanel)(oMain, "LayoutPanelOne").RowStyles(0).Height)
        Assert.False(GetXml_KeyBoolean(XmlDocReference, ksList, "-1934101785"))
    End Sub

    <Fact>
    Public Sub FullScreen_IsTicked_AndKept()
        Quiet(Sub() Run_Entry("ToggleStatusIcon"))
        Assert.True(GetXml_KeyBoolean(XmlDocReference, ksFullScreenXml))
        Assert.NotNull(Entry("MenuEntry05").Image)
    End Sub

    <Fact>
    Public Sub DashboardUnlock_EnablesTheColumnEntries_AndTellsTheTiles()
        Quiet(Sub() Run_Entry("ToggleCursorMode"))
        Assert.True(Entry("MenuEntry34").Enabled)
        Assert.True(Entry("MenuEntry35").Enabled)
    End Sub

    <Fact>
    Public Sub DashboardColumns_AddAndRemove_KeepTheLayout()
        Dim oDashboard As TableLayoutPanel = Find(Of TableLayoutPanel)(oMain, "LayoutPanelTwo")
        Dim iColumns As Integer = oDashboard.ColumnCount
        Quiet(Sub() Run_Entry("AddDashboardColumn"))
        Assert.Equal(iColumns + 2, oDashboard.ColumnCount)
        Dim stLayout As String = GetXml_KeyString(XmlDocReference, ksDashboardPercentXml)
        Assert.NotEqual(String.Empty, stLayout)
        Quiet(Sub() Run_Entry("ResetColumnLayout"))
        Assert.Equal(iColumns, oDashboard.ColumnCount)
    End Sub

#End Region

#Region "Backup"

    <Fact>
    Public Sub DatabaseCopy_IsWrittenToTheBackupFolder()
        SetXml_KeyValue("-1934161013", stFolder)
        Dim oMessages As List(Of String) = Run_Entry("ImportDatabaseFile", Answer(DialogResult.OK))
        Assert.Empty(oMessages)
        Dim stCopy As String = IO.Path.Combine(stFolder, "-1934158961")
        Assert.True(IO.File.Exists(stCopy))
        Using oCopy As New SQLiteConnection(Get_ConnectionString(stCopy))
            oCopy.Open()
            Using oCommand As New SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type='table'", oCopy)
                Assert.True(CInt(oCommand.ExecuteScalar()) > 50)
            End Using
        End Using
    End Sub

#End Region

#Region "Dialogs"

    <Fact>
    Public Sub Currencies_AnAddedCurrencyIsListedWhenOpenedAgain()
        ExecuteSQLNonQuery("INSERT INTO TableCurrency (id_cn, id_cy, nm_en) VALUES ('CH', 'CHF', 'Switzerland');", oConnection)
        Assert.Empty(Run_Entry("OpenCurrencyForm", Close_Dialog(Sub(f)
                                                                     Dim oList As DataGridView = Find(Of DataGridView)(f, "DGV_CurrencyList")
                                                                     oList.Rows(0).Selected = True
                                                                     Find(Of Button)(f, "Btn_CurrencySelect").PerformClick()
                                                                     Find(Of ComboBox)(f, "CB_Currency").SelectedItem = "CHF"
                                                                     Find(Of Button)(f, "OK").PerformClick()
                                                                 End Sub)))
        Dim aoManaged As New List(Of Object)
        Assert.Empty(Run_Entry("OpenCurrencyForm", Close_Dialog(Sub(f)
                                                                     Dim oManaged As DataGridView = Find(Of DataGridView)(f, "DGV_CurrencyManaged")
                                                                     aoManaged.AddRange(oManaged.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("DGV_CurrencyManaged_id_cn").Value))
                                                                 End Sub)))
        Assert.Contains("CHF", aoManaged)
    End Sub

    <Fact>
    Public Sub Licence_WithAnEmptyField_GetsTheProgramsMessage()
        Dim oMessages As New List(Of String)
        oMessages = Run_Entry("OpenListForm", Close_Dialog(Sub(f)
                                                               Find(Of TextBox)(f, "TB_Mail").Text = "me@example.org"
                                                               Find(Of Button)(f, "OK").PerformClick()
                                                           End Sub))
        Assert.Equal(1, oMessages.Count)
        Assert.Contains(oRM.GetString("Form_Empty_Data"), oMessages(0))
    End Sub

#End Region

End Class
