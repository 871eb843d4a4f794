' Shows a modal dialog listing the addresses whose ids the caller passes in, lets the user mark
' one of them in a single-choice check column and edit any row, then hands back the marked address
' and the merged list of pending address updates. Open runs the setup in a fixed order (plugin
' language load, handler wiring, captions, layout, Treatment) and then blocks in ShowDialog, after
' which it writes the results into its ByRef arguments. Treatment loads and decrypts the rows into
' the shared DataSet table LaFGD, which the grid handlers read by row index and which FormClosed
' removes. Edits made here collect in alSQLAddressUpdateOldFromMain, are re-applied on every
' reload, and are merged into the caller's list only when OK is pressed.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Public Class F_AdBSet

#Region "Declarations"
    ''' <summary>
    ''' Width and height passed to Set_ScaleVariableForm during presentation; the Load handler uses
    ''' this pair as the form's minimum size.
    ''' </summary>
    Private lXRes As Integer
    Private lYRes As Integer
    ''' <summary>
    ''' Result handed back through Open's ByRef argument. It starts as the caller's value, is
    ''' replaced by the marked row on OK and set to Nothing on Cancel, so closing the window any
    ''' other way returns the caller's original value.
    ''' </summary>
    Private oAddressSelectedAsReturn As Address
    ''' <summary>
    ''' Comma-separated list of address ids that Treatment inserts into the SQL IN clause; it is
    ''' kept so that a reload after an edit uses the same set.
    ''' </summary>
    Private stListIdOfAddressSelected As String
    ''' <summary>
    ''' Caller's list of pending AddressUpd entries. Treatment overlays its Update entries onto the
    ''' grid rows, and OK merges the local edits into it before Open passes it back.
    ''' </summary>
    Private aSQLAddressTPSelected As ArrayList
    ''' <summary>
    ''' Edits made in this dialog, one Update entry per address id. Treatment applies them after the
    ''' caller's list, so a local edit wins over an older pending change to the same address.
    ''' </summary>
    Private alSQLAddressUpdateOldFromMain As New ArrayList
    ''' <summary>
    ''' Window handle of the parent, passed to CloseFormTopMost when this form closes.
    ''' </summary>
    Public oHandleParent As System.IntPtr
#End Region

#Region "Open, Load and presentation form"
    Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub
    ''' <summary>
    ''' Entry point. The steps must run in this order: language resources are loaded before
    ''' InitLanguage reads them, handlers are wired before the form is created, and the grid row
    ''' count set by Treatment must exist before the dialog is shown. ShowDialog blocks until the
    ''' form closes; only then are the ByRef results written back.
    ''' </summary>
    Public Sub Open(ByVal stListIdOfAddressSelected As String, ByRef aSQLAddressTPSelected As ArrayList, ByRef strAddressReturn As GesFineBdd.BddMod.Address)
        Try
            ' Plugin call made with the language code taken from the resource manager, before any
            ' caption is set.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, HelperPluginName), _
                               HelperPluginClass, _
                               HelperPluginSubLoadLanguage, _
                               oRM.GetString("CodeForLanguageAssociateWithCulture"), _
                               True)


            Me.oAddressSelectedAsReturn = strAddressReturn
            Me.aSQLAddressTPSelected = aSQLAddressTPSelected
            Me.stListIdOfAddressSelected = stListIdOfAddressSelected

            EventsInit()
            InitLanguage(Me)
            Presentation_F_AdBSet(Me)
            Treatment(Me.stListIdOfAddressSelected)

            ' Brings the dialog above other windows when it appears; the Shown handler clears
            ' TopMost again so the form behaves normally afterwards.
            Me.TopMost = True

            Me.ShowDialog()
            ' Whatever OK or Cancel left in the field is copied to the caller, including Nothing
            ' after Cancel.
            strAddressReturn = oAddressSelectedAsReturn
            aSQLAddressTPSelected = Me.aSQLAddressTPSelected
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Attaches every form, button, context menu and grid handler once. The Created check keeps the
    ''' handlers from being added twice, which would make each event run its handler twice.
    ''' </summary>
    Private Sub EventsInit()
        Try
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf Me.F_AdB_LoadSub
                AddHandler Me.Shown, AddressOf F_AdBSet_Shown
                AddHandler Me.FormClosing, AddressOf Me.F_AdB_FormClosingSub
                AddHandler Me.FormClosed, AddressOf Me.F_AdB_FormClosedSub

                AddHandler OK.Click, AddressOf Btn_OK_Click
                AddHandler Cancel.Click, AddressOf Btn_Cancel_Click
                AddHandler ContextMenu_Address.Opening, AddressOf ContextMenu_Address_Opening
                AddHandler ContextMenu_Address.Closed, AddressOf ContextMenu_Address_Closed
                AddHandler Btn_Address_Modify.Click, AddressOf Btn_Address_Modify_Click
                AddHandler TSMI_Address_Modify.Click, AddressOf TSMI_Address_Modify_Click

                AddHandler DGV_Address.CellValueNeeded, AddressOf DGV_Address_CellValueNeeded
                AddHandler DGV_Address.CellToolTipTextNeeded, AddressOf DGV_Address_CellToolTipTextNeeded
                AddHandler DGV_Address.CellValuePushed, AddressOf DGV_Address_CellValuePushed
                AddHandler DGV_Address.CellMouseUp, AddressOf DGV_Address_CellMouseUp
                AddHandler DGV_Address.LostFocus, AddressOf DGV_Address_LostFocus
                AddHandler DGV_Address.MouseDown, AddressOf Me.DGV_Address_MouseDown
                AddHandler DGV_Address.CellDoubleClick, AddressOf DGV_Address_CellDoubleClickSub
            End If
        Catch ex As Exception
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), _
                            oRM.GetString("CommonTitleMsgInf"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the title, button captions and grid column headers from the resource manager. The
    ''' select and comment columns get empty headers and show their meaning only as tooltips.
    ''' Returns False instead of raising if any lookup fails.
    ''' </summary>
    Private Function InitLanguage(ByVal [oF] As F_AdBSet) As Boolean
        Try
            With [oF]
                .Text = oRM.GetString("CommonSelect")
                ' A single leading space separates the caption from the button image.
                .OK.Text = BddMod.SpaceEx(1) & oRM.GetString("CommonOk")
                .Cancel.Text = BddMod.SpaceEx(1) & oRM.GetString("CommonCancel")

                .Btn_Address_Modify.Text = oRM.GetString("CommonModify")
                .TSMI_Address_Modify.Text = oRM.GetString("CommonModify")

                .DGV_AD_set.HeaderText = String.Empty
                .DGV_AD_set.ToolTipText = oRM.GetString("CommonSelect")
                .DGV_AD_f_n.HeaderText = String.Empty
                .DGV_AD_f_n.ToolTipText = oRM.GetString("CommonAddressCommentAvailable")
                .DGV_AD_f_name.HeaderText = oRM.GetString("CommonFamilyName")
                .DGV_AD_classification.HeaderText = oRM.GetString("CommonClassification")
                .DGV_AD_f_address.HeaderText = oRM.GetString("CommonAddress1")
                .DGV_AD_f_code.HeaderText = oRM.GetString("CommonPostCode")
                .DGV_AD_f_city.HeaderText = oRM.GetString("CommonCity")
                .DGV_AD_f_country.HeaderText = oRM.GetString("CommonCountry")
                .DGV_AD_f_phone1.HeaderText = oRM.GetString("CommonPhone1")
                .DGV_AD_f_phone2.HeaderText = oRM.GetString("CommonPhone2")
                .DGV_AD_f_phone3.HeaderText = oRM.GetString("CommonPhone3")
                .DGV_AD_f_mail.HeaderText = oRM.GetString("CommonMail")
                .DGV_AD_f_mailinglist.HeaderText = oRM.GetString("CommonMailingList")
                .DGV_AD_f_dateofbirth.HeaderText = oRM.GetString("CommonAddressDateOfBirth")
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets icon, images and font, scales panels, grid columns and the form, makes the grid
    ''' read-only through the shared helper, then centres the short columns (post code, country,
    ''' phones, birth date, mailing list) in both header and cells. Returns False on any failure
    ''' rather than raising.
    ''' </summary>
    Public Function Presentation_F_AdBSet(ByVal oF_AdBSet As F_AdBSet) As Boolean
        Try
            oF_AdBSet.Icon = oIconLogoGesFine
            oF_AdBSet.Btn_Address_Modify.Image = oIcon.ImageList_generic.Images("DefaultLogoGesFine.ico")
            oF_AdBSet.TSMI_Address_Modify.Image = oIcon.ImageList_generic.Images("DefaultLogoGesFine.ico")
            oF_AdBSet.Font = oFontMain

            Call Set_ScalePanel(oF_AdBSet, oF_AdBSet.Controls, Nothing)
            Call Set_ScaleDGVColumns(oF_AdBSet, oF_AdBSet.DGV_Address)
            ' 700 and 400 are handed to the scaling helper together with the lXRes and lYRes
            ' fields, which the Load handler later applies as MinimumSize.
            Call Set_ScaleVariableForm(oF_AdBSet, 700, 400, Me.lXRes, Me.lYRes)
            Call Presentation_DGVReadOnly(oF_AdBSet.DGV_Address)
            'Colors Cells
            oF_AdBSet.DGV_AD_f_name.DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl
            oF_AdBSet.DGV_AD_f_code.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_country.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_phone1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_phone2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_phone3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_dateofbirth.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_mailinglist.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_code.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_country.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_phone1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_phone2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_phone3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_dateofbirth.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBSet.DGV_AD_f_mailinglist.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs when the form loads: applies the minimum size, points the help provider at the address
    ''' book help path read from the reference XML, and asks the helper plugin to apply the form
    ''' colours.
    ''' </summary>
    Private Sub F_AdB_LoadSub(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.MinimumSize = New Size(Me.lXRes, Me.lYRes)
            Me.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, GesFineBdd.BddMod.const_Xml_CGes_var_HelpAddressBook, String.Empty)
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, HelperPluginName), _
                               HelperPluginClass, _
                               HelperPluginSubSetFormColor, _
                               True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Releases the TopMost flag set in Open once the dialog is on screen.
    ''' </summary>
    Private Sub F_AdBSet_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' CloseFormTopMost is called with True here while closing and with False again in FormClosed,
    ''' both times with the parent's handle.
    ''' </summary>
    Private Sub F_AdB_FormClosingSub(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, Me.oHandleParent, True)
    End Sub
    ''' <summary>
    ''' After the window closes, LaFGD is dropped from the shared DataSet, so a later Open builds
    ''' the table again from scratch.
    ''' </summary>
    Private Sub F_AdB_FormClosedSub(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, Me.oHandleParent, False)
            If oDataSetMain.Tables("LaFGD") IsNot Nothing Then
                oDataSetMain.Tables.Remove("LaFGD") 'Memory clear
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' The context menu's modify item is enabled only while at least one grid row is selected; with
    ''' no selection Address_Modify would find no row.
    ''' </summary>
    Private Sub ContextMenu_Address_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If DGV_Address.SelectedRows.Count > 0 Then
                TSMI_Address_Modify.Enabled = True
            Else
                TSMI_Address_Modify.Enabled = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Pumps pending window messages once the context menu closes.
    ''' </summary>
    Private Sub ContextMenu_Address_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Rebuilds LaFGD from the database for the given id list. It loads the rows into a temporary
    ''' table AdB, decrypts each protected field, copies the rows into LaFGD sorted by plain name,
    ''' overlays pending edits, re-marks the linked row and resizes the grid. Called from Open and
    ''' again after every successful edit.
    ''' </summary>
    Private Sub Treatment(ByVal stListIdOfAddress As String)
        Dim SQL As String
        Try
            ' Id of the row whose Link flag is set in the previous LaFGD content; 0 means none,
            ' and only ids above 0 are re-marked later.
            Dim iRowLinkPosition As Integer = 0

            If Not oDataSetMain.Tables("LaFGD") Is Nothing Then
                ' The filter reads Link=True; when several rows match, only the first one's id is
                ' kept.
                Dim rowRowLink() As DataRow = oDataSetMain.Tables("LaFGD").Select("Link=" & True)
                If rowRowLink.Length > 0 Then iRowLinkPosition = rowRowLink(0)("id")
            End If
            SQL = "Select AD.id,f_author_insert,f_dh_insert,f_author_update,f_dh_update,f_set,f_name,classification,Kind,id_holder,Link,f_address,f_address_bis,f_code,f_city," & _
              "id_country,f_country,f_phone1,f_phone2,f_phone3,f_mail,f_mailinglist,f_dateofbirth,f_comment From AD Where id IN (" & stListIdOfAddress & ")"
            ' Raw rows land in the temporary table AdB; the protected columns still hold encrypted
            ' text at this point.
            LoadTableBddInTableDts("AdB", SQL, oConnection, oDataSetMain, Nothing)
            ' Current user id returned by the address book plugin; it feeds the second key string
            ' for decryption below.
            Dim lngIdUserEncrypt As Integer = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginMainAddressBookFolderPath), MainAddrBookPluginName), _
                                                                              MainAddrBookPluginClass, _
                                                                              mainAddrBookPluginCurrentIdUserDBF, _
                                                                              Nothing)

            ' Classification rows, with columns renamed to classification, idUser and f_name, are
            ' kept in table Class for the grid's classification lookup.
            SQL = "SELECT Id AS classification, IdHolder AS idUser, NameX AS f_name FROM " & Get_TableName_ADDRESS_CLASSIFICATION() & ";"
            LoadTableBddInTableDts("Class", SQL, oConnection, oDataSetMain, Nothing)

            oDataSetMain.Tables("Class").PrimaryKey = New DataColumn() {oDataSetMain.Tables("Class").Columns("classification")} 'Can't call function Find with index field on a table without primary key

            ' Both key strings come from Get_StringId: one from 0, one from the current user id,
            ' each with Int32.MaxValue as second argument.
            Dim encryptData As New GesFineClass.EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(lngIdUserEncrypt, Int32.MaxValue))
            ' Each field is decrypted on its own, so one unreadable value is replaced by the
            ' localised cannot-read text without losing the rest of the row. DBNull fields are
            ' skipped and stay DBNull, except f_name, which is always decrypted.
            For Each oDR As DataRow In oDataSetMain.Tables("AdB").Rows
                Try : oDR("f_name") = encryptData.DecryptData(oDR("f_name").ToString) : Catch ex As Exception : oDR("f_name") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                If oDR("f_address") IsNot System.DBNull.Value Then
                    Try : oDR("f_address") = encryptData.DecryptData(oDR("f_address").ToString) : Catch ex As Exception : oDR("f_address") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_address_bis") IsNot System.DBNull.Value Then
                    Try : oDR("f_address_bis") = encryptData.DecryptData(oDR("f_address_bis").ToString) : Catch ex As Exception : oDR("f_address_bis") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_code") IsNot System.DBNull.Value Then
                    Try : oDR("f_code") = encryptData.DecryptData(oDR("f_code").ToString) : Catch ex As Exception : oDR("f_code") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_city") IsNot System.DBNull.Value Then
                    Try : oDR("f_city") = encryptData.DecryptData(oDR("f_city").ToString) : Catch ex As Exception : oDR("f_city") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_phone1") IsNot System.DBNull.Value Then
                    Try : oDR("f_phone1") = encryptData.DecryptData(oDR("f_phone1").ToString) : Catch ex As Exception : oDR("f_phone1") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_phone2") IsNot System.DBNull.Value Then
                    Try : oDR("f_phone2") = encryptData.DecryptData(oDR("f_phone2").ToString) : Catch ex As Exception : oDR("f_phone2") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_phone3") IsNot System.DBNull.Value Then
                    Try : oDR("f_phone3") = encryptData.DecryptData(oDR("f_phone3").ToString) : Catch ex As Exception : oDR("f_phone3") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_mail") IsNot System.DBNull.Value Then
                    Try : oDR("f_mail") = encryptData.DecryptData(oDR("f_mail").ToString) : Catch ex As Exception : oDR("f_mail") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
                If oDR("f_comment") IsNot System.DBNull.Value Then
                    Try : oDR("f_comment") = encryptData.DecryptData(oDR("f_comment").ToString) : Catch ex As Exception : oDR("f_comment") = oRM.GetString("CommonAddressCanNotReadInformations") : End Try
                End If
            Next
            ' Sorting happens after decryption, so rows are ordered by the plain name and not by
            ' the encrypted text.
            Dim oResult = oDataSetMain.Tables("AdB").Select("", "f_name ASC")
            ' First load creates LaFGD as a copy of AdB's schema plus a non-null Boolean Select
            ' column defaulting to False, keyed on id for Rows.Find. Later loads only clear the
            ' rows and keep that schema.
            If oDataSetMain.Tables("LaFGD") Is Nothing Then
                Dim oDTNew As DataTable = oDataSetMain.Tables("AdB").Clone : oDTNew.TableName = "LaFGD" : oDataSetMain.Tables.Add(oDTNew)
                Dim oDCNew As New DataColumn
                With oDCNew
                    .ColumnName = "Select"
                    .ReadOnly = False
                    .DataType = GetType(Boolean)
                    .AllowDBNull = False
                    .DefaultValue = False
                End With
                oDataSetMain.Tables("LaFGD").Columns.Add(oDCNew)

                oDataSetMain.Tables("LaFGD").PrimaryKey = New DataColumn() {oDataSetMain.Tables("LaFGD").Columns("id")} 'Add primary key for the find function
            Else
                oDataSetMain.Tables("LaFGD").Clear()
            End If
            ' ImportRow copies each sorted row, so LaFGD keeps the name order; the grid's row
            ' index therefore maps straight onto LaFGD's row order.
            For Each oRow In oResult : oDataSetMain.Tables("LaFGD").ImportRow(oRow) : Next
            oDataSetMain.Tables("LaFGD").AcceptChanges() 'if commit here no need in comboValue....
            ' AdB is no longer needed once its rows are copied.
            oDataSetMain.Tables.Remove("AdB") 'Memory clear
            ' Pending Update entries are overlaid in two passes: the caller's list first, then
            ' this dialog's own edits, so that for the same id the local edit is the one left in
            ' the row. Entries of any other update kind are ignored.
            For lngUpdCur As Integer = 0 To Me.aSQLAddressTPSelected.Count - 1
                Dim oAddressUpdCur = CType(Me.aSQLAddressTPSelected(lngUpdCur), AddressUpd)
                If oAddressUpdCur.UpdateKind = UpdateType.Update Then
                    Dim oAddressUpdCur2 = CType(Me.aSQLAddressTPSelected(lngUpdCur), AddressUpd)
                    Dim oAddress As Address = oAddressUpdCur2.strAddress
                    RowAddressFillAddressDatas(oAddress)
                End If
            Next
            For lngUpdCur As Integer = 0 To Me.alSQLAddressUpdateOldFromMain.Count - 1
                Dim oAddressUpdCur = CType(Me.alSQLAddressUpdateOldFromMain(lngUpdCur), AddressUpd)
                If oAddressUpdCur.UpdateKind = UpdateType.Update Then
                    Dim oAddressUpdCur2 = CType(Me.alSQLAddressUpdateOldFromMain(lngUpdCur), AddressUpd)
                    Dim oAddress As Address = oAddressUpdCur2.strAddress
                    RowAddressFillAddressDatas(oAddress)
                End If
            Next
            ' Re-marks the row that was linked before the reload. Example: the old LaFGD had Link
            ' set on id 12, so iRowLinkPosition is 12 and the reloaded row 12 starts with Select =
            ' True; if id 12 is no longer in the list, Find returns Nothing and no row is marked.
            If iRowLinkPosition > 0 Then
                Dim oDataRowLinkTmp As DataRow
                oDataRowLinkTmp = oDataSetMain.Tables("LaFGD").Rows.Find(iRowLinkPosition)
                If oDataRowLinkTmp IsNot Nothing Then
                    oDataRowLinkTmp("Select") = True
                End If
            End If
            ' Setting the count to 0 first makes the grid drop every row before the new count is
            ' applied, so all cells are asked for their values again.
            Me.DGV_Address.RowCount = 0
            Me.DGV_Address.RowCount = oDataSetMain.Tables("LaFGD").Rows.Count
            ' Clears the automatic selection of the first visible cell after the reload.
            If Me.DGV_Address.FirstDisplayedCell IsNot Nothing Then Me.DGV_Address.FirstDisplayedCell.Selected = False
        Catch ex As Exception
            ' Restores deselect-on-lost-focus, since an error here can interrupt Address_Modify
            ' after it turned the flag off.
            AddressVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Copies one pending edit onto its LaFGD row, found by primary key; an id not in the list is
    ''' ignored. Empty strings, a classification or kind of 0 or less, and a birth date equal to
    ''' CDate(Nothing) (the default Date) are stored as DBNull, mirroring how Address_Modify reads
    ''' DBNull back into defaults. The mailing-list flag is always copied.
    ''' </summary>
    Private Sub RowAddressFillAddressDatas(ByVal oAddress As Address)
        Try
            Dim oDataRow As DataRow
            oDataRow = oDataSetMain.Tables("LaFGD").Rows.Find(oAddress.iIdAddress)
            If oDataRow IsNot Nothing Then
                oDataRow("f_name") = oAddress.stNameDecrypted
                If oAddress.iIdClassification > 0 Then
                    ' The id is stored as text in the classification column.
                    oDataRow("classification") = oAddress.iIdClassification.ToString
                Else
                    oDataRow("classification") = System.DBNull.Value
                End If
                If oAddress.oKind > 0 Then
                    oDataRow("Kind") = CInt(oAddress.oKind)
                Else
                    oDataRow("Kind") = System.DBNull.Value
                End If
                If oAddress.stAddress1Decrypted <> String.Empty Then
                    oDataRow("f_address") = oAddress.stAddress1Decrypted
                Else
                    oDataRow("f_address") = System.DBNull.Value
                End If
                If oAddress.stAddress2Decrypted <> String.Empty Then
                    oDataRow("f_address_bis") = oAddress.stAddress2Decrypted
                Else
                    oDataRow("f_address_bis") = System.DBNull.Value
                End If
                If oAddress.stCodeDecrypted <> String.Empty Then
                    oDataRow("f_code") = oAddress.stCodeDecrypted
                Else
                    oDataRow("f_code") = System.DBNull.Value
                End If
                If oAddress.stCityDecrypted <> String.Empty Then
                    oDataRow("f_city") = oAddress.stCityDecrypted
                Else
                    oDataRow("f_city") = System.DBNull.Value
                End If
                If oAddress.stCodeCountry <> String.Empty Then
                    oDataRow("id_country") = oAddress.stCodeCountry
                Else
                    oDataRow("id_country") = System.DBNull.Value
                End If
                If oAddress.stPhone1Decrypted <> String.Empty Then
                    oDataRow("f_phone1") = oAddress.stPhone1Decrypted
                Else
                    oDataRow("f_phone1") = System.DBNull.Value
                End If
                If oAddress.stPhone2Decrypted <> String.Empty Then
                    oDataRow("f_phone2") = oAddress.stPhone2Decrypted
                Else
                    oDataRow("f_phone2") = System.DBNull.Value
                End If
                If oAddress.stPhone3Decrypted <> String.Empty Then
                    oDataRow("f_phone3") = oAddress.stPhone3Decrypted
                Else
                    oDataRow("f_phone3") = System.DBNull.Value
                End If
                If oAddress.stEmailDecrypted <> String.Empty Then
                    oDataRow("f_mail") = oAddress.stEmailDecrypted
                Else
                    oDataRow("f_mail") = System.DBNull.Value
                End If
                oDataRow("f_mailinglist") = oAddress.bInMailingList
                If oAddress.dDateOfBirth <> CDate(Nothing) Then
                    oDataRow("f_dateofbirth") = FormatDate_DateToBdd(oAddress.dDateOfBirth)
                Else
                    oDataRow("f_dateofbirth") = System.DBNull.Value
                End If
                If oAddress.stNoteDecrypted <> String.Empty Then
                    oDataRow("f_comment") = oAddress.stNoteDecrypted
                Else
                    oDataRow("f_comment") = System.DBNull.Value
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the edit form on the selected row. The row is converted into an Address, ModifyCopy is
    ''' run with bNeedUpdateData starting False, and only if that flag is True afterwards is the
    ''' edit recorded in alSQLAddressUpdateOldFromMain, the table reloaded and the same line
    ''' selected again.
    ''' </summary>
    Private Sub Address_Modify()
        Dim oDR As DataRow
        Dim oTmpAddress As gesfinebdd.BddMod.Address

        Try
            ' Returns Nothing when no row is selected, in which case nothing happens.
            oDR = DGV_Get_DataRowSelected(Me.DGV_Address, "LaFGD", 0)
            If oDR IsNot Nothing Then
                'initialize oAddress
                '====================
                oTmpAddress = New Address
                With oDR
                    ' id, id_holder, the name and the mailing-list flag are read unconditionally;
                    ' every other column is copied only when not DBNull, so null columns leave the
                    ' Address defaults (0, empty string, default Date).
                    oTmpAddress.iIdAddress = .Item("id")
                    oTmpAddress.bNeedUpdateData = False 'Function ModifyCopy update, default value of bNeedUpdateData is False
                    oTmpAddress.iIdHolder = .Item("id_holder")
                    If .Item("classification") IsNot System.DBNull.Value Then
                        oTmpAddress.iIdClassification = CInt(.Item("classification"))
                    End If
                    If .Item("Kind") IsNot System.DBNull.Value Then
                        oTmpAddress.oKind = .Item("Kind")
                    End If

                    oTmpAddress.stNameDecrypted = .Item("f_name").ToString
                    If .Item("f_address") IsNot System.DBNull.Value Then
                        oTmpAddress.stAddress1Decrypted = .Item("f_address").ToString
                    End If
                    If .Item("f_address_bis") IsNot System.DBNull.Value Then
                        oTmpAddress.stAddress2Decrypted = .Item("f_address_bis").ToString
                    End If
                    If .Item("f_code") IsNot System.DBNull.Value Then
                        oTmpAddress.stCodeDecrypted = .Item("f_code").ToString
                    End If
                    If .Item("f_city") IsNot System.DBNull.Value Then
                        oTmpAddress.stCityDecrypted = .Item("f_city").ToString
                    End If
                    If .Item("id_country") IsNot System.DBNull.Value Then
                        oTmpAddress.stCodeCountry = .Item("id_country").ToString
                    End If
                    If .Item("f_phone1") IsNot System.DBNull.Value Then
                        oTmpAddress.stPhone1Decrypted = .Item("f_phone1").ToString
                    End If
                    If .Item("f_phone2") IsNot System.DBNull.Value Then
                        oTmpAddress.stPhone2Decrypted = .Item("f_phone2").ToString
                    End If
                    If .Item("f_phone3") IsNot System.DBNull.Value Then
                        oTmpAddress.stPhone3Decrypted = .Item("f_phone3").ToString
                    End If
                    If .Item("f_mail") IsNot System.DBNull.Value Then
                        oTmpAddress.stEmailDecrypted = .Item("f_mail").ToString
                    End If
                    oTmpAddress.bInMailingList = CBool(.Item("f_mailinglist"))
                    If .Item("f_dateofbirth") IsNot System.DBNull.Value Then
                        oTmpAddress.dDateOfBirth = CDate(.Item("f_dateofbirth"))
                    End If
                    If .Item("f_comment") IsNot System.DBNull.Value Then
                        oTmpAddress.stNoteDecrypted = .Item("f_comment").ToString
                    End If
                End With
                'Modification de oTmpAddress
                '============================
                Dim F_AB_Mod As New AddressBookForm
                F_AB_Mod.eFormType = GesFineBdd.BddMod.FormType.Modify
                F_AB_Mod.oHandleParent = Me.Handle
                ' While the edit form has focus the grid loses focus; turning this flag off stops
                ' the LostFocus handler from clearing the selection, and it is turned back on as
                ' soon as ModifyCopy returns.
                AddressVariable.bDeSelectOnLostFocusMain = False 'To keep selected line
                F_AB_Mod.ModifyCopy(oTmpAddress, False)
                AddressVariable.bDeSelectOnLostFocusMain = True
                Application.DoEvents() 'Wait data store before use it
                ' The For limit is evaluated once, so the guard skips indexes past the shrinking
                ' list and the decrement revisits the item shifted into the removed slot. Example:
                ' entries with ids 5, 7, 5 and edited id 5: index 0 is removed leaving 7, 5; index
                ' 0 again keeps 7; index 1 removes 5; index 2 fails the guard. The new entry is
                ' then appended, leaving one entry per id.
                If oTmpAddress.bNeedUpdateData Then
                    'clear the list to keep the last change
                    For lngUpdCur As Integer = 0 To Me.alSQLAddressUpdateOldFromMain.Count - 1
                        If lngUpdCur < Me.alSQLAddressUpdateOldFromMain.Count Then
                            Dim oAddressUpdCur = CType(Me.alSQLAddressUpdateOldFromMain(lngUpdCur), AddressUpd)
                            If oAddressUpdCur.UpdateKind = UpdateType.Update Then
                                Dim oAddressUpdCur2 = CType(Me.alSQLAddressUpdateOldFromMain(lngUpdCur), AddressUpd)
                                If oAddressUpdCur2.strAddress.iIdAddress = oTmpAddress.iIdAddress Then
                                    Me.alSQLAddressUpdateOldFromMain.RemoveAt(lngUpdCur)
                                    lngUpdCur -= 1
                                End If
                            End If
                        End If
                    Next
                    Dim oAddressUpd As New AddressUpd
                    oAddressUpd.strAddress = oTmpAddress
                    oAddressUpd.UpdateKind = UpdateType.Update
                    Me.alSQLAddressUpdateOldFromMain.Add(oAddressUpd)
                    'We keep the first displayed row position before change the datas 
                    'we position the first displayed row in the previous place
                    Dim iRowPositionTMP As Integer = Me.DGV_Address.FirstDisplayedScrollingRowIndex
                    Treatment(stListIdOfAddressSelected)
                    'We find the modified line
                    DGV_SelectLineFromId(oTmpAddress.iIdAddress.ToString, Me.DGV_AD_id.Index, Me.DGV_Address, iRowPositionTMP)
                End If
            End If
        Catch ex As Exception
            AddressVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Both the button and the context menu item run the same edit path.
    ''' </summary>
    Private Sub Btn_Address_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Address_Modify()
    End Sub
    Private Sub TSMI_Address_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Address_Modify()
    End Sub

    ''' <summary>
    ''' Supplies each grid cell from the LaFGD row at the same index. Nothing is supplied while
    ''' bGlobalInProgress is True or when the index is past the table's row count, so the cell stays
    ''' empty instead of raising. DBNull columns also leave the cell empty.
    ''' </summary>
    Private Sub DGV_Address_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim oDRSel As DataRow
        Dim oEncryptData As GesFineClass.EncryptData
        Dim oDRTmp As DataRow
        Dim lngPhone As Long
        Try
            'Need of the lock this moment the time to update the cell
            If AddressVariable.bGlobalInProgress = False Then
                If Not oDataSetMain.Tables("LaFGD") Is Nothing Then
                    If e.RowIndex < oDataSetMain.Tables("LaFGD").Rows.Count Then
                        oDRSel = oDataSetMain.Tables("LaFGD").Rows(e.RowIndex)
                        Select Case e.ColumnIndex
                            Case DGV_AD_set.Index : e.Value = oDRSel("Select")
                            Case DGV_AD_classification.Index
                                If oDRSel("classification") IsNot System.DBNull.Value Then
                                    ' The classification id is looked up in Class by primary key;
                                    ' its name is decrypted with a key built from that
                                    ' classification's own idUser, not the current user's.
                                    oDRTmp = oDataSetMain.Tables("Class").Rows.Find(CInt(oDRSel("classification")))
                                    If oDRTmp IsNot Nothing Then
                                        oEncryptData = New GesFineClass.EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(CInt(oDRTmp("idUser")), Int32.MaxValue))
                                        e.Value = oEncryptData.DecryptData(oDRTmp("f_name").ToString)
                                    End If
                                End If
                            ' When Kind is set, the text from Get_Genre and a space are put in
                            ' front of the name.
                            Case DGV_AD_f_name.Index : If oDRSel("Kind") IsNot System.DBNull.Value Then
                                    e.Value = Get_Genre(oDRSel("Kind")) & BddMod.SpaceEx(1) & oDRSel("f_name").ToString
                                Else : e.Value = oDRSel("f_name").ToString
                                End If
                            Case DGV_AD_f_address.Index : If oDRSel("f_address") IsNot System.DBNull.Value Then e.Value = oDRSel("f_address").ToString
                            Case DGV_AD_f_code.Index : If oDRSel("f_code") IsNot System.DBNull.Value Then e.Value = oDRSel("f_code").ToString
                            Case DGV_AD_f_city.Index : If oDRSel("f_city") IsNot System.DBNull.Value Then e.Value = oDRSel("f_city").ToString
                            Case DGV_AD_f_country.Index : If oDRSel("id_country") IsNot System.DBNull.Value Then e.Value = oDRSel("id_country").ToString
                            Case DGV_AD_f_phone1.Index
                                If oDRSel("f_phone1") IsNot System.DBNull.Value Then
                                    ' For en-GB rows the phone is read as a whole number and
                                    ' formatted with XMLFormat. A value that does not parse is
                                    ' shown as it is stored.
                                    If Not (oDRSel("id_country") Is System.DBNull.Value) AndAlso oDRSel("id_country").ToString = "en-GB" AndAlso Long.TryParse(oDRSel("f_phone1").ToString, lngPhone) Then
                                        e.Value = lngPhone.ToString(XMLFormat)

                                    Else
                                        e.Value = oDRSel("f_phone1").ToString
                                    End If
                                End If
                            Case DGV_AD_f_phone2.Index
                                If oDRSel("f_phone2") IsNot System.DBNull.Value Then
                                    ' Same en-GB rule as the first phone column, applied to the
                                    ' second phone.
                                    If Not (oDRSel("id_country") Is System.DBNull.Value) AndAlso oDRSel("id_country").ToString = "en-GB" AndAlso Long.TryParse(oDRSel("f_phone2").ToString, lngPhone) Then
                                        e.Value = lngPhone.ToString(XMLFormat)

                                    Else
                                        e.Value = oDRSel("f_phone2").ToString
                                    End If
                                End If
                            Case DGV_AD_f_phone3.Index
                                If oDRSel("f_phone3") IsNot System.DBNull.Value Then
                                    ' Same en-GB rule as the first phone column, applied to the
                                    ' third phone.
                                    If Not (oDRSel("id_country") Is System.DBNull.Value) AndAlso oDRSel("id_country").ToString = "en-GB" AndAlso Long.TryParse(oDRSel("f_phone3").ToString, lngPhone) Then
                                        e.Value = lngPhone.ToString(XMLFormat)

                                    Else
                                        e.Value = oDRSel("f_phone3").ToString
                                    End If
                                End If

                            Case DGV_AD_f_mail.Index : If oDRSel("f_mail") IsNot System.DBNull.Value Then e.Value = oDRSel("f_mail").ToString
                            ' The mailing-list flag is shown as the text from Get_YesOrNo.
                            Case DGV_AD_f_mailinglist.Index : e.Value = Get_YesOrNo(oDRSel("f_mailinglist"))
                            Case DGV_AD_f_dateofbirth.Index : If oDRSel("f_dateofbirth") IsNot System.DBNull.Value Then e.Value = CDate(oDRSel("f_dateofbirth")).ToShortDateString
                            ' The comment column shows a note image when a comment exists and a
                            ' blank image otherwise; the text itself appears only as a tooltip.
                            Case DGV_AD_f_n.Index
                                If oDRSel("f_comment") IsNot System.DBNull.Value Then
                                    e.Value = oIcon.ImageList_item.Images("Note.png")
                                Else
                                    e.Value = oIcon.ImageList_item.Images("NoIcon.png")
                                End If
                            ' The hidden id column is what CellValuePushed and
                            ' DGV_SelectLineFromId use to match grid rows with LaFGD rows.
                            Case DGV_AD_id.Index : e.Value = CInt(oDRSel("id"))
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Tooltips are given only for the address and comment columns. The address tooltip shows both
    ''' address lines on separate lines when both exist, otherwise whichever exists, or nothing.
    ''' </summary>
    Private Sub DGV_Address_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        Dim oDRSel As DataRow
        Try
            'Need of the lock this moment the time to update the cell
            If AddressVariable.bGlobalInProgress = False Then 'Delphi compatibility : if bGlobalInProgress then exit;
                If e.RowIndex >= 0 Then 'Delphi compatibility no action in header
                    If e.ColumnIndex = DGV_AD_f_address.Index Or _
                       e.ColumnIndex = DGV_AD_f_n.Index Then
                        If Not oDataSetMain.Tables("LaFGD") Is Nothing Then
                            If e.RowIndex < oDataSetMain.Tables("LaFGD").Rows.Count Then
                                oDRSel = oDataSetMain.Tables("LaFGD").Rows(e.RowIndex)
                                Select Case e.ColumnIndex
                                    Case DGV_AD_f_address.Index
                                        If oDRSel("f_address") IsNot System.DBNull.Value Then
                                            If oDRSel("f_address_bis") IsNot System.DBNull.Value Then
                                                e.ToolTipText = oDRSel("f_address").ToString & Environment.NewLine & oDRSel("f_address_bis").ToString
                                            Else
                                                e.ToolTipText = oDRSel("f_address").ToString
                                            End If
                                        Else
                                            If oDRSel("f_address_bis") IsNot System.DBNull.Value Then
                                                e.ToolTipText = oDRSel("f_address_bis").ToString
                                            Else
                                                e.ToolTipText = String.Empty
                                            End If
                                        End If
                                    Case DGV_AD_f_n.Index
                                        If oDRSel("f_comment") IsNot System.DBNull.Value Then
                                            e.ToolTipText = oDRSel("f_comment").ToString
                                        End If
                                End Select
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the select column single-choice. The pushed value goes to the row whose id matches the
    ''' clicked grid row and every other row gets False. Example: ticking id 42 leaves only 42
    ''' marked; unticking it leaves no row marked. AcceptChanges keeps each row Unchanged, and the
    ''' column is repainted so older ticks disappear.
    ''' </summary>
    Private Sub DGV_Address_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim bValueNew As Boolean
        Dim iRowPosition As Integer
        Dim oDRX As DataRow
        Try
            If e.RowIndex >= 0 Then
                If Me.DGV_Address.Columns(e.ColumnIndex).Name = Me.DGV_AD_set.Name Then
                    bValueNew = e.Value
                    iRowPosition = Me.DGV_Address.Rows(e.RowIndex).Cells(Me.DGV_AD_id.Name).Value 'IdNewLigne
                    For Each oDRX In oDataSetMain.Tables("LaFGD").Rows
                        oDRX.BeginEdit()
                        If CInt(oDRX("id")) = iRowPosition Then
                            oDRX("Select") = bValueNew
                        Else
                            oDRX("Select") = False
                        End If
                        oDRX.EndEdit()
                        oDRX.AcceptChanges()
                    Next
                    Me.DGV_Address.InvalidateColumn(Me.DGV_AD_set.Index)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            oRM.GetString("CommonTitleMsgInf"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the edit as soon as the mouse is released on a select cell, so the check is pushed at
    ''' once rather than when the user leaves the cell.
    ''' </summary>
    Private Sub DGV_Address_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = Me.DGV_AD_set.Index Then
                Me.DGV_Address.EndEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turning MultiSelect off and back on clears the grid selection when focus leaves, unless
    ''' Address_Modify has switched the flag off.
    ''' </summary>
    Private Sub DGV_Address_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If AddressVariable.bDeSelectOnLostFocusMain = True Then
            Me.DGV_Address.MultiSelect = False
            Me.DGV_Address.MultiSelect = True
        End If
    End Sub

    ''' <summary>
    ''' DGV_SelectMouseRight receives every mouse press on the grid.
    ''' </summary>
    Private Sub DGV_Address_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        DGV_SelectMouseRight(Me.DGV_Address, e)
    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens the same edit path as the modify button.
    ''' </summary>
    Private Sub DGV_Address_CellDoubleClickSub(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Address_Modify()
    End Sub

    ''' <summary>
    ''' Close is called first, but the rest of this handler still runs before ShowDialog in Open
    ''' returns. Each local edit replaces any Update entry for the same id in the caller's list and
    ''' is then appended; the guard and decrement handle removal during the fixed-limit loop, as in
    ''' Address_Modify. Finally the first row marked Select becomes the returned address; with no
    ''' mark, the caller's original value is kept.
    ''' </summary>
    Private Sub Btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
            'add or modify deleted row with the "Select" CheckBox unselected
            '================================================================
            For lngIndex As Integer = 0 To Me.alSQLAddressUpdateOldFromMain.Count - 1
                Dim oAddressUpd = CType(Me.alSQLAddressUpdateOldFromMain(lngIndex), AddressUpd)
                Dim lngCodeAddressToRemove As Integer = oAddressUpd.strAddress.iIdAddress
                'search for the same address
                Dim bFind As Boolean = False
                For lngIndexAddress As Integer = 0 To aSQLAddressTPSelected.Count - 1
                    If lngIndexAddress < aSQLAddressTPSelected.Count Then
                        Dim oAddress As AddressUpd = CType(aSQLAddressTPSelected(lngIndexAddress), AddressUpd)
                        If oAddress.UpdateKind = UpdateType.Update Then
                            If lngCodeAddressToRemove = CType(aSQLAddressTPSelected(lngIndexAddress), AddressUpd).strAddress.iIdAddress Then
                                'remove address with existing change
                                aSQLAddressTPSelected.RemoveAt(lngIndexAddress)
                                lngIndexAddress -= 1
                            End If
                        End If
                    End If
                Next
                aSQLAddressTPSelected.Add(CType(Me.alSQLAddressUpdateOldFromMain(lngIndex), AddressUpd))
            Next
            'search the row Select = True
            '#############################
            For Each oDRX As DataRow In oDataSetMain.Tables("LaFGD").Rows
                If oDRX("Select") Then
                    oAddressSelectedAsReturn = Get_AddressFromDataRow(oDRX, False)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                        oRM.GetString("CommonTitleMsgInf"), _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Clears the returned address, so Open passes Nothing back to the caller. Local edits are not
    ''' merged into the caller's list.
    ''' </summary>
    Private Sub Btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
            oAddressSelectedAsReturn = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                    oRM.GetString("CommonTitleMsgInf"), _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.None)
        End Try

    End Sub

End Class
