Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports GesFineBdd
Imports Xunit

' The tray notifier (011_GesFineNotify): its check timer pops the window up and hides it, and it stores notifications.
Public Class NotifyTests

    ''' <summary>
    ''' Binding flags for the form's private instance members (handlers, timers, labels, grids, menu
    ''' items) that the tests reach by reflection.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' A database built from the schema, with the settings file beside it, and the popup's timings (F_Setup's keys).
    Private Shared Function UseNewDatabase() As String
        ' A folder for each call, named with a GUID in its 32-digit form, so tests never share a
        ' database file; the caller deletes it.
        Dim stDir As String = Path.Combine(Path.GetTempPath(), "GesFineNotifyTests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(stDir)
        ' The database path and the connection are shared BddMod state, so every later call in the
        ' test uses this new file.
        BddMod.stPathFileDB = Path.Combine(stDir, "GesFine.db")
        BddMod.oConnection = New SQLiteConnection(BddMod.Get_ConnectionString(BddMod.stPathFileDB))
        ' Building the schema must succeed, or the test stops here.
        Assert.True(BddMod.ExecuteBuildDataBase(String.Empty, BddMod.oConnection))
        BddMod.oConnection.Close()
        ' The settings file beside the database starts with LineEnde's text alone, the same text
        ' loaded into memory below, so memory and file agree.
        File.WriteAllText(Path.Combine(stDir, BddMod.NomFicSetting), BddMod.LineEnde)
        ' The settings in memory are those of the file (another test's keys, such as the daily import's, don't remain).
        BddMod.XmlDocReference.LoadXml(BddMod.LineEnde)
        ' TimerMainInterval 3 and LiquidationInterval 25 are the timings the tests later check as
        ' 3 minutes (180000 ms) and 25 seconds (25000 ms).
        BddMod.SetXml_KeyValue("TimerMainInterval", 3)
        BddMod.SetXml_KeyValue("LiquidationInterval", 25)
        Return stDir
    End Function

    <Fact>
    Public Sub TimerTick_ShowsThePopupWithTheDatabase_AndTheNextTickHidesIt()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    ' The private tick handler is called directly instead of waiting for the timer
                    ' to fire.
                    Dim oTick As MethodInfo = GetType(GesFineNotify.F_Main).GetMethod("oTimer_Tick", Hidden)
                    Dim oTimer As Timer = CType(GetType(GesFineNotify.F_Main).GetProperty("TimClear", Hidden).GetValue(oForm), Timer)
                    ' First tick: the popup appears at opacity 0.99 (checked to 2 decimals) and
                    ' TimClear is set to LiquidationInterval, 25 × 1000 = 25000 ms.
                    oTick.Invoke(oForm, {Nothing, EventArgs.Empty})
                    Assert.True(oForm.Visible)
                    Assert.Equal(0.99, oForm.Opacity, 2)
                    Assert.Equal(25 * 1000, oTimer.Interval)

                    ' Second tick: the popup hides and TimClear goes back to TimerMainInterval, 3
                    ' × 60 × 1000 = 180000 ms, and keeps running.
                    oTick.Invoke(oForm, {Nothing, EventArgs.Empty})
                    Assert.False(oForm.Visible)
                    Assert.Equal(3 * 60 * 1000, oTimer.Interval)
                    Assert.True(oTimer.Enabled)
                End Using
            End Sub)
        Assert.Empty(shown)
        Directory.Delete(stDir, True)
    End Sub

    <Fact>
    Public Sub TrayIconClick_RefreshesAndShowsThePopup_WithoutHolder()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    ' The private pn_Move_MouseUp handler is called with a left-button release; no
                    ' Holder_IdHolder is in the settings, so the label must show
                    ' msgNoHolderSelected and the waiting grid no rows.
                    GetType(GesFineNotify.F_Main).GetMethod("pn_Move_MouseUp", Hidden).Invoke(oForm, {Nothing, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                    Assert.True(oForm.Visible)
                    Assert.Equal(BddMod.oRM.GetString("msgNoHolderSelected"), CType(GetType(GesFineNotify.F_Main).GetProperty("LblSecteur", Hidden).GetValue(oForm), Label).Text)
                    Assert.Equal(0, CType(GetType(GesFineNotify.F_Main).GetProperty("DgvWait", Hidden).GetValue(oForm), DataGridView).RowCount)
                End Using
            End Sub)
        Assert.Empty(shown)
        ' The refresh leaves these tables in the shared data set; removing them keeps the next
        ' test from finding them.
        BddMod.oDataSetMain.Tables.Remove("Notifications")
        BddMod.oDataSetMain.Tables.Remove("NotificationsHolder")
        ' Pooled connections can keep the database file open; clearing the pools lets
        ' Directory.Delete remove it.
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

    <Fact>
    Public Sub ConnexionCheck_WithoutDatabase_IsFalseAndLeavesTheConnectionOnNoFile()
        ' A new connection with no path, and a database file that does not exist.
        BddMod.oConnection = New SQLiteConnection
        BddMod.stPathFileDB = Path.Combine(Path.GetTempPath(), "GesFineNotifyTests_missing.db")
        ' No settings file is written here; only the main interval is set in memory.
        BddMod.SetXml_KeyValue("TimerMainInterval", 3)
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    Assert.False(oForm.Connexion_Check())
                    Assert.Equal(BddMod.Get_ConnectionString(String.Empty), BddMod.oConnection.ConnectionString)
                End Using
            End Sub)
        Assert.Empty(shown)
    End Sub

    ''' <summary>The popup menu's settings item opens F_Setup; OK writes the values chosen to the settings file beside the database.</summary>
    <Fact>
    Public Sub SetupMenu_OK_SavesTheChosenTimingsToTheSettingsFile()
        Dim stDir As String = UseNewDatabase()
        ' OK writes the settings to stPathSetting, so it points at the test folder; Finally
        ' empties it again.
        BddMod.stPathSetting = Path.Combine(stDir, BddMod.NomFicSetting)
        ' The thread and default cultures are saved here and restored in Finally, so any culture
        ' the setup form sets does not carry into other tests.
        Dim oCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim oUICulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Dim oDefaults() As Globalization.CultureInfo = {Globalization.CultureInfo.DefaultThreadCurrentCulture, Globalization.CultureInfo.DefaultThreadCurrentUICulture}
        Try
            Using oForm As New GesFineNotify.F_Main
                ' As ModMain.Main starts it: the popup is the notifier's main form.
                GetType(GesFineNotify.F_Main).Assembly.GetType("GesFineNotify.ModMain").GetField("oFormMain", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, oForm)
                ' Run_WithDialogs passes the setup form that the menu item opens to the handler,
                ' which fills it in and presses OK.
                Dim shown As List(Of String) = Run_WithDialogs(
                    Sub() MenuItem(oForm, "ThemeMonitoring").PerformClick(),
                    Sub(oSetup As Form)
                        ' As the asserts below expect, NUD_TimerShowHistory's 40 is saved as
                        ' LiquidationInterval, NUD_LiquidationPeriod's 7 as TimerMainInterval and
                        ' CB_EnableSecurity as EnableGrowth.
                        CType(oSetup.Controls.Find("NUD_TimerShowHistory", True)(0), NumericUpDown).Value = 40
                        CType(oSetup.Controls.Find("NUD_LiquidationPeriod", True)(0), NumericUpDown).Value = 7
                        CType(oSetup.Controls.Find("CB_EnableSecurity", True)(0), CheckBox).Checked = True
                        CType(oSetup.Controls.Find("OK", True)(0), Button).PerformClick()
                    End Sub)
                Assert.Empty(shown)
            End Using
            Dim oSaved As New Xml.XmlDocument
            ' The file is read back from disk, not from memory, so the test proves that OK saved
            ' it.
            oSaved.Load(BddMod.stPathSetting)
            Assert.Equal(40, BddMod.GetXml_KeyInteger(oSaved, "LiquidationInterval", String.Empty))
            Assert.Equal(7, BddMod.GetXml_KeyInteger(oSaved, "TimerMainInterval", String.Empty))
            Assert.True(BddMod.GetXml_KeyBoolean(oSaved, "EnableGrowth", String.Empty))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oCulture
            Threading.Thread.CurrentThread.CurrentUICulture = oUICulture
            Globalization.CultureInfo.DefaultThreadCurrentCulture = oDefaults(0)
            Globalization.CultureInfo.DefaultThreadCurrentUICulture = oDefaults(1)
            ' Later tests must not write to this folder, which is deleted next.
            BddMod.stPathSetting = String.Empty
            SQLiteConnection.ClearAllPools()
            Directory.Delete(stDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' The daily import (on: its settings key, hidden: 1473716583) stores the rate that the quote server gives and leaves
    ''' the connection open; the tray menu's Setup then opens and its OK saves the settings.
    ''' </summary>
    <Fact>
    Public Sub SetupMenu_AfterTheDailyImport_OpensAndSaves()
        Dim stDir As String = UseNewDatabase()
        BddMod.stPathSetting = Path.Combine(stDir, BddMod.NomFicSetting)
        BddMod.SetXml_KeyValue("1473716583", True)
        Dim iPort As Integer
        ' Start_QuoteServer returns the listener and, through iPort, its port; the port goes into
        ' T_Source's URL so the import asks this local server, which Finally stops.
        Dim oServer As Net.HttpListener = Start_QuoteServer(iPort)
        Dim oCultures() As Globalization.CultureInfo = {Threading.Thread.CurrentThread.CurrentCulture, Threading.Thread.CurrentThread.CurrentUICulture,
                                                         Globalization.CultureInfo.DefaultThreadCurrentCulture, Globalization.CultureInfo.DefaultThreadCurrentUICulture}
        ' The source, its format and the managed currency as the main program's editors store them (the notifier has no screen for them).
        BddMod.ExecuteSQLNonQuery("INSERT INTO T_Format (iIdFormat, stName, iKind, bStartRow, iFieldSeparator) VALUES (1, 'Quotes', 1, 1, 0); " &
            "INSERT INTO T_FormatColumn (iIdFormat, iIndex, iColumn) VALUES (1, 0, 1), (1, 1, 17), (1, 2, 18); " &
            "INSERT INTO T_Source (iIdSource, stName, iSourceImportedData, stURL, stParametersString, iSourceMethod, iIdFormat) VALUES (1, 'Quote server', 5, 'http://127.0.0.1:" & iPort & "/', 'code={0}&from={1}&to={2}', 1, 1); " &
            "INSERT INTO T_SourceParameter (iIdSource, iIndex, iParameter) VALUES (1, 0, 1), (1, 1, 3), (1, 2, 4); " &
            "INSERT INTO TableCurrencyManaged (id_cy, id_cn, id_sd) VALUES ('USD', 840, '1');", BddMod.oConnection)
        Try
            Using oForm As New GesFineNotify.F_Main
                ' The popup is made the notifier's main form, as in the previous test.
                GetType(GesFineNotify.F_Main).Assembly.GetType("GesFineNotify.ModMain").GetField("oFormMain", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, oForm)
                ' Load_Notifications is invoked with False; any dialog it opens is closed, and
                ' only the stored rate is checked.
                RunClosingDialogs(Sub() GetType(GesFineNotify.F_Main).GetMethod("Load_Notifications", Hidden).Invoke(oForm, {False}))
                ' The expected rate is 1.42 plus the day of the month divided by 10000, to 6
                ' decimals: on the 15th, 1 + 0.42 + 0.0015 = 1.4215.
                Assert.Equal(1 + 42 / 100 + Date.Today.Day / 10000, CDbl(Scalar("SELECT Value FROM CurrencyValue WHERE IdCurrency = 'USD'")), 6)

                Dim shown As List(Of String) = Run_WithDialogs(Sub() MenuItem(oForm, "ThemeMonitoring").PerformClick(),
                                                               Sub(oSetup As Form)
                                                                   ' Only NUD_LiquidationPeriod is changed; its 6 must
                                                                   ' reach TimerMainInterval in the saved file even
                                                                   ' with the connection left open by the import.
                                                                   CType(oSetup.Controls.Find("NUD_LiquidationPeriod", True)(0), NumericUpDown).Value = 6
                                                                   CType(oSetup.Controls.Find("OK", True)(0), Button).PerformClick()
                                                               End Sub)
                Assert.Empty(shown)
            End Using
            Dim oSaved As New Xml.XmlDocument
            oSaved.Load(BddMod.stPathSetting)
            Assert.Equal(6, BddMod.GetXml_KeyInteger(oSaved, "TimerMainInterval", String.Empty))
        Finally
            oServer.Stop()
            Threading.Thread.CurrentThread.CurrentCulture = oCultures(0)
            Threading.Thread.CurrentThread.CurrentUICulture = oCultures(1)
            Globalization.CultureInfo.DefaultThreadCurrentCulture = oCultures(2)
            Globalization.CultureInfo.DefaultThreadCurrentUICulture = oCultures(3)
            BddMod.stPathSetting = String.Empty
            ' The import leaves the connection open, so it is closed before the pools are cleared
            ' and the folder deleted.
            BddMod.oConnection.Close()
            SQLiteConnection.ClearAllPools()
            Directory.Delete(stDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a private menu item of the form by name, for the menu tests' PerformClick calls.
    ''' </summary>
    Private Shared Function MenuItem(ByVal oForm As GesFineNotify.F_Main, ByVal stName As String) As ToolStripMenuItem
        Return CType(GetType(GesFineNotify.F_Main).GetProperty(stName, Hidden).GetValue(oForm), ToolStripMenuItem)
    End Function

    ''' <summary>The menu's "disable" item suspends the checks (setting and timer) and a second click resumes them.</summary>
    <Fact>
    Public Sub DisableMenu_SuspendsTheChecks_AndASecondClickResumesThem()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    Dim oTimer As Timer = CType(GetType(GesFineNotify.F_Main).GetProperty("TimClear", Hidden).GetValue(oForm), Timer)
                    ' Each click toggles: the first sets IsArchived and stops TimClear, the second
                    ' clears it and restarts TimClear at TimerMainInterval, 3 minutes = 180000 ms.
                    MenuItem(oForm, "PauseMonitoring").PerformClick()
                    Assert.True(BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsArchived", String.Empty))
                    Assert.False(oTimer.Enabled)
                    MenuItem(oForm, "PauseMonitoring").PerformClick()
                    Assert.False(BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, "IsArchived", String.Empty))
                    Assert.True(oTimer.Enabled)
                    Assert.Equal(3 * 60 * 1000, oTimer.Interval)
                End Using
            End Sub)
        Assert.Empty(shown)
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

    ''' <summary>The menu's "position" item shows the popup to be moved; dragging it saves its new place.</summary>
    <Fact>
    Public Sub PositionMenu_ThenDrag_SavesThePopupsNewPosition()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    ' TsmRefresh shows the popup so it can be dragged; its place before the drag
                    ' is the reference for the saved position.
                    MenuItem(oForm, "TsmRefresh").PerformClick()
                    Assert.True(oForm.Visible)
                    Dim oStart As Point = oForm.Location
                    ' OnMouseDown, OnMouseMove and OnMouseUp are Control's protected methods,
                    ' reached through Control's type with the private-instance flags.
                    Dim oMouse As Type = GetType(Control)
                    ' Down at (10, 10), moved to (30, 5) and released there: the drag is +20 in x
                    ' and −5 in y, so PositionX must be the start X + 20 and PositionY the start Y
                    ' − 5.
                    oMouse.GetMethod("OnMouseDown", Hidden).Invoke(oForm, {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
                    oMouse.GetMethod("OnMouseMove", Hidden).Invoke(oForm, {New MouseEventArgs(MouseButtons.Left, 0, 30, 5, 0)})
                    oMouse.GetMethod("OnMouseUp", Hidden).Invoke(oForm, {New MouseEventArgs(MouseButtons.Left, 1, 30, 5, 0)})
                    Assert.Equal(oStart.X + 20, BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "PositionX", String.Empty))
                    Assert.Equal(oStart.Y - 5, BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "PositionY", String.Empty))
                End Using
            End Sub)
        Assert.Empty(shown)
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

    ''' <summary>The menu's refresh item computes the notifications again (Load_Notifications) and shows the popup.</summary>
    <Fact>
    Public Sub RefreshMenu_ComputesTheNotificationsAndShowsThePopup()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    ' Actualiser runs the refresh; with no holder in the settings the label shows
                    ' msgNoHolderSelected.
                    MenuItem(oForm, "Actualiser").PerformClick()
                    Assert.True(oForm.Visible)
                    Assert.Equal(BddMod.oRM.GetString("msgNoHolderSelected"), CType(GetType(GesFineNotify.F_Main).GetProperty("LblSecteur", Hidden).GetValue(oForm), Label).Text)
                End Using
            End Sub)
        Assert.Empty(shown)
        ' Each table is removed only when present, as this test does not assert which tables the
        ' refresh loaded.
        For Each stTable As String In {"Notifications", "NotificationsHolder"}
            If BddMod.oDataSetMain.Tables.Contains(stTable) Then BddMod.oDataSetMain.Tables.Remove(stTable)
        Next
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

    ''' <summary>With a holder connected (the settings beside the database), the refresh lists that holder's notifications.</summary>
    <Fact>
    Public Sub RefreshMenu_WithAHolderConnected_ListsThatHoldersNotifications()
        Dim stDir As String = UseNewDatabase()
        ' Holder 1 is written both to memory and to the settings file beside the database before
        ' the form is built.
        BddMod.SetXml_KeyValue("Holder_IdHolder", 1)
        BddMod.XmlDocReference.Save(Path.Combine(stDir, BddMod.NomFicSetting))
        Dim oParam As New ParametersSQL
        ' The name is encrypted with the key from Get_StringId(0, Integer.MaxValue) and the
        ' password 'pw', which is also the stored PasswordCrypted.
        oParam.Add("@name", New GesFineClass.EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), "pw").EncryptData("Alice"))
        ' Three notifications: Id_Data 10 and 12 belong to holder 1 and 11 to holder 2, so holder
        ' 1's grid must show 2 rows.
        Assert.True(BddMod.ExecuteSQLNonQuery("INSERT INTO Holder (IdHolder, NameCrypted, PasswordCrypted) VALUES (1, @name, 'pw'); " &
            "INSERT INTO Notifications (Id_Data, Holder, dtDateNotification) VALUES (10, 1, '2024-05-01'), (11, 2, '2024-05-02'), (12, 1, '2024-05-03');", BddMod.oConnection, False, False, False, oParam))
        Dim stHolder As String = Nothing
        ' -1 marks a grid that was never read.
        Dim iRows As Integer = -1
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    MenuItem(oForm, "Actualiser").PerformClick()
                    stHolder = CType(GetType(GesFineNotify.F_Main).GetProperty("LblSecteur", Hidden).GetValue(oForm), Label).Text
                    iRows = CType(GetType(GesFineNotify.F_Main).GetProperty("DgvWait", Hidden).GetValue(oForm), DataGridView).RowCount
                End Using
            End Sub)
        Assert.Empty(shown)
        ' The label joins msgHolderSelected, a space and the decrypted name.
        Assert.Equal(BddMod.oRM.GetString("msgHolderSelected") & " Alice", stHolder)
        Assert.Equal(2, iRows)
        For Each stTable As String In {"Notifications", "NotificationsHolder", "HolderData"}
            If BddMod.oDataSetMain.Tables.Contains(stTable) Then BddMod.oDataSetMain.Tables.Remove(stTable)
        Next
        ' The connection is closed before the pools are cleared so the folder can be deleted.
        BddMod.oConnection.Close()
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

    <Fact>
    Public Sub AddNotificationGeneric_StoresTheNotificationAndReturnsItsId()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    Dim oNotification As New BddMod.Notification With {.iIdHolder = 2, .iIdReference = 7, .dDateReference = New Date(2024, 5, 1),
                        .dcValueReference = 12.5D, .oType = BddMod.NotificationType.BalanceTooLow, .stTitle = "Account's balance", .stText = "Below 100",
                        .dTime = New Date(2024, 5, 1, 9, 30, 0)}
                    ' AddNotificationGeneric is private and returns the new row's id, which must
                    ' be positive.
                    Dim iId As Integer = CInt(GetType(GesFineNotify.F_Main).GetMethod("AddNotificationGeneric", Hidden).Invoke(oForm, {oNotification}))

                    Assert.True(iId > 0)
                    ' The row is read back from Tnotification by that id into a temporary table,
                    ' which is removed at once so the shared data set keeps no trace of it.
                    BddMod.LoadTableBddInTableDts("NotifyTests", "SELECT * FROM Tnotification WHERE id = " & iId)
                    Dim oRow As DataRow = BddMod.oDataSetMain.Tables("NotifyTests").Rows(0)
                    BddMod.oDataSetMain.Tables.Remove("NotifyTests")
                    Assert.Equal("Account's balance", oRow("title"))
                    ' value_reference and id_holder must hold what the notification carried: 12.5
                    ' and holder 2, alongside its title.
                    Assert.Equal(12.5, CDbl(oRow("value_reference")))
                    Assert.Equal(2, CInt(oRow("id_holder")))
                End Using
            End Sub)
        Assert.Empty(shown)
        BddMod.oConnection.Close()
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

End Class
