Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' The account book (012): a transfer entered in its transfer dialog (F_TCT) lands as a debit of the source account
''' and a credit of the target account ([transaction]) and in their balances; the periodic transactions due are made
''' into transactions at login (UpdateTransactionPeriodic).
''' </summary>
Public Class MainAccountBookTests
    Implements IDisposable

    Public Sub New()
        New_Database()
        XmlDocReference.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?><GesFine />")
        Add_Account(1, "Current")
        Add_Account(2, "Savings")
        ' The built-in sub-categories of a transfer out (iGesFine2 3, expense) and in (4, income): the transfer
        ' dialog's default categories.
        Dim oNames As New ParametersSQL
        For Each stName As String In {"Out", "In"}
            oNames.Add("@" & stName, New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue)).EncryptData("Transfer " & stName))
        Next
        Assert.True(ExecuteSQLNonQuery("INSERT INTO Category (iCategory, Kind, Type_Credit_Debit, Category) VALUES (1, 0, 0, @Out), (2, 1, 1, @In);" &
                                       "INSERT INTO SubCategory (iSubCategory, iCategory, Kind, Type_Credit_Debit, Category, SubCategory, iGesFine2) VALUES (11, 1, 0, 0, @Out, @Out, 3), (21, 2, 1, 1, @In, @In, 4);", oConnection, False, False, False, oNames))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Update_PluginReset()
    End Sub

    ''' <summary>An account of the holder as the account panel keeps it (TA_account, name crypted).</summary>
    Private Shared Sub Add_Account(ByVal iIdAccount As Integer, ByVal stName As String)
        Dim oParam As New ParametersSQL
        oParam.Add("@name", New GesFineClass.EncryptData(Get_StringId(), Get_StringId()).EncryptData(stName))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage) VALUES (" & iIdAccount & ", " & C_HOLDER & ", @name, " & iIdAccount & ")", oConnection, False, False, False, oParam))
    End Sub

    <Fact>
    Public Sub Transfer_DebitsTheSource_CreditsTheTarget_AndMovesTheirBalances()
        Dim oDialog As New MainAccountBook.F_TCT
        Dim bAdded As Boolean
        ' The dialog: the target account, the amount, the default categories of both sides (entered), then OK; the
        ' dialog stays open for the next transfer and is closed.
        Dim astMessages As List(Of String) = Run_WithDialogs(
            Sub() oDialog.Open(Get_AccountData(1), bAdded),
            Sub(oForm)
                Find(Of ComboBox)(oForm, "CB_AccountTarget").SelectedValue = 2
                Find(Of NumericUpDown)(oForm, "NUD_Amount").Value = 50D
                Find(Of TextBox)(oForm, "TB_SelectedCategorySource").Focus()
                Application.DoEvents()
                Find(Of TextBox)(oForm, "TB_SelectedCategoryTarget").Focus()
                Application.DoEvents()
                Find(Of Button)(oForm, "OK").PerformClick()
                oForm.Close()
            End Sub)

        Assert.True(bAdded, String.Join(Environment.NewLine, astMessages))
        ' Linking the two lines reads a table whose name is hidden (F_TCT's c_str* constants): that one step fails
        ' with an error box; the transfer itself is saved.
        Assert.Single(astMessages)
        Assert.Equal(-50D, CDec(Scalar("SELECT dcAmount FROM [transaction] WHERE idAccount = 1")))
        Assert.Equal(50D, CDec(Scalar("SELECT dcAmount FROM [transaction] WHERE idAccount = 2")))
        Assert.Equal(CLng(TCLinkType.Transfer), CLng(Scalar("SELECT IdKind FROM [transaction] WHERE idAccount = 2")))
        Assert.Equal(11L, CLng(Scalar("SELECT iIdCategory FROM [transaction] WHERE idAccount = 1")))
        Assert.Equal(21L, CLng(Scalar("SELECT iIdCategory FROM [transaction] WHERE idAccount = 2")))
        Assert.Equal(-50D, Get_TCBalanceAtDate(1, Date.Today))
        Assert.Equal(50D, Get_TCBalanceAtDate(2, Date.Today))
    End Sub

    <Fact>
    Public Sub Transfer_WithoutAmount_GetsTheMandatoryFieldsMessage_AndSavesNothing()
        Dim oDialog As New MainAccountBook.F_TCT
        Dim bAdded As Boolean
        Dim astMessages As List(Of String) = Run_WithDialogs(
            Sub() oDialog.Open(Get_AccountData(1), bAdded),
            Sub(oForm)
                Find(Of ComboBox)(oForm, "CB_AccountTarget").SelectedValue = 2
                Find(Of Button)(oForm, "OK").PerformClick()
                oForm.Close()
            End Sub)

        ' One information box whose text and title are hidden (F_TCT's c_strIdText13750 / 13564): only its OK shows.
        Assert.False(bAdded)
        Assert.Equal("OK", Assert.Single(astMessages).Trim())
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM [transaction]")))
    End Sub

    <Fact>
    Public Sub PeriodicTransaction_DueSinceItsLastOccurrence_IsMadeOnceAMonthUpToToday()
        Dim oParam As New ParametersSQL
        oParam.Add("@begin", FormatDate_DateToBdd(Date.Today.AddMonths(-2)))
        oParam.Add("@note", New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(1, Integer.MaxValue)).EncryptData("Rent"))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionPeriodic (iIdAccount, iIdCategory, KindTC, dcAmount, dDateBegin, stNoteCrypted) VALUES (1, 11, " & CInt(TCType.Direct_debit) & ", -700, @begin, @note)", oConnection, False, False, False, oParam))

        Quiet(Sub() UpdateTransactionPeriodic(0, C_HOLDER, Globalization.CultureInfo.CurrentCulture, False))
        Assert.Equal(3L, CLng(Scalar("SELECT COUNT(*) FROM [transaction] WHERE idAccount = 1 AND iIdLinkTCP = 1")))
        Assert.Equal(-2100D, Get_TCBalanceAtDate(1, Date.Today))
        Assert.Equal("Rent", Get_TCData(CInt(Scalar("SELECT MAX(idLine) FROM [transaction]"))).stNoteDecrypted)

        ' A second login the same day makes none again.
        Quiet(Sub() UpdateTransactionPeriodic(0, C_HOLDER, Globalization.CultureInfo.CurrentCulture, False))
        Assert.Equal(3L, CLng(Scalar("SELECT COUNT(*) FROM [transaction] WHERE idAccount = 1")))
    End Sub

    <Fact>
    Public Sub TransactionDialog_OpenedThroughOpenForm1_ShowsTheAccountGiven()
        Dim iIdAccount As Object = Nothing
        Dim stAccount As String = Nothing
        Dim astMessages As List(Of String) = Run_WithDialogs(
            Sub() Call New MainAccountBook.PluginClass().OpenForm1(FormType.ADD_NEW, IntPtr.Zero, New Object() {New Transaction With {.iIdAccount = 2}, False, False, 0D, False}),
            Sub(oForm)
                iIdAccount = Find(Of ComboBox)(oForm, "cmb_account").SelectedValue
                stAccount = Find(Of ComboBox)(oForm, "cmb_account").Text
                oForm.Close()
            End Sub)

        Assert.Empty(astMessages)
        Assert.Equal(2, CInt(iIdAccount))
        Assert.Equal("Savings", stAccount)
    End Sub

    <Fact>
    Public Sub TransactionDialog_WithoutKind_GetsTheEmptyFieldMessage_AndSavesNothing()
        Dim astMessages As List(Of String) = Run_WithDialogs(
            Sub() Call New MainAccountBook.PluginClass().OpenForm1(FormType.ADD_NEW, IntPtr.Zero, New Object() {New Transaction With {.iIdAccount = 1}, False, False, 0D, False}),
            Sub(oForm)
                Find(Of NumericUpDown)(oForm, "nud_frequency").Value = 20D
                Find(Of Button)(oForm, "btn_ok").PerformClick()
                oForm.Close()
            End Sub)

        Assert.Contains("A mandatory field is empty.", Assert.Single(astMessages))
        Assert.Equal(0L, CLng(Scalar("SELECT COUNT(*) FROM [transaction]")))
    End Sub

End Class
