Imports GesFine
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' A quote source set up through the screens of the main program (issue 37): its format in the format editor, the
''' source in the source editor, its currencies in F_Cur (each opened by its menu handler), then the import of the
''' rates from the menu; the source asks the quote server of stubs/quote-server on a free loopback port.
''' </summary>
Public Class QuoteSourceTests
    Implements IDisposable

    Private ReadOnly oMain As F_Main
    Private ReadOnly oServer As Net.HttpListener
    Private ReadOnly iPort As Integer
    Private oAnswerError As Exception

    Public Sub New()
        New_Database()
        stPathFileDB = Get_FileBddFromConnectionString(oConnection)
        XmlDocReference.LoadXml(LineEnde)
        oServer = Start_QuoteServer(iPort)
        oMain = New F_Main
        SharedContext.MainForm = oMain
        Dim oHandle As IntPtr = oMain.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oServer.Stop()
        oMain.Dispose()
        SharedContext.MainForm = Nothing
        Update_PluginReset()
    End Sub

    ''' <summary>Runs a handler of the main window's menu; oUse acts on the dialog it opens, which is then closed.</summary>
    Private Function Run_Entry(ByVal stHandler As String, ByVal oUse As Action(Of Form)) As List(Of String)
        Dim oHandler As Reflection.MethodInfo = GetType(F_Main).GetMethod(stHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim oMessages As List(Of String) = Run_WithDialogs(Sub() oHandler.Invoke(oMain, {oMain, EventArgs.Empty}),
                                                           Sub(oForm)
                                                               Try
                                                                   oUse(oForm)
                                                               Catch ex As Exception
                                                                   oAnswerError = ex
                                                               End Try
                                                               If Not oForm.IsDisposed AndAlso oForm.Visible Then oForm.Close()
                                                           End Sub)
        If oAnswerError IsNot Nothing Then Throw New Exception("While the dialog was shown", oAnswerError)
        Return oMessages
    End Function

    Private Shared Function Member(Of T)(ByVal oForm As Form, ByVal stName As String) As T
        Return CType(oForm.GetType().GetProperty(stName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(oForm), T)
    End Function

    ''' <summary>
    ''' The format (names row, ";", Reference, Date creation, Value) made in the format editor, then the source of
    ''' the kind Quotations made in the source editor with it; its save is pressed first without a format (the
    ''' messages shown are returned).
    ''' </summary>
    Private Function Make_QuoteSource() As List(Of String)
        Assert.Empty(Run_Entry("OpenFiForm", Sub(f)
                                                 Member(Of TextBox)(f, "TB_Name").Text = "Quotes"
                                                 Member(Of CheckBox)(f, "CB_StartRow").Checked = True
                                                 Dim oColumns As DataGridView = Member(Of DataGridView)(f, "DGV_Columns")
                                                 For Each oColumn As FormatColumn In {FormatColumn.cst_Int_ColumnReference, FormatColumn.cst_Int_ColumnDateCreation, FormatColumn.cst_Int_ColumnValue}
                                                     SelectFixture.Choose(oColumns.Rows(oColumns.NewRowIndex).Cells(0), Sub(c) c.SelectedValue = CInt(oColumn))
                                                 Next
                                                 Member(Of Button)(f, "OK").PerformClick()
                                             End Sub))
        Return Run_Entry("OpenSdForm", Sub(f)
                                           Dim oTree As TreeView = Member(Of TreeView)(f, "BufferedTreeView1")
                                           oTree.SelectedNode = oTree.Nodes(CInt(SourceImportedData.Quotation).ToString())
                                           Member(Of ToolStripButton)(f, "ToolStripButton1").PerformClick()
                                           oTree.SelectedNode.Text = "Quote server"
                                           oTree.SelectedNode.EndEdit(True)
                                           Member(Of ComboBox)(f, "ComboBox4").SelectedValue = CInt(SourceReference.Code)
                                           Member(Of ComboBox)(f, "ComboBox7").SelectedValue = 65001
                                           Member(Of TextBox)(f, "TextBox1").Text = "http://127.0.0.1:" & iPort & "/"
                                           Member(Of TextBox)(f, "TextBox2").Text = "code={0}&from={1}&to={2}"
                                           Member(Of ComboBox)(f, "ComboBox1").SelectedValue = CInt(SourceMethod.Get)
                                           Member(Of ComboBox)(f, "ComboBox2").SelectedValue = CInt(SourceContentType.Text)
                                           Member(Of ComboBox)(f, "ComboBox5").SelectedValue = CInt(SourceIdentification.Aucun)
                                           Dim oParameters As DataGridView = Member(Of DataGridView)(f, "DataGridView1")
                                           For Each oParameter As SourceParameterType In {SourceParameterType.Code, SourceParameterType.DateBegin, SourceParameterType.DateEnd}
                                               Member(Of ToolStripButton)(f, "ToolStripButton3").PerformClick()
                                               SelectFixture.Choose(oParameters.Rows(oParameters.RowCount - 1).Cells(1), Sub(c) c.SelectedValue = CInt(oParameter).ToString())
                                           Next
                                           Member(Of ComboBox)(f, "ComboBox3").SelectedIndex = -1
                                           Member(Of Button)(f, "Button1").PerformClick()
                                           Member(Of ComboBox)(f, "ComboBox3").SelectedIndex = 0
                                           Member(Of Button)(f, "Button1").PerformClick()
                                       End Sub)
    End Function

    <Fact>
    Public Sub SourceEditor_SavesAQuoteSourceWithTheFormatOfTheFormatEditor()
        Dim oMessages As List(Of String) = Make_QuoteSource()

        Assert.Contains(oRM.GetString("error_field_empty"), Assert.Single(oMessages))
        Dim oSource As Source = Get_SourceFromId(CInt(Scalar("SELECT iIdSource FROM T_Source WHERE stName = 'Quote server'")), oConnection, Nothing)
        Assert.Equal(SourceImportedData.Quotation, oSource.oSourceImportedData)
        Assert.Equal(Get_FormatIdFromName(FormatDataType.Data, "Quotes"), oSource.iIdFormat)
        Assert.Equal({FormatColumn.cst_Int_ColumnReference, FormatColumn.cst_Int_ColumnDateCreation, FormatColumn.cst_Int_ColumnValue}, Get_FormatImportFromId(oConnection, Nothing, oSource.iIdFormat, True, False, String.Empty, True).oListOfColumns)
        Assert.Equal({1, 3, 4}, oSource.strListOfParameters.Select(Function(p) CInt(p.oParameter)))
    End Sub

    ''' <summary>The source given in F_Cur to two managed currencies; the menu's import of the rates stores today's rate of each.</summary>
    <Fact>
    Public Sub ImportRatesMenu_StoresTheRatesOfTheSourceMadeThroughTheScreens()
        Make_QuoteSource()
        ' The list of the currencies comes from the login's creation SQL, which is hidden (README): no screen fills it.
        ExecuteSQLNonQuery("INSERT INTO TableCurrency (id_cn, id_cy, nm_en) VALUES (756, 'CHF', 'Switzerland'), (840, 'USD', 'United States');", oConnection)
        Assert.Empty(Run_Entry("OpenCurrencyForm", Sub(f)
                                                       Dim oList As DataGridView = Member(Of DataGridView)(f, "DGV_CurrencyList")
                                                       oList.SelectAll()
                                                       Member(Of Button)(f, "Btn_CurrencySelect").PerformClick()
                                                       Dim oManaged As DataGridView = Member(Of DataGridView)(f, "DGV_CurrencyManaged")
                                                       For Each oRow As DataGridViewRow In oManaged.Rows
                                                           SelectFixture.Choose(oRow.Cells("DGV_CurrencyManaged_id_sd"), Sub(c) c.Text = "Quote server")
                                                       Next
                                                       Member(Of ComboBox)(f, "CB_Currency").SelectedItem = "CHF"
                                                       Member(Of Button)(f, "OK").PerformClick()
                                                   End Sub))

        Quiet(Sub() GetType(F_Main).GetMethod("ImportCurrencies", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oMain, {oMain, EventArgs.Empty}))

        ' The server's value of a code on a day: 1 + (sum of its characters mod 97) / 100 + day / 10000 (CHF: 15, USD: 42).
        Assert.Equal(1 + 15 / 100 + Date.Today.Day / 10000, CDbl(Scalar("SELECT Value FROM CurrencyValue WHERE IdCurrency = 'CHF'")), 6)
        Assert.Equal(1 + 42 / 100 + Date.Today.Day / 10000, CDbl(Scalar("SELECT Value FROM CurrencyValue WHERE IdCurrency = 'USD'")), 6)
    End Sub

End Class
