' Dialog for adding or renaming entries of a two-level classification tree: top-level
' classifications and the types beneath them. Add and Modify are the entry points; each stores the
' calling window and tree, wires the handlers, sets captions and fonts, picks which controls show
' from eClassificationType, scales the form and opens it modally. While the dialog is open,
' leaving the text box or changing the combo loads the stored names and undoes the edit if the
' name already exists. OK either inserts a new entry or writes the encrypted new name to the
' database and mirrors it into the tree nodes, then asks the host to refresh. The shared
' ClassificationVariable.bGlobalInProgress flag mutes the change handlers while the code itself
' resets controls.
Imports System.IO

Imports GesFineBdd.BddMod
Imports GesFineClass

Public Class F_Class

    ''' <summary>
    ''' Layout value handed to Set_ScaleVariableForm; Add and Modify lower it from 200 to 155 when
    ''' they hide the combo row, giving a shorter form.
    ''' </summary>
    Private nSizeaddStartY As Integer = 200

    ''' <summary>
    ''' Width and height filled by Set_ScaleVariableForm; used for the dialog's starting Size and,
    ''' in Form_Load, its MinimumSize.
    ''' </summary>
    Private nGlobalWidthDefault As Integer
    Private nGlobalHeightDefault As Integer

    ''' <summary>
    ''' Snapshot of the text box and combo index taken in Form_Load; the change handlers compare
    ''' against them to see whether anything was edited, and restore them when a duplicate is found.
    ''' </summary>
    Private stSearch As String
    Private nSearch As Integer

    ''' <summary>
    ''' Tree the dialog was opened from; it may or may not be the tree returned by
    ''' oF_ClassMMain.GetClassTree(), and OK_Click updates both when they differ.
    ''' </summary>
    Private oTreeviewMain As TreeView
    Private oF_ClassMMain As F_ClassM
    ''' <summary>
    ''' Node payload captured by Modify; its iSubClassification decides which rename path applies.
    ''' </summary>
    Private oClassification As Classification

    ''' <summary>
    ''' Set by the caller before Add or Modify; selects the title, the visible controls, the
    ''' duplicate query and the action OK takes.
    ''' </summary>
    Public eClassificationType As ClassificationType
    ''' <summary>
    ''' Window handle passed to CloseFormTopMost during closing.
    ''' </summary>
    Public oHandleParent As IntPtr

#Region "Sub Add F_Class"

    ''' <summary>
    ''' Opens the dialog to create an entry. Classification mode hides the combo;
    ''' SubClassificationType mode fills the combo and preselects the classification of the tree's
    ''' selected node, or 0 when nothing is selected. The call blocks in ShowDialog until the form
    ''' closes.
    ''' </summary>
    Public Sub Add(ByVal oF_ClassMSelected As F_ClassM, _
                   ByVal oTreeviewSelected As TreeView)

        Dim nClassificationSelectedUpdate As Integer
        Try
            ' Passes SelectClassification.dll from the application folder, the type name and the
            ' member name bGlobalInProgress to Run_SubStaticFromPlugin; Modify and OK_Click make
            ' the same call before they start work.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectClassification.dll"), _
                                    "SelectClassification.F_Class", "bGlobalInProgress", oRM.GetString("msg_ClassificationVariable"), True)

            ' Stored before Form_Initialize so the event handlers, which run later, can reach the
            ' calling window and tree.
            oF_ClassMMain = oF_ClassMSelected
            oTreeviewMain = oTreeviewSelected

            Form_Initialize()
            Form_Initialize_LoadAfter(Me)
            Form_Set_Font(Me)

            Select Case eClassificationType
                Case ClassificationType.Classification
                    L_Combo.Visible = False
                    CB_Combo.Visible = False
                    nSizeaddStartY = 155
                Case ClassificationType.SubClassificationType
                    nClassificationSelectedUpdate = 0
                    If oTreeviewSelected.SelectedNode IsNot Nothing Then
                        ' The node's Tag holds a Classification object; its iClassification
                        ' becomes the combo's preselected value.
                        Dim oClassificationReturn As Classification = CType(oTreeviewSelected.SelectedNode.Tag, Classification)
                        nClassificationSelectedUpdate = oClassificationReturn.iClassification
                    End If
                    Get_ClassificationCombo(CB_Combo, "Classification", False, nClassificationSelectedUpdate, ClassificationVariable.bGlobalInProgress)
            End Select

            ' Scaling runs after nSizeaddStartY has its final value, since that value feeds the
            ' computed size.
            Set_ScalePanel(Me, Me.Controls, Nothing)
            Set_ScaleVariableForm(Me, 320, nSizeaddStartY, nGlobalWidthDefault, nGlobalHeightDefault)

            ' Focus goes to the name box in add mode; Modify focuses Cancel instead.
            TB_Classification.Select()
            Me.Size = New Size(nGlobalWidthDefault, nGlobalHeightDefault)
            ' TopMost brings the modal dialog to the front as it opens; Form_Shown turns it off
            ' again.
            Me.TopMost = True
            Me.ShowDialog()
        Catch oExcepSearch As Exception
            ' Clearing the flag keeps a failure from leaving the change handlers muted.
            ClassificationVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oExcepSearch.Message & Environment.NewLine & oExcepSearch.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub
#End Region

#Region "Sub Modify F_Class"
    ''' <summary>
    ''' Opens the dialog to rename the tree's selected node; without a selection nothing happens. A
    ''' negative iSubClassification marks the root, which gets an error message and no dialog.
    ''' SubClassification mode renames a top-level node (sub-id 0) and hides the combo;
    ''' Classificationtype mode renames a child (sub-id above 0), filling the combo with its parent
    ''' and locking it.
    ''' </summary>
    Public Sub Modify(ByVal oF_ClassMSelected As F_ClassM, _
                      ByVal oTreeviewSelected As TreeView)
        Try
            If oTreeviewSelected.SelectedNode IsNot Nothing Then
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectClassification.dll"), _
                                        "SelectClassification.F_Class", "bGlobalInProgress", oRM.GetString("msg_ClassificationVariable"), True)

                oF_ClassMMain = oF_ClassMSelected
                oTreeviewMain = oTreeviewSelected

                oClassification = CType(oTreeviewMain.SelectedNode.Tag, Classification)

                Form_Initialize()
                Form_Initialize_LoadAfter(Me)
                Form_Set_Font(Me)

                If oClassification.iSubClassification < 0 Then
                    oMsg.ShowDialog(String.Format(oRM.GetString("msg_UnableToMove"), oRM.GetString("msg_ClassificationPeople")) & Environment.NewLine & Environment.NewLine & oRM.GetString("msg_RootNotMoved"), _
                                    oRM.GetString("msgboxtitle_StaticError"), _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                Else
                    Select Case eClassificationType
                        Case ClassificationType.SubClassification
                            ' Only a top-level node, with sub-id 0, is prefilled here; for other
                            ' nodes in this mode the text box stays empty.
                            If oClassification.iSubClassification = 0 Then
                                L_Combo.Visible = False
                                CB_Combo.Visible = False
                                nSizeaddStartY = 155
                                TB_Classification.Text = oTreeviewMain.SelectedNode.Text
                            End If
                        Case ClassificationType.Classificationtype
                            If oClassification.iSubClassification > 0 Then
                                TB_Classification.Text = oTreeviewMain.SelectedNode.Text
                                ' The combo only displays the parent here; OK_Click in this mode
                                ' does not read it.
                                CB_Combo.Enabled = False
                                Get_ClassificationCombo(CB_Combo, "Classification", False, oClassification.iClassification, ClassificationVariable.bGlobalInProgress)
                            End If
                    End Select

                    Set_ScalePanel(Me, Me.Controls, Nothing)
                    Set_ScaleVariableForm(Me, 320, nSizeaddStartY, nGlobalWidthDefault, nGlobalHeightDefault)

                    ' Focus starts on Cancel, so the prefilled text box is not entered until the
                    ' user moves there.
                    Cancel.Select()
                    Me.Size = New Size(nGlobalWidthDefault, nGlobalHeightDefault)
                    Me.TopMost = True
                    Me.ShowDialog()
                End If
            End If
        Catch oExcepSearch As Exception
            ClassificationVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oExcepSearch.Message & Environment.NewLine & oExcepSearch.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region

#Region "function Form_Initialize"
    ''' <summary>
    ''' Attaches every event handler of the form. The Created check means handlers are added only
    ''' before the window exists, so one open window does not get them twice.
    ''' </summary>
    Private Sub Form_Initialize()
        Try
            If Me.Created = False Then
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Form_FormClosed
                AddHandler Me.TB_Classification.Validated, AddressOf TB_Classification_Validated
                AddHandler Me.OK.Click, AddressOf OK_Click
                AddHandler Me.Cancel.Click, AddressOf Cancel_Click
                AddHandler Me.TB_Classification.KeyPress, AddressOf F_Class_KeyPress
                AddHandler Me.CB_Combo.SelectedIndexChanged, AddressOf CB_Combo_SelectedIndexChanged
                AddHandler Me.CB_Combo.KeyDown, AddressOf F_Class_KeyDown
            End If
        Catch oExcepInit As Exception
            oMsg.ShowDialog(oExcepInit.Message & Environment.NewLine & oExcepInit.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "function Form_Initialize_LoadAfter"
    ''' <summary>
    ''' Sets the window title from eClassificationType and the label and button captions from
    ''' resource strings; the OK and Cancel captions get C_addstring and a space in front. Returns
    ''' True on success and False if anything throws, without showing a message.
    ''' </summary>
    Private Function Form_Initialize_LoadAfter(ByVal oFormSub As F_Class) As Boolean
        Try
            Select Case oFormSub.eClassificationType
                Case ClassificationType.Classification
                    oFormSub.Text = oRM.GetString("msgboxform_AddClassification")
                Case ClassificationType.SubClassification
                    oFormSub.Text = oRM.GetString("msgboxform_AddSubClassification")
                Case ClassificationType.SubClassificationType
                    oFormSub.Text = oRM.GetString("msgboxform_AddSubClassificationType")
                Case ClassificationType.Classificationtype
                    oFormSub.Text = oRM.GetString("msgboxform_AddClassificationType")
            End Select

            oFormSub.L_Classification.Text = oRM.GetString("msg_Classification")
            oFormSub.L_Combo.Text = oRM.GetString("msg_ClassificationType")
            oFormSub.OK.Text = C_addstring & " " & oRM.GetString("msgbox_Ok")
            oFormSub.Cancel.Text = C_addstring & " " & oRM.GetString("msgbox_Cancel")

            Form_Initialize_LoadAfter = True
        Catch oExcepForm_Initialize_LoadAfter As Exception
            Form_Initialize_LoadAfter = False
        End Try
    End Function
#End Region

#Region "function Form_Set_Font"
    ''' <summary>
    ''' Applies the shared icon and main font, and gives the text box and combo a bold copy of the
    ''' main font that keeps its other style flags. Returns False, silently, on any exception.
    ''' </summary>
    Private Function Form_Set_Font(ByVal oFormSub As F_Class) As Boolean
        Try
            oFormSub.Icon = oIconLogoGesFine
            oFormSub.Font = oFontMain
            oFormSub.TB_Classification.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSub.CB_Combo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Form_Set_Font = True
        Catch oExcepForm_Set_Font As Exception
            Form_Set_Font = False
        End Try
    End Function
#End Region

#Region "Function Form_Load"
    ''' <summary>
    ''' Runs once the form loads, after Add or Modify have prefilled the controls, so the snapshot
    ''' in stSearch and nSearch holds the starting values that later edits are compared with.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.MinimumSize = New Size(nGlobalWidthDefault, nGlobalHeightDefault)

            stSearch = TB_Classification.Text
            nSearch = CB_Combo.SelectedIndex

            ' The help file name comes from the XML key C_HelpFileLng, with an empty string as
            ' default.
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "C_HelpFileLng", String.Empty)
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectClassification.dll"), _
                                    "SelectClassification.F_Class", "Form_Open_Create_StaticOptionReadFile", True)
        Catch oExcepFormLoad As Exception
            oMsg.ShowDialog(oExcepFormLoad.Message & Environment.NewLine & oExcepFormLoad.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears the TopMost set before ShowDialog, once the dialog is visible.
        TopMost = False
    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Called with True while closing and with False in Form_FormClosed, both times with
        ' oHandleParent.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' Drops the Classification table from the shared data set once the form closes,
            ' guarding against a missing data set or table.
            If oDataSetMain IsNot Nothing Then
                If oDataSetMain.Tables("Classification") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("Classification")
                End If
            End If
        Catch oExcepClose As Exception
            oMsg.ShowDialog(oExcepClose.Message & Environment.NewLine & oExcepClose.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the name box passes validation on losing focus. If no reset is in progress and
    ''' either the trimmed text differs, ignoring case, from the snapshot or the combo index has
    ''' changed, it searches for an existing entry with that name. Example: when adding a
    ''' classification, the user types ' Food ' while 'food' is stored; the trimmed 'Food' compares
    ''' equal ignoring case, so the box is cleared and the exists message is shown.
    ''' </summary>
    Private Sub TB_Classification_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ClassificationVariable.bGlobalInProgress = False Then
                If String.Compare(TB_Classification.Text.Trim, stSearch, True) <> 0 _
                    OrElse CB_Combo.SelectedIndex <> nSearch Then
                    If ClassificationTbSearchTB(True) Then
                        ' Raised while restoring the controls so that setting
                        ' CB_Combo.SelectedIndex does not run the combo handler's own duplicate
                        ' check.
                        ClassificationVariable.bGlobalInProgress = True
                        Select Case eClassificationType
                            ' The rename modes get the original name back; the add modes get an
                            ' empty box.
                            Case ClassificationType.SubClassification, ClassificationType.Classificationtype
                                TB_Classification.Text = stSearch
                            Case ClassificationType.Classification, ClassificationType.SubClassificationType
                                TB_Classification.Text = String.Empty
                        End Select
                        CB_Combo.SelectedIndex = nSearch
                        ClassificationVariable.bGlobalInProgress = False
                        ' Focus returns to the name box before the message, so the user can retype
                        ' the name.
                        TB_Classification.Select()
                        Select Case eClassificationType
                            Case ClassificationType.Classification, ClassificationType.SubClassification
                                oMsg.ShowDialog(oRM.GetString("msg_ClassificationExist"), oRM.GetString("msgboxtitle_StaticError"), _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error)
                            Case ClassificationType.SubClassificationType, ClassificationType.Classificationtype
                                oMsg.ShowDialog(oRM.GetString("msg_ClassificationTypeExist"), oRM.GetString("msgboxtitle_StaticError"), _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error)
                        End Select
                    End If
                End If
            End If
        Catch oExcepClassificationTbValidated As Exception
            ClassificationVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oExcepClassificationTbValidated.Message & Environment.NewLine & oExcepClassificationTbValidated.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Combo changes matter only in the two type modes, where the name must be unique within the
    ''' selected classification. Unlike the text box handler, this one compares the text without
    ''' trimming and with case.
    ''' </summary>
    Private Sub CB_Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ClassificationVariable.bGlobalInProgress = False Then
                If eClassificationType = ClassificationType.SubClassificationType _
                    OrElse eClassificationType = ClassificationType.Classificationtype Then
                    If TB_Classification.Text <> stSearch OrElse CB_Combo.SelectedIndex <> nSearch Then
                        If ClassificationTbSearchTB(False) Then
                            ClassificationVariable.bGlobalInProgress = True
                            TB_Classification.Text = stSearch
                            CB_Combo.SelectedIndex = nSearch
                            ClassificationVariable.bGlobalInProgress = False
                            TB_Classification.Select()
                            oMsg.ShowDialog(oRM.GetString("msg_ClassificationTypeExist"), oRM.GetString("msgboxtitle_StaticError"), _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)
                        End If
                    End If
                End If
            End If
        Catch oExcepCB_Combo_SelectedIndexChanged As Exception
            ClassificationVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oExcepCB_Combo_SelectedIndexChanged.Message & Environment.NewLine & oExcepCB_Combo_SelectedIndexChanged.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a stored name equals the trimmed text box, ignoring case. The
    ''' classification modes load every row of C_DtsClassification; the type modes load only the
    ''' rows for the classification chosen in the combo, so the same type name may exist under
    ''' another classification. The table is loaded into oDataSetMain, scanned and removed again, so
    ''' each call reads fresh data.
    ''' </summary>
    Private Function ClassificationTbSearchTB(ByVal bOnlyIsCreate As Boolean) As Boolean
        Dim bExistClassificationTb As Boolean = False
        Dim stSQL As String
        Try
            Select Case eClassificationType
                Case ClassificationType.Classification, ClassificationType.SubClassification
                    stSQL = "SELECT strcrypted, iid FROM " & C_DtsClassification
                    LoadTableBddInTableDts(C_DtsClassification, stSQL, oConnection, oDataSetMain, Nothing)
                Case ClassificationType.SubClassificationType, ClassificationType.Classificationtype
                    stSQL = "SELECT strcrypted, iid FROM " & C_DtsClassification & " WHERE iClassication=" & CType(CB_Combo.SelectedValue, Integer) & ""
                    LoadTableBddInTableDts(C_DtsClassification, stSQL, oConnection, oDataSetMain, Nothing)
            End Select

            For Each oRowStorage As DataRow In oDataSetMain.Tables(C_DtsClassification).Rows
                Try
                    ' A new EncryptData is built for each row, taking the two values from
                    ' Get_StringId(0, Integer.MaxValue) as its arguments.
                    Dim oEncryptStorage As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                    ' A row that fails to decrypt throws into the empty Catch below and is
                    ' skipped; the first match ends the loop.
                    If String.Compare(oEncryptStorage.DecryptData(oRowStorage.Item("strcrypted").ToString), TB_Classification.Text.Trim, True) = 0 Then
                        bExistClassificationTb = True
                        Exit For
                    End If
                Catch oExcepDecrypt As Exception
                End Try
            Next

            ' The table is removed only once the scan has finished; if the load or the scan
            ' throws, the outer Catch runs and the table stays.
            oDataSetMain.Tables.Remove(C_DtsClassification)

            ClassificationTbSearchTB = bExistClassificationTb

        Catch oExcepClassificationTbSearchTB As Exception
            oMsg.ShowDialog(oExcepClassificationTbSearchTB.Message & Environment.NewLine & oExcepClassificationTbSearchTB.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On error the result is whatever was found before the failure, or False if no match
            ' had been found.
            ClassificationTbSearchTB = bExistClassificationTb
        End Try
    End Function

    ''' <summary>
    ''' Checks the input, then acts by mode: SubClassification and Classificationtype rename in the
    ''' database and the trees, while Classification and SubClassificationType add through
    ''' Add_Classification and Add_SubClassification. Afterwards the host is refreshed and the form
    ''' closes; on failure bGlobalInProgress is cleared and the error is shown, and the dialog stays
    ''' open.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oEncryptData As EncryptData
        Dim stSQL, stNameCrypted As String, oClassificationSelectedUpdate As Classification

        Try
            ' Input is rejected when the trimmed name is empty or, in the two type modes, when the
            ' combo shows no text; the message wording follows the mode.
            If TB_Classification.Text.Trim = String.Empty OrElse (CB_Combo.Text = String.Empty AndAlso (eClassificationType = ClassificationType.SubClassificationType OrElse eClassificationType = ClassificationType.Classificationtype)) Then
                If eClassificationType = ClassificationType.Classification OrElse eClassificationType = ClassificationType.SubClassification Then
                    oMsg.ShowDialog(oRM.GetString("msg_ClassificationNod"), oRM.GetString("msgboxtitle_StaticError"), _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information)
                Else
                    oMsg.ShowDialog(oRM.GetString("msg_ClassificationTypeNod"), oRM.GetString("msgboxtitle_StaticError"), _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information)
                End If
            Else

                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectClassification.dll"), _
                                        "SelectClassification.F_Class", "bGlobalInProgress", oRM.GetString("msg_ClassificationVariable"), True)

                Select Case eClassificationType
                    Case ClassificationType.SubClassification
                        oClassificationSelectedUpdate = CType(oTreeviewMain.SelectedNode.Tag, Classification)
                        ' The name is stored encrypted; after the update the Classification object
                        ' holds both the encrypted and the plain form.
                        oEncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        stNameCrypted = oEncryptData.EncryptData(TB_Classification.Text.Trim)
                        ' Top-level rename: the row is found by idClassification, using the node's
                        ' iClassification.
                        stSQL = "UPDATE " & C_DtsClassification & " SET strcrypted='" & stNameCrypted & "' WHERE idClassification=" & oClassificationSelectedUpdate.iClassification & ""

                        ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)

                        oClassificationSelectedUpdate.stNameCrypted = stNameCrypted
                        oClassificationSelectedUpdate.stNameDecrypted = TB_Classification.Text.Trim

                        ' Top-level nodes are keyed by their id as text, so id 12 is found under
                        ' key "12" among the tree's root Nodes.
                        CType(oF_ClassMMain.GetClassTree(), TreeView).Nodes(oClassificationSelectedUpdate.iClassification.ToString).Text = TB_Classification.Text.Trim
                        CType(oF_ClassMMain.GetClassTree(), TreeView).Nodes(oClassificationSelectedUpdate.iClassification.ToString).Tag = oClassificationSelectedUpdate
                        TVClassificationMoveNodeClass(CType(oF_ClassMMain.GetClassTree(), TreeView), oClassificationSelectedUpdate)

                        ' When the dialog came from another tree, that tree holds its own node
                        ' with the same key and gets the same update.
                        If (oTreeviewMain IsNot oF_ClassMMain.GetClassTree()) Then
                            oTreeviewMain.Nodes(oClassificationSelectedUpdate.iClassification.ToString).Text = TB_Classification.Text.Trim
                            oTreeviewMain.Nodes(oClassificationSelectedUpdate.iClassification.ToString).Tag = oClassificationSelectedUpdate
                            TVClassificationMoveNodeClass(oTreeviewMain, oClassificationSelectedUpdate)
                        End If

                        ' Reselects the renamed node by key after the move call and scrolls it
                        ' into view.
                        oTreeviewMain.SelectedNode = oTreeviewMain.Nodes(oClassificationSelectedUpdate.iClassification.ToString)
                        oTreeviewMain.SelectedNode.EnsureVisible()
                    Case ClassificationType.Classificationtype
                        oClassificationSelectedUpdate = CType(oTreeviewMain.SelectedNode.Tag, Classification)
                        oEncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        stNameCrypted = oEncryptData.EncryptData(TB_Classification.Text.Trim)
                        ' Type rename: the row is found by idSubClassification.
                        stSQL = "UPDATE " & C_DtsClassification & " SET strcrypted='" & stNameCrypted & "' WHERE idSubClassification=" & oClassificationSelectedUpdate.iSubClassification & ""

                        ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)

                        oClassificationSelectedUpdate.stNameCrypted = stNameCrypted
                        oClassificationSelectedUpdate.stNameDecrypted = TB_Classification.Text.Trim

                        ' A type node sits under its parent: the parent key comes from
                        ' iClassification and the child key from iSubClassification, for example
                        ' "12" and then "7".
                        CType(oF_ClassMMain.GetClassTree(), TreeView).Nodes(oClassificationSelectedUpdate.iClassification.ToString).Nodes(oClassificationSelectedUpdate.iSubClassification.ToString).Text = TB_Classification.Text.Trim
                        CType(oF_ClassMMain.GetClassTree(), TreeView).Nodes(oClassificationSelectedUpdate.iClassification.ToString).Nodes(oClassificationSelectedUpdate.iSubClassification.ToString).Tag = oClassificationSelectedUpdate
                        TVClassificationMoveNodeSubClass(CType(oF_ClassMMain.GetClassTree(), TreeView), oClassificationSelectedUpdate)
                        If (oTreeviewMain IsNot oF_ClassMMain.GetClassTree()) Then
                            oTreeviewMain.Nodes(oClassificationSelectedUpdate.iClassification.ToString).Nodes(oClassificationSelectedUpdate.iSubClassification.ToString).Text = TB_Classification.Text.Trim
                            oTreeviewMain.Nodes(oClassificationSelectedUpdate.iClassification.ToString).Nodes(oClassificationSelectedUpdate.iSubClassification.ToString).Tag = oClassificationSelectedUpdate
                            TVClassificationMoveNodeSubClass(oTreeviewMain, oClassificationSelectedUpdate)
                        End If

                        oTreeviewMain.SelectedNode = oTreeviewMain.Nodes(oClassificationSelectedUpdate.iClassification.ToString).Nodes(oClassificationSelectedUpdate.iSubClassification.ToString)
                        oTreeviewMain.SelectedNode.EnsureVisible()
                    Case ClassificationType.Classification
                        ' New top-level entries go through Add_Classification with the tree and
                        ' the trimmed name.
                        Add_Classification(oTreeviewMain, _
                                           TB_Classification.Text.Trim, _
                                           ClassificationVariable.bGlobalInProgress, _
                                           String.Empty)
                    Case ClassificationType.SubClassificationType
                        ' The parent classification id is the combo's SelectedValue converted to
                        ' Integer.
                        Add_SubClassification(oTreeviewMain, _
                                              TB_Classification.Text.Trim, _
                                              CType(CB_Combo.SelectedValue, Integer), _
                                              ClassificationVariable.bGlobalInProgress, _
                                              String.Empty)
                End Select

                ' When the dialog came from a tree other than the main one, the plugin's
                ' Form_Open_Create_StaticOptionReadFile member is run again, as in Form_Load;
                ' otherwise Update_PluginData refreshes with RefreshType.None.
                If oTreeviewMain IsNot oF_ClassMMain.GetClassTree() Then
                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectClassification.dll"), _
                                            "SelectClassification.F_Class", "Form_Open_Create_StaticOptionReadFile", True)
                Else
                    Update_PluginData(RefreshType.None, String.Empty)
                End If
                ' Storing the saved name makes the text compare equal in
                ' TB_Classification_Validated, so validation during Close does not search again.
                stSearch = TB_Classification.Text.Trim
                Me.Close()
            End If
        Catch oExcepBtValidateOk As Exception
            ClassificationVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oExcepBtValidateOk.Message & Environment.NewLine & oExcepBtValidateOk.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch oExcepBtValidateCancel As Exception
            oMsg.ShowDialog(oExcepBtValidateCancel.Message & Environment.NewLine & oExcepBtValidateCancel.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks five separator characters in the name box by marking the key as handled;
    ''' TB_KeyEnterToTab then receives the same event args.
    ''' </summary>
    Private Sub F_Class_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(C_Semicolon) OrElse _
                e.KeyChar = Convert.ToChar(C_Comma) OrElse _
                e.KeyChar = Convert.ToChar(C_Pointcomma) OrElse _
                e.KeyChar = Convert.ToChar(C_Aroba) OrElse _
                e.KeyChar = Convert.ToChar(C_Barvertical) _
                Then
                e.Handled = True
            End If
            Call TB_KeyEnterToTab(e)
        Catch oExcepKeyPress As Exception
            oMsg.ShowDialog(oExcepKeyPress.Message & Environment.NewLine & oExcepKeyPress.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub F_Class_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Only forwards the key to CB_KeyEnterToTab.
        Call CB_KeyEnterToTab(e)
    End Sub

End Class
