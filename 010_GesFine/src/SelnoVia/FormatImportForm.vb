Imports GesFine
Imports SelnoViaBdd.BddMod
Imports SelnoViaBdd.SelnoViaColor
Imports System.Runtime.InteropServices
Imports System.IO

Namespace Global.SelnoVia
''' <summary>
''' Edits one rule of an import format. Conditions and actions are kept in working tables of
''' oDataSetMain and shown in two virtual-mode grids. They are copied to the root tables only on OK,
''' after every row passes the checks.
''' </summary>
Public Class FormatImportForm

#Region "Declarations"
    ''' <summary>
    ''' Passed to Set_ScaleVariableForm with a 780 by 400 base. Open uses them as the opening size
    ''' and Load as the minimum size.
    ''' </summary>
    Private tiWidth As Integer
    Private tiHeight As Integer

    ''' <summary>
    ''' Its oKind selects which columns the column and value combos list.
    ''' </summary>
    Private mFormatImportSelected As FormatImport
    Private miIdRuleSelected As Integer
    ''' <summary>
    ''' Set by the caller and handed to CloseFormTopMost both while closing and once closed.
    ''' </summary>
    Public oHandleParent As IntPtr
#End Region


#Region "Sub"
    ' *-------------------------------------------------- 
    ' * FUNCTION :  Open
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Arguments : strFormatImportSelected = FormatImport : le format d'import
    '               iIdRuleSelected = Integer : l'id de la règle sélectionnée
    '               stNameRuleSelected = String : le nom de la règle sélectionnée

    ' * Calls Sub  : FileFormatImportCondAct_SetIHM
    '                FileFormatImportCondAct_SetFromLanguageSelected
    '                FileFormatImportCondAct_SetVar
    '                OTF_Conditions
    '                OTF_Action


    '*-------------------------------------------
    'Description succincte de ce que fait la sub
    '*-------------------------------------------
    'Alimente les listes des conditions et actions + combos, puis affiche la fenêtre
    '-
    ' **-
    Public Sub Open(ByVal strFormatImportSelected As FormatImport, ByVal iIdRuleSelected As Integer, ByVal stNameRuleSelected As String)
        ' The plugin is called before any setup, with a resource string and True. Load makes a
        ' second call once the window exists.
        Try
            ' Call
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PathDllFileFormatImportCondAct), NameNameSpaceFileFormatImportCondAct, NameClassFileFormatImportCondAct, New Object() {oRM.GetString("BDD_string_m0001"), True})


            ' ** Affectations
            mFormatImportSelected = strFormatImportSelected
            ' The rule id filters root rows on save, and it is written into every new condition
            ' and action.
            miIdRuleSelected = iIdRuleSelected

            ' ** 
            Dim DGV_Condition_Type As Type = DGV_Condition.GetType()
            ' DoubleBuffered is a protected property of Control, so it is set through reflection.
            ' This cuts flicker while the virtual grids repaint.
            Dim DGV_Condition_PropDataGridView As Reflection.PropertyInfo = DGV_Condition_Type.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            DGV_Condition_PropDataGridView.SetValue(DGV_Condition, True, Nothing)

            ' Both grids are DataGridView, so the PropertyInfo taken from DGV_Condition applies to
            ' DGV_Action as well.
            DGV_Condition_Type = DGV_Action.GetType()
            DGV_Condition_PropDataGridView.SetValue(DGV_Action, True, Nothing)

            ' ** Events
            FileFormatImportCondAct_SetIHM()

            ' ** 
            ' Apply language
            FileFormatImportCondAct_SetFromLanguageSelected(Me, stNameRuleSelected)

            ' ** Init var
            FileFormatImportCondAct_SetVar(Me)

            ' Setting RowCount to 0 first drops the virtual rows and their per-row cells, so every
            ' cell is asked for again through CellValueNeeded.
            DGV_Condition.RowCount = 0
            DGV_Condition.RowCount = oDataSetMain.Tables(oDS_DataTableName).Rows.Count
            ' Clears the selection the grid puts on its first cell, so no row looks selected at
            ' opening.
            If DGV_Condition.FirstDisplayedCell IsNot Nothing Then
                DGV_Condition.FirstDisplayedCell.Selected = False
            End If

            ' Init all combo  
            Get_FormatColumnCombo(oDS_DataTableNameCB_Col, mFormatImportSelected.oKind, True)
            ' The column combo is bound before OTF_Conditions. Cell values are matched against
            ' ColumnId of this table.
            DGV_Cond_ck.DataSource = oDataSetMain.Tables(oDS_DataTableNameCB_Col)
            DGV_Cond_ck.DisplayMember = ColumnName
            DGV_Cond_ck.ValueMember = ColumnId
            DGV_Cond_ck.Width = Get_ComboWidthFromColumn(oDS_DataTableNameCB_Col, ColumnName)
            DGV_Cond_ck.DropDownWidth = DGV_Cond_ck.Width


            Get_FormatOperatorCombo(oDS_DataTableNameCB_Ope)
            DGV_Cond_co.DataSource = oDataSetMain.Tables(oDS_DataTableNameCB_Ope)
            DGV_Cond_co.DisplayMember = ColumnName
            ' Operators are matched on ColumnIdRef, not on ColumnId.
            DGV_Cond_co.ValueMember = ColumnIdRef
            DGV_Cond_co.Width = Get_ComboWidthFromColumn(oDS_DataTableNameCB_Ope, ColumnName)
            DGV_Cond_co.DropDownWidth = DGV_Cond_co.Width

            'affichage des conditions
            OTF_Conditions()


            ' Same rebuild for the action grid, before its combos are bound and its cell types
            ' set.
            DGV_Action.RowCount = 0
            DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
            If DGV_Action.FirstDisplayedCell IsNot Nothing Then
                DGV_Action.FirstDisplayedCell.Selected = False
            End If

            ' The action grid's column combo gets its own table, separate from the condition one,
            ' and both are removed on close.
            Get_FormatColumnCombo(oDS_DataTableNameSCB_Col, mFormatImportSelected.oKind, True)
            DGV_Action_sk.DataSource = oDataSetMain.Tables(oDS_DataTableNameSCB_Col)
            DGV_Action_sk.DisplayMember = ColumnName
            DGV_Action_sk.ValueMember = ColumnId
            DGV_Action_sk.Width = Get_ComboWidthFromColumn(oDS_DataTableNameSCB_Col, ColumnName)
            DGV_Action_sk.DropDownWidth = DGV_Action_sk.Width

            Get_FormatActionCombo(oDS_DataTableNameSCB_Ac)
            DGV_Action_sa.DataSource = oDataSetMain.Tables(oDS_DataTableNameSCB_Ac)
            DGV_Action_sa.DisplayMember = ColumnName
            ' Actions are matched on ColumnNumberLine.
            DGV_Action_sa.ValueMember = ColumnNumberLine
            DGV_Action_sa.Width = Get_ComboWidthFromColumn(oDS_DataTableNameSCB_Ac, ColumnName)
            DGV_Action_sa.DropDownWidth = DGV_Action_sa.Width

            'affichage des actions
            OTF_Action()

            ' ** Set the size of the form
            Me.Size = New System.Drawing.Size(tiWidth, tiHeight)

            ' ** Set focus
            Cancel.Select()
            ' TopMost is raised only until Shown, so the dialog comes in front once as it opens.
            Me.TopMost = True

            ' Afficher la fenêtre
            Me.ShowDialog()

        Catch ex As Exception
            ' If setup fails before ShowDialog, the shared running flag is lowered and the error
            ' shown; the dialog does not open.
            SharedContext.IsRunning = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


    ' *-------------------------------------------------- 
    ' * FUNCTION :  FileFormatImportCondAct_SetIHM
    ' *-------------------------------------------------- 

    ' * Include :   

    ' * Called by : sub Open
    ' * Arguments : none

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Abonne les évènements de la fenêtre avant affichage
    '*-------------------------------------------
    'Les évènements ne sont abonnés qu'une seule fois (fenêtre pas encore créée)
    '-
    ' **-
    Private Sub FileFormatImportCondAct_SetIHM()
        ' Created stays True once the window exists, even after ShowDialog returns and the form is
        ' hidden. A second Open on the same instance therefore does not add each handler twice.
        Try
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf FileFormatImportCondAct_Load
                AddHandler Me.Shown, AddressOf FileFormatImportCondAct_Reset_Topmost
                AddHandler Me.FormClosing, AddressOf FileFormatImportCondAct_SetFormClosing
                AddHandler Me.FormClosed, AddressOf FileFormatImportCondAct_FormClosed

                AddHandler OK.Click, AddressOf Command_OK
                AddHandler Cancel.Click, AddressOf Command_Cancel

                ' Condition
                AddHandler DGV_Condition.CellValueNeeded, AddressOf FFI_SeeFormat_Cond_CellValueNeeded
                AddHandler DGV_Condition.CellValuePushed, AddressOf FFI_SeeFormat_Cond_CellValuePushed
                AddHandler DGV_Condition.CellClick, AddressOf FFI_SeeFormat_Cond_CellClick
                AddHandler DGV_Condition.MouseDown, AddressOf FFI_SeeFormat_Cond_MouseDown
                AddHandler DGV_Condition.UserDeletingRow, AddressOf FFI_SeeFormat_Cond_UserDeletingRow
                AddHandler Btn_CondAdd.Click, AddressOf Command_ConditionAdd_Click
                AddHandler Btn_CondDel.Click, AddressOf Command_ConditionDel_Click

                AddHandler TSMI_CondAdd.Click, AddressOf TSMI_ConditionAdd_Click
                AddHandler TSMI_CondDel.Click, AddressOf TSMI_ConditionDel_Click
                AddHandler TSMI_CondDeleteAll.Click, AddressOf TSMI_ConditionDeleteAll_Click


                ' Action
                AddHandler DGV_Action.CellValueNeeded, AddressOf FFI_SeeFormat_Act_CellValueNeeded
                AddHandler DGV_Action.CellValuePushed, AddressOf FFI_SeeFormat_Act_CellValuePushed
                AddHandler DGV_Action.CellClick, AddressOf FFI_SeeFormat_Act_CellClick
                AddHandler DGV_Action.MouseDown, AddressOf FFI_SeeFormat_Act_MouseDown
                AddHandler DGV_Action.UserDeletingRow, AddressOf FFI_SeeFormat_Act_UserDeletingRow
                AddHandler Btn_ActionAdd.Click, AddressOf Command_ActionAdd_Click
                AddHandler Btn_ActionDel.Click, AddressOf Command_ActionDel_Click
                AddHandler Btn_ActionUp.Click, AddressOf Command_ActionUp_Click
                AddHandler Btn_ActionDown.Click, AddressOf Command_ActionDown_Click

                AddHandler TSMI_ActionFirst.Click, AddressOf TSMI_ActionFirst_click
                AddHandler TSMI_ActionUp.Click, AddressOf TSMI_ActionUp_click
                AddHandler TSMI_ActionDown.Click, AddressOf TSMI_ActionDown_click
                AddHandler TSMI_ActionLast.Click, AddressOf TSMI_ActionLast_click


                AddHandler TSMI_ActionAdd.Click, AddressOf TSMI_ActionAdd_Click
                AddHandler TSMI_ActionDelete.Click, AddressOf TSMI_ActionDel_Click
                AddHandler TSMI_ActionDeleteAll.Click, AddressOf TSMI_ActionDeleteAll_Click
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * FUNCTION :  FileFormatImportCondAct_SetFromLanguageSelected
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by :  sub Open()

    ' * Arguments : objForm = Form : La fenêtre
    '               stNameRuleSelected = string : Le nom de la règle sélectionnée

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Initialise la langue
    '*-------------------------------------------
    'Chargement de la langue du fichier ressource langue (.strings), controles/labels/message...
    '-
    ' **-
    Private Function FileFormatImportCondAct_SetFromLanguageSelected(ByVal objForm As FormatImportForm, ByVal stNameRuleSelected As String) As Boolean
        ' Returns False at the first failure, leaving the remaining texts as the designer set
        ' them; Open ignores the result. A rule name of Nothing makes ToUpper throw on the first
        ' line.
        Try

            ' ** title Form
            objForm.Text = String.Format(oRM.GetString("FFI_form_name"), stNameRuleSelected.ToUpper)

            ' ** Buttons OK / Cancel
            objForm.OK.Text = spc & oRM.GetString("BDD_string_m0016")
            objForm.Cancel.Text = spc & oRM.GetString("BDD_string_m0017")

            ' ** Labels
            objForm.TSL_Condition.Text = oRM.GetString("")
            objForm.Btn_CondAdd.Text = oRM.GetString("FFI_slabel_cond_btn_add")
            objForm.Btn_CondDel.Text = oRM.GetString("FFI_slabel_cond_btn_del")
            objForm.TSL_ConditionANDLabel.Text = oRM.GetString("FFI_label_cond_and")
            objForm.TSMI_CondAdd.Text = oRM.GetString("FFI_slabel_cond_btn_add")
            objForm.TSMI_CondDel.Text = oRM.GetString("FFI_slabel_cond_btn_del")
            objForm.TSMI_CondDeleteAll.Text = oRM.GetString("")
            ' conditions
            objForm.DGV_Cond_ck.HeaderText = oRM.GetString("DGV_header_cond_col_key")
            objForm.DGV_Cond_co.HeaderText = oRM.GetString("DGV_header_cond_ope_key")
            objForm.DGV_Cond_cv.HeaderText = oRM.GetString("DGV_header_cond_col_val")

            ' ** actions
            objForm.TSL_Action.Text = oRM.GetString("FFI_label_action")
            objForm.Btn_ActionAdd.Text = oRM.GetString("")
            objForm.Btn_ActionDel.Text = oRM.GetString("")
            objForm.Btn_ActionUp.Text = oRM.GetString("FFI_slabel_act_btn_up")
            objForm.Btn_ActionDown.Text = oRM.GetString("FFI_slabel_act_btn_down")

            ' ** For the translation of columns headertext
            objForm.DGV_Action_s.HeaderText = oRM.GetString("")
            objForm.DGV_Action_sk.HeaderText = oRM.GetString("DGV_header_act_col_key")
            objForm.DGV_Action_sa.HeaderText = oRM.GetString("DGV_header_act_show_key")
            objForm.DGV_Action_r.HeaderText = oRM.GetString("DGV_header_act_col_result")

            objForm.TSMI_ActionFirst.Text = oRM.GetString("FFI_slabel_act_btn_first")
            objForm.TSMI_ActionUp.Text = oRM.GetString("FFI_slabel_act_btn_up")
            objForm.TSMI_ActionDown.Text = oRM.GetString("FFI_slabel_act_btn_down")
            objForm.TSMI_ActionLast.Text = oRM.GetString("FFI_slabel_act_btn_last")
            objForm.TSMI_ActionAdd.Text = oRM.GetString("")
            objForm.TSMI_ActionDelete.Text = oRM.GetString("")
            objForm.TSMI_ActionDeleteAll.Text = oRM.GetString("FFI_slabel_act_tsmi_delall")

            FileFormatImportCondAct_SetFromLanguageSelected = True
        Catch ex As Exception
            FileFormatImportCondAct_SetFromLanguageSelected = False
        End Try
    End Function

    ' *-------------------------------------------------- 
    ' * FUNCTION :  FileFormatImportCondAct_SetVar
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by :  sub Open

    ' * Arguments : objForm = Form : La fenêtre

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Initialise les variables dans la fenêtre
    '*-------------------------------------------
    'Définit l'icone de la fenêtre, les couleurs, les images des boutons
    'Définit la taille mini de la fenêtre
    '-
    ' **-
    Private Function FileFormatImportCondAct_SetVar(ByVal objForm As FormatImportForm) As Boolean
        ' Must run before Open sets Me.Size, since tiWidth and tiHeight go through
        ' Set_ScaleVariableForm here and are assigned nowhere else in this class. Returns False on
        ' failure, and Open ignores it.
        Try
            ' Set Icone
            objForm.Icon = oIconLogoSelnoVia
            objForm.Font = oFontMain

            ' ** Mise à l'echelle des controls
            Set_ScalePanel(objForm, objForm.Controls, Nothing)

            ' ** Mise à l'échelle de la fenêtre
            Set_ScaleVariableForm(objForm, 780, 400, tiWidth, tiHeight)

            ' ** labels
            objForm.TSL_Condition.ForeColor = ColorTextControl
            objForm.TSL_ConditionANDLabel.ForeColor = ColorTextControl

            objForm.Btn_CondAdd.Image = oIcon.ImageList_generic.Images(oIcon_BtnAdd)
            objForm.Btn_CondDel.Image = oIcon.ImageList_generic.Images(oIcon_BtnDel)
            objForm.TSMI_CondAdd.Image = oIcon.ImageList_generic.Images(oIcon_BtnAdd)
            objForm.TSMI_CondDel.Image = oIcon.ImageList_generic.Images(oIcon_BtnDel)

            objForm.DGV_Condition.BackgroundColor = ColorBackDark
            objForm.DGV_Condition.ForeColor = ColorText
            objForm.DGV_Condition.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            ' Row height comes from the reference XML, under the same key for both grids.
            objForm.DGV_Condition.RowTemplate.Height = GetXml_KeyInteger(XmlDocReference, OM_height_msg, String.Empty)

            objForm.TSL_Action.ForeColor = ColorTextControl
            objForm.Btn_ActionAdd.Image = oIcon.ImageList_generic.Images(oIcon_BtnActionAdd)
            objForm.Btn_ActionDel.Image = oIcon.ImageList_generic.Images(oIcon_BtnLast)
            objForm.Btn_ActionUp.Image = oIcon.ImageList_nav.Images(oIcon_BtnUp)
            objForm.Btn_ActionDown.Image = oIcon.ImageList_nav.Images(oIcon_BtnDown)
            objForm.TSMI_ActionAdd.Image = oIcon.ImageList_generic.Images(oIcon_BtnActionAdd)
            objForm.TSMI_ActionDelete.Image = oIcon.ImageList_generic.Images(oIcon_BtnLast)
            objForm.TSMI_ActionFirst.Image = oIcon.ImageList_nav.Images(oIcon_BtnFirst)
            objForm.TSMI_ActionUp.Image = oIcon.ImageList_nav.Images(oIcon_BtnUp)
            objForm.TSMI_ActionDown.Image = oIcon.ImageList_nav.Images(oIcon_BtnDown)
            objForm.TSMI_ActionLast.Image = oIcon.ImageList_nav.Images(oIcon_List)

            objForm.DGV_Action.BackgroundColor = ColorBackDark
            objForm.DGV_Action.ForeColor = ColorText
            objForm.DGV_Action.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            objForm.DGV_Action.RowTemplate.Height = GetXml_KeyInteger(XmlDocReference, OM_height_msg, String.Empty)
            objForm.DGV_Action_s.DefaultCellStyle.BackColor = SystemColors.Control
            objForm.DGV_Action_s.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            objForm.DGV_Action_s.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


            FileFormatImportCondAct_SetVar = True


        Catch ex As Exception
            FileFormatImportCondAct_SetVar = False
        End Try
    End Function

    ' *-------------------------------------------------- 
    ' * SUB :  FileFormatImportCondAct_Load
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Load

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Chargement de la fenêtre
    '*-------------------------------------------
    'Définit la taille mini de la fenêtre, le fichier d'aide, et prévient le plugin
    '-
    ' **-
    Private Sub FileFormatImportCondAct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' tiWidth and tiHeight already hold the scaled size here, since SetVar runs before
        ' ShowDialog. The window cannot be made smaller than the size it opens at.
        Try
            Me.MinimumSize = New System.Drawing.Size(tiWidth, tiHeight)
            ' The help file is read from the reference XML here; the designer leaves HelpNamespace
            ' empty.
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, OM_help_file, String.Empty)

            ' Call
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PathDllFileFormatImportCondAct), NameNameSpaceFileFormatImportCondAct, NameClassFileFormatImportCondActLoaded, New Object() {True})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FileFormatImportCondAct_Reset_Topmost
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Shown

    '*-------------------------------------------
    'La fenêtre n'est plus au premier plan une fois affichée
    '*-------------------------------------------
    '-
    ' **-
    Private Sub FileFormatImportCondAct_Reset_Topmost(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Turned off once the dialog is shown, so it stays in front at opening only.
        Me.TopMost = False
    End Sub


    ' *-------------------------------------------------- 
    ' * SUB :  FileFormatImportCondAct_SetFormClosing
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT FormClosing

    ' * Arguments : e = object : la fenêtre
    '               s = FormClosingEventArgs : les arguments de l'évènement

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Quand la fenêtre est en cours de fermeture, ferme tous les sous-menus encore ouvert
    '*-------------------------------------------
    'Appel sub CloseFormTopMost
    '-
    ' **-
    Private Sub FileFormatImportCondAct_SetFormClosing(ByVal e As Object, ByVal s As System.Windows.Forms.FormClosingEventArgs)
        ' CloseFormTopMost is called with True while closing and again with False once closed.
        CloseFormTopMost(e, oHandleParent, True)
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FileFormatImportCondAct_FormClosed
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT FormClosed

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Choses à faire à la fermeture de la fenêtre
    '*-------------------------------------------
    'Supprime les tables des combos du dataset
    '-
    ' **-
    Private Sub FileFormatImportCondAct_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' Only the combo tables are removed. The two working tables stay in the dataset and are
        ' emptied only by OK or Cancel.
        Try
            ' ** close all form operation in top most
            CloseFormTopMost(sender, oHandleParent, False)

            If oDataSetMain IsNot Nothing Then
                ' Tables(name) gives Nothing for a missing table, while Remove by name throws for
                ' one. C_R and SC_R exist only once a row has needed a value combo.
                If oDataSetMain.Tables(oDS_DataTableNameCB_Col) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(oDS_DataTableNameCB_Col)
                End If
                If oDataSetMain.Tables(oDS_DataTableNameCB_Ope) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(oDS_DataTableNameCB_Ope)
                End If
                If oDataSetMain.Tables(oDS_DataTableNameC_R) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(oDS_DataTableNameC_R)
                End If
                If oDataSetMain.Tables(oDS_DataTableNameSCB_Col) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(oDS_DataTableNameSCB_Col)
                End If
                If oDataSetMain.Tables(oDS_DataTableNameSCB_Ac) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(oDS_DataTableNameSCB_Ac)
                End If
                If oDataSetMain.Tables(oDS_DataTableNameSC_R) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(oDS_DataTableNameSC_R)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_OK
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Clic sur le bouton OK
    '*-------------------------------------------
    'Valide que la règle est bien configurée sinon renvoie une erreur
    'Sauvegarde les conditions et actions dans les tables root
    '-
    ' **-
    Private Sub Command_OK(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' control value
            DGV_Action.EndEdit()

            ' Both loops stop at the first bad row and show a single message. Nothing is saved
            ' unless every row passes.
            Dim CheckParam As Boolean = True

            For Each TmpDataRow As DataRow In oDataSetMain.Tables(oDS_DataTableName).Rows
                ' A condition passes only when both column and operator are above zero. DBNull is
                ' checked first because CInt of DBNull throws. The value cell is not checked. An
                ' empty table passes, so a rule may be saved with no conditions.
                If TmpDataRow(ColumnId_refId) IsNot System.DBNull.Value AndAlso CInt(TmpDataRow(ColumnId_refId)) > 0 Then
                    If TmpDataRow(ColumnId_refId_ope) IsNot System.DBNull.Value Then
                        If CInt(TmpDataRow(ColumnId_refId_ope)) > 0 Then
                            Continue For
                        End If
                    End If
                End If
                ' error
                oMsg.ShowDialog(oRM.GetString("FFI_error2"), oRM.GetString("string_d0044"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                CheckParam = False
                Exit For
            Next

            ' control value
            If CheckParam = True Then
                For Each TmpDataRow As DataRow In oDataSetMain.Tables(oDS_DataTableNameA).Rows
                    ' An action passes only with both column and action above zero. An empty
                    ' action table passes as well.
                    If TmpDataRow(ColumnId_refId_fira) IsNot System.DBNull.Value AndAlso CInt(TmpDataRow(ColumnId_refId_fira)) > 0 Then
                        If TmpDataRow(ColumnId_refId_firda) IsNot System.DBNull.Value Then
                            If CInt(TmpDataRow(ColumnId_refId_firda)) > 0 Then
                                Continue For
                            End If
                        End If
                    End If
                    ' error
                    oMsg.ShowDialog(oRM.GetString("FFI_error3"), oRM.GetString("string_d0044"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    CheckParam = False
                    Exit For
                Next

                ' Save
                If CheckParam = True Then
                    ' find line correspond condition
                    Dim tabDataRowDeleteC As DataRow() = oDataSetMain.Tables(oDS_DataTableNameC).Select(ColumnId_refId_fir & " = " & miIdRuleSelected.ToString())

                    ' All root rows of this rule are deleted and the working rows put back. Rows
                    ' removed in the dialog disappear, and kept rows return with their edits.
                    For Each TmpDataRowDelete As DataRow In tabDataRowDeleteC
                        TmpDataRowDelete.Delete()
                    Next

                    ' reinsert
                    For Each TmpDataRow As DataRow In oDataSetMain.Tables(oDS_DataTableName).Rows
                        Dim arrColsValues As Object() = TmpDataRow.ItemArray
                        Dim TmpNewDataRow As DataRow = oDataSetMain.Tables(oDS_DataTableNameC).NewRow()
                        ' ItemArray goes across by position, so the working table must have the
                        ' same columns, in the same order, as the root table. New rows keep their
                        ' negative temporary key.
                        TmpNewDataRow.ItemArray = arrColsValues
                        oDataSetMain.Tables(oDS_DataTableNameC).Rows.Add(TmpNewDataRow)
                    Next
                    ' AcceptChanges removes the deleted rows and commits every pending change in
                    ' the root table, not only this rule's.
                    oDataSetMain.Tables(oDS_DataTableNameC).AcceptChanges()
                    ' The working table is emptied only after the copy. Command_Cancel empties it
                    ' without copying.
                    oDataSetMain.Tables(oDS_DataTableName).Clear()

                    ' find line correspond action
                    Dim tabDataRowDeleteA As DataRow() = oDataSetMain.Tables(oDS_DataTableNameA_Root).Select(ColumnId_refId_fir & " = " & miIdRuleSelected.ToString())

                    ' Same replace-all step for the actions of this rule.
                    For Each TmpDataRowDelete As DataRow In tabDataRowDeleteA
                        TmpDataRowDelete.Delete()
                    Next

                    ' reinsert
                    For Each TmpDataRow As DataRow In oDataSetMain.Tables(oDS_DataTableNameA).Rows
                        Dim arrColsValues As Object() = TmpDataRow.ItemArray
                        Dim TmpNewDataRow As DataRow = oDataSetMain.Tables(oDS_DataTableNameA_Root).NewRow()
                        TmpNewDataRow.ItemArray = arrColsValues
                        ' Order numbers in ColumnId_ca go across as shown in the grid.
                        oDataSetMain.Tables(oDS_DataTableNameA_Root).Rows.Add(TmpNewDataRow)
                    Next
                    ' Commits every pending change in the root action table, including deletions
                    ' of this rule's old rows.
                    oDataSetMain.Tables(oDS_DataTableNameA_Root).AcceptChanges()
                    oDataSetMain.Tables(oDS_DataTableNameA).Clear()

                    ' close
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_Cancel
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'Clic sur bouton Annuler
    '*-------------------------------------------
    'on vide les tables de travail, on ferme la fenêtre
    '-
    ' **-
    Private Sub Command_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Restore last tables condition and actions
        Try
            ' Only the working tables are cleared. The root tables are never touched here, so
            ' nothing from this session is kept.
            oDataSetMain.Tables(oDS_DataTableName).Clear()
            oDataSetMain.Tables(oDS_DataTableNameA).Clear()
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Cond_CellValueNeeded
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Condition.CellValueNeeded

    ' * Arguments : e = object 
    '               Columns = DataGridViewCellValueEventArgs 

    ' * Calls Sub  : none

    '*-------------------------------------------
    'la création du tableau listant les conditions :
    '*-------------------------------------------
    'Les valeurs sont récupérés dans la table de travail
    '-
    ' **-
    Private Sub FFI_SeeFormat_Cond_CellValueNeeded(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewCellValueEventArgs)
        ' The virtual grid asks for each visible cell. Values are read from the working table by
        ' row position, so grid row i must be table row i.
        Try
            Dim TmpDataRowCurrent As DataRow

            ' set value
            If oDataSetMain.Tables(oDS_DataTableName) IsNot Nothing Then
                ' A row index past the table leaves the cell empty instead of throwing.
                If Columns.RowIndex < oDataSetMain.Tables(oDS_DataTableName).Rows.Count Then
                    TmpDataRowCurrent = oDataSetMain.Tables(oDS_DataTableName).Rows(Columns.RowIndex)
                    Select Case Columns.ColumnIndex

                        Case DGV_Cond_ck.Index
                            If TmpDataRowCurrent(ColumnId_refId) IsNot System.DBNull.Value Then
                                ' Unset or zero ids leave the cell empty, so the combo shows no
                                ' choice.
                                If CInt(TmpDataRowCurrent(ColumnId_refId)) > 0 Then
                                    Columns.Value = CInt(TmpDataRowCurrent(ColumnId_refId)).ToString
                                End If
                            End If

                        Case DGV_Cond_co.Index
                            If TmpDataRowCurrent(ColumnId_refId_ope) IsNot System.DBNull.Value Then
                                If CInt(TmpDataRowCurrent(ColumnId_refId_ope)) > 0 Then
                                    Columns.Value = CInt(TmpDataRowCurrent(ColumnId_refId_ope)).ToString
                                End If
                            End If

                        Case DGV_Cond_cv.Index
                            ' The type of the value cell decides which column is shown. A text
                            ' cell shows ColumnId_val, and a combo cell shows the id held in
                            ' ColumnId_refId_cf. Set_HideCellDataGridViewCondition sets that type
                            ' per row.
                            If TypeOf DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index) Is DataGridViewTextBoxCell Then
                                If TmpDataRowCurrent(ColumnId_val) IsNot System.DBNull.Value Then
                                    Columns.Value = TmpDataRowCurrent(ColumnId_val).ToString
                                End If
                            Else
                                If TmpDataRowCurrent(ColumnId_refId_cf) IsNot System.DBNull.Value Then
                                    Columns.Value = CInt(TmpDataRowCurrent(ColumnId_refId_cf)).ToString
                                End If
                            End If


                        ' The hidden columns hold the rule id and the row key. CellValuePushed and
                        ' DGV_SelectLineFromId read the key back from here.
                        Case DGV_Cond_id_fir.Index
                            Columns.Value = TmpDataRowCurrent(ColumnId_refId_fir).ToString

                        Case DGV_Cond_id_firc.Index
                            Columns.Value = TmpDataRowCurrent(ColumnIdRef).ToString

                    End Select
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Cond_CellValuePushed
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Condition.CellValuePushed

    ' * Arguments : e = object 
    '               Columns = DataGridViewCellValueEventArgs 

    ' * Calls Sub  : Set_HideCellDataGridViewCondition

    '*-------------------------------------------
    'gère les modifs d'updates du tableau DGV_Condition
    '*-------------------------------------------
    'Les valeurs sont reportées proprement dans la table de travail
    '-
    ' **-
    Private Sub FFI_SeeFormat_Cond_CellValuePushed(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewCellValueEventArgs)
        ' Writes one edited cell back into the working table. The row is found by the key in the
        ' hidden id_firc cell, not by position.
        Try
            If Columns.RowIndex >= 0 Then
                Dim ValueSet As Boolean = False
                Dim ValueA_Ch As String = String.Empty
                Dim ValueA_1, ValueA_2, ValueA_3 As Integer


                If Columns.ColumnIndex = DGV_Cond_ck.Index Then
                    ' Changing the column keeps the operator and value already in the row. They
                    ' are read back from the other cells so the whole row can be rewritten at
                    ' once.
                    ValueA_1 = CInt(Columns.Value)
                    ValueA_2 = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_co.Index).Value)
                    If DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index).Value IsNot Nothing Then
                        If TypeOf DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index) Is DataGridViewTextBoxCell Then
                            ValueA_Ch = DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index).Value.ToString
                        Else
                            ValueA_3 = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index).Value)
                        End If
                    End If
                    ValueSet = True

                End If
                If ValueSet = False AndAlso Columns.ColumnIndex = DGV_Cond_co.Index Then
                    ' Changing the operator keeps the column and value already in the row.
                    ValueA_2 = CInt(Columns.Value)
                    ValueA_1 = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_ck.Index).Value)
                    If DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index).Value IsNot Nothing Then
                        If TypeOf DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index) Is DataGridViewTextBoxCell Then
                            ValueA_Ch = DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index).Value.ToString
                        Else
                            ValueA_3 = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index).Value)
                        End If
                    End If
                    ValueSet = True

                    'traitement des combo 
                    Dim bHideVal = False, bHideText = False
                    ' Changing the operator swaps the value cell's type at once, before the row is
                    ' written, so the next CellValueNeeded reads the matching column.
                    Set_HideCellDataGridViewCondition(CType(ValueA_2, FormatRulesOperator), Columns.RowIndex, bHideVal, bHideText)
                    Dim iId As Integer = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_id_firc.Index).Value)
                    Dim TmpDataRowToReturn As DataRow = oDataSetMain.Tables(oDS_DataTableName).Rows.Find(iId)
                    ' The ByRef flags report which value no longer fits the new operator. Equal
                    ' keeps the combo id and drops the text. The null and door operators keep the
                    ' text and drop the id. Any other operator drops both. The dropped value is
                    ' then written as DBNull below.
                    If bHideVal = True Then
                        ValueA_3 = 0
                    End If
                    If bHideText = True Then
                        ValueA_Ch = String.Empty
                    End If

                End If
                If ValueSet = False AndAlso Columns.ColumnIndex = DGV_Cond_cv.Index Then
                    If TypeOf DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_cv.Index) Is DataGridViewTextBoxCell Then
                        ValueA_Ch = Columns.Value.ToString
                    Else
                        ValueA_3 = CInt(Columns.Value)
                    End If

                    ValueA_1 = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_ck.Index).Value)
                    ValueA_2 = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_co.Index).Value)
                    ValueSet = True
                End If

                ' update table
                If ValueSet = True AndAlso SharedContext.IsCancelled = False Then
                    ' IsCancelled guards the rewrite of the row: a push arriving while it is True
                    ' is not stored. It is set back in the Catch as well, so one failure does not
                    ' block later edits. While other code keeps it True, no edit in this grid
                    ' reaches the table.
                    SharedContext.IsCancelled = True
                    Dim iID As Integer = CInt(DGV_Condition.Rows(Columns.RowIndex).Cells(DGV_Cond_id_firc.Index).Value)
                    Dim TmpDataRowToReturn As DataRow = oDataSetMain.Tables(oDS_DataTableName).Rows.Find(iID)

                    If TmpDataRowToReturn IsNot Nothing Then
                        TmpDataRowToReturn.BeginEdit()
                        ' Zero or less leaves the stored column or operator as it was instead of
                        ' clearing it. CInt gives zero for a cell whose value is Nothing.
                        If ValueA_1 > 0 Then
                            TmpDataRowToReturn(ColumnId_refId) = ValueA_1
                        End If
                        If ValueA_2 > 0 Then
                            TmpDataRowToReturn(ColumnId_refId_ope) = ValueA_2
                        End If
                        ' The combo value and the free text work the other way: zero or an empty
                        ' string writes DBNull, so both can be cleared.
                        If ValueA_3 > 0 Then
                            TmpDataRowToReturn(ColumnId_refId_cf) = ValueA_3
                        Else
                            TmpDataRowToReturn(ColumnId_refId_cf) = DBNull.Value
                        End If

                        If ValueA_Ch <> String.Empty Then
                            TmpDataRowToReturn(ColumnId_val) = ValueA_Ch
                        Else
                            TmpDataRowToReturn(ColumnId_val) = DBNull.Value
                        End If
                        TmpDataRowToReturn.EndEdit()
                        ' AcceptChanges leaves the row Unchanged. Command_OK copies rows by
                        ' ItemArray, so the row state is not needed there.
                        TmpDataRowToReturn.AcceptChanges()
                    End If

                    SharedContext.IsCancelled = False
                End If
            End If

        Catch ex As Exception
            SharedContext.IsCancelled = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Cond_CellClick
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Condition.CellClick

    ' * Arguments : e = object 
    '               Columns = DataGridViewCellEventArgs 

    ' * Calls Sub  : none

    '*-------------------------------------------
    'appui sur une des cellules du tableau condition 
    '*-------------------------------------------
    'on force le démarrage de l'edition dans la ou les combo selon la cellule choisie
    '-
    ' **-
    Private Sub FFI_SeeFormat_Cond_CellClick(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewCellEventArgs)
        ' A single click opens the combo list; otherwise the first click would only select the
        ' cell.
        Try
            If Columns.RowIndex >= 0 Then
                If Columns.ColumnIndex = DGV_Cond_ck.Index OrElse Columns.ColumnIndex = DGV_Cond_co.Index Then
                    DGV_Condition.BeginEdit(False)
                    Dim comboBox1 As ComboBox = CType(DGV_Condition.EditingControl, ComboBox)
                    If Not (comboBox1 Is Nothing) Then
                        comboBox1.DroppedDown = True
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Cond_MouseDown
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Condition.MouseDown

    ' * Arguments : e = object
    '               Columns = MouseEventArgs

    ' * Calls Sub  : none

    '*-------------------------------------------
    'selection de la ligne sur laquelle s'est fait le MouseDown using click droit
    '*-------------------------------------------
    'si on detecte un clic droit, on selectionne la ligne 
    '-
    ' **-
    Private Sub FFI_SeeFormat_Cond_MouseDown(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.MouseEventArgs)
        ' A right click selects the row under the mouse, so the context menu acts on that row.
        DGV_SelectMouseRight(DGV_Condition, Columns)
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Cond_UserDeletingRow
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Condition.UserDeletingRow


    ' * Arguments : e = object : le DGV_Condition
    '               Columns = DataGridViewRowCancelEventArgs

    ' * Calls Sub  :  FFI_SeeFormat_ConditionDel

    '*-------------------------------------------
    'Va appeler la sub supprimer condition
    '*-------------------------------------------
    'Pas de suppression dans la bdd c'est fait apres validation du bouton OK de la fenetre
    '-
    ' **-
    Private Sub FFI_SeeFormat_Cond_UserDeletingRow(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        ' USER Del in datasource
        Columns.Cancel = True

        ' Call subprogram
        FFI_SeeFormat_ConditionDel()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Set_HideCellDataGridViewCondition
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by :  sub FFI_SeeFormat_Cond_CellValuePushed
    '                OTF_Conditions

    ' * Arguments :  iFormatRulesOperator : FormatRulesOperator
    '                iRow : Integer : la ligne
    '                bShowCellComboVal : boolean
    '                bShowCellTextVal : boolean

    ' * Calls Sub  : none


    '*-------------------------------------------
    'créer la cellule valeur de DGV_Condition, en fonction du FormatRulesOperator
    '*-------------------------------------------
    'selon la valeur de FormatRulesOperator (suivant la clé opérateur), 
    '  - la cellule Val devient une combo, ou un texte editable ou non;
    ' Les arguments Show sont modifiés par référence
    '-
    ' **-
    Private Sub Set_HideCellDataGridViewCondition(ByVal iFormatRulesOperator As FormatRulesOperator, ByVal iRow As Integer, ByRef bShowCellComboVal As Boolean, ByRef bShowCellTextVal As Boolean)
        ' Replaces the value cell of one row with a combo, an editable text or a read-only text,
        ' according to the operator. iRow is both the grid row and the working table row. The
        ' flags are only ever set to True, so callers start them at False.
        Try
            ' Rows(iRow) throws when the table has no such row, so the cell is then left
            ' unchanged.
            Dim TmpSingleDataRow As DataRow = oDataSetMain.Tables(oDS_DataTableName).Rows(iRow)

            Select Case iFormatRulesOperator

                Case FormatRulesOperator.Equal
                    Dim TmpDataGridViewComboBoxCell As New DataGridViewComboBoxCell()
                    DGV_Condition.Rows(iRow).Cells(DGV_Cond_cv.Index) = TmpDataGridViewComboBoxCell
                    ' combo obligatoire

                    TmpDataGridViewComboBoxCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                    TmpDataGridViewComboBoxCell.ReadOnly = False
                    TmpDataGridViewComboBoxCell.Style.BackColor = SystemColors.Window

                    ' Every Equal row rebuilds and binds the same oDS_DataTableNameC_R table.
                    Get_FormatColumnCombo(oDS_DataTableNameC_R, mFormatImportSelected.oKind, True)
                    TmpDataGridViewComboBoxCell.DataSource = oDataSetMain.Tables(oDS_DataTableNameC_R)
                    TmpDataGridViewComboBoxCell.DisplayMember = ColumnName
                    TmpDataGridViewComboBoxCell.ValueMember = ColumnId
                    TmpDataGridViewComboBoxCell.MaxDropDownItems = 30
                    TmpDataGridViewComboBoxCell.DropDownWidth = Get_ComboWidthFromColumn(oDS_DataTableNameC_R, ColumnName)
                    bShowCellTextVal = True

                Case FormatRulesOperator.IsNull, FormatRulesOperator.NotNull, _
                     FormatRulesOperator.OpenedDoor, FormatRulesOperator.FridgeOpenedDoor, _
                     FormatRulesOperator.FridgeClosedDoor
                    Dim TmpDataGridViewNoCombo As New DataGridViewTextBoxCell()
                    DGV_Condition.Rows(iRow).Cells(DGV_Cond_cv.Index) = TmpDataGridViewNoCombo

                    ' no combo and text 

                    TmpDataGridViewNoCombo.ReadOnly = True
                    ' Grey and read-only, since these operators take no value.
                    TmpDataGridViewNoCombo.Style.BackColor = SystemColors.Control
                    bShowCellComboVal = True

                Case Else ' tout les autre car value
                    Dim TmpDataGridViewTextBoxCell As New DataGridViewTextBoxCell()
                    DGV_Condition.Rows(iRow).Cells(DGV_Cond_cv.Index) = TmpDataGridViewTextBoxCell
                    TmpDataGridViewTextBoxCell.ReadOnly = False
                    TmpDataGridViewTextBoxCell.Style.BackColor = SystemColors.Window
                    bShowCellComboVal = True
                    bShowCellTextVal = True

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  OTF_Conditions
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by :  sub Open
    '                 FFI_SeeFormat_ConditionAdd
    '                 FFI_SeeFormat_ConditionDel

    ' * Arguments : 

    ' * Calls Sub  :  Set_HideCellDataGridViewCondition

    '*-------------------------------------------
    'permet de créer les cellules de DGV_Condition, en fonction du FormatRulesOperator
    '*-------------------------------------------
    '-
    ' **-
    Private Sub OTF_Conditions()
        ' Rebuilds the value cell type of every condition row from its stored operator. It must
        ' run after each RowCount reset. An unset operator is passed as 0, and the branch taken
        ' then depends on which FormatRulesOperator member has that value.
        Try
            Dim ValA_2 As Integer

            Dim iNumTotalRows As Integer = 0
            For Each TmpSingleDataRow As DataRow In oDataSetMain.Tables(oDS_DataTableName).Rows
                If TmpSingleDataRow(ColumnId_refId_ope) IsNot System.DBNull.Value Then
                    ValA_2 = CInt(TmpSingleDataRow(ColumnId_refId_ope))
                Else
                    ValA_2 = 0
                End If

                ' The cell types set here are lost whenever RowCount is reset, because new virtual
                ' rows get the column's default text cell. Every RowCount rebuild must therefore
                ' be followed by this loop. The two False literals fill the ByRef flags, and their
                ' results are dropped.
                Set_HideCellDataGridViewCondition(CType(ValA_2, FormatRulesOperator), iNumTotalRows, False, False)

                iNumTotalRows = iNumTotalRows + 1
            Next


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ConditionAdd
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : Command_ConditionAdd_Click
    '               TSMI_ConditionAdd_Click

    ' * Arguments : none

    ' * Calls Sub  :  OTF_Conditions
    '                 DGV_SelectLineFromId

    '*-------------------------------------------
    'Ajout d'une condition
    '*-------------------------------------------
    'Ajout d'une condition dans la table de travail des conditions,
    'passage number_line en négatif, 
    '-
    ' **-
    Private Sub FFI_SeeFormat_ConditionAdd()
        Try
            ' New conditions get a temporary negative key below every key in both the root and the
            ' working table. Saved new rows keep their negative key in the root table, so both
            ' tables must be scanned to avoid a clash. Example: lowest keys -2 in root and -3 in
            ' the working table give -4. With no negative key yet, the minimum stays 0 and the new
            ' key is -1.
            Dim IntegerNumberMin As Integer = 0
            For Each TmpDataRowTmp As DataRow In oDataSetMain.Tables(oDS_DataTableNameC).Rows
                If CInt(TmpDataRowTmp(ColumnIdRef)) < IntegerNumberMin Then
                    IntegerNumberMin = CInt(TmpDataRowTmp(ColumnIdRef))
                End If
            Next
            For Each TmpDataRowTmp As DataRow In oDataSetMain.Tables(oDS_DataTableName).Rows
                If CInt(TmpDataRowTmp(ColumnIdRef)) < IntegerNumberMin Then
                    IntegerNumberMin = CInt(TmpDataRowTmp(ColumnIdRef))
                End If
            Next
            If IntegerNumberMin > 0 Then
                IntegerNumberMin = -1
            Else
                IntegerNumberMin = IntegerNumberMin - 1
            End If

            Dim TmpNewDataRow As DataRow = oDataSetMain.Tables(oDS_DataTableName).NewRow()
            TmpNewDataRow(ColumnIdRef) = IntegerNumberMin
            TmpNewDataRow(ColumnId_refId_fir) = miIdRuleSelected
            ' Inserted at the end, so grid row index and table row index stay in step.
            oDataSetMain.Tables(oDS_DataTableName).Rows.InsertAt(TmpNewDataRow, oDataSetMain.Tables(oDS_DataTableName).Rows.Count)
            oDataSetMain.Tables(oDS_DataTableName).AcceptChanges()

            DGV_Condition.RowCount = 0
            DGV_Condition.RowCount = oDataSetMain.Tables(oDS_DataTableName).Rows.Count

            ' The new row is selected by its key through the hidden id_firc column. Cell types are
            ' then rebuilt, because the RowCount reset lost them.
            DGV_SelectLineFromId(IntegerNumberMin.ToString, DGV_Cond_id_firc.Index, DGV_Condition, -1)
            OTF_Conditions()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ConditionDel
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : Command_ConditionDel_Click
    '               TSMI_ConditionDel_Click
    '               FFI_SeeFormat_Cond_UserDeletingRow

    ' * Arguments : none

    ' * Calls Sub  : OTF_Conditions


    '*-------------------------------------------
    'supprimer une ligne du tableau Condition
    '*-------------------------------------------
    'termine le edit, suppression de la ligne dans la table de travail des conditions
    '-
    ' **-
    Private Sub FFI_SeeFormat_ConditionDel()
        ' EndEdit first, so a pending edit is stored before the row is looked up and removed.
        Try
            DGV_Condition.EndEdit()
            Dim selectDataRow As DataRow = DGV_Get_DataRowSelected(DGV_Condition, oDS_DataTableName, 0)
            If selectDataRow IsNot Nothing Then
                ' The default button is No, so Enter does not delete.
                If oMsg.ShowDialog(oRM.GetString("FFI_msg1"), oRM.GetString("string_d0044"), _
                                   Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, _
                                   Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' Rows.Find needs the working table's primary key on ColumnIdRef; without it,
                    ' it throws.
                    Dim TmpDataRowtoDelete As DataRow = oDataSetMain.Tables(oDS_DataTableName).Rows.Find(CInt(selectDataRow(ColumnIdRef)))
                    TmpDataRowtoDelete.Delete()
                    ' AcceptChanges removes the deleted row from Rows at once. A row left in
                    ' Deleted state would keep its index, and CellValueNeeded would throw when
                    ' reading its fields.
                    oDataSetMain.Tables(oDS_DataTableName).AcceptChanges()

                    ' The rebuild drops per-row cells, so OTF_Conditions runs afterwards.
                    DGV_Condition.RowCount = 0
                    DGV_Condition.RowCount = oDataSetMain.Tables(oDS_DataTableName).Rows.Count
                    If DGV_Condition.FirstDisplayedCell IsNot Nothing Then
                        DGV_Condition.FirstDisplayedCell.Selected = False
                    End If

                    OTF_Conditions()
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_ConditionAdd_Click
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Click

    '*-------------------------------------------
    'click sur le bouton Ajout Conditions
    '*-------------------------------------------
    '-
    ' **-
    Private Sub Command_ConditionAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionAdd()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_ConditionDel_Click
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Click

    '*-------------------------------------------
    'click sur le bouton Supprimer Conditions
    '*-------------------------------------------
    '-
    ' **-
    Private Sub Command_ConditionDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionDel()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ConditionAdd_Click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ConditionAdd


    '*-------------------------------------------
    'choix ajout de condition via menu contextuel
    '*-------------------------------------------
    'ajout d'une condition
    '-
    ' **-
    Private Sub TSMI_ConditionAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionAdd()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ConditionDel_Click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ConditionDel


    '*-------------------------------------------
    'choix de suppression de condition via menu contextuel
    '*-------------------------------------------
    'supprimer une condition
    '-
    ' **-
    Private Sub TSMI_ConditionDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionDel()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ConditionDeleteAll_Click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'choix de suppression de toutes les conditions via menu contextuel
    '*-------------------------------------------
    'Supprime toutes les conditions de la règle active
    '-
    ' **-
    Private Sub TSMI_ConditionDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only rows of the selected rule are removed. The default button is No.
        Try
            If oMsg.ShowDialog(oRM.GetString(""), oRM.GetString("string_d0044"), _
                               Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, _
                               Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' The upper bound is computed once, so after deletions it overshoots; the i <
                ' Count test stops reads past the end. Rows of other rules in the working table
                ' are kept.
                For i As Integer = 0 To oDataSetMain.Tables(oDS_DataTableName).Rows.Count - 1
                    If i < oDataSetMain.Tables(oDS_DataTableName).Rows.Count AndAlso CInt(oDataSetMain.Tables(oDS_DataTableName).Rows(i)(ColumnId_refId_fir)) = miIdRuleSelected Then
                        oDataSetMain.Tables(oDS_DataTableName).Rows(i).Delete()
                        oDataSetMain.Tables(oDS_DataTableName).AcceptChanges()
                        ' After Delete and AcceptChanges the next row moves into index i, so
                        ' stepping back makes the loop test it too.
                        i = i - 1
                    End If
                Next

                ' The grid is rebuilt from what is left of the working table.
                DGV_Condition.RowCount = 0
                DGV_Condition.RowCount = oDataSetMain.Tables(oDS_DataTableName).Rows.Count
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Act_CellValueNeeded
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Action.CellValueNeeded

    ' * Arguments : e = object : 
    '               Columns = DataGridViewCellValueEventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'la création du tableau listant les actions :
    '*-------------------------------------------
    'Les valeurs sont récupérés dans la table de travail
    '-
    ' **-
    Private Sub FFI_SeeFormat_Act_CellValueNeeded(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewCellValueEventArgs)
        ' The virtual action grid asks for each visible cell, read by row position from the
        ' working action table.
        Try
            Dim TmpDataRowCurrent As DataRow

            ' set value
            If oDataSetMain.Tables(oDS_DataTableNameA) IsNot Nothing Then
                If Columns.RowIndex < oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count Then
                    TmpDataRowCurrent = oDataSetMain.Tables(oDS_DataTableNameA).Rows(Columns.RowIndex)
                    Select Case Columns.ColumnIndex

                        Case DGV_Action_s.Index
                            ' The read-only first column shows the action's order number.
                            Columns.Value = TmpDataRowCurrent(ColumnId_ca).ToString

                        Case DGV_Action_sk.Index
                            If TmpDataRowCurrent(ColumnId_refId_fira) IsNot System.DBNull.Value Then
                                ' Unset or zero ids leave the combo cell empty.
                                If CInt(TmpDataRowCurrent(ColumnId_refId_fira)) > 0 Then
                                    Columns.Value = CInt(TmpDataRowCurrent(ColumnId_refId_fira)).ToString
                                End If
                            End If

                        Case DGV_Action_sa.Index
                            If TmpDataRowCurrent(ColumnId_refId_firda) IsNot System.DBNull.Value Then
                                If CInt(TmpDataRowCurrent(ColumnId_refId_firda)) > 0 Then
                                    Columns.Value = CInt(TmpDataRowCurrent(ColumnId_refId_firda)).ToString
                                End If
                            End If

                        Case DGV_Action_r.Index
                            ' As in the condition grid, the cell type picks the column. A text
                            ' cell shows ColumnId_result, and a combo cell shows the id in
                            ' ColumnId_refId_cfira.
                            If TypeOf DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index) Is DataGridViewTextBoxCell Then
                                If TmpDataRowCurrent(ColumnId_result) IsNot System.DBNull.Value Then
                                    Columns.Value = TmpDataRowCurrent(ColumnId_result).ToString
                                End If
                            Else
                                If TmpDataRowCurrent(ColumnId_refId_cfira) IsNot System.DBNull.Value Then
                                    Columns.Value = CInt(TmpDataRowCurrent(ColumnId_refId_cfira)).ToString
                                End If
                            End If

                        Case DGV_Action_id_fir.Index
                            Columns.Value = TmpDataRowCurrent(ColumnId_refId_fir).ToString

                        Case DGV_Action_id_fira.Index
                            ' The hidden key column holds ColumnNumberLine, which CellValuePushed
                            ' passes to Rows.Find.
                            Columns.Value = TmpDataRowCurrent(ColumnNumberLine).ToString

                    End Select
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Act_CellValuePushed
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Action.CellValuePushed

    ' * Arguments : e = object 
    '               Columns = DataGridViewCellValueEventArgs 

    ' * Calls Sub  : Set_HideCellDataGridViewAction

    '*-------------------------------------------
    'gère les modifs d'updates du tableau DGV_Action
    '*-------------------------------------------
    'Les valeurs sont reportées proprement dans la table de travail
    '-
    ' **-
    Private Sub FFI_SeeFormat_Act_CellValuePushed(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewCellValueEventArgs)
        ' Writes one edited action cell back into the working table. The row is found by the key
        ' in the hidden id_fira cell.
        Try
            If Columns.RowIndex >= 0 Then
                Dim ValueSet As Boolean = False
                Dim ValueA_Ch As String = String.Empty
                Dim ValueA_1, ValueA_2, ValueA_3 As Integer

                If Columns.ColumnIndex = DGV_Action_sk.Index Then
                    ' The other cells of the row are read back so the action, combo id and text
                    ' already chosen are written together with the new column.
                    ValueA_1 = CInt(Columns.Value)
                    ValueA_2 = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_sa.Index).Value)
                    If DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index).Value IsNot Nothing Then
                        If TypeOf DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index) Is DataGridViewTextBoxCell Then
                            ValueA_Ch = DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index).Value.ToString
                        Else
                            ValueA_3 = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index).Value)
                        End If
                    End If
                    ValueSet = True

                End If
                If ValueSet = False AndAlso Columns.ColumnIndex = DGV_Action_sa.Index Then
                    ' Changing the action keeps the column already chosen.
                    ValueA_2 = CInt(Columns.Value)
                    ValueA_1 = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_sk.Index).Value)
                    If DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index).Value IsNot Nothing Then
                        If TypeOf DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index) Is DataGridViewTextBoxCell Then
                            ValueA_Ch = DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index).Value.ToString
                        Else
                            ValueA_3 = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index).Value)
                        End If
                    End If
                    ValueSet = True
                    'traitement des combo 
                    Dim bHideVal = False, bHideText = False
                    ' Changing the action swaps the result cell's type before the row is written.
                    Set_HideCellDataGridViewAction(CType(ValueA_2, FormatRulesAction), Columns.RowIndex, bHideVal, bHideText)
                    Dim iId As Integer = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_id_fira.Index).Value)
                    Dim TmpDataRowToReturn As DataRow = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Find(iId)
                    ' Temperature actions keep the combo id and drop the text. Archive, cycle and
                    ' protection actions keep the text and drop the id. Any other action drops
                    ' both. The dropped value is written as DBNull below.
                    If bHideVal = True Then
                        ValueA_3 = 0
                    End If
                    If bHideText = True Then
                        ValueA_Ch = String.Empty
                    End If

                End If
                If ValueSet = False AndAlso Columns.ColumnIndex = DGV_Action_r.Index Then
                    If TypeOf DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_r.Index) Is DataGridViewTextBoxCell Then
                        ValueA_Ch = Columns.Value.ToString
                    Else
                        ValueA_3 = CInt(Columns.Value)
                    End If

                    ValueA_1 = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_sk.Index).Value)
                    ValueA_2 = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_sa.Index).Value)
                    ValueSet = True

                End If

                ' update table
                If ValueSet = True AndAlso SharedContext.IsCancelled = False Then
                    ' Same guard as in the condition grid. It is reset in the Catch too, so a
                    ' failed write does not stop later edits.
                    SharedContext.IsCancelled = True
                    Dim iID As Integer = CInt(DGV_Action.Rows(Columns.RowIndex).Cells(DGV_Action_id_fira.Index).Value)
                    Dim TmpDataRowToReturn As DataRow = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Find(iID)

                    If TmpDataRowToReturn IsNot Nothing Then
                        TmpDataRowToReturn.BeginEdit()
                        ' Zero or less keeps the stored column and action. The combo id and the
                        ' result text below are cleared with DBNull instead.
                        If ValueA_1 > 0 Then
                            TmpDataRowToReturn(ColumnId_refId_fira) = ValueA_1
                        End If
                        If ValueA_2 > 0 Then
                            TmpDataRowToReturn(ColumnId_refId_firda) = ValueA_2
                        End If
                        If ValueA_3 > 0 Then
                            TmpDataRowToReturn(ColumnId_refId_cfira) = ValueA_3
                        Else
                            TmpDataRowToReturn(ColumnId_refId_cfira) = DBNull.Value
                        End If

                        If ValueA_Ch <> String.Empty Then
                            TmpDataRowToReturn(ColumnId_result) = ValueA_Ch
                        Else
                            TmpDataRowToReturn(ColumnId_result) = DBNull.Value
                        End If
                        TmpDataRowToReturn.EndEdit()
                        TmpDataRowToReturn.AcceptChanges()
                    End If

                    SharedContext.IsCancelled = False
                End If
            End If

        Catch ex As Exception
            SharedContext.IsCancelled = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Act_CellClick
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Action.CellClick

    ' * Arguments : e = object : 
    '               Columns = DataGridViewCellEventArgs : 

    ' * Calls Sub  : none

    '*-------------------------------------------
    'appui sur une des cellules du tableau action 
    '*-------------------------------------------
    'on force le démarrage de l'edition dans la ou les combo selon la cellule choisie
    '-
    ' **-
    Private Sub FFI_SeeFormat_Act_CellClick(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Columns.RowIndex >= 0 Then
                ' AndAlso binds tighter than OrElse. The column and action combos always open. The
                ' result column opens only when the current editing control is already a ComboBox.
                If Columns.ColumnIndex = DGV_Action_sk.Index OrElse Columns.ColumnIndex = DGV_Action_sa.Index OrElse _
                Columns.ColumnIndex = DGV_Action_r.Index AndAlso TypeOf (DGV_Action.EditingControl) Is ComboBox Then
                    DGV_Action.BeginEdit(False)
                    Dim comboBox1 As ComboBox = CType(DGV_Action.EditingControl, ComboBox)
                    If Not (comboBox1 Is Nothing) Then
                        comboBox1.DroppedDown = True
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Act_MouseDown
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Action.MouseDown

    ' * Arguments : e = object : 
    '               Columns = MouseEventArgs : 

    ' * Calls Sub  : none

    '*-------------------------------------------
    'selection de la ligne sur laquelle s'est fait le MouseDown using click droit
    '*-------------------------------------------
    'si on detecte un clic droit, on selectionne la ligne 
    '-
    ' **-
    Private Sub FFI_SeeFormat_Act_MouseDown(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.MouseEventArgs)
        ' A right click selects the row under the mouse, so the context menu acts on that row.
        DGV_SelectMouseRight(DGV_Action, Columns)
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_Act_UserDeletingRow
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT DGV_Action.UserDeletingRow

    ' * Arguments : e = object : 
    '               Columns = DataGridViewRowCancelEventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ActionDel

    '*-------------------------------------------
    'Va appeler la sub supprimer action
    '*-------------------------------------------
    'Pas de suppression dans la bdd c'est fait apres validation du bouton OK de la fenetre
    '-
    ' **-
    Private Sub FFI_SeeFormat_Act_UserDeletingRow(ByVal e As System.Object, ByVal Columns As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        ' USER Del in datasource
        Columns.Cancel = True

        ' Call subprogram
        FFI_SeeFormat_ActionDel()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Set_HideCellDataGridViewAction
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : sub FFI_SeeFormat_Act_CellValuePushed
    '               OTF_Action

    ' * Arguments : iFormatRulesAction = FormatRulesAction : 
    '               iRow = Integer : 
    '               bShowCellComboVal = Boolean : 
    '               bShowCellTextVal = Boolean : 

    ' * Calls Sub  : none

    '*-------------------------------------------
    'créer la cellule résultat de DGV_Action, en fonction du FormatRulesAction
    '*-------------------------------------------
    'selon la valeur de FormatRulesAction, 
    '  - la cellule résultat devient une combo, ou un texte editable ou non;
    ' Les arguments Show sont modifiés par référence
    '-
    ' **-
    Private Sub Set_HideCellDataGridViewAction(ByVal iFormatRulesAction As FormatRulesAction, ByVal iRow As Integer, ByRef bShowCellComboVal As Boolean, ByRef bShowCellTextVal As Boolean)
        ' Replaces the result cell of one row according to the action. Temperature actions get a
        ' combo, archive, cycle and protection actions an editable text, and all others a grey
        ' read-only text. iRow must be both grid and table row.
        Try
            ' Rows(iRow) throws when the table has no such row, leaving the cell unchanged.
            Dim TmpSingleDataRow As DataRow = oDataSetMain.Tables(oDS_DataTableNameA).Rows(iRow)

            Select Case iFormatRulesAction

                Case FormatRulesAction.I_SetTemperatureModuleACH, FormatRulesAction.I_SetTemperatureModuleModulEmpty, _
                     FormatRulesAction.I_SetTemperatureModuleChambEmpty, FormatRulesAction.I_SetTemperatureModule

                    Dim TmpDataGridViewComboBoxCell As New DataGridViewComboBoxCell()
                    DGV_Action.Rows(iRow).Cells(DGV_Action_r.Index) = TmpDataGridViewComboBoxCell
                    ' combo obligatoire

                    TmpDataGridViewComboBoxCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                    TmpDataGridViewComboBoxCell.ReadOnly = False
                    TmpDataGridViewComboBoxCell.Style.BackColor = SystemColors.Window

                    ' Every temperature row rebuilds and binds the same oDS_DataTableNameSC_R
                    ' table.
                    Get_FormatColumnCombo(oDS_DataTableNameSC_R, mFormatImportSelected.oKind, True)
                    TmpDataGridViewComboBoxCell.DataSource = oDataSetMain.Tables(oDS_DataTableNameSC_R)
                    TmpDataGridViewComboBoxCell.DisplayMember = ColumnName
                    TmpDataGridViewComboBoxCell.ValueMember = ColumnId
                    TmpDataGridViewComboBoxCell.MaxDropDownItems = 30
                    TmpDataGridViewComboBoxCell.DropDownWidth = Get_ComboWidthFromColumn(oDS_DataTableNameSC_R, ColumnName)
                    bShowCellTextVal = True

                ' These actions take a free text result, so the combo id is dropped on write.
                Case FormatRulesAction.I_MoveAlertIlotToArchive, FormatRulesAction.I_MoveAlertToArchive, _
                     FormatRulesAction.I_CycleCoolingDeviceStart, FormatRulesAction.I_CycleCoolingDeviceStop, _
                     FormatRulesAction.I_DeviceProtectionBreaker, FormatRulesAction.I_DeviceProtectionUnLocked
                    Dim TmpDataGridViewTextBoxCell As New DataGridViewTextBoxCell()
                    DGV_Action.Rows(iRow).Cells(DGV_Action_r.Index) = TmpDataGridViewTextBoxCell
                    TmpDataGridViewTextBoxCell.ReadOnly = False
                    TmpDataGridViewTextBoxCell.Style.BackColor = SystemColors.Window
                    bShowCellComboVal = True

                ' Any other action takes no result, so both values are dropped on write.
                Case Else ' tout les autre car value
                    Dim TmpDataGridViewTextBoxCell As New DataGridViewTextBoxCell()
                    DGV_Action.Rows(iRow).Cells(DGV_Action_r.Index) = TmpDataGridViewTextBoxCell
                    TmpDataGridViewTextBoxCell.ReadOnly = True
                    TmpDataGridViewTextBoxCell.Style.BackColor = SystemColors.Control

                    bShowCellComboVal = True
                    bShowCellTextVal = True

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  OTF_Action
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by :  sub Open
    '                 FFI_SeeFormat_ActionAdd
    '                 FFI_SeeFormat_ActionDel
    '                 tris des actions

    ' * Arguments : none

    ' * Calls Sub  : Set_HideCellDataGridViewAction

    '*-------------------------------------------
    'permet de créer les cellules de DGV_Action, en fonction du FormatRulesAction
    '*-------------------------------------------
    '-
    ' **-
    Private Sub OTF_Action()
        ' Rebuilds the result cell type of every action row and must run after each RowCount
        ' reset. An unset action is passed as 0; its branch depends on which FormatRulesAction
        ' member, if any, has that value.
        Try
            Dim ValA_2 As Integer

            Dim iNumTotalRows As Integer = 0
            For Each TmpSingleDataRow As DataRow In oDataSetMain.Tables(oDS_DataTableNameA).Rows

                If TmpSingleDataRow(ColumnId_refId_firda) IsNot System.DBNull.Value Then
                    ValA_2 = CInt(TmpSingleDataRow(ColumnId_refId_firda))
                Else
                    ValA_2 = 0
                End If

                ' The counter assumes grid row i shows table row i. The False literals fill the
                ' ByRef flags, and their results are dropped.
                Set_HideCellDataGridViewAction(CType(ValA_2, FormatRulesAction), iNumTotalRows, False, False)
                iNumTotalRows = iNumTotalRows + 1
            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ActionAdd
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : Command_ActionAdd_Click
    '               TSMI_ActionAdd_Click

    ' * Arguments : none

    ' * Calls Sub  : OTF_Action


    '*-------------------------------------------
    'Ajout d'une action
    '*-------------------------------------------
    'Ajout d'une action dans la table de travail des actions,
    'passage number_line en négatif, 
    '-
    ' **-
    Private Sub FFI_SeeFormat_ActionAdd()
        Try
            ' New actions get a negative ColumnNumberLine below every one in the root and the
            ' working action tables. Example: lowest -1 in root and -5 in the working table give
            ' -6. With none negative, the new key is -1.
            Dim IntegerNumberMin As Integer = 0
            For Each TmpDataRowTmp As DataRow In oDataSetMain.Tables(oDS_DataTableNameA_Root).Rows
                If CInt(TmpDataRowTmp(ColumnNumberLine)) < IntegerNumberMin Then
                    IntegerNumberMin = CInt(TmpDataRowTmp(ColumnNumberLine))
                End If
            Next
            For Each TmpDataRowTmp As DataRow In oDataSetMain.Tables(oDS_DataTableNameA).Rows
                If CInt(TmpDataRowTmp(ColumnNumberLine)) < IntegerNumberMin Then
                    IntegerNumberMin = CInt(TmpDataRowTmp(ColumnNumberLine))
                End If
            Next
            If IntegerNumberMin > 0 Then
                IntegerNumberMin = -1
            Else
                IntegerNumberMin = IntegerNumberMin - 1
            End If

            Dim TmpNewDataRow As DataRow = oDataSetMain.Tables(oDS_DataTableNameA).NewRow()
            TmpNewDataRow(ColumnNumberLine) = IntegerNumberMin
            TmpNewDataRow(ColumnId_refId_fir) = miIdRuleSelected

            ' The order number is one past the row count of the working table, whatever the rule
            ' of those rows. Example: with 3 rows the new action gets 4 and comes last.
            TmpNewDataRow(ColumnId_ca) = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count + 1

            ' Appended at the end, so the new action's grid row follows its order number.
            oDataSetMain.Tables(oDS_DataTableNameA).Rows.InsertAt(TmpNewDataRow, oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count)
            oDataSetMain.Tables(oDS_DataTableNameA).AcceptChanges()

            DGV_Action.RowCount = 0
            DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count

            ' The new row is selected through the hidden key column, then cell types are reapplied
            ' after the rebuild.
            DGV_SelectLineFromId(IntegerNumberMin.ToString, DGV_Action_id_fira.Index, DGV_Action, -1)
            OTF_Action()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ActionDel
    ' *-------------------------------------------------- 

    ' * Include : FileFormatImportCondAct.vb

    ' * Called by : Command_ActionDel_Click
    '               TSMI_ActionDel_Click
    '               FFI_SeeFormat_Act_UserDeletingRow

    ' * Arguments : none

    ' * Calls Sub  : OTF_Action


    '*-------------------------------------------
    'supprimer une ligne du tableau Action
    '*-------------------------------------------
    'termine le edit, suppression de la ligne dans la table de travail des actions
    '-
    ' **-
    Private Sub FFI_SeeFormat_ActionDel()
        ' EndEdit first, so a pending edit is stored before the selected row is read.
        Try
            DGV_Action.EndEdit()
            Dim selectDataRow As DataRow = DGV_Get_DataRowSelected(DGV_Action, oDS_DataTableNameA, 0)
            If selectDataRow IsNot Nothing Then
                ' The default button is No.
                If oMsg.ShowDialog(oRM.GetString("FFI_msg2"), oRM.GetString("string_d0044"), _
                                    Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button2) _
                    = Windows.Forms.DialogResult.Yes Then
                    ' Rows.Find needs the action table's primary key on ColumnNumberLine.
                    Dim TmpDataRowtoDelete As DataRow = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Find(CInt(selectDataRow(ColumnNumberLine)))

                    TmpDataRowtoDelete.Delete()
                    ' AcceptChanges takes the deleted row out of Rows before the order numbers are
                    ' renumbered and the grid rebuilt.
                    oDataSetMain.Tables(oDS_DataTableNameA).AcceptChanges()

                    'Decrement order action
                    Set_SortDelete(ColumnId_ca, miIdRuleSelected, ColumnId_refId_fir, _
                                   ColumnOrder, oDS_DataTableNameA, False, False)


                    ' The rebuild shows the renumbered order column, and OTF_Action then restores
                    ' cell types.
                    DGV_Action.RowCount = 0
                    DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
                    If DGV_Action.FirstDisplayedCell IsNot Nothing Then
                        DGV_Action.FirstDisplayedCell.Selected = False
                    End If

                    OTF_Action()
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_ActionAdd_Click
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Click

    '*-------------------------------------------
    'click sur le bouton Ajout action
    '*-------------------------------------------
    '-
    ' **-
    Private Sub Command_ActionAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ActionAdd()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_ActionDel_Click
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Click

    '*-------------------------------------------
    'click sur le bouton Supprimer action
    '*-------------------------------------------
    '-
    ' **-
    Private Sub Command_ActionDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ActionDel()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionAdd_Click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ActionAdd


    '*-------------------------------------------
    'choix ajout d'action via menu contextuel
    '*-------------------------------------------
    'ajout d'une action
    '-
    ' **-
    Private Sub TSMI_ActionAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ActionAdd()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionDel_Click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ActionDel


    '*-------------------------------------------
    'choix de suppression d'action via menu contextuel
    '*-------------------------------------------
    'suppression d'une action
    '-
    ' **-
    Private Sub TSMI_ActionDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ActionDel()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionDeleteAll_Click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : none


    '*-------------------------------------------
    'choix de suppression de toutes les actions via menu contextuel
    '*-------------------------------------------
    'Supprime toutes les actions de la règle active
    '-
    ' **-
    Private Sub TSMI_ActionDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If oMsg.ShowDialog(oRM.GetString("FFI_msg3"), oRM.GetString("string_d0044"), _
                               Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, _
                               Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                For i As Integer = 0 To oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count - 1
                    ' The bound is fixed at loop start, so i < Count keeps reads inside the
                    ' shrinking table. Only rows of the selected rule are removed.
                    If i < oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count AndAlso CInt(oDataSetMain.Tables(oDS_DataTableNameA).Rows(i)(ColumnId_refId_fir)) = miIdRuleSelected Then
                        oDataSetMain.Tables(oDS_DataTableNameA).Rows(i).Delete()
                        oDataSetMain.Tables(oDS_DataTableNameA).AcceptChanges()
                        ' The following row has moved into index i, so i steps back to test it.
                        i = i - 1
                    End If
                Next

                ' The grid is rebuilt from what is left of the working action table.
                DGV_Action.RowCount = 0
                DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ConditionActionFirst_up
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : TSMI_ActionFirst_click

    ' * Arguments : none

    ' * Calls Sub  : OTF_Action

    '*-------------------------------------------
    'monter la ligne selectionnée dans la liste DGV_Action en début de tableau
    '*-------------------------------------------
    'selectionnes la ligne dans DGV_Action : 
    'on récupére sa valeur Ref
    'le tableau est refresh : apparition de la nouvelle ligne premiere
    '-
    ' **-
    Private Sub FFI_SeeFormat_ConditionActionFirst_up()
        ' EndEdit first, so a pending edit is stored before the row moves.
        Try
            ' **  Find line currently focused
            DGV_Action.EndEdit()
            Dim CurrentSelectedRowLV As DataRow = DGV_Get_DataRowSelected(DGV_Action, oDS_DataTableNameA, 0)

            If CurrentSelectedRowLV IsNot Nothing Then
                ' The key is kept before sorting so the moved row can be reselected after the grid
                ' is rebuilt.
                Dim numberROW As Integer = CInt(CurrentSelectedRowLV(ColumnNumberLine))

                ' Set_SortFirst rewrites the order numbers of this rule's actions. The grid is
                ' then rebuilt and the cell types reapplied.
                Set_SortFirst(numberROW, ColumnNumberLine, miIdRuleSelected, _
                              ColumnId_refId_fir, _
                              ColumnId_ca, ColumnOrder, oDS_DataTableNameA, False, False)

                ' ** Refresh Listview / formview
                DGV_Action.RowCount = 0
                ' The rebuild drops per-row cells, so OTF_Action runs after the reselect.
                DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
                ' ** Select new line
                DGV_SelectLineFromId(numberROW.ToString, DGV_Action_id_fira.Index, DGV_Action, 0)
                OTF_Action()

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ConditionActionUp_up
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : Command_ActionUp_Click
    '               TSMI_ActionUp_click

    ' * Arguments : none

    ' * Calls Sub  : OTF_Action


    '*-------------------------------------------
    'monter la ligne selectionnée dans la liste DGV_Action d'un cran
    '*-------------------------------------------
    'selectionnes la ligne dans DGV_Action : 
    'on récupére sa valeur Ref
    'le tableau est refresh : apparition de la nouvelle ligne montée
    '-
    ' **-
    Private Sub FFI_SeeFormat_ConditionActionUp_up()
        ' EndEdit first, so a pending edit is stored before the row moves.
        Try
            ' **  Find line currently focused
            DGV_Action.EndEdit()
            Dim CurrentSelectedRowLV As DataRow = DGV_Get_DataRowSelected(DGV_Action, oDS_DataTableNameA, 0)

            ' **
            If CurrentSelectedRowLV IsNot Nothing Then
                ' The key survives the move, while the row index does not, so it is used to
                ' reselect the row.
                Dim numberROW As Integer = CInt(CurrentSelectedRowLV(ColumnNumberLine))

                Set_SortUp(numberROW, ColumnNumberLine, miIdRuleSelected, _
                           ColumnId_refId_fir, _
                           ColumnId_ca, ColumnOrder, oDS_DataTableNameA, False, False, 0, 0)

                ' ** Refresh Listview / formview
                DGV_Action.RowCount = 0
                ' Rebuild follows the sort so every row is asked for again.
                DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
                ' ** Select new line
                DGV_SelectLineFromId(numberROW.ToString, DGV_Action_id_fira.Index, DGV_Action, 0)
                OTF_Action()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ConditionActionDown_down
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : Command_ActionDown_Click
    '               TSMI_ActionDown_click

    ' * Arguments : none

    ' * Calls Sub  : OTF_Action

    '*-------------------------------------------
    'descendre la ligne selectionnée dans la liste DGV_Action d'un cran
    '*-------------------------------------------
    'selectionnes la ligne dans DGV_Action : 
    'on récupére sa valeur Ref
    'le tableau est refresh : apparition de la nouvelle ligne descendue
    '-
    ' **-
    Private Sub FFI_SeeFormat_ConditionActionDown_down()
        ' EndEdit first, so a pending edit is stored before the row moves.
        Try
            ' **  Find line currently focused
            DGV_Action.EndEdit()
            Dim CurrentSelectedRowLV As DataRow = DGV_Get_DataRowSelected(DGV_Action, oDS_DataTableNameA, 0)

            ' **
            If CurrentSelectedRowLV IsNot Nothing Then
                ' The key is kept to reselect the row after the rebuild.
                Dim numberROW As Integer = CInt(CurrentSelectedRowLV(ColumnNumberLine))

                Set_SortDown(numberROW, ColumnNumberLine, miIdRuleSelected, _
                          ColumnId_refId_fir, _
                          ColumnId_ca, ColumnOrder, oDS_DataTableNameA, False, False, 0, 0)

                ' ** Refresh Listview / formview
                DGV_Action.RowCount = 0
                ' Rebuild follows the sort so every row is asked for again.
                DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
                ' ** Select new line
                DGV_SelectLineFromId(numberROW.ToString, DGV_Action_id_fira.Index, DGV_Action, 0)
                OTF_Action()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  FFI_SeeFormat_ConditionActionLast_up
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : TSMI_ActionLast_click

    ' * Arguments : none

    ' * Calls Sub  : OTF_Action

    '*-------------------------------------------
    'repousser la ligne selectionnée en fin de tableau
    '*-------------------------------------------
    'selectionnes la ligne dans DGV_Action, récupére sa valeur Ref
    'le tableau est refresh : apparition de la nouvelle ligne au dernier rang
    '-
    ' **-
    Private Sub FFI_SeeFormat_ConditionActionLast_up()
        ' EndEdit first, so a pending edit is stored before the row moves.
        Try
            ' **  Find line currently focused
            DGV_Action.EndEdit()
            Dim CurrentSelectedRowLV As DataRow = DGV_Get_DataRowSelected(DGV_Action, oDS_DataTableNameA, 0)

            ' **
            If CurrentSelectedRowLV IsNot Nothing Then
                ' The key is kept to reselect the row once it is last.
                Dim numberROW As Integer = CInt(CurrentSelectedRowLV(ColumnNumberLine))

                Set_SortLast(numberROW, ColumnNumberLine, miIdRuleSelected, _
                            ColumnId_refId_fir, _
                           ColumnId_ca, ColumnOrder, oDS_DataTableNameA, False, False)

                ' ** Refresh Listview / formview
                DGV_Action.RowCount = 0
                ' Rebuild follows the sort so every row is asked for again.
                DGV_Action.RowCount = oDataSetMain.Tables(oDS_DataTableNameA).Rows.Count
                ' ** Select new line
                DGV_SelectLineFromId(numberROW.ToString, DGV_Action_id_fira.Index, DGV_Action, 0)
                OTF_Action()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfSoft, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_ActionUp_Click
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Click

    '*-------------------------------------------
    'Appelle la sub FFI_SeeFormat_ConditionActionUp_up, monter la ligne selectionnée d'un cran
    '*-------------------------------------------
    '-
    ' **-
    Private Sub Command_ActionUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionActionUp_up()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  Command_ActionDown_Click
    ' *-------------------------------------------------- 

    ' * Called by : EVENT Click

    '*-------------------------------------------
    'Appelle la sub FFI_SeeFormat_ConditionActionDown_down, descendre la ligne selectionnée d'un cran
    '*-------------------------------------------
    '-
    ' **-
    Private Sub Command_ActionDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionActionDown_down()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionFirst_click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ConditionActionFirst_up


    '*-------------------------------------------
    'Appelle la sub FFI_SeeFormat_ConditionActionFirst_up, monter la ligne selectionnée dans la liste DGV_Action en début de tableau
    '*-------------------------------------------
    '-
    ' **-
    Private Sub TSMI_ActionFirst_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionActionFirst_up()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionUp_click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ConditionActionUp_up


    '*-------------------------------------------
    'Appelle la sub FFI_SeeFormat_ConditionActionUp_up, monter la ligne selectionnée dans la liste DGV_Action d'un cran
    '*-------------------------------------------
    '-
    ' **-
    Private Sub TSMI_ActionUp_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionActionUp_up()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionDown_click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ConditionActionDown_down


    '*-------------------------------------------
    'Appelle la sub FFI_SeeFormat_ConditionActionDown_down, descendre la ligne selectionnée dans la liste DGV_Action d'un cran
    '*-------------------------------------------
    '-
    ' **-
    Private Sub TSMI_ActionDown_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionActionDown_down()
    End Sub

    ' *-------------------------------------------------- 
    ' * SUB :  TSMI_ActionLast_click
    ' *-------------------------------------------------- 

    ' * Include : 

    ' * Called by : EVENT Click

    ' * Arguments : sender = object : 
    '               e = EventArgs : 

    ' * Calls Sub  : FFI_SeeFormat_ConditionActionLast_up


    '*-------------------------------------------
    'Appelle la sub FFI_SeeFormat_ConditionActionLast_up, repousser la ligne selectionnée en fin de tableau
    '*-------------------------------------------
    '-
    ' **-
    Private Sub TSMI_ActionLast_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FFI_SeeFormat_ConditionActionLast_up()
    End Sub
#End Region
End Class
End Namespace
