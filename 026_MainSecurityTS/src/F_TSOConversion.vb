' Shows a modal dialog that records a pair of linked transaction-origin entries for one account: a
' cancelled entry on a source security and a done entry on a target security, both of kind share
' creation. Add and Modify take the caller's record by reference, load the related security and
' account data, fill the combos and show the form. After the dialog closes they write
' strTSOSelectedOrigin back to the caller. Bt_OK_Click validates the input, then either inserts
' both rows and links each to the other, or rewrites both rows of an existing pair and keeps the
' local notes table in step. Win_Closed drops the dataset tables the combos were filled from, and
' bNeedUpdateData tells the caller whether anything was saved.
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Public Class F_TSOConversion
    ''' <summary>
    ''' Set_LayoutProperties passes this pair to Set_ScaleVariableForm with a 500 by 390 base. The
    ''' resulting values become the dialog size in Add and Modify, and the minimum size in Win_Load.
    ''' </summary>
    Private iSizeXNoScale As Integer
    Private iSizeYNoScale As Integer
    ''' <summary>
    ''' Holds the caller's record for the life of the dialog. The OK handler overwrites its fields
    ''' and Add/Modify assign it back to the ByRef argument after ShowDialog returns, so the caller
    ''' receives every change, including bNeedUpdateData.
    ''' </summary>
    Private strTSOSelectedOrigin As TransactionSecurityOrigin
    ''' <summary>
    ''' The linked record of the pair, loaded only in Modify. Both status branches of Modify read
    ''' its iIdSecurity, so the record being modified is expected to carry a transaction link.
    ''' </summary>
    Private strTSOSelected_Link As TransactionSecurityOrigin
    ''' <summary>
    ''' Cached security data for the two combos. The target's decimal settings drive the formatting
    ''' of the count and quotation fields.
    ''' </summary>
    Private strSecuritySource As SecurityStock
    Private strSecurityTarget As SecurityStock
    Private strAccount As AccountHolder
    Public eFormType As FormType
    ''' <summary>
    ''' Handed to CloseFormTopMost on both FormClosing and FormClosed.
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Entry point for creating a new pair; eFormType must already be iFormAddData so the title and
    ''' the OK handler take the insert path. The caller's record seeds the preselected source
    ''' security and account. The target combo starts with no preselection (id 0).
    ''' </summary>
    Public Sub Add(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            strTSOSelectedOrigin = strTSOSelected
            ' The source security is looked up only for a positive id; with 0 strSecuritySource
            ' stays unset until the source combo selection changes.
            If strTSOSelectedOrigin.iIdSecurity > 0 Then
                Dim TVwSearch As TreeView = Get_Plugin(My.Resources.XX02GF_Title_TreeView, True).ReturnControlOfItems()
                strSecuritySource = Get_SecurityData(TVwSearch, strTSOSelectedOrigin.iIdSecurity)
            End If
            If strTSOSelectedOrigin.iIdAccount > 0 Then
                strAccount = Get_AccountData(strTSOSelectedOrigin.iIdAccount)
            End If
            ' Handlers must be attached before the combos are filled and the form is shown, so
            ' that later selection changes are handled.
            Set_Properties()
            Set_LayoutTexts(Me)
            Set_LayoutProperties(Me)
            Get_SecurityAllCombo(CB_SecuritySource, My.Resources.XX02DB_SecurityStock, True, strTSOSelectedOrigin.iIdSecurity, SecurityTSVariable.bGlobalInProgress)
            Get_SecurityAllCombo(CB_SecurityTarget, My.Resources.XX02DB_SecuritiesTransactionsKinds, True, 0, SecurityTSVariable.bGlobalInProgress)
            Get_AccountCombo(CB_Account, My.Resources.XX02DB_Accounts, True, strTSOSelectedOrigin.iIdAccount, True, True, False, SecurityTSVariable.bGlobalInProgress, False)
            ' Focus starts on the target combo, because the source and account are normally
            ' already preselected from the record.
            CB_SecurityTarget.Select()
            MyBase.Size = New System.Drawing.Size(iSizeXNoScale, iSizeYNoScale)
            ' TopMost is cleared again in Win_Show, so the dialog comes to the front on opening
            ' without staying above other windows afterwards.
            Me.TopMost = True
            MyBase.ShowDialog()
            ' Runs only after the dialog has closed, which hands the possibly modified record and
            ' its bNeedUpdateData flag back to the caller.
            strTSOSelected = strTSOSelectedOrigin
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Entry point for editing an existing pair; the caller may pass either the cancelled
    ''' source-side row or the done target-side row, and the form is filled the same way in both
    ''' cases.
    ''' </summary>
    Public Sub Modify(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            strTSOSelectedOrigin = strTSOSelected

            ' The linked record is needed to show the other side of the pair. It is only fetched
            ' when the link kind is Transaction and the id is positive.
            If (strTSOSelectedOrigin.oKindLink = TSOLinkType.Transaction) AndAlso (strTSOSelectedOrigin.iIdLinkTransaction > 0) Then
                strTSOSelected_Link = Get_TSOData(strTSOSelectedOrigin.iIdLinkTransaction)
            End If
            Dim TVwSearch As TreeView = Get_Plugin(My.Resources.XX02GF_Title_TreeView, True).ReturnControlOfItems()
            strAccount = Get_AccountData(strTSOSelectedOrigin.iIdAccount)
            Set_Properties()
            Set_LayoutTexts(Me)
            Set_LayoutProperties(Me)
            ' A cancelled record is the source side, so its link supplies the target security,
            ' count and quotation. Otherwise the opened record is the done target side and its
            ' link supplies the source. For example, opening the done row of a pair takes count
            ' and quotation from that row itself, while opening the cancelled row takes them from
            ' the linked done row.
            If strTSOSelectedOrigin.oStatus = TSStatus.iStatusCancelled Then
                strSecuritySource = Get_SecurityData(TVwSearch, strTSOSelectedOrigin.iIdSecurity)
                strSecurityTarget = Get_SecurityData(TVwSearch, strTSOSelected_Link.iIdSecurity)
                Get_SecurityAllCombo(CB_SecuritySource, My.Resources.XX02DB_SecurityStock, False, strTSOSelectedOrigin.iIdSecurity, SecurityTSVariable.bGlobalInProgress)
                Get_SecurityAllCombo(CB_SecurityTarget, My.Resources.XX02DB_SecuritiesTransactionsKinds, False, strTSOSelected_Link.iIdSecurity, SecurityTSVariable.bGlobalInProgress)
                NUD_NbSecurity.Value = strTSOSelected_Link.dcNb
                NUD_Quotation.Value = strTSOSelected_Link.dcValue
            Else
                strSecuritySource = Get_SecurityData(TVwSearch, strTSOSelected_Link.iIdSecurity)
                strSecurityTarget = Get_SecurityData(TVwSearch, strTSOSelectedOrigin.iIdSecurity)
                Get_SecurityAllCombo(CB_SecuritySource, My.Resources.XX02DB_SecurityStock, False, strTSOSelected_Link.iIdSecurity, SecurityTSVariable.bGlobalInProgress)
                Get_SecurityAllCombo(CB_SecurityTarget, My.Resources.XX02DB_SecuritiesTransactionsKinds, False, strTSOSelectedOrigin.iIdSecurity, SecurityTSVariable.bGlobalInProgress)
                NUD_NbSecurity.Value = strTSOSelectedOrigin.dcNb
                NUD_Quotation.Value = strTSOSelectedOrigin.dcValue
            End If
            Get_AccountCombo(CB_Account, My.Resources.XX02DB_Accounts, False, strTSOSelectedOrigin.iIdAccount, True, True, False, SecurityTSVariable.bGlobalInProgress, False)
            ' Only the date part is kept, matching how the date is stored on save in the Add path.
            DTP_Date.Value = strTSOSelectedOrigin.dDate.Date
            TB_Notes.Text = strTSOSelectedOrigin.stNoteDecrypted

            ' Focus starts on Cancel, so pressing Enter right away leaves the pair unchanged.
            Cancel.Select()
            MyBase.Size = New System.Drawing.Size(iSizeXNoScale, iSizeYNoScale)
            Me.TopMost = True
            MyBase.ShowDialog()
            strTSOSelected = strTSOSelectedOrigin
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Wires every event handler of the form. The Created check attaches them only while the window
    ''' does not yet exist; this keeps a second call before showing from registering each handler
    ''' twice.
    ''' </summary>
    Private Sub Set_Properties()
        Try
            If Me.Created = False Then
                AddHandler Me.Load, AddressOf Win_Load
                AddHandler Me.Shown, AddressOf Win_Show
                AddHandler MyBase.FormClosing, AddressOf Win_Closing
                AddHandler MyBase.FormClosed, AddressOf Win_Closed
                AddHandler OK.Click, AddressOf Bt_OK_Click
                AddHandler Cancel.Click, AddressOf Bt_Cancel_Click
                AddHandler CB_SecuritySource.SelectedIndexChanged, AddressOf CB_SecuritySource_SelectedIndexChanged
                AddHandler CB_SecuritySource.KeyDown, AddressOf CB_KeyDown
                AddHandler CB_SecurityTarget.SelectedIndexChanged, AddressOf CB_SecurityTarget_SelectedIndexChanged
                AddHandler CB_SecurityTarget.KeyDown, AddressOf CB_SecurityTarget_KeyDown
                AddHandler CB_Account.SelectedIndexChanged, AddressOf CB_Account_SelectedIndexChanged
                AddHandler CB_Account.KeyDown, AddressOf CB_Account_KeyDown
                AddHandler DTP_Date.KeyPress, AddressOf DTP_KeyPress
                AddHandler NUD_NbSecurity.ValueChanged, AddressOf NUD_NbSecurity_ValueChanged
                AddHandler NUD_NbSecurity.KeyPress, AddressOf NUD_NbSecurity_KeyPress
                AddHandler NUD_NbSecurity.KeyDown, AddressOf NUD_KeyDown
                AddHandler NUD_NbSecurity.Enter, AddressOf NUD_NbSecurity_Enter
                AddHandler NUD_Quotation.ValueChanged, AddressOf NUD_Quotation_ValueChanged
                AddHandler NUD_Quotation.KeyPress, AddressOf NUD_Quotation_KeyPress
                AddHandler NUD_Quotation.KeyDown, AddressOf NUD_Quotation_KeyDown
                AddHandler NUD_Quotation.Enter, AddressOf NUD_Quotation_Enter
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets localized captions through oRM. The title depends on eFormType, and any other form type
    ''' leaves the title as designed. Returns False instead of throwing when a lookup fails, and
    ''' callers ignore the result.
    ''' </summary>
    Private Function Set_LayoutTexts(ByVal sender As F_TSOConversion) As Boolean
        Try
            Select Case eFormType
                Case FormType.iFormAddData
                    sender.Text = oRM.GetString(My.Resources.XX03GF_Add_Text)
                Case FormType.iFormModifyData
                    sender.Text = oRM.GetString(My.Resources.FS46GF_Form_Title)
            End Select
            sender.L_SecuritySource.Text = oRM.GetString(My.Resources.FS38GF_Security_Titles)
            sender.L_SecurityTarget.Text = oRM.GetString(My.Resources.FS44GF_Label)
            sender.L_Account.Text = oRM.GetString(My.Resources.FS22GF_Column_Accounts)
            sender.L_Date.Text = oRM.GetString(My.Resources.FS15GF_Column_DateTransaction)
            sender.L_SecurityTargetLabel.Text = oRM.GetString(My.Resources.FS38GF_Security_Label)
            sender.L_NbSecurity.Text = oRM.GetString(My.Resources.FS14GF_Label)
            sender.L_Quotation.Text = oRM.GetString(My.Resources.FS45GF_Label)
            sender.L_Notes.Text = oRM.GetString(My.Resources.FS20GF_Column_Notes)

            sender.OK.Text = "+ " & oRM.GetString(My.Resources.XX03GF_Text)
            sender.Cancel.Text = "+ " & oRM.GetString(My.Resources.XX20GF_Text)
            Set_LayoutTexts = True
        Catch ex As Exception
            Set_LayoutTexts = False
        End Try
    End Function

    ''' <summary>
    ''' Applies icon, main font and scaling, then gives every input control and the target label a
    ''' bold variant of the main font. Returns False on any exception, and callers ignore the
    ''' result.
    ''' </summary>
    Private Function Set_LayoutProperties(ByVal sender As F_TSOConversion) As Boolean
        Try
            sender.Icon = oIconLogoGesFine
            sender.Font = oFontMain
            Set_ScalePanel(sender, sender.Controls, Nothing)
            ' The 500 by 390 base size is what gets scaled into iSizeXNoScale and iSizeYNoScale.
            Set_ScaleVariableForm(sender, 500, 390, iSizeXNoScale, iSizeYNoScale)
            sender.CB_SecuritySource.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.CB_SecurityTarget.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.CB_Account.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.DTP_Date.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.NUD_NbSecurity.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.NUD_Quotation.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            sender.L_SecurityTargetLabel.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.L_SecurityTargetLabel.ForeColor = ColorTextControl
            Set_LayoutProperties = True
        Catch ex As Exception
            Set_LayoutProperties = False
        End Try
    End Function

    Private Sub Win_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The minimum size equals the size set before ShowDialog, so the user can enlarge the
            ' dialog but never shrink it below its scaled layout.
            MyBase.MinimumSize = New System.Drawing.Size(iSizeXNoScale, iSizeYNoScale)
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, My.Resources.XX02XMNameNode, String.Empty)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Win_Show(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Called with True while closing and with False once closed, both times against oHandleParent.
    ''' </summary>
    Private Sub Win_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Win_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)
            ' Removes the three tables named by the same resources passed to the combo fillers in
            ' Add and Modify. Each removal is guarded, so a table that is absent is simply
            ' skipped.
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables(My.Resources.XX02DB_SecurityStock) Is Nothing Then
                    oDataSetMain.Tables.Remove(My.Resources.XX02DB_SecurityStock)
                End If
                If Not oDataSetMain.Tables(My.Resources.XX02DB_SecuritiesTransactionsKinds) Is Nothing Then
                    oDataSetMain.Tables.Remove(My.Resources.XX02DB_SecuritiesTransactionsKinds)
                End If
                If Not oDataSetMain.Tables(My.Resources.XX02DB_Accounts) Is Nothing Then
                    oDataSetMain.Tables.Remove(My.Resources.XX02DB_Accounts)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Bt_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim strPluginFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, My.Resources.XX01GF_StartupName)
            Dim strSymbols As String = My.Resources.XX01GF_AssemblyName, strPublicClass As String = My.Resources.XX01GF_Name_Internal
            ' Paired with the call in the Finally of this handler, which runs after every branch
            ' of the Select and also when an exception reaches the Catch.
            Run_SubStaticFromPlugin(strPluginFilePath, strSymbols, strPublicClass, New Object() {oRM.GetString(My.Resources.FS11GF_Form_Title), True})

            ' The account id as text is the key for the account's default payment mode. CInt turns
            ' an empty selection into "0".
            Dim strIdentifier As String = CInt(CB_Account.SelectedValue).ToString

            ' Only an account whose payment default is Nothing or Undefined may record this pair.
            ' The two named payment modes each show their own message and leave the dialog open.
            ' Any other value falls through and does nothing.
            Select Case Get_TSOPaymentDefault(strIdentifier, 0)
                Case Nothing, TSPayment.Undefined
                    ' SelectedValue is converted implicitly to Integer, so a combo with no
                    ' selection yields 0 and fails the positive checks below.
                    Dim iIdTSOSecuritySource As Integer = CB_SecuritySource.SelectedValue
                    Dim iIdTSOSecurityTarget As Integer = CB_SecurityTarget.SelectedValue
                    Dim iIdAccount As Integer = CB_Account.SelectedValue

                    ' Every id and both amounts must be strictly positive. For example, a count of
                    ' 0 shows the warning and keeps the dialog open with nothing saved.
                    If (iIdTSOSecuritySource <= 0) OrElse (iIdTSOSecurityTarget <= 0) OrElse (iIdAccount <= 0) OrElse (NUD_NbSecurity.Value <= 0) OrElse (NUD_Quotation.Value <= 0) Then
                        oMsg.ShowDialog(oRM.GetString(My.Resources.WA01RS_MessageBox_Text), oRM.GetString(My.Resources.WA08RS_MessageBox_Caption), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ElseIf iIdTSOSecuritySource = iIdTSOSecurityTarget Then
                        oMsg.ShowDialog(oRM.GetString(My.Resources.WA04RS_MessageBox_Text), oRM.GetString(My.Resources.WA08RS_MessageBox_Caption), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        ' Both kinds are looked up from the securities chosen in the source and
                        ' target combos. If either default is anything other than share creation
                        ' or none, the save is blocked.
                        Dim iKindInserted As TSKind = Get_TSOKindDefault(iIdTSOSecuritySource)
                        Dim iKindDetected As TSKind = Get_TSOKindDefault(iIdTSOSecurityTarget)
                        If ((iKindInserted <> TSKind.iKindShareCreation) AndAlso (iKindInserted <> TSKind.iKindNone)) OrElse ((iKindDetected <> TSKind.iKindShareCreation) AndAlso (iKindDetected <> TSKind.iKindNone)) Then
                            oMsg.ShowDialog(oRM.GetString(My.Resources.WA06RS_MessageBox_Text), oRM.GetString(My.Resources.WA08RS_MessageBox_Caption), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else

                            ' Both branches leave strTSOSelectedOrigin describing rows that have
                            ' been written or rewritten, and the flag and Close after the Select
                            ' apply to either branch.
                            Select Case eFormType

                                'Add
                                Case FormType.iFormAddData
                                    ' The same record is filled twice. First it describes the
                                    ' cancelled source-side row. dcNb and dcValue are not set
                                    ' here, so that first statement uses whatever amounts the
                                    ' record already holds.
                                    strTSOSelectedOrigin.iIdAccount = iIdAccount
                                    strTSOSelectedOrigin.iIdSecurity = iIdTSOSecuritySource
                                    strTSOSelectedOrigin.oStatus = TSStatus.iStatusCancelled
                                    strTSOSelectedOrigin.oKind = TSKind.iKindShareCreation
                                    strTSOSelectedOrigin.oKindLink = TSOLinkType.Transaction
                                    strTSOSelectedOrigin.oTSPayment = TSPayment.Undefined
                                    strTSOSelectedOrigin.dDate = DTP_Date.Value.Date
                                    strTSOSelectedOrigin.iIdLinkTransaction = 0
                                    strTSOSelectedOrigin.stNoteDecrypted = TB_Notes.Text.Trim

                                    Dim iSecurityTransactionOriginID As Integer
                                    ' With False, Add_SecurityTransactionOrigin returns statement
                                    ' text. Both statements are collected so that they run
                                    ' together in one ExecuteSQLNonQuery call.
                                    Dim sSQL As String = Add_SecurityTransactionOrigin(strTSOSelectedOrigin, False)

                                    ' The record is reused for the done target-side row, so after
                                    ' saving, the caller receives the target side of the pair.
                                    strTSOSelectedOrigin.iIdSecurity = iIdTSOSecurityTarget
                                    strTSOSelectedOrigin.oStatus = TSStatus.iStatusDone
                                    strTSOSelectedOrigin.dcNb = NUD_NbSecurity.Value
                                    strTSOSelectedOrigin.dcValue = NUD_Quotation.Value
                                    strTSOSelectedOrigin.iIdLinkTransaction = 0

                                    sSQL &= Environment.NewLine & Add_SecurityTransactionOrigin(strTSOSelectedOrigin, False)

                                    Dim strErrorSend As String = String.Empty

                                    If sSQL <> String.Empty Then
                                        If ExecuteSQLNonQuery(sSQL, oConnection, True, False, True, Nothing, strErrorSend) Then
                                            ' Reads the newest id for the target security and
                                            ' account. The source row, inserted just before it in
                                            ' the same batch, is taken to have the id one lower.
                                            ' For example, a target id of 57 makes the source 56,
                                            ' and the two link statements point 57 to 56 and 56 to
                                            ' 57.
                                            iSecurityTransactionOriginID = Get_IdMaxTableNoInDataset(My.Resources.XX02DB_SecuritiesTransactionsOrigin, New Integer() {iIdTSOSecurityTarget, iIdAccount}, New String() {My.Resources.XX02DB_SecurityStockID, My.Resources.XX02DB_AccountsID}, My.Resources.FS19GF_QueryStart, oConnection, oDataSetMain)

                                            sSQL = String.Concat(My.Resources.FS64GF_QueryLinkStart, CStr(iSecurityTransactionOriginID), My.Resources.FS64GF_QueryLinkWhere, CStr(iSecurityTransactionOriginID - 1), My.Resources.FS64GF_QueryLinkAndX, CStr(3), My.Resources.FS64GF_QueryEnd)
                                            sSQL = String.Concat(sSQL, Environment.NewLine, My.Resources.FS64GF_QueryLinkStart, CStr(iSecurityTransactionOriginID - 1), My.Resources.FS64GF_QueryLinkWhere, CStr(iSecurityTransactionOriginID), My.Resources.FS64GF_QueryLinkAndX, CStr(3), My.Resources.FS64GF_QueryEnd)
                                            ' The result of the link update is not checked, so a
                                            ' failure here still lets the dialog close with the
                                            ' flag set.
                                            ExecuteSQLNonQuery(sSQL, oConnection, True, True, False, Nothing, String.Empty)
                                            ' The local notes table gets the trimmed plain text
                                            ' for both ids. AcceptChanges leaves those rows
                                            ' unchanged from the dataset's point of view, so they
                                            ' are not sent again as pending edits.
                                            If TB_Notes.Text.Trim <> String.Empty Then
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Add(iSecurityTransactionOriginID - 1, iIdAccount, TB_Notes.Text.Trim)
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Add(iSecurityTransactionOriginID, iIdAccount, TB_Notes.Text.Trim)
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).AcceptChanges()
                                            End If
                                        Else
                                            oMsg.ShowDialog(oRM.GetString(My.Resources.XX22RS_UpdateQueryError) & Environment.NewLine & Environment.NewLine & strErrorSend, My.Resources.XX23RS_UpdateQueryError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                    End If

                                    'Modify
                                Case FormType.iFormModifyData
                                    Dim strNotesEncrypted As String
                                    Dim TSOtarget As Integer, iSecurityTransactionOriginOppositeID As Integer

                                    ' Works out both row ids of the pair. TSOtarget ends up
                                    ' holding the cancelled source-side row and
                                    ' iSecurityTransactionOriginOppositeID the done target-side
                                    ' row, whichever side was opened. When the link no longer
                                    ' resolves to a security, the missing side is first created
                                    ' through Add_SecurityTransactionOrigin with True, and its id
                                    ' is read back as the newest row for that security and
                                    ' account.
                                    If strTSOSelectedOrigin.oStatus = TSStatus.iStatusCancelled Then
                                        TSOtarget = strTSOSelectedOrigin.iIdTSO
                                        If Get_SecurityFromIdTSO(strTSOSelectedOrigin.iIdLinkTransaction, True).iIdSecurity > 0 Then
                                            iSecurityTransactionOriginOppositeID = strTSOSelectedOrigin.iIdLinkTransaction
                                        Else
                                            strTSOSelectedOrigin.iIdSecurity = iIdTSOSecurityTarget
                                            strTSOSelectedOrigin.oStatus = TSStatus.iStatusDone
                                            strTSOSelectedOrigin.dcNb = NUD_NbSecurity.Value
                                            strTSOSelectedOrigin.dcValue = NUD_Quotation.Value
                                            strTSOSelectedOrigin.iIdLinkTransaction = 0
                                            Add_SecurityTransactionOrigin(strTSOSelectedOrigin, True)
                                            iSecurityTransactionOriginOppositeID = Get_IdMaxTableNoInDataset(My.Resources.XX02DB_SecuritiesTransactionsOrigin, New Integer() {strTSOSelectedOrigin.iIdSecurity, iIdAccount}, New String() {My.Resources.XX02DB_SecurityStockID, My.Resources.XX02DB_AccountsID}, My.Resources.FS19GF_QueryStart, oConnection, oDataSetMain)
                                        End If
                                    Else
                                        iSecurityTransactionOriginOppositeID = strTSOSelectedOrigin.iIdTSO
                                        If Get_SecurityFromIdTSO(strTSOSelectedOrigin.iIdLinkTransaction, True).iIdSecurity > 0 Then
                                            TSOtarget = strTSOSelectedOrigin.iIdLinkTransaction
                                        Else
                                            ' A recreated source side carries zero count and
                                            ' quotation, consistent with the cancelled row written
                                            ' by the update below.
                                            strTSOSelectedOrigin.iIdSecurity = iIdTSOSecuritySource
                                            strTSOSelectedOrigin.oStatus = TSStatus.iStatusCancelled
                                            strTSOSelectedOrigin.dcNb = 0
                                            strTSOSelectedOrigin.dcValue = 0
                                            strTSOSelectedOrigin.iIdLinkTransaction = 0
                                            Add_SecurityTransactionOrigin(strTSOSelectedOrigin, True)
                                            TSOtarget = Get_IdMaxTableNoInDataset(My.Resources.XX02DB_SecuritiesTransactionsOrigin, New Integer() {strTSOSelectedOrigin.iIdSecurity, iIdAccount}, New String() {My.Resources.XX02DB_SecurityStockID, My.Resources.XX02DB_AccountsID}, My.Resources.FS19GF_QueryStart, oConnection, oDataSetMain)
                                        End If
                                    End If

                                    ' objNotesCrypted holds the trimmed plain text, or DBNull when
                                    ' the notes are empty. That is the value stored in the local
                                    ' notes table, while the encrypted form goes into the SQL.
                                    Dim objNotesCrypted As Object = DBNull.Value
                                    If TB_Notes.Text.Trim <> String.Empty Then
                                        ' The encryption key is built from Get_StringId of 0 and
                                        ' of the account id, so the stored note is tied to the
                                        ' account chosen here.
                                        Dim objEncrypt As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdAccount, Integer.MaxValue))
                                        ' The encrypted note is enclosed between two StartCrypt
                                        ' markers. Empty notes are written as the EndCrypt
                                        ' resource instead.
                                        strNotesEncrypted = My.Resources.StartCrypt & objEncrypt.EncryptData(TB_Notes.Text.Trim) & My.Resources.StartCrypt
                                        objNotesCrypted = TB_Notes.Text.Trim
                                    Else
                                        strNotesEncrypted = My.Resources.EndCrypt
                                    End If

                                    ' First statement rewrites the cancelled source-side row:
                                    ' source security, cancelled status, share creation, the
                                    ' chosen date, and a link to the opposite row. It ends with
                                    ' TSOtarget, the row being rewritten. Count and quotation are
                                    ' not part of this statement.
                                    Dim sSQL As String = _
                                        My.Resources.XX02DB_Securities & " = " & CStr(CInt(CB_SecuritySource.SelectedValue)) & _
                                        My.Resources.FS14GF_QueryWhere & CStr(iIdAccount) & _
                                        My.Resources.FS14GF_QueryAndStatus & CStr(TSStatus.iStatusCancelled) & _
                                        My.Resources.FS14GF_QueryAndKind & CStr(TSKind.iKindShareCreation) & _
                                        My.Resources.FS14GF_QueryAndDate & FormatDate_DateToBdd(DTP_Date.Value) & _
                                        My.Resources.FS14GF_QueryAndX & CStr(TSOLinkType.Transaction) & _
                                        My.Resources.FS14GF_QueryAndIdLink & CStr(iSecurityTransactionOriginOppositeID) & _
                                        My.Resources.FS14GF_QueryAndIDs & CStr(1) & _
                                        My.Resources.FS14GF_QueryAndNotes & strNotesEncrypted & _
                                        My.Resources.FS14GF_QueryAndLinkTransaction & Get_BoolToSQL(False) & _
                                        My.Resources.FS64GF_QueryMid & CStr(TSOtarget) & _
                                        My.Resources.FS64GF_QueryEnd

                                    ' Second statement rewrites the done target-side row with a
                                    ' link back to TSOtarget. Count and quotation use the
                                    ' invariant culture, so the decimal separator in the SQL is a
                                    ' dot on every locale.
                                    sSQL = sSQL & Environment.NewLine & _
                                        My.Resources.XX02DB_Securities & " = " & CStr(CInt(CB_SecurityTarget.SelectedValue)) & _
                                        My.Resources.FS14GF_QueryWhere & CStr(iIdAccount) & _
                                        My.Resources.FS14GF_QueryAndStatus & CStr(TSStatus.iStatusDone) & _
                                        My.Resources.FS14GF_QueryAndKind & CStr(TSKind.iKindShareCreation) & _
                                        My.Resources.FS14GF_QueryAndDate & FormatDate_DateToBdd(DTP_Date.Value) & _
                                        My.Resources.FS14GF_QueryAndX & CStr(TSOLinkType.Transaction) & _
                                        My.Resources.FS14GF_QueryAndIdLink & CStr(TSOtarget) & _
                                        My.Resources.FS14GF_QueryAndIDs & CStr(1) & _
                                        My.Resources.FS14GF_QueryAndNotes & strNotesEncrypted & _
                                        My.Resources.FS14GF_QueryAndNb & NUD_NbSecurity.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                                        My.Resources.FS14GF_QueryAndVWAP & NUD_Quotation.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                                        My.Resources.FS14GF_QueryAndLink & Get_BoolToSQL(False) & _
                                        My.Resources.FS64GF_QueryMid & CStr(iSecurityTransactionOriginOppositeID) & _
                                        My.Resources.FS64GF_QueryEnd

                                    Dim strErrorSend1 As String = String.Empty
                                    ' Both updates go through one ExecuteSQLNonQuery call. On
                                    ' failure the error text arrives in strErrorSend1 and the
                                    ' local notes are left untouched.
                                    If ExecuteSQLNonQuery(sSQL, oConnection, True, False, True, Nothing, strErrorSend1) Then
                                        ' Notes are synced only when the text differs from the
                                        ' note loaded with the record. A note that was empty
                                        ' before gets new rows for both ids. A changed non-empty
                                        ' note updates both rows. A cleared note deletes both
                                        ' rows. For example, changing "a" to "" deletes the two
                                        ' notes rows.
                                        If TB_Notes.Text.Trim <> strTSOSelectedOrigin.stNoteDecrypted Then
                                            If strTSOSelectedOrigin.stNoteDecrypted = String.Empty Then
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Add(TSOtarget, iIdAccount, TB_Notes.Text.Trim)
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Add(iSecurityTransactionOriginOppositeID, iIdAccount, TB_Notes.Text.Trim)
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).AcceptChanges()
                                            ElseIf TB_Notes.Text.Trim <> String.Empty Then
                                                ' Rows.Find looks up by the table's primary key, and
                                                ' both rows must exist here, since the old note was
                                                ' not empty.
                                                Dim dr As DataRow = oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Find(TSOtarget)
                                                dr.BeginEdit()
                                                dr.Item(My.Resources.XX02DB_AccountsID) = iIdAccount
                                                dr.Item(My.Resources.XX02DB_Notes) = objNotesCrypted
                                                dr.EndEdit()
                                                dr.AcceptChanges()

                                                dr = oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Find(iSecurityTransactionOriginOppositeID)
                                                dr.BeginEdit()
                                                dr.Item(My.Resources.XX02DB_AccountsID) = iIdAccount
                                                dr.Item(My.Resources.XX02DB_Notes) = objNotesCrypted
                                                dr.EndEdit()
                                                dr.AcceptChanges()
                                            Else
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Find(TSOtarget).Delete()
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).Rows.Find(iSecurityTransactionOriginOppositeID).Delete()
                                                oDataSetMain.Tables(My.Resources.XX02DB_NotesSecuritiesTransactionsOrigin).AcceptChanges()
                                            End If
                                        End If
                                    Else
                                        oMsg.ShowDialog(oRM.GetString(My.Resources.XX22RS_UpdateQueryError) & Environment.NewLine & Environment.NewLine & strErrorSend1, My.Resources.XX23RS_UpdateQueryError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                            ' Reached once the kind check passes, in either branch, also after an
                            ' update error message has been shown.
                            strTSOSelectedOrigin.bNeedUpdateData = True
                            Me.Close()
                        End If
                    End If
                ' This payment mode and the next one block the save with their own message, and
                ' the dialog stays open for another choice.
                Case TSPayment.AccountSecurityAccount
                    oMsg.ShowDialog(oRM.GetString(My.Resources.WA08RS_MessageBox_Text), oRM.GetString(My.Resources.WA08RS_MessageBox_Caption), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case TSPayment.SecurityAccount
                    oMsg.ShowDialog(oRM.GetString(My.Resources.WA09RS_MessageBox_Text), oRM.GetString(My.Resources.WA08RS_MessageBox_Caption), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
            ' Builds the same path and assembly as at the start of the handler, but calls the
            ' class named by XX01GF_Name_InternalEnd with a single True argument.
            Dim strPluginFilePathEnd As String = IO.Path.Combine(My.Application.Info.DirectoryPath, My.Resources.XX01GF_StartupName)
            Dim strSymbolsEnd As String = My.Resources.XX01GF_AssemblyName, strPublicClassEnd As String = My.Resources.XX01GF_Name_InternalEnd
            Run_SubStaticFromPlugin(strPluginFilePathEnd, strSymbolsEnd, strPublicClassEnd, New Object() {True})
        End Try
    End Sub

    ''' <summary>
    ''' Closing through Cancel clears the flag, so the caller knows no data was written.
    ''' </summary>
    Private Sub Bt_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            strTSOSelectedOrigin.bNeedUpdateData = False
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped while SecurityTSVariable.bGlobalInProgress is True, the same flag passed to the
    ''' combo fillers. Otherwise it refreshes the cached source security for the new selection.
    ''' </summary>
    Private Sub CB_SecuritySource_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If SecurityTSVariable.bGlobalInProgress = False Then
                Dim TVwSearch As TreeView = Get_Plugin(My.Resources.XX02GF_Title_TreeView, True).ReturnControlOfItems()
                strSecuritySource = Get_SecurityData(TVwSearch, CInt(CB_SecuritySource.SelectedValue))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_SecurityTarget_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If SecurityTSVariable.bGlobalInProgress = False Then
                Dim TVwSearch As TreeView = Get_Plugin(My.Resources.XX02GF_Title_TreeView, True).ReturnControlOfItems()
                ' A new target selection also changes the decimal limits used by the count and
                ' quotation handlers further down.
                strSecurityTarget = Get_SecurityData(TVwSearch, CInt(CB_SecurityTarget.SelectedValue))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_SecurityTarget_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Follows the same guard as the security combos, refreshing strAccount from the selected
    ''' account id.
    ''' </summary>
    Private Sub CB_Account_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If SecurityTSVariable.bGlobalInProgress = False Then
                strAccount = Get_AccountData(CInt(CB_Account.SelectedValue))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.XX02RS_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_Account_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Enter in the date picker moves focus to the next control, like the combos and numeric
    ''' fields.
    ''' </summary>
    Private Sub DTP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_NbSecurity_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Count is formatted with the target security's maximum count decimals and 0 display
        ' decimals. In Add, strSecurityTarget is only filled once the target combo selection
        ' changes, so until then its default field values are passed.
        NUD_Format_Transaction(NUD_NbSecurity, strSecurityTarget.iDecimalMaxSecurity, 0, SecurityTSVariable.bGlobalInProgress)
    End Sub

    Private Sub NUD_NbSecurity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_NbSecurity_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Both numeric fields pass iFormAddData to NUD_Select, whatever eFormType the dialog was
        ' opened with.
        NUD_Select(NUD_NbSecurity, FormType.iFormAddData)
    End Sub

    Private Sub NUD_Quotation_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The quotation uses the target security's price decimals, both the maximum and the
        ' displayed number, unlike the count, which displays none.
        NUD_Format_Transaction(NUD_Quotation, strSecurityTarget.iDecimalMaxPrice, strSecurityTarget.iDecimalDisplayPrice, SecurityTSVariable.bGlobalInProgress)
    End Sub

    Private Sub NUD_Quotation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_Quotation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Quotation_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_Quotation, FormType.iFormAddData)
    End Sub

End Class
