' Attaches the event handlers of form F_ABM to its controls in one place: the context menu, the
' split container, the two data grids, toolbar drop-downs, menu items, buttons, combo boxes, date
' pickers and text inputs. The method only subscribes handlers through AddressOf, so what happens
' on each event comes from those handler methods. Wiring runs only while the form's window has not
' yet been created, so the call must come before the form is first shown. An exception raised
' during wiring is shown in a dialog with its message and stack trace instead of propagating to
' the caller.
Imports System.Data.SqlClient

Imports GesFineBdd.BddMod
Imports GesFineClass.Commun
Imports GesFineMsg
Imports GesFineClass
Imports MainAccountBook.A
Imports MainAccountBook.Aut
Imports MainAccountBook.B
Imports MainAccountBook.Budget
Imports MainAccountBook.Gestion
Imports MainAccountBook.H
Imports MainAccountBook.Header
Imports MainAccountBook.OpePrev
Imports MainAccountBook.Scan
Imports MainAccountBook.Statistique
Imports MainAccountBook.W

Partial Public Class F_ABM
    Inherits Form

#Region "Handler"
    ''' <summary>
    ''' Subscribes every handler in one pass and returns nothing. The Created guard below makes any
    ''' call after the window exists add nothing.
    ''' </summary>
    Public Sub Handler_F_ABM()

        ' The whole wiring sits in one Try, so the first failing AddHandler ends the pass.
        ' Handlers attached before it stay attached, and those after it are never attached.
        Try

            ' Created turns True once the form's window handle exists. Calling this during
            ' construction or before Show therefore wires each event once, and later calls skip
            ' the block entirely.
            If Created = False Then
                ' Opening carries a cancellable argument, so its handler can stop the menu from
                ' appearing. Closed runs after the menu has gone, whichever way it was dismissed.
                AddHandler ContextMenuStripABM.Opening, AddressOf ContextMenuStripABM_Opening
                AddHandler ContextMenuStripABM.Closed, AddressOf ContextMenuStripABM_Closed
                ' The context-menu item for clearing the date is wired separately from the menu's
                ' own events, so its click handler runs only when that item is chosen.
                AddHandler tsmi_RAZDateEncaissement.Click, AddressOf tsmi_RAZDateEncaissement_Click

                ' A click on this label is handled like a button; labels raise Click the same way
                ' other controls do.
                AddHandler L_TC_Futur.Click, AddressOf L_TC_Futur_Click

                ' SplitterMoving is raised repeatedly while the user drags, SplitterMoved once the
                ' drag ends, and SizeChanged when the whole container is resized. Between them all
                ' three cases of pane geometry changing are covered.
                AddHandler oFrmABMSplitContainer.SplitterMoved, AddressOf oFrmABMSplitContainer_SplitterMoved
                AddHandler oFrmABMSplitContainer.SplitterMoving, AddressOf oFrmABMSplitContainer_SplitterMoving
                AddHandler oFrmABMSplitContainer.SizeChanged, AddressOf oFrmABMSplitContainer_SizeChanged

                ' CellValueNeeded and CellValuePushed are the data-grid events used in virtual
                ' mode. The grid asks for each visible cell's value on demand and hands edited
                ' values back, instead of storing the values itself.
                AddHandler pDataGridViewABM.CellValueNeeded, AddressOf DataGridViewABM_CellValueNeeded
                AddHandler pDataGridViewABM.CellValuePushed, AddressOf DataGridViewABM_CellValuePushed
                ' CellClick and CellDoubleClick both fire on a double click, the single-click one
                ' first, so their handlers run in that order for the same cell.
                AddHandler pDataGridViewABM.CellClick, AddressOf DataGridViewABM_CellClick
                AddHandler pDataGridViewABM.CellDoubleClick, AddressOf DataGridViewABM_CellDoubleClick
                ' Enter and Leave bracket the pointer's stay over one cell. MouseUp gives the
                ' button and position after a click inside a cell.
                AddHandler pDataGridViewABM.CellMouseEnter, AddressOf DataGridViewABM_CellMouseEnter
                AddHandler pDataGridViewABM.CellMouseLeave, AddressOf DataGridViewABM_CellMouseLeave
                AddHandler pDataGridViewABM.CellMouseUp, AddressOf DataGridViewABM_CellMouseUp
                ' CellFormatting runs every time a cell is painted, so its handler is called often
                ' and decides the displayed text and style without changing the stored value.
                AddHandler pDataGridViewABM.CellFormatting, AddressOf DataGridViewABM_CellFormatting
                ' Raised when the grid needs a tooltip for the cell under the pointer; the handler
                ' supplies the text for that row and column.
                AddHandler pDataGridViewABM.CellToolTipTextNeeded, AddressOf DataGridViewABM_CellToolTipTextNeeded
                ' LostFocus and Scroll let the handlers react when the user leaves the grid or
                ' moves its visible rows.
                AddHandler pDataGridViewABM.LostFocus, AddressOf DataGridViewABM_LostFocus
                AddHandler pDataGridViewABM.Scroll, AddressOf DataGridViewABM_Scroll
                ' Width and display-order changes of columns are reported here, after the user
                ' resizes or drags a column header.
                AddHandler pDataGridViewABM.ColumnWidthChanged, AddressOf DataGridViewABM_ColumnWidthChanged
                AddHandler pDataGridViewABM.ColumnDisplayIndexChanged, AddressOf DataGridViewABM_ColumnDisplayIndexChanged
                ' MouseDown on the grid itself also fires outside cells, for example on empty
                ' space below the last row.
                AddHandler pDataGridViewABM.MouseDown, AddressOf DataGridViewABM_MouseDown

                ' The second grid receives the same fourteen events as the first, each routed to
                ' its own DataGridViewBP_Prev handler. A change to one grid's set of events needs
                ' the matching change here.
                AddHandler oDataGridViewBP_Prev.CellValueNeeded, AddressOf DataGridViewBP_Prev_CellValueNeeded
                AddHandler oDataGridViewBP_Prev.CellValuePushed, AddressOf DataGridViewBP_Prev_CellValuePushed
                AddHandler oDataGridViewBP_Prev.CellClick, AddressOf DataGridViewBP_Prev_CellClick
                AddHandler oDataGridViewBP_Prev.CellDoubleClick, AddressOf DataGridViewBP_Prev_CellDoubleClick
                AddHandler oDataGridViewBP_Prev.CellMouseEnter, AddressOf DataGridViewBP_Prev_CellMouseEnter
                AddHandler oDataGridViewBP_Prev.CellMouseLeave, AddressOf DataGridViewBP_Prev_CellMouseLeave
                AddHandler oDataGridViewBP_Prev.CellMouseUp, AddressOf DataGridViewBP_Prev_CellMouseUp
                AddHandler oDataGridViewBP_Prev.CellFormatting, AddressOf DataGridViewBP_Prev_CellFormatting
                AddHandler oDataGridViewBP_Prev.CellToolTipTextNeeded, AddressOf DataGridViewBP_Prev_CellToolTipTextNeeded
                AddHandler oDataGridViewBP_Prev.LostFocus, AddressOf DataGridViewBP_Prev_LostFocus
                AddHandler oDataGridViewBP_Prev.Scroll, AddressOf DataGridViewBP_Prev_Scroll
                AddHandler oDataGridViewBP_Prev.ColumnWidthChanged, AddressOf DataGridViewBP_Prev_ColumnWidthChanged
                AddHandler oDataGridViewBP_Prev.ColumnDisplayIndexChanged, AddressOf DataGridViewBP_Prev_ColumnDisplayIndexChanged
                AddHandler oDataGridViewBP_Prev.MouseDown, AddressOf DataGridViewBP_Prev_MouseDown


                ' This drop-down button gets a focus-loss handler and a column-width handler of
                ' its own, separate from the two grids.
                AddHandler tsddb_OPE_Manual.LostFocus, AddressOf tsddb_OPE_Manual_LostFocus
                AddHandler tsddb_OPE_Manual.ColumnWidthChanged, AddressOf oTsddb_OPE_Manual_ColumnWidthChanged

                ' ************************************************
                ' ******** handler ************

                AddHandler tsmi_cxComptesCaption.Click, AddressOf tsmi_ComptesCaptionABM_Click
                ' The Comptes and Rubriques menu items come in pairs, one per line, each routed to
                ' its own handler.
                AddHandler tsmi_cxRubriquesCaption.Click, AddressOf tsmi_RubriquesCaption_Click

                ' Line entries of the context menu, again one Comptes and one Rubriques item.
                AddHandler tsmi_cxComptesLine.Click, AddressOf tsmi_cxComptesLine_click
                AddHandler tsmi_cxRubriquesLine.Click, AddressOf tsmi_cxRubriquesLine_Click

                ' Operations entries for Comptes and Rubriques.
                AddHandler tsmi_cxComptesOpérations.Click, AddressOf tsmi_cxComptesOpérations_Click
                AddHandler tsmi_cxRubriquesOpérations.Click, AddressOf tsmi_cxRubriquesOpérations_Click

                ' Column-choice entries, one for each list.
                AddHandler tsmi_ChoixColComptesABM.Click, AddressOf tsmi_ChoixColComptesABM_Click
                AddHandler tsmi_ChoixColRubriquesABM.Click, AddressOf tsmi_ChoixColRubriquesABM_Click

                ' CheckedChanged is used rather than Click. It is raised whenever Checked changes,
                ' including when code sets it, so the handler also runs on programmatic toggles.
                AddHandler tsmi_cxSousComptes.CheckedChanged, AddressOf tsmi_cxSousComptes_CheckedChanged

                ' Navigation to the first, previous, next and last entry follows in four pairs, a
                ' Comptes item and a Rubriques item for each direction.
                AddHandler tsmi_cxComptes_Premiere.Click, AddressOf tsmi_cxComptes_Premiere_Click
                AddHandler tsmi_cxRubriques_Premiere.Click, AddressOf tsmi_cxRubriques_Premiere_Click

                AddHandler tsmi_cxComptes_Precedent.Click, AddressOf tsmi_cxComptes_Precedent_Click
                AddHandler tsmi_cxRubriques_Precedent.Click, AddressOf tsmi_cxRubriques_Precedent_Click

                AddHandler tsmi_cxComptes_Suivant.Click, AddressOf tsmi_cxComptes_Suivant_click
                AddHandler tsmi_cxRubriques_Suivant.Click, AddressOf tsmi_cxRubriques_Suivant_Click

                AddHandler tsmi_cxComptes_Derniere.Click, AddressOf tsmi_cxComptes_Derniere_Click
                AddHandler tsmi_cxRubriques_Derniere.Click, AddressOf tsmi_cxRubriques_Derniere_Click

                ' ********************************

                ' *************************************************************************************************************
                ' **** Categorie
                AddHandler ToolStripMenuItem_Categorie_Premiere.Click, AddressOf ToolStripMenuItem_Categorie_Premiere_Click
                ' Category navigation and creation items each get their own handler.
                AddHandler ToolStripMenuItem_Categorie_Precedente.Click, AddressOf ToolStripMenuItem_Categorie_Precedente_Click
                AddHandler tsmi_Categorie_Nouveau.Click, AddressOf tsmi_Categorie_Nouveau_Click
                ' The Suppression_Categorie item runs ToolStripMenuItem_Retrait_Click, a handler
                ' whose name does not follow the item's name.
                AddHandler tsmi_Suppression_Categorie.Click, AddressOf ToolStripMenuItem_Retrait_Click
                ' Two different items both named for the next category are wired here, each to its
                ' own handler.
                AddHandler tsmi_Categorie_Suivante.Click, AddressOf tsmi_Categorie_Suivante_Click
                AddHandler ToolStripMenuItem_Categorie_Suivante.Click, AddressOf ToolStripMenuItem_Categorie_Suivante_Click
                AddHandler ToolStripMenuItem_Categorie_Derniere.Click, AddressOf ToolStripMenuItem_Categorie_Derniere_Click
                AddHandler ToolStripMenuItem_Categorie_Validation.Click, AddressOf ToolStripMenuItem_Categorie_Validation_Click

                ' Three creation commands for sub-entries under the current category, each with a
                ' separate handler.
                AddHandler ToolStripMenuItem_Categorie_CreerSousCategorie.Click, AddressOf ToolStripMenuItem_Categorie_CreerSousCategorie_Click
                AddHandler ToolStripMenuItem_Categorie_CreerSousDepense.Click, AddressOf ToolStripMenuItem_Categorie_CreerSousDepense_Click
                AddHandler ToolStripMenuItem_Categorie_CreerSousRecette.Click, AddressOf ToolStripMenuItem_Categorie_CreerSousRecette_Click

                ' A second set of sub-entry creation items. Supprimer_Categorie is routed to
                ' tsmi_Supprimer_Rubrique_Click.
                AddHandler tsmi_Creer_SousRubrique.Click, AddressOf tsmi_Creer_SousRubrique_Click
                AddHandler tsmi_Supprimer_Categorie.Click, AddressOf tsmi_Supprimer_Rubrique_Click
                AddHandler tsmi_Creer_SousPoste.Click, AddressOf tsmi_Creer_SousPoste_Click
                AddHandler tsmi_Creer_SousRecette.Click, AddressOf tsmi_Creer_SousRecette_Click
                AddHandler tsmi_Supprimer_Categorie_Creation1.Click, AddressOf tsmi_Supprimer_Categorie_Creation1_Click

                ' The seven buttons for sub-accounts cover delete, add, edit, confirm, cancel and
                ' moving an entry up or down, each with its own click handler.
                AddHandler Button_SousComptes_suppression.Click, AddressOf Button_SousComptes_suppression_Click
                AddHandler Button_SousComptes_Ajout.Click, AddressOf Button_SousComptes_Ajout_Click
                AddHandler Button_SousComptes_Modification.Click, AddressOf Button_SousComptes_Modification_Click
                AddHandler Button_SousComptes_Validation.Click, AddressOf Button_SousComptes_Validation_Click
                AddHandler Button_SousComptes_Annulation.Click, AddressOf Button_SousComptes_Annulation_Click
                AddHandler Button_SousComptes_Monter.Click, AddressOf Button_SousComptes_Monter_Click
                AddHandler Button_SousComptes_Descendre.Click, AddressOf Button_SousComptes_Descendre_Click

                ' Add and remove items for assignments.
                AddHandler tsmi_Affectation_Ajout.Click, AddressOf tsmi_Affectation_Ajout_Click
                AddHandler tsmi_Affectation_Suppression.Click, AddressOf tsmi_Affectation_Suppression_Click

                ' DropDownOpening fires just before the display menu opens, so its handler can
                ' adjust the day, week, month and year items before they are seen.
                AddHandler tsddb_Affichage.DropDownOpening, AddressOf tsddb_Affichage_DropDownOpening
                ' One click handler for each display granularity: day, week, month and year.
                AddHandler tsmi_Affichage_Jour.Click, AddressOf tsmi_Affichage_Jour_Click
                AddHandler tsmi_Affichage_Semaine.Click, AddressOf tsmi_Affichage_Semaine_Click
                AddHandler tsmi_Affichage_Mois.Click, AddressOf tsmi_Affichage_Mois_Click
                AddHandler tsmi_Affichage_Annee.Click, AddressOf tsmi_Affichage_Annee_Click

                ' *************************************************************************************************************
                AddHandler tss_ComboBox_Affectation.KeyDown, AddressOf tss_ComboBox_Affectation_KeyDown
                ' SelectedIndexChanged is raised whenever the selection changes, whether by the
                ' user or by code. Because it is attached before the form exists, filling or
                ' presetting this combo box later also runs the handler.
                AddHandler tss_ComboBox_Affectation.SelectedIndexChanged, AddressOf tss_ComboBox_Affectation_SelectedIndexChanged

                ' The Rubriques and Postes combo boxes react only to selection changes and get no
                ' key handler.
                AddHandler tss_ComboBox_Rubriques.SelectedIndexChanged, AddressOf tss_ComboBox_Rubriques_SelectedIndexChanged
                AddHandler tss_ComboBox_Postes.SelectedIndexChanged, AddressOf tss_ComboBox_Postes_SelectedIndexChanged

                ' KeyPress on both date pickers sees typed characters before the control takes
                ' them.
                AddHandler tss_DateTimePicker_DateDebut.KeyPress, AddressOf tss_DateTimePicker_DateDebut_KeyPress
                AddHandler tss_DateTimePicker_DateFin.KeyPress, AddressOf tss_DateTimePicker_DateFin_KeyPress

                ' Validated fires after focus leaves the picker and validation has passed, so
                ' these handlers see the final date the user settled on.
                AddHandler tss_DateTimePicker_DateDebut.Validated, AddressOf tss_DateTimePicker_DateDebut_Validated
                AddHandler tss_DateTimePicker_DateFin.Validated, AddressOf tss_DateTimePicker_DateFin_Validated

                ' ValueChanged fires on every change of the date, including each step made while
                ' typing or using the calendar.
                AddHandler tss_DateTimePicker_DateDebut.ValueChanged, AddressOf tss_DateTimePicker_DateDebut_ValueChanged
                AddHandler tss_DateTimePicker_DateFin.ValueChanged, AddressOf tss_DateTimePicker_DateFin_ValueChanged

                ' DropDown and CloseUp fire when the calendar popup opens and closes, bracketing
                ' the value changes made inside it.
                AddHandler tss_DateTimePicker_DateDebut.DropDown, AddressOf tss_DateTimePicker_DateDebut_DropDown
                AddHandler tss_DateTimePicker_DateFin.DropDown, AddressOf tss_DateTimePicker_DateFin_DropDown

                AddHandler tss_DateTimePicker_DateDebut.CloseUp, AddressOf tss_DateTimePicker_DateDebut_CloseUp
                AddHandler tss_DateTimePicker_DateFin.CloseUp, AddressOf tss_DateTimePicker_DateFin_CloseUp

                ' From here on most combo boxes get a KeyDown handler beside SelectedIndexChanged,
                ' so keyboard input can be handled apart from selection changes.
                AddHandler tss_ComboBox_Number_Selection.KeyDown, AddressOf tss_ComboBox_Number_Selection_KeyDown
                AddHandler tss_ComboBox_Number_Selection.SelectedIndexChanged, AddressOf tss_ComboBox_Number_Selection_SelectedIndexChanged

                AddHandler tss_ComboBox_Compte.KeyDown, AddressOf tss_ComboBox_Compte_KeyDown
                AddHandler tss_ComboBox_Compte.SelectedIndexChanged, AddressOf tss_ComboBox_Compte_SelectedIndexChanged

                AddHandler tss_ComboBox_Exercice.KeyDown, AddressOf tss_ComboBox_Exercice_KeyDown
                AddHandler tss_ComboBox_Exercice.SelectedIndexChanged, AddressOf tss_ComboBox_Exercice_SelectedIndexChanged

                AddHandler tss_ComboBox_Periode.KeyDown, AddressOf tss_ComboBox_Periode_KeyDown
                AddHandler tss_ComboBox_Periode.SelectedIndexChanged, AddressOf tss_ComboBox_Periode_SelectedIndexChanged

                ' The month combo box reacts only to selection changes.
                AddHandler tss_ComboBox_Mois.SelectedIndexChanged, AddressOf tss_ComboBox_Mois_SelectedIndexChanged

                AddHandler tss_ComboBox_Tiers.KeyDown, AddressOf tss_ComboBox_Tiers_KeyDown
                AddHandler tss_ComboBox_Tiers.SelectedIndexChanged, AddressOf tss_ComboBox_Tiers_SelectedIndexChanged

                AddHandler tss_ComboBox_InfosABM.KeyDown, AddressOf tss_ComboBox_InfosABM_KeyDown
                AddHandler tss_ComboBox_InfosABM.SelectedIndexChanged, AddressOf tss_ComboBox_InfosABM_SelectedIndexChanged

                ' For a given key, KeyDown is raised before KeyPress. Enter fires when the control
                ' receives focus, and ValueChanged when its number changes.
                AddHandler tss_Numericupdown_Number_Enter.ValueChanged, AddressOf tss_Numericupdown_Number_Enter_ValueChanged
                AddHandler tss_Numericupdown_Number_Enter.KeyPress, AddressOf tss_Numericupdown_Number_Enter_KeyPress
                AddHandler tss_Numericupdown_Number_Enter.KeyDown, AddressOf tss_Numericupdown_Number_Enter_KeyDown
                AddHandler tss_Numericupdown_Number_Enter.Enter, AddressOf tss_Numericupdown_Number_Enter_Enter

                ' The category combo box follows the same pattern as the other combo boxes:
                ' KeyDown plus SelectedIndexChanged.
                AddHandler tss_ComboBox_Categorie.KeyDown, AddressOf tss_ComboBox_Categorie_KeyDown
                AddHandler tss_ComboBox_Categorie.SelectedIndexChanged, AddressOf tss_ComboBox_Categorie_SelectedIndexChanged

                ' The label box subscribes to ValueChanged, KeyPress, KeyDown and Enter, the same
                ' four events as the numeric input above.
                AddHandler tss_TextBox_Libelle.ValueChanged, AddressOf tss_TextBox_Libelle_ValueChanged
                AddHandler tss_TextBox_Libelle.KeyPress, AddressOf tss_TextBox_Libelle_KeyPress
                AddHandler tss_TextBox_Libelle.KeyDown, AddressOf tss_TextBox_Libelle_KeyDown
                AddHandler tss_TextBox_Libelle.Enter, AddressOf tss_TextBox_Libelle_Enter

                ' The revision box handles typed characters and, after focus leaves, the validated
                ' value.
                AddHandler tss_TextBox_Revision.KeyPress, AddressOf tss_TextBox_Revision_KeyPress
                AddHandler tss_TextBox_Revision.Validated, AddressOf tss_TextBox_Revision_Validated

                ' ***********************************************************************
            End If


        Catch ex As Exception
            ' Any exception, for example from a control field that is Nothing when its event is
            ' accessed, is shown with its message and stack trace. The dialog caption comes from
            ' g.ap, and execution goes on after the dialog closes.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
#End Region
End Class
