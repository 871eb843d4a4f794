Imports System.Data.SQLite
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' What the select panels' tests share: a new database with the program's schema, the holder panel that says which
''' holder is ticked, the panel shown in a host form, and the answering of the modal dialogs the panels open.
''' </summary>
Friend Module SelectFixture

    Friend Const C_HOLDER As Integer = 7

    ''' <summary>
    ''' A new database file with the schema, as the connection of the program; the plug-in table of the run folder with
    ''' the holder panel made (the test class calls Update_PluginReset when done).
    ''' </summary>
    Friend Sub New_Database()
        If oConnection IsNot Nothing Then oConnection.Close()
        Dim stFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "GesFineSelect_" & Guid.NewGuid.ToString("N") & ".db")
        oConnection = New SQLiteConnection(Get_ConnectionString(stFile))
        Assert.True(ExecuteBuildDataBase(String.Empty, oConnection))
        Load_PluginTable()
        Set_PluginMade(C_PLUGIN_HOLDER, New_HolderPanel())
    End Sub

    Private oHolderHost As Form

    ''' <summary>The holder panel (035) as the main window shows it, with the holder C_HOLDER (no password) ticked.</summary>
    Private Function New_HolderPanel() As SelectHolder.PluginClass
        If oHolderHost IsNot Nothing Then oHolderHost.Dispose()
        SelectHolderTests.Add_Holder(C_HOLDER, "Holder", String.Empty)
        Dim oPanel As New SelectHolder.PluginClass
        oHolderHost = Show_Plugin(oPanel)
        Quiet(Sub() oPanel.LoadDataAll(0))
        Dim oTree As TreeView = CType(oPanel.ReturnControlOfItems(), TreeView)
        Quiet(Sub() oTree.Nodes.Cast(Of TreeNode).First(Function(n) CType(n.Tag, Holder).iIdHolder = C_HOLDER).Checked = True)
        Return oPanel
    End Function

    ''' <summary>The plug-in object of the key in the plug-in table, as Get_Plugin keeps it once made.</summary>
    Friend Sub Set_PluginMade(ByVal stKey As String, ByVal oPlugin As PluginUIInterface.IPlugin)
        Dim oRow As DataRow = Get_PluginTable().Rows.Find(stKey)
        If oRow Is Nothing Then oRow = Get_PluginTable().Rows.Add(stKey, 0, "", "", 0, "", "", Nothing, 0)
        oRow(C_COLUMN_PLUGIN_OBJECT) = oPlugin
    End Sub

    ''' <summary>Runs oAction; it must show no message (one shown is closed and fails the test).</summary>
    Friend Sub Quiet(ByVal oAction As Action)
        Assert.Empty(Run_WithDialogs(oAction))
    End Sub

    Friend Function Encrypt(ByVal iKey As Integer, ByVal stText As String) As String
        Return New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iKey, Integer.MaxValue)).EncryptData(stText)
    End Function

    Friend Function Scalar(ByVal stSQL As String) As Object
        Using oCommand As New SQLiteCommand(stSQL, oConnection)
            Return oCommand.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The plug-in form shown in a host window (its panels need a handle).</summary>
    Friend Function Show_Plugin(ByVal oPlugin As PluginUIInterface.IPlugin) As Form
        Dim oHost As New Form With {.Size = New Size(300, 500)}
        oHost.Controls.Add(oPlugin.ReturnPlugin())
        oPlugin.ReturnPlugin().Dock = DockStyle.Fill
        oHost.Show()
        Application.DoEvents()
        Return oHost
    End Function

    Friend Function Find(Of T As Control)(ByVal oParent As Control, ByVal stName As String) As T
        Return CType(oParent.Controls.Find(stName, True)(0), T)
    End Function

    ''' <summary>The quote server of stubs/quote-server started on a free loopback port, which iPort is given.</summary>
    Friend Function Start_QuoteServer(ByRef iPort As Integer) As Net.HttpListener
        Dim oPort As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oPort.Start()
        iPort = CType(oPort.LocalEndpoint, Net.IPEndPoint).Port
        oPort.Stop()
        Return QuoteServer.QuoteServer.Start(iPort)
    End Function

    ''' <summary>
    ''' Runs oAction while the dialogs it opens are answered in turn by aoAnswers (each gets the dialog form); a
    ''' dialog left over, or any other message, is closed and its text returned.
    ''' </summary>
    Friend Function Run_WithDialogs(ByVal oAction As Action, ParamArray aoAnswers() As Action(Of Form)) As List(Of String)
        Dim oUnexpected As New List(Of String)
        Dim oQueue As New Queue(Of Action(Of Form))(aoAnswers)
        Dim oOpen As New List(Of Form)
        For Each oForm As Form In Application.OpenForms
            oOpen.Add(oForm)
        Next
        Dim oLast As Form = Nothing
        Dim iWait As Integer = 0
        Using oTimer As New Timer With {.Interval = 150}
            ' Each answer runs posted (not in the tick), so that a dialog it opens in turn is answered too; a form
            ' is answered again only after another one was.
            AddHandler oTimer.Tick, Sub()
                                        Dim oDialog As Form = Nothing
                                        For Each oForm As Form In Application.OpenForms
                                            If oForm.Modal AndAlso Not oOpen.Contains(oForm) AndAlso oForm.Visible Then oDialog = oForm
                                        Next
                                        If oDialog Is Nothing Then Exit Sub
                                        If oDialog Is oLast Then
                                            ' A dialog still open 3 s after its answer is left over.
                                            iWait += 1
                                            If iWait < 20 Then Exit Sub
                                            oQueue.Clear()
                                        End If
                                        oLast = oDialog
                                        iWait = 0
                                        If oQueue.Count > 0 Then
                                            Dim oAnswer As Action(Of Form) = oQueue.Dequeue()
                                            oDialog.BeginInvoke(Sub() oAnswer(oDialog))
                                        Else
                                            oUnexpected.Add(String.Join(" ", Get_Texts(oDialog)))
                                            oDialog.BeginInvoke(Sub() oDialog.Close())
                                        End If
                                    End Sub
            oTimer.Start()
            oAction()
            oTimer.Stop()
        End Using
        Return oUnexpected
    End Function

    ''' <summary>A choice in a grid's combo cell as a user makes it: the cell clicked, its editor opened, a line chosen, the cell left.</summary>
    Friend Sub Choose(ByVal oCell As DataGridViewCell, ByVal oChoice As Action(Of ComboBox))
        oCell.DataGridView.Focus()
        oCell.DataGridView.CurrentCell = oCell
        ' Under Mono a grid that has just got the focus goes back to its first cell: the cell is made current again.
        If oCell.DataGridView.CurrentCell.ColumnIndex <> oCell.ColumnIndex Then oCell.DataGridView.CurrentCell = oCell
        oCell.DataGridView.BeginEdit(False)
        oChoice(CType(oCell.DataGridView.EditingControl, ComboBox))
        Assert.True(oCell.DataGridView.EndEdit())
    End Sub

    Private Function Get_Texts(ByVal oControl As Control) As IEnumerable(Of String)
        Return {oControl.Text}.Concat(oControl.Controls.Cast(Of Control).SelectMany(Function(c) Get_Texts(c)))
    End Function

    ''' <summary>Presses the button of the message box that gives eResult.</summary>
    Friend Function Answer(ByVal eResult As DialogResult) As Action(Of Form)
        Return Sub(oForm) Get_Buttons(oForm).First(Function(b) b.DialogResult = eResult).PerformClick()
    End Function

    Private Function Get_Buttons(ByVal oControl As Control) As IEnumerable(Of Button)
        Return oControl.Controls.OfType(Of Button).Concat(oControl.Controls.Cast(Of Control).SelectMany(Function(c) Get_Buttons(c)))
    End Function


End Module

Public Class SelectLoanTests
    Implements IDisposable

    Private ReadOnly oPlugin As New SelectLoan.PluginClass
    Private ReadOnly oHost As Form

    Public Sub New()
        New_Database()
        Add_Loan("Car", 1, True)
        Add_Loan("House", 2, False)
        Add_Loan("Other holder's", 3, False, C_HOLDER + 1)
        oHost = Show_Plugin(oPlugin)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oHost.Dispose()
        Update_PluginReset()
    End Sub

    ''' <summary>A loan written as the loan dialog writes it (view Ln), its mode row ticked when bSelect.</summary>
    Private Shared Sub Add_Loan(ByVal stName As String, ByVal iNPer As Integer, ByVal bSelect As Boolean, Optional ByVal iIdHolder As Integer = C_HOLDER)
        Dim oParam As New ParametersSQL
        oParam.Add("@IdHolder", iIdHolder, DbType.Int64)
        oParam.Add("@NameCrypted", Encrypt(iIdHolder, stName), DbType.String)
        oParam.Add("@nPer", iNPer, DbType.Int64)
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Ln VALUES(NULL, 0, 1, @IdHolder, 1, @NameCrypted, 3.5, @nPer, 1000, 0, 0, 0, NULL, NULL, NULL)", oConnection, False, False, True, oParam))
        If bSelect Then ExecuteSQLNonQuery("UPDATE T_LoanMode SET fSelect = 1 WHERE iIdLoan = (SELECT MAX(iIdLoan) FROM T_Loan)", oConnection, False)
    End Sub

    Private ReadOnly Property Tree As TreeView
        Get
            Return CType(oPlugin.ReturnControlOfItems(), TreeView)
        End Get
    End Property

    Private Sub Click(ByVal stButton As String)
        Find(Of ToolStrip)(oHost, "Tool_Ln").Items(stButton).PerformClick()
    End Sub

    <Fact>
    Public Sub Load_ListsTheTickedHoldersLoansInTheirOrder_AndTheHostReadsTheTickedOne()
        Quiet(Sub() oPlugin.LoadDataAll(0))

        Assert.Equal({"Car", "House"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.True(Tree.Nodes(0).Checked)
        Assert.False(Tree.Nodes(1).Checked)
        Dim stChecked As String = Nothing
        Dim oLoan As Loan = CType(oPlugin.ReturnCheckedItem(stChecked), Loan)
        Assert.Equal("Car", oLoan.stNameDecrypted)
        Assert.Equal(oLoan.iIdLoan & "#Checked", stChecked)
    End Sub

    <Fact>
    Public Sub ApplyParameters_TicksTheListedLoan()
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Dim iHouse As Integer = CType(Tree.Nodes(1).Tag, Loan).iIdLoan

        Quiet(Sub() oPlugin.ApplyParameters("Loan/" & iHouse & "|Checked"))

        Assert.False(Tree.Nodes(0).Checked)
        Assert.True(Tree.Nodes(1).Checked)
        Assert.Equal(CLng(iHouse), Scalar("SELECT iIdLoan FROM T_LoanMode WHERE fSelect = 1 AND ID_Module = " & C_HOLDER))
    End Sub

    <Fact>
    Public Sub Tick_KeepsOneTickedLoanInTheDatabase()
        Quiet(Sub() oPlugin.LoadDataAll(0))

        Quiet(Sub() Tree.Nodes(1).Checked = True)

        Assert.False(Tree.Nodes(0).Checked)
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM T_LoanMode WHERE fSelect = 1 AND ID_Module = " & C_HOLDER))
        Assert.Equal(CLng(CType(Tree.Nodes(1).Tag, Loan).iIdLoan), Scalar("SELECT iIdLoan FROM T_LoanMode WHERE fSelect = 1 AND ID_Module = " & C_HOLDER))
    End Sub

    ''' <summary>Fills the loan dialog: name, amount, months; OK.</summary>
    Private Shared Function Fill_LoanForm(ByVal stName As String, ByVal dcPV As Decimal, ByVal iNPer As Integer) As Action(Of Form)
        Return Sub(oForm)
                   Find(Of TextBox)(oForm, "LoanNameBox").Text = stName
                   Find(Of NumericUpDown)(oForm, "NUD_PV").Value = dcPV
                   Find(Of NumericUpDown)(oForm, "PeriodCountInput").Value = iNPer
                   Find(Of Button)(oForm, "ConfirmButton").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Add_WritesTheLoanForTheTickedHolder_AndTicksItsNewNode()
        Quiet(Sub() oPlugin.LoadDataAll(0))

        Assert.Empty(Run_WithDialogs(Sub() Click("Btn_Ln_Add"), Fill_LoanForm("Boat", 5000, 24)))

        Dim oNode As TreeNode = Tree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Boat")
        Dim oLoan As Loan = CType(oNode.Tag, Loan)
        Assert.True(oNode.Checked)
        Assert.Equal(Encrypt(C_HOLDER, "Boat"), Scalar("SELECT stName FROM T_Loan WHERE iIdHolder = " & C_HOLDER & " AND iIdLoan = " & oLoan.iIdLoan))
        Assert.Equal(24L, Scalar("SELECT iNPer FROM T_Loan WHERE iIdLoan = " & oLoan.iIdLoan))
        Assert.Equal(3L, Scalar("SELECT iSort FROM T_Loan WHERE iIdLoan = " & oLoan.iIdLoan))
    End Sub

    <Fact>
    Public Sub Modify_ShowsTheSelectedLoan_AndWritesItBack()
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Tree.SelectedNode = Tree.Nodes(1)
        Dim stShown As String = Nothing

        Assert.Empty(Run_WithDialogs(Sub() Click("Btn_Ln_Modify"),
                                     Sub(oForm)
                                         stShown = Find(Of TextBox)(oForm, "LoanNameBox").Text
                                         Fill_LoanForm("Flat", 2000, 12)(oForm)
                                     End Sub))

        Assert.Equal("House", stShown)
        Assert.Equal("Flat", Tree.Nodes(1).Text)
        Dim iIdLoan As Integer = CType(Tree.Nodes(1).Tag, Loan).iIdLoan
        Assert.Equal(Encrypt(C_HOLDER, "Flat"), Scalar("SELECT stName FROM T_Loan WHERE iIdLoan = " & iIdLoan))
        Assert.Equal(12L, Scalar("SELECT iNPer FROM T_Loan WHERE iIdLoan = " & iIdLoan))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheLoanAfterTheQuestion_AndClosesTheGapInTheOrder()
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Tree.SelectedNode = Tree.Nodes(0)

        Assert.Empty(Run_WithDialogs(Sub() Tree.ContextMenuStrip.Items("TSMI_Ln_Delete").PerformClick(), Answer(DialogResult.Yes)))

        Assert.Equal({"House"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM T_Loan WHERE iIdHolder = " & C_HOLDER))
        Assert.Equal(1L, Scalar("SELECT iSort FROM T_Loan WHERE iIdHolder = " & C_HOLDER))
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM T_LoanMode WHERE ID_Module = " & C_HOLDER))
    End Sub

    <Fact>
    Public Sub Down_MovesTheLoanInTheTreeAndInTheStoredOrder()
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Tree.SelectedNode = Tree.Nodes(0)

        Quiet(Sub() Click("Btn_Ln_Down"))

        Assert.Equal({"House", "Car"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Assert.Equal({"House", "Car"}, Tree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
    End Sub

    <Fact>
    Public Sub NameOfAnotherLoan_IsRefusedInTheDialog()
        Quiet(Sub() oPlugin.LoadDataAll(0))
        Dim stAfter As String = Nothing

        Dim oLeft As List(Of String) = Run_WithDialogs(Sub() Click("Btn_Ln_Add"),
                                                       Sub(oForm)
                                                           Dim oBox As TextBox = Find(Of TextBox)(oForm, "LoanNameBox")
                                                           oBox.Focus()
                                                           oBox.Text = "house"
                                                           Find(Of NumericUpDown)(oForm, "NUD_PV").Focus()
                                                       End Sub,
                                                       Answer(DialogResult.OK),
                                                       Sub(oForm)
                                                           stAfter = Find(Of TextBox)(oForm, "LoanNameBox").Text
                                                           Find(Of Button)(oForm, "CancelButton").PerformClick()
                                                       End Sub)

        Assert.Empty(oLeft)
        Assert.Equal(String.Empty, stAfter)
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM T_Loan WHERE iIdHolder = " & C_HOLDER))
    End Sub

End Class
