' Fills the security form from a stored security, either to edit it or to make a copy, then shows
' it as a modal dialog. ModifyCopy attaches the event handlers through AddEventHandlers, loads
' every control from the SecurityStock it receives, and picks the menu panel (and optionally a
' grid row) to open on. In copy mode it clears the security id and queues "Add" updates for each
' list and classification loaded from the source, so they are recorded against the new security.
' The form type in eFormType decides which of the two paths runs, and the chosen security and
' calling F_SM are kept in fields for the handlers to use while the dialog is open.
Imports PluginUIInterface
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod

Partial Public Class F_S
    Inherits Form

    '= = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = Start of the code = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = = =

#Region "Private Variables"
    Private iInitialWidth As Integer ' Initial width of the form
    Private iInitialHeight As Integer ' Initial heigth of the form
    Private strSecurity As SecurityStock ' Stock selected
    Private stNameInitial As String ' Name of the security when starting modification
    Private stISINInitial As String ' ISIN of the security when starting modification
    Private aListUpdates As ArrayList ' List of updates in memory for list composition
    Private aClassificationUpdates As ArrayList ' List of updates in memory for classification
#End Region

#Region "Shared Variables"
    ''' <summary>
    ''' Set by ModifyCopy from its caller before the dialog opens, so it is available to handlers
    ''' while the form is displayed.
    ''' </summary>
    Private oF_SM As F_SM
#End Region

    ''' <summary>
    ''' Loads the form for the security and shows it modally; the call returns only after the dialog
    ''' closes. A security whose iIdSecurity is zero or negative is ignored and no form appears.
    ''' oSItem chooses the starting panel, and iIdItem (when zero or more) chooses the price or
    ''' classification row to select there.
    ''' </summary>
    Public Sub ModifyCopy(ByVal oF_SMSelected As F_SM, ByVal strSecuritySelected As SecurityStock, ByVal oSItem As SItem, ByVal iIdItem As Integer)

        Dim oNode As TreeNode
        Dim oSecurityList As SecurityList
        Dim oSLUpd As SecurityListUpd
        Dim oRow As DataGridViewRow
        Dim oClassification As Classification
        ' Created once and refilled on each pass of the classification loop in copy mode.
        Dim oSCUpd As New SecurityClassUpd()

        Try
            If strSecuritySelected.iIdSecurity > 0 Then

                ' Runs before any control is touched. The plugin path is built from the
                ' application's own directory, and the argument array holds a resource string and
                ' True.
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringStore.Text(-1176782692)),
                                        StringStore.Text(-1176782710),
                                        StringStore.Text(-1176782662),
                                        New Object() {oRM.GetString(StringStore.Text(-1176782505)), True})

                ' Both fields are set before the handlers are attached, so any handler raised
                ' while the controls are being filled already sees the selected security.
                oF_SM = oF_SMSelected
                strSecurity = strSecuritySelected

                ' Handlers are attached before the controls are filled, so change events raised by
                ' the loading below, such as setting chkIndexList.Checked, reach their handlers.
                AddEventHandlers()
                SetTitle(Me, strSecurity.stName)
                SetupForm(Me)

                ' A NumericUpDown throws when given a value outside its Minimum to Maximum range;
                ' such an error ends loading in the Catch and the form is never shown.
                nudDecimalMaxSecurity.Value = CDec(strSecurity.iDecimalMaxSecurity)
                nudDecimalMaxPrice.Value = CDec(strSecurity.iDecimalMaxPrice)
                nudDecimalDisplayPrice.Value = CDec(strSecurity.iDecimalDisplayPrice)

                ' Each combo loader gets the stored value to preselect, with bGlobalInProgress
                ' passed through to it.
                Get_CurrencyCombo(cboCurrency, False, strSecurity.stCurrency, bGlobalInProgress)
                Get_SecurityNatureCombo(cboNature, StringStore.Text(-1176788630), False, strSecurity.oNature, bGlobalInProgress)
                Get_SecurityKindCombo(cboKind, StringStore.Text(-1176788732), strSecurity.oKind, bGlobalInProgress)
                Get_SourceCombo(cboSourceInput, StringStore.Text(-1176788688), SourceImportedData.InputOrManualEntered, False, False, False, 0, bGlobalInProgress)

                txtName.Text = strSecurity.stName
                txtISIN.Text = strSecurity.stISIN
                ' The index-list option applies only to equities. For example, an equity with
                ' iIndiceListe 3 is checked and shows the options, an equity with 0 keeps them
                ' hidden, and any other kind hides the checkbox itself.
                If strSecurity.oKind = SKind.Equity Then
                    If strSecurity.iIndiceListe > 0 Then
                        chkIndexList.Checked = True
                        DisplayIndexListOptions(True)
                    Else
                        DisplayIndexListOptions(False)
                    End If
                Else
                    chkIndexList.Visible = False
                    DisplayIndexListOptions(False)
                End If
                txtIssuer.Text = strSecurity.stIssuer
                txtNotes.Text = strSecurity.stNotes
                ' Captured after the text boxes are filled, so both initial values match exactly
                ' what the form displays at the start of the edit.
                stNameInitial = txtName.Text
                stISINInitial = txtISIN.Text.Replace(SpaceEx(1), String.Empty) ' Replace the temporary additional spaces by an empty string.

                ' Each source combo is filled before its SetSourceOptions call, so the options are
                ' set against a populated combo and its stored source id.
                Get_SourceCombo(cboSourcePriceClosing, StringStore.Text(-1176788522), SourceImportedData.SourceClosingPrice, True, False, True, strSecurity.iSourcePriceClosing, bGlobalInProgress)
                Get_SourceCombo(cboTickerPriceClosing, StringStore.Text(-1176788533), SourceImportedData.SourceTickerCodePriceClosing, True, False, False, 0, bGlobalInProgress)
                SetSourceOptions(strSecurity.iSourcePriceClosing, SourceImportedData.SourceClosingPrice)
                txtCodePriceClosing.Text = strSecurity.stCodeSourcePriceClosing
                Get_SourceCombo(cboSourcePriceLive, StringStore.Text(-1176788504), SourceImportedData.SourceLivePrice, True, False, False, strSecurity.iSourcePriceLive, bGlobalInProgress)
                Get_SourceCombo(cboTickerPriceLive, StringStore.Text(-1176788594), SourceImportedData.SourceTickerCodePriceClosing, True, False, False, 0, bGlobalInProgress)
                SetSourceOptions(strSecurity.iSourcePriceLive, SourceImportedData.SourceLivePrice)
                txtCodePriceLive.Text = strSecurity.stCodeSourcePriceLive
                ' The index sources and the ISIN source receive their stored ids, but no
                ' SetSourceOptions call follows them.
                Get_SourceCombo(cboSourceIndexLive, StringStore.Text(-1176788576), SourceImportedData.SourceLiveIndex, True, False, False, strSecurity.iSourceIndiceLive, bGlobalInProgress)
                Get_SourceCombo(cboSourceIndexComposition, StringStore.Text(-1176788416), SourceImportedData.SourceIndexComposition, True, False, False, strSecurity.iSourceIndiceComposition, bGlobalInProgress)
                Get_SourceCombo(cboSourceISIN, StringStore.Text(-1176788373), SourceImportedData.SourceTickerCodePriceClosing, True, False, False, strSecurity.iSourceISIN, bGlobalInProgress)
                txtCodeIndexLive.Text = strSecurity.stCodeSourceIndiceLive

                Get_RatioTypeCombo(cboRatioType, StringStore.Text(-1176788479), strSecurity.bRatioDownloadDivision, bGlobalInProgress)
                ' Assigned without conversion and, like the other numeric fields, raises an error
                ' caught below if the stored ratio falls outside the control's range.
                nudRatioDownload.Value = strSecurity.dcRatioDownload
                nudNbYearPrice.Value = CDec(strSecurity.iNbYearPrice)
                ' Quantities and prices are loaded only when editing. A copy starts without them,
                ' while lists and classifications are loaded in both modes.
                If eFormType = FormType.Modify Then
                    LoadQuantities(strSecurity)
                    LoadPrices(strSecurity)
                End If
                LoadLists(strSecurity)
                ' The classification tree is built and expanded one level before
                ' LoadClassifications, which fills the security's own classifications.
                TVClassificationLoad(tvClassification)
                Treeview_Expand1Level(tvClassification, 0)
                LoadClassifications(strSecurity)
                If eFormType = FormType.Copy Then
                    ' Cleared only after the lists and classifications of the source security have
                    ' been loaded, so the controls still show those of the original. From here on
                    ' they describe the new copy.
                    strSecurity.iIdSecurity = 0
                    ' Each list node shown for the original becomes an Add update carrying the
                    ' list id and the security id, which is now "0", so saving can attach the copy
                    ' to the same lists.
                    For Each oNode In tvList.Nodes
                        oSecurityList = CType(oNode.Tag, SecurityList)
                        oSLUpd.UpdateKind = UpdateType.Add
                        oSLUpd.stIdList = CStr(oSecurityList.iIdList)
                        oSLUpd.stIdSecurity = CStr(strSecurity.iIdSecurity)
                        aListUpdates.Add(oSLUpd)
                    Next
                    ' Each classification row of the original is queued the same way as an Add
                    ' update holding its Classification object.
                    For Each oRow In dgvSecurityClassification.Rows
                        oClassification = CType(oRow.Tag, Classification)
                        oSCUpd.UpdateKind = UpdateType.Add
                        oSCUpd.strClassification = oClassification
                        aClassificationUpdates.Add(oSCUpd)
                    Next
                    ' Rows in this dataset table are cleared only in copy mode, so nothing loaded
                    ' into it for the original remains in the copy.
                    oDataSetMain.Tables(StringStore.Text(-1176788422)).Rows.Clear()
                End If
                ' Menu nodes are looked up by the Name of their panel, so each case opens the
                ' matching panel. Any value not listed opens the identification panel.
                Select Case oSItem
                    Case SItem.Quantity
                        tvMenu.SelectedNode = tvMenu.Nodes(pnlQuantity.Name)
                    Case SItem.Price
                        tvMenu.SelectedNode = tvMenu.Nodes(pnlPrice.Name)
                        ' For example, SItem.Price with iIdItem 42 opens the price panel and
                        ' selects the row whose colPriceId cell is "42"; a negative iIdItem leaves
                        ' the selection alone.
                        If iIdItem >= 0 Then
                            DGV_SelectLineFromId(CStr(iIdItem), colPriceId.Index, dgvPrice, -1)
                        End If
                    Case SItem.Classification
                        tvMenu.SelectedNode = tvMenu.Nodes(pnlClassification.Name)
                        If iIdItem >= 0 Then
                            DGV_SelectLineFromId(CStr(iIdItem), colClassificationId.Index, dgvClassification, -1)
                        End If
                    Case SItem.List
                        tvMenu.SelectedNode = tvMenu.Nodes(pnlList.Name)
                    Case SItem.Alert
                        tvMenu.SelectedNode = tvMenu.Nodes(pnlAlert.Name)
                    Case Else
                        tvMenu.SelectedNode = tvMenu.Nodes(pnlIdentification.Name)
                End Select
                ' Resets the size to the stored initial dimensions after all loading, whatever
                ' resizing happened during setup.
                Me.Size = New Drawing.Size(iInitialWidth, iInitialHeight)
                ' Gives Cancel the initial focus, so pressing Enter at once does not trigger a
                ' save.
                btnCancel.Select()
                ' The next line is to display the current form above if the user changes the focus of the application
                Me.TopMost = True
                ' Modal: code after this line runs only once the dialog is closed.
                Me.ShowDialog()
            End If
        Catch ex As Exception
            ' Any error in loading or in the modal session is shown with its stack trace, and the
            ' method then returns normally to its caller.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringStore.Text(-1176782480), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ' This sub loads event handlers and link variables to controls (proper to Modify/Add components)
    Private Sub AddEventHandlers()

        Try
            ' Handlers are attached only while the form is not yet created. A second call on an
            ' already created form therefore does not add each handler again, which would make
            ' every event run its handler twice.
            If Me.Created = False Then

                ' Form events
                AddHandler MyBase.Load, AddressOf F_S_Load
                AddHandler Me.Shown, AddressOf F_S_Shown
                AddHandler MyBase.FormClosing, AddressOf F_S_FormClosing
                AddHandler MyBase.FormClosed, AddressOf F_S_FormClosed

                AddHandler tvMenu.AfterSelect, AddressOf tvMenu_AfterSelect
                AddHandler cboSelection.SelectedIndexChanged, AddressOf cboSelection_SelectedIndexChanged
                AddHandler tvMenu.Enter, AddressOf tvMenu_Enter
                AddHandler btnSave.Click, AddressOf btnSave_Click
                AddHandler btnCancel.Click, AddressOf btnCancel_Click
                AddHandler txtName.Validated, AddressOf txtName_Validated
                AddHandler txtName.KeyPress, AddressOf txtName_KeyPress
                AddHandler btnNameTrading.Click, AddressOf btnNameTrading_Click
                AddHandler cboCurrency.KeyDown, AddressOf cboCurrency_KeyDown
                AddHandler txtISIN.Validated, AddressOf txtISIN_Validated
                AddHandler txtISIN.KeyPress, AddressOf txtISIN_KeyPress
                AddHandler btnCancelISIN.Click, AddressOf btnCancelISIN_Click
                AddHandler cboKind.KeyDown, AddressOf cboKind_KeyDown
                AddHandler cboNature.KeyDown, AddressOf cboNature_KeyDown
                AddHandler cboKind.SelectedIndexChanged, AddressOf cboKind_SelectedIndexChanged
                AddHandler chkIndexList.CheckedChanged, AddressOf chkIndexList_CheckedChanged
                AddHandler chkIndexList.KeyDown, AddressOf chkIndexList_KeyDown
                AddHandler txtIssuer.KeyPress, AddressOf txtIssuer_KeyPress
                AddHandler cboSourcePriceClosing.SelectedIndexChanged, AddressOf cboSourcePriceClosing_SelectedIndexChanged
                AddHandler cboSourcePriceLive.SelectedIndexChanged, AddressOf cboSourcePriceLive_SelectedIndexChanged
                AddHandler cboSourceIndexComposition.SelectedIndexChanged, AddressOf cboSourceIndexComposition_SelectedIndexChanged
                AddHandler cboSourcePriceClosing.KeyDown, AddressOf cboSourcePriceClosing_KeyDown
                ' One KeyDown handler serves both the live price and the live index source combos.
                AddHandler cboSourcePriceLive.KeyDown, AddressOf cboSourceLive_KeyDown
                AddHandler cboSourceIndexLive.KeyDown, AddressOf cboSourceLive_KeyDown
                AddHandler cboSourceIndexComposition.KeyDown, AddressOf cboSourceIndexComposition_KeyDown
                AddHandler cboTickerPriceClosing.KeyDown, AddressOf cboTickerPriceClosing_KeyDown
                AddHandler cboTickerPriceLive.KeyDown, AddressOf cboTickerPriceLive_KeyDown
                AddHandler btnSourcePriceLiveOption.Click, AddressOf btnSourcePriceLiveOption_Click
                AddHandler btnSourcePriceClosingOption.Click, AddressOf btnSourcePriceClosingOption_Click
                AddHandler txtCodePriceClosing.KeyPress, AddressOf txtCodePriceClosing_KeyPress
                AddHandler txtCodePriceLive.KeyPress, AddressOf txtCodePriceLive_KeyPress
                AddHandler txtCodeIndexLive.KeyPress, AddressOf txtCodeIndexLive_KeyPress
                AddHandler cboRatioType.KeyDown, AddressOf cboRatioType_KeyDown
                AddHandler nudRatioDownload.ValueChanged, AddressOf nudRatioDownload_ValueChanged
                AddHandler nudRatioDownload.KeyPress, AddressOf nudRatioDownload_KeyPress
                AddHandler nudRatioDownload.KeyDown, AddressOf nudRatioDownload_KeyDown
                AddHandler nudRatioDownload.Enter, AddressOf nudRatioDownload_Enter
                AddHandler nudNbYearPrice.ValueChanged, AddressOf nudNbYearPrice_ValueChanged
                AddHandler nudNbYearPrice.KeyDown, AddressOf nudNbYearPrice_KeyDown
                AddHandler nudNbYearPrice.Enter, AddressOf nudNbYearPrice_Enter

                ' The price grid, its context menu items and the menu's Closed event are wired
                ' together, and the classification grid below follows the same pattern.
                AddHandler dgvPrice.LostFocus, AddressOf dgvPrice_LostFocus
                AddHandler dgvPrice.CellDoubleClick, AddressOf dgvPrice_CellDoubleClick
                AddHandler mnuPrice1.Click, AddressOf mnuPrice1_Click
                AddHandler mnuPrice2.Click, AddressOf mnuPrice2_Click
                AddHandler mnuPrice3.Click, AddressOf mnuPrice3_Click
                AddHandler mnuPrice4.Click, AddressOf mnuPrice4_Click
                AddHandler mnuPrice5.Click, AddressOf mnuPrice5_Click
                AddHandler dgvPrice.MouseDown, AddressOf dgvPrice_MouseDown
                AddHandler cmsPrice.Closed, AddressOf cmsPrice_Closed

                AddHandler dgvClassification.LostFocus, AddressOf dgvClassification_LostFocus
                AddHandler dgvClassification.CellDoubleClick, AddressOf dgvClassification_CellDoubleClick
                AddHandler mnuClassification1.Click, AddressOf mnuClassification1_Click
                AddHandler mnuClassification2.Click, AddressOf mnuClassification2_Click
                AddHandler mnuClassification3.Click, AddressOf mnuClassification3_Click
                AddHandler mnuClassification4.Click, AddressOf mnuClassification4_Click
                AddHandler mnuClassification5.Click, AddressOf mnuClassification5_Click
                AddHandler mnuClassification6.Click, AddressOf mnuClassification6_Click
                AddHandler dgvClassification.MouseDown, AddressOf dgvClassification_MouseDown
                AddHandler cmsClassification.Closed, AddressOf cmsClassification_Closed
                AddHandler btnList1.Click, AddressOf btnList1_Click
                AddHandler btnList2.Click, AddressOf btnList2_Click

                AddHandler tvList.AfterSelect, AddressOf tvList_AfterSelect
                AddHandler tvList.NodeMouseClick, AddressOf tvList_NodeMouseClick

                AddHandler dgvSecurityClassification.LostFocus, AddressOf dgvSecurityClassification_LostFocus

                AddHandler tvClassification.AfterSelect, AddressOf tvClassification_AfterSelect
                AddHandler tvClassification.DoubleClick, AddressOf tvClassification_DoubleClick
                AddHandler tvClassification.NodeMouseClick, AddressOf tvClassification_NodeMouseClick

                AddHandler mnuManagement1.Click, AddressOf mnuManagement1_Click
                AddHandler mnuManagement2.Click, AddressOf mnuManagement2_Click
                AddHandler mnuManagement3.Click, AddressOf mnuManagement3_Click
                AddHandler mnuManagement4.Click, AddressOf mnuManagement4_Click
                AddHandler mnuManagement5.Click, AddressOf mnuManagement5_Click
                AddHandler mnuManagement6.Click, AddressOf mnuManagement6_Click
                AddHandler mnuManagement7.Click, AddressOf mnuManagement7_Click

                ' The price control menu reacts to hovering as well as to clicks on its three
                ' items.
                AddHandler mnuPriceControl.MouseHover, AddressOf mnuPriceControl_MouseHover
                AddHandler mnuPriceControl1.Click, AddressOf mnuPriceControl1_Click
                AddHandler mnuPriceControl2.Click, AddressOf mnuPriceControl2_Click
                AddHandler mnuPriceControl3.Click, AddressOf mnuPriceControl3_Click

                AddHandler mnuSelection1.Click, AddressOf mnuSelection1_Click
                AddHandler mnuSelection2.Click, AddressOf mnuSelection2_Click
                AddHandler mnuSelection3.Click, AddressOf mnuSelection3_Click
                AddHandler mnuSelection4.Click, AddressOf mnuSelection4_Click
                AddHandler cmsSelection.Closed, AddressOf cmsSelection_Closed

                ' Only the first two decimal fields get KeyDown and Enter handlers;
                ' nudDecimalDisplayPrice is not wired here.
                AddHandler nudDecimalMaxSecurity.KeyDown, AddressOf nudDecimalMaxSecurity_KeyDown
                AddHandler nudDecimalMaxSecurity.Enter, AddressOf nudDecimalMaxSecurity_Enter
                AddHandler nudDecimalMaxPrice.KeyDown, AddressOf nudDecimalMaxPrice_KeyDown
                AddHandler nudDecimalMaxPrice.Enter, AddressOf nudDecimalMaxPrice_Enter

            End If
        Catch ex As Exception
            ' An error while attaching is reported the same way as in ModifyCopy. Handlers
            ' attached before the failure stay in place, and ModifyCopy goes on loading the form.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringStore.Text(-1176782480), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

End Class
