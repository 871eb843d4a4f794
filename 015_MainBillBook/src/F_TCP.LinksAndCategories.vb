' Manages the links of a periodic transaction on the form: the third-party address, an attached
' document file, a scheduled event and the category accumulation rows. Address state flows from
' _address and _periodicTransaction into the button setup in UpdateLinkState, while
' UpdateAddressMatch marks whether similar addresses already exist. The document handlers keep two
' forms of the same link: _periodicTransaction.stLinkDecrypted may be relative to the account
' holder's document directory, while _documentPath always holds the full path that gets opened.
' Event handlers queue one pending change in _accountItems. LoadCategoryRows must fill the load
' table in oDataSetMain before RefreshCategorySelection reads its row count.
Imports GesFineBdd

Partial Public Class F_TCP
    Inherits System.Windows.Forms.Form

#Region "Declaration Variables"

#End Region

    ''' <summary>
    ''' Shows Btn_ADExist when stored addresses resemble the typed third-party text, after
    ''' discounting at most one whose full label equals that text exactly; the button's Tag keeps
    ''' the ids of every address found.
    ''' </summary>
    Private Sub UpdateAddressMatch()

        Dim lAllAddressFound() As GesFineBdd.BddMod.Address
        Dim iMatchingAddress As Integer
        Dim stListAddressFound As String
        Dim iLink As Integer
        Dim stAddress As String

        Try
            ' Text made only of spaces counts as empty here, so the button is hidden and its Tag
            ' cleared without querying the database.
            If CB_ThirdParty.Text.Trim = String.Empty Then
                '' aucune recherche si pas de texte associé
                Btn_ADExist.Tag = Nothing
                Btn_ADExist.Visible = False
            Else
                '' recherche des adresses correspondantes
                lAllAddressFound = GesFineBdd.BddMod.Get_AddressLikeText(CB_ThirdParty.Text)

                '"Compter le nombre d'adresses déjà entrées
                iMatchingAddress = 0
                ' Reset for each call, because the list and the match flag are rebuilt from
                ' scratch for every search.
                stListAddressFound = String.Empty

                '"Si au moins une sera déjà entrée
                For iLink = 0 To lAllAddressFound.Length - 1
                    ' Builds a comma-separated id list such as "4,9,12" with no leading comma. It
                    ' goes into Btn_ADExist.Tag so an association that already exists can be
                    ' recognised.
                    If stListAddressFound = String.Empty Then
                        stListAddressFound = lAllAddressFound(iLink).iIdAddress.ToString
                    Else
                        stListAddressFound = stListAddressFound & "," & lAllAddressFound(iLink).iIdAddress.ToString
                    End If

                    ' verifier si le nom de l'adresse correspond bien exactement au texte saisi
                    If _address.stNameDecrypted <> String.Empty Then

                        ' The exact-match test applies only while an address is linked. With no
                        ' linked address iMatchingAddress stays 0, so any match at all shows
                        ' Btn_ADExist.
                        If lAllAddressFound(iLink).oKind > 0 Then
                            ' When oKind is positive, the label compared is the genre text, one
                            ' space, then the name, so the exact test matches a combo entry typed
                            ' in that same form; the comparison below is case-sensitive and uses
                            ' the untrimmed text.
                            stAddress = GesFineBdd.BddMod.Get_Genre(lAllAddressFound(iLink).oKind) & GesFineBdd.BddMod.SpaceEx(1) & lAllAddressFound(iLink).stNameDecrypted
                        Else
                            stAddress = lAllAddressFound(iLink).stNameDecrypted
                        End If

                        If stAddress = CB_ThirdParty.Text Then
                            ' The flag is set to 1 rather than incremented, so several exact
                            ' duplicates still discount only one address.
                            iMatchingAddress = 1 'notre variable servant au calcul ligne suivante
                        End If
                    End If

                Next

                ' Worked example: 3 addresses found with one exact match gives 3 - 1 = 2, and the
                ' button shows; 1 address found that matches exactly gives 1 - 1 = 0, and it is
                ' hidden; with no linked address, 1 found gives 1 and it shows.
                If lAllAddressFound.Length - iMatchingAddress > 0 Then
                    '"Configuration du Tag permettant de verifier que l'association que l'utilisateur veut effectuer n'existe pas déjà
                    Btn_ADExist.Tag = stListAddressFound
                    ' The Tag still lists the id of the exactly matching address along with the
                    ' others.
                    Btn_ADExist.Visible = True
                Else
                    Btn_ADExist.Tag = Nothing
                    Btn_ADExist.Visible = False
                End If

            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The attribute keeps the JIT from inlining or optimising this method.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Private Sub UpdateLinkState()
        '"Verifier qu'aucune association Dépense-Compte ne va s'effectuer

        Try
            ' With IdKind 2 only the define image and the delete button are reset; the combo's
            ' enabled state and Btn_ADDefine.Enabled keep whatever values they already had.
            If _periodicTransaction.IdKind <> 2 Then
                ' A linked address locks the combo, shows the delete button and turns the define
                ' button into an edit action.
                If _address.stNameDecrypted <> String.Empty Then
                    CB_ThirdParty.Enabled = False
                    Btn_ADDelete.Visible = True
                    _toolTip.SetToolTip(Btn_ADDefine, oRM.GetString("TTTCP_Update_Address"))
                    Btn_ADDefine.Image = oIcon.ImageList_generic.Images("EditLink.png")

                    ' Loads the TCA plugin from the TCA subfolder of the application directory,
                    ' calls its static GetId_HolderOwner with no arguments and converts the result
                    ' with CInt; editing is allowed only when the linked address belongs to that
                    ' holder.
                    Dim iIdHolderOwner As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "TCA"), "TCA"), "TCA", "GetId_HolderOwner", Nothing))
                    If _address.iIdHolder = iIdHolderOwner Then
                        Btn_ADDefine.Enabled = True
                    Else
                        Btn_ADDefine.Enabled = False
                    End If
                Else
                    ' The global flag is raised only around these two UI changes, and the Catch
                    ' below also clears it, so an exception between them cannot leave it True.
                    BillBookVariable.bGlobalInProgress = True
                    CB_ThirdParty.Enabled = True
                    Btn_ADDelete.Visible = False
                    BillBookVariable.bGlobalInProgress = False
                    _toolTip.SetToolTip(Btn_ADDefine, oRM.GetString("TTTCP_Add_Address"))
                    Btn_ADDefine.Image = oIcon.ImageList_generic.Images("AddLink.png")
                    Btn_ADDefine.Enabled = True
                    ' Focus moves to the combo so a new third party can be typed straight away.
                    CB_ThirdParty.Select()

                End If
            Else
                Btn_ADDefine.Image = oIcon.ImageList_generic.Images("AddLink.png")
                Btn_ADDelete.Visible = False
            End If

        Catch ex As Exception
            BillBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub OnBrowseDocumentClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '"Quelle origine donner à la boite de chargement de fichier
        '"Le repertoire defini dans AH
        '"Le repertoire dont le Fichier lié existe

        Dim bLoadFilesOn As Boolean
        Dim stRelativeLink As String

        ' Picking a file needs the account holder's document directory; if it is missing, the user
        ' may set it in the AH form, and the account is reloaded afterwards to see whether it is
        ' now defined.
        Try
            bLoadFilesOn = False
            If _accountHolder.stDocDirectoryDecrypted = String.Empty Then
                ''NOTE si le directory n'est pas suivi le fichier ne pourra être géré que pour ce fichier qui est dans un formattage précis ..\NomFichier
                Dim rslt As DialogResult = oMsg.ShowDialog(oRM.GetString("msgDocDirectoryNotDefined"), oRM.GetString("TitleQuestion"), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                If rslt = DialogResult.OK Then
                    Dim cplug As PluginUIInterface.IPlugin = CType(GesFineBdd.BddMod.Get_Plugin("AH", True), PluginUIInterface.IPlugin)

                    ' The plugin's return value is ignored; the reload at the next steps is what
                    ' picks up any directory saved in that form.
                    cplug.OpenForm1(GesFineBdd.BddMod.FormType.Modification, Handle, {_accountHolder, True})
                    Application.DoEvents()

                    ' _accountHolder is replaced by fresh data, so every later test in this method
                    ' sees the updated directory.
                    _accountHolder = GesFineBdd.BddMod.Get_AccountData(_accountHolder.iIdAccount)
                    If _accountHolder.stDocDirectoryDecrypted <> String.Empty Then bLoadFilesOn = True
                End If

            Else
                bLoadFilesOn = True
            End If

            If bLoadFilesOn = True Then

                With oOpenFileDialog

                    .Title = oRM.GetString("msgDefineRelativeFile")

                    ' With a file already linked, the dialog opens in that file's folder with its
                    ' name preselected; otherwise it starts in the document directory, unless its
                    ' current folder already begins with that directory's text.
                    If _documentPath <> String.Empty Then
                        'configurer le repertoire initial et le nom de fichier avec lien
                        .InitialDirectory = System.IO.Path.GetDirectoryName(_documentPath)
                        .FileName = My.Computer.FileSystem.GetFileInfo(_documentPath).Name

                    Else
                        'configurer le repertoire initial et le nom de fichier sans lien
                        If oOpenFileDialog.InitialDirectory.StartsWith(_accountHolder.stDocDirectoryDecrypted) = False Then
                            .InitialDirectory = _accountHolder.stDocDirectoryDecrypted
                        End If
                        If _periodicTransaction.stLinkDecrypted <> String.Empty Then
                            ' GetFileInfo(...).Name keeps only the last path segment, so a
                            ' relative link such as Bills\a.pdf preselects a.pdf.
                            .FileName = My.Computer.FileSystem.GetFileInfo(_periodicTransaction.stLinkDecrypted).Name
                        Else
                            .FileName = String.Empty
                        End If
                    End If

                    .Filter = oRM.GetString("DocFile")
                    .Multiselect = False
                    ' CheckFileExists and CheckPathExists mean the dialog only returns OK for an
                    ' existing file.
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .ValidateNames = True
                    .AddExtension = True
                End With

                If oOpenFileDialog.ShowDialog = DialogResult.OK Then
                    Application.DoEvents()

                    ''initialisation du InitialDir:
                    oOpenFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(oOpenFileDialog.FileName)

                    If _accountHolder.stDocDirectoryDecrypted <> String.Empty Then
                        'if file is included in the space documents directory
                        'use directory space instead of directory file

                        If oOpenFileDialog.FileName.Contains(System.IO.Path.Combine(_accountHolder.stDocDirectoryDecrypted, String.Empty)) Then

                            stRelativeLink = oOpenFileDialog.FileName.Replace(System.IO.Path.Combine(_accountHolder.stDocDirectoryDecrypted, String.Empty), String.Empty)
                            'remove first char \
                            stRelativeLink = stRelativeLink.Substring(1)

                            ' The relative part is joined back to the directory and checked on
                            ' disk; the link is stored relative only if that rebuilt path exists,
                            ' otherwise the absolute path is kept.
                            If oFileFolder.FileExists(System.IO.Path.Combine(System.IO.Path.Combine(_accountHolder.stDocDirectoryDecrypted, String.Empty), stRelativeLink)) Then
                                _periodicTransaction.stLinkDecrypted = stRelativeLink
                            Else
                                _periodicTransaction.stLinkDecrypted = oOpenFileDialog.FileName
                            End If

                        Else
                            _periodicTransaction.stLinkDecrypted = oOpenFileDialog.FileName
                        End If
                    Else
                        _periodicTransaction.stLinkDecrypted = oOpenFileDialog.FileName
                    End If

                    ' _documentPath always keeps the full path that the Open button uses, whatever
                    ' form stLinkDecrypted took.
                    _documentPath = oOpenFileDialog.FileName
                    Btn_LinkOpen.Visible = True
                    Btn_LinkDelete.Visible = True
                    Btn_LinkDef.Image = oIcon.ImageList_generic.Images("OpenLinkOn.png")
                    _toolTip.SetToolTip(Btn_LinkDef, oRM.GetString("TTSubOn"))

                    Btn_LinkOpen.Image = oIcon.ImageList_generic.Images("FlecheNext.png")
                    _toolTip.SetToolTip(Btn_LinkOpen, oRM.GetString("TTTCP_Open_LinkFile"))
                End If
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Clears both forms of the link and returns the link buttons to their no-file state, mirroring
    ''' the success branch of OnBrowseDocumentClick.
    ''' </summary>
    Private Sub ClearLink()
        '"Réinitialisation de la donnée interne et externe
        Try
            _periodicTransaction.stLinkDecrypted = String.Empty
            _documentPath = String.Empty

            Btn_LinkOpen.Visible = False
            Btn_LinkDelete.Visible = False

            Btn_LinkDef.Image = oIcon.ImageList_generic.Images("OpenLinkOff.png")
            _toolTip.SetToolTip(Btn_LinkDef, oRM.GetString("TTOnlyDir"))
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnClearLinkClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' The second button (No) is the default, so pressing Enter keeps the link.
            Dim rslt As DialogResult = oMsg.ShowDialog(oRM.GetString("msgLoadRelativePathFile") & Environment.NewLine & Environment.NewLine & oRM.GetString("msgConfirmRepeat"), oRM.GetString("TitleWarning"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            If rslt = DialogResult.Yes Then
                ClearLink()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub OnOpenLinkClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            If _documentPath <> String.Empty Then
                ' Process.Start with a file path opens it in its associated application; any
                ' failure is shown as a warning containing only the message.
                Process.Start(_documentPath)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message, oRM.GetString("TitleWarning"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''=================================================================================
    Private Sub OnAddEventClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Before the EVT plugin opens in creation mode, the parent kind is set to TSO and
            ' bNeedUpdateData to True; the plugin returns the event, which is cast back, and its
            ' flag decides whether a change is queued.
            _editedEvent.oFormParent = GesFineBdd.BddMod.TCorTCPorTSO.TSO

            _editedEvent.bNeedUpdateData = True
            Me._editedEvent = CType(CType(GesFineBdd.BddMod.Get_Plugin("EVT", True), PluginUIInterface.IPlugin).OpenForm1(GesFineBdd.BddMod.FormType.Creation, Me.Handle, {_editedEvent}), GesFineBdd.BddMod.EventNotification)

            Application.DoEvents()

            If _editedEvent.bNeedUpdateData = True Then
                ' The list is cleared first, so it holds at most one pending event change: Update
                ' when the current event already has a positive id, otherwise Add.
                _accountItems.Clear()

                Dim EventNotificationUpd As New GesFineBdd.BddMod.EventNotificationUpd
                EventNotificationUpd.strEvent = _editedEvent

                If _currentEvent.iIdEvent > 0 Then
                    'C2 Update
                    EventNotificationUpd.UpdateKind = GesFineBdd.BddMod.UpdateType.txt_Update
                Else
                    'C3 AddIn
                    EventNotificationUpd.UpdateKind = GesFineBdd.BddMod.UpdateType.txt_Add
                End If
                _accountItems.Add(EventNotificationUpd)

                ShowEventControl()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnDeleteEventClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' After confirmation, any queued change and the edited event are dropped; a Delete is
            ' queued only for an event that already has a positive id, so an unsaved event is
            ' simply discarded.
            If oMsg.ShowDialog(oRM.GetString("msgPopuP_DeleteDateTimeEvent"), oRM.GetString("TitleQuestion"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                _accountItems.Clear()
                _editedEvent = Nothing

                If _currentEvent.iIdEvent > 0 Then
                    'C1
                    Dim EventNotificationUpd As New GesFineBdd.BddMod.EventNotificationUpd
                    EventNotificationUpd.strEvent = _currentEvent
                    EventNotificationUpd.UpdateKind = GesFineBdd.BddMod.UpdateType.txt_Delete
                    _accountItems.Add(EventNotificationUpd)
                End If

                HideEventControl()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub HideEventControl()
        Try
            ' The delete button disappears and the define button returns to its add icon and
            ' tooltip.
            Btn_EventDelete.Visible = False

            _toolTip.SetToolTip(Btn_EventDef, oRM.GetString("TTAddEvent"))
            Btn_EventDef.Image = oIcon.ImageList_generic.Images("Add.png")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ShowEventControl()
        Try
            ' The delete button appears and the define button switches to its edit icon and
            ' tooltip.
            Btn_EventDelete.Visible = True

            _toolTip.SetToolTip(Btn_EventDef, oRM.GetString("TTUpdEvent"))
            Btn_EventDef.Image = oIcon.ImageList_generic.Images("Edit.png")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Update on the Grid the Cat Accumulation information
    ''' </summary>
    ''' <param name="piIdCategory">The Category identifier</param>
    ''' <param name="pbSelection">condition about the CategorySelection</param>
    ''' <remarks></remarks>
    Private Sub LoadCategoryRows(ByVal piIdCategory As Integer, ByVal pbSelection As Boolean)

        Dim lSelectedRows() As System.Data.DataRow
        Dim sExpressCondition As String
        Dim oTable As DataTable
        Dim oRow As DataRow

        ' Clone copies only the archive table's schema, so the first call creates an empty load
        ' table with the same columns.
        Try
            '"test the presence of the table associated to the Grid
            If oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name) Is Nothing Then
                oTable = oDataSetMain.Tables(TableMoveArchive_CatAccumulation_name).Clone
                oTable.TableName = TableMoveLoad_CatAccumulation_name
                oDataSetMain.Tables.Add(oTable)
            Else
                '"delete all row on it
                oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Clear()

            End If

            If pbSelection Then
                sExpressCondition = "iNodeIsChecked = 'true'"
            Else
                sExpressCondition = "iNodeIsChecked = 'false'"

            End If

            ' With piIdCategory 7 and pbSelection True, the filter reads "iIdCategory = 7 AND
            ' iNodeIsChecked = 'true'", and the rows come back sorted by iTypeOfDetail.
            lSelectedRows = oDataSetMain.Tables(TableMoveArchive_CatAccumulation_name).Select("iIdCategory = " & piIdCategory & " AND " & sExpressCondition, "iTypeOfDetail")


            '"import ligne par ligne des datarows trouvés dans le Datatable
            For Each oRow In lSelectedRows
                ' ImportRow copies each row's values into the load table, leaving the archive rows
                ' in place.
                oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).ImportRow(oRow)
            Next oRow

            '"Mise a jour supplementaire du datatable supportant le Report, car le Report est sur le meme datatable que Load
            If oDataSetMain.Tables(TableMoveLoad_Report_CatAccumulation_name) Is Nothing Then
                Dim oTableLoadReport As DataTable
                ' On the first call Copy brings in both schema and rows; on later calls Clear
                ' followed by Merge does the same job, so the report table always mirrors the load
                ' table.
                oTableLoadReport = oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Copy
                oTableLoadReport.TableName = TableMoveLoad_Report_CatAccumulation_name
                oDataSetMain.Tables.Add(oTableLoadReport)
            Else
                oDataSetMain.Tables(TableMoveLoad_Report_CatAccumulation_name).Clear()
                oDataSetMain.Tables(TableMoveLoad_Report_CatAccumulation_name).Merge(oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name))

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub RefreshCategorySelection()

        Dim iNbRow As Integer
        Dim iIdSubCategoryFound As Integer
        Dim iIdMainCategoryFound As Integer
        Dim bVariousIdSubCategories As Boolean
        Dim tree_CAT As Windows.Forms.TreeView
        Dim stType As String
        Dim tree_TCLabel As Windows.Forms.TreeView

        Try

            ' Relies on LoadCategoryRows having created the load table; if it does not exist, this
            ' access fails and the Catch shows the error.
            iNbRow = oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows.Count

            Select Case iNbRow
                ' With no rows, the stored subcategory id is located under its main category,
                ' whose id comes from Get_SubCategoryData; tree nodes are keyed by id strings,
                ' with the root first, main categories below it and subcategories below those.
                Case 0
                    ''1/ pas d'occurence: DGV empty

                    If _periodicTransaction.iIdCategory > 0 Then
                        '"avec l'id de sous categorie chercher registre
                        iIdMainCategoryFound = Get_SubCategoryData(TV_Category, _periodicTransaction.iIdCategory).iCategory

                        '"Expand le noeud
                        If TV_Category.Nodes(0).Nodes(iIdMainCategoryFound.ToString) IsNot Nothing Then

                            '"definir le noeud 
                            TV_Category.SelectedNode = TV_Category.Nodes(0).Nodes(iIdMainCategoryFound.ToString).Nodes(_periodicTransaction.iIdCategory.ToString)
                            TV_Category.SelectedNode.Parent.Expand()
                            TV_Category.SelectedNode.EnsureVisible()

                            '"appeler la procedure de remplissage
                            ShowCategoryTransactions(TV_Category.SelectedNode)

                        End If
                    Else
                        ' With neither rows nor a stored category, the label and its tooltip are
                        ' emptied.
                        L_SelectedCategory.Text = String.Empty
                        _toolTip.SetToolTip(L_SelectedCategory, String.Empty)

                    End If


                Case 1
                    '"2/ C'est le cas d'une seule ligne
                    iIdSubCategoryFound = CInt(oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows(0).Item("iIdCategory"))
                    iIdMainCategoryFound = CInt(oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows(0).Item("iCategory"))

                    '"---------------- Check (donnée pas toujours accessible)
                    bVariousIdSubCategories = True
                    ' A row whose iTypeOfCategory is null or empty counts as one plain subcategory
                    ' and is selected directly; otherwise it is handled like the several-row case.
                    If oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows(0).Item("iTypeOfCategory") Is System.DBNull.Value OrElse oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows(0).Item("iTypeOfCategory").ToString = String.Empty Then
                        bVariousIdSubCategories = False
                    End If
                    '"--------------- Check (Modification de la source des données par le datatable dédié) avant test
                    If CBool(oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows(0).Item("bGlobalCategorySelection")) <> CBool(chk_GlobalCategorySelection.Tag) Then
                        ReloadCategoryTree()
                    End If

                    If bVariousIdSubCategories = False Then
                        If TV_Category.Nodes(0).Nodes(iIdMainCategoryFound.ToString) IsNot Nothing Then
                            '"definir le noeud 
                            TV_Category.SelectedNode = TV_Category.Nodes(0).Nodes(iIdMainCategoryFound.ToString).Nodes(iIdSubCategoryFound.ToString)
                            TV_Category.SelectedNode.Parent.Expand()
                            TV_Category.SelectedNode.EnsureVisible()

                            '"appeler la procedure de remplissage
                            ShowCategoryTransactions(TV_Category.SelectedNode)
                        End If
                    Else
                        ' Setting iIdCategory to 0 marks the transaction as having no single
                        ' category; the label then shows the all-subcategories text.
                        _periodicTransaction.iIdCategory = 0
                        TV_Category.Nodes(0).Expand()
                        L_SelectedCategory.Text = oRM.GetString("AllSubCategory")

                        ' The checkbox chooses the filter "iTypeOfDetail = TRUE" or "= FALSE"; the
                        ' matching rows, the TCL plugin's tree and the holder's decimal settings
                        ' build the tooltip text.
                        If chk_ChooseCategory.Checked Then
                            stType = "= TRUE"
                        Else
                            stType = "= FALSE"
                        End If

                        tree_CAT = CType(Get_Plugin("TCL", True).ReturnControlOfItems(), Windows.Forms.TreeView)
                        _toolTip.SetToolTip(L_SelectedCategory, Get_stCatRepartToolTipFromTCLabel(tree_CAT, oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Select("iTypeOfDetail " & stType), _accountHolder.iNbDecimalMax, _accountHolder.iNbDecimalDisplay))
                    End If

                Case Is > 1

                    ''3/ Il y a au minimum deux sous-catégories
                    _periodicTransaction.iIdCategory = 0
                    TV_Category.Nodes(0).Expand()
                    L_SelectedCategory.Text = oRM.GetString("AllSubCategory")

                    If chk_ChooseCategory.Checked Then
                        stType = "= TRUE"
                    Else
                        stType = "= FALSE"
                    End If

                    tree_TCLabel = CType(Get_Plugin("TCL", True).ReturnControlOfItems(), Windows.Forms.TreeView)
                    _toolTip.SetToolTip(L_SelectedCategory, Get_stCatRepartToolTipFromTCLabel(tree_TCLabel, oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Select("iTypeOfDetail " & stType), _accountHolder.iNbDecimalMax, _accountHolder.iNbDecimalDisplay))

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Returns the category state to empty: the id becomes 0, both the load and report tables lose
    ''' their rows but keep their columns, and _categories, the label and its tooltip are cleared.
    ''' </summary>
    Private Sub ResetCategories()
        '"Reinitialisation du datatable (required to have a datatable standardized)
        '"the loading datatable MoveLoad table_name
        '"the load_report datatable table_name

        Try
            '"Restart IdCategory
            _periodicTransaction.iIdCategory = 0

            '"Clear des données de ce datatable
            If oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name) IsNot Nothing Then
                oDataSetMain.Tables(TableMoveLoad_CatAccumulation_name).Rows.Clear()
            End If

            '"Clear des données du datatable dedié au report
            If oDataSetMain.Tables(TableMoveLoad_Report_CatAccumulation_name) IsNot Nothing Then
                oDataSetMain.Tables(TableMoveLoad_Report_CatAccumulation_name).Rows.Clear()
            End If

            _categories.Clear()

            L_SelectedCategory.Text = String.Empty

            _toolTip.SetToolTip(L_SelectedCategory, String.Empty)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strError", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
