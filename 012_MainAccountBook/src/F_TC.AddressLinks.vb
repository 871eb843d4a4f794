Imports System.IO

Imports GFC = GesFineClass.Common

Imports GFBdd = GesFineBdd.BddMod

Imports PluginUIInterface


Partial Public Class F_TC
    Inherits Form

#Region "Members"
    ' This is the main transaction objecct for GesFine
    Private o_Transaction As GFBdd.Transaction
    ' This variable contain path for the link
    Private m_stPathLink As String
    ' This variable countain the actual Address of the Transaction
    Private m_oAddress_Actual As GFBdd.Address
    Private m_oEventNoti() As GFBdd.EventNotification
    Private m_oEventNoti_New As GFBdd.EventNotification
    Private m_arrlstEventNoti_ToUpdate As ArrayList
    Private m_arr_EventNotiUpd As ArrayList
    Private m_oAccountHolder_Actual As GFBdd.AccountHolder
    Private m_ttp As ToolTip

#End Region
#Region "Events Handlers for Address"
    ''' <summary>
    ''' Handles the DropDown event of the CB_Address_Name control.
    ''' DrowDown event occured when we clicked on the combo box to list all available item
    ''' SelectedIndexChanged event occured when we change the text but also when we select an item in the list
    ''' However, sometimes several item are possible, so we need to detect the mode : New; Duplicated or Change.
    ''' This procedure detect the current mode this leads to several actions like displaying a warning.
    ''' This mode is completed by another mode where we either compose a new addresse inside the transaction or use only one.
    ''' The procedure will be then completed by another for this other mode.
    ''' </summary>
    Private Sub CB_Address_Name_DropDown()

        Dim icptSel As Integer
        Dim arrAdr() As GFBdd.Address
        Dim stTagTemp As String
        Dim icpt As Integer
        Dim stAdrName As String

        Try


            ' Blank or whitespace-only text never queries addresses and clears the tag, so the
            ' assist button cannot act on stale ids.
            If CB_Address_Name.Text.Trim <> String.Empty Then
                arrAdr = GFBdd.Get_AddressLikeText(CB_Address_Name.Text)
                icptSel = 0

                ' We initialize the tag
                stTagTemp = String.Empty

                ' We verify if there is a non deleted Address available
                ' We feed the tag string build with appropritate Address Id
                For icpt = 0 To arrAdr.Length - 1
                    If stTagTemp = String.Empty Then
                        stTagTemp = arrAdr(icpt).iIdAddress.ToString()
                    Else
                        ' The tag becomes the matching ids joined by the separator constant, e.g.
                        ' "12", separator, "40" for two matches.
                        stTagTemp = stTagTemp & GFC.stCstAddIdFromTag & arrAdr(icpt).iIdAddress.ToString()
                    End If

                    ' Verify if available address is identical to the text being typed
                    If m_oAddress_Actual.stNameDecrypted <> String.Empty Then
                        If arrAdr(icpt).oKind > 0 Then
                            stAdrName = GFBdd.Get_Genre(arrAdr(icpt).oKind) & GFBdd.SpaceEx(1) & arrAdr(icpt).stNameDecrypted
                        Else
                            stAdrName = arrAdr(icpt).stNameDecrypted
                        End If
                        If stAdrName = CB_Address_Name.Text Then
                            ' icptSel is set to 1, never incremented, so several exact matches
                            ' still subtract only one.
                            icptSel = 1
                        End If
                    End If
                Next

                ' The assist button shows only when some match exists besides an exact one. One
                ' match equal to the text gives 1 - 1 = 0 and hides it; two matches with one exact
                ' give 2 - 1 = 1 and show it.
                If arrAdr.Length - icptSel > 0 Then
                    ' We put teh information into the tag for further action
                    btn_CB_Address_Name_Assist.Tag = stTagTemp
                    ' Button is made visible
                    btn_CB_Address_Name_Assist.Visible = True
                Else
                    btn_CB_Address_Name_Assist.Tag = Nothing
                    btn_CB_Address_Name_Assist.Visible = False
                End If
            Else
                btn_CB_Address_Name_Assist.Tag = Nothing
                btn_CB_Address_Name_Assist.Visible = False
            End If

        Catch ex As Exception
            ' Errors in these handlers are shown with their stack trace and never rethrown, so the
            ' form stays open in whatever partial state was reached.
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try


    End Sub

    ''' <summary>
    ''' Handles the TextChanged event of the CB_Address_Name control.
    ''' </summary>
    Private Sub CB_Address_Name_TextChanged()

        Try

            ' Transfers skip the address selection state entirely. Only the icon is reset and the
            ' cancel button hidden.
            If o_Transaction.IdKind <> GFBdd.TCLinkType.Transfer Then
                ' We verify if a Address is selected or if we are still modifying
                If m_oAddress_Actual.stNameDecrypted <> String.Empty Then
                    ' We verify if address is the same as the one selected then
                    ' Enabled the Cancel Change button and disable Text Box
                    ' Else we cancel the selection
                    CB_Address_Name.Enabled = False
                    btn_CB_Address_Name_Cancel.Visible = True
                    m_ttp.SetToolTip(pict_Address_Name_Change, GFBdd.oRM.GetString("Bdd_Cancel_Change"))
                    pict_Address_Name_Change.Image = GFBdd.oIcon.ImageList_generic.Images("DeleteIcon")
                    ' We change the Icon and the message attached to the button to comply with function
                    ' We Look for the Category to know if we are authorized to change or not
                    Dim iIdHolder As Integer = CInt(GFBdd.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "PlugIn_Holder.dll"), "PlugIn_Holder.HolderFunctions", "Get_HolderId", Nothing))

                    ' Cancel-change is allowed only when the selected address belongs to the
                    ' holder id returned by the holder plugin.
                    If m_oAddress_Actual.iIdHolder = iIdHolder Then
                        pict_Address_Name_Change.Enabled = True
                    Else
                        pict_Address_Name_Change.Enabled = False
                    End If
                Else
                    ' We enable drop dow only if no rescind is in progress
                    ' Otherwise this will generate a text changed event with Null text
                    ' While the rescind with withdrai the last character but will
                    ' not generate any text changed event. Issue arise when several rapid
                    ' letter are removed simultaneously.
                    AccountBookVariable.bGlobalInProgress = True
                    CB_Address_Name.Enabled = True
                    btn_CB_Address_Name_Cancel.Visible = False
                    AccountBookVariable.bGlobalInProgress = False
                    m_ttp.SetToolTip(pict_Address_Name_Change, GFBdd.oRM.GetString("Bdd_ShowList"))
                    ' We change the Icon and the message attached to the button to comply with function
                    pict_Address_Name_Change.Image = GFBdd.oIcon.ImageList_generic.Images("ValidIcon")
                    pict_Address_Name_Change.Enabled = True
                    CB_Address_Name.Select()
                End If
            Else
                pict_Address_Name_Change.Image = GFBdd.oIcon.ImageList_generic.Images("ValidIcon")
                btn_CB_Address_Name_Cancel.Visible = False
            End If

        Catch ex As Exception
            ' If an exception is raised inside the main application the global variable must be 
            ' restored to it default value False.
            AccountBookVariable.bGlobalInProgress = False
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Link Management"

    Private Sub btn_Link_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bCanbeProcessed As Boolean
        Dim stDirectory As String

        Try

            bCanbeProcessed = False

            ' We check if the Document Directory has been selected
            If m_oAccountHolder_Actual.stDocDirectoryDecrypted = String.Empty Then

                If GFBdd.oMsg.ShowDialog(GFBdd.oRM.GetString("Bdd_LinkNoDirectory"), GFBdd.oRM.GetString("Gbl_Ws_Info"), Windows.Forms.MessageBoxButtons.OKCancel, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then

                    GFBdd.Get_Plugin("PlugIn_Account_Data", True).OpenForm1(GFBdd.FormType.MngData, Me.Handle, New Object() {m_oAccountHolder_Actual, True})

                    ' Before revalidating it we need to let a chance do an event 
                    Application.DoEvents()

                    ' The holder is reloaded after the data form closes, so a document directory
                    ' chosen there is seen. The file dialog opens only if the directory is now
                    ' non-empty.
                    m_oAccountHolder_Actual = GFBdd.Get_AccountData(m_oAccountHolder_Actual.iIdAccount)

                    If m_oAccountHolder_Actual.stDocDirectoryDecrypted <> String.Empty Then
                        bCanbeProcessed = True
                    End If

                End If
            Else
                bCanbeProcessed = True
            End If

            If bCanbeProcessed = True Then

                With GFBdd.oOpenFileDialog
                    .Title = GFBdd.oRM.GetString("Bdd_LinkSelect")
                    ' A document picked earlier in this form is preselected from its full path.
                    ' Otherwise only the file name of the stored link is used.
                    If m_stPathLink <> String.Empty Then
                        .InitialDirectory = Path.GetDirectoryName(m_stPathLink)
                        .FileName = My.Computer.FileSystem.GetFileInfo(m_stPathLink).Name
                    Else
                        ' The dialog keeps its last folder when that folder is already inside the
                        ' document directory. Otherwise it starts at the directory itself.
                        If GFBdd.oOpenFileDialog.InitialDirectory.StartsWith(m_oAccountHolder_Actual.stDocDirectoryDecrypted) = False Then
                            .InitialDirectory = m_oAccountHolder_Actual.stDocDirectoryDecrypted
                        End If
                        If o_Transaction.stLinkDecrypted <> String.Empty Then
                            .FileName = My.Computer.FileSystem.GetFileInfo(o_Transaction.stLinkDecrypted).Name
                        Else
                            .FileName = String.Empty
                        End If

                    End If

                    .Filter = GFBdd.oRM.GetString("Bdd_CPSelFile")

                    .Multiselect = False
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .ValidateNames = True
                    .AddExtension = True

                End With

                If GFBdd.oOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Application.DoEvents()
                    ' The chosen file's folder becomes the next starting folder. The shared dialog
                    ' keeps it across calls.
                    GFBdd.oOpenFileDialog.InitialDirectory = Path.GetDirectoryName(GFBdd.oOpenFileDialog.FileName())

                    ' The link is stored relative to the account holder's document directory when
                    ' the file sits inside it. Files outside it keep their absolute path.
                    If m_oAccountHolder_Actual.stDocDirectoryDecrypted <> String.Empty Then
                        If GFBdd.oOpenFileDialog.FileName.Contains(Path.Combine(m_oAccountHolder_Actual.stDocDirectoryDecrypted, String.Empty)) Then
                            stDirectory = GFBdd.oOpenFileDialog.FileName.Replace(Path.Combine(m_oAccountHolder_Actual.stDocDirectoryDecrypted, String.Empty), String.Empty)
                            ' Drops the separator left after the document directory is cut out.
                            ' With directory "C:\Docs" and file "C:\Docs\bills\a.pdf", the Replace
                            ' leaves "\bills\a.pdf" and this gives "bills\a.pdf".
                            stDirectory = stDirectory.Substring(1)
                            ' The relative path is stored only if it rebuilds to an existing file
                            ' under the document directory. Otherwise the full path from the
                            ' dialog is kept.
                            If GFBdd.oFileFolder.FileExists(Path.Combine(Path.Combine(m_oAccountHolder_Actual.stDocDirectoryDecrypted, String.Empty), stDirectory)) Then
                                o_Transaction.stLinkDecrypted = stDirectory
                            Else
                                o_Transaction.stLinkDecrypted = GFBdd.oOpenFileDialog.FileName()
                            End If
                        Else
                            o_Transaction.stLinkDecrypted = GFBdd.oOpenFileDialog.FileName()
                        End If
                    Else
                        o_Transaction.stLinkDecrypted = GFBdd.oOpenFileDialog.FileName()
                    End If

                    ' m_stPathLink always holds the full dialog path even when the transaction
                    ' stores a relative one. Opening the document relies on this.
                    m_stPathLink = GFBdd.oOpenFileDialog.FileName()

                    btn_Link_Add.Visible = True
                    btn_Link_Open.Visible = True

                    pict_Link.Image = GFBdd.oIcon.ImageList_generic.Images("TrashIcon")
                    m_ttp.SetToolTip(pict_Link, GFBdd.oRM.GetString("Bdd_LinkDelDoc"))

                    btn_Link_Add.Image = GFBdd.oIcon.ImageList_generic.Images("ReloadFromListIcon")
                    m_ttp.SetToolTip(btn_Link_Add, GFBdd.oRM.GetString("Bdd_LinkChangeDoc"))

                End If

            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Link_Clear()

        Try

            ' Only the stored link and the path are cleared here; the button and tooltip state go
            ' back to "add document".
            o_Transaction.stLinkDecrypted = String.Empty
            m_stPathLink = String.Empty
            btn_Link_Add.Visible = False
            btn_Link_Open.Visible = False
            pict_Link.Image = GFBdd.oIcon.ImageList_generic.Images("ValidIcon")
            m_ttp.SetToolTip(pict_Link, GFBdd.oRM.GetString("Bdd_LinkAddDoc"))

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub btn_Link_Clear_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If GFBdd.oMsg.ShowDialog(GFBdd.oRM.GetString("Bdd_LinkDelLink") & Environment.NewLine & Environment.NewLine & GFBdd.oRM.GetString("Bdd_LinkDelDoc"), GFBdd.oRM.GetString("GbL_AppName"), Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                Link_Clear()

            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub btn_Link_Open_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Nothing happens until a document has been picked or loaded into m_stPathLink.
            ' Failures to start the associated application are shown without a stack trace.
            If m_stPathLink <> String.Empty Then
                ' Start the default application associated with the file.
                System.Diagnostics.Process.Start(m_stPathLink)
            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message, GFBdd.oRM.GetString("GbL_AppName"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region "Event Manager"

    Private Sub btn_Ev_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim icpt As Integer

        Try

            ' Not going to be used for RD creation only for mass EV
            m_oEventNoti_New.iIdEvent = 0
            m_oEventNoti_New.iIdHolder = 0
            m_oEventNoti_New.oType = GFBdd.EventNotificationType.RepayDeferred
            m_oEventNoti_New.dDeadline = dtp_Event_Deadline.Value.Date
            m_oEventNoti_New.oFormParent = GFBdd.TCorTCPorTSO.Transaction

            ' The flag is set before the plugin form opens and read after it returns. Only a
            ' returned True queues any change.
            m_oEventNoti_New.bNeedUpdateData = True

            m_oEventNoti_New = CType(GFBdd.Get_Plugin("PlugIn_Event", True).OpenForm1(GFBdd.FormType.AddData, Me.Handle, New Object() {m_oEventNoti_New}), GFBdd.EventNotification)

            ' Before revalidating it we need to let a chance do an event 
            Application.DoEvents()

            If m_oEventNoti_New.bNeedUpdateData = True Then

                ' The queue is emptied first so it holds only the latest add, update or delete
                ' request.
                m_arr_EventNotiUpd.Clear()

                If m_oEventNoti IsNot Nothing Then

                    For icpt = 0 To m_oEventNoti.Length - 1
                        ' Each existing notification is replaced by the edited values. Its event
                        ' and holder ids are copied onto them first, then it is queued as an
                        ' Update.
                        m_oEventNoti_New.iIdEvent = m_oEventNoti(icpt).iIdEvent
                        m_oEventNoti_New.iIdHolder = m_oEventNoti(icpt).iIdHolder
                        m_oEventNoti(icpt) = m_oEventNoti_New
                        Dim oEventNotiUpd As New GFBdd.EventNotificationUpd
                        oEventNotiUpd.strEvent = m_oEventNoti(icpt)
                        oEventNotiUpd.UpdateKind = GFBdd.UpdateType.Update
                        m_arr_EventNotiUpd.Add(oEventNotiUpd)
                    Next icpt
                Else
                    ' If event doesn't exist we need to get the list of account Holder and create the new event for them
                    Dim arrIdAcc As Integer() = GFBdd.Get_EventIdHolder(m_oAccountHolder_Actual.iIdAccount)
                    ' With no existing notification, one Add is queued per holder id of the
                    ' account. An empty id list queues nothing, but the style still switches.
                    For icpt = 0 To arrIdAcc.Length - 1
                        ' Update of the EventNoti to be inserted
                        m_oEventNoti_New.iIdHolder = arrIdAcc(icpt)
                        Dim oEventNotiUpd As New GFBdd.EventNotificationUpd
                        oEventNotiUpd.strEvent = m_oEventNoti_New
                        oEventNotiUpd.UpdateKind = GFBdd.UpdateType.Add
                        m_arr_EventNotiUpd.Add(oEventNotiUpd)
                    Next icpt

                End If

                Event_AddMng_Style()
            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub btn_Ev_Remove_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim icpt As Integer

        Try

            If GFBdd.oMsg.ShowDialog(GFBdd.oRM.GetString("Bdd_CancelDelete"), GFBdd.oRM.GetString("Gbl_Ws_Info"), Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                m_arr_EventNotiUpd.Clear()
                ' The pending new notification is dropped, and deletions are queued only for
                ' notifications that already exist.
                m_oEventNoti_New = Nothing

                ' If event existe we initiate this way
                If m_oEventNoti IsNot Nothing Then
                    For icpt = 0 To m_oEventNoti.Length - 1
                        Dim oEventNotiUpd As New GFBdd.EventNotificationUpd
                        oEventNotiUpd.strEvent = m_oEventNoti(icpt)
                        oEventNotiUpd.UpdateKind = GFBdd.UpdateType.Delete
                        m_arr_EventNotiUpd.Add(oEventNotiUpd)
                    Next icpt
                End If

                ' The button switches to delete mode even when no existing notification was
                ' queued.
                Event_RemoveMng_Style()
            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Event_RemoveMng_Style()

        Try

            btn_Ev_Add_Remove_Meta.Visible = False
            m_ttp.SetToolTip(btn_Ev_Add_Remove, GFBdd.oRM.GetString("Bdd_Delete_EventNotification"))
            btn_Ev_Add_Remove.Image = GFBdd.oIcon.ImageList_generic.Images("TrashIcon")

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Event_AddMng_Style()

        Try

            btn_Ev_Add_Remove_Meta.Visible = True
            m_ttp.SetToolTip(btn_Ev_Add_Remove, GFBdd.oRM.GetString("Bdd_Update_EventNotification"))
            btn_Ev_Add_Remove.Image = GFBdd.oIcon.ImageList_generic.Images("UpdateIcon16")

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Other Functions & Procedures"

    ''' <summary>
    ''' Move Transaction from TreeView to the ListView
    ''' </summary>
    ''' <param name="i_idCategory">i_idCategory : Category selected in the TreeView</param>
    ''' <param name="i_bImport">i_bImport : Mode for founction return ONLY imputable Category</param>
    Private Sub Move_Category_DataData(ByVal i_idCategory As Integer, ByVal i_bImport As Boolean)

        Dim arrData() As DataRow
        Dim stTypeProcessing As String
        Dim dtTableTemp As DataTable
        Dim DataRowTemp As DataRow
        Dim dtTableTemp_Full As DataTable

        Try

            ' Category_Data is created on first use as an empty schema clone of SubCategory_Data,
            ' then only cleared on later calls. Its columns therefore always match the source rows
            ' being imported.
            If GFBdd.oDataSetMain.Tables("Category_Data") Is Nothing Then
                dtTableTemp = GFBdd.oDataSetMain.Tables("SubCategory_Data").Clone
                dtTableTemp.TableName = "Category_Data"
                GFBdd.oDataSetMain.Tables.Add(dtTableTemp)
            Else
                GFBdd.oDataSetMain.Tables("Category_Data").Clear()
            End If

            If i_bImport Then
                stTypeProcessing = "<>0"
            Else
                stTypeProcessing = "=0"
            End If



            ' Only subcategory rows whose Id_Category equals the given id and whose Deleted state
            ' matches the mode are copied in.
            arrData = GFBdd.oDataSetMain.Tables("SubCategory_Data").Select("Id_Category = " & i_idCategory & " AND Deleted " & stTypeProcessing)
            For Each DataRowTemp In arrData
                GFBdd.oDataSetMain.Tables("Category_Data").ImportRow(DataRowTemp)
            Next
            ' Category_Data_Full always ends up mirroring Category_Data. It is copied on first
            ' use, and on later calls it is cleared and merged again.
            If GFBdd.oDataSetMain.Tables("Category_Data_Full") Is Nothing Then
                dtTableTemp_Full = GFBdd.oDataSetMain.Tables("Category_Data").Copy
                dtTableTemp_Full.TableName = "Category_Data_Full"
                GFBdd.oDataSetMain.Tables.Add(dtTableTemp_Full)
            Else
                GFBdd.oDataSetMain.Tables("Category_Data_Full").Clear()
                GFBdd.oDataSetMain.Tables("Category_Data_Full").Merge(GFBdd.oDataSetMain.Tables("Category_Data"))
            End If

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub m_RedefineSelectedNode()

        Dim iNbListItem, iIdParent As Integer
        Dim bNodeNotFound As Boolean
        Dim iIdParentCat, iIdCategory As Integer
        Dim treeTemp As TreeView
        Dim stTagTemp_Part As String
        Dim treeTemp_Other As TreeView
        Dim stTagTemp_Other As String

        ' This stuff here is to deals with VB.Net clumsy features not well handled
        ' Like multiple event attached to a particular control and so the mess
        Try

            iNbListItem = GFBdd.oDataSetMain.Tables("Category_Data").Rows.Count
            ' The row count of Category_Data decides the mode. 0 restores from the transaction, 1
            ' is a single category or a one-line breakdown, and more than 1 is a split across
            ' categories.
            Select Case iNbListItem

                Case = 0
                    ' We need first to redefine can be an error : money transfer or a category change
                    If o_Transaction.iIdCategory > 0 Then
                        ' We get the infoamtion on which we relied for the insertion :  Parent Id
                        iIdParent = GFBdd.Get_SubCategoryData(CType(Me.TVw_CatList, Windows.Forms.TreeView), o_Transaction.iIdCategory).iCategory

                        ' We verify if eant node exist -> for now.
                        If CType(Me.TVw_CatList, Windows.Forms.TreeView).Nodes(0).Nodes(iIdParent.ToString) IsNot Nothing Then
                            'When a Child noded is selected clear the tag of parent and disable his text box entry
                            CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode = CType(Me.TVw_CatList, Windows.Forms.TreeView).Nodes(0).Nodes(iIdParent.ToString).Nodes(o_Transaction.iIdCategory.ToString)
                            CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode.Parent.Expand()
                            CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode.EnsureVisible()
                            ' We update the Data Table for Category Repart -> We put in Import mode is True
                            Move_Category_DataData(CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode)
                        End If
                    Else

                        ' We clear the text box 
                        CB_Category_Repart.Text = String.Empty
                        m_ttp.SetToolTip(CB_Category_Repart, String.Empty)
                    End If

                Case = 1

                    iIdCategory = CInt(GFBdd.oDataSetMain.Tables("Category_Data").Rows(0)("Id_Category"))
                    iIdParentCat = CInt(GFBdd.oDataSetMain.Tables("Category_Data").Rows(0)("Category"))

                    bNodeNotFound = True

                    ' A single row with no Brut_Credit value is treated as a plain category and
                    ' reselected in the tree. A row carrying an amount is shown as a breakdown
                    ' instead.
                    If GFBdd.oDataSetMain.Tables("Category_Data").Rows(0)("Brut_Credit") Is System.DBNull.Value OrElse GFBdd.oDataSetMain.Tables("Category_Data").Rows(0)("Brut_Credit").ToString() = String.Empty Then
                        ' When it is debit we need to enable the reset tree view
                        bNodeNotFound = False
                    End If

                    ' A row whose credit flag differs from the current filter mode switches the
                    ' display first, so the node lookups below run against the matching tree.
                    If CBool(GFBdd.oDataSetMain.Tables("Category_Data").Rows(0)("Credit")) <> CBool(gb_CC_Filter.Tag) Then
                        ' This procedure has to be called to "reset" everything. In fact it is a mode switch based on credit more
                        ' and normally the link between category - subcategory and transaction should be already reset when the credit or  debit mode have been changed
                        ' So this is a safty feature. Now if using other taxonemy e.g Prestation, we have an issue
                        Switch_Display_Category()
                    End If

                    ' We verify if eant item exist -> for now. here the parent node is the subcategory parent

                    If bNodeNotFound = False Then

                        ' Now we go through each item to get the matching one in order to restore the selection
                        ' Because we are dealing with case where the item is not found during init
                        ' We have to test if the result is not empty

                        If CType(Me.TVw_CatList, Windows.Forms.TreeView).Nodes(0).Nodes(iIdParentCat.ToString) IsNot Nothing Then
                            CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode = CType(Me.TVw_CatList, Windows.Forms.TreeView).Nodes(0).Nodes(iIdParentCat.ToString).Nodes(iIdCategory.ToString)
                            CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode.Parent.Expand()
                            CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode.EnsureVisible()
                            ' Updating data table with the new item
                            Move_Category_DataData(CType(Me.TVw_CatList, Windows.Forms.TreeView).SelectedNode)
                        End If

                    Else

                        ' Erase transaction category 
                        o_Transaction.iIdCategory = 0
                        CType(Me.TVw_CatList, Windows.Forms.TreeView).Nodes(0).Expand()

                        ' Clear the Combo box containing Category repartition
                        CB_Category_Repart.Text = GFBdd.oRM.GetString("Bdd_CatRepart_Reset")

                        ' The credit or debit query string orders the unmarked rows listed in the
                        ' tooltip.
                        If rb_CC_Filter_Credit.Checked = True Then
                            stTagTemp_Part = GFC.stQryCr
                        Else
                            stTagTemp_Part = GFC.stQryDb
                        End If

                        treeTemp = CType(CType(GFBdd.Get_Plugin("PlugIn_CatMng", True).ReturnControlOfItems, Object), Windows.Forms.TreeView)

                        ' Update ToolTip to show the category repartition
                        m_ttp.SetToolTip(CB_Category_Repart, GFBdd.Get_stCatRepartToolTipFromTCLabel(treeTemp, GFBdd.oDataSetMain.Tables("Category_Data").Select("Mark = false", stTagTemp_Part), m_oAccountHolder_Actual.iNbDecimalMax, m_oAccountHolder_Actual.iNbDecimalDisplay))

                    End If

                ' Several rows always mean a split, so the transaction category is cleared and the
                ' same tooltip is built as for a one-line breakdown.
                Case > 1

                    ' Erase transaction category 
                    o_Transaction.iIdCategory = 0
                    CType(Me.TVw_CatList, Windows.Forms.TreeView).Nodes(0).Expand()

                    ' Clear the Combo box containing Category repartition
                    CB_Category_Repart.Text = GFBdd.oRM.GetString("Bdd_CatRepart_Reset")

                    If rb_CC_Filter_Credit.Checked = True Then
                        stTagTemp_Other = GFC.stQryCr
                    Else
                        stTagTemp_Other = GFC.stQryDb
                    End If

                    treeTemp_Other = CType(CType(GFBdd.Get_Plugin("PlugIn_CatMng", True).ReturnControlOfItems, Object), Windows.Forms.TreeView)

                    ' Update ToolTip to show the category repartition
                    m_ttp.SetToolTip(CB_Category_Repart, GFBdd.Get_stCatRepartToolTipFromTCLabel(treeTemp_Other, GFBdd.oDataSetMain.Tables("Category_Data").Select("Mark = false", stTagTemp_Other), m_oAccountHolder_Actual.iNbDecimalMax, m_oAccountHolder_Actual.iNbDecimalDisplay))

            End Select

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Subcategory_Clear()

        Try

            ' Erase transaction category 
            o_Transaction.iIdCategory = 0

            ' Clear the Combo box containing Category repartition
            If GFBdd.oDataSetMain.Tables("Category_Data") IsNot Nothing Then
                ' Both tables are emptied only if they exist. Their schema is kept so
                ' Move_Category_DataData can refill them without recreating them.
                GFBdd.oDataSetMain.Tables("Category_Data").Rows.Clear()
            End If

            If GFBdd.oDataSetMain.Tables("Category_Data_Full") IsNot Nothing Then
                GFBdd.oDataSetMain.Tables("Category_Data_Full").Rows.Clear()
            End If

            ' Pending notification updates tied to the category are discarded together with the
            ' breakdown.
            m_arrlstEventNoti_ToUpdate.Clear()

            CB_Category_Repart.Text = String.Empty

            m_ttp.SetToolTip(CB_Category_Repart, String.Empty)

        Catch ex As Exception
            GFBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

#End Region

End Class
