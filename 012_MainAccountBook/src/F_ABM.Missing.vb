' The members of F_ABM that its code calls and no other file holds. Where the callers, their names
' and the code beside them tell what a member does, it does that; the others are marked "not known": they keep
' the form of their calls and do nothing (reported in the README).
Partial Public Class F_ABM
    Inherits Form

#Region "Load and refresh"

    ''' <summary>Loads the account book: the ticked accounts (decimals, currency), then their transactions (LoadMainDelegate).</summary>
    Private Sub LoadMain(Optional ByVal eRefresh As GesFineBdd.BddMod.RefreshType = GesFineBdd.BddMod.RefreshType.All)
        AccountBookInitializeAccount()
        AccountBookInitializeData(eRefresh)
    End Sub

    ''' <summary>Applies the saved view settings (LoadParameterDelegate): the search and synthesis panels as last left.</summary>
    Private Sub LoadParameter()
        If C_SPC_ResultAndFilter IsNot Nothing Then C_SPC_ResultAndFilter.Panel1Collapsed = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "ABMainSearch", KeyABM)
        If C_SPL_MainResume IsNot Nothing Then C_SPL_MainResume.Panel1Collapsed = Not GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "ABMainSynthesis", KeyABM)
    End Sub

    Private Sub RefreshAccountBook(ByVal eRefresh As GesFineBdd.BddMod.RefreshType)
        LoadMain(eRefresh)
    End Sub

    ''' <summary>Reloads the book (the second form, with a window handle, reloads it all).</summary>
    Private Sub RefreshData(ByVal oRefresh As Object)
        LoadMain(If(TypeOf oRefresh Is GesFineBdd.BddMod.RefreshType, CType(oRefresh, GesFineBdd.BddMod.RefreshType), GesFineBdd.BddMod.RefreshType.All))
    End Sub

    Private Sub Refresh_FormData(ByVal eRefresh As GesFineBdd.BddMod.RefreshType)
        LoadMain(eRefresh)
    End Sub

    Private Sub AccountBookRefresh_DGV(ByVal eFormType As GesFineBdd.BddMod.FormType)
        LoadMain(GesFineBdd.BddMod.RefreshType.All)
    End Sub

    ''' <summary>Empties the grids of the book before a new search.</summary>
    Private Sub Clean_Display()
        For Each oGrid As DataGridView In New DataGridView() {DataGridView_AccountBookParent, DataGridView_AccountBookChildren, DataGridView_detail, DataGridView_synthesis}
            If oGrid IsNot Nothing Then oGrid.RowCount = 0
        Next
    End Sub

#End Region

    ''' <summary>The reload asked by the toolbar's refresh (F_ABM.FilterEvents: Refresh(RefreshType) / Refresh(Boolean)).</summary>
    Public Overloads Sub Refresh(ByVal oRefresh As Object)
        LoadMain(If(TypeOf oRefresh Is GesFineBdd.BddMod.RefreshType, CType(oRefresh, GesFineBdd.BddMod.RefreshType), GesFineBdd.BddMod.RefreshType.All))
    End Sub

    ''' <summary>
    ''' The export's call with four arguments (F_ABM.TransactionFile): the second is the other table of the book (String) or the
    ''' reverse order (Boolean); the fields are separated as the format says.
    ''' </summary>
    Private Sub _AppendBodyFromDgv(ByVal stTableName As String, ByVal oReverseOrTable As Object, ByVal oFormatImport As GesFineBdd.BddMod.FormatImport, ByRef oStringBuilder As Text.StringBuilder)
        _AppendBodyFromDgv(stTableName, TypeOf oReverseOrTable Is Boolean AndAlso CBool(oReverseOrTable), If(TypeOf oReverseOrTable Is String, CStr(oReverseOrTable), stTableName), oFormatImport, GesFineBdd.BddMod.ImportFormatFieldSeparator(oFormatImport.oFieldSeparator), oStringBuilder)
    End Sub

#Region "Zones"

    ''' <summary>Zone 1 (future transactions) alone, or both zones again.</summary>
    Private Sub Btn_Zone1_Click(ByVal oSplit As SplitContainer, ByRef bWithoutFutur As Boolean, ByRef bWithoutOld As Boolean, ByRef iDistance As Integer, ByVal bSetDistance As Boolean, ByRef bInProgress As Boolean)
        bWithoutOld = Not bWithoutOld
        bWithoutFutur = False
        GesFineBdd.BddMod.Display_Zone12(oSplit, bWithoutFutur, bWithoutOld, iDistance, bSetDistance, bInProgress)
    End Sub

    ''' <summary>Both zones again, the splitter at iDistance.</summary>
    Private Sub Btn_Zone2_Click(ByVal oSplit As SplitContainer, ByRef bWithoutFutur As Boolean, ByRef bWithoutOld As Boolean, ByRef iDistance As Integer, ByVal bSetDistance As Boolean, ByRef bInProgress As Boolean)
        bWithoutOld = False
        bWithoutFutur = False
        GesFineBdd.BddMod.Display_Zone12(oSplit, bWithoutFutur, bWithoutOld, iDistance, bSetDistance, bInProgress)
    End Sub

    ''' <summary>Hides the future transactions (bFutur) or the past ones, and saves the choice.</summary>
    Private Sub SetOption_NoTC_In_Zone(ByVal bFutur As Boolean)
        If bFutur Then bDisplayWithoutTCFutur = Not bDisplayWithoutTCFutur Else bDisplayWithoutTCOld = Not bDisplayWithoutTCOld
        GesFineBdd.BddMod.Display_Zone12(SC_Zone12, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, 0, False, bGlobalInProgress)
        GesFineBdd.BddMod.SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_OLD, bDisplayWithoutTCOld, CST_GESFINE_PRG_NAME)
        GesFineBdd.BddMod.SetXml_KeyValue(CST_XML_KEY_DISPLAY_WITHOUT_TC_FUTUR, bDisplayWithoutTCFutur, CST_GESFINE_PRG_NAME)
    End Sub

    ''' <summary>The retrospective / forecast views: not known (they are other plug-ins' windows): nothing.</summary>
    Private Sub BtnZone(ByVal eFormType As GesFineBdd.BddMod.FormType)
    End Sub

#End Region

#Region "Bank statement compare"

    ''' <summary>
    ''' The gap between the bank statement (its balance on its date) and the account's balance on that date; the
    ''' compare is right when there is none. Kept in C_CB_CheckCompare.Tag and shown in the title.
    ''' </summary>
    Private Sub AccountBookCompare(ByVal oAccount As GesFineBdd.BddMod.AccountHolder, ByVal oCompare As Object, Optional ByVal oUnused As Object = Nothing)
        Dim oTCCompare As GesFineBdd.BddMod.TCCompare
        If TypeOf oCompare Is GesFineBdd.BddMod.TCCompare Then
            oTCCompare = CType(oCompare, GesFineBdd.BddMod.TCCompare)
        ElseIf C_CB_CheckCompare IsNot Nothing AndAlso TypeOf C_CB_CheckCompare.Tag Is GesFineBdd.BddMod.TCCompare Then
            oTCCompare = CType(C_CB_CheckCompare.Tag, GesFineBdd.BddMod.TCCompare)
        End If
        oTCCompare.dcGap = oTCCompare.dcAmountCompare - GesFineBdd.BddMod.Get_TCBalanceAtDate(oAccount.iIdAccount, oTCCompare.dDateCompare)
        oTCCompare.bCompareOK = oTCCompare.bInputOK AndAlso oTCCompare.dcGap = 0
        If C_CB_CheckCompare IsNot Nothing Then C_CB_CheckCompare.Tag = oTCCompare
        Update_TitleCompare(oAccount, oTCCompare)
    End Sub

    ''' <summary>Shows the statement compared with (date, balance) and the gap in the compare label.</summary>
    Private Sub Update_TitleCompare(ByVal oAccount As GesFineBdd.BddMod.AccountHolder, ByVal oTCCompare As GesFineBdd.BddMod.TCCompare)
        If CompareStatusLabel Is Nothing Then Return
        If Not oTCCompare.bInputOK Then
            CompareStatusLabel.Text = String.Empty
        Else
            CompareStatusLabel.Text = String.Format(If(GesFineBdd.BddMod.oRM.GetString("F_ABM_TitleCompare"), "{0} {1} {2}"), oTCCompare.dDateCompare.ToShortDateString,
                                                    GesFineBdd.BddMod.FormatNumber_Transaction(oTCCompare.dcAmountCompare, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False),
                                                    GesFineBdd.BddMod.FormatNumber_Transaction(oTCCompare.dcGap, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False))
        End If
        CompareStatusLabel.Tag = oTCCompare
    End Sub

    ''' <summary>The statement that marks the account's validated, not yet compared transactions up to the statement date as compared on that date.</summary>
    Private Function Get_SQLValidateTitleCompare(ByVal oTCCompare As GesFineBdd.BddMod.TCCompare) As String
        Dim oAccount As GesFineBdd.BddMod.AccountHolder = If(CompareStatusLabel IsNot Nothing AndAlso TypeOf CompareStatusLabel.Tag Is GesFineBdd.BddMod.AccountHolder, CType(CompareStatusLabel.Tag, GesFineBdd.BddMod.AccountHolder), Nothing)
        Dim stDate As String = "'" & GesFineBdd.BddMod.FormatDate_DateToBdd(oTCCompare.dDateCompare.Date) & "'"
        Return "UPDATE [transaction] SET bCompared = 1, dDateCompared = " & stDate & " WHERE idAccount = " & oAccount.iIdAccount.ToString(Globalization.CultureInfo.InvariantCulture) & " AND bChecked = 1 AND bCompared = 0 AND dDateReal <= " & stDate & ";"
    End Function

    ''' <summary>The balance of the validated transactions of the account compared (its validated lines up to today).</summary>
    Private Function GetBalanceChecked() As Decimal
        Dim oAccount As GesFineBdd.BddMod.AccountHolder = If(CompareStatusLabel IsNot Nothing AndAlso TypeOf CompareStatusLabel.Tag Is GesFineBdd.BddMod.AccountHolder, CType(CompareStatusLabel.Tag, GesFineBdd.BddMod.AccountHolder), Nothing)
        Return GesFineBdd.BddMod.Get_TCBalanceAtDate(oAccount.iIdAccount, Date.Today)
    End Function

#End Region

#Region "Not known from the code"

    ''' <summary>Not known: the ticked lines to delete are collected nowhere visible; nothing is collected.</summary>
    Private Function RefreshLinesPrev(ByVal oLines As SortedList, ByRef stIdLines As String, ByRef stIdDetails As String, ByRef iNbLine As Integer, ByRef iNbDetail As Integer, ByVal bOption As Boolean, ByVal dDate As Date, ByVal bOption2 As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>Not known (the balance line of the grids): nothing.</summary>
    Private Sub UpdateBalanceLine()
    End Sub

    ''' <summary>Not known (the context menu, tools and options of the grids are other windows' code): nothing.</summary>
    Private Sub AccountBookContextMenuInit()
    End Sub

    Private Sub AccountBookTools()
    End Sub

    Private Sub AccountBookOptions()
    End Sub

    ''' <summary>Not known: the virtual grids' cell handlers read tables whose names are hidden: nothing.</summary>
    Private Sub DGV_CellValueNeeded(ByVal oGrid As DataGridView, ByVal e As DataGridViewCellValueEventArgs, ByVal stTable As String, ByVal stColumns As String)
    End Sub

    Private Sub DGV_CellValuePushed(ByVal oGrid As DataGridView, ByVal e As DataGridViewCellValueEventArgs, ByVal stTable As String, ByVal stColumns As String)
    End Sub

    Private Sub DGV_CellFormatting(ByVal oGrid As DataGridView, ByVal e As DataGridViewCellFormattingEventArgs, ByVal stColumns As String)
    End Sub

    Private Sub DGV_CellToolTipTextNeeded(ByVal oGrid As DataGridView, ByVal e As DataGridViewCellToolTipTextNeededEventArgs, ByVal stTable As String, ByVal stColumns As String)
    End Sub

    Private Sub DataGridView_AccountBook_SaveData()
    End Sub

    ''' <summary>Not known (the backup folder and the restore are the main program's): nothing.</summary>
    Private Sub BackupChooseDirectory()
    End Sub

    Private Sub BackupDatabaseRestoration()
    End Sub

    ''' <summary>Not known (menu actions 1 to 6 name nothing): nothing.</summary>
    Private Sub MenuAction1()
    End Sub

    Private Sub MenuAction2()
    End Sub

    Private Sub MenuAction3()
    End Sub

    Private Sub MenuAction4()
    End Sub

    Private Sub MenuAction5()
    End Sub

    Private Sub MenuAction6()
    End Sub

    ''' <summary>Not known: the deferred transactions searched are in tables whose names are hidden; nothing is found (slFound takes the found rows' ids as keys).</summary>
    Private Function Search_Deferred(ByVal slFound As SortedList, ByRef stCategory As String, ByRef stAccount As String, ByRef iNbOperation As Integer, ByRef iNbDeferred As Integer, ByVal bOption As Boolean, ByVal dDate As Date, ByRef bCategoryFound As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>Not known (the price of a payment line): nothing.</summary>
    Private Sub Update_Price(ByVal iUID As Integer, ByVal bOption As Boolean, ByVal stTable As String, ByVal oAccount As GesFineBdd.BddMod.AccountHolder)
    End Sub

    ''' <summary>The currency the accounts of the tree share (String.Empty when they do not); iColumn: not known, left 0.</summary>
    Private Function Get_AccountCommonCurrency(ByVal oTreeView As TreeView, ByRef iColumn As Integer) As String
        Dim stCurrency As String = Nothing
        If oTreeView IsNot Nothing Then
            For Each oHolder As TreeNode In oTreeView.Nodes
                For Each oNode As TreeNode In oHolder.Nodes
                    If Not oNode.Checked OrElse Not TypeOf oNode.Tag Is GesFineBdd.BddMod.AccountHolder Then Continue For
                    Dim stAccountCurrency As String = CType(oNode.Tag, GesFineBdd.BddMod.AccountHolder).stCurrency
                    If stCurrency Is Nothing Then stCurrency = stAccountCurrency
                    If stCurrency <> stAccountCurrency Then Return String.Empty
                Next
            Next
        End If
        Return If(stCurrency, String.Empty)
    End Function

    ''' <summary>Not known: the transactions' data tables named by hidden names: nothing.</summary>
    Private Sub Load_DataTableForTC(ByVal stIds As String)
    End Sub

    ''' <summary>Not known (the budget of the account: its tables are hidden): nothing; the sums stay 0.</summary>
    Private Sub GetBudgetReceipt(ByVal oAccount As GesFineBdd.BddMod.AccountHolder, ByRef iView As Decimal, ByRef iViewOutlay As Decimal)
    End Sub

    Private Sub GetBudgetOutlay()
    End Sub

    Private Function GetAccountBook() As Decimal
        Return 0D
    End Function

    Private Sub Afficher_Equilibre()
    End Sub

    ''' <summary>Not known (the pointed amount shown): 0.</summary>
    Private Function Calcul_PointedAmountDisplay() As Decimal
        Return 0D
    End Function

    Private Sub DisplayPointedTotal()
    End Sub

#End Region

#Region "The plug-in's folder"

    ''' <summary>The application information of the plug-in (its folder: Info.DirectoryPath).</summary>
    Private ReadOnly Property oIPlugSetting As ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property

    Private ReadOnly Property oPluginNumber As ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property

    Private Function GetPlugin() As ApplicationServices.ApplicationBase
        Return My.Application
    End Function

    ''' <summary>Declared nowhere; what it is is not known (F_ABM.BulkEdit reads p.GetCurrentPartitionData.Info).</summary>
    Private p As Object

#End Region

End Class
