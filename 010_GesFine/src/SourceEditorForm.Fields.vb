' Fills and locks the source editor's fields from the source object held in the selected tree
' node's Tag. ShowSourceDetails drives the flow. A root node clears and disables everything
' through SetSourceEditState(False), which calls ClearSourceFields. A source node has each control
' loaded, then the parameter grid rebuilt after LoadParameterTypeCombo binds its type column, then
' the element grid rebuilt with ConfigureElementRow binding each row's combo cells, and finally
' SetSourceEditState(True). SharedContext.IsRunning is raised while controls are changed by code,
' and each method that raises it also lowers it in its error handler.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class SourceEditorForm
    Inherits System.Windows.Forms.Form

#Region "Chargement"

    ''' <summary>
    ''' Resets the field controls to empty text, unchecked, zero or no selection; e additionally
    ''' empties both grids. A failure lowers the flag and shows the message with its stack trace.
    ''' </summary>
    Private Sub ClearSourceFields(ByVal e As Boolean)

        Try

            ' Raised for the whole reset and lowered both at the end and in the handler, so it
            ' never stays set once this method returns.
            SharedContext.IsRunning = True

            'effacer
            ComboBox4.SelectedIndex = -1
            CheckBox1.Checked = False
            TextBox6.Text = String.Empty
            ' Assigning 0 needs each NumericUpDown minimum to be at most 0, otherwise the
            ' out-of-range exception lands in the handler and the later fields stay uncleared.
            NumericUpDown1.Value = 0
            ComboBox7.SelectedIndex = -1

            ComboBox6.SelectedIndex = -1
            TextBox1.Text = String.Empty
            TextBox2.Text = String.Empty
            ComboBox1.SelectedIndex = -1
            ComboBox2.SelectedIndex = -1
            ComboBox3.SelectedIndex = -1
            NumericUpDown2.Value = 0

            ComboBox5.SelectedIndex = -1
            TextBox5.Text = String.Empty
            TextBox4.Text = String.Empty
            TextBox7.Text = String.Empty
            TextBox8.Text = String.Empty
            TextBox3.Text = String.Empty

            ' Only with e True are the grids emptied; SetSourceEditState passes True, so clearing
            ' through that path drops every parameter and element row too.
            If e Then

                'effacer grille parametres
                DataGridView1.Rows.Clear()

                'effacer liste elements
                DataGridView2.Rows.Clear()

            End If

            SharedContext.IsRunning = False

        Catch ex As Exception

            SharedContext.IsRunning = False

            ' Message and stack trace are joined by a newline and shown with the same fixed
            ' identifier string used by every dialog call in this partial class.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                    "CC681030-D2D6-45d2-B46A-0303403D3AF3", _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables the editor controls: e gives the enabled state, but the source's
    ''' imported-data kind, the selected content type and the identification mode can force controls
    ''' off regardless of e. It always ends by calling SetActionButtonsEnabled(False).
    ''' </summary>
    Private Sub SetSourceEditState(ByVal e As Boolean)

        Dim oEnumCT As BddMod.SourceContentType
        Dim oEnumIDF As BddMod.SourceIdentification

        Dim oIt As BddMod.SourceImportedData
        Dim oSrc As BddMod.Source

        Try

            'vider les elements
            If Not e Then

                ' With e False every field and both grids are emptied first, so a locked form
                ' shows no values from a previously selected source.
                ClearSourceFields(True)

            End If

            'tentative de selection d'un noeud de l'arbre
            oSrc = BufferedTreeView1.SelectedNode.Tag
            ' The imported-data kind of the selected node's source drives the three Select Case
            ' blocks below; if no node is selected the exception goes to the handler and no
            ' control after this point is changed.
            oIt = oSrc.oSourceImportedData

            Select Case oIt

                ' The multiple-code options apply only to these four kinds; for any other kind
                ' they are disabled and reset, so a stale separator or maximum cannot survive a
                ' kind change.
                Case BddMod.SourceImportedData.Lecture, BddMod.SourceImportedData.Lexique, BddMod.SourceImportedData.Nomenclature, BddMod.SourceImportedData.Remplacements

                    CheckBox1.Enabled = e
                    TextBox6.Enabled = e
                    NumericUpDown1.Enabled = e

                Case Else

                    CheckBox1.Enabled = False
                    TextBox6.Enabled = False
                    NumericUpDown1.Enabled = False

                    CheckBox1.Checked = False
                    TextBox6.Text = String.Empty
                    NumericUpDown1.Value = 0

            End Select

            ' Visibility follows the check box alone, not e: a Lecture source loaded with the box
            ' checked and e False keeps the separator and maximum visible but disabled.
            If Not CheckBox1.Checked Then

                Label13.Visible = False
                TextBox6.Visible = False
                Label12.Visible = False
                NumericUpDown1.Visible = False

            Else

                Label13.Visible = True
                TextBox6.Visible = True
                Label12.Visible = True
                NumericUpDown1.Visible = True

            End If

            Select Case oIt

                ' ComboBox6 holds the source's time zone (loaded from iTimeZoneInfo) and is
                ' editable only for these four kinds.
                Case BddMod.SourceImportedData.Lexique, BddMod.SourceImportedData.Nomenclature, BddMod.SourceImportedData.Edition, BddMod.SourceImportedData.Result

                    ComboBox6.Enabled = e

                Case Else

                    ComboBox6.Enabled = False

            End Select

            Select Case oIt

                ' NumericUpDown2 holds iDataNbMax; outside Lecture and Remplacements it is locked
                ' and forced to 0.
                Case BddMod.SourceImportedData.Lecture, BddMod.SourceImportedData.Remplacements

                    NumericUpDown2.Enabled = e

                Case Else

                    NumericUpDown2.Enabled = False
                    NumericUpDown2.Value = 0

            End Select

            ComboBox4.Enabled = e
            ComboBox7.Enabled = e

            TextBox1.Enabled = e
            ComboBox3.Enabled = e
            Button3.Enabled = e
            TextBox2.Enabled = e
            ComboBox1.Enabled = e

            ToolStrip2.Enabled = e
            DataGridView1.Enabled = e
            ComboBox2.Enabled = e

            ' The content type comes from the combo's current selected value, so it reflects
            ' whatever Get_SourceContentTypeCombo selected during loading.
            oEnumCT = ComboBox2.SelectedValue

            Select Case oEnumCT

                ' With no content type the element grid is emptied and locked, discarding its rows
                ' even when e is True.
                Case BddMod.SourceContentType.Aucun

                    ToolStrip3.Enabled = False
                    DataGridView2.Rows.Clear()
                    DataGridView2.Enabled = False

                Case Else

                    ToolStrip3.Enabled = e
                    DataGridView2.Enabled = e

            End Select

            ' These two checks run after the blocks above and override them: a kind or content
            ' type whose value is below 1 disables the matching grids and toolstrips even when e
            ' is True.
            If oIt < 1 Then

                ToolStrip2.Enabled = False
                DataGridView1.Enabled = False
                ToolStrip3.Enabled = False
                DataGridView2.Enabled = False

            End If

            If oEnumCT < 1 Then

                ToolStrip3.Enabled = False
                DataGridView2.Enabled = False

            End If

            ComboBox5.Enabled = e

            oEnumIDF = ComboBox5.SelectedValue

            ' The five login, password, URL, parameter and cookie fields are editable only when an
            ' identification mode other than Aucun is selected.
            Select Case oEnumIDF

                Case BddMod.SourceIdentification.Aucun

                    TextBox5.Enabled = False
                    TextBox4.Enabled = False
                    TextBox7.Enabled = False
                    TextBox8.Enabled = False
                    TextBox3.Enabled = False

                Case Else

                    TextBox5.Enabled = e
                    TextBox4.Enabled = e
                    TextBox7.Enabled = e
                    TextBox8.Enabled = e
                    TextBox3.Enabled = e

            End Select

            'griser bouttons
            SetActionButtonsEnabled(False)

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                    "CC681030-D2D6-45d2-B46A-0303403D3AF3", _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Loads ComboBox3 with the formats of the data type that matches imported-data kind e; c is
    ''' the source's stored format id, handed unchanged to the loader together with the current flag
    ''' value.
    ''' </summary>
    Private Sub LoadFormatCombo(ByVal e As BddMod.SourceImportedData, ByVal c As Integer)

        Try

            'charger tables parametres
            Select Case e

                ' The kinds of the sources tree take the formats that the format editor makes (menu: Data).
                Case BddMod.SourceImportedData.General To BddMod.SourceImportedData.BalanceSheet

                    ' A Case range is inclusive, so every kind whose value lies between General
                    ' and BalanceSheet, both ends included, takes Data formats.
                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.Data, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.Lecture, _
                     BddMod.SourceImportedData.Lexique, _
                     BddMod.SourceImportedData.Nomenclature

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.Csv, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.ParametresMetier

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.BaseDeDonnees, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.RecuperationDeDocument

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.FichierPDF, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.RecuperationDeDonnees

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.TexteHTML, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.Remplacements

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.DocumentFusionnable, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.VerificationDeDonnees

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.Script, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.Circuit

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.DocumentXHTML, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.Interrogation

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.Batterie, SharedContext.IsRunning)

                Case BddMod.SourceImportedData.Exportation

                    Get_FormatListCombo(ComboBox3, "dbo_FORMAT", c, BddMod.FormatDataType.Xml, SharedContext.IsRunning)

                Case Else

                    ' Kinds without a format type lose the combo selection and, when the table
                    ' exists, every row of the shared format table, so no previous list remains.
                    ComboBox3.SelectedIndex = -1
                    If oDataSetMain.Tables("dbo_FORMAT") IsNot Nothing Then oDataSetMain.Tables("dbo_FORMAT").Rows.Clear()

            End Select

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                    "CC681030-D2D6-45d2-B46A-0303403D3AF3", _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the parameter types allowed for imported-data kind e and binds them to the type column
    ''' of the parameter grid, so rows added later can show their stored type.
    ''' </summary>
    Private Sub LoadParameterTypeCombo(ByVal e As BddMod.SourceImportedData)

        Try

            'charger tables parametres
            Get_SourceParameterTypeCombo("dbo_SOURCE_CONTENU_PARAMETRE_TYPE", e)

            'charger grille parametres
            DataGridViewComboBoxColumn1.DataSource = oDataSetMain.Tables("dbo_SOURCE_CONTENU_PARAMETRE_TYPE")
            ' Rows display the model text while the cell value is the type id, which is why
            ' ShowSourceDetails writes the parameter as its integer converted to a string.
            DataGridViewComboBoxColumn1.DisplayMember = "PARAMETRE_TYPE_MODELE"
            DataGridViewComboBoxColumn1.ValueMember = "PARAMETRE_TYPE_ID"

            ' The drop-down width is computed by the helper from the model column of the same
            ' table, so long entries fit.
            DataGridViewComboBoxColumn1.DropDownWidth = Get_ComboWidthFromColumn("dbo_SOURCE_CONTENU_PARAMETRE_TYPE", "PARAMETRE_TYPE_MODELE")

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                    "CC681030-D2D6-45d2-B46A-0303403D3AF3", _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the three dependent cells of element row iRow: the method combo, the structure
    ''' combo and the expression text cell. Navigation t decides whether they are usable at all, e
    ''' and t filter the structure list, and method oEnum decides whether the expression can be
    ''' edited.
    ''' </summary>
    Private Sub ConfigureElementRow(ByVal e As BddMod.SourceImportedData, ByVal t As BddMod.SourceElementNavigation, ByVal oEnum As BddMod.SourceElementMethode, ByVal iRow As Integer)

        Try

            'actions diverses
            Select Case t

                ' For these navigation kinds both combos are unlocked and rebound; each cell's
                ' current value is captured as text before rebinding and written back afterward,
                ' so a selection survives the new list.
                Case BddMod.SourceElementNavigation.Aucune, BddMod.SourceElementNavigation.Balise, BddMod.SourceElementNavigation.BaliseAttribut, BddMod.SourceElementNavigation.Fichier, BddMod.SourceElementNavigation.FichierAttribut, BddMod.SourceElementNavigation.Ligne

                    'charger les resultats meme valeur de la structure -- element de saisie manuelle
                    Dim str As String

                    'recuperer valeur saisie manuelle saisie
                    str = String.Empty
                    If DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn3.Index).Value IsNot Nothing Then str = DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn3.Index).Value.ToString

                    'elements de saisie manuelle
                    Dim oDGVC_COMBO_LOC_E As DataGridViewComboBoxCell
                    oDGVC_COMBO_LOC_E = DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn3.Index)
                    With oDGVC_COMBO_LOC_E
                        .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                        .ReadOnly = False
                        .Style.BackColor = SystemColors.Window
                    End With

                    'charger elements de structre
                    Get_SourceElementMethodeCombo("dbo_SOURCE_PARAMETRE_ELEMENT", t)
                    'charger combobox
                    oDGVC_COMBO_LOC_E.DataSource = oDataSetMain.Tables("dbo_SOURCE_PARAMETRE_ELEMENT")
                    oDGVC_COMBO_LOC_E.DisplayMember = "PARAMETRE_TYPE_MODELE"
                    oDGVC_COMBO_LOC_E.ValueMember = "ELEMENT_METHODE_ID"
                    ' At most 30 entries show before the drop-down scrolls; the width comes from
                    ' the longest model text via the helper.
                    oDGVC_COMBO_LOC_E.MaxDropDownItems = 30
                    oDGVC_COMBO_LOC_E.DropDownWidth = Get_ComboWidthFromColumn("dbo_SOURCE_PARAMETRE_ELEMENT", "PARAMETRE_TYPE_MODELE")

                    'afficher le resultat de la localisation
                    If str <> String.Empty Then DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn3.Index).Value = str

                    'recuperer valeur de la structure
                    Dim str2 As String
                    str2 = String.Empty
                    ' The structure value is captured the same way as the method value, before its
                    ' cell gets a new data source.
                    If DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn4.Index).Value IsNot Nothing Then str2 = DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn4.Index).Value.ToString

                    'element de structure
                    Dim oDGVC_COMBO_LOC_S As DataGridViewComboBoxCell
                    oDGVC_COMBO_LOC_S = DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn4.Index)
                    With oDGVC_COMBO_LOC_S
                        .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
                        .ReadOnly = False
                        .Style.BackColor = SystemColors.Window
                    End With

                    'charger element de structure : etre appele apres la selection de l'element de saisie manuelle
                    Get_SourceElementStructureCombo("dbo_PARAMETRE_ELEMENT_METHODE_EXE", e, t, oEnum)
                    'charger combobox
                    oDGVC_COMBO_LOC_S.DataSource = oDataSetMain.Tables("dbo_PARAMETRE_ELEMENT_METHODE_EXE")
                    oDGVC_COMBO_LOC_S.DisplayMember = "PARAMETRE_TYPE_MODELE"
                    oDGVC_COMBO_LOC_S.ValueMember = "ELEMENT_STRUCTURE_ID"
                    oDGVC_COMBO_LOC_S.MaxDropDownItems = 30
                    ' After binding, a structure list with exactly one row overrides the captured
                    ' value with that row's first column; with two or more rows the captured value
                    ' is kept, and with no rows and an empty capture the cell is left unchanged.
                    oDGVC_COMBO_LOC_S.DropDownWidth = Get_ComboWidthFromColumn("dbo_PARAMETRE_ELEMENT_METHODE_EXE", "PARAMETRE_TYPE_MODELE")

                    'si une seule valeur de structure selectionner par defaut
                    If oDataSetMain.Tables("dbo_PARAMETRE_ELEMENT_METHODE_EXE").Rows.Count = 1 Then str2 = oDataSetMain.Tables("dbo_PARAMETRE_ELEMENT_METHODE_EXE").Rows(0).Item(0).ToString

                    'afficher
                    If str2 <> String.Empty Then DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn4.Index).Value = str2

                    Dim oDGVTC_LOC_EXP As DataGridViewTextBoxCell

                    'activer editeur pour action
                    oDGVTC_LOC_EXP = DataGridView2.Rows(iRow).Cells(DataGridViewTextBoxColumn5.Index)
                    ' The expression cell is editable only for methods outside this list; listed
                    ' methods make it read-only, grey and empty, so no expression is kept for
                    ' them.
                    Select Case oEnum

                        'aucune methode
                        Case BddMod.SourceElementMethode.Aucune, BddMod.SourceElementMethode.Meta, BddMod.SourceElementMethode.EnrichisseurJournal, BddMod.SourceElementMethode.Tile, BddMod.SourceElementMethode.Lien
                            With oDGVTC_LOC_EXP
                                .ReadOnly = True
                                .Style.BackColor = SystemColors.Control
                                .Value = Nothing
                            End With

                        Case Else

                            'activer edition valeur
                            With oDGVTC_LOC_EXP
                                .ReadOnly = False
                                .Style.BackColor = DataGridView2.Rows(iRow).DefaultCellStyle.BackColor
                            End With

                    End Select

                'cacher
                Case Else

                    ' Any other navigation kind locks, greys and empties all three cells, so the
                    ' row carries no method, structure or expression.
                    Dim oDGVC_COMBO_LOC_E As DataGridViewComboBoxCell
                    oDGVC_COMBO_LOC_E = DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn3.Index)
                    With oDGVC_COMBO_LOC_E
                        .ReadOnly = True
                        .Style.BackColor = SystemColors.Control
                        .Value = Nothing
                    End With

                    Dim oDGVC_COMBO_LOC_S As DataGridViewComboBoxCell
                    oDGVC_COMBO_LOC_S = DataGridView2.Rows(iRow).Cells(DataGridViewComboBoxColumn4.Index)
                    With oDGVC_COMBO_LOC_S
                        .ReadOnly = True
                        .Style.BackColor = SystemColors.Control
                        .Value = Nothing
                    End With

                    Dim oDGVTC_LOC_EXP As DataGridViewTextBoxCell
                    oDGVTC_LOC_EXP = DataGridView2.Rows(iRow).Cells(DataGridViewTextBoxColumn5.Index)
                    With oDGVTC_LOC_EXP
                        .ReadOnly = True
                        .Style.BackColor = SystemColors.Control
                        .Value = Nothing
                    End With

            End Select

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                    "CC681030-D2D6-45d2-B46A-0303403D3AF3", _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "Actions"

    ''' <summary>
    ''' Button1 and the three toolstrip buttons always take opposite states: True enables Button1
    ''' and disables the others, False does the reverse.
    ''' </summary>
    Private Sub SetActionButtonsEnabled(ByVal e As Boolean)
        Button1.Enabled = e
        ToolStripButton1.Enabled = Not e
        ToolStripButton12.Enabled = Not e
        ToolStripButton11.Enabled = Not e
    End Sub

#End Region

#Region "Evenements"

    ''' <summary>ResetParameterCell</summary>
    Private Sub ResetParameterCell(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

        ' Data-error handler for the parameter grid: the faulting cell is emptied with the flag
        ' raised, and any exception is swallowed after lowering the flag.
        Try

            SharedContext.IsRunning = True
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
            SharedContext.IsRunning = False

        Catch ex As Exception

            SharedContext.IsRunning = False

        End Try

    End Sub

    ''' <summary>ResetElementCell</summary>
    Private Sub ResetElementCell(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

        ' Same as the parameter-grid handler, applied to the element grid.
        Try

            SharedContext.IsRunning = True
            DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
            SharedContext.IsRunning = False

        Catch ex As Exception

            SharedContext.IsRunning = False

        End Try

    End Sub

    ''' <summary>ShowSourceDetails</summary>
    Private Sub ShowSourceDetails(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        Dim oSrc As BddMod.Source

        ' Loads the selected node's source into the editor; a level-0 node only changes its image
        ' and locks the form, while deeper nodes fill every control and both grids before
        ' unlocking.
        Try

            ' The Tag is read before the level test because root nodes also carry a Source, whose
            ' imported-data kind picks the root image.
            oSrc = e.Node.Tag

            'deselection si une source n'est pas selectionne
            If e.Node.Level = 0 Then

                ' Root labels cannot be renamed; a kind not listed below keeps its current
                ' selected image.
                BufferedTreeView1.LabelEdit = False

                'changer image si racine selectionnee
                Select Case oSrc.oSourceImportedData

                    'lecture
                    Case BddMod.SourceImportedData.Lecture
                        e.Node.SelectedImageKey = "811"

                        'lexique
                    Case BddMod.SourceImportedData.Lexique
                        e.Node.SelectedImageKey = "811"

                        'nomen
                    Case BddMod.SourceImportedData.Nomenclature
                        e.Node.SelectedImageKey = "811"

                        'saisie param metier
                    Case BddMod.SourceImportedData.ParametresMetier
                        e.Node.SelectedImageKey = "815"

                        'download
                    Case BddMod.SourceImportedData.RecuperationDeDocument
                        e.Node.SelectedImageKey = "9"

                        'webscrap
                    Case BddMod.SourceImportedData.RecuperationDeDonnees
                        e.Node.SelectedImageKey = "14"

                        'reemplacement
                    Case BddMod.SourceImportedData.Remplacements
                        e.Node.SelectedImageKey = "27"

                        'verif
                    Case BddMod.SourceImportedData.VerificationDeDonnees
                        e.Node.SelectedImageKey = "32"

                        'circuit
                    Case BddMod.SourceImportedData.Circuit
                        e.Node.SelectedImageKey = "177"

                        'interro
                    Case BddMod.SourceImportedData.Interrogation
                        e.Node.SelectedImageKey = "60"

                    Case BddMod.SourceImportedData.Exportation
                        e.Node.SelectedImageKey = "SOURCE_11"

                End Select

                'griser si pas src
                SetSourceEditState(False)

                ' Must follow SetSourceEditState, because SetActionButtonsEnabled(False) inside it
                ' enables this button.
                ToolStripButton12.Enabled = False

                Exit Sub

            End If

            ' Source nodes can be renamed in place and all share one selected image.
            BufferedTreeView1.LabelEdit = True

            e.Node.SelectedImageKey = "802"

            'charger la valeur de selection par combos
            SharedContext.IsRunning = True

            'reference
            Get_SourceReferenceCombo(ComboBox4, "dbo_SOURCE_REFERENCE", oSrc.oSourceImportedData, oSrc.oSourceReference, SharedContext.IsRunning)

            ' Raised again after the reference loader returns, so the assignments below run with
            ' the flag set whatever state the loader left it in.
            SharedContext.IsRunning = True

            'charger les preferences
            CheckBox1.Checked = oSrc.bCodeMultiple
            TextBox6.Text = oSrc.stCodeSeparator
            NumericUpDown1.Value = oSrc.iCodeNbMax

            ComboBox7.SelectedValue = oSrc.iEncoding
            ComboBox6.SelectedValue = oSrc.iTimeZoneInfo
            TextBox1.Text = oSrc.stURL
            TextBox2.Text = oSrc.stParametersString

            ' The enum is stored as an integer in the combo's value, so it is converted before
            ' assignment, as for the identification mode below.
            ComboBox1.SelectedValue = CInt(oSrc.oSourceMethod)

            'charger types de données
            Get_SourceContentTypeCombo(ComboBox2, "dbo_SOURCE_CONTENU_TYPE", oSrc.oSourceImportedData, oSrc.oSourceContentType, SharedContext.IsRunning)

            'charger format de données
            SharedContext.IsRunning = True
            ' Format loading depends on the kind, and the stored format id is passed so the loader
            ' can receive it.
            LoadFormatCombo(oSrc.oSourceImportedData, oSrc.iIdFormat)

            ' Raised again after format loading for the same reason as after the reference loader.
            SharedContext.IsRunning = True
            'charger les preferences
            NumericUpDown2.Value = oSrc.iDataNbMax

            ComboBox5.SelectedValue = CInt(oSrc.oSourceIdentification)

            TextBox5.Text = oSrc.stLogin
            TextBox4.Text = oSrc.stPassword
            TextBox7.Text = oSrc.stIdentificationURL
            TextBox8.Text = oSrc.stIdentificationParameters
            TextBox3.Text = oSrc.stCookiesString

            'charger la portion du grid matrice
            DataGridView1.SuspendLayout()
            ' Rows are cleared before the type column is rebound, so no old row ever holds a value
            ' missing from the new type list.
            DataGridView1.Rows.Clear()

            LoadParameterTypeCombo(oSrc.oSourceImportedData)

            Dim oSPar As BddMod.SourceParameter
            Dim i As Integer

            If oSrc.strListOfParameters IsNot Nothing Then

                ' Because the grid was just cleared, row i is the i-th added row, so its Tag
                ' stores the matching SourceParameter; a Nothing list leaves the grid empty.
                For i = 0 To oSrc.strListOfParameters.Length - 1 'i represente l'id de la ligne
                    oSPar = oSrc.strListOfParameters(i)
                    DataGridView1.Rows.Add(oSPar.iIndex, _
                                 CInt(oSPar.oParameter).ToString(), _
                                 oSPar.iIdParameter, _
                                 oSPar.iIdSource)
                    DataGridView1.Rows(i).Tag = oSPar
                Next

            End If
            DataGridView1.ResumeLayout()

            'cacher les selecteurs
            Call DGV_CellDefaultDeselect(DataGridView1)

            'charger elements localisations

            Dim oSEL As BddMod.SourceElement
            Dim j As Integer

            DataGridView2.SuspendLayout()
            DataGridView2.Rows.Clear()

            If oSrc.strListOfElements IsNot Nothing Then

                For j = 0 To oSrc.strListOfElements.Length - 1 'j represente l'id de la ligne

                    oSEL = oSrc.strListOfElements(j)

                    ' The method and structure columns start as Nothing; ConfigureElementRow binds
                    ' their lists first, then the stored method is set, and the structure only
                    ' when its value is above 0, so a zero structure keeps any default chosen by
                    ' ConfigureElementRow.
                    DataGridView2.Rows.Add(oSEL.iIndex, _
                                 CInt(oSEL.oElementNavigation).ToString(), _
                                 Nothing, _
                                 oSEL.stValue, _
                                 Nothing, _
                                 oSEL.iIdElement, _
                                 oSEL.iIdSource)

                    'charger la structure
                    ConfigureElementRow(oSrc.oSourceImportedData, oSEL.oElementNavigation, oSEL.oElementMethode, j)

                    'selectionner element de saisie manuelle
                    DataGridView2.Rows(j).Cells(DataGridViewComboBoxColumn3.Index).Value = CInt(oSEL.oElementMethode).ToString()

                    'si element de strucutre selectionner element saisie manuellle
                    If oSEL.oElementStructure > 0 Then DataGridView2.Rows(j).Cells(DataGridViewComboBoxColumn4.Index).Value = CInt(oSEL.oElementStructure).ToString()

                    'enregistrer le source params dans l'arbre
                    DataGridView2.Rows(j).Tag = oSEL

                Next

            End If

            DataGridView2.ResumeLayout()

            Call DGV_CellDefaultDeselect(DataGridView2)

            ' The flag is lowered before SetSourceEditState(True), which does not clear fields in
            ' this case, and the post-it button is then re-enabled.
            SharedContext.IsRunning = False

            'griser si pas src
            SetSourceEditState(True)

            'activer bouton postit
            ToolStripButton12.Enabled = True

        Catch ex As Exception

            SharedContext.IsRunning = False

            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                    "CC681030-D2D6-45d2-B46A-0303403D3AF3", _
                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
