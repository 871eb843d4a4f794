' Builds and shows a dashboard list of accounts grouped under the top-level nodes of the account
' tree plugin, with each row's balance, currency, latest date and an alert icon.
' Get_AccountListview loads temporary account, transaction and currency tables into the shared
' oDataSetMain. It computes each checked account's balance and converts group and overall totals
' to the reference currency, storing one row per line in the TlRedondance table. The ListView runs
' in virtual mode, so LV_Account_RetrieveVirtualItem builds each visible item on demand from that
' table's row at the same index. LV_Account_SizeChanged recomputes column widths and scrolling,
' and shares the AccountVariable.bGlobalInProgress flag with the loader so that resizes fired
' during a rebuild are skipped.
Imports System.Drawing
Imports System.Windows.Forms
Imports GesFineClass
Imports GesFineBdd

Public Class F_AM

#Region " Declaration Variable"

#End Region

#Region " Declaration Delegate"
    ''' <summary>
    ''' Delegate signatures matching the Translate, Presentation and list-refresh routines below, so
    ''' callers can hold and invoke them without a direct method reference.
    ''' </summary>
    Public Delegate Sub Presentation_F_AMDelegateHandler(oF_AM As F_AM)
    Public Delegate Sub Translate_F_AMDelegateHandler(oF_AM As F_AM)
    Public Delegate Sub Get_AccountListviewDelegateHandler()
#End Region

#Region " Declaration Delegate members"
    ''' <summary>
    ''' Bound at construction to this instance's own methods; invoking a delegate runs that routine
    ''' on this form.
    ''' </summary>
    Public Translate_F_AMDelegate As F_AM.Translate_F_AMDelegateHandler = AddressOf Translate_F_AM
    Public Presentation_F_AMDelegate As F_AM.Presentation_F_AMDelegateHandler = AddressOf Presentation_F_AM
    Public Get_AccountListviewDelegate As F_AM.Get_AccountListviewDelegateHandler = AddressOf Get_AccountListview
#End Region

#Region " Constructor"

#End Region

#Region " Destructor"

#End Region

#Region " Declaration Sub"

#Region " Handler"
    Public Sub Handler_F_AM()
        Try
            ' Handlers are attached only while the form's handle does not exist yet, so this must
            ' be called before the form is shown; later calls add nothing.
            If Me.Created = False Then
                AddHandler L_Account.Click, AddressOf L_Account_Click
                AddHandler L_Account.MouseHover, AddressOf L_Account_MouseHover

                AddHandler LV_Account.RetrieveVirtualItem, AddressOf LV_Account_RetrieveVirtualItem
                AddHandler LV_Account.ItemActivate, AddressOf LV_Account_ItemActivate
                AddHandler LV_Account.SizeChanged, AddressOf LV_Account_SizeChanged

            End If
        Catch ex As Exception
            ' Any failure while wiring events is reported in a dialog with the message and the
            ' stack trace.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "F_Main_Err_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region " Translate"
    ''' <summary>
    ''' Sets the title label and the column headers from the resource manager. Columns 0 and 4 get
    ''' no header text. Any exception, such as the list having fewer than five columns, makes the
    ''' function return False instead of propagating.
    ''' </summary>
    Public Function Translate_F_AM(oF_AM As F_AM) As Boolean
        Try
            oF_AM.L_Account.Text = oRM.GetString("F_AM_Account")

            With LV_Account
                .Columns(0).Text = String.Empty
                .Columns(1).Text = oRM.GetString("F_AM_Amount")
                .Columns(2).Text = oRM.GetString("F_AM_Curr")
                .Columns(3).Text = oRM.GetString("F_AM_Last")
                .Columns(4).Text = String.Empty
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " Presentation"
    ''' <summary>
    ''' Applies font, scaling, colours and the icon list, and returns False on any exception. When
    ''' the handle already exists, the column layout is redone at once. Passing a Nothing sender
    ''' forces that layout even if a resize is flagged as in progress.
    ''' </summary>
    Public Function Presentation_F_AM(oF_AM As F_AM) As Boolean
        Try
            oF_AM.Font = oFontMain
            Set_ScalePanel(oF_AM, oF_AM.Controls, Nothing)
            ' Builds a new font from the main font's name and size, with its style passed through
            ' Set_FontStyleAddOnly together with Bold.
            oF_AM.L_Account.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_AM.Panel_Account.BackColor = ColorBackAccount
            oF_AM.Split_Account.Panel2.BackColor = ColorBack
            oF_AM.LV_Account.BackColor = ColorBack
            oF_AM.L_Account.ForeColor = ColorTextTitle
            oF_AM.LV_Account.ForeColor = ColorText
            ' RetrieveVirtualItem looks up alert icons by key in this list's Images, so it must be
            ' assigned before items are requested.
            oF_AM.LV_Account.SmallImageList = oIcon.ImageList_flag
            If oF_AM.IsHandleCreated Then
                LV_Account_SizeChanged(Nothing, Nothing)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " Select action"
    Private Sub L_Account_Click(sender As Object, e As EventArgs)
        Try
            ' Navigation to the account plugin happens only when the form is hosted two container
            ' levels deep.
            If Me.Parent.Parent IsNot Nothing Then
                Select_PluginMain(PluginAccount, True, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "F_Main_Err_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub L_Account_MouseHover(sender As Object, e As EventArgs)
        ' Leaves the cursor unchanged while the header panel shows the NoMove2D cursor.
        If Split_Account.Panel1.Cursor <> Cursors.NoMove2D Then
            L_Account.Cursor = Cursors.Hand
        End If
    End Sub
#End Region

#Region " Listview"
    ''' <summary>
    ''' Virtual-mode callback: item index N maps directly to row N of TlRedondance, where row 0 is
    ''' the overall subtotal. When the table is missing or the index is past its rows, an empty item
    ''' is returned, because the list needs a non-null item for every index. Exceptions are
    ''' swallowed here.
    ''' </summary>
    Private Sub LV_Account_RetrieveVirtualItem(sender As Object, e As RetrieveVirtualItemEventArgs)
        Try
            If oDataSetMain.Tables(TlRedondance) Is Nothing OrElse oDataSetMain.Tables(TlRedondance).Rows.Count <= e.ItemIndex Then
                e.Item = New ListViewItem
            Else
                Dim rowItem As DataRow = oDataSetMain.Tables(TlRedondance).Rows(e.ItemIndex)

                Dim Key_image As String = String.Empty
                ' An alert colour is picked only for rows with a balance and a mode above 0;
                ' mode-0 rows are the subtotal and group headers. With alerts 100/500/2000: 50
                ' gives red, 300 orange, 2500 yellow and 1000 green. Red is tested before orange,
                ' and an Alert3 of 0 disables yellow.
                If rowItem(KeyDBalance) IsNot DBNull.Value AndAlso CInt(rowItem(KeyMode)) > 0 Then
                    Dim dBalance As Double = CDbl(rowItem(KeyDBalance))

                    If dBalance < CInt(rowItem(KeyAlert1)) Then
                        Key_image = AccountImage_AccessRed
                    ElseIf dBalance < CInt(rowItem(KeyAlert2)) Then
                        Key_image = AccountImage_AccessOrange
                    ElseIf CInt(rowItem(KeyAlert3)) <> 0 AndAlso dBalance >= CInt(rowItem(KeyAlert3)) Then
                        Key_image = AccountImage_AccessYellow
                    Else
                        Key_image = AccountImage_AccessGreen
                    End If
                Else
                    Key_image = AccountImage_AccessUnknown
                End If

                If LV_Account.SmallImageList.Images IsNot Nothing Then
                    ' IndexOfKey returns -1 for a key absent from the image list, which leaves the
                    ' item without an icon.
                    Dim iIndex As Integer = LV_Account.SmallImageList.Images.IndexOfKey(Key_image)

                    Dim lst As New ListViewItem(rowItem(KeyName).ToString, iIndex)

                    ' The Tag carries the account id and kind that LV_Account_ItemActivate reads
                    ' to choose the plugin to open.
                    Dim oAccount As New AccountHolder
                    oAccount.iIdAccount = CInt(rowItem(KeyIdAccount))
                    oAccount.Kind = CType(CInt(rowItem(KeyMode)), AType)
                    lst.Tag = oAccount

                    If rowItem(KeyDBalance) IsNot DBNull.Value Then

                        ' A non-zero balance is formatted with the row's decimal settings. A zero
                        ' balance shows the literal text F_Main_Fail when a last date exists, and
                        ' a blank cell otherwise.
                        If CDbl(rowItem(KeyDBalance)) <> 0 Then

                            lst.SubItems.Add(FormatNumber_Transaction(CDec(rowItem(KeyDBalance)), CInt(rowItem(KeyNbDec)), CInt(rowItem(KeyDispDec)), True, False))

                            Dim GroupValue As Double = CDbl(rowItem(KeyDBalance))
                            Dim ColValue As Color

                            If GroupValue > 0 Then
                                ColValue = ColorTextCredit
                            ElseIf GroupValue < 0 Then
                                ColValue = ColorTextDebit
                            ElseIf GroupValue = 0 Then
                                ColValue = ColorTextZero
                            End If

                            ' Sub-item 1 is the balance cell; its own colour only shows because
                            ' UseItemStyleForSubItems is set False below.
                            lst.SubItems(1).ForeColor = ColValue
                        ElseIf rowItem(KeyLastDate) IsNot DBNull.Value Then

                            lst.SubItems.Add("F_Main_Fail")
                        Else
                            lst.SubItems.Add(String.Empty)
                        End If

                    Else
                        lst.SubItems.Add(String.Empty)
                    End If

                    ' Sub-items follow the column order: name, balance, currency, last date, and
                    ' an empty filler for the last column, giving five cells for five columns.
                    lst.SubItems.Add(rowItem(KeyIsoCurr).ToString)
                    If rowItem(KeyLastDate) IsNot DBNull.Value Then
                        lst.SubItems.Add(CDate(rowItem(KeyLastDate)).ToShortDateString)
                    Else
                        lst.SubItems.Add(String.Empty)
                    End If
                    lst.SubItems.Add(String.Empty)

                    lst.UseItemStyleForSubItems = False

                    ' Mode-0 rows (the subtotal and group headers) are drawn bold. The overall
                    ' subtotal, identified by the Integer.MaxValue id, uses ColorTextControl,
                    ' while group rows use ColorTextSelect. Their currency cell is bold in the
                    ' control colour.
                    If CInt(rowItem(KeyMode)) = 0 Then

                        '--------------------------------SubTotal--------------------------------
                        lst.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                        If CInt(rowItem(KeyIdAccount)) = Integer.MaxValue Then
                            lst.ForeColor = ColorTextControl
                        Else
                            lst.ForeColor = ColorTextSelect
                        End If
                        '--------------------------------Balance--------------------------------
                        lst.SubItems(1).Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                        '-----------------------------------------------------------------------

                        lst.SubItems(2).Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                        lst.SubItems(2).ForeColor = ColorTextControl
                        '-----------------------------------------------------------------------
                    End If
                    e.Item = lst
                Else
                    ' Also reached when the image list has no Images collection.
                    e.Item = New ListViewItem ' Pour éviter une erreur dans la Listview lors du sizeChanged
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Double-click or Enter on an item opens the transaction plugin for normal, future, margin,
    ''' SRD and CFD accounts, or the transfer plugin for transfer accounts. The filter is built by
    ''' appending the account id between QueryIdAccountEqual and KeyAndLast. Other kinds do nothing.
    ''' </summary>
    Private Sub LV_Account_ItemActivate(sender As Object, e As EventArgs)
        Try

            ' A missing focused item or a Tag that is not an AccountHolder raises an exception,
            ' which the catch block shows.
            Dim oAccount As AccountHolder = CType(CType(sender, ListView).FocusedItem.Tag, AccountHolder)

            Select Case oAccount.Kind
                Case AType.Normal, AType.TypeFuture, AType.TypeMargin, AType.TypeSRD, AType.TypeCFD
                    Select_PluginMain(PluginTransaction, True, QueryIdAccountEqual & CStr(oAccount.iIdAccount) & KeyAndLast)
                Case AType.TypeTransfer
                    Select_PluginMain(PluginTransfer, True, QueryIdAccountEqual & CStr(oAccount.iIdAccount) & KeyAndLast)
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "F_Main_Err_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the columns. It is skipped while GesFine is loading, and normally skipped while
    ''' bGlobalInProgress is set. A Nothing sender marks a direct call and bypasses that flag. The
    ''' flag is set for the duration of the work and cleared again on success and in the catch.
    ''' </summary>
    Private Sub LV_Account_SizeChanged(sender As Object, e As EventArgs)
        Try
            If bLoadingGesFine = False Then
                If AccountVariable.bGlobalInProgress = False OrElse sender Is Nothing Then
                    AccountVariable.bGlobalInProgress = True

                    LV_Account.SuspendLayout()
                    LV_Account.BeginUpdate()

                    Set_ColumnWidthFromHeader(LVCol_Account)
                    Set_ColumnWidthFromHeader(LVCol_Amount)
                    Set_ColumnWidthFromHeader(LVCol_Currency)
                    Set_ColumnWidthFromHeader(LVCol_Date)


                    ' The filler column takes whatever width is left after the four data columns,
                    ' keeping one pixel spare. With a width of 600 and columns of 200+150+80+100,
                    ' it gets 69.
                    Dim iWidthCol5 As Integer = LV_Account.Width - LVCol_Account.Width - LVCol_Amount.Width - LVCol_Currency.Width - LVCol_Date.Width - 1

                    Dim bScroll As Boolean = False
                    ' Scrolling is needed when the list's rows plus two spare lines, times the
                    ' scaled line height, plus the header height exceed the screen height. This is
                    ' the same test Get_AccountListview uses to size the parent.
                    If (CInt(LV_Account.VirtualListSize) + 2) * PluginDashboardHeightLineScale + HeadDashboard_Hauteur() > oSystem.TailleEcran().Height Then
                        bScroll = True
                    End If

                    ' When the data columns overflow, the filler is set to 0 and the account
                    ' column shrinks to the remaining space, 20 less when a scrollbar is expected.
                    ' Example: width 400 and other columns 150+80+100 give 69, or 49 with
                    ' scrolling. Below PluginDashboardWidthMinScale, the column is clamped to that
                    ' minimum and scrolling is turned on so the overflow stays reachable.
                    If iWidthCol5 < -1 Then

                        iWidthCol5 = 0
                        Dim iWidthCol1 As Integer = LV_Account.Width - LVCol_Amount.Width - LVCol_Currency.Width - LVCol_Date.Width - 1
                        LVCol_Account.AutoResize(ColumnHeaderAutoResizeStyle.None)
                        If bScroll Then iWidthCol1 -= 20

                        If iWidthCol1 < PluginDashboardWidthMinScale Then
                            LVCol_Account.Width = PluginDashboardWidthMinScale
                            bScroll = True
                        Else
                            LVCol_Account.Width = iWidthCol1
                        End If
                    End If

                    LVCol_Last.Width = iWidthCol5
                    LV_Account.Scrollable = bScroll

                    LV_Account.EndUpdate()
                    LV_Account.ResumeLayout()
                    AccountVariable.bGlobalInProgress = False
                End If
            End If
        Catch ex As Exception
            AccountVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "F_Main_Err_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region " Account"
    ''' <summary>
    ''' Rebuilds TlRedondance and the list size; it only runs while the form is created and not
    ''' disposing. bGlobalInProgress is raised during the build so that resize events fired
    ''' meanwhile skip layout. A forced layout is run afterwards.
    ''' </summary>
    Public Sub Get_AccountListview()

        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then
                ' Top-level tree nodes act as groups. Their child nodes are accounts whose Tag
                ' holds an AccountHolder and whose Checked state decides inclusion.
                Dim oTVC As TreeNodeCollection = CType(CType(Get_Plugin(PluginAccountTree, True), PluginUIInterface.IPlugin).ReturnAllItems, TreeNodeCollection)
                AccountVariable.bGlobalInProgress = True
                If oTVC.Count > 0 Then
                    Dim aCol() As DataColumn

                    ' On the first call the table is created with eleven typed columns. Their
                    ' order must match the positional values in every Rows.Add below. IdAccount is
                    ' the primary key so that Rows.Find can reach the subtotal and group rows
                    ' later. Later calls only clear the rows.
                    If oDataSetMain.Tables(TlRedondance) Is Nothing Then
                        oDataSetMain.Tables.Add(TlRedondance)
                        For Each Val As String In (KeyIdAccount & "," & KeyName & "," & KeyDispDec & "," & KeyNbDec & "," & KeyIsoCurr & "," & KeyAlert1 & "," & KeyAlert2 & "," & KeyAlert3 & "," & KeyMode & "," & KeyLastDate & "," & KeyDBalance).Split(","c)
                            Dim oCol As New DataColumn
                            oCol.ColumnName = Val
                            Select Case Val
                                Case KeyIdAccount, KeyNbDec, KeyDispDec, KeyAlert1, KeyAlert2, KeyAlert3, KeyMode
                                    oCol.DataType = GetType(Long)
                                Case KeyName, KeyIsoCurr
                                    oCol.DataType = GetType(String)
                                Case KeyDBalance
                                    oCol.DataType = GetType(Double)
                                Case KeyLastDate
                                    oCol.DataType = GetType(Date)
                            End Select
                            oDataSetMain.Tables(TlRedondance).Columns.Add(oCol)
                        Next
                        aCol = {oDataSetMain.Tables(TlRedondance).Columns(KeyIdAccount)}
                        oDataSetMain.Tables(TlRedondance).PrimaryKey = aCol
                    Else
                        oDataSetMain.Tables(TlRedondance).Clear()
                    End If

                    ' Reads the user id, then calls static functions in plugin DLLs from the
                    ' application folder for the reference currency id, the gain account and
                    ' category ids, and the reference currency ISO code.
                    Dim iIdUser As Integer = GetXml_KeyInteger(XmlDocReference, KeyIdUser, String.Empty)
                    Dim iIdCurrencyRef As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginCurrency), PluginUIInterface_DLL), PluginUIInterface_class, "Get_CurrencyRef", Nothing))
                    Dim iIdCurrentGainAccount As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginCurrency), PluginCurrencyGain_DLL), PluginUIInterface_class, "Get_CurrentGainIdAccount", Nothing))
                    Dim iIdCurrentGainCat As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginCurrency), PluginCurrencyGain_DLL), PluginUIInterface_class, "Get_CurrentGainIdCat", Nothing))
                    Dim CurrRef As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginParameters), PluginUIInterface_class, "Get_CurrencyRefIso", Nothing).ToString

                    Dim oParameters As New GesFineBdd.ParametersSQL
                    ' Tomorrow's date is passed as @DateEnd to the account query. Keying the
                    ' loaded table on IdAccount lets each account row be found with Rows.Find.
                    oParameters.Add("@DateEnd", FormatDate_DateToBdd(Date.Today.AddDays(1)))
                    LoadTableBddInTableDts(TlAccount, QuerySelectAccount, oConnection, oDataSetMain, oParameters)
                    Dim aCol_Account() As DataColumn = {oDataSetMain.Tables(TlAccount).Columns(KeyIdAccount)}
                    oDataSetMain.Tables(TlAccount).PrimaryKey = aCol_Account

                    Dim SecurityTS As String = String.Empty
                    Get_AccountListSecurityCheck(SecurityTS) 'Important pour Load de Security_TS car il y a le preload de Account APRES la securité, mais la sécurité à besoin de la liste des compte.
                    ' The loop below reads TlTransaction and TlCurrency, and nothing else in this
                    ' method loads those tables.
                    SecurityTSLoad(iIdUser, iIdCurrencyRef, RefreshType.NONE, TlTransaction, Nothing, 0, False, SecurityTS, True, Nothing, Date.Today, False, Nothing, True)
                    Get_CurrencyLast(TlCurrency, Date.Today)

                    ' If the reference currency is not found, RateCurrRef stays 0, and every
                    ' converted total then comes out as 0.
                    Dim rowCurrRef As DataRow = oDataSetMain.Tables(TlCurrency).Rows.Find(CurrRef)
                    Dim RateCurrRef As Decimal
                    If rowCurrRef IsNot Nothing Then
                        RateCurrRef = CDec(rowCurrRef(KeyDBalance))
                    End If

                    ' The overall subtotal row goes first, with id Integer.MaxValue so it cannot
                    ' collide with account ids or the negative group ids. Its balance is filled in
                    ' once all groups are summed.
                    oDataSetMain.Tables(TlRedondance).Rows.Add({Integer.MaxValue, oRM.GetString("F_Main_SubTotal"), iIdCurrentGainAccount, iIdCurrentGainCat, CurrRef, 0, 0, 0, 0, DBNull.Value, DBNull.Value})


                    ' Counts the lines added to TlRedondance, starting at 1 for the subtotal row;
                    ' the final count becomes VirtualListSize.
                    Dim iCountLine As Integer = 1
                    Dim GroupValue As Decimal = 0

                    For Each tvn As TreeNode In oTVC
                        ' A group gets a header row only when Treeview_CtrlAllCheckUnCheck returns
                        ' False for its children. The header's key is the negated node name, so a
                        ' node named 7 becomes id -7.
                        If Treeview_CtrlAllCheckUnCheck(False, tvn.Nodes, 1) = False Then

                            oDataSetMain.Tables(TlRedondance).Rows.Add(0 - CInt(tvn.Name), tvn.Text, iIdCurrentGainAccount, iIdCurrentGainCat, CurrRef, 0, 0, 0, 0, DBNull.Value, DBNull.Value)
                            iCountLine += 1

                            Dim GroupValueDBalance As Decimal = 0
                            For Each tvn2 As TreeNode In tvn.Nodes
                                If tvn2.Checked = True Then
                                    Dim oAc As AccountHolder = CType(tvn2.Tag, AccountHolder)

                                    Dim iGain As Decimal = 0, iLastDateGain As DateTime = Date.MinValue

                                    Dim rowCurrTS As DataRow = oDataSetMain.Tables(TlCurrency).Rows.Find(oAc.stCurrency)
                                    Dim RateCurr As Decimal
                                    If rowCurrTS IsNot Nothing Then
                                        RateCurr = CDec(rowCurrTS(KeyDBalance))
                                    Else
                                        RateCurr = 0
                                    End If

                                    ' Only transfer, future and margin accounts add a gain
                                    ' computed from their transaction rows. They need a known
                                    ' account currency rate to do so. Every other kind uses the
                                    ' opening balance alone.
                                    Select Case oAc.Kind
                                        Case AType.TypeTransfer, AType.TypeFuture, AType.TypeMargin
                                            If RateCurr <> 0 Then
                                                Dim stIsoCurr As String = String.Empty
                                                ' Walks this account's transaction rows in date
                                                ' order. Each row's result from Get_TSBalanceOrGain
                                                ' is summed into iGain, using the rate of the row's
                                                ' own currency and the account's rate. The latest
                                                ' KeyLastDateTS seen is kept as well.
                                                Dim row() As DataRow = oDataSetMain.Tables(TlTransaction).Select(QuerySecurity_IdAccountEqual & oAc.iIdAccount, QueryOptOrder_Date)
                                                Dim LastIdSecurity As Integer = 0
                                                Dim LastIdAType As Integer = 0
                                                Dim RateCurrFrTS As Decimal

                                                For Each rowItem As DataRow In row
                                                    ' When the security id or type changes after the
                                                    ' first block, the running gain is rounded to the
                                                    ' account's maximum decimals before the next block
                                                    ' adds to it.
                                                    If LastIdSecurity <> CInt(rowItem(KeyIdAccount)) OrElse LastIdAType <> CInt(rowItem(KeyIdAType)) Then
                                                        If LastIdSecurity <> 0 Then
                                                            iGain = Math.Round(iGain, oAc.iNbDecimalMax)
                                                        End If
                                                        LastIdSecurity = CInt(rowItem(KeyIdAccount))
                                                        LastIdAType = CInt(rowItem(KeyIdAType))
                                                    End If
                                                    ' The currency lookup is repeated only when the ISO
                                                    ' code differs, case-insensitively, from the
                                                    ' previous row's. A currency missing from TlCurrency
                                                    ' gives a rate of 0.
                                                    If String.Compare(stIsoCurr, rowItem(KeyIsoCurr).ToString, True) <> 0 Then
                                                        stIsoCurr = rowItem(KeyIsoCurr).ToString

                                                        Dim rowCurrFrTS As DataRow = oDataSetMain.Tables(TlCurrency).Rows.Find(stIsoCurr)
                                                        If rowCurrFrTS IsNot Nothing Then
                                                            RateCurrFrTS = CDec(rowCurrFrTS(KeyDBalance))
                                                        Else
                                                            RateCurrFrTS = 0
                                                        End If
                                                    End If

                                                    If rowItem(KeyLastDateTS) IsNot DBNull.Value AndAlso CDate(rowItem(KeyLastDateTS)) > iLastDateGain Then
                                                        iLastDateGain = CDate(rowItem(KeyLastDateTS))
                                                    End If
                                                    iGain += Get_TSBalanceOrGain(False, rowItem, Date.Today, RateCurrFrTS, RateCurr, 15)
                                                Next
                                                iGain = Math.Round(iGain, oAc.iNbDecimalMax)
                                            End If
                                    End Select

                                    ' The opening balance is rounded to the account's maximum
                                    ' decimals, and its date is cut to the day. An account missing
                                    ' from TlAccount counts as 0 with no date.
                                    Dim rowAccount As DataRow = oDataSetMain.Tables(TlAccount).Rows.Find(oAc.iIdAccount)
                                    Dim OpeBalance As Decimal, Last As DateTime
                                    If rowAccount IsNot Nothing Then
                                        OpeBalance = Math.Round(CDec(rowAccount(KeyDayOpeBalance)), oAc.iNbDecimalMax)
                                        If rowAccount(KeyDayOpeBalanceDate) IsNot DBNull.Value Then
                                            Last = CDate(rowAccount(KeyDayOpeBalanceDate)).Date
                                        Else
                                            Last = Nothing
                                        End If
                                    Else
                                        OpeBalance = 0
                                        Last = Nothing
                                    End If

                                    Dim LastTrans As Object
                                    ' LastTrans is the later of the opening-balance date and the
                                    ' latest transaction date, or DBNull when neither was set.
                                    If Last <> Nothing OrElse iLastDateGain <> Nothing Then
                                        If Last > iLastDateGain Then LastTrans = Last Else LastTrans = iLastDateGain
                                    Else
                                        LastTrans = DBNull.Value
                                    End If

                                    ' For example, an opening balance of 1000.00 plus a gain of
                                    ' 12.346 at 2 decimals gives 1012.35.
                                    Dim rowBalance As Decimal = OpeBalance + Math.Round(iGain, oAc.iNbDecimalMax)

                                    ' Account names are indented with five spaces under their
                                    ' group header. The account kind is stored as the numeric
                                    ' mode.
                                    oDataSetMain.Tables(TlRedondance).Rows.Add(oAc.iIdAccount, SpaceEx(5) & oAc.stNameDecrypted, oAc.iNbDecimalMax, oAc.iNbDecimalDisplay, oAc.stCurrency, oAc.iAlert1, oAc.iAlert2, oAc.iAlert3, CInt(oAc.Kind), LastTrans, rowBalance)
                                    ' Balances are converted to the reference currency by dividing
                                    ' by the account's rate and multiplying by the reference rate:
                                    ' 110 at rate 1.10 with a reference rate of 1 adds 100.
                                    ' Accounts without a rate are left out of both totals.
                                    If RateCurr <> 0 Then
                                        GroupValueDBalance += Math.Round(((rowBalance / RateCurr) * RateCurrRef), oAc.iNbDecimalMax)
                                        GroupValue += Math.Round(((rowBalance / RateCurr) * RateCurrRef), oAc.iNbDecimalMax)
                                    End If

                                    iCountLine += 1
                                End If
                            Next
                            ' Writes the group's converted total into its header row, found by the
                            ' negated node name.
                            oDataSetMain.Tables(TlRedondance).Rows.Find(0 - CInt(tvn.Name))(KeyDBalance) = GroupValueDBalance
                        End If
                    Next

                    oDataSetMain.Tables(TlRedondance).Rows.Find(Integer.MaxValue)(KeyDBalance) = GroupValue

                    ' Once the totals are in, the temporary source tables are dropped, so each
                    ' rebuild loads them afresh.
                    oDataSetMain.Tables(TlRedondance).AcceptChanges()

                    oDataSetMain.Tables.Remove(TlAccount)
                    oDataSetMain.Tables.Remove(TlTransaction)
                    oDataSetMain.Tables.Remove(TlCurrency)

                    '--------------------------------------------
                    LV_Account.VirtualListSize = iCountLine
                    '--------------------------------------------

                    If (iCountLine + 2) * PluginDashboardHeightLineScale + HeadDashboard_Hauteur() > oSystem.TailleEcran().Height Then
                        ' When the rows would not fit on screen, the host fills its own parent's
                        ' height minus the margin and 16. Otherwise it is sized to the rows plus
                        ' two spare lines and the header.
                        Me.Parent.Height = Me.Parent.Parent.Height - PluginDashboardMarginScale - 16
                    Else
                        Me.Parent.Height = (iCountLine + 2) * PluginDashboardHeightLineScale + HeadDashboard_Hauteur()
                    End If

                Else
                    ' With no tree nodes, the list is emptied and the host falls back to the
                    ' default dashboard height.
                    LV_Account.VirtualListSize = 0
                    Me.Parent.Height = PluginDashboardHeightDefaultScale
                End If
                ' Clears the flag, forces a column layout, then invalidates the list so visible
                ' items are requested again from the new rows.
                AccountVariable.bGlobalInProgress = False

                LV_Account_SizeChanged(Nothing, Nothing)

                LV_Account.Invalidate()

                ' When the dashboard sits in a FlowLayoutPanel, the main executable is asked to
                ' readjust the dashboard's size for that panel.
                If TypeOf Me.Parent.Parent Is FlowLayoutPanel Then
                    Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, FC_DASHBOARD_AJUSTSIZE, New Object() {CType(Me.Parent.Parent, FlowLayoutPanel)})
                End If
            End If
        Catch ex As Exception
            AccountVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "F_Main_Err_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Internal Function"
    ''' <summary>
    ''' The header height is the scaled head height plus the splitter width plus 16. It is used by
    ''' both the scroll test and the parent-height calculation.
    ''' </summary>
    Private Function HeadDashboard_Hauteur() As Integer
        Return PluginDashboardHeightHeadScale + Split_Account.SplitterWidth + 16
    End Function
#End Region

#End Region

End Class
