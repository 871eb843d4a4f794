Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The security transactions (026): the plug-in as the registry gives it shows the transactions of the holder's
''' accounts in its grid; a buy, a sell (OpenForm1) or a coupon (OpenForm3) entered in its dialogs is saved to
''' TransactionSecurityOrigin; its toolbar modifies (the buy/sell dialog) and deletes the selected transaction;
''' OpenForm2 opens the option dialog.
''' </summary>
Public Class MainSecurityTSTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with a new database. It
    ''' holds account 1 of holder C_HOLDER and security 5, coded ACME, which the dialogs select by
    ''' its text.
    ''' </summary>
    Public Sub New()
        New_Database()
        ' Resetting the settings document to an empty root keeps values written by an earlier test
        ' from reaching this one.
        XmlDocReference.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?><GesFine />")
        Dim oParam As New ParametersSQL
        ' The account column receives the encrypted form of "Broker", made with two ids from
        ' Get_StringId.
        oParam.Add("@name", New GesFineClass.EncryptData(Get_StringId(), Get_StringId()).EncryptData("Broker"))
        ' ExecuteSQLNonQuery returns whether the statements ran, so a failed insert stops the test
        ' here.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage) VALUES (1, " & C_HOLDER & ", @name, 1);" &
                                       "INSERT INTO tblSecurity (SecurityID, Code) VALUES (5, 'ACME');", oConnection, False, False, False, oParam))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose after each test, so the plug-in reset runs between every two tests.
        Update_PluginReset()
    End Sub

    Private Shared Function Get_TSOPlugin() As PluginUIInterface.IPlugin
        ' Each call asks Get_Plugin anew, so a test gets the plug-in as the registry gives it.
        Return CType(Get_Plugin("MainSecurityTS", True), PluginUIInterface.IPlugin)
    End Function

    <Fact>
    Public Sub Plugin_ShowsTheTransactionsOfTheDatabaseInItsGrid()
        ' A buy row (Status 1) of 10 shares at 25 on account 1, with the amount stored as a
        ' payment of -250.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, DateDetachment, NbSecurity, Value, Amount) VALUES (5, 1, 1, '2026-01-02', 10, 25, -250)", oConnection, False, False, False))
        Dim oHost As Form = Nothing
        ' Quiet wraps the display, so the window shown while the plug-in loads does not stop the
        ' test.
        Quiet(Sub() oHost = Show_Plugin(Get_TSOPlugin()))
        Using oHost
            Dim oGrid As DataGridView = Find(Of DataGridView)(oHost, "DataGrid_TypeDuree")
            ' The grid shows exactly the one inserted row, and its bound DataRowView gives back
            ' its quantity of 10.
            Assert.Equal(1, oGrid.Rows.Count)
            Assert.Equal(10D, CDec(CType(oGrid.Rows(0).DataBoundItem, DataRowView)("NbSecurity")))
        End Using
    End Sub

    <Fact>
    Public Sub Buy_EnteredInTheDialog_IsSaved()
        Dim stMessage As String = Nothing
        ' After the save, the one message is the stop at the hidden table name of the id read-back (ids 1302231824,
        ' 1302231933); then the dialog is closed.
        Assert.Empty(Enter_BuySell(False, 10, 25, 250, Sub(oForm)
                                                           ' For each top-level control of the window, this
                                                           ' joins the Text of its direct children and then its
                                                           ' own, two levels deep, into one string.
                                                           stMessage = String.Join(" ", oForm.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.Cast(Of Control)().Concat({c})).Select(Function(c) c.Text))
                                                           oForm.Close()
                                                       End Sub, Sub(oForm) oForm.Close()))
        Assert.Contains("1302231933", stMessage)
        ' Single fails unless exactly one row was saved.
        Dim oRow As DataRow = Get_Rows().Single()
        ' The saved row takes security 5 and account 1 from the dialog. It has Status Buy and Kind
        ' Cash, although the test never chooses a kind.
        Assert.Equal({5, 1, CInt(TSStatus.Buy), CInt(TSKind.Cash)}, {CInt(oRow("IdSecurityStock")), CInt(oRow("IdAccount")), CInt(oRow("Status")), CInt(oRow("Kind"))})
        ' An amount of 250 was entered, but it is stored as -250: a buy of 10 at 25 is saved as
        ' money paid out.
        Assert.Equal({10D, 25D, -250D}, {CDec(oRow("NbSecurity")), CDec(oRow("Value")), CDec(oRow("Amount"))})
    End Sub

    ''' <summary>Enters a buy or a sell of the security ACME in the dialog and presses its button; aoAfter answers what follows.</summary>
    Private Shared Function Enter_BuySell(ByVal bSell As Boolean, ByVal dcNb As Decimal, ByVal dcPrice As Decimal, ByVal dcAmount As Decimal, ParamArray aoAfter() As Action(Of Form)) As List(Of String)
        ' oEnter always answers the first window, the buy/sell dialog. The caller's callbacks, in
        ' aoAfter, answer the windows that follow the button.
        Dim oEnter As Action(Of Form) = Sub(oForm)
                                            Find(Of RadioButton)(oForm, If(bSell, "RadioSell", "RadioBuy")).Checked = True
                                            Dim oSecurity As ComboBox = Find(Of ComboBox)(oForm, "cbx_ItemType")
                                            ' FindStringExact returns -1 when ACME is not listed.
                                            ' That would leave no security selected rather than
                                            ' throw.
                                            oSecurity.SelectedIndex = oSecurity.FindStringExact("ACME")
                                            ' udc_totalqty takes the quantity, udc_iceberg the
                                            ' unit price and nud_stpprice the total amount. A
                                            ' NumericUpDown throws ArgumentOutOfRangeException for
                                            ' a value outside its Minimum and Maximum.
                                            Find(Of NumericUpDown)(oForm, "udc_totalqty").Value = dcNb
                                            Find(Of NumericUpDown)(oForm, "udc_iceberg").Value = dcPrice
                                            Find(Of NumericUpDown)(oForm, "nud_stpprice").Value = dcAmount
                                            Find(Of Button)(oForm, "btn_buy").PerformClick()
                                        End Sub
        ' OpenForm1 opens in add mode with no owner handle. Its one argument is a new transaction
        ' that carries only account 1.
        Return Run_WithDialogs(Sub() Get_TSOPlugin().OpenForm1(FormType.FTAdd, IntPtr.Zero, New Object() {New TransactionSecurityOrigin With {.iIdAccount = 1}}),
                               {oEnter}.Concat(aoAfter).ToArray())
    End Function

    Private Shared Function Get_Rows() As DataRow()
        ' The rows are ordered by Id, so Last() is the most recently saved transaction. The
        ' TSO_Test table of oDataSetMain is filled again on each call.
        LoadTableBddInTableDts("TSO_Test", "SELECT * FROM TransactionSecurityOrigin ORDER BY Id", oConnection, oDataSetMain, Nothing)
        Return oDataSetMain.Tables("TSO_Test").Rows.Cast(Of DataRow).ToArray()
    End Function

    <Fact>
    Public Sub Sell_OfSharesHeld_IsSavedWithAPositiveAmount()
        ' An earlier buy of 10 shares gives account 1 a holding, so selling 4 of them is allowed.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, DateDetachment, NbSecurity, Value, Amount) VALUES (5, 1, 1, 1, '2026-01-02 12:00:00', 10, 25, -250)", oConnection, False, False, False))
        ' Two Close callbacks answer whatever windows follow the button, so the test checks only
        ' the saved row.
        Enter_BuySell(True, 4, 30, 120, Sub(oForm) oForm.Close(), Sub(oForm) oForm.Close())
        Dim oRow As DataRow = Get_Rows().Last()
        ' The sell is stored with Status Sell and a positive amount: 4 shares at 30 bring in 120.
        Assert.Equal({CInt(TSStatus.Sell), 4, 120}, {CInt(oRow("Status")), CInt(oRow("NbSecurity")), CInt(oRow("Amount"))})
    End Sub

    <Fact>
    Public Sub Buy_WithoutQuantity_IsRefusedWithAMessage()
        Dim bMessage As Boolean
        Enter_BuySell(False, 0, 25, 250, Sub(oForm)
                                             ' The second window is not the buy/sell dialog, so
                                             ' the quantity of 0 raised a separate message.
                                             bMessage = TypeOf oForm IsNot MainSecurityTS.F_TSOBuySell
                                             oForm.Close()
                                         End Sub, Sub(oForm) oForm.Close())
        Assert.True(bMessage)
        ' The refused buy writes no row.
        Assert.Empty(Get_Rows())
    End Sub

    <Fact>
    Public Sub Sell_OfMoreSharesThanHeld_IsRefused()
        ' With no earlier buy, account 1 holds no shares, so selling 4 is refused and nothing is
        ' written.
        Enter_BuySell(True, 4, 30, 120, Sub(oForm) oForm.Close(), Sub(oForm) oForm.Close())
        Assert.Empty(Get_Rows())
    End Sub

    <Fact>
    Public Sub Coupon_EnteredInTheDialog_IsSavedWithItsCashMovement()
        ' The coupon needs a holding of ACME, so 10 shares bought earlier are inserted first.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, DateDetachment, NbSecurity, Value, Amount) VALUES (5, 1, 1, 1, '2026-01-02 12:00:00', 10, 25, -250)", oConnection, False, False, False))
        ' The second element of the argument array, TCLinkType.TypeInFromTSC, goes with the
        ' transaction to OpenForm3.
        Dim astLeft As List(Of String) = Run_WithDialogs(
            Sub() Get_TSOPlugin().OpenForm3(FormType.FTAdd, IntPtr.Zero, New Object() {New TransactionSecurityOrigin With {.iIdAccount = 1}, TCLinkType.TypeInFromTSC}),
            Sub(oForm)
                Dim oSecurity As ComboBox = Find(Of ComboBox)(oForm, "CB_Security")
                oSecurity.SelectedIndex = oSecurity.FindStringExact("ACME")
                Find(Of NumericUpDown)(oForm, "NUD_NbSecurity").Value = 10
                Find(Of NumericUpDown)(oForm, "NUD_Amount").Value = 15
                Find(Of Button)(oForm, "OK").PerformClick()
                oForm.Close()
            End Sub)
        Assert.Empty(astLeft)
        Dim oRow As DataRow = Get_Rows().Last()
        ' The coupon is saved as a new row with Status Delayed, 10 shares and an amount of 15.
        Assert.Equal({CInt(TSStatus.Delayed), 10, 15}, {CInt(oRow("Status")), CInt(oRow("NbSecurity")), CInt(oRow("Amount"))})
        Dim oAmount As Object = Nothing
        ' Its cash movement is the [transaction] row on account 1 whose iIdLinkTransaction is the
        ' coupon's Id, and that row carries the same 15.
        Assert.True(ExecuteSQLScalar("SELECT dcAmount FROM [transaction] WHERE idAccount = 1 AND iIdLinkTransaction = " & CInt(oRow("Id")), oConnection, oAmount, False))
        Assert.Equal(15D, CDec(oAmount))
    End Sub

    <Fact>
    Public Sub Coupon_OfAnotherKindThanTheSecuritysTransactions_IsRefused()
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, DateDetachment, NbSecurity, Value, Amount) VALUES (5, 1, 1, 1, '2026-01-02 12:00:00', 10, 25, -250)", oConnection, False, False, False))
        Dim bRefused As Boolean
        ' The dialog opens with no security: the one chosen in it, whose transactions are of kind Cash, decides.
        Run_WithDialogs(
            Sub() Get_TSOPlugin().OpenForm3(FormType.FTAdd, IntPtr.Zero, New Object() {New TransactionSecurityOrigin With {.iIdAccount = 1}, TCLinkType.TypeInFromTSC}),
            Sub(oForm)
                Dim oSecurity As ComboBox = Find(Of ComboBox)(oForm, "CB_Security")
                oSecurity.SelectedIndex = oSecurity.FindStringExact("ACME")
                ' The kinds offered: Cash, Option, CashSpent.
                Find(Of ComboBox)(oForm, "CB_Kind").SelectedIndex = 1
                Find(Of NumericUpDown)(oForm, "NUD_NbSecurity").Value = 10
                Find(Of NumericUpDown)(oForm, "NUD_Amount").Value = 15
                Find(Of Button)(oForm, "OK").PerformClick()
                oForm.Close()
            End Sub,
            Sub(oForm)
                ' When a window other than the coupon dialog follows the OK button, it is taken as
                ' the refusal.
                bRefused = TypeOf oForm IsNot MainSecurityTS.F_TSOAddCoupon
                oForm.Close()
            End Sub)
        Assert.True(bRefused)
        ' Only the inserted buy remains, so the refused coupon wrote nothing.
        Assert.Single(Get_Rows())
    End Sub

    <Fact>
    Public Sub Delete_FromTheToolbar_RemovesTheSelectedTransaction()
        ' Two rows: a buy of 10 (Status 1) and then a sell of 4 (Status 2).
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, DateDetachment, NbSecurity, Value, Amount) VALUES (5, 1, 1, 1, '2026-01-02 12:00:00', 10, 25, -250), (5, 1, 2, 1, '2026-01-03 12:00:00', 4, 30, 120)", oConnection, False, False, False))
        Dim oHost As Form = Nothing
        Quiet(Sub() oHost = Show_Plugin(Get_TSOPlugin()))
        Using oHost
            Dim oGrid As DataGridView = Find(Of DataGridView)(oHost, "DataGrid_TypeDuree")
            ' Setting CurrentCell on the second grid row selects the sell, the row that the delete
            ' button acts on.
            oGrid.CurrentCell = oGrid.Rows(1).Cells(oGrid.Columns("NbSecurity").Index)
            Dim oToolStrip As ToolStrip = Find(Of ToolStrip)(oHost, "ToolStrip")
            ' Answer(DialogResult.Yes) confirms the deletion prompt, and no other window may be
            ' left.
            Assert.Empty(Run_WithDialogs(Sub() oToolStrip.Items("ToolStripButton_Supprim").PerformClick(), Answer(DialogResult.Yes)))
            Assert.Equal(1, oGrid.Rows.Count)
        End Using
        ' Both the grid and the table are down to the buy, so only the selected sell was removed.
        Assert.Equal({CInt(TSStatus.Buy)}, Get_Rows().Select(Function(oRow) CInt(oRow("Status"))).ToArray())
    End Sub

    <Fact>
    Public Sub Modify_FromTheToolbar_OpensTheBuySellDialogOnTheSelectedTransaction()
        ' Besides quantity and price, the row carries a payment type (TSPayment 3) and a receipt
        ' date.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, TSPayment, DateDetachment, DateReceipt, NbSecurity, Value, Amount) VALUES (5, 1, 1, 1, 3, '2026-01-02 12:00:00', '2026-01-02 12:00:00', 10, 25, -250)", oConnection, False, False, False))
        Dim oHost As Form = Nothing
        Quiet(Sub() oHost = Show_Plugin(Get_TSOPlugin()))
        Using oHost
            Dim adcShown() As Decimal = Nothing
            Dim oToolStrip As ToolStrip = Find(Of ToolStrip)(oHost, "ToolStrip")
            ' No row is chosen explicitly: the only row of the grid is the current one when Modify
            ' is pressed.
            Assert.Empty(Run_WithDialogs(Sub() oToolStrip.Items("ToolStripButton_Modifier").PerformClick(),
                                         Sub(oForm)
                                             adcShown = {Find(Of NumericUpDown)(oForm, "udc_totalqty").Value, Find(Of NumericUpDown)(oForm, "udc_iceberg").Value}
                                             ' Cancel closes the dialog without saving, so only
                                             ' the values it was loaded with are read.
                                             Find(Of Button)(oForm, "btrn_cancel").PerformClick()
                                         End Sub))
            ' The dialog shows the row's 10 shares at 25.
            Assert.Equal({10D, 25D}, adcShown)
        End Using
    End Sub

    <Fact>
    Public Sub Modify_ThatIsNotSaved_BooksNoCashMovement()
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, TSPayment, DateDetachment, DateReceipt, NbSecurity, Value, Amount) VALUES (5, 1, 1, 1, 3, '2026-01-02 12:00:00', '2026-01-02 12:00:00', 10, 25, -250)", oConnection, False, False, False))
        Dim oHost As Form = Nothing
        Quiet(Sub() oHost = Show_Plugin(Get_TSOPlugin()))
        Using oHost
            Dim oToolStrip As ToolStrip = Find(Of ToolStrip)(oHost, "ToolStrip")
            ' The update stops at its hidden SQL (README, 026) and says so; the dialog then closes.
            Run_WithDialogs(Sub() oToolStrip.Items("ToolStripButton_Modifier").PerformClick(),
                            Sub(oForm) Find(Of Button)(oForm, "btn_buy").PerformClick(),
                            Sub(oForm) oForm.Close())
        End Using
        ' No [transaction] row may be left with a link of 0, which means no cash movement was
        ' booked for the update that was not saved.
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM [transaction] WHERE iIdLinkTransaction = 0")))
    End Sub

    <Fact>
    Public Sub OpenForm2_OpensTheOptionDialogOnTheTransaction()
        ' This row has Kind 2 and a positive amount of 250, unlike the cash buys above.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionSecurityOrigin (IdSecurityStock, IdAccount, Status, Kind, DateDetachment, NbSecurity, Value, Amount) VALUES (5, 1, 1, 2, '2026-01-02 12:00:00', 10, 25, 250)", oConnection, False, False, False))
        Dim oShown As Form = Nothing
        ' OpenForm2 opens in modify mode on the transaction returned by Get_TSOData(1).
        Assert.Empty(Run_WithDialogs(Sub() Get_TSOPlugin().OpenForm2(FormType.FTModify, IntPtr.Zero, New Object() {Get_TSOData(1)}),
                                     Sub(oForm)
                                         oShown = oForm
                                         oForm.Close()
                                     End Sub))
        ' The window shown is the option dialog, not the buy/sell one.
        Assert.IsType(Of MainSecurityTS.F_TSOOption)(oShown)
    End Sub

End Class
