' Runs a wizard dialog that fills a budget's provision lines, either by cloning another budget's
' lines or by deriving monthly amounts from past account movements or typed values. Open loads the
' reference-year, rounding and kind lists into the shared oDataSetMain and reveals the step-1
' groups one at a time as the user answers. BtnNext moves to step 2, where
' FORM_RemplissageDataTable loads a per-category table and mirrors it into DgvCatValue, and
' DGV_CellValueChanged writes grid edits back into that table. BtnEnd runs FORM_EcritureTable,
' which replaces the budget's lines through batched SQL and refreshes the parent
' BudgetProvisionForm. A plugin is opened before loading and writing and closed once the form has
' loaded or the write is done, and bGlobalInProgress is passed to the combo and numeric helpers
' and also serves here as a re-entrancy guard.
Option Explicit On
Option Strict On

Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass


Partial Public Class BudgetProvInputForm
  Inherits System.Windows.Forms.Form

#Region "variable"

  ''' <summary>
  ''' Public so the opener can supply the owner's window handle; both close handlers pass it to
  ''' CloseFormTopMost together with this form.
  ''' </summary>
  Public oHandleParent As IntPtr

  ''' <summary>
  ''' Manual form size produced by FormLayout through Set_ScaleVariableForm from the 770 x 525
  ''' design size; Open applies it as the form size and FORM_Load as the minimum size, so the form
  ''' can grow but not shrink below it.
  ''' </summary>
  Private iFormHeightManual As Integer
  Private iFormWidthManual As Integer

  ''' <summary>
  ''' Budget and holder the provisions are written for: its year, account list, budget id and holder
  ''' id feed the year combo, the count and delete queries, the average query and the key used for
  ''' cloned notes.
  ''' </summary>
  Private mBPHolderSelected As GesFineBdd.BddMod.BPHolder
  ''' <summary>
  ''' DGV_CellValueChanged acts only while this is False; FORM_RemplissageDataTable sets it to False
  ''' when building the table fails.
  ''' </summary>
  Private bLoadMainFinished As Boolean = False

  ''' <summary>
  ''' Parent form: its add button and menu item are disabled while this dialog is open, its chart
  ''' tag supplies the currency unit, its date-reference combo picks the date column for averages,
  ''' and it is reloaded after writing.
  ''' </summary>
  Private F_BPLinked As BudgetProvisionForm

#End Region

#Region "formulaire"
#Region "ouverture"
  ''' <summary>
  ''' Only builds the designer controls; nothing is configured until Open is called, which must
  ''' follow construction.
  ''' </summary>
  Sub New()

    ' Cet appel est requis par le concepteur.
    InitializeComponent()

  End Sub

  ''' <summary>
  ''' Entry point: stores the parent and budget, wires events, applies texts and layout, then fills
  ''' the reference-year combo from the budget's account list and preselects the year before the
  ''' budget year, so budget year Y proposes Y - 1. With no year available the dialog is abandoned
  ''' with a warning instead of shown.
  ''' </summary>
  Public Sub Open(ByVal oF_BPSelected As BudgetProvisionForm, ByVal strBPHolderSelected As GesFineBdd.BddMod.BPHolder)
    Try
      'Ouverture du plugin
      Dim strRepertoire As String = IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS)
      Dim strClass As String = CST_PLUGIN_CLASS
      Dim stMethodName As String = CST_PLUGIN_OPEN
      Dim arg() As Object = {oRM.GetString(CST_MODULE_CATEGORY), True}
      ' The plugin stays open while the form loads; FORM_Load closes it once the form appears, and
      ' the no-data branch below closes it when the form is never shown.
      Run_SubStaticFromPlugin(strRepertoire, strClass, stMethodName, arg)

      'instanciation des variable
      F_BPLinked = oF_BPSelected
      mBPHolderSelected = strBPHolderSelected

      'Evènements, textes et mise en forme du formulaire
      AddHandlers()
      FormText(Me)
      FormLayout(Me)

      'Remplissage des combos
      Get_YearTransactionCombo(CbYearRef, CST_SQLVAR_ACCOUNT, _
                               mBPHolderSelected.stListAccount, True, 0, bGlobalInProgress, _
                               mBPHolderSelected.iYear - 1)

      ' With no selectable reference year none of the later steps can run, so the user is warned
      ' and the dialog closed.
      If CbYearRef.Items.Count <= 0 Then
        oMsg.ShowDialog(oRM.GetString(CST_MESSAGE_NOT_DATA_AVAILABLE), _
                        oRM.GetString(CST_MESSAGE_TITLE_WARNING), MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' The form has not been shown, so its Load event never fires and the plugin opened above
        ' would stay open; it is therefore closed explicitly right after.
        Me.Close()
        'Fermeture du plugin
        Dim strRepertoire1 As String = IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS)
        Dim strClass1 As String = CST_PLUGIN_CLASS
        Dim stMethodName1 As String = CST_PLUGIN_CLOSE
        Dim arg1() As Object = {True}
        Run_SubStaticFromPlugin(strRepertoire1, strClass1, stMethodName1, arg1)
      Else
        'Liste des arrondis
        Get_BudgetProvRoundCombo(Me.CbRound, CST_TEXT_ROUND, bGlobalInProgress)

        'Liste type: catégorie ou sous-catégorie
        Get_BudgetProvValueCombo(CST_TEXT_CATEGORY)
        ' The kind column is a combo bound to the table just loaded, with ids as values; the grid
        ' later stores BPValueType numbers as strings in it, which DGV_CellValueChanged converts
        ' back with CInt, so those ids must match the enum values.
        Me.DgvKind.DataSource = oDataSetMain.Tables(CST_TEXT_CATEGORY)
        Me.DgvKind.DisplayMember = CST_SQLVAR_BDBPV_VALUE_LABEL
        Me.DgvKind.ValueMember = CST_SQLVAR_ID

        'Masquage des GB et des boutons
        Me.GbCat.Visible = False
        Me.LRound.Visible = False
        Me.CbRound.Visible = False
        Me.GbValue.Visible = False
        Me.BtnNext.Visible = False
        Me.BtnPrevious.Visible = False
        Me.BtnEnd.Visible = False

        'Deselectionne les boutons menus des catégories
        F_BPLinked.Btn_BP_Add.Enabled = False
        F_BPLinked.M_BP_Add.Enabled = False

        'Affance la taille original du formulaire
        Me.Size = New Drawing.Size(iFormWidthManual, iFormHeightManual)

        'focus sur le bouton quitter
        Me.Cancel.Select()

        'Affiche le formulaire
        Me.Show()
      End If
    Catch ex As Exception
      ' Cleared because the combo helpers above receive this shared flag and the failure may have
      ' left it set.
      bGlobalInProgress = False
      oMsg.ShowDialog(ex.Message _
                          + System.Environment.NewLine _
                          + ex.StackTrace, _
                          CST_MESSAGE_TITLE_ERROR, _
                          MessageBoxButtons.OK, _
                          MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Attaches every control event to its handler. The Created check attaches them only before the
  ''' window exists, so a later call after the form has been shown does not subscribe a second time
  ''' and make each handler run twice.
  ''' </summary>
  Sub AddHandlers()
    Try
      If Not Me.Created Then
        AddHandler MyBase.Load, AddressOf FORM_Load
        AddHandler MyBase.FormClosing, AddressOf FORM_FormClosing
        AddHandler MyBase.FormClosed, AddressOf FORM_FormClosed

        ' The grid is filled by code, so the value handler also runs for every programmatic cell
        ' assignment made in FORM_RemplissageDataTable and inside the handler itself.
        AddHandler Me.DgvCatValue.CellValueChanged, AddressOf DGV_CellValueChanged
        AddHandler Me.DgvCatValue.EditingControlShowing, AddressOf DGV_EditingControlShowing

        ' BtnEnd performs the write; Previous and Next only switch wizard tabs; Cancel only
        ' closes.
        AddHandler Me.BtnEnd.Click, AddressOf FORM_EcritureTable
        AddHandler Me.BtnPrevious.Click, AddressOf BUTTON_Click2
        AddHandler Me.BtnNext.Click, AddressOf BUTTON_Click3
        AddHandler Me.Cancel.Click, AddressOf BUTTON_Click4

        AddHandler Me.CbYearRef.SelectedIndexChanged, AddressOf CB_VariableRef_SelectedIndexChanged
        AddHandler Me.CbYearRef.KeyDown, AddressOf FORM_KeyDown

        ' Both grouping radios have handlers with the same body, since switching between category
        ' and subcategory must discard any provision table already loaded.
        AddHandler Me.RbCat.CheckedChanged, AddressOf RB_VariableKind_CheckedChanged
        AddHandler Me.RbSubCat.CheckedChanged, AddressOf RB_VariableKind_CheckedChanged2

        AddHandler Me.CbRound.SelectedIndexChanged, AddressOf CB_Round_SelectedIndexChanged
        AddHandler Me.CbRound.KeyDown, AddressOf CB_KeyDown

        ' The value radios only toggle Next/End visibility and, for clone, the step-1 inputs; the
        ' chosen method itself is read from the radios when the table is built and when it is
        ' written.
        AddHandler Me.RbValueAll.CheckedChanged, AddressOf RB_ValueAll_CheckedChanged
        AddHandler Me.RB_ValueCat.CheckedChanged, AddressOf RB_ValueCat_CheckedChanged
        AddHandler Me.RB_Average1Year.CheckedChanged, AddressOf RB_VariableValue_CheckedChanged
        AddHandler Me.RbAverage1Yearpc.CheckedChanged, AddressOf RB_VariableValue_CheckedChanged3
        AddHandler Me.RbAverageNYear.CheckedChanged, AddressOf RB_VariableValue_CheckedChanged2
        AddHandler Me.RbClone.CheckedChanged, AddressOf RB_VariableValue_CheckedChanged5
        AddHandler Me.RbBlank.CheckedChanged, AddressOf RB_VariableValue_CheckedChanged4

        ' The two numeric boxes share the same key handling but are formatted differently: whole
        ' numbers for the year count, two decimals for the percentage.
        AddHandler Me.NudAverageNYear.ValueChanged, AddressOf NUD_AverageNYear_ValueChanged
        AddHandler Me.NudAverageNYear.KeyPress, AddressOf NUD_KeyPress
        AddHandler Me.NudAverageNYear.KeyDown, AddressOf NUD_KeyDown
        AddHandler Me.NudAverageNYear.Enter, AddressOf NUD_AverageNYear_Enter

        AddHandler Me.NudAverage1Yearpc.ValueChanged, AddressOf NUD_Average1Yearpc_ValueChanged
        AddHandler Me.NudAverage1Yearpc.KeyPress, AddressOf NUD_KeyPress2
        AddHandler Me.NudAverage1Yearpc.KeyDown, AddressOf NUD_KeyDown2
        AddHandler Me.NudAverage1Yearpc.Enter, AddressOf NUD_Average1Yearpc_Enter
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, _
                      CST_MESSAGE_TITLE_ERROR, _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Takes every caption from the resource manager oRM and prefixes button captions with
  ''' CST_TEXT_BUTN; any exception is swallowed and reported only as a False result.
  ''' </summary>
  Private Function FormText(ByVal e As BudgetProvInputForm) As Boolean
    Try
      'Titre du formulaire
      e.Text = oRM.GetString(CST_FORM_BPI_MAIN)

      'Label
      e.LYear.Text = oRM.GetString(CST_FORM_BPI_YEAR)
      e.GbCat.Text = oRM.GetString(CST_FORM_BPI_TYPE)
      e.RbCat.Text = oRM.GetString(CST_FORM_BPI_CAT)
      e.RbSubCat.Text = oRM.GetString(CST_FORM_BPI_SUBCAT)
      e.LRound.Text = oRM.GetString(CST_FORM_BPI_ROUND)
      e.GbValue.Text = oRM.GetString(CST_FORM_BPI_VALUE)
      e.RbValueAll.Text = oRM.GetString(CST_FORM_BPI_VALUE_ALL)
      e.GB_Average.Text = oRM.GetString(CST_FORM_BPI_AVERAGE)
      e.RB_Average1Year.Text = oRM.GetString(CST_FORM_BPI_AVERAGE_1)
      e.RbAverage1Yearpc.Text = oRM.GetString(CST_FORM_BPI_AVERAGE_PC)
      e.RbAverageNYear.Text = oRM.GetString(CST_FORM_BPI_AVERAGE_N)
      e.LAverageNYear.Text = oRM.GetString(CST_FORM_BPI_NYEAR)
      e.RB_ValueCat.Text = oRM.GetString(CST_FORM_BPI_VALUE_CAT)
      e.RbClone.Text = oRM.GetString(CST_FORM_BPI_VALUE_CLONE)
      e.RbBlank.Text = oRM.GetString(CST_FORM_BPI_VALUE_BLANK)
      e.LCatValue.Text = oRM.GetString(CST_FORM_BPI_DGV_VALUE)
      e.DgvCat.HeaderText = oRM.GetString(CST_DGV_BUDGETPROV_CATEGORY)
      e.DgvSubCat.HeaderText = oRM.GetString(CST_DGV_BUDGETPROV_SUBCAT)
      e.DgvKind.HeaderText = oRM.GetString(CST_DGV_BUDGETPROV_KIND)
      e.DgvValue.HeaderText = oRM.GetString(CST_DGV_BUDGETPROV_VALUE)
      e.DgvUnit.HeaderText = oRM.GetString(CST_DGV_BUDGETPROV_UNIT)

      'Bouton
      e.BtnPrevious.Text = CST_TEXT_BUTN + oRM.GetString(CST_BUTTON_PREVIOUS)
      e.BtnNext.Text = CST_TEXT_BUTN + oRM.GetString(CST_BUTTON_NEXT)
      e.BtnEnd.Text = CST_TEXT_BUTN + oRM.GetString(CST_BUTTON_END)
      e.Cancel.Text = CST_TEXT_BUTN + oRM.GetString(CST_BUTTON_QUIT)

      'Retour Vrai
      Return True

    Catch ex As Exception
      'Retour False en cas d'erreur
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Applies icon, font and DPI scaling, then sets the splitter so the button pane keeps 32 design
  ''' pixels scaled by the current font height over 13: at height 13 the pane is 32 pixels, at
  ''' height 16 it is 32 x 16 / 13, about 39. Errors are swallowed and returned as False.
  ''' </summary>
  Private Function FormLayout(ByVal e As BudgetProvInputForm) As Boolean
    Try
      'Icon du formulaire
      e.Icon = oIconLogoGesFine

      'Police du formulaire
      e.Font = oFontMain

      'Redimensionne les objects graphiques avec la taille
      'de base de la police de 96 dpi et une taille de 8.25
      Set_ScalePanel(e, e.Controls, Nothing)

      'Redimentionne les collones des datagridview avec la taille
      'de base de la police de 96 dpi et une taille de 8.25
      Set_ScaleDGVColumns(e, e.DgvCatValue)

      'Pour faire la taille par defaut du splitcontainer on utilise 32(taille max des boutons buttons) 
      'La splitcontainer est austomiquement dimentionnée proportionnellement 
      'à la taille de base de la police de 96 dpi et une taille de 8.25
      e.SplitContainer1.SplitterDistance = CInt(e.SplitContainer1.Height - 32 * e.CurrentAutoScaleDimensions.Height / 13)

      'Pour faire la taille par defaut de management du formulaire 
      'on utilise 770 pour le width et 525 pour le height 
      'La taille du form est austomiquement dimentionnée proportionnellement 
      'à la taille de base de la police de 96 dpi et une taille de 8.25
      Set_ScaleVariableForm(e, 770, 525, iFormWidthManual, iFormHeightManual)

      'Couleur des labels inte form
      e.LYear.ForeColor = GesFineColor.ColorTextControl
      ' Labels and group boxes take the application text color while the radio buttons and labels
      ' inside them keep the system text color.
      e.LRound.ForeColor = GesFineColor.ColorTextControl
      e.LCatValue.ForeColor = GesFineColor.ColorTextControl
      e.GbCat.ForeColor = GesFineColor.ColorTextControl
      e.RbCat.ForeColor = Drawing.SystemColors.ControlText
      e.RbSubCat.ForeColor = Drawing.SystemColors.ControlText
      e.GbValue.ForeColor = GesFineColor.ColorTextControl
      e.RbValueAll.ForeColor = Drawing.SystemColors.ControlText
      e.RB_ValueCat.ForeColor = Drawing.SystemColors.ControlText
      e.RB_Average1Year.ForeColor = Drawing.SystemColors.ControlText
      e.RbAverage1Yearpc.ForeColor = Drawing.SystemColors.ControlText
      e.LAverage1Yearpc.ForeColor = Drawing.SystemColors.ControlText
      e.RbAverageNYear.ForeColor = Drawing.SystemColors.ControlText
      e.LAverageNYear.ForeColor = Drawing.SystemColors.ControlText
      e.RbClone.ForeColor = Drawing.SystemColors.ControlText
      e.RbBlank.ForeColor = Drawing.SystemColors.ControlText

      'Allow to edit direcly datagridview
      e.DgvCatValue.EditMode = DataGridViewEditMode.EditOnEnter

      'Aligne à droite le texte de la colonne valeur
      e.DgvValue.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      ' Value cells are right-aligned to match their header; the unit column gets the control
      ' background so it stands apart from the editable value column.
      e.DgvValue.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      'Couleur foncé pour la column unit
      e.DgvUnit.DefaultCellStyle.BackColor = Drawing.SystemColors.Control

      'Retourne vrai si tout c'est bien passé
      Return True
    Catch ex As Exception
      'Retourne faux en cas d'erreur
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Runs once, when the form is first shown: fixes the minimum size to the scaled size, points the
  ''' help provider at the path from the XML settings, and closes the plugin opened by Open.
  ''' </summary>
  Private Sub FORM_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      'on défini le max formWidth auto size formHight
      Me.MinimumSize = New Drawing.Size(iFormWidthManual, iFormHeightManual)

      'Var Aide
      Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, _
                                                       CST_HELP_PATH, _
                                                       String.Empty)

      'Fermeture du plugin
      Dim strRepertoire As String = IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS)
      Dim strClass As String = CST_PLUGIN_CLASS
      Dim stMethodName As String = CST_PLUGIN_CLOSE
      Dim arg() As Object = {True}
      Run_SubStaticFromPlugin(strRepertoire, strClass, stMethodName, arg)
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Passes True here and False from FormClosed to CloseFormTopMost, each time with this form and
  ''' the owner handle.
  ''' </summary>
  Private Sub FORM_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
    'Close la form and the same parent
    CloseFormTopMost(sender, oHandleParent, True)
  End Sub
#End Region

#Region "fermeture"
  ''' <summary>
  ''' Re-enables the parent's add commands and removes the working tables from the shared
  ''' oDataSetMain. Removing the provision table matters because FORM_RemplissageDataTable builds it
  ''' only when absent, so a leftover copy would be reused by the next dialog.
  ''' </summary>
  Private Sub FORM_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
    Try
      'Close la form and the same parent
      CloseFormTopMost(sender, oHandleParent, False)

      'Activation des bouton menus des catégories
      F_BPLinked.Btn_BP_Add.Enabled = True
      F_BPLinked.M_BP_Add.Enabled = True

      'enleve les données du dataset
      If Not oDataSetMain Is Nothing Then
        ' Each removal is guarded because a table exists only if its step was reached, and
        ' removing a missing name from a DataTableCollection throws.
        If Not oDataSetMain.Tables(CST_TEXT_ROUND) Is Nothing Then
          oDataSetMain.Tables.Remove(CST_TEXT_ROUND)
        End If

        If Not oDataSetMain.Tables(CST_TEXT_CATEGORY) Is Nothing Then
          oDataSetMain.Tables.Remove(CST_TEXT_CATEGORY)
        End If

        If Not oDataSetMain.Tables(CST_SQLVAR_ACCOUNT) Is Nothing Then
          oDataSetMain.Tables.Remove(CST_SQLVAR_ACCOUNT)
        End If

        If Not oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV) Is Nothing Then
          oDataSetMain.Tables.Remove(CST_SQLVAR_BUDGETPROV)
        End If
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
#End Region
#End Region

#Region "Step1"

  ''' <summary>
  ''' Reveals the grouping choice only for a positive year; the AndAlso chain keeps CInt from
  ''' running on a missing or empty item, and a non-numeric item would land in the error dialog.
  ''' </summary>
  Private Sub CB_VariableRef_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      If Not CbYearRef.SelectedItem Is Nothing AndAlso _
         CbYearRef.SelectedItem.ToString <> String.Empty AndAlso _
         CInt(CbYearRef.SelectedItem) > 0 Then
        Me.GbCat.Visible = True
      End If

    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Enter in the year combo moves focus on like Tab.
  ''' </summary>
  Private Sub FORM_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    CB_KeyEnterToTab(e)
  End Sub
  ''' <summary>
  ''' Choosing a grouping reveals the rounding combo and drops any provision table already built, so
  ''' the next build queries with the new grouping instead of reusing rows of the other kind.
  ''' </summary>
  Private Sub RB_VariableKind_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      Me.LRound.Visible = True
      Me.CbRound.Visible = True
      If Not oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV) Is Nothing Then
        oDataSetMain.Tables.Remove(CST_SQLVAR_BUDGETPROV)
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub RB_VariableKind_CheckedChanged2(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      Me.LRound.Visible = True
      Me.CbRound.Visible = True
      If Not oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV) Is Nothing Then
        oDataSetMain.Tables.Remove(CST_SQLVAR_BUDGETPROV)
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Any rounding choice reveals the value group; the rounding itself is read only when averages
  ''' are formatted in FORM_EcritureTable.
  ''' </summary>
  Private Sub CB_Round_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      Me.GbValue.Visible = True
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                 + System.Environment.NewLine _
                 + ex.StackTrace, _
                 CST_MESSAGE_TITLE_ERROR, _
                 MessageBoxButtons.OK, _
                 MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Enter in the rounding combo moves focus on like Tab.
  ''' </summary>
  Private Sub CB_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    CB_KeyEnterToTab(e)
  End Sub
  ''' <summary>
  ''' CheckedChanged fires on both checking and clearing, so this runs on both transitions. A global
  ''' value needs no grid step, so Next is hidden and End shown once any non-clone method is
  ''' selected; for clone, End is shown by the clone handler.
  ''' </summary>
  Private Sub RB_ValueAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      Me.BtnNext.Visible = False
      If Me.RB_Average1Year.Checked OrElse Me.RbAverage1Yearpc.Checked OrElse _
         Me.RbAverageNYear.Checked OrElse Me.RbBlank.Checked Then
        Me.BtnEnd.Visible = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Per-category values need step 2, so Next replaces End. The year, rounding and grouping inputs
  ''' are disabled only when a global clone is chosen, since cloning uses none of them.
  ''' </summary>
  Private Sub RB_ValueCat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      Me.BtnNext.Visible = True
      Me.BtnEnd.Visible = False
      If Me.RbValueAll.Checked AndAlso Me.RbClone.Checked Then 'clone
        'Desactive les combos qui ne son pas necesaire
        Me.CbYearRef.Enabled = False
        Me.CbRound.Enabled = False
        Me.RbCat.Enabled = False
        Me.RbSubCat.Enabled = False
      Else
        'Active les combos
        Me.CbYearRef.Enabled = True
        Me.CbRound.Enabled = True
        Me.RbCat.Enabled = True
        Me.RbSubCat.Enabled = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Shows End for a global one-year average; the percentage, N-year and blank handlers below have
  ''' the same body for their radios.
  ''' </summary>
  Private Sub RB_VariableValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      If Me.RbValueAll.Checked Then
        Me.BtnEnd.Visible = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub RB_VariableValue_CheckedChanged3(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      If Me.RbValueAll.Checked Then
        Me.BtnEnd.Visible = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub RB_VariableValue_CheckedChanged2(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      If Me.RbValueAll.Checked Then
        Me.BtnEnd.Visible = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Handles the clone radio: besides showing End for a global choice, checking it calls a budget
  ''' plugin function and fills CbBudgetClone with the source budgets, passing the current
  ''' selection. Year, rounding and grouping are disabled because cloning copies stored lines
  ''' instead of computing them; unchecking re-enables them.
  ''' </summary>
  Private Sub RB_VariableValue_CheckedChanged5(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      If Me.RbValueAll.Checked Then
        Me.BtnEnd.Visible = True
      End If
      If Me.RbClone.Checked Then 'clone
        'Liste des budgets à copier
        Dim iPluginResult As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_MODULES), CST_FILE_PLUGIN_BUDGET), _
                                                                          CST_PLUGIN_BUDGET_CLASS, CST_PLUGIN_BUDGET_FUNCTION, Nothing))
        ' The integer returned by the plugin function is handed to Get_BudgetProvCombo along with
        ' the currently selected source budget.
        Get_BudgetProvCombo(Me.CbBudgetClone, iPluginResult, CST_TEXT_BUDGETCLONE, CInt(Me.CbBudgetClone.SelectedValue), bGlobalInProgress)

        'Desactive les combos qui ne son pas necesaire
        Me.CbYearRef.Enabled = False
        Me.CbRound.Enabled = False
        Me.RbCat.Enabled = False
        Me.RbSubCat.Enabled = False
      Else
        'Active les combos
        Me.CbYearRef.Enabled = True
        Me.CbRound.Enabled = True
        Me.RbCat.Enabled = True
        Me.RbSubCat.Enabled = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub RB_VariableValue_CheckedChanged4(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      If Me.RbValueAll.Checked Then
        Me.BtnEnd.Visible = True
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub

#Region "remplissage du tableau cat"
  ''' <summary>
  ''' Builds the provision table once per grouping: when absent, it queries every category or
  ''' subcategory with its starting kind and value and, for per-category entry, mirrors each row
  ''' into DgvCatValue. The table is keyed by category id so grid edits can find their row; the
  ''' grouping handlers, the global-value write and FormClosed remove it to force a rebuild.
  ''' </summary>
  Private Sub FORM_RemplissageDataTable()
    Dim bActiveOnly As Boolean
    Dim stCriteriaActive As String
    Dim stKindValue As String
    Dim stSQL As String
    Dim iRow As Integer
    Dim stCategory As String
    Dim stValueSubCat As String
    Dim stSubC As String

    Try
      'verifie si la table existe
      If oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV) Is Nothing Then
        stSQL = String.Empty

        'Critère des rubriques actives
        bActiveOnly = GetXml_KeyBoolean(XmlDocReference, CST_XML_BP_ACTIVE, CST_XML_BP_ACTIVE_DEFAULT)
        If bActiveOnly Then
          stCriteriaActive = CST_SQL_BPI_CRITERIA_ACTIVE
        Else
          stCriteriaActive = CST_SQL_BPI_CRITERIA_ALL
        End If

        'Type et valeur par défaut
        stKindValue = String.Empty
        If Me.RbValueAll.Checked Then
          If Me.RB_Average1Year.Checked Then
            stKindValue = CInt(BPValueType.Average1Year).ToString + CST_SQL_BPI_KIND_NOVALUE
          End If
          If Me.RbAverage1Yearpc.Checked Then
            ' The percentage is formatted with the invariant culture so the SQL always gets a dot
            ' separator: 2,5 typed on a French system becomes 2.5.
            stKindValue = CInt(BPValueType.AveragePcI).ToString + CST_SQL_BPI_KIND_VALUE + Me.NudAverage1Yearpc.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) + CST_SQL_BPI_KIND_VALUE_END
          End If
          If Me.RbAverageNYear.Checked Then
            ' Convert.ToInt32 rounds a decimal to the nearest integer with halves to even, so 2.5
            ' would give 2 and 3.5 would give 4.
            stKindValue = CInt(BPValueType.AverageNYears).ToString + CST_SQL_BPI_KIND_VALUE + CStr(Convert.ToInt32(Me.NudAverageNYear.Value)) + CST_SQL_BPI_KIND_VALUE_END
          End If
          If Me.RbBlank.Checked Then
            stKindValue = CInt(BPValueType.Blank).ToString + CST_SQL_BPI_KIND_NOVALUE
          End If
        Else
          stKindValue = CInt(BPValueType.Average1Year).ToString + CST_SQL_BPI_KIND_NOVALUE
        End If

        'Requête par catégorie
        If Me.RbCat.Checked Then
          Me.DgvSubCat.Visible = False
          stSQL = CST_SQL_BPI_CAT_SELECT + stKindValue + CST_SQL_BPI_CAT_FROM + stCriteriaActive + CST_SQL_BPI_CAT_END
        End If

        'Requête par sous-catégorie
        If Me.RbSubCat.Checked Then
          Me.DgvSubCat.Visible = True
          stSQL = CST_SQL_BPI_SUBCAT_SELECT + stKindValue + CST_SQL_BPI_SUBCAT_FROM + stCriteriaActive + CST_SQL_BPI_SUBCAT_END
        End If

        ' When neither grouping radio is checked stSQL stays empty, nothing is loaded and the
        ' table stays absent, so a later call tries again.
        If stSQL <> String.Empty Then
          'Chargement de la table
          LoadTableBddInTableDts(CST_SQLVAR_BUDGETPROV, stSQL, oConnection, oDataSetMain, Nothing)
          ' The key on the category id lets DGV_CellValueChanged locate rows with Rows.Find;
          ' assigning it throws when the query returns the same id twice, which ends in the error
          ' dialog below.
          oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV).PrimaryKey = New DataColumn() {oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV).Columns(CST_SQLVAR_BPL_ID_CAT)}

          ' The grid is filled only for per-category entry; for a global value the table alone
          ' feeds FORM_EcritureTable.
          If Me.RB_ValueCat.Checked Then
            'Supprime le DGV
            Me.DgvCatValue.Rows.Clear()

            ' iRow follows the table rows one to one, so grid row n always holds table row n;
            ' stValueSubCat keeps the last category written, for grouping the names.
            iRow = -1
            stValueSubCat = String.Empty

            For Each oDataRow As DataRow In oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV).Rows
              iRow += 1

              'ajoute du datarow
              Me.DgvCatValue.Rows.Add()

              'Donne la height du datarow
              Me.DgvCatValue.Rows(iRow).Height = GetXml_KeyInteger(XmlDocReference, CST_XML_DGV_ROW_HEIGHT, String.Empty)

              'Remplissage de la ID
              Me.DgvCatValue.Rows(iRow).Cells(Me.DgvIdCat.Index).Value = oDataRow(CST_SQLVAR_BPL_ID_CAT).ToString

              'Remplissage des categories
              If CInt(oDataRow(CST_SQLVAR_BPL_B_CAT)) <> 0 AndAlso _
                  oDataRow(CST_SQLVAR_BPL_B_CAT).ToString = oDataRow(CST_SQLVAR_BPL_B_CAT_DESIGNATION).ToString Then
                ' A nonzero category whose designation equals its own number gets a translated
                ' name; any other designation is passed to EncryptData.DecryptData with keys built
                ' from two Get_StringId results.
                stCategory = Translate_Category(CInt(oDataRow(CST_SQLVAR_BPL_B_CAT)), False)
              Else
                ' A decryption failure affects only this cell, which shows the localized
                ' fatal-error text, and the loop goes on with the next row.
                Try
                  'Décodage de la catégorie
                  Dim objEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), _
                                                    Get_StringId(0, Integer.MaxValue))
                  stCategory = objEncrypt.DecryptData(oDataRow(CST_SQLVAR_BPL_B_CAT_DESIGNATION).ToString)
                Catch ex As Exception
                  'retourner en cas d'erreur
                  stCategory = oRM.GetString(CST_MESSAGE_FATAL_ERROR_OCCURS)
                End Try
              End If

              ' In subcategory mode the category name is written only when it differs from the
              ' previous row's, so rows A/x, A/y, B/z show A on the first row and B on the third,
              ' with the second left blank.
              If Me.RbCat.Checked OrElse (Me.RbSubCat.Checked AndAlso stCategory <> stValueSubCat) Then
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvCat.Index).Value = stCategory
                stValueSubCat = stCategory 'memorisation pour vérifier si la catégorie est la meme
              End If

              ' The sign flag is kept as the string True or False in the value cell's Tag, which
              ' DGV_CellValueChanged reads to force typed amounts positive or negative; the
              ' category text is colored with 1 or -1 accordingly.
              If CBool(oDataRow(CST_SQLVAR_BPL_BSIGN)) Then
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvValue.Index).Tag = Boolean.TrueString
                DGV_CellForecolor(Me.DgvCatValue, _
                                  iRow, _
                                  Me.DgvCat.Index, _
                                  1, 0)
              Else
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvValue.Index).Tag = Boolean.FalseString
                DGV_CellForecolor(Me.DgvCatValue, _
                                  iRow, _
                                  Me.DgvCat.Index, _
                                  -1, 0)
              End If

              ' Subcategory names follow the same translated-or-decrypted rule as categories, with
              ' True telling Translate_Category to return a subcategory name, and take the same
              ' sign color.
              If Me.RbSubCat.Checked Then
                'remplissage des SubCategories
                If CInt(oDataRow(CST_SQLVAR_BPL_B_SUBCAT)) <> 0 AndAlso _
                  oDataRow(CST_SQLVAR_BPL_B_SUBCAT).ToString = oDataRow(CST_SQLVAR_BPL_B_DESIGNATION).ToString Then
                  stSubC = Translate_Category(CInt(oDataRow(CST_SQLVAR_BPL_B_SUBCAT)), True)
                Else
                  Try
                    'Décodage de la sous-catégorie
                    Dim oEncryptSubC As New EncryptData(Get_StringId(0, Integer.MaxValue), _
                                                        Get_StringId(0, Integer.MaxValue))
                    stSubC = oEncryptSubC.DecryptData(oDataRow(CST_SQLVAR_BPL_B_DESIGNATION).ToString)
                  Catch ex As Exception
                    'retourner en cas d'erreur
                    stSubC = oRM.GetString(CST_MESSAGE_FATAL_ERROR_OCCURS)
                  End Try
                End If
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvSubCat.Index).Value = stSubC

                'Couleur de la sous-catégorie
                If CBool(oDataRow(CST_SQLVAR_BPL_BSIGN)) Then
                  DGV_CellForecolor(Me.DgvCatValue, _
                                    iRow, _
                                    Me.DgvSubCat.Index, _
                                    1, 0)
                Else
                  DGV_CellForecolor(Me.DgvCatValue, _
                                    iRow, _
                                    Me.DgvSubCat.Index, _
                                    -1, 0)
                End If
              End If

              'Lock les cells
              Me.DgvValue.DefaultCellStyle.BackColor = Drawing.SystemColors.Control
              ' The whole value column starts grey and read-only; setting the kind just below
              ' raises CellValueChanged, whose kind branch unlocks the value cell of each row
              ' whose kind takes a value.
              Me.DgvValue.ReadOnly = True

              'Defini le kind et la value des cells
              If Me.RB_Average1Year.Checked Then
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvKind.Index).Value = CInt(BPValueType.Average1Year).ToString
              ElseIf Me.RbAverage1Yearpc.Checked Then
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvKind.Index).Value = CInt(BPValueType.AveragePcI).ToString
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvValue.Index).Value = Me.NudAverage1Yearpc.Value
              ElseIf Me.RbAverageNYear.Checked Then
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvKind.Index).Value = CInt(BPValueType.AverageNYears).ToString
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvValue.Index).Value = Me.NudAverageNYear.Value
              Else
                Me.DgvCatValue.Rows(iRow).Cells(Me.DgvKind.Index).Value = CInt(BPValueType.AveragetoBudget).ToString
              End If
            Next
            ' Clears the automatic selection of the first visible cell so no cell appears selected
            ' after filling.
            If Not Me.DgvCatValue.FirstDisplayedCell Is Nothing Then
              Me.DgvCatValue.FirstDisplayedCell.Selected = False
            End If
          End If
        End If
      End If

    Catch ex As Exception
      ' Set on failure, which keeps DGV_CellValueChanged active.
      bLoadMainFinished = False
      oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, _
                      CST_MESSAGE_TITLE_ERROR, _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.None)
    End Try
  End Sub
#End Region

#Region "DGV Form"
  ''' <summary>
  ''' Keeps the provision table in step with the grid. A kind change relocks or unlocks the value
  ''' cell, sets its unit and stores the kind; a value change normalizes the typed value for the
  ''' row's kind and stores it, or DBNull when empty. Both branches find the table row through the
  ''' category id cell.
  ''' </summary>
  Private Sub DGV_CellValueChanged(ByVal sender As Object, _
                       ByVal e As DataGridViewCellEventArgs)
    Try

      'Refresh la table
      Dim oDataRowBudgetProv As DataRow

      If Not bLoadMainFinished Then
        'modification du type
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.DgvKind.Index Then
          ' Blank and one-year averages take no value, so the cell is locked and emptied; the
          ' other kinds unlock it and show their unit: a fixed percent-per-year text, the
          ' localized year label, or the currency from the parent chart's tag.
          Select Case CInt(Me.DgvCatValue.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            Case BPValueType.Blank, BPValueType.Average1Year
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).ReadOnly = True   'Lock la cell
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Style.BackColor = Drawing.SystemColors.Control
              ' This assignment raises the handler again for the value column; that nested call
              ' replaces the empty string with Nothing and stores DBNull in the table.
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = String.Empty
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvUnit.Index).Value = String.Empty
            Case BPValueType.AveragePcI
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).ReadOnly = False  'Unlock la cell
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Style.BackColor = Drawing.SystemColors.Window
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvUnit.Index).Value = "% / 1 année"
            Case BPValueType.AverageNYears
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).ReadOnly = False  'Unlock la cell
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Style.BackColor = Drawing.SystemColors.Window
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvUnit.Index).Value = oRM.GetString(CST_FORM_BPI_NYEAR)
            Case BPValueType.AveragetoBudget
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).ReadOnly = False  'Unlock la cell
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Style.BackColor = Drawing.SystemColors.Window
              Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvUnit.Index).Value = CType(Me.F_BPLinked.ChartControl.Tag, GraphTag).stCurrency
          End Select

          'Remplissage de la table BudgetProv
          oDataRowBudgetProv = oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV).Rows.Find(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvIdCat.Index).Value)

          'cmd pour la table
          oDataRowBudgetProv.BeginEdit()
          ' Changes are committed with AcceptChanges, so the table keeps them as its current
          ' values with no pending row state; nothing in this handler sends the table to the
          ' database.
          oDataRowBudgetProv(CST_SQLVAR_BPL_IKIND) = CInt(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvKind.Index).Value)
          oDataRowBudgetProv.EndEdit()
          oDataRowBudgetProv.AcceptChanges()
        End If

        'modification des datas de la table
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.DgvValue.Index AndAlso Not bGlobalInProgress Then
          'affectation seulement la premiere fois
          If Not Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value Is Nothing Then
            ' The flag blocks re-entry: each assignment to the value cell below raises
            ' CellValueChanged again, and the nested call skips this whole branch while the flag
            ' is set, so normalization runs once per edit.
            bGlobalInProgress = True
            'met à jour le grid si valeur modifié
            Select Case CInt(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvKind.Index).Value)
              Case BPValueType.Blank, BPValueType.Average1Year
                'Supprime la value
                Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Nothing
              Case BPValueType.AveragePcI
                'Entrée du pourcentage
                If Not IsNumericEx(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value.ToString) Then
                  Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Nothing
                Else
                  ' Percentages keep two decimals with round-half-to-even, so 2.345 becomes 2.34
                  ' and 2.355 becomes 2.36.
                  Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Math.Round(CDec(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value), 2)
                End If
              Case BPValueType.AverageNYears
                'Entrée du nombre d'année
                If Not IsNumericEx(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value.ToString) Then
                  Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Nothing
                Else
                  ' Year counts are kept whole: 3.7 becomes 4, and halves go to the even number.
                  Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = CInt(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value)
                End If
              Case BPValueType.AveragetoBudget
                'Entrée du montant
                If Not IsNumericEx(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value.ToString) Then
                  Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Nothing
                Else
                  ' Amounts are rounded to the configured maximum decimals, then the sign comes
                  ' from the row's tag rather than from what was typed: -150 on a row tagged True
                  ' is stored as 150, 150 on a row tagged False as -150.
                  Dim dcAmount As Decimal = Math.Round(CDec(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value), _
                                                       BPSetting.A_NbDecimalMax)
                  If Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Tag.ToString = Boolean.TrueString Then
                    Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Math.Abs(dcAmount)
                  Else
                    Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value = Decimal.Negate(Math.Abs(dcAmount))
                  End If
                End If
            End Select
            bGlobalInProgress = False
          End If

          'remplissage de la table
          oDataRowBudgetProv = oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV).Rows.Find(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvIdCat.Index).Value)

          'cmd pour la table
          oDataRowBudgetProv.BeginEdit()
          ' The table receives the normalized cell content, so an emptied or non-numeric entry
          ' ends up as DBNull.
          If Not Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value Is Nothing Then
            oDataRowBudgetProv(CST_SQLVAR_BPL_IVALUE) = CDec(Me.DgvCatValue.Rows(e.RowIndex).Cells(Me.DgvValue.Index).Value)
          Else
            oDataRowBudgetProv(CST_SQLVAR_BPL_IVALUE) = DBNull.Value
          End If
          oDataRowBudgetProv.EndEdit()
          oDataRowBudgetProv.AcceptChanges()
        End If
      End If
    Catch ex As Exception
      bGlobalInProgress = False
      oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, _
                      CST_MESSAGE_TITLE_ERROR, _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' The grid reuses its editing control from cell to cell, so the handler is removed before being
  ''' added again to keep exactly one KeyPress subscription.
  ''' </summary>
  Private Sub DGV_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
    RemoveHandler e.Control.KeyPress, AddressOf DGVCooreInDGV_TextBox_KeyPress
    AddHandler e.Control.KeyPress, AddressOf DGVCooreInDGV_TextBox_KeyPress
  End Sub
  ''' <summary>
  ''' Gives TB_Num_KeyEnterToTab the text currently being edited in the cell, before it is
  ''' committed, along with the key event.
  ''' </summary>
  Private Sub DGVCooreInDGV_TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    TB_Num_KeyEnterToTab(e, Me.DgvCatValue.CurrentCell.GetEditedFormattedValue(Me.DgvCatValue.CurrentCell.RowIndex, DataGridViewDataErrorContexts.CurrentCellChange).ToString())
  End Sub
#End Region

#End Region

#Region "choose button"
  ''' <summary>
  ''' Returns to step 1; Next is shown again so the user can come back to the same grid.
  ''' </summary>
  Private Sub BUTTON_Click2(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Me.TcStep.SelectTab(Me.TpStep1)
      Me.BtnNext.Visible = True
      Me.BtnPrevious.Visible = False
      Me.BtnEnd.Visible = False
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Moves to step 2 and builds the table and grid. If the table already exists for the current
  ''' grouping it is kept with its edited values, because FORM_RemplissageDataTable builds only when
  ''' absent.
  ''' </summary>
  Private Sub BUTTON_Click3(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Me.TcStep.SelectTab(Me.TpStep2)
      Me.BtnNext.Visible = False
      Me.BtnPrevious.Visible = True
      Me.BtnEnd.Visible = True
      FORM_RemplissageDataTable()
      Me.BtnPrevious.Select()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Only closes; FORM_FormClosed then re-enables the parent's commands and removes the working
  ''' tables.
  ''' </summary>
  Private Sub BUTTON_Click4(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Close()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    End Try
  End Sub
#End Region

#Region "Ecriture table"
  ''' <summary>
  ''' Writes the provisions of the selected budget. After checking the reference year it counts the
  ''' lines already stored and asks before replacing them; on No nothing is changed and the dialog
  ''' stays open. Clone mode copies another budget's lines, otherwise each table row yields monthly
  ''' lines, either a fixed typed amount or an average of past movements, produced as text by
  ''' Add_TransactionBudgetProv and executed in batches, after which the form closes and the parent
  ''' reloads.
  ''' </summary>
  Private Sub FORM_EcritureTable(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim bNeedToAddMoreTransaction As Boolean
    Dim stsql As String
    ' Counts plugin openings made by this method so the Finally block can close any still open,
    ' whether the method ends normally or through an exception.
    Dim iPluginOpened As Integer = 0

    Try
      'verification
      If (Me.CbYearRef.SelectedItem Is Nothing) OrElse _
         (Me.CbYearRef.SelectedItem.ToString = String.Empty) OrElse _
         (CInt(Me.CbYearRef.SelectedItem) <= 0) Then
        oMsg.ShowDialog(oRM.GetString(CST_MESSAGE_NOT_SELECTED_VALUE), _
                        oRM.GetString(CST_MESSAGE_TITLE_WARNING), _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
        ' Leaves before any plugin is opened, so the Finally loop finds nothing to close.
        Exit Sub
      End If
      'Ouverture du plugin
      Dim strRepertoire As String = IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS)
      Dim strClass As String = CST_PLUGIN_CLASS
      Dim stMethodName As String = CST_PLUGIN_OPEN
      Dim arg() As Object = {oRM.GetString(CST_MODULE_CATEGORY), True}
      Run_SubStaticFromPlugin(strRepertoire, strClass, stMethodName, arg)
      iPluginOpened += 1

      'raz the variable
      bNeedToAddMoreTransaction = False

      'Look if exist other BP
      Dim iAllYear As Integer = CInt(Me.CbYearRef.SelectedItem)
      stsql = CST_SQL_COUNT_BUDGETPROV + CStr(mBPHolderSelected.iIdBudget) + CST_SQL_END
      Dim objAllThingtToDo As Object = Nothing
      ExecuteSQLScalar(stsql, oConnection, objAllThingtToDo, True, Nothing, String.Empty)
      ' The scalar is the number of lines already stored for this budget; if it stays Nothing,
      ' CInt gives 0 and the write proceeds without asking.
      Dim iAllNumbofBudget As Integer = CInt(objAllThingtToDo)

      If iAllNumbofBudget > 0 Then
        If oMsg.ShowDialog(String.Format(oRM.GetString(CST_MESSAGE_BPID_ALREADY_EXIST), _
                                         mBPHolderSelected.stDesignationDecrypted.ToUpper) _
                             + System.Environment.NewLine _
                             + System.Environment.NewLine _
                             + oRM.GetString(CST_MESSAGE_CONFIRM_DELETE_BUDGET), _
                           oRM.GetString(CST_MESSAGE_TITLE_WARNING), _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
          ' A confirmed replacement opens the plugin a second time; the counter reaches 2, the
          ' close at the end brings it to 1, and the Finally loop closes the remaining one.
          bNeedToAddMoreTransaction = True
          'Ouverture du plugin
          Dim strRepertoireHolder As String = IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS)
          Dim strClassHolder As String = CST_PLUGIN_CLASS
          Dim stMethodNameHolder As String = CST_PLUGIN_OPEN
          Dim argHolder() As Object = {oRM.GetString(CST_MODULE_CATEGORY), True}
          Run_SubStaticFromPlugin(strRepertoireHolder, strClassHolder, stMethodNameHolder, argHolder)
          iPluginOpened += 1
        End If
      Else
        bNeedToAddMoreTransaction = True
      End If

      ' Pumps pending window messages so the dialog repaints before the long database work begins.
      If bNeedToAddMoreTransaction Then
        'Applique DoEvents pour rafraichir Gui un maximum
        Application.DoEvents()

        'Suprime tous les BP du budget
        stsql = CST_SQL_DELETE_BUDGETPROV + CStr(mBPHolderSelected.iIdBudget) + CST_SQL_END

        ' This deletion serves cloning; the other modes delete inside their write, once the
        ' values have been checked.
        If Me.RbValueAll.Checked AndAlso Me.RbClone.Checked Then
          ExecuteSQLNonQuery(stsql, oConnection, True, True, True, Nothing, String.Empty)
        End If

        ' The source budget's lines are loaded and reinserted under this budget and holder, with
        ' month, category, subcategory flag and amount copied unchanged.
        If Me.RbValueAll.Checked AndAlso Me.RbClone.Checked Then 'clonage budgetprov
          'charge par clonage
          stsql = CST_SQL_SELECT_BUDGETPROV_CLONE + CStr(CInt(Me.CbBudgetClone.SelectedValue)) + CST_SQL_END
          LoadTableBddInTableDts(CST_TEXT_BUDGETPROV_CLONE, stsql, oConnection, oDataSetMain, Nothing)

          Dim stTransaction As String = String.Empty
          Dim stbTransaction As New Text.StringBuilder
          Dim iNbrTransaction As Integer = 0

          'Encodage de text avec la gestion de la clé propre au détenteur
          Dim objEncryptTransaction As New EncryptData(Get_StringId(0, Integer.MaxValue), _
                                                       Get_StringId(mBPHolderSelected.iIdHolder, Integer.MaxValue))

          ' Notes are decrypted with an EncryptData whose second key part is built from the
          ' selected holder id; a DBNull note becomes an empty string so the line is still
          ' written.
          Dim oBPTransaction As BPTransaction
          For Each oDataRowTransaction As DataRow In oDataSetMain.Tables(CST_TEXT_BUDGETPROV_CLONE).Rows
            With oBPTransaction
              .iIdBudget = mBPHolderSelected.iIdBudget
              .iIdHolder = mBPHolderSelected.iIdHolder

              .iMonth = CInt(oDataRowTransaction(CST_SQLVAR_BPL_MONTH))
              .iIdCat = CInt(oDataRowTransaction(CST_SQLVAR_BPL_ID_CAT))

              .bSubCat = CBool(oDataRowTransaction(CST_SQLVAR_BPL_BSUBCAT))

              .dcAmount = CDec(oDataRowTransaction(CST_SQLVAR_BPL_VALUE))

              'decodage
              If oDataRowTransaction(CST_SQLVAR_BPL_B_NOTE) IsNot DBNull.Value Then
                .stNoteDecrypted = objEncryptTransaction.DecryptData(oDataRowTransaction(CST_SQLVAR_BPL_B_NOTE).ToString)
              Else
                .stNoteDecrypted = String.Empty
              End If

              'gestion des enregistrements
              stbTransaction.Append(Add_TransactionBudgetProv(oBPTransaction, False))
              stbTransaction.AppendLine()
              iNbrTransaction += 1

              ' Statements are flushed once more than 200 are queued, so full batches hold 201
              ' lines: 450 source rows run as 201, 201 and a final 48.
              If iNbrTransaction > 200 Then
                stTransaction = stbTransaction.ToString()

                ExecuteSQLNonQuery(stTransaction, oConnection, True, True, False, Nothing, String.Empty)

                iNbrTransaction = 0
                stTransaction = String.Empty
                stbTransaction = New Text.StringBuilder
              End If
            End With
          Next

          ' Sends the remainder that did not fill a batch.
          If iNbrTransaction > 0 Then
            stTransaction = stbTransaction.ToString()

            ExecuteSQLNonQuery(stTransaction, oConnection, True, True, False, Nothing, String.Empty)
          End If
        ElseIf iAllYear <= 0 Then
          ' Stops with a warning when the reference year is not positive; like the other branches,
          ' the code then continues to the close and parent refresh below.
          oMsg.ShowDialog(oRM.GetString(CST_MESSAGE_NOT_SELECTED_YEAR), _
                          oRM.GetString(CST_MESSAGE_TITLE_WARNING), MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
          'On inspecte si les valeur des BP son valide avant de continuer
          Dim bIsValidAveragenYear As Boolean = False
          'Inspection des valeurs par rubrique
          If Me.RB_ValueCat.Checked Then
            ' Per-category entry: every value cell left editable by its kind must hold a value;
            ' the first empty one stops the check and shows a message, and then no line is deleted
            ' or written.
            Dim bIsValidMsg As Boolean = True
            For Each oDataGridViewRowCreate As DataGridViewRow In Me.DgvCatValue.Rows
              If Not oDataGridViewRowCreate.Cells(Me.DgvValue.Index).ReadOnly AndAlso _
                      oDataGridViewRowCreate.Cells(Me.DgvValue.Index).Value Is Nothing Then
                bIsValidMsg = False
                Exit For
              End If
            Next
            If bIsValidMsg Then
              bIsValidAveragenYear = True
            Else
              oMsg.ShowDialog(oRM.GetString(CST_MESSAGE_BP_VALUE_FIELD_IS_EMPTY), _
                              oRM.GetString(CST_MESSAGE_TITLE_WARNING), _
                              MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
          End If

          'Montant identique pour la liste: rechargement de la table
          If Me.RbValueAll.Checked Then
            ' A global value is rebuilt from scratch so the table's kind and value columns reflect
            ' the method selected now rather than one chosen before; with RB_ValueCat unchecked
            ' the rebuild fills no grid.
            If Not oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV) Is Nothing Then
              oDataSetMain.Tables.Remove(CST_SQLVAR_BUDGETPROV)
            End If
            FORM_RemplissageDataTable()
            bIsValidAveragenYear = True
          End If

          If bIsValidAveragenYear = True Then
            'Applique DoEvents pour rafraichir Gui un maximum
            Application.DoEvents()

            'Suprime tous les BP du budget
            stsql = CST_SQL_DELETE_BUDGETPROV + CStr(mBPHolderSelected.iIdBudget) + CST_SQL_END
            ExecuteSQLNonQuery(stsql, oConnection, True, True, True, Nothing, String.Empty)

            'Insertion des transactions
            Dim BPTransaction As BPTransaction = Nothing
            Dim stFile As String = String.Empty
            Dim stBPIdCriteria As String = String.Empty
            Dim iNbrTransaction As Integer = 0
            Dim stbTransaction As New Text.StringBuilder

            'Ajout des numéro daccount de temps
            Dim nbrHolderSelect As Integer = GetXml_KeyInteger(XmlDocReference, _
                                                               CST_XML_TEMPACCOUNTNBR, _
                                                               String.Empty)

            'rempli la table bp
            For Each oDataRowBudgetProv As DataRow In oDataSetMain.Tables(CST_SQLVAR_BUDGETPROV).Rows
              ' BPTransaction is reused for every line: budget, holder, category and note are
              ' fixed per table row while month and amount change for each line.
              BPTransaction.iIdBudget = mBPHolderSelected.iIdBudget
              BPTransaction.iIdHolder = mBPHolderSelected.iIdHolder
              BPTransaction.iIdCat = CInt(oDataRowBudgetProv(CST_SQLVAR_BPL_ID_CAT))
              BPTransaction.stNoteDecrypted = String.Empty

              ' With category grouping the average must cover all of the category's subcategories,
              ' so they are loaded and turned into a criteria list; with subcategory grouping the
              ' criteria is just the row's own id.
              If Me.RbCat.Checked Then
                BPTransaction.bSubCat = False

                'chargement des sous-catégories de la catégorie
                stsql = CST_SQL_SELECT_CAT_CRITERIA + CStr(BPTransaction.iIdCat) + CST_SQL_END

                LoadTableBddInTableDts(CST_SQLVAR_BP_ID_CAT_CRITERIA, _
                                       stsql, _
                                       oConnection, oDataSetMain, Nothing)

                ' Création de criteria pour montant identique
                stBPIdCriteria = Get_SQLWhereFromDataTable(CST_SQLVAR_BP_ID_CAT_FIELD, CST_SQLVAR_BP_ID_CAT_CRITERIA, oDataSetMain, True)
              End If

              'gestion des sous-catégories
              If Me.RbSubCat.Checked Then
                BPTransaction.bSubCat = True
                stBPIdCriteria = BPTransaction.iIdCat.ToString
              End If

              ' The kind stored in the table decides how lines are made: blank and typed amounts
              ' give fixed monthly lines, the three average kinds query past movements.
              Dim oKind As BPValueType = CType(CInt(oDataRowBudgetProv(CST_SQLVAR_BPL_IKIND)), BPValueType)
              Select Case oKind
                Case BPValueType.Blank, BPValueType.AveragetoBudget
                  ' A typed amount is written for each of the twelve months; blank gives zeros,
                  ' which the next test skips.
                  For iMonth As Integer = 1 To 12 Step 1
                    'mois du BP transaction
                    BPTransaction.iMonth = iMonth

                    'value
                    If oKind = BPValueType.AveragetoBudget Then
                      BPTransaction.dcAmount = CDec(oDataRowBudgetProv(CST_SQLVAR_BPL_IVALUE))
                    Else
                      BPTransaction.dcAmount = 0
                    End If

                    'Add BP as tabLine
                    If BPTransaction.dcAmount <> 0 OrElse (iNbrTransaction = 0 AndAlso Me.RbValueAll.Checked AndAlso Me.RbBlank.Checked) Then
                      ' Zero lines are skipped, except that a global blank choice writes one zero
                      ' line while the batch is still empty, so the budget keeps at least one
                      ' line: with 30 categories only month 1 of the first is written.
                      iNbrTransaction += 1
                      stbTransaction.Append(Add_TransactionBudgetProv(BPTransaction, False))
                      stbTransaction.AppendLine()
                    End If
                  Next
                Case BPValueType.Average1Year, BPValueType.AveragePcI, BPValueType.AverageNYears
                  ' The averages divide past movements by the number of years: the row's value for
                  ' N-year averages, 1 for the one-year and percentage kinds.
                  Dim iNbrAnnee As Integer
                  Dim dMoyenneMensuelle As Decimal = 0
                  Dim stFOVAccount As String

                  'récupére la valeur du nombre d'année
                  If CInt(oDataRowBudgetProv(CST_SQLVAR_BPL_IKIND)) = CInt(BPValueType.AverageNYears) Then
                    iNbrAnnee = CInt(oDataRowBudgetProv(CST_SQLVAR_BPL_IVALUE))
                  Else 'moyenne 1 année
                    iNbrAnnee = 1
                  End If

                  'Date utilisée suivant le formulaire
                  If Me.F_BPLinked.CB_BP_DateReference.SelectedIndex = 0 Then
                    stFOVAccount = CST_SQLVAR_ACCOUNT_DATE
                  Else
                    stFOVAccount = CST_SQLVAR_ACCOUNT_DATE_VALUE
                  End If

                  'Création de la requête des moyennes
                  Dim stSQLBPValueAvg As String = CST_SQL_BPI_AVG_A + CStr(mBPHolderSelected.iYear) + CST_SQL_BPI_AVG_B + stFOVAccount + _
                                                  CST_SQL_BPI_AVG_C + stFOVAccount + CST_SQL_BPI_AVG_D + CStr(nbrHolderSelect) + _
                                                  CST_SQL_BPI_AVG_E + CStr(mBPHolderSelected.iIdHolder) + _
                                                  CST_SQL_BPI_AVG_F + mBPHolderSelected.stListAccount + _
                                                  CST_SQL_BPI_AVG_G + stBPIdCriteria + CST_SQL_BPI_AVG_H + stFOVAccount + _
                                                  CST_SQL_BPI_AVG_I + FormatDate_DateToBdd(New Date(iAllYear - iNbrAnnee + 1, 1, 1)) + _
                                                  CST_SQL_BPI_AVG_J + stFOVAccount + _
                                                  CST_SQL_BPI_AVG_K + FormatDate_DateToBdd(New Date(iAllYear + 1, 1, 1)) + _
                                                  CST_SQL_BPI_AVG_L + stFOVAccount + CST_SQL_BPI_AVG_M + CStr(nbrHolderSelect) + _
                                                  CST_SQL_BPI_AVG_E + CStr(mBPHolderSelected.iIdHolder) + _
                                                  CST_SQL_BPI_AVG_F + mBPHolderSelected.stListAccount + _
                                                  CST_SQL_BPI_AVG_N + stBPIdCriteria + CST_SQL_BPI_AVG_O + stFOVAccount + _
                                                  CST_SQL_BPI_AVG_I + FormatDate_DateToBdd(New Date(iAllYear - iNbrAnnee + 1, 1, 1)) + _
                                                  CST_SQL_BPI_AVG_J + stFOVAccount + _
                                                  CST_SQL_BPI_AVG_K + FormatDate_DateToBdd(New Date(iAllYear + 1, 1, 1)) + _
                                                  CST_SQL_BPI_AVG_P + stFOVAccount + CST_SQL_BPI_AVG_Q

                  ' The query covers the years ending with the selected one, from 1 January of Y -
                  ' N + 1 to 1 January of Y + 1: with N = 3 that spans Y - 2, Y - 1 and Y. Holder
                  ' id, account list, criteria list and the XML temp account number appear in both
                  ' halves of the query.
                  LoadTableBddInTableDts(CST_TEXT_CATEGORY_AVERAGE, stSQLBPValueAvg, oConnection, oDataSetMain, Nothing)

                  ' Each result row carries a date whose month becomes the month of the generated
                  ' line.
                  For Each oDataRowBudgetAverage As DataRow In oDataSetMain.Tables(CST_TEXT_CATEGORY_AVERAGE).Rows
                    'Find Date du line
                    Dim dDate As Date = CDate(oDataRowBudgetAverage(CST_SQLVAR_DATE_YEAR))

                    'Add month
                    BPTransaction.iMonth = dDate.Month

                    'value
                    If oDataRowBudgetAverage(CST_SQLVAR_ACCOUNT_VALUE) IsNot DBNull.Value Then
                      ' Example: 900 over three years gives 300 for that month.
                      BPTransaction.dcAmount = CDec(oDataRowBudgetAverage(CST_SQLVAR_ACCOUNT_VALUE)) / iNbrAnnee

                      'si montant en pourcentage
                      If CInt(oDataRowBudgetProv(CST_SQLVAR_BPL_IKIND)) = CInt(BPValueType.AveragePcI) Then
                        ' With a percentage kind of value 5, a one-year amount of 300 becomes 300
                        ' x 1.05 = 315; the result is then rounded with the type chosen in CbRound
                        ' and the maximum decimals.
                        BPTransaction.dcAmount = BPTransaction.dcAmount * (1 + (CDec(oDataRowBudgetProv(CST_SQLVAR_BPL_IVALUE)) / 100))
                      End If

                      'Format
                      BPTransaction.dcAmount = FormatNumber_BudgetProv(BPTransaction.dcAmount, _
                                                                       CType(CInt(CbRound.SelectedValue), BPRoundType), _
                                                                       BPSetting.A_NbDecimalMax)
                    Else
                      ' A null sum counts as zero and, like any amount that rounds to zero,
                      ' produces no line.
                      BPTransaction.dcAmount = 0
                    End If

                    'Add BP as tabLine
                    If BPTransaction.dcAmount <> 0 Then
                      iNbrTransaction += 1
                      stbTransaction.Append(Add_TransactionBudgetProv(BPTransaction, False))
                      stbTransaction.AppendLine()
                    End If
                  Next
                  ' Dropped after each row so the next row's average load does not meet a table of
                  ' the same name.
                  oDataSetMain.Tables.Remove(CST_TEXT_CATEGORY_AVERAGE)

              End Select

              ' The batch check runs once per table row, so a batch can pass 201 lines: 195 queued
              ' plus 12 months flushes 207.
              If iNbrTransaction > 200 Then
                stFile = stbTransaction.ToString()

                ExecuteSQLNonQuery(stFile, oConnection, True, True, False, Nothing, String.Empty)

                iNbrTransaction = 0
                stFile = String.Empty
                stbTransaction = New Text.StringBuilder
              End If
            Next

            ' Sends the remainder that did not fill a batch.
            If iNbrTransaction > 0 Then
              stFile = stbTransaction.ToString()

              ExecuteSQLNonQuery(stFile, oConnection, True, True, False, Nothing, String.Empty)
            End If
          End If
        End If

        'close Form
        Me.Close()

        'message de modification forcer les mise à jour
        BPSetting.bNeedUpdateModBPGrid = True
        ' Both flags are set before LoadMain runs, so they are already raised when the parent
        ' reloads.
        BPSetting.bNeedUpdateModBPGraph = True

        'Rafraichissement du formulaire principal
        F_BPLinked.LoadMain(RefreshType.All)
      End If

      'Fermeture du plugin
      Dim strRepertoireQ As String = IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS)
      Dim strClassQ As String = CST_PLUGIN_CLASS
      Dim stMethodNameQ As String = CST_PLUGIN_CLOSE
      Dim argQ() As Object = {True}
      ' Matches the first opening; the counter drops to 0, or to 1 after a confirmed replacement,
      ' which the Finally loop then closes.
      Run_SubStaticFromPlugin(strRepertoireQ, strClassQ, stMethodNameQ, argQ)
      iPluginOpened -= 1

    Catch ex As Exception
      oMsg.ShowDialog(ex.Message _
                  + System.Environment.NewLine _
                  + ex.StackTrace, _
                  CST_MESSAGE_TITLE_ERROR, _
                  MessageBoxButtons.OK, _
                  MessageBoxIcon.None)
    Finally
      ' Closes each opening of the plugin in this method not yet closed above.
      Do While iPluginOpened > 0
        iPluginOpened -= 1
        Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, CST_FILE_PLUGINS), CST_PLUGIN_CLASS, CST_PLUGIN_CLOSE, New Object() {True})
      Loop
    End Try
  End Sub
#End Region

#Region "Group Box Average"
  ''' <summary>
  ''' Reformats the year-count box with 0 for both numeric arguments; the percentage box below
  ''' passes 2 and 2.
  ''' </summary>
  Private Sub NUD_AverageNYear_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    NUD_Format_Transaction(Me.NudAverageNYear, _
                           0, _
                           0, _
                           bGlobalInProgress)
  End Sub
  ''' <summary>
  ''' The decimal-separator key is handled by the shared NUD_KeyDecimalSeparator helper, as for the
  ''' percentage box.
  ''' </summary>
  Private Sub NUD_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub
  ''' <summary>
  ''' Enter in the year-count box moves focus on like Tab.
  ''' </summary>
  Private Sub NUD_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub
  ''' <summary>
  ''' Passes the box and FormType.InitBP to NUD_Select each time the box gains focus.
  ''' </summary>
  Private Sub NUD_AverageNYear_Enter(ByVal sender As Object, ByVal e As EventArgs)
    NUD_Select(NudAverageNYear, FormType.InitBP)
  End Sub

  ''' <summary>
  ''' Percentage box: same formatting helper as the year-count box, with two decimals allowed.
  ''' </summary>
  Private Sub NUD_Average1Yearpc_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    NUD_Format_Transaction(Me.NudAverage1Yearpc, _
                           2, _
                           2, _
                           bGlobalInProgress)

  End Sub
  ''' <summary>
  ''' Same separator handling as the year-count box.
  ''' </summary>
  Private Sub NUD_KeyPress2(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    NUD_KeyDecimalSeparator(sender, e)
  End Sub
  Private Sub NUD_KeyDown2(ByVal sender As Object, ByVal e As KeyEventArgs)
    NUD_KeyEnterToTab(e)
  End Sub
  ''' <summary>
  ''' Passes the percentage box and FormType.InitBP to NUD_Select each time it gains focus.
  ''' </summary>
  Private Sub NUD_Average1Yearpc_Enter(ByVal sender As Object, ByVal e As EventArgs)
    NUD_Select(NudAverage1Yearpc, FormType.InitBP)
  End Sub

#End Region

End Class
