' Edits the ordered list of import rules for one import format in a modal dialog. Open wires the
' handlers, labels and sizes the form, and shows it. The grid holds no values itself: it reads and
' writes the working rule tables in oDataSetMain by row position. Each rule owns condition rows
' and action rows in two more working tables, linked by rule id. OK copies the three working
' tables over their committed counterparts, while Cancel or any other close rebuilds the working
' tables from those committed copies, so edits survive only an OK. A click on the detail cell
' hands one rule's rows to a FormatImportForm through two scratch tables.
Imports System.Reflection
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class FormatImportRulesForm
    'Variables globales
    Private intScaleMaxWidth As Integer
    ''' <summary>
    ''' Width and height are handed to Set_ScaleVariableForm in SetFormPreference and then used as
    ''' both the opening size and the minimum size, so they only hold meaningful values after that
    ''' call.
    ''' </summary>
    Private intScaleMaxHeight As Integer
    ''' <summary>
    ''' Format whose rules are edited; its name titles the form, its iIdFormat is stamped on each
    ''' new rule, and it is passed on to the detail form.
    ''' </summary>
    Private m_pFormatImportSelected As FormatImport
    ''' <summary>
    ''' Result of the dialog as this code sees it. It stays None unless OK_Click passes validation,
    ''' and Form_Closing reads it to decide whether to roll back the working tables.
    ''' </summary>
    Private m_pDialogResult As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
    'Handle du formulaire parent
    Public oHandleParent As IntPtr
#Region "New"
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()


    End Sub
#End Region
#Region "Public Sub"
    ''' <summary>
    ''' Shows the dialog modally and sets bUpdated to True only when it closed through a successful
    ''' OK. It never sets it to False, so the caller must start it at False. The working rule tables
    ''' must already be filled before the call, since the grid row count is taken from them.
    ''' </summary>
    Public Sub Open(ByVal strFormatImportSelected As FormatImport, ByRef bUpdated As Boolean)
        Try

            'Sauvegardes des données
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Variable.Plugin_GesFine), Variable.Flag_Plugin_SuspendSave, Variable.Sub_Set_Suspend, _
                                    New Object() {[oRM].GetString("divers_keyy5"), True})

            'Pour ne pas que le DGV rafraichisse les cellules avant la fin du remplissage (pour ne pas remplir des champs vide dans les tables lié, les objets se déclenchent au moment de la sélection d'une ligne dans le DataGridView)
            Dim tDataGridView As Type = Me.RulesGrid.GetType()
            ' DoubleBuffered is a protected member of DataGridView, so it can only be switched on
            ' from outside through reflection; painting is then composed off screen before being
            ' shown.
            Dim pDGV_DoubleBuffered As PropertyInfo
            pDGV_DoubleBuffered = tDataGridView.GetProperty("DoubleBuffered", BindingFlags.NonPublic Or BindingFlags.Instance)
            pDGV_DoubleBuffered.SetValue(Me.RulesGrid, True, Nothing)


            'Variable du plugin
            m_pFormatImportSelected = strFormatImportSelected

            'Initialisation et formatage du formulaire
            SetFormAction_BeforeLaunch()
            ' SetFormPreference must run before the grid and form are sized below, because it is
            ' where the two size fields get their values.
            SetFormInitialize(Me)
            SetFormPreference(Me)

            ' Setting the count to zero first discards every cached cell, so the grid asks
            ' CellValueNeeded again for each row even when the count is unchanged.
            Me.RulesGrid.RowCount = 0
            Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count
            ' Clears the automatic selection of the first cell so no rule appears selected when
            ' the dialog opens.
            If Not Me.RulesGrid.FirstDisplayedCell Is Nothing Then Me.RulesGrid.FirstDisplayedCell.Selected = False

            ' Forcer la largeur et la hauteur  
            Me.Size = New Size(intScaleMaxWidth, intScaleMaxHeight)

            'Mise en focus du formulaire courant sur le bouton Cancel
            Me.CancelButton.Select()

            'Focalise
            Me.TopMost = True

            'Puis on lance le formulaire dans le contexte voulu.
            Me.ShowDialog()

            'Si tout s'est bien passé, le form est sauvegardé avec le bouton OK
            If Me.m_pDialogResult = Windows.Forms.DialogResult.OK Then
                ' bUpdated is ByRef, so this is how the caller learns that the committed tables
                ' now hold the edits.
                bUpdated = True
            End If

        Catch ex As Exception
            ' Clearing this shared flag also lets CellToolTipTextNeeded build tooltips again,
            ' since it does nothing while the flag is set.
            SharedContext.IsRunning = False
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#Region "Private Sub"

    'Action avant le lancement du formulaire
    Private Sub SetFormAction_BeforeLaunch()
        ' Every handler of this form is wired here instead of with Handles clauses, so without
        ' this call before ShowDialog no button, menu or grid event would reach its code. The
        ' Created check keeps a form whose window already exists from getting each handler a
        ' second time.
        Try
            If Not Me.Created Then

                ' Attache les gestionnaires d'événements du formulaire
                AddHandler MyBase.Load, AddressOf Form_Load
                AddHandler MyBase.Shown, AddressOf Form_Shown
                AddHandler MyBase.FormClosing, AddressOf Form_Closing
                AddHandler MyBase.FormClosed, AddressOf Form_Closed

                AddHandler OkButton.Click, AddressOf OK_Click
                AddHandler CancelButton.Click, AddressOf Cancel_Click

                ' These grid events connect the grid to the data tables: values are read and
                ' written cell by cell instead of through data binding.
                AddHandler RulesGrid.CellValueNeeded, AddressOf DGV_Rule_CellValueNeeded
                AddHandler RulesGrid.CellValuePushed, AddressOf DGV_Rule_CellValuePushed
                AddHandler RulesGrid.CellToolTipTextNeeded, AddressOf DGV_Rule_CellToolTipTextNeeded
                AddHandler RulesGrid.CellClick, AddressOf DGV_Rule_CellClick
                AddHandler RulesGrid.MouseDown, AddressOf DGV_Rule_MouseDown
                ' A row deletion started from the grid is routed to the same confirmed delete as
                ' the button.
                AddHandler RulesGrid.UserDeletingRow, AddressOf DGV_Rule_UserDeletingRow

                AddHandler AddRuleButton.Click, AddressOf Btn_RuleAdd_Click
                AddHandler DeleteRuleButton.Click, AddressOf Btn_RuleDel_Click
                AddHandler MoveUpButton.Click, AddressOf Btn_RuleUp_Click
                AddHandler MoveDownButton.Click, AddressOf Btn_RuleDown_Click

                ' The context menu adds First, Last and Delete All, which have no toolbar button.
                AddHandler FirstMenuItem.Click, AddressOf TSMI_RuleFirst_Click
                AddHandler UpMenuItem.Click, AddressOf TSMI_RuleUp_Click
                AddHandler DownMenuItem.Click, AddressOf TSMI_RuleDown_Click
                AddHandler LastMenuItem.Click, AddressOf TSMI_RuleLast_Click
                AddHandler AddMenuItem.Click, AddressOf TSMI_RuleAdd_Click
                AddHandler DeleteMenuItem.Click, AddressOf TSMI_RuleDelete_Click
                AddHandler DeleteAllMenuItem.Click, AddressOf TSMI_RuleDeleteAll_Click

            End If
        Catch e As Exception
            [oMsg].ShowDialog(e.Message & Environment.NewLine & e.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    'Initialisation
    Private Function SetFormInitialize(ByVal myForm As FormatImportRulesForm) As Boolean
        ' Sets the title from a resource format string filled with the upper-cased format name,
        ' then the captions. It returns False instead of raising if any lookup fails.
        Try
            myForm.Text = String.Format([oRM].GetString("frm_fir_keytitle"), m_pFormatImportSelected.stName.ToUpper)

            myForm.OkButton.Text = "divers_keycancel2" & [oRM].GetString("divers_keyok")
            myForm.CancelButton.Text = "divers_keycancel2" & [oRM].GetString("divers_keycancel")

            myForm.AddRuleButton.Text = [oRM].GetString("divers_keyadd")
            myForm.DeleteRuleButton.Text = [oRM].GetString("divers_keydel")
            myForm.MoveUpButton.Text = [oRM].GetString("divers_keyup")
            myForm.MoveDownButton.Text = [oRM].GetString("divers_keydown")
            myForm.SequenceColumn.HeaderText = [oRM].GetString("frm_fir_keyaction")
            myForm.FieldColumn.HeaderText = [oRM].GetString("frm_fir_keysource")
            myForm.DetailColumn.HeaderText = [oRM].GetString("frm_fir_keycondition")

            myForm.FirstMenuItem.Text = [oRM].GetString("divers_keyfirst")
            myForm.UpMenuItem.Text = [oRM].GetString("divers_keyup")
            myForm.DownMenuItem.Text = [oRM].GetString("divers_keydown")
            myForm.LastMenuItem.Text = [oRM].GetString("divers_keylast")
            myForm.AddMenuItem.Text = [oRM].GetString("divers_keyadd")
            myForm.DeleteMenuItem.Text = [oRM].GetString("divers_keydel")
            myForm.DeleteAllMenuItem.Text = [oRM].GetString("macro_keydeleteall")

            ' These three assignments run after the earlier header captions, so they decide which
            ' column headers are shown.
            myForm.SequenceColumn.HeaderText = [oRM].GetString("frm_cif_keyformatcolumn")
            myForm.FieldColumn.HeaderText = [oRM].GetString("frm_fir_keysource")
            myForm.DetailColumn.HeaderText = [oRM].GetString("frm_fir_keydestination")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function SetFormPreference(ByVal myForm As FormatImportRulesForm) As Boolean
        ' Applies the shared icon and font, scales the panels and then the form from a 600 by 450
        ' base, and finally sets the button and menu images and the grid colours.
        Try
            myForm.Icon = oIconLogoGesFine
            myForm.Font = oFontMain

            'Formatage du panel
            Set_ScalePanel(myForm, myForm.Controls, Nothing)

            ' Set_ScaleVariableForm receives the two size fields; Open and Form_Load read them
            ' afterwards for the opening size and the minimum size.
            Set_ScaleVariableForm(myForm, 600, 450, intScaleMaxWidth, intScaleMaxHeight)

            myForm.AddRuleButton.Image = oIcon.ImageList_generic.Images(Variable.Image_KeyAdd)
            myForm.DeleteRuleButton.Image = oIcon.ImageList_generic.Images(Variable.Image_KeyDel)
            myForm.MoveUpButton.Image = oIcon.ImageList_nav.Images(Variable.Image_KeyMoveUp)
            myForm.MoveDownButton.Image = oIcon.ImageList_nav.Images(Variable.Image_KeyMoveDown)

            myForm.AddMenuItem.Image = oIcon.ImageList_generic.Images(Variable.Image_KeyAdd)
            myForm.DeleteMenuItem.Image = oIcon.ImageList_generic.Images(Variable.Image_KeyDel)
            myForm.FirstMenuItem.Image = oIcon.ImageList_nav.Images(Variable.Image_KeyMoveFirst)
            myForm.UpMenuItem.Image = oIcon.ImageList_nav.Images(Variable.Image_KeyMoveUp)
            myForm.DownMenuItem.Image = oIcon.ImageList_nav.Images(Variable.Image_KeyMoveDown)
            myForm.LastMenuItem.Image = oIcon.ImageList_nav.Images(Variable.Image_KeyMoveLast)

            myForm.RulesGrid.BackgroundColor = GesFineColor.ColorBackDark
            myForm.RulesGrid.ForeColor = GesFineColor.ColorText
            myForm.RulesGrid.EditMode = DataGridViewEditMode.EditOnEnter
            ' Row height is read from the reference XML document under the grid row size key
            ' instead of being set here.
            myForm.RulesGrid.RowTemplate.Height = GetXml_KeyInteger(XmlDocReference, Variable.XmlRowSizeDGV, String.Empty)

            ' The sequence column gets the system control colour, and its header and cells are
            ' centred.
            myForm.SequenceColumn.DefaultCellStyle.BackColor = System.Drawing.SystemColors.Control
            myForm.SequenceColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            myForm.SequenceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            myForm.DetailColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Action au lancement du formulaire
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The minimum size equals the scaled opening size, so the user can enlarge the dialog but
        ' not shrink it below the size Open gave it.
        Try
            ' Force une hauteur minimale  
            Me.MinimumSize = New Size(intScaleMaxWidth, intScaleMaxHeight)

            ' The help file path is read from the reference XML document; then the plugin's
            ' help-context entry is called with True.
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, Variable.XmlHelp, String.Empty)

            'Appel du context pour lire l'aide enregistrée
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, Variable.Plugin_GesFine), Variable.Flag_Plugin_SuspendSave, Variable.Sub_Set_HelpContext, _
                                    New Object() {True})
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Open sets TopMost just before ShowDialog. Dropping it once the form is shown brings the
    ''' dialog to the front without keeping it above other windows afterwards.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub
    Private Sub Form_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            ' Any close other than OK rebuilds the working tables from the committed copies, as
            ' Cancel does.
            If Me.m_pDialogResult <> Windows.Forms.DialogResult.OK Then
                Restore_WorkingTables()
            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
        ' CloseFormTopMost runs outside the Try, so it is reached even if the rollback failed;
        ' Form_Closed calls it again with False.
        CloseFormTopMost(sender, Me.oHandleParent, True)
    End Sub
    Private Sub Form_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        CloseFormTopMost(sender, Me.oHandleParent, False)
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' EndEdit first commits the cell being typed in, which raises CellValuePushed and stores
        ' the value, so the check below sees it.
        Try
            'Récupère la saisie
            Me.RulesGrid.EndEdit()

            'Vérifie que chaque règle a une valeur saisie
            Dim bStepx As Boolean = True

            ' Validation stops at the first rule whose source field is null or empty. One warning
            ' is shown, and the dialog stays open with nothing committed.
            For Each myRow As DataRow In oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows
                If myRow(Variable.FieldAff_Select_Rule_f_d_keysource) Is DBNull.Value OrElse myRow(Variable.FieldAff_Select_Rule_f_d_keysource).ToString = String.Empty Then
                    [oMsg].ShowDialog([oRM].GetString("frm_fir_msgkeyconditionerror"), [oRM].GetString("divers_keywarning"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    bStepx = False
                    Exit For
                End If
            Next

            If bStepx Then
                ' Each committed table is emptied and then merged from its working table, so after
                ' OK the committed copies hold the working rules, conditions and actions.
                oDataSetMain.Tables(Variable.TableMod_Select_Rule).Clear()
                oDataSetMain.Tables(Variable.TableMod_Select_Rule).Merge(oDataSetMain.Tables(Variable.TableAff_Select_Rule))

                oDataSetMain.Tables(Variable.TableMod_Select_Rule_Type).Clear()
                oDataSetMain.Tables(Variable.TableMod_Select_Rule_Type).Merge(oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type))

                oDataSetMain.Tables(Variable.TableMod_Select_Rule_CompTypes).Clear()
                oDataSetMain.Tables(Variable.TableMod_Select_Rule_CompTypes).Merge(oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes))

                ' The result must be set before Close, because Form_Closing reads it and would
                ' otherwise roll the working tables back.
                Me.m_pDialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>Rebuilds the working tables from the committed copies (Cancel, or any close other than OK).</summary>
    Private Sub Restore_WorkingTables()
        ' Mirrors the commit in OK_Click in the opposite direction. Each working table is emptied
        ' and refilled from its committed copy, discarding adds, edits, moves and deletions made
        ' since the last commit.
        oDataSetMain.Tables(Variable.TableAff_Select_Rule).Clear()
        oDataSetMain.Tables(Variable.TableAff_Select_Rule).Merge(oDataSetMain.Tables(Variable.TableMod_Select_Rule))

        oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Clear()
        oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Merge(oDataSetMain.Tables(Variable.TableMod_Select_Rule_Type))

        oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Clear()
        oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Merge(oDataSetMain.Tables(Variable.TableMod_Select_Rule_CompTypes))
    End Sub
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Restoring here and then closing leaves the result at None, so Form_Closing restores
            ' from the same committed copies once more before the window closes.
            Restore_WorkingTables()

            Me.Close()
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Action du DGV des Règles
    Private Sub DGV_Rule_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        ' Supplies each cell from the working rule table row at the same position, so grid order
        ' is table row order. Indexes past the end of the table get no value, which covers any
        ' moment when the row count and the table are out of step.
        Dim myRow As DataRow
        Dim FilterRowsCa As DataRow()
        Dim FilterRowsF_D As DataRow()

        Try
            If Not oDataSetMain.Tables(Variable.TableAff_Select_Rule) Is Nothing Then
                If e.RowIndex < oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count Then
                    myRow = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows(e.RowIndex)
                    Select Case e.ColumnIndex
                        Case Me.SequenceColumn.Index
                            e.Value = myRow(Variable.FieldAff_Select_Rule_s_keyaction).ToString
                        Case Me.FieldColumn.Index
                            ' A null source leaves the cell empty instead of showing text for
                            ' DBNull.
                            If Not myRow(Variable.FieldAff_Select_Rule_f_d_keysource) Is DBNull.Value Then
                                e.Value = myRow(Variable.FieldAff_Select_Rule_f_d_keysource).ToString
                            End If
                        Case Me.DetailColumn.Index
                            ' Conditions and actions are matched to the rule by its id through a
                            ' numeric filter expression. Only their counts are shown in the cell;
                            ' the full text goes to the tooltip.
                            FilterRowsCa = oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & CInt(myRow(Variable.FieldAff_Select_Rule_id_keyformatrule)))
                            FilterRowsF_D = oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & CInt(myRow(Variable.FieldAff_Select_Rule_id_keyformatrule)))

                            If FilterRowsCa.Length > 0 OrElse FilterRowsF_D.Length > 0 Then
                                ' Example: a rule with 2 conditions and no actions takes the
                                ' middle branch and shows 2 in the condition part, while the
                                ' action part has no count. With 2 conditions and 3 actions, the
                                ' last branch shows both counts. With neither, the resource text
                                ' for no condition is shown.
                                If FilterRowsCa.Length = 0 AndAlso FilterRowsF_D.Length > 0 Then
                                    e.Value = "frm_fir_keysource2" & SpaceEx(5) & "frm_fir_keycondition2" & SpaceEx(5) & _
                                              "frm_fir_keysource3" & FilterRowsF_D.Length & "frm_fir_keydestination2"
                                ElseIf FilterRowsCa.Length > 0 AndAlso FilterRowsF_D.Length = 0 Then
                                    e.Value = "frm_fir_keysource3" & FilterRowsCa.Length & "frm_fir_keydestination2" & SpaceEx(5) & _
                                         "frm_fir_keycondition2" & SpaceEx(5) & "frm_fir_keysource2"
                                Else
                                    e.Value = "frm_fir_keysource3" & FilterRowsCa.Length & "frm_fir_keydestination2" & SpaceEx(5) & _
                                          "frm_fir_keycondition2" & SpaceEx(5) & "frm_fir_keysource3" & FilterRowsF_D.Length & "frm_fir_keydestination2"
                                End If
                            Else
                                e.Value = [oRM].GetString("frm_fir_keyconditionnone3")
                            End If
                        ' The id columns let CellValuePushed and the move code find a rule by id
                        ' instead of by position.
                        Case Me.ImportIdColumn.Index
                            e.Value = myRow(Variable.FieldAff_Select_Rule_id_keyformat).ToString
                        Case Me.RuleIdColumn.Index
                            e.Value = myRow(Variable.FieldAff_Select_Rule_id_keyformatrule).ToString
                    End Select
                End If
            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub DGV_Rule_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            ' Only edits to the source column are written back; values pushed for any other column
            ' are ignored.
            If e.RowIndex >= 0 Then
                Dim bCellUpdating As Boolean = False
                Dim strCellValue As String = String.Empty
                Dim iId_ke_keyformatrule As Integer
                Dim myRowUpdate As DataRow

                If e.ColumnIndex = Me.FieldColumn.Index Then
                    strCellValue = e.Value.ToString
                    bCellUpdating = True
                End If

                If bCellUpdating Then
                    ' The rule is located by the id shown in the id column through Rows.Find,
                    ' which needs a primary key on the working rule table. If no row has that id,
                    ' nothing is written.
                    iId_ke_keyformatrule = CType(Me.RulesGrid.Rows(e.RowIndex).Cells(Me.RuleIdColumn.Index).Value, Integer)
                    myRowUpdate = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Find(iId_ke_keyformatrule)

                    If Not myRowUpdate Is Nothing Then
                        myRowUpdate.BeginEdit()

                        ' An empty edit keeps the previous source value, so a source that has been
                        ' set cannot be cleared from the grid.
                        If Not strCellValue = String.Empty Then
                            myRowUpdate(Variable.FieldAff_Select_Rule_f_d_keysource) = strCellValue
                        End If

                        myRowUpdate.EndEdit()
                        ' AcceptChanges leaves the row Unchanged, as every edit in this form does;
                        ' only the Clear and Merge on OK or Cancel decide what is kept.
                        myRowUpdate.AcceptChanges()

                    End If
                End If

            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub DGV_Rule_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        Dim myRow As DataRow
        Dim FilterRowsCa As DataRow()
        Dim FilterRowsF_D As DataRow()
        Try
            ' No tooltip is set while the shared running flag is set, outside the detail column,
            ' or for indexes outside the table. It is also left unset when the rule has neither
            ' conditions nor actions.
            If Not SharedContext.IsRunning AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.DetailColumn.Index AndAlso Not oDataSetMain.Tables(Variable.TableAff_Select_Rule) Is Nothing AndAlso e.RowIndex < oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count Then
                myRow = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows(e.RowIndex)
                FilterRowsCa = oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & CInt(myRow(Variable.FieldAff_Select_Rule_id_keyformatrule)))
                FilterRowsF_D = oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & CInt(myRow(Variable.FieldAff_Select_Rule_id_keyformatrule)))
                If FilterRowsCa.Length > 0 OrElse FilterRowsF_D.Length > 0 Then
                    e.ToolTipText = Get_FormatRulesLabel(FilterRowsCa, FilterRowsF_D)
                End If
            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "divers_keyerror", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub DGV_Rule_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim myForm As FormatImportForm
        Try
            ' Only a click on the detail cell of a real row opens the detail form.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.DetailColumn.Index Then
                Dim myRow_c As DataRow
                Dim myRow_a As DataRow
                Dim aParmsTmp() As Object
                Dim FilterRowsCa As DataRow()
                Dim FilterRowsF_D As DataRow()
                Dim strNameCol As String
                Dim iIdCol As Integer

                ' The two scratch tables are created on first use as schema-only clones of the
                ' working condition and action tables, and emptied on later clicks, so they never
                ' keep rows from a rule clicked earlier.
                If oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_Type) Is Nothing Then
                    Dim myTable As DataTable = oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Clone
                    myTable.TableName = Variable.TableModAff_SortSelected_Rule_Type
                    oDataSetMain.Tables.Add(myTable)
                Else
                    oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_Type).Clear()
                End If

                If oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_CompTypes) Is Nothing Then
                    Dim myTable As DataTable = oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Clone
                    myTable.TableName = Variable.TableModAff_SortSelected_Rule_CompTypes
                    oDataSetMain.Tables.Add(myTable)
                Else
                    oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_CompTypes).Clear()
                End If

                ' The id is read from the table row at the clicked index, which matches the grid
                ' row because the grid shows the table in order.
                iIdCol = CInt(oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows(e.RowIndex).Item(Variable.FieldAff_Select_Rule_id_keyformatrule))

                FilterRowsCa = oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & iIdCol)

                ' A DataRow cannot belong to two tables, so each matching row's values are copied
                ' through ItemArray into a new row of the scratch table.
                For Each myRow_c In FilterRowsCa
                    aParmsTmp = myRow_c.ItemArray
                    myRow_a = oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_Type).NewRow
                    myRow_a.ItemArray = aParmsTmp
                    oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_Type).Rows.Add(myRow_a)
                Next

                ' Action rows of the same rule are copied into the second scratch table the same
                ' way.
                FilterRowsF_D = oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & iIdCol)

                For Each myRow_f As DataRow In FilterRowsF_D
                    aParmsTmp = myRow_f.ItemArray
                    myRow_a = oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_CompTypes).NewRow
                    myRow_a.ItemArray = aParmsTmp
                    oDataSetMain.Tables(Variable.TableModAff_SortSelected_Rule_CompTypes).Rows.Add(myRow_a)
                Next

                myForm = New FormatImportForm
                myForm.oHandleParent = Me.Handle

                ' The name handed to the detail form is the source value when that cell has one,
                ' and the sequence number otherwise.
                strNameCol = Me.RulesGrid.Rows(e.RowIndex).Cells(Me.SequenceColumn.Index).Value.ToString
                If Not Me.RulesGrid.Rows(e.RowIndex).Cells(Me.FieldColumn.Index).Value Is Nothing Then
                    strNameCol = Me.RulesGrid.Rows(e.RowIndex).Cells(Me.FieldColumn.Index).Value.ToString
                End If

                myForm.Open(m_pFormatImportSelected, iIdCol, strNameCol)
                myForm.Dispose()

            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub DGV_Rule_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Every mouse press on the grid is passed to DGV_SelectMouseRight with the grid and the
        ' event arguments.
        DGV_SelectMouseRight(Me.RulesGrid, e)
    End Sub
    Private Sub DGV_Rule_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        ' The grid's own row removal is cancelled because its rows only mirror the table. The
        ' table-side delete, with its confirmation and child-row cleanup, runs instead.
        e.Cancel = True
        Btn_RuleDel_Click()
    End Sub

    'Création des Règles
    Private Function Get_FormatRulesLabel(ByVal FilterRowscondition As DataRow(), ByVal FilterRowsAction As DataRow()) As String

        ' Builds the tooltip text: one indented line for each condition, holding the column label,
        ' the operator label and the operand, then one line for each action in the same form. The
        ' operand is empty for the listed codes, another column's label for code 1 in conditions
        ' or code 3 in actions, and otherwise the literal value, bare when numeric, quoted when
        ' not, or the empty-value label when null.
        Dim strConditionChunked As String
        Dim strDestinationChunked As String
        Dim strConditionAll As String
        Dim strActionAll As String
        Dim strMsgAll As String
        Dim myRow_c As DataRow
        Dim myRow_f As DataRow

        Try
            strConditionAll = String.Empty
            For Each myRow_c In FilterRowscondition
                Select Case CInt(myRow_c(Variable.FieldAff_Select_Rule_Type_ConType))
                    ' These operator codes take no operand, so only the column and the operator
                    ' are shown.
                    Case 5, 17, 18, 20, 21
                        strConditionChunked = String.Empty
                    Case 1
                        If Not myRow_c(Variable.FieldAff_Select_Rule_Type_RefC) Is DBNull.Value Then
                            strConditionChunked = SpaceEx(1) & "divers_keyequalas" & Get_FormatRuleColumnLabel(CType(myRow_c(Variable.FieldAff_Select_Rule_Type_RefC), FormatColumn)) & "divers_keyequalas2"
                        Else
                            strConditionChunked = String.Empty
                        End If
                    Case Else
                        If Not myRow_c(Variable.FieldAff_Select_Rule_Type_ValF) Is DBNull.Value Then
                            ' Example: a value of 12 becomes a space and 12, while abc becomes a
                            ' space and abc between Char_Quote characters.
                            If IsNumericEx(myRow_c(Variable.FieldAff_Select_Rule_Type_ValF).ToString) Then
                                strConditionChunked = SpaceEx(1) & myRow_c(Variable.FieldAff_Select_Rule_Type_ValF).ToString
                            Else
                                strConditionChunked = SpaceEx(1) & Variable.Char_Quote & myRow_c(Variable.FieldAff_Select_Rule_Type_ValF).ToString & Variable.Char_Quote
                            End If
                        Else
                            strConditionChunked = SpaceEx(1) & "divers_keyequalas" & [oRM].GetString("divers_keyempty") & "divers_keyequalas2"
                        End If
                End Select

                ' Each condition line is a line break, five spaces, the column label between the
                ' two equal-as markers, a space, the operator label and the operand chunk.
                strConditionAll &= Environment.NewLine & SpaceEx(5) & "divers_keyequalas" & Get_FormatRuleColumnLabel(CType(myRow_c(Variable.FieldAff_Select_Rule_Type_id_ke_keyformatcolumn), FormatColumn)) & "divers_keyequalas2" & _
                    SpaceEx(1) & Get_FormatRuleOperatorLabel(CType(myRow_c(Variable.FieldAff_Select_Rule_Type_ConType), FormatRulesOperator)) & strConditionChunked
            Next

            If Not strConditionAll = String.Empty Then
                ' Each line was prefixed by Environment.NewLine, two characters on Windows;
                ' removing them drops the break before the first line.
                strConditionAll = strConditionAll.Substring(2)
            End If

            strActionAll = String.Empty
            For Each myRow_f In FilterRowsAction
                Select Case CInt(myRow_f(Variable.FieldAff_Select_Rule_CompTypes_ComType))
                    ' The action codes listed here take no operand.
                    Case 2, 11, 12, 13, 17, 18
                        strDestinationChunked = String.Empty
                    Case 3
                        If Not myRow_f(Variable.FieldAff_Select_Rule_CompTypes_RefD) Is DBNull.Value Then
                            strDestinationChunked = SpaceEx(1) & "divers_keyequalas" & Get_FormatRuleColumnLabel(CType(myRow_f(Variable.FieldAff_Select_Rule_CompTypes_RefD), FormatColumn)) & "divers_keyequalas2"
                        Else
                            strDestinationChunked = String.Empty
                        End If
                    Case Else
                        If Not myRow_f(Variable.FieldAff_Select_Rule_CompTypes_ValD) Is DBNull.Value Then
                            If IsNumericEx(myRow_f(Variable.FieldAff_Select_Rule_CompTypes_ValD).ToString) Then
                                strDestinationChunked = SpaceEx(1) & myRow_f(Variable.FieldAff_Select_Rule_CompTypes_ValD).ToString
                            Else
                                strDestinationChunked = SpaceEx(1) & Variable.Char_Quote & myRow_f(Variable.FieldAff_Select_Rule_CompTypes_ValD).ToString & Variable.Char_Quote
                            End If
                        Else
                            strDestinationChunked = SpaceEx(1) & "divers_keyequalas" & [oRM].GetString("divers_keyempty") & "divers_keyequalas2"
                        End If
                End Select

                ' Action lines use the same layout, with the action label in place of the operator
                ' label.
                strActionAll &= Environment.NewLine & SpaceEx(5) & "divers_keyequalas" & Get_FormatRuleColumnLabel(CType(myRow_f(Variable.FieldAff_Select_Rule_CompTypes_id_ke_keyformatcolumn), FormatColumn)) & "divers_keyequalas2" & _
                  SpaceEx(1) & Get_FormatRuleActionLabel(CType(myRow_f(Variable.FieldAff_Select_Rule_CompTypes_ComType), FormatRulesAction)) & strDestinationChunked
            Next

            If Not strActionAll = String.Empty Then
                strActionAll = strActionAll.Substring(2)
            End If

            strMsgAll = String.Empty

            ' Headers depend on which parts exist. Both parts get a condition header and a
            ' destination header, actions alone get the second destination header, and conditions
            ' alone get the condition header. With neither part, the result is empty.
            If strConditionAll <> String.Empty AndAlso strActionAll <> String.Empty Then
                strMsgAll = [oRM].GetString("frm_fir_keysourcetooltip") & _
                   Environment.NewLine & strConditionAll & _
                Environment.NewLine & [oRM].GetString("frm_fir_keydestinationtooltip") & _
                 Environment.NewLine & strActionAll

            ElseIf strConditionAll = String.Empty AndAlso strActionAll <> String.Empty Then
                strMsgAll = [oRM].GetString("frm_fir_keydestinationtooltip2") & Environment.NewLine & strActionAll
            ElseIf strConditionAll <> String.Empty AndAlso strActionAll = String.Empty Then
                strMsgAll = [oRM].GetString("frm_fir_keysourcetooltip") & Environment.NewLine & strConditionAll
            End If

            Return strMsgAll
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "divers_keyerror", MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On error the message is shown and an empty tooltip is returned.
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Appends a rule at the end with a new negative id, kept apart from any positive id. Its
    ''' sequence is the row count plus one.
    ''' </summary>
    Private Sub Btn_RuleAdd_Click()

        Dim myRowAdd As DataRow
        Dim iid_maxvalue As Integer

        Try
            ' Example: ids 4, 7 and -2 give a minimum of -2 and a new id of -3. With no negative
            ' id, the minimum stays 0 and the new id is -1.
            iid_maxvalue = 0
            For Each myRow As DataRow In oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows
                If CInt(myRow(Variable.FieldAff_Select_Rule_id_keyformatrule)) < iid_maxvalue Then
                    iid_maxvalue = CInt(myRow(Variable.FieldAff_Select_Rule_id_keyformatrule))
                End If
            Next
            If iid_maxvalue > 0 Then
                iid_maxvalue = -1
            Else
                iid_maxvalue = iid_maxvalue - 1
            End If
            myRowAdd = oDataSetMain.Tables(Variable.TableAff_Select_Rule).NewRow()
            myRowAdd(Variable.FieldAff_Select_Rule_id_keyformatrule) = iid_maxvalue
            myRowAdd(Variable.FieldAff_Select_Rule_id_keyformat) = m_pFormatImportSelected.iIdFormat
            ' Example: with three rules, the new one gets sequence 4 and is inserted at index 3,
            ' the end of the table.
            myRowAdd(Variable.FieldAff_Select_Rule_s_keyaction) = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count + 1
            oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.InsertAt(myRowAdd, oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count)
            ' AcceptChanges marks the new row Unchanged, as every edit in this form does; what
            ' survives is decided by the copy on OK or Cancel.
            oDataSetMain.Tables(Variable.TableAff_Select_Rule).AcceptChanges()

            ' Zero and then the count forces every cell to be fetched again, including the new
            ' last row, before the new row is found by its id and selected.
            Me.RulesGrid.RowCount = 0
            Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count

            DGV_SelectLineFromId(iid_maxvalue.ToString, Me.RuleIdColumn.Index, Me.RulesGrid, -1)

        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub Btn_RuleDel_Click()
        Dim myRow_r As DataRow
        Dim myRow_f_c As DataRow()
        Dim myRow_c_a As DataRow()
        Dim myRow As DataRow

        Try
            ' The selected grid row is mapped to its rule row; when none is returned, nothing
            ' happens.
            myRow_r = DGV_Get_DataRowSelected(Me.RulesGrid, Variable.TableAff_Select_Rule, 0)

            If Not myRow_r Is Nothing Then
                ' The confirmation defaults to No, so pressing Enter alone does not delete.
                If [oMsg].ShowDialog([oRM].GetString("divers_keyrusuredele"), _
                                                      [oRM].GetString("divers_keywarning"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    'Suppression du tableau des colonnes qui sont liées à l'id format (delete autorisé)
                    myRow_c_a = oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & CInt(myRow_r(Variable.FieldAff_Select_Rule_id_keyformatrule)))

                    ' Conditions and then actions of the rule are deleted and accepted first, so
                    ' no child row is left carrying the id of a removed rule.
                    For Each myRow In myRow_c_a
                        myRow.Delete()
                    Next
                    oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).AcceptChanges()

                    'Suppression du tableau des colonnes qui sont liées à l'id format (delete autorisé)
                    myRow_f_c = oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Select(Variable.FieldAff_Select_Rule_id_keyformatrule & "=" & CInt(myRow_r(Variable.FieldAff_Select_Rule_id_keyformatrule)))

                    For Each myRow In myRow_f_c
                        myRow.Delete()
                    Next
                    oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).AcceptChanges()

                    'Suppression du tableau des formats
                    myRow = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Find(CInt(myRow_r(Variable.FieldAff_Select_Rule_id_keyformatrule)))
                    ' The rule row is looked up again by id with Rows.Find, which depends on the
                    ' table's primary key.
                    myRow.Delete()

                    ' Accepting a Deleted row removes it from the table, which is what makes the
                    ' grid count drop below.
                    myRow.AcceptChanges()
                    ' Set_SortDelete is then called on the sequence field of the working rule
                    ' table, through its query name.
                    Set_SortDelete(Variable.FieldAff_Select_Rule_s_keyaction, 0, Nothing, Variable.QueryAff_Select_Rule, Variable.TableAff_Select_Rule, False, False)

                    Me.RulesGrid.RowCount = 0
                    Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count
                    ' As in Open, the automatic first-cell selection is cleared after the rebuild.
                    If Not Me.RulesGrid.FirstDisplayedCell Is Nothing Then Me.RulesGrid.FirstDisplayedCell.Selected = False

                End If
            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    'Déplace une ligne du DGV
    Private Sub Btn_RuleFirst_Click()
        ' Reached only from the context menu; moves the selected rule to the top of the sequence
        ' with Set_SortFirst.
        Dim myRow_c As DataRow
        Dim myAbsolute As Integer

        Try
            ' EndEdit commits a pending source edit through CellValuePushed before the rows are
            ' reordered and the grid is rebuilt.
            Me.RulesGrid.EndEdit()
            myRow_c = DGV_Get_DataRowSelected(Me.RulesGrid, Variable.TableAff_Select_Rule, 0)
            If Not myRow_c Is Nothing Then
                ' The rule is tracked by id, not by position, because its position changes; the
                ' same id reselects it after the grid is rebuilt.
                myAbsolute = CInt(myRow_c(Variable.FieldAff_Select_Rule_id_keyformatrule))

                Set_SortFirst(myAbsolute, Variable.FieldAff_Select_Rule_id_keyformatrule, 0, Nothing, Variable.FieldAff_Select_Rule_s_keyaction, Variable.QueryAff_Select_Rule, Variable.TableAff_Select_Rule, False, False)

                Me.RulesGrid.RowCount = 0
                ' Rebuilding the row count refetches every cell in the new order before the row is
                ' reselected.
                Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count
                'Selectionne le ligne associé à l'id
                DGV_SelectLineFromId(myAbsolute.ToString, Me.RuleIdColumn.Index, Me.RulesGrid, 0)
            End If

        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Btn_RuleUp_Click()
        Dim myRow_c As DataRow
        Dim myAbsolute As Integer

        Try
            Me.RulesGrid.EndEdit()
            myRow_c = DGV_Get_DataRowSelected(Me.RulesGrid, Variable.TableAff_Select_Rule, 0)
            If Not myRow_c Is Nothing Then
                myAbsolute = CInt(myRow_c(Variable.FieldAff_Select_Rule_id_keyformatrule))
                ' Same steps as the move to first, using Set_SortUp with two extra zero arguments.
                Set_SortUp(myAbsolute, Variable.FieldAff_Select_Rule_id_keyformatrule, 0, Nothing, Variable.FieldAff_Select_Rule_s_keyaction, Variable.QueryAff_Select_Rule, Variable.TableAff_Select_Rule, False, False, 0, 0)

                Me.RulesGrid.RowCount = 0
                Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count
                'Selectionne le ligne associé à l'id
                DGV_SelectLineFromId(myAbsolute.ToString, Me.RuleIdColumn.Index, Me.RulesGrid, 0)
            End If

        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub Btn_RuleDown_Click()
        Dim myRow_c As DataRow
        Dim myAbsolute As Integer

        Try
            Me.RulesGrid.EndEdit()
            myRow_c = DGV_Get_DataRowSelected(Me.RulesGrid, Variable.TableAff_Select_Rule, 0)
            If Not myRow_c Is Nothing Then
                myAbsolute = CInt(myRow_c(Variable.FieldAff_Select_Rule_id_keyformatrule))
                ' Set_SortDown takes the same arguments as the upward move.
                Set_SortDown(myAbsolute, Variable.FieldAff_Select_Rule_id_keyformatrule, 0, Nothing, Variable.FieldAff_Select_Rule_s_keyaction, Variable.QueryAff_Select_Rule, Variable.TableAff_Select_Rule, False, False, 0, 0)

                Me.RulesGrid.RowCount = 0
                Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count
                'Selectionne le ligne associé à l'id
                DGV_SelectLineFromId(myAbsolute.ToString, Me.RuleIdColumn.Index, Me.RulesGrid, 0)
            End If

        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Menu-only counterpart of the move to first, using Set_SortLast.
    ''' </summary>
    Private Sub Btn_RuleLast_Click()
        Dim myRow_c As DataRow
        Dim myAbsolute As Integer

        Try
            Me.RulesGrid.EndEdit()
            myRow_c = DGV_Get_DataRowSelected(Me.RulesGrid, Variable.TableAff_Select_Rule, 0)
            If Not myRow_c Is Nothing Then
                myAbsolute = CInt(myRow_c(Variable.FieldAff_Select_Rule_id_keyformatrule))
                Set_SortLast(myAbsolute, Variable.FieldAff_Select_Rule_id_keyformatrule, 0, Nothing, Variable.FieldAff_Select_Rule_s_keyaction, Variable.QueryAff_Select_Rule, Variable.TableAff_Select_Rule, False, False)

                Me.RulesGrid.RowCount = 0
                Me.RulesGrid.RowCount = oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Count
                'Selectionne le ligne associé à l'id
                DGV_SelectLineFromId(myAbsolute.ToString, Me.RuleIdColumn.Index, Me.RulesGrid, 0)
            End If

        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#Region "Event for Ribbon or Explorer or Toolbar"
    ''' <summary>
    ''' Button and menu Click handlers forward to the parameterless methods, so each command has a
    ''' single body.
    ''' </summary>
    Private Sub Btn_RuleAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleAdd_Click()
    End Sub
    Private Sub Btn_RuleDel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleDel_Click()
    End Sub
    Private Sub Btn_RuleUp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleUp_Click()
    End Sub
    Private Sub Btn_RuleDown_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleDown_Click()
    End Sub
    Private Sub TSMI_RuleAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleAdd_Click()
    End Sub
    Private Sub TSMI_RuleDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleDel_Click()
    End Sub
    Private Sub TSMI_RuleFirst_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleFirst_Click()
    End Sub
    Private Sub TSMI_RuleUp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleUp_Click()
    End Sub
    Private Sub TSMI_RuleDown_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleDown_Click()
    End Sub
    Private Sub TSMI_RuleLast_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_RuleLast_Click()
    End Sub
    Private Sub TSMI_RuleDeleteAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Delete All empties the working condition, action and rule tables, in that order,
            ' after a confirmation that defaults to No. The committed copies are untouched, so
            ' Cancel still brings every rule back.
            If [oMsg].ShowDialog([oRM].GetString("divers_keyrusuredeleteall"), [oRM].GetString("divers_keywarning"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).Rows.Clear()
                oDataSetMain.Tables(Variable.TableAff_Select_Rule_Type).AcceptChanges()
                oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).Rows.Clear()
                oDataSetMain.Tables(Variable.TableAff_Select_Rule_CompTypes).AcceptChanges()
                oDataSetMain.Tables(Variable.TableAff_Select_Rule).Rows.Clear()
                oDataSetMain.Tables(Variable.TableAff_Select_Rule).AcceptChanges()
                ' A count of zero is enough here, since the rule table is now empty.
                Me.RulesGrid.RowCount = 0
            End If
        Catch ex As Exception
            [oMsg].ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Variable.MsgCaption_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


End Class
