' Runs a dashboard panel with two panes, an event grid and a rich-text notepad, switched by the
' Btn_EV and Btn_NP toggles, which a shared bGlobalInProgress lock keeps mutually exclusive.
' Events are loaded by SQL into the CpnDTBTbNm table of oDataSetMain and decrypted row by row.
' They are then filtered into CpnDTBTbNmSort, which the virtual-mode grid reads by row index
' through CellValueNeeded. Status edits flow back through CellValuePushed into both tables and the
' database. The note comes either from a file next to the database or from the encrypted note
' table, and every Validated event writes it back encrypted. Handler_F_ENM must wire the events
' before the form is created, and Presentation_F_ENM then restores the last pane from the XML
' settings.
Imports GesFineBdd

Public Class F_ENM
    ''' <summary>
    ''' These delegate fields point at the form's own methods so other code can run translation,
    ''' presentation and loading through a delegate instance. Load_Event and Load_NotePad are
    ''' Private, so within this class these fields are the only outside route to them.
    ''' </summary>
    Public Delegate Sub Translate_F_ENMDelegateHandler(ByVal oF_ENM As F_ENM)
    Public Translate_F_ENMDelegate As New Translate_F_ENMDelegateHandler(AddressOf Translate_F_ENM)

    Public Delegate Sub Presentation_F_ENMDelegateHandler(ByVal oF_ENM As F_ENM)
    Public Presentation_F_ENMDelegate As New Presentation_F_ENMDelegateHandler(AddressOf Presentation_F_ENM)

    Public Delegate Sub Load_EventDelegateHandler()
    Public Load_EventDelegate As New Load_EventDelegateHandler(AddressOf Load_Event)

    Public Delegate Sub Load_NotePadDelegateHandler()
    Public Load_NotePadDelegate As New Load_NotePadDelegateHandler(AddressOf Load_NotePad)

#Region "Handles"

    ''' <summary>
    ''' Wires every control event to its handler, but only while Created is False, that is before
    ''' the form's window exists. A call after creation adds nothing. A second call before creation
    ''' would attach each handler a second time, so each click would run twice.
    ''' </summary>
    Public Sub Handler_F_ENM()
        Try
            If Not Created Then

                ' Lors d'un clic sur le bouton de basculement
                AddHandler Me.Btn_EV.CheckStateChanged, AddressOf Btn_EV_CheckedStateChanged
                AddHandler Me.Btn_NP.CheckStateChanged, AddressOf Btn_NP_CheckedStateChanged

                ' Lors de l'ouverture et la fermeture du menu contextuel
                AddHandler ContextMenu_Event.Opening, AddressOf Menu_Opening
                AddHandler ContextMenu_Event.Closed, AddressOf Menu_Closed

                ' Lors de la fermeture du menu contextuel de la NotePad
                AddHandler ContextMenu_NotePad.Closed, AddressOf ContextMenu_NotePad_Closed


                ' Lors d'une perte du focus
                AddHandler DGV_EV.LostFocus, AddressOf DGV_EV_LostFocus

                '#### La gestion avec des valeurs personalisée => VirtualMode a True #################################
                '#####################################################################################################
                ' Gestion de l'affichage des données
                AddHandler DGV_EV.CellValueNeeded, AddressOf DGV_EV_CellValueNeeded

                ' Gestion de la sauvegarde des données
                AddHandler DGV_EV.CellValuePushed, AddressOf DGV_EV_CellValuePushed

                ' Gestion des indication de la tooltip
                AddHandler DGV_EV.CellToolTipTextNeeded, AddressOf DGV_EV_CellToolTipTextNeeded

                ' Lors d'un clic sur le datagridivew
                AddHandler DGV_EV.CellMouseUp, AddressOf DGV_EV_CellMouseUp
                AddHandler DGV_EV.CellDoubleClick, AddressOf DGV_EV_CellDoubleClick

                ' Lors d'un clic droit sur un cellule
                AddHandler DGV_EV.MouseDown, AddressOf DGV_EV_MouseDown

                '#####################################################################################################
                '#####################################################################################################

                ' Lors d'un clic sur un lien de la note
                AddHandler RTB_NotePad.LinkClicked, AddressOf NotePad_LinkClicked

                ' Lors de la valisation de la note
                AddHandler RTB_NotePad.Validated, AddressOf NotePad_Validated

                '---------------------------------------------------------------------------------------------

                AddHandler Btn_EV_Add.Click, AddressOf Btn_EV_Add_Click
                AddHandler Btn_EV_Modify.Click, AddressOf Btn_EV_Modify_Click
                AddHandler Btn_NP_Cut.Click, AddressOf Btn_NP_Cut_Click
                AddHandler Btn_NP_Copy.Click, AddressOf Btn_NP_Copy_Click
                AddHandler Btn_NP_Paste.Click, AddressOf Btn_NP_Paste_Click
                AddHandler Btn_NP_Bold.Click, AddressOf Btn_NP_Bold_Click
                AddHandler Btn_NP_Italic.Click, AddressOf Btn_NP_Italic_Click
                AddHandler Btn_NP_Underline.Click, AddressOf Btn_NP_Underline_Click
                AddHandler Btn_NP_AlignLeft.Click, AddressOf Btn_NP_AlignLeft_Click
                AddHandler Btn_NP_AlignCenter.Click, AddressOf Btn_NP_AlignCenter_Click
                AddHandler Btn_NP_AlignRight.Click, AddressOf Btn_NP_AlignRight_Click
                AddHandler Btn_NP_Bullet.Click, AddressOf Btn_NP_Bullet_Click
                AddHandler Btn_NP_DecreaseIndent.Click, AddressOf Btn_NP_DecreaseIndent_Click
                AddHandler Btn_NP_IncreaseIndent.Click, AddressOf Btn_NP_IncreaseIndent_Click
                AddHandler Btn_NP_Undo.Click, AddressOf Btn_NP_Undo_Click
                AddHandler Btn_NP_Redo.Click, AddressOf Btn_NP_Redo_Click
                AddHandler Btn_NP_Font.Click, AddressOf Btn_NP_Font_Click
                AddHandler Btn_NP_Color.Click, AddressOf Btn_NP_Color_Click

                '---------------------------------------------------------------------------------------------

                AddHandler TSMI_EventShowFutur.Click, AddressOf TSMI_EventShowFutur_Click
                AddHandler TSMI_EventShowDisable.Click, AddressOf TSMI_EventShowDisable_Click
                AddHandler TSMI_EventModify.Click, AddressOf TSMI_EventModify_Click
                AddHandler TSMI_EventAdd.Click, AddressOf TSMI_EventAdd_Click
                AddHandler TSMI_EventDelete.Click, AddressOf TSMI_EventDelete_Click
                ' Deleting all disabled events is attached straight to its worker method, with no
                ' separate click wrapper.
                AddHandler TSMI_EventDeleteDisable.Click, AddressOf On_Event_DeleteDisable


                AddHandler TSMI_NP_Cut.Click, AddressOf TSMI_NP_Cut_Click
                AddHandler TSMI_NP_Copy.Click, AddressOf TSMI_NP_Copy_Click
                AddHandler TSMI_NP_Paste.Click, AddressOf TSMI_NP_Paste_Click
                AddHandler TSMI_NP_Bold.Click, AddressOf TSMI_NP_Bold_Click
                AddHandler TSMI_NP_Italic.Click, AddressOf TSMI_NP_Italic_Click
                AddHandler TSMI_NP_Underline.Click, AddressOf TSMI_NP_Underline_Click
                AddHandler TSMI_NP_AlignLeft.Click, AddressOf TSMI_NP_AlignLeft_Click
                AddHandler TSMI_NP_AlignCenter.Click, AddressOf TSMI_NP_AlignCenter_Click
                AddHandler TSMI_NP_AlignRight.Click, AddressOf TSMI_NP_AlignRight_Click
                AddHandler TSMI_NP_Bullet.Click, AddressOf TSMI_NP_Bullet_Click
                AddHandler TSMI_NP_DecreaseIndent.Click, AddressOf TSMI_NP_DecreaseIndent_Click
                AddHandler TSMI_NP_IncreaseIndent.Click, AddressOf TSMI_NP_IncreaseIndent_Click
                AddHandler TSMI_NP_Undo.Click, AddressOf TSMI_NP_Undo_Click
                AddHandler TSMI_NP_Redo.Click, AddressOf TSMI_NP_Redo_Click
                AddHandler TSMI_NP_Font.Click, AddressOf TSMI_NP_Font_Click
                AddHandler TSMI_NP_Color.Click, AddressOf TSMI_NP_Color_Click

            End If
        Catch ex As Exception
            ' Any wiring failure is reported with message and stack trace. Handlers attached
            ' before the failing line stay attached.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub


#End Region


#Region "Traduction"


    ''' <summary>
    ''' Fills the labels, headers, tooltips and menu texts of the given instance from the resource
    ''' manager oRM. It returns False on the first exception, leaving every control after the
    ''' failing line with its previous text.
    ''' </summary>
    Public Function Translate_F_ENM(ByVal oF_ENM As F_ENM) As Boolean
        Try

            'Status et titre
            oF_ENM.L_EventNote.Text = oRM.GetString("cPI_DAP_000_00033")
            ' Entete DGV
            oF_ENM.DGV_EV_d.HeaderText = oRM.GetString("cPI_DAP_000_00006")
            oF_ENM.DGV_EV_f_d.HeaderText = oRM.GetString("cPI_DAP_000_00021")
            ' The message-icon column has no header text, so its meaning is carried only by the
            ' column tooltip.
            oF_ENM.DGV_EV_f_m.HeaderText = String.Empty
            oF_ENM.DGV_EV_f_m.ToolTipText = oRM.GetString("cPI_DAP_000_00025")
            oF_ENM.DGV_EV_f_st.HeaderText = oRM.GetString("cPI_DAP_000_00007")

            'Btn principaux
            oF_ENM.Btn_EV.ToolTipText = oRM.GetString("cPI_DAP_000_00040")
            oF_ENM.Btn_NP.ToolTipText = oRM.GetString("cPI_DAP_000_00041")

            ' Btn Evènements
            oF_ENM.Btn_EV_Add.ToolTipText = oRM.GetString("cPI_DAP_000_00037")
            oF_ENM.Btn_EV_Modify.ToolTipText = oRM.GetString("cPI_DAP_000_00036")

            ' Btn NotePad
            oF_ENM.Btn_NP_Cut.ToolTipText = oRM.GetString("cPI_DAP_000_00043")
            oF_ENM.Btn_NP_Copy.ToolTipText = oRM.GetString("cPI_DAP_000_00044")
            oF_ENM.Btn_NP_Paste.ToolTipText = oRM.GetString("cPI_DAP_000_00045")
            oF_ENM.Btn_NP_Bold.ToolTipText = oRM.GetString("cPI_DAP_000_00046")
            oF_ENM.Btn_NP_Italic.ToolTipText = oRM.GetString("cPI_DAP_000_00047")
            oF_ENM.Btn_NP_Underline.ToolTipText = oRM.GetString("cPI_DAP_000_00048")
            oF_ENM.Btn_NP_AlignLeft.ToolTipText = oRM.GetString("cPI_DAP_000_00049")
            oF_ENM.Btn_NP_AlignCenter.ToolTipText = oRM.GetString("cPI_DAP_000_00050")
            oF_ENM.Btn_NP_AlignRight.ToolTipText = oRM.GetString("cPI_DAP_000_00051")
            oF_ENM.Btn_NP_Bullet.ToolTipText = oRM.GetString("cPI_DAP_000_00052")
            oF_ENM.Btn_NP_DecreaseIndent.ToolTipText = oRM.GetString("cPI_DAP_000_00053")
            oF_ENM.Btn_NP_IncreaseIndent.ToolTipText = oRM.GetString("cPI_DAP_000_00054")
            oF_ENM.Btn_NP_Font.ToolTipText = oRM.GetString("cPI_DAP_000_00057")
            oF_ENM.Btn_NP_Color.ToolTipText = oRM.GetString("cPI_DAP_000_00058")
            oF_ENM.Btn_NP_Undo.ToolTipText = oRM.GetString("cPI_DAP_000_00055")
            oF_ENM.Btn_NP_Redo.ToolTipText = oRM.GetString("cPI_DAP_000_00056")

            ' IHM Btn Evènements
            oF_ENM.TSMI_EventModify.Text = oRM.GetString("cPI_DAP_000_00036")
            oF_ENM.TSMI_EventShowFutur.Text = oRM.GetString("cPI_DAP_000_00034")
            oF_ENM.TSMI_EventShowDisable.Text = oRM.GetString("cPI_DAP_000_00035")
            oF_ENM.TSMI_EventAdd.Text = oRM.GetString("cPI_DAP_000_00037")
            oF_ENM.TSMI_EventDelete.Text = oRM.GetString("cPI_DAP_000_00038")
            oF_ENM.TSMI_EventDeleteDisable.Text = oRM.GetString("cPI_DAP_000_00039")

            ' IHM bnt NotePad
            oF_ENM.TSMI_NP_Cut.Text = oRM.GetString("cPI_DAP_000_00043")
            oF_ENM.TSMI_NP_Copy.Text = oRM.GetString("cPI_DAP_000_00044")
            oF_ENM.TSMI_NP_Paste.Text = oRM.GetString("cPI_DAP_000_00045")
            oF_ENM.TSMI_NP_Bold.Text = oRM.GetString("cPI_DAP_000_00046")
            oF_ENM.TSMI_NP_Italic.Text = oRM.GetString("cPI_DAP_000_00047")
            oF_ENM.TSMI_NP_Underline.Text = oRM.GetString("cPI_DAP_000_00048")
            oF_ENM.TSMI_NP_AlignLeft.Text = oRM.GetString("cPI_DAP_000_00049")
            oF_ENM.TSMI_NP_AlignCenter.Text = oRM.GetString("cPI_DAP_000_00050")
            oF_ENM.TSMI_NP_AlignRight.Text = oRM.GetString("cPI_DAP_000_00051")
            oF_ENM.TSMI_NP_Bullet.Text = oRM.GetString("cPI_DAP_000_00052")
            oF_ENM.TSMI_NP_DecreaseIndent.Text = oRM.GetString("cPI_DAP_000_00053")
            oF_ENM.TSMI_NP_IncreaseIndent.Text = oRM.GetString("cPI_DAP_000_00054")
            oF_ENM.TSMI_NP_Font.Text = oRM.GetString("cPI_DAP_000_00057")
            oF_ENM.TSMI_NP_Color.Text = oRM.GetString("cPI_DAP_000_00058")
            oF_ENM.TSMI_NP_Undo.Text = oRM.GetString("cPI_DAP_000_00055")
            oF_ENM.TSMI_NP_Redo.Text = oRM.GetString("cPI_DAP_000_00056")

            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function

#End Region


#Region "Presentations"

    ''' <summary>
    ''' Applies the font, scaling, colours and icons, then picks the starting pane from the saved
    ''' preference. It returns False on any exception, which leaves the remaining settings
    ''' unapplied.
    ''' </summary>
    Public Function Presentation_F_ENM(ByVal oF_ENM As F_ENM) As Boolean
        Try
            'Police
            oF_ENM.Font = oFontMain
            Set_ScaleDGVColumns(oF_ENM, DGV_EV)
            Set_ScalePanel(oF_ENM, oF_ENM.Controls, Nothing)
            ' The title keeps the main font's face and size, with Bold added to its existing style
            ' through Set_FontStyleAddOnly.
            oF_ENM.L_EventNote.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Backcolor
            oF_ENM.Panel_EventNote.BackColor = GesFineColor.ColorBackEventNote

            'fore color
            oF_ENM.L_EventNote.ForeColor = GesFineColor.ColorTextTitle

            'ICONES
            oF_ENM.Btn_EV.Image = oIcon.ImageList_generic.Images("scheduleV_01_16.png")
            oF_ENM.Btn_NP.Image = oIcon.ImageList_generic.Images("notepad_01_16.png")

            'Bouton Evenements
            oF_ENM.Btn_EV_Add.Image = oIcon.ImageList_generic.Images("plus01_16.png")
            oF_ENM.Btn_EV_Modify.Image = oIcon.ImageList_generic.Images("pencil01_16.png")

            ' Presentation du DGV
            Presentation_DGVReadOnly(oF_ENM.DGV_EV)
            oF_ENM.DGV_EV_f_st.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ENM.DGV_EV_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ENM.DGV_EV_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Bouton gestion du texte
            oF_ENM.Btn_NP_Cut.Image = oIcon.ImageList_edit.Images("scissors_01_16.png")
            oF_ENM.Btn_NP_Copy.Image = oIcon.ImageList_edit.Images("copy_01_16.png")
            oF_ENM.Btn_NP_Paste.Image = oIcon.ImageList_edit.Images("paste_01_16.png")

            oF_ENM.Btn_NP_Bold.Image = oIcon.ImageList_edit.Images("bold_01_16.png")
            oF_ENM.Btn_NP_Italic.Image = oIcon.ImageList_edit.Images("italic_01_16.png")
            oF_ENM.Btn_NP_Underline.Image = oIcon.ImageList_edit.Images("underline_01_16.png")

            oF_ENM.Btn_NP_AlignLeft.Image = oIcon.ImageList_edit.Images("textleft_01_16.png")
            oF_ENM.Btn_NP_AlignCenter.Image = oIcon.ImageList_edit.Images("textcenter_01_16.png")
            oF_ENM.Btn_NP_AlignRight.Image = oIcon.ImageList_edit.Images("textright_01_16.png")

            oF_ENM.Btn_NP_Bullet.Image = oIcon.ImageList_edit.Images("list-bullets_01_16.png")
            oF_ENM.Btn_NP_DecreaseIndent.Image = oIcon.ImageList_edit.Images("format-indent_less.png")
            oF_ENM.Btn_NP_IncreaseIndent.Image = oIcon.ImageList_edit.Images("format-indent_more.png")

            oF_ENM.Btn_NP_Font.Image = oIcon.ImageList_edit.Images("font_01_16.png")
            oF_ENM.Btn_NP_Color.Image = oIcon.ImageList_edit.Images("palette_01_16.png")

            oF_ENM.Btn_NP_Undo.Image = oIcon.ImageList_edit.Images("undo_01_16.png")
            oF_ENM.Btn_NP_Redo.Image = oIcon.ImageList_edit.Images("redo_01_16.png")

            'Menu de l'evenement
            oF_ENM.TSMI_EventAdd.Image = oIcon.ImageList_generic.Images("plus01_16.png")
            oF_ENM.TSMI_EventModify.Image = oIcon.ImageList_generic.Images("pencil01_16.png")
            oF_ENM.TSMI_EventDelete.Image = oIcon.ImageList_generic.Images("Supprimer_01_16.png")

            'Menu du notepad
            oF_ENM.TSMI_NP_Cut.Image = oIcon.ImageList_edit.Images("scissors_01_16.png")
            oF_ENM.TSMI_NP_Copy.Image = oIcon.ImageList_edit.Images("copy_01_16.png")
            oF_ENM.TSMI_NP_Paste.Image = oIcon.ImageList_edit.Images("paste_01_16.png")
            oF_ENM.TSMI_NP_Bold.Image = oIcon.ImageList_edit.Images("bold_01_16.png")
            oF_ENM.TSMI_NP_Italic.Image = oIcon.ImageList_edit.Images("italic_01_16.png")
            oF_ENM.TSMI_NP_Underline.Image = oIcon.ImageList_edit.Images("underline_01_16.png")
            oF_ENM.TSMI_NP_AlignLeft.Image = oIcon.ImageList_edit.Images("textleft_01_16.png")
            oF_ENM.TSMI_NP_AlignCenter.Image = oIcon.ImageList_edit.Images("textcenter_01_16.png")
            oF_ENM.TSMI_NP_AlignRight.Image = oIcon.ImageList_edit.Images("textright_01_16.png")
            oF_ENM.TSMI_NP_Bullet.Image = oIcon.ImageList_edit.Images("list-bullets_01_16.png")
            oF_ENM.TSMI_NP_DecreaseIndent.Image = oIcon.ImageList_edit.Images("format-indent_less.png")
            oF_ENM.TSMI_NP_IncreaseIndent.Image = oIcon.ImageList_edit.Images("format-indent_more.png")
            oF_ENM.TSMI_NP_Font.Image = oIcon.ImageList_edit.Images("font_01_16.png")
            oF_ENM.TSMI_NP_Color.Image = oIcon.ImageList_edit.Images("palette_01_16.png")
            oF_ENM.TSMI_NP_Undo.Image = oIcon.ImageList_edit.Images("undo_01_16.png")
            oF_ENM.TSMI_NP_Redo.Image = oIcon.ImageList_edit.Images("redo_01_16.png")

            ' The pane shown at start comes from the EventNoteDisplayEV key that the toggle
            ' handlers save. Setting CheckState here may raise the toggle handlers, which do
            ' nothing while bLoadingGesFine or bGlobalInProgress is set. For that reason the
            ' toolbar-visibility overload is called directly. This path never calls Load_Event, so
            ' the grid is filled by whoever calls Load_EventDelegate.
            If GetXml_KeyBoolean(XmlDocReference, "EventNoteDisplayEV", "DashboardEventNote") Then
                Me.Btn_EV.CheckState = CheckState.Checked
                Btn_EV_CheckedStateChanged(True)
                Me.TC_EventNote.SelectTab(Me.TP_EV)
            Else
                Me.Btn_NP.CheckState = CheckState.Checked
                Btn_EV_CheckedStateChanged(False)
                Me.TC_EventNote.SelectTab(Me.TP_NP)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Form"

    ''' <summary>
    ''' Runs when Btn_EV changes state, but only outside loading and outside another guarded
    ''' operation. It sets the lock first, so the CheckState changes it makes on Btn_NP or Btn_EV
    ''' raise handlers that return at once. The lock is released on both the normal path and the
    ''' error path, so one failure cannot leave both toggles dead.
    ''' </summary>
    Private Sub Btn_EV_CheckedStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            If Not bLoadingGesFine AndAlso Not bGlobalInProgress Then

                '############### VERROU EN ENTREE ##########################################
                bGlobalInProgress = True
                '###########################################################################
                If Me.Btn_EV.CheckState = CheckState.Checked Then

                    ' The lock is held at this point, so Btn_NP's own handler ignores this change
                    ' and does not save the opposite preference.
                    Me.Btn_NP.CheckState = CheckState.Unchecked

                    ' The preference is saved before anything else is loaded, so
                    ' Presentation_F_ENM reopens this pane next time even if the reload below
                    ' fails.
                    SetXml_KeyValue("EventNoteDisplayEV", True, "DashboardEventNote")
                    Btn_EV_CheckedStateChanged(True)
                    Me.Tool_EventNote.Invalidate()
                    Me.TC_EventNote.SelectTab(TP_EV)

                    ' Events are re-read from the database every time this pane is chosen, so
                    ' changes made elsewhere show up on switching.
                    Load_Event()

                Else
                    ' A click on the already checked button would leave both panes unselected, so
                    ' the check is restored. For example, clicking a checked Btn_EV turns it
                    ' Unchecked, this line sets it Checked, and the nested handler call returns
                    ' early because the lock is still held.
                    Me.Btn_EV.CheckState = CheckState.Checked

                End If
                '############### VERROU EN SORTIE ##########################################
                bGlobalInProgress = False
                '###########################################################################
            End If
        Catch ex As Exception
            '############### VERROU EN SORTIE ##########################################
            bGlobalInProgress = False
            '###########################################################################
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the event-pane buttons when bState is True and all notepad buttons and separators when
    ''' it is False, using bStateNP as the inverse. For example, False hides Add and Modify and
    ''' shows Cut through Undo.
    ''' </summary>
    Private Sub Btn_EV_CheckedStateChanged(ByVal bState As Boolean)
        Try
            Dim bStateNP As Boolean

            If bState Then
                bStateNP = False
            Else
                bStateNP = True
            End If
            ' Btn
            Me.Btn_EV_Add.Visible = bState
            Me.Btn_EV_Modify.Visible = bState
            Me.Btn_NP_Cut.Visible = bStateNP
            Me.Btn_NP_Copy.Visible = bStateNP
            Me.Btn_NP_Paste.Visible = bStateNP
            Me.Btn_NP_Separator1.Visible = bStateNP
            Me.Btn_NP_Bold.Visible = bStateNP
            Me.Btn_NP_Italic.Visible = bStateNP
            Me.Btn_NP_Underline.Visible = bStateNP
            Me.Btn_NP_Separator2.Visible = bStateNP
            Me.Btn_NP_AlignLeft.Visible = bStateNP
            Me.Btn_NP_AlignCenter.Visible = bStateNP
            Me.Btn_NP_AlignRight.Visible = bStateNP
            Me.Btn_NP_Separator3.Visible = bStateNP
            Me.Btn_NP_Bullet.Visible = bStateNP
            Me.Btn_NP_DecreaseIndent.Visible = bStateNP
            Me.Btn_NP_IncreaseIndent.Visible = bStateNP
            Me.Btn_NP_Separator4.Visible = bStateNP
            Me.Btn_NP_Font.Visible = bStateNP
            Me.Btn_NP_Color.Visible = bStateNP
            Me.Btn_NP_Redo.Visible = bStateNP
            Me.Btn_NP_Undo.Visible = bStateNP

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

#End Region

#Region "Event"

    ''' <summary>
    ''' Reloads all events for the current holder and display filter, decrypts their title and text,
    ''' then rebuilds the filtered grid source through Load_EventSort. The decrypted values are
    ''' accepted as unchanged data, so the table never holds the encrypted form after a load.
    ''' </summary>
    Private Sub Load_Event()
        Try

            Dim iIdHolder As Integer
            ' The holder id is whatever the plugin function returns, converted with CInt, so a
            ' Nothing result becomes 0. This method still queries with 0, whereas On_Event_Add
            ' refuses a holder that is not positive.
            iIdHolder = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, stSousRepPlug), stFicDllPlug), stNspPlug, CpnEnmHolder, Nothing))


            ' The five parts are joined in order. For example, a display id of 7 and a holder of 3
            ' give "... WHERE ENM.Event_id_f_dsp=7 AND Event_id_f_hol=3;".
            Dim arrOfColumns(4) As String
            arrOfColumns(0) = "SELECT ENM.Event_id, ENM.Event_id_f_ty, ENM.Event_id_f_cr, ENM.Event_id_ref, ENM.Event_id_f_hol, ENM.Event_f_dl, ENM.Event_f_tx, ENM.Event_f_dd, ENM.Event_f_ndj, ENM.Event_f_st FROM " & CpnBddTbNm & " ENM WHERE ENM.Event_id_f_dsp="
            arrOfColumns(1) = CStr(GetXml_KeyInteger(XmlDocReference, CpnStNmFil, String.Empty))
            arrOfColumns(2) = " AND Event_id_f_hol="
            arrOfColumns(3) = CStr(iIdHolder)
            arrOfColumns(4) = ";"

            Dim stSQLTextExecute As String
            stSQLTextExecute = String.Concat(arrOfColumns)

            LoadTableBddInTableDts(CpnDTBTbNm, stSQLTextExecute, oConnection, oDataSetMain, Nothing)

            ' A primary key on Event_id is what lets Rows.Find locate rows by id in
            ' CellValuePushed and On_Event_Delete.
            oDataSetMain.Tables(CpnDTBTbNm).PrimaryKey = New DataColumn() {oDataSetMain.Tables(CpnDTBTbNm).Columns("Event_id")}

            Dim objEncryptData As GesFineClass.EncryptData
            For Each oTmpRow As DataRow In oDataSetMain.Tables(CpnDTBTbNm).Rows
                ' The decryption key pair is built from a fixed id of 0 and the row's holder id.
                ' Every loaded row has the holder from the query, so every row gets the same key.
                objEncryptData = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(oTmpRow.Item("Event_id_f_hol")), Integer.MaxValue))

                ' Traitement du titre
                Try
                    ' If the title cannot be decrypted, it is replaced by a localized notice
                    ' rather than stopping the loop, so the remaining rows still load and the
                    ' event stays visible.
                    oTmpRow.Item("Event_f_tx") = objEncryptData.DecryptData(oTmpRow.Item("Event_f_tx").ToString())
                Catch objErr As Exception
                    oTmpRow.Item("Event_f_tx") = oRM.GetString("cPI_DAP_001_00011") '"Le message déchiffré ne correspond pas, lien détruit..."
                End Try
                ' Traitement du message
                If oTmpRow.Item("Event_f_dd") IsNot System.DBNull.Value Then
                    Try
                        oTmpRow.Item("Event_f_dd") = objEncryptData.DecryptData(oTmpRow.Item("Event_f_dd").ToString())
                    Catch objErr As Exception
                        oTmpRow.Item("Event_f_dd") = oRM.GetString("cPI_DAP_001_00011") '"Le message déchiffré ne correspond pas, lien détruit..."
                    End Try
                End If
            Next

            ' AcceptChanges
            oDataSetMain.Tables(CpnDTBTbNm).AcceptChanges()

            ' Charge le DGV avec les données triées
            Load_EventSort()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds CpnDTBTbNmSort from the loaded events, keeping the rows that match the base filter
    ''' CpnbddCt and the two menu filters, ordered by CpntriTS. The grid row count is then reset to
    ''' match. The grid reads rows by position, so this table's order is the order shown on screen.
    ''' </summary>
    Private Sub Load_EventSort()
        Try

            Dim oDTR() As DataRow
            Dim oDTB As DataTable
            Dim oDTR_Tmp As DataRow
            Dim stSQLWhere As String

            ' Créer une DataTable si elle n'existe pas
            If oDataSetMain.Tables(CpnDTBTbNmSort) Is Nothing Then
                oDTB = oDataSetMain.Tables(CpnDTBTbNm).Clone()
                oDTB.TableName = CpnDTBTbNmSort
                oDataSetMain.Tables.Add(oDTB)
            Else
                oDataSetMain.Tables(CpnDTBTbNmSort).Clear()
            End If

            stSQLWhere = String.Empty
            ' Rows with status 2 are excluded unless "show disabled" is checked. The clause starts
            ' with " AND ", so CpnbddCt must be a complete condition in its own right.
            If Me.TSMI_EventShowDisable.CheckState = CheckState.Unchecked Then
                stSQLWhere = " AND Event_f_st<>2"
            End If

            oDTR = oDataSetMain.Tables(CpnDTBTbNm).Select(CpnbddCt & stSQLWhere, CpntriTS)

            For Each oDTR_Tmp In oDTR
                If Me.TSMI_EventShowFutur.CheckState = CheckState.Checked Then
                    ' On passe
                ElseIf Me.TSMI_EventShowFutur.CheckState = CheckState.Unchecked Then
                    ' An event is hidden until its notice period starts, computed as the deadline
                    ' minus Event_f_ndj days. For example, a deadline on day 20 with 5 notice days
                    ' appears from day 15. On day 14 it is skipped, because day 15 is later than
                    ' today.
                    If CDate(oDTR_Tmp.Item("Event_f_dl")).AddDays(-CInt(oDTR_Tmp.Item("Event_f_ndj"))) > Date.Today Then
                        ' on ne prend pas
                        Continue For
                    End If
                Else
                    Continue For
                End If

                ' on prend
                oDataSetMain.Tables(CpnDTBTbNmSort).ImportRow(oDTR_Tmp)
            Next

            oDataSetMain.Tables(CpnDTBTbNmSort).AcceptChanges()

            ' Setting RowCount to 0 first makes the virtual grid drop its rows and request every
            ' cell again, even when the new count equals the old one.
            Me.DGV_EV.RowCount = 0
            Me.DGV_EV.RowCount = oDataSetMain.Tables(CpnDTBTbNmSort).Rows.Count

            ' The grid selects its first displayed cell after a reload, and this clears that
            ' selection so no row looks chosen.
            If Me.DGV_EV.FirstDisplayedCell IsNot Nothing Then
                Me.DGV_EV.FirstDisplayedCell.Selected = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub


    '########## VERSION AVEC VIRTUAL MODE = true

    Private Sub DGV_EV_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        ' Each value is read by position from CpnDTBTbNmSort. The bounds check skips requests that
        ' arrive while RowCount and the table briefly disagree during a rebuild.
        Dim oColor As Color
        Try
            If Not oDataSetMain.Tables(CpnDTBTbNmSort) Is Nothing AndAlso e.RowIndex < oDataSetMain.Tables(CpnDTBTbNmSort).Rows.Count Then

                Dim oDTR As DataRow = oDataSetMain.Tables(CpnDTBTbNmSort).Rows(e.RowIndex)
                Select Case e.ColumnIndex
                    ' The date column also sets the whole row's text colour. Status 1 is coloured
                    ' by criticality 1, 2 or 3, and any other status gets the dark value colour. A
                    ' criticality outside 1 to 3 leaves oColor at its empty default.
                    Case DGV_EV_d.Index
                        e.Value = CDate(oDTR.Item("Event_f_dl")).ToShortDateString()
                        If CInt(oDTR.Item("Event_f_st")) = 1 Then
                            Select Case CInt(oDTR.Item("Event_id_f_cr"))
                                Case 1
                                    oColor = GesFineColor.ColorText
                                Case 2
                                    oColor = GesFineColor.ColorTextSelect
                                Case 3
                                    oColor = GesFineColor.ColorTextDebit
                            End Select
                        Else
                            oColor = GesFineColor.ColorTextValueDark
                        End If
                        DGV_EV.Rows(e.RowIndex).DefaultCellStyle.ForeColor = oColor
                    Case DGV_EV_f_d.Index
                        e.Value = oDTR.Item("Event_f_tx").ToString()
                    ' An event with text gets the bubble image, and one without gets the masked
                    ' image, so the column always holds an image.
                    Case DGV_EV_f_m.Index
                        If oDTR.Item("Event_f_dd") IsNot System.DBNull.Value Then
                            e.Value = oIcon.ImageList_item.Images("bulle01_16.png")
                        Else
                            e.Value = oIcon.ImageList_item.Images("bulle_mask_16.png")
                        End If
                    ' Status 0 shows unchecked, and any other value shows checked, so both 1 and 2
                    ' appear ticked.
                    Case DGV_EV_f_st.Index
                        If CInt(oDTR.Item("Event_f_st")) = 0 Then
                            e.Value = False
                        Else
                            e.Value = True
                        End If
                    ' The id column carries the Event_id. CellValuePushed and DGV_SelectLineFromId
                    ' use it to map a grid row back to its data row.
                    Case DGV_EV_id_ev.Index
                        e.Value = oDTR.Item("Event_id").ToString()
                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Maps the pushed checkbox value to 1 or 0 and writes it to the row in both the full and the
    ''' filtered table. It then updates the database and repaints the row. Because only 1 or 0 is
    ''' written, an event with status 2 loses that status once its box is toggled.
    ''' </summary>
    Private Sub DGV_EV_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)

        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_EV_f_st.Index Then
                Dim bIsActive As Boolean
                Dim iIsActiveDTB As Integer
                bIsActive = CBool(e.Value)
                If bIsActive = True Then
                    iIsActiveDTB = 1
                Else
                    iIsActiveDTB = 0
                End If

                Dim iIdEventDTB As Integer
                Dim oDTR As DataRow

                ' In virtual mode the id cell's value comes from CellValueNeeded, so this reads
                ' the Event_id of the filtered row at that position.
                iIdEventDTB = CInt(Me.DGV_EV.Rows(e.RowIndex).Cells(DGV_EV_id_ev.Index).Value)

                oDTR = oDataSetMain.Tables(CpnDTBTbNm).Rows.Find(iIdEventDTB)
                If oDTR IsNot Nothing Then
                    oDTR.BeginEdit()
                    oDTR.Item("Event_f_st") = iIsActiveDTB
                    oDTR.EndEdit()
                    oDTR.AcceptChanges()
                    ' The same id is looked up again in the filtered table, whose cloned schema
                    ' carries the same primary key. Both copies then agree without a reload.
                    oDTR = oDataSetMain.Tables(CpnDTBTbNmSort).Rows.Find(iIdEventDTB)
                    oDTR.BeginEdit()
                    oDTR.Item("Event_f_st") = iIsActiveDTB
                    oDTR.EndEdit()
                    oDTR.AcceptChanges()

                    'Mise à jour de la bdd
                    Dim stSQLReference As String
                    Dim stSQLReferenceOnly As String
                    stSQLReferenceOnly = String.Empty
                    ' For type 1 events the UPDATE also matches Event_id_ref, taken from the
                    ' filtered row.
                    If CInt(oDTR.Item("Event_id_f_ty")) = 1 Then
                        stSQLReferenceOnly = " AND Event_id_ref=" & CInt(oDTR.Item("Event_id_ref"))
                    End If

                    stSQLReference = "UPDATE " & CpnBddTbNm & " SET Event_f_st=" & iIsActiveDTB & " WHERE Event_id=" & iIdEventDTB & stSQLReferenceOnly & ";"


                    ExecuteSQLNonQuery(stSQLReference, oConnection, True, True, True, Nothing, String.Empty)

                    Update_PluginDone("DashboardEventNote")
                End If
                ' Repainting the row requests its cells again, so the date column's colour follows
                ' the new status right away.
                DGV_EV.InvalidateRow(e.RowIndex)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows the decrypted event text as the tooltip of the message-icon column, and skips this
    ''' while a guarded toggle is running. A DBNull text converts to an empty string, so events
    ''' without text get no tooltip.
    ''' </summary>
    Private Sub DGV_EV_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As DataGridViewCellToolTipTextNeededEventArgs)
        Try
            If Not bGlobalInProgress Then
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.ColumnIndex = DGV_EV_f_m.Index Then
                    If Not oDataSetMain.Tables(CpnDTBTbNmSort) Is Nothing AndAlso e.RowIndex < oDataSetMain.Tables(CpnDTBTbNmSort).Rows.Count Then
                        Dim oDTR As DataRow = oDataSetMain.Tables(CpnDTBTbNmSort).Rows(e.RowIndex)
                        e.ToolTipText = oDTR.Item("Event_f_dd").ToString()
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' EndEdit commits the checkbox so that CellValuePushed runs at once, and UpdateCellValue
    ''' refreshes the cell. Load_EventSort then filters again, so a row whose new status is now
    ''' excluded leaves the grid.
    ''' </summary>
    Private Sub DGV_EV_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_EV_f_st.Index Then
            Me.DGV_EV.EndEdit()
            Me.DGV_EV.UpdateCellValue(DGV_EV_f_st.Index, e.RowIndex)
            Load_EventSort()
        End If
    End Sub

    Private Sub DGV_EV_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        DGV_SelectMouseRight(Me.DGV_EV, e)
    End Sub


    ''' <summary>
    ''' Switching MultiSelect off and back on makes the grid clear its current selection. This is
    ''' skipped while a dialog opened from this form is showing, so the selected row stays available
    ''' to it.
    ''' </summary>
    Private Sub DGV_EV_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        If bDeSelectOnLostFocus Then
            Me.DGV_EV.MultiSelect = False
            Me.DGV_EV.MultiSelect = True
        End If
    End Sub

    '####CLIC DU DGV

    Private Sub DGV_EV_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' A double click anywhere in the grid edits whatever row is currently selected, which
        ' On_Event_Modify looks up itself.
        On_Event_Modify()
    End Sub

#End Region


#Region "Menu_Context_Event"

    ''' <summary>
    ''' The filter items show their state with a check image that is set or cleared each time the
    ''' menu opens, rather than through the menu's own check mark.
    ''' </summary>
    Private Sub Menu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If Me.TSMI_EventShowFutur.CheckState = CheckState.Checked Then
                Me.TSMI_EventShowFutur.Image = oIcon.ImageList_generic.Images("Check_01_16.png")
            Else
                Me.TSMI_EventShowFutur.Image = Nothing
            End If
            If Me.TSMI_EventShowDisable.CheckState = CheckState.Checked Then
                Me.TSMI_EventShowDisable.Image = oIcon.ImageList_generic.Images("Check_01_16.png")
            Else
                Me.TSMI_EventShowDisable.Image = Nothing
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub Menu_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        ' Pending window messages are processed before the close handler returns.
        Application.DoEvents()
    End Sub

#End Region


#Region "Menu_Event"

    ''' <summary>
    ''' Toggling this filter only calls Load_EventSort on the events already loaded and does not
    ''' query the database again.
    ''' </summary>
    Private Sub TSMI_EventShowFutur_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.TSMI_EventShowFutur.CheckState = CheckState.Checked Then
                Me.TSMI_EventShowFutur.CheckState = CheckState.Unchecked
            Else
                Me.TSMI_EventShowFutur.CheckState = CheckState.Checked
            End If
            Load_EventSort()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Like the future filter, this toggle only filters the loaded rows again and decides whether
    ''' status 2 rows are included.
    ''' </summary>
    Private Sub TSMI_EventShowDisable_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.TSMI_EventShowDisable.CheckState = CheckState.Checked Then
                Me.TSMI_EventShowDisable.CheckState = CheckState.Unchecked
            Else
                Me.TSMI_EventShowDisable.CheckState = CheckState.Checked
            End If
            Load_EventSort()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Opens the event editor in Add mode for the current holder. Only when the returned structure
    ''' reports bNeedUpdateData does it refresh the plugin data. A holder that is not positive shows
    ''' an information message instead of opening the editor.
    ''' </summary>
    Private Sub On_Event_Add()
        Try
            Dim iIdHolder As Integer
            iIdHolder = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, stSousRepPlug), stFicDllPlug), stNspPlug, CpnEnmHolder, Nothing))
            If iIdHolder > 0 Then

                'Creation de la structure de retour
                Dim oEvent As EventNotification
                oEvent.iIdHolder = iIdHolder

                'Chargement de la class principal et liaison des variables globals
                Dim oF_Ev As New F_Ev

                oF_Ev.eFormType = FormType.Add
                oF_Ev.oHandleParent = Me.Handle
                oF_Ev.Add(oEvent)

                Application.DoEvents()

                ' The editor's answer is read from oEvent after Add returns, and
                ' bNeedDisplayEventFutur turns on the future filter so a newly added future event
                ' is visible after the refresh.
                If oEvent.bNeedUpdateData Then

                    If oEvent.bNeedDisplayEventFutur Then
                        Me.TSMI_EventShowFutur.CheckState = CheckState.Checked
                    End If
                    ' The refresh goes through Update_PluginData with RefreshType.All rather than
                    ' Load_Event directly.
                    Update_PluginData(RefreshType.All, String.Empty)

                End If
            Else
                oMsg.ShowDialog(oRM.GetString("cPI_DAP_000_00016"), oRM.GetString("cPI_DAP_000_00040"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected filtered row into an EventNotification and opens the editor in Modify
    ''' mode. A null reference is left at its default and a null text is passed as an empty string.
    ''' bDeSelectOnLostFocus is False while the dialog is up and is restored afterwards, on the
    ''' error path as well.
    ''' </summary>
    Private Sub On_Event_Modify()
        Try
            Dim oDTRSelect As DataRow
            Dim iIndexDGV As Integer

            oDTRSelect = DGV_Get_DataRowSelected(DGV_EV, CpnDTBTbNmSort, iIndexDGV)
            If Not oDTRSelect Is Nothing Then

                Dim oEvent As New EventNotification
                oEvent.iIdEvent = CInt(oDTRSelect.Item("Event_id"))
                oEvent.bNeedUpdateData = False
                oEvent.iIdHolder = CInt(oDTRSelect.Item("Event_id_f_hol"))
                oEvent.oType = CInt(oDTRSelect.Item("Event_id_f_ty"))
                oEvent.oCriticality = CInt(oDTRSelect.Item("Event_id_f_cr"))
                If oDTRSelect.Item("Event_id_ref") IsNot System.DBNull.Value Then oEvent.iIdReference = CInt(oDTRSelect.Item("Event_id_ref"))
                oEvent.dDeadline = CDate(oDTRSelect.Item("Event_f_dl"))
                oEvent.stTitleDecrypted = oDTRSelect.Item("Event_f_tx").ToString
                If oDTRSelect.Item("Event_f_dd") IsNot System.DBNull.Value Then
                    oEvent.stTextDecrypted = oDTRSelect.Item("Event_f_dd").ToString
                Else
                    oEvent.stTextDecrypted = String.Empty
                End If
                oEvent.iDaysForNotification = CInt(oDTRSelect.Item("Event_f_ndj"))
                oEvent.oStatus = CInt(oDTRSelect.Item("Event_f_st"))

                Dim oF_Ev As New F_Ev

                oF_Ev.eFormType = FormType.Modify
                oF_Ev.oHandleParent = Me.Handle
                bDeSelectOnLostFocus = False
                oF_Ev.Modify(oEvent)

                Application.DoEvents()
                bDeSelectOnLostFocus = True

                If oEvent.bNeedUpdateData Then
                    If oEvent.bNeedDisplayEventFutur Then
                        Me.TSMI_EventShowFutur.CheckState = CheckState.Checked
                    End If

                    Dim iIndexFirstDisplayed As Integer
                    ' The scroll position is taken before the refresh, so the edited row can be
                    ' reselected by its id and shown near where it was.
                    iIndexFirstDisplayed = Me.DGV_EV.FirstDisplayedScrollingRowIndex
                    Update_PluginData(RefreshType.All, String.Empty)
                    DGV_SelectLineFromId(oEvent.iIdEvent.ToString, DGV_EV_id_ev.Index, Me.DGV_EV, iIndexFirstDisplayed)
                End If
            End If
        Catch ex As Exception
            bDeSelectOnLostFocus = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected event after a confirmation whose default answer is No. It looks up the
    ''' row in the full table by id and adds the Event_id_ref condition for type 1 events. The whole
    ''' plugin view is then refreshed.
    ''' </summary>
    Private Sub On_Event_Delete()
        Try
            Dim oDTRSelect As DataRow
            Dim iIndexDGV As Integer

            oDTRSelect = DGV_Get_DataRowSelected(DGV_EV, CpnDTBTbNmSort, iIndexDGV)
            If Not oDTRSelect Is Nothing Then

                bDeSelectOnLostFocus = False
                ' The title is upper-cased and put into the localized prompt.
                ' MessageBoxDefaultButton.Button2 makes Enter answer No.
                If oMsg.ShowDialog(String.Format(oRM.GetString("cPI_DAP_001_00019"), oDTRSelect.Item("Event_f_tx").ToString.ToUpper), oRM.GetString("cPI_DAP_000_00040"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' Suppression de l'évènement
                    Dim oDTR As DataRow

                    oDTR = oDataSetMain.Tables(CpnDTBTbNm).Rows.Find(CInt(oDTRSelect.Item("Event_id")))
                    Dim stTmpDelete As String
                    stTmpDelete = String.Empty
                    If CInt(oDTR.Item("Event_id_f_ty")) = 1 Then
                        stTmpDelete = " AND Event_id_ref=" & CInt(oDTR.Item("Event_id_ref"))
                    End If
                    Dim stSQL As String
                    stSQL = "DELETE FROM " & CpnBddTbNm & " WHERE Event_id=" & CStr(CInt(oDTRSelect.Item("Event_id"))) & stTmpDelete & ";"

                    ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)
                    Update_PluginData(RefreshType.All, String.Empty)

                End If
                bDeSelectOnLostFocus = True
            End If
        Catch ex As Exception
            bDeSelectOnLostFocus = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub Btn_EV_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_Event_Add()
    End Sub

    Private Sub Btn_EV_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_Event_Modify()
    End Sub

    Private Sub TSMI_EventModify_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_Event_Modify()
    End Sub

    Private Sub TSMI_EventAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_Event_Add()
    End Sub

    Private Sub TSMI_EventDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_Event_Delete()
    End Sub

    ''' <summary>
    ''' After confirmation, first collects the Event_id_ref of every disabled type 1 event of the
    ''' holder into the EventDisable table. It then deletes the holder's disabled events together
    ''' with every row matched by the condition built from those references. Active rows that share
    ''' such a reference are therefore deleted too.
    ''' </summary>
    Private Sub On_Event_DeleteDisable(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If oMsg.ShowDialog(oRM.GetString("cPI_DAP_001_00020"), oRM.GetString("cPI_DAP_000_00040"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim iIdHolder As Integer
                iIdHolder = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, stSousRepPlug), stFicDllPlug), stNspPlug, CpnEnmHolder, Nothing))
                ' Suppression des évènements désactivés
                Dim stSQL As String
                Dim stSQLWhere As String
                stSQL = "SELECT Event_id_ref FROM " & CpnBddTbNm & " WHERE Event_f_st=2 AND Event_id_f_hol=" & iIdHolder & " AND Event_id_f_ty=1;"
                LoadTableBddInTableDts("EventDisable", stSQL, oConnection, oDataSetMain, Nothing)
                ' Get_SQLWhereFromDataTable turns the collected Event_id_ref values into the
                ' condition placed in the second branch of the DELETE.
                stSQLWhere = Get_SQLWhereFromDataTable("Event_id_ref", "EventDisable", oDataSetMain, True)
                stSQL = "DELETE FROM " & CpnBddTbNm & " WHERE (Event_f_st=2 AND Event_id_f_hol=" & iIdHolder & ") OR (" & stSQLWhere & ");"

                ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)
                Update_PluginData(RefreshType.All, String.Empty)

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

#End Region


#Region "NotePad"

    ''' <summary>
    ''' Mirrors the Btn_EV handler under the same lock, and saves False for EventDisplayEV so the
    ''' notepad reopens next time. Unlike the event pane, no data is reloaded when the notepad is
    ''' chosen.
    ''' </summary>
    Private Sub Btn_NP_CheckedStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not bLoadingGesFine AndAlso Not bGlobalInProgress Then

                '############### VERROU EN ENTREE ##########################################
                bGlobalInProgress = True
                '###########################################################################

                If Me.Btn_NP.CheckState = CheckState.Checked Then

                    Me.Btn_EV.CheckState = CheckState.Unchecked

                    SetXml_KeyValue("EventNoteDisplayEV", False, "DashboardEventNote")
                    Btn_EV_CheckedStateChanged(False)
                    Me.Tool_EventNote.Invalidate()
                    Me.TC_EventNote.SelectTab(Me.TP_NP)
                Else
                    ' A click that would uncheck the only active toggle is undone, and the nested
                    ' handler call is ignored because the lock is held.
                    Me.Btn_NP.CheckState = CheckState.Checked
                End If

                '############### VERROU EN SORTIE ##########################################
                bGlobalInProgress = False
                '###########################################################################
            End If
        Catch ex As Exception

            '############### VERROU EN SORTIE ##########################################
            bGlobalInProgress = False
            '###########################################################################

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Fills the notepad for a positive holder id from one of two sources. A notepad file next to
    ''' the database file is imported, saved to the database and deleted, so it is read only once.
    ''' Otherwise the encrypted note of type 3 is loaded and decrypted, or a formatted placeholder
    ''' is written when there is none.
    ''' </summary>
    Private Sub Load_NotePad()
        Try

            Dim iIdHolder As Integer
            iIdHolder = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, stSousRepPlug), stFicDllPlug), stNspPlug, CpnEnmHolder, Nothing))

            If iIdHolder > 0 Then

                ' The import branch runs only when both the database file and the notepad file in
                ' its folder exist.
                If oFileFolder.FileExists(stPathFileDB) AndAlso oFileFolder.FileExists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stPathFileDB), CpnFileNotePad)) Then

                    RTB_NotePad.LoadFile(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stPathFileDB), CpnFileNotePad), RichTextBoxStreamType.RichText)
                    RTB_NotePad.Refresh()

                    ' On force le "NotePad_Validated"
                    NotePad_Validated(Nothing, Nothing)

                    oFileFolder.FileDelete(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stPathFileDB), CpnFileNotePad), String.Empty)

                Else
                    Dim stSQLTextExecute As String
                    stSQLTextExecute = String.Empty

                    Dim arrOfColumns(4) As String
                    arrOfColumns(0) = "SELECT Event_id, Note_f_tx FROM " & CpnBddTbNmNote & " WHERE Event_id_f_ty=3 AND Event_id_f_dsp="
                    arrOfColumns(1) = CStr(GetXml_KeyInteger(XmlDocReference, CpnStNmFil, String.Empty))
                    arrOfColumns(2) = " AND Event_id_f_hol="
                    arrOfColumns(3) = CStr(iIdHolder)
                    arrOfColumns(4) = ";"

                    stSQLTextExecute = String.Concat(arrOfColumns)
                    LoadTableBddInTableDts(CpnDTBTbNmNote, stSQLTextExecute, oConnection, oDataSetMain, Nothing)


                    Dim stTmp As String
                    stTmp = String.Empty
                    ' Exactly one row with non-null text is needed. Zero rows, several rows or a
                    ' null text all lead to the placeholder.
                    If oDataSetMain.Tables(CpnDTBTbNmNote).Rows.Count = 1 AndAlso oDataSetMain.Tables(CpnDTBTbNmNote).Rows(0).Item("Note_f_tx") IsNot System.DBNull.Value Then

                        ' The key pair is the same fixed-id and holder-id pair that
                        ' NotePad_Validated uses to encrypt, which is what makes the stored text
                        ' readable here.
                        Dim objEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue))
                        RTB_NotePad.Rtf = objEncryptData.DecryptData(oDataSetMain.Tables(CpnDTBTbNmNote).Rows(0).Item("Note_f_tx").ToString)

                    Else
                        RTB_NotePad.ResetText()
                        ' The placeholder is two blank lines followed by a localized message. The
                        ' whole text is then selected so the bold, indent and colour below apply
                        ' to all of it.
                        RTB_NotePad.AppendText(Environment.NewLine & Environment.NewLine & oRM.GetString("cPI_DAP_001_00018"))
                        RTB_NotePad.SelectAll()

                        On_NP_Bold()
                        Increase_Indent()
                        RTB_NotePad.SelectionColor = GesFineColor.ColorTextSelect
                        RTB_NotePad.DeselectAll()

                        ' On force le "NotePad_Validated"
                        NotePad_Validated(Nothing, Nothing)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Loading errors show the message with an extra localized line and no stack trace.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & Environment.NewLine & oRM.GetString("cPI_DAP_001_00034"), "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
        End Try
    End Sub

#End Region

#Region "NotePad_Gere_Validated"

    '#################################################################################################################
    '##### GESTION DU LIEN EXTERNE
    Private Sub NotePad_LinkClicked(ByVal sender As Object, ByVal e As LinkClickedEventArgs)
        Try
            ' The clicked link text is passed to Process.Start, which opens it with the shell's
            ' associated program. Failures show only the message, with an error icon.
            System.Diagnostics.Process.Start(e.LinkText)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    '##### GESTION DU LIEN EXTERNE
    '#################################################################################################################


    Private Sub NotePad_Validated(ByVal sender As Object, ByVal e As EventArgs)
        ' Saves the notepad while a waiting window from another plugin method is shown. It
        ' encrypts the RTF with the holder's key pair and updates the single type 3 note row for
        ' the current display id and holder. The waiting window is closed after the write.
        Try
            Dim stFolder As String
            Dim iIdHolder As Integer

            stFolder = System.IO.Path.Combine(oPlugin.Info.DirectoryPath, CpnSousRepWaiting)
            Run_SubStaticFromPlugin(stFolder, CpnFicDllWaiting, CpnMetWaiting, New Object() {oRM.GetString("cPI_DAP_000_00032"), True})

            iIdHolder = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, stSousRepPlug), stFicDllPlug), stNspPlug, CpnEnmHolder, Nothing))
            Dim objEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue))

            Dim stRtf As String
            ' Empty RTF is stored as SQL NULL, which Load_NotePad treats as "no note" and replaces
            ' with the placeholder.
            If Me.RTB_NotePad.Rtf <> String.Empty Then
                ' The encrypted text is wrapped in single quotes to make it a SQL string literal
                ' in the UPDATE below.
                stRtf = "'" & objEncryptData.EncryptData(Me.RTB_NotePad.Rtf) & "'"
            Else
                stRtf = "NULL"
            End If

            Dim stSQLReference As String
            stSQLReference = String.Empty
            stSQLReference = "UPDATE " & CpnBddTbNmNote & " SET Note_f_tx=" & stRtf & " WHERE Event_id_f_ty=3 AND Event_id_f_dsp=" & CStr(GetXml_KeyInteger(XmlDocReference, CpnStNmFil, String.Empty)) & " AND Event_id_f_hol=" & iIdHolder & ";"

            ExecuteSQLNonQuery(stSQLReference, oConnection, True, True, False, Nothing, String.Empty)

            Run_SubStaticFromPlugin(stFolder, CpnFicDllWaiting, CpnMetWaitingClose, New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & System.Environment.NewLine & oRM.GetString("cPI_DAP_001_00034"), "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
        End Try
    End Sub

#End Region

#Region "Menu_Context_NotePad"

    Private Sub ContextMenu_NotePad_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        ' Pending window messages are processed once the notepad context menu has closed.
        Application.DoEvents()
    End Sub

#End Region

#Region "Manage_NotePad"

    ' Gestion du menu 

    Private Sub On_NP_Cut()
        Try
            ' Cut, copy and paste go through the system clipboard via the RichTextBox, followed by
            ' a repaint.
            Me.RTB_NotePad.Cut()
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Copy()
        Try
            Me.RTB_NotePad.Copy()
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Paste()
        Try
            Me.RTB_NotePad.Paste()
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the selection font from its face and size, with the style computed by
    ''' Set_FontStyleAddRemove for Bold. A mixed selection makes SelectionFont return Nothing, and
    ''' then the main font's face and size are used with a Regular base. That replaces the mixed
    ''' fonts with a single one.
    ''' </summary>
    Private Sub On_NP_Bold()
        Try
            If Me.RTB_NotePad.SelectionFont IsNot Nothing Then
                Me.RTB_NotePad.SelectionFont = New Font(Me.RTB_NotePad.SelectionFont.Name, Me.RTB_NotePad.SelectionFont.Size, Set_FontStyleAddRemove(Me.RTB_NotePad.SelectionFont.Style, FontStyle.Bold))
            Else
                Me.RTB_NotePad.SelectionFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddRemove(FontStyle.Regular, FontStyle.Bold))
            End If
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Works like On_NP_Bold for Italic, with the same fallback to the main font when the selection
    ''' has several fonts.
    ''' </summary>
    Private Sub On_NP_Italic()
        Try
            If Me.RTB_NotePad.SelectionFont IsNot Nothing Then
                Me.RTB_NotePad.SelectionFont = New Font(Me.RTB_NotePad.SelectionFont.Name, Me.RTB_NotePad.SelectionFont.Size, Set_FontStyleAddRemove(Me.RTB_NotePad.SelectionFont.Style, FontStyle.Italic))
            Else
                Me.RTB_NotePad.SelectionFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddRemove(FontStyle.Regular, FontStyle.Italic))
            End If
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Works like On_NP_Bold for Underline, with the same main-font fallback for a mixed selection.
    ''' </summary>
    Private Sub On_NP_Underline()
        Try
            If Me.RTB_NotePad.SelectionFont IsNot Nothing Then
                Me.RTB_NotePad.SelectionFont = New Font(Me.RTB_NotePad.SelectionFont.Name, Me.RTB_NotePad.SelectionFont.Size, Set_FontStyleAddRemove(Me.RTB_NotePad.SelectionFont.Style, FontStyle.Underline))
            Else
                Me.RTB_NotePad.SelectionFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddRemove(FontStyle.Regular, FontStyle.Underline))
            End If

            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_AlignLeft()
        Try
            ' Alignment applies to the paragraphs touched by the selection, not to single
            ' characters.
            Me.RTB_NotePad.SelectionAlignment = HorizontalAlignment.Left
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_AlignCenter()
        Try
            Me.RTB_NotePad.SelectionAlignment = HorizontalAlignment.Center
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_AlignRight()
        Try
            Me.RTB_NotePad.SelectionAlignment = HorizontalAlignment.Right
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Bullet()
        Try
            ' Bullets are toggled from the current state of the selection, so one button both adds
            ' and removes them.
            If Me.RTB_NotePad.SelectionBullet Then
                Me.RTB_NotePad.SelectionBullet = False
            Else
                Me.RTB_NotePad.SelectionBullet = True
            End If
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_DecreaseIndent()
        Try
            ' The indent is reduced by NotePadIndentValueScale pixels. For example, an indent of
            ' 30 with a scale of 10 becomes 20.
            Me.RTB_NotePad.SelectionIndent = Me.RTB_NotePad.SelectionIndent - NotePadIndentValueScale
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds NotePadIndentValueScale to the selection's indent. Load_NotePad also uses it to indent
    ''' the placeholder text.
    ''' </summary>
    Private Sub Increase_Indent()
        Try
            Me.RTB_NotePad.SelectionIndent = Me.RTB_NotePad.SelectionIndent + NotePadIndentValueScale
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Undo()
        Try
            ' Undo and redo follow the RichTextBox's own history, including formatting changes
            ' made by the routines above.
            Me.RTB_NotePad.Undo()
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Redo()
        Try
            Me.RTB_NotePad.Redo()
            Me.RTB_NotePad.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Font()
        Try
            ' A mixed selection has no SelectionFont, so the main font is applied first to give
            ' the dialog a starting font. That change remains even if the dialog is cancelled.
            If Me.RTB_NotePad.SelectionFont Is Nothing Then
                Me.RTB_NotePad.SelectionFont = oFontMain
            End If

            With oFontDialog
                ' FontMustExist makes the dialog reject font names that are not installed.
                .Font = Me.RTB_NotePad.SelectionFont
                .FontMustExist = True
            End With

            If oFontDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Traitement du fait qu'il y a une erreur avec le formdesigner
                Application.DoEvents()
                Me.RTB_NotePad.SelectionFont = oFontDialog.Font
                Me.RTB_NotePad.Invalidate()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

    Private Sub On_NP_Color()
        Try
            With oColorDialog
                ' The dialog opens on the selection's current colour, fully expanded, with any
                ' colour allowed.
                .Color = Me.RTB_NotePad.SelectionColor
                .FullOpen = True
                .AnyColor = True
            End With
            If oColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Traitement du fait qu'il y a une erreur avec le formdesigner
                Application.DoEvents()
                Me.RTB_NotePad.SelectionColor = oColorDialog.Color
                Me.RTB_NotePad.Invalidate()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "DashboardEventNote", MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
        End Try
    End Sub

#End Region

#Region "Btn ToolStripStatus"

    ''' <summary>
    ''' Every toolbar button forwards to the shared routine, and the increase-indent button uses
    ''' Increase_Indent like the placeholder code.
    ''' </summary>
    Private Sub Btn_NP_Cut_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Cut()
    End Sub

    Private Sub Btn_NP_Copy_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Copy()
    End Sub

    Private Sub Btn_NP_Paste_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Paste()
    End Sub

    Private Sub Btn_NP_Bold_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Bold()
    End Sub

    Private Sub Btn_NP_Italic_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Italic()
    End Sub

    Private Sub Btn_NP_Underline_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Underline()
    End Sub

    Private Sub Btn_NP_AlignLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_AlignLeft()
    End Sub

    Private Sub Btn_NP_AlignCenter_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_AlignCenter()
    End Sub

    Private Sub Btn_NP_AlignRight_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_AlignRight()
    End Sub

    Private Sub Btn_NP_Bullet_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Bullet()
    End Sub

    Private Sub Btn_NP_DecreaseIndent_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_DecreaseIndent()
    End Sub

    Private Sub Btn_NP_IncreaseIndent_Click(ByVal sender As Object, ByVal e As EventArgs)
        Increase_Indent()
    End Sub

    Private Sub Btn_NP_Undo_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Undo()
    End Sub

    Private Sub Btn_NP_Redo_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Redo()
    End Sub

    Private Sub Btn_NP_Font_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Font()
    End Sub

    Private Sub Btn_NP_Color_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Color()
    End Sub

#End Region

#Region "Menu NotePad"

    ''' <summary>
    ''' The context-menu items call the same routines as the toolbar buttons, so both give the same
    ''' result on the current selection.
    ''' </summary>
    Private Sub TSMI_NP_Cut_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Cut()
    End Sub

    Private Sub TSMI_NP_Copy_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Copy()
    End Sub

    Private Sub TSMI_NP_Paste_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Paste()
    End Sub

    Private Sub TSMI_NP_Bold_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Bold()
    End Sub

    Private Sub TSMI_NP_Italic_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Italic()
    End Sub

    Private Sub TSMI_NP_Underline_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Underline()
    End Sub

    Private Sub TSMI_NP_AlignLeft_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_AlignLeft()
    End Sub

    Private Sub TSMI_NP_AlignCenter_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_AlignCenter()
    End Sub

    Private Sub TSMI_NP_AlignRight_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_AlignRight()
    End Sub

    Private Sub TSMI_NP_Bullet_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Bullet()
    End Sub

    Private Sub TSMI_NP_DecreaseIndent_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_DecreaseIndent()
    End Sub

    Private Sub TSMI_NP_IncreaseIndent_Click(ByVal sender As Object, ByVal e As EventArgs)
        Increase_Indent()
    End Sub

    Private Sub TSMI_NP_Undo_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Undo()
    End Sub

    Private Sub TSMI_NP_Redo_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Redo()
    End Sub

    Private Sub TSMI_NP_Font_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Font()
    End Sub

    Private Sub TSMI_NP_Color_Click(ByVal sender As Object, ByVal e As EventArgs)
        On_NP_Color()
    End Sub

#End Region

End Class
