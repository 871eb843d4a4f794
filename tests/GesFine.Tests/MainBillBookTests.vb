Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Tests of the bill book's periodic-transaction dialog (F_TCP) and its periodic transfer form.
''' Each test builds its own database, and Dispose resets the plugin registry.
''' </summary>
Public Class MainBillBookTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Update_PluginReset()
    End Sub

    ''' <summary>
    ''' Runs oAction while the periodic-transaction dialog it opens is validated once (OK) and then cancelled; every
    ''' other modal form (a message) is closed. Returns the texts of the messages shown after the validation.
    ''' </summary>
    Private Shared Function Validate_ThenCancel(ByVal oAction As Action) As List(Of String)
        ' Only messages shown after OK is clicked are collected; earlier ones are closed without
        ' being recorded.
        Dim oMessages As New List(Of String)
        Dim bValidated As Boolean = False
        ' Caps the wait: after more than 100 ticks of 100 ms (about ten seconds) the dialog is
        ' closed even if no message came.
        Dim iTicks As Integer = 0
        ' A Windows Forms timer ticks on the UI thread while the modal dialog pumps its messages.
        ' This lets the handler act while oAction is still blocked.
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick,
                Sub()
                    iTicks += 1
                    ' Only forms that are both modal and visible count. ToArray takes a snapshot
                    ' before any form is closed.
                    Dim aoModal As Form() = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
                    Dim oMessage As Form = aoModal.FirstOrDefault(Function(f) TypeOf f IsNot MainBillBook.F_TCP)
                    If oMessage IsNot Nothing Then
                        If bValidated Then oMessages.Add(Get_Texts(oMessage))
                        ' Messages are handled before the dialog. A tick that closes one returns
                        ' at once, so one message is closed per tick.
                        oMessage.BeginInvoke(Sub() oMessage.Close())
                        Return
                    End If
                    Dim oDialog As Form = aoModal.FirstOrDefault(Function(f) TypeOf f Is MainBillBook.F_TCP)
                    If oDialog Is Nothing Then Return
                    If Not bValidated Then
                        ' Set before the click is posted, so a later tick cannot post a second OK.
                        bValidated = True
                        oDialog.BeginInvoke(Sub() SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick())
                    ElseIf oMessages.Count > 0 OrElse iTicks > 100 Then
                        oDialog.BeginInvoke(Sub() oDialog.Close())
                    End If
                End Sub
            ' Started before oAction, which blocks in the modal dialog until it closes; stopped
            ' once oAction returns.
            oTimer.Start()
            oAction()
            oTimer.Stop()
        End Using
        Return oMessages
    End Function

    ''' <summary>Runs oAction; oAnswer gets the periodic-transaction dialog once it shows, which is then closed; every
    ''' other modal form (a message) is closed.</summary>
    Private Shared Sub Run_WithTCP(ByVal oAction As Action, ByVal oAnswer As Action(Of Form))
        Dim bDone As Boolean = False
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick,
                Sub()
                    For Each oForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
                        Dim oDialog As Form = oForm
                        ' bDone lets oAnswer see only the first F_TCP. Every form, that dialog
                        ' included, is closed on the same tick.
                        If TypeOf oDialog Is MainBillBook.F_TCP AndAlso Not bDone Then
                            bDone = True
                            oAnswer(oDialog)
                        End If
                        ' The close is posted, so it runs after oAnswer has read the dialog and
                        ' the tick has ended.
                        oDialog.BeginInvoke(Sub() oDialog.Close())
                    Next
                End Sub
            oTimer.Start()
            oAction()
            oTimer.Stop()
        End Using
    End Sub

    ''' <summary>
    ''' The control's text, then its descendants' texts depth-first, all joined by single spaces.
    ''' </summary>
    Private Shared Function Get_Texts(ByVal oControl As Control) As String
        Return String.Join(" ", {oControl.Text}.Concat(oControl.Controls.Cast(Of Control).Select(Function(c) Get_Texts(c))))
    End Function

    <Fact>
    Public Sub NewPeriodicTransaction_WithoutAmount_IsRefusedWithTheProgramsMessage_AndNothingIsSaved()
        SelectFixture.New_Database()
        Dim oPlugin As New MainBillBook.PluginClass
        ' Only the begin date is set; the amount stays at its default, which OK must refuse.
        Dim oTCP As New TransactionPeriodic With {.dDateBegin = Date.Today}

        Dim oMessages = Validate_ThenCancel(Sub() oPlugin.OpenForm1(FormType.Add, IntPtr.Zero, New Object() {oTCP, False, False, False, 0D, False}))

        Assert.Contains(oMessages, Function(m) m.Contains(oRM.GetString("msgNoCompleteData")))
        ' No row is written when validation fails.
        Assert.Equal(0L, CLng(SelectFixture.Scalar("SELECT COUNT(*) FROM TransactionPeriodic")))
    End Sub

    ''' <summary>The account book (012) opens a split periodic transaction with a new amount as it does when a maturity
    ''' changes: Get_Plugin(MATURITY).OpenForm1(Modification, ...) shows F_TCP on that transaction with the new
    ''' amount.</summary>
    <Fact>
    Public Sub AccountBooksMaturityCall_OpensThePeriodicTransactionWithTheNewAmount()
        SelectFixture.New_Database()
        Dim oParam As New ParametersSQL
        ' Account 1's name is crypted with key 0. The dialog must show it decrypted as "Bank".
        oParam.Add("@name", SelectFixture.Encrypt(0, "Bank"))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage) VALUES (1, " & SelectFixture.C_HOLDER & ", @name, 1)", oConnection, False, False, False, oParam))
        ' Row 5 exists in the database, so the dialog edits a stored periodic transaction; oTCP
        ' mirrors its fields.
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TransactionPeriodic (iIdTransaction, iIdAccount, dcAmount, dDateBegin) VALUES (5, 1, -10, '2026-01-01')", oConnection, False, False, False, Nothing))
        Dim oTCP As New TransactionPeriodic With {.iIdTransaction = 5, .iIdAccount = 1, .dcAmount = -10D, .dDateBegin = New Date(2026, 1, 1)}
        ' As 012 does before the call (F_TC.Save.vb).
        Load_DataTableForTCP("5")
        ' Looked up by the "MATURITY" key, as the account book does. The handler below proves the
        ' form it opens is F_TCP.
        Dim oPlugin As PluginUIInterface.IPlugin = CType(Get_Plugin("MATURITY", True), PluginUIInterface.IPlugin)
        Dim dcShown As Decimal
        Dim stAccount As String = Nothing

        ' The fifth element, 42.5, is the new amount. The dialog shows it instead of the stored
        ' -10.
        Run_WithTCP(Sub() oPlugin.OpenForm1(FormType.Modification, IntPtr.Zero, New Object() {oTCP, True, False, False, 42.5D, False}),
                    Sub(oForm)
                        dcShown = SelectFixture.Find(Of NumericUpDown)(oForm, "NUD_Amount").Value
                        stAccount = SelectFixture.Find(Of ComboBox)(oForm, "CB_Account").Text
                    End Sub)

        Assert.Equal(42.5D, dcShown)
        Assert.Equal("Bank", stAccount)
    End Sub

    ''' <summary>F_TCP lists the account's third parties in the third-party combo (beside its label and the address
    ''' buttons), not in the card combo, and shows the account's currency beside the amount.</summary>
    <Fact>
    Public Sub PeriodicTransaction_ShowsTheAccountsThirdPartiesAndCurrency_BesideTheirLabels()
        SelectFixture.New_Database()
        Dim oParam As New ParametersSQL
        oParam.Add("@name", SelectFixture.Encrypt(0, "Bank"))
        ' The third party of account 1, crypted with key 1. The Account row gives that account the
        ' currency text 'EUR'.
        oParam.Add("@baker", SelectFixture.Encrypt(1, "Baker"))
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage) VALUES (1, " & SelectFixture.C_HOLDER & ", @name, 1);" &
                                       "INSERT INTO Account (IdAccount, DesHolderCrypted, Sit) VALUES (1, @name, 'EUR');" &
                                       "INSERT INTO ThirdPartyMoneyTable (IdAccount, Credit, NameCrypted) VALUES (1, 0, @baker)", oConnection, False, False, False, oParam))
        Dim oTCP As New TransactionPeriodic With {.iIdAccount = 1, .dcAmount = -10D, .dDateBegin = Date.Today}
        Dim astThirdParties As String() = Nothing, iCards As Integer = -1, stCurrency As String = Nothing

        Run_WithTCP(Sub() Call New MainBillBook.PluginClass().OpenForm1(FormType.Add, IntPtr.Zero, New Object() {oTCP, False, False, False, 0D, False}),
                    Sub(oForm)
                        Dim oThirdParty As ComboBox = SelectFixture.Find(Of ComboBox)(oForm, "CB_ThirdParty")
                        astThirdParties = oThirdParty.Items.Cast(Of Object).Select(Function(o) oThirdParty.GetItemText(o)).ToArray()
                        iCards = SelectFixture.Find(Of ComboBox)(oForm, "CB_CB").Items.Count
                        stCurrency = SelectFixture.Find(Of Label)(oForm, "L_Currency").Text
                    End Sub)

        Assert.Equal({"Baker"}, astThirdParties)
        ' The card combo must stay empty while the third-party combo holds exactly "Baker".
        Assert.Equal(0, iCards)
        Assert.Equal("EUR", stCurrency)
    End Sub

    ''' <summary>A periodic transfer between two accounts (PeriodicTransactionForm, the bill book's transfer button): the
    ''' target account, the period kind, the amount and both default categories, then OK, save a debit of the source
    ''' and a credit of the target in TransactionPeriodic.</summary>
    <Fact>
    Public Sub PeriodicTransfer_SavesADebitOfTheSourceAndACreditOfTheTarget()
        SelectFixture.New_Database()
        Dim oParam As New ParametersSQL
        For Each stName As String In {"Current", "Savings", "Transfer Out", "Transfer In"}
            ' The parameter names drop the spaces, so "Transfer Out" becomes @TransferOut.
            oParam.Add("@" & stName.Replace(" ", ""), SelectFixture.Encrypt(0, stName))
        Next
        Assert.True(ExecuteSQLNonQuery("INSERT INTO TA_account (id_account, id_holder, account, Affichage) VALUES (1, " & SelectFixture.C_HOLDER & ", @Current, 1), (2, " & SelectFixture.C_HOLDER & ", @Savings, 2);" &
                                       "INSERT INTO Category (iCategory, Kind, Type_Credit_Debit, Category) VALUES (1, 0, 0, @TransferOut), (2, 1, 1, @TransferIn);" &
                                       "INSERT INTO SubCategory (iSubCategory, iCategory, Kind, Type_Credit_Debit, Category, SubCategory, iGesFine2) VALUES (11, 1, 0, 0, @TransferOut, @TransferOut, 3), (21, 2, 1, 1, @TransferIn, @TransferIn, 4);", oConnection, False, False, False, oParam))
        Dim bAdded As Boolean
        Dim astMessages As List(Of String) = SelectFixture.Run_WithDialogs(
            Sub() Call New MainBillBook.PeriodicTransactionForm().Open(Get_AccountData(1), bAdded),
            Sub(oForm)
                SelectFixture.Find(Of ComboBox)(oForm, "CB_AccountTarget").SelectedValue = 2
                ' Index 0 picks the first period kind offered.
                SelectFixture.Find(Of ComboBox)(oForm, "CB_Kind").SelectedIndex = 0
                SelectFixture.Find(Of NumericUpDown)(oForm, "NUD_Amount").Value = 50D
                ' Entering each category box, with DoEvents letting its focus events run, fills
                ' that side's default category before OK.
                SelectFixture.Find(Of TextBox)(oForm, "TB_SelectedCategorySource").Focus()
                Application.DoEvents()
                SelectFixture.Find(Of TextBox)(oForm, "TB_SelectedCategoryTarget").Focus()
                Application.DoEvents()
                SelectFixture.Find(Of Button)(oForm, "OK").PerformClick()
                ' The form stays open after a save, so it is closed here.
                oForm.Close()
            End Sub)

        Assert.True(bAdded, String.Join(Environment.NewLine, astMessages))
        ' Linking the two rows reads a table and columns whose names are hidden (PeriodicTransactionForm.vb,
        ' NameTableTransactionPeriodic / NameFieldTransactionPeriodic*): that one step fails with an error box.
        Assert.Single(astMessages)
        ' The same 50 is saved as -50 on the source account and +50 on the target.
        Assert.Equal(-50D, CDec(SelectFixture.Scalar("SELECT dcAmount FROM TransactionPeriodic WHERE iIdAccount = 1")))
        Assert.Equal(50D, CDec(SelectFixture.Scalar("SELECT dcAmount FROM TransactionPeriodic WHERE iIdAccount = 2")))
        Assert.Equal(11L, CLng(SelectFixture.Scalar("SELECT iIdCategory FROM TransactionPeriodic WHERE iIdAccount = 1")))
        Assert.Equal(21L, CLng(SelectFixture.Scalar("SELECT iIdCategory FROM TransactionPeriodic WHERE iIdAccount = 2")))
    End Sub

End Class
