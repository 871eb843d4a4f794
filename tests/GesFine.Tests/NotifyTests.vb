Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection
Imports GesFineBdd
Imports Xunit

' The tray notifier (011_GesFineNotify): its check timer pops the window up and hides it, and it stores notifications.
Public Class NotifyTests

    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ' A database built from the schema, with the settings file beside it, and the popup's timings (F_Setup's keys).
    Private Shared Function UseNewDatabase() As String
        Dim stDir As String = Path.Combine(Path.GetTempPath(), "GesFineNotifyTests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(stDir)
        BddMod.stPathFileDB = Path.Combine(stDir, "GesFine.db")
        BddMod.oConnection = New SQLiteConnection(BddMod.Get_ConnectionString(BddMod.stPathFileDB))
        Assert.True(BddMod.ExecuteBuildDataBase(String.Empty, BddMod.oConnection))
        BddMod.oConnection.Close()
        File.WriteAllText(Path.Combine(stDir, BddMod.NomFicSetting), BddMod.LineEnde)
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
                    Dim oTick As MethodInfo = GetType(GesFineNotify.F_Main).GetMethod("oTimer_Tick", Hidden)
                    Dim oTimer As Timer = CType(GetType(GesFineNotify.F_Main).GetProperty("TimClear", Hidden).GetValue(oForm), Timer)
                    oTick.Invoke(oForm, {Nothing, EventArgs.Empty})
                    Assert.True(oForm.Visible)
                    Assert.Equal(0.99, oForm.Opacity, 2)
                    Assert.Equal(25 * 1000, oTimer.Interval)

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
                    GetType(GesFineNotify.F_Main).GetMethod("pn_Move_MouseUp", Hidden).Invoke(oForm, {Nothing, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
                    Assert.True(oForm.Visible)
                    Assert.Equal(BddMod.oRM.GetString("msgNoHolderSelected"), CType(GetType(GesFineNotify.F_Main).GetProperty("LblSecteur", Hidden).GetValue(oForm), Label).Text)
                    Assert.Equal(0, CType(GetType(GesFineNotify.F_Main).GetProperty("DgvWait", Hidden).GetValue(oForm), DataGridView).RowCount)
                End Using
            End Sub)
        Assert.Empty(shown)
        BddMod.oDataSetMain.Tables.Remove("Notifications")
        BddMod.oDataSetMain.Tables.Remove("NotificationsHolder")
        SQLiteConnection.ClearAllPools()
        Directory.Delete(stDir, True)
    End Sub

    <Fact>
    Public Sub ConnexionCheck_WithoutDatabase_IsFalseAndLeavesTheConnectionOnNoFile()
        BddMod.oConnection = New SQLiteConnection
        BddMod.stPathFileDB = Path.Combine(Path.GetTempPath(), "GesFineNotifyTests_missing.db")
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

    <Fact>
    Public Sub AddNotificationGeneric_StoresTheNotificationAndReturnsItsId()
        Dim stDir As String = UseNewDatabase()
        Dim shown As List(Of String) = RunClosingDialogs(
            Sub()
                Using oForm As New GesFineNotify.F_Main
                    Dim oNotification As New BddMod.Notification With {.iIdHolder = 2, .iIdReference = 7, .dDateReference = New Date(2024, 5, 1),
                        .dcValueReference = 12.5D, .oType = BddMod.NotificationType.BalanceTooLow, .stTitle = "Account's balance", .stText = "Below 100",
                        .dTime = New Date(2024, 5, 1, 9, 30, 0)}
                    Dim iId As Integer = CInt(GetType(GesFineNotify.F_Main).GetMethod("AddNotificationGeneric", Hidden).Invoke(oForm, {oNotification}))

                    Assert.True(iId > 0)
                    BddMod.LoadTableBddInTableDts("NotifyTests", "SELECT * FROM Tnotification WHERE id = " & iId)
                    Dim oRow As DataRow = BddMod.oDataSetMain.Tables("NotifyTests").Rows(0)
                    BddMod.oDataSetMain.Tables.Remove("NotifyTests")
                    Assert.Equal("Account's balance", oRow("title"))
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
