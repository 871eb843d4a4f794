' Builds and shows the source configuration dialog. Open is the entry point: it prepares the two
' grids, wires every event handler, applies localized text and scaled layout, fills the combo
' boxes, loads the source tree and then shows the form modally. HandleLoad, HandleShown and
' HandleFormClosing run later, during that modal session. Button1's Enabled state stands for
' pending edits: Open disables it before display, and HandleFormClosing offers to save the
' selected tree node while it is enabled. The status bar text set by TSEnter at the start of Open
' is reset by TSReset when the form loads.
Option Strict On
Option Explicit On
Option Infer Off

Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class SourceEditorForm
    Inherits System.Windows.Forms.Form

    'PRIVATE
    '========================================================================================================================================================================================================================
    'Variables from other form part
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    'PUBLIC
    '========================================================================================================================================================================================================================
    'Form
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------

    Public Sub Open()
        Try
            ' Puts the "cms05" message on the main form's status bar while the dialog is being
            ' built; HandleLoad resets it with TSReset once the form loads.
            TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("cms05"), True)
            'Mise à la norme des datagridview (fix)========================
            Dim Type As Type = DataGridView1.GetType()
            ' DoubleBuffered is a protected member of DataGridView, so it can only be reached
            ' through reflection with the Instance and NonPublic flags; turning it on reduces
            ' flicker when the grids repaint.
            Dim Prop As Reflection.PropertyInfo = Type.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Prop.SetValue(DataGridView1, True, Nothing)

            Type = DataGridView2.GetType()
            Prop.SetValue(DataGridView2, True, Nothing)
            '==============================================================
            WireEvents()
            ' ApplyLocalizedText sets SharedContext.IsRunning to True and then back to False, and
            ' its catch also sets it to False. Whether it succeeds or fails, the flag is therefore
            ' False when the four combo fills below read it. Its Boolean result is ignored here,
            ' so a failure only leaves some captions unset.
            ApplyLocalizedText(Me)
            ' ApplyLayout computes _originalWidth and _originalHeight through
            ' Set_ScaleVariableForm, so it must run before those fields are used to size the form
            ' below and to set MinimumSize in HandleLoad.
            ApplyLayout(Me)

            ' Each call fills one combo box using a resource key and a starting value: index 0 for
            ' encoding and time zone, and the None and unspecified enum members for method and
            ' identification.
            Get_SourceEncodingCombo(ComboBox7, "sdf000", 0, SharedContext.IsRunning)
            Get_SourceTimeZoneInfoCombo(ComboBox6, "sdf001", 0, SharedContext.IsRunning)
            Get_SourceMethodCombo(ComboBox1, "sdf002", SourceMethod.None, SharedContext.IsRunning)
            Get_SourceIdentificationCombo(ComboBox5, "sdf003", SourceContentType.unspecified, SharedContext.IsRunning)

            ' Fills the "SourceElementNavigationid" table in oDataSetMain. The grid column below
            ' binds to that table, so this call has to come first.
            Get_SourceElementNavigationCombo("SourceElementNavigationid")
            DataGridViewComboBoxColumn2.DataSource = oDataSetMain.Tables("SourceElementNavigationid")
            DataGridViewComboBoxColumn2.DisplayMember = "Name" 'NOM COURT
            DataGridViewComboBoxColumn2.ValueMember = "id"
            ' The drop-down width comes from the entries of the table's Name column, so long names
            ' are not cut off in the open list.
            DataGridViewComboBoxColumn2.DropDownWidth = Get_ComboWidthFromColumn("SourceElementNavigationid", "Name")

            ' Puts the initial focus on Button2, the exit button, rather than on the first
            ' editable control.
            Button2.Select()
            Me.Size = New Drawing.Size(_originalWidth, _originalHeight)

            ' Disables the action buttons so that Button1 starts disabled; HandleFormClosing
            ' treats an enabled Button1 as unsaved edits.
            SetActionButtonsEnabled(False)
            ReloadSourceTree(0)

            ' TopMost brings the dialog in front when it first appears; HandleShown clears it
            ' again so it behaves like a normal window afterwards.
            TopMost = True
            ' ShowDialog blocks until the form closes, so Open only returns after
            ' HandleFormClosing has allowed the close.
            ShowDialog()
        Catch ex As Exception
            ' Any failure during setup is reported with its stack trace. The dialog is then not
            ' shown, because ShowDialog is the last step in the Try.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Pb initialisation", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Create"
    ''' <summary>
    ''' Attaches every form, tree, toolbar, input and grid handler. Several controls pair with
    ''' handlers whose names do not match the control's role, so find a control's behavior by
    ''' following the handler it is wired to here.
    ''' </summary>
    Private Sub WireEvents()
        Try
            ' The check only attaches handlers while the form's window has not been created, so a
            ' second call on an already shown form does not add duplicate handlers.
            If Me.Created = False Then
                'Events==========================================================================================================================================================================
                AddHandler Load, AddressOf HandleLoad
                AddHandler Shown, AddressOf HandleShown
                AddHandler FormClosing, AddressOf HandleFormClosing
                AddHandler FormClosed, AddressOf CleanupOnClosed

                ' AfterSelect shows the selected source's details. BeforeSelect runs first and can
                ' act before the selection moves.
                AddHandler BufferedTreeView1.AfterSelect, AddressOf ShowSourceDetails
                AddHandler BufferedTreeView1.BeforeSelect, AddressOf OnBeforeNodeSelect
                AddHandler BufferedTreeView1.AfterLabelEdit, AddressOf OnAfterLabelEdit
                AddHandler BufferedTreeView1.BeforeLabelEdit, AddressOf OnBeforeLabelEdit

                AddHandler ToolStrip1.MouseHover, AddressOf FocusTree
                AddHandler ToolStripButton1.Click, AddressOf AddSourceNode
                AddHandler ToolStripButton2.Click, AddressOf DeleteSource
                AddHandler Button2.Click, AddressOf OnExitClick
                AddHandler Button1.Click, AddressOf ValidateSelectedNode
                AddHandler ToolStripButton11.Click, AddressOf ImportSource
                AddHandler ToolStripButton12.Click, AddressOf ExportSource

                AddHandler ComboBox6.SelectedIndexChanged, AddressOf OnImportToolClick
                AddHandler ComboBox4.SelectedIndexChanged, AddressOf OnExportToolClick
                AddHandler CheckBox1.CheckedChanged, AddressOf OnResetToolClick
                AddHandler TextBox6.TextChanged, AddressOf OnPrintToolClick
                AddHandler NumericUpDown1.ValueChanged, AddressOf OnSearchToolClick
                AddHandler TextBox1.TextChanged, AddressOf OnFilterToolClick
                AddHandler TextBox2.TextChanged, AddressOf OnSortToolClick
                AddHandler ComboBox1.SelectedIndexChanged, AddressOf OnRefreshToolClick
                AddHandler ComboBox2.SelectedIndexChanged, AddressOf OnApplyContentType
                AddHandler Button3.Click, AddressOf OnOpenDataFormat
                AddHandler ComboBox3.SelectedIndexChanged, AddressOf OnFormatToolClick
                AddHandler NumericUpDown2.ValueChanged, AddressOf OnColumnToolClick
                AddHandler ComboBox5.SelectedIndexChanged, AddressOf OnInsertToolClick
                AddHandler TextBox5.TextChanged, AddressOf OnEditToolClick
                AddHandler TextBox4.TextChanged, AddressOf OnMaskToolClick
                AddHandler TextBox7.TextChanged, AddressOf OnCopyToolClick
                AddHandler TextBox8.TextChanged, AddressOf OnPasteToolClick
                AddHandler TextBox3.TextChanged, AddressOf OnClearToolClick

                AddHandler ToolStripButton3.Click, AddressOf OnAddRowClick
                AddHandler ToolStripButton4.Click, AddressOf OnDeleteRowsClick
                AddHandler ToolStripButton5.Click, AddressOf OnRowMoveUpClick
                AddHandler ToolStripButton6.Click, AddressOf OnRowMoveDownClick

                AddHandler DataGridView1.CellClick, AddressOf OnNavigationCellClick
                ' DGV_ComboCellConvert runs after CellClick is wired but before CellValueChanged.
                ' The value-changed handler attached next therefore does not fire for anything
                ' this call does to the grid.
                DGV_ComboCellConvert(DataGridView1)
                AddHandler DataGridView1.CellValueChanged, AddressOf OnCellEditRequested
                ' DataError is handled so that invalid cell values go to ResetParameterCell
                ' instead of the grid's default error dialog.
                AddHandler DataGridView1.DataError, AddressOf ResetParameterCell
                AddHandler DataGridView1.UserDeletingRow, AddressOf OnUserDeletingRowRefresh

                AddHandler ToolStripButton7.Click, AddressOf AddRow
                AddHandler ToolStripButton8.Click, AddressOf DeleteSelectedRows
                AddHandler ToolStripButton9.Click, AddressOf MoveRowUp
                AddHandler ToolStripButton10.Click, AddressOf MoveRowDown

                AddHandler DataGridView2.CellClick, AddressOf OnComboCellClick
                ' Same order as for DataGridView1: the conversion runs before the value-changed
                ' handler is attached.
                DGV_ComboCellConvert(DataGridView2)
                AddHandler DataGridView2.CellValueChanged, AddressOf OnSourceCellClick
                AddHandler DataGridView2.DataError, AddressOf ResetElementCell
                AddHandler DataGridView2.UserDeletingRow, AddressOf OnUserDeletingRowRemove
            End If

        Catch ex As Exception
            ' Errors while wiring are only displayed. Any handlers attached before the failure
            ' stay in place, and the rest are never attached.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Pb initialisation", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption, header and tooltip from the resource manager oRM. It returns False on
    ''' any exception, leaving the remaining controls with their designer text.
    ''' </summary>
    Private Function ApplyLocalizedText(ByVal oForm As SourceEditorForm) As Boolean
        Try
            ' String.Format with no arguments returns the resource text as it is. Braces in that
            ' text would throw and stop the rest of this method.
            oForm.Text = String.Format(oRM.GetString("sdp00")) 'Configuration de la source

            oForm.Label1.Text = oRM.GetString("common04")
            'ToolStrip-----------------------------------
            oForm.ToolStripButton1.Text = oRM.GetString("cms00") 'ajouter
            oForm.ToolStripButton2.Text = oRM.GetString("cms02") 'supprimer
            oForm.ToolStripButton11.Text = oRM.GetString("cms01")
            oForm.ToolStripButton12.Text = oRM.GetString("cms03")
            oForm.Label7.Text = oRM.GetString("common11")
            oForm.CheckBox1.Text = oRM.GetString("common20")
            'DESCRIPTION-----------------------------------
            oForm.Label13.Text = oRM.GetString("common05")
            oForm.Label12.Text = oRM.GetString("common00")
            oForm.Label19.Text = oRM.GetString("common21")
            oForm.Label17.Text = oRM.GetString("common14")
            oForm.Label4.Text = oRM.GetString("common15")
            oForm.Label5.Text = oRM.GetString("common16")
            oForm.Label2.Text = oRM.GetString("common17")
            oForm.Label3.Text = oRM.GetString("common18")
            oForm.Label6.Text = oRM.GetString("common19")
            oForm.Label14.Text = oRM.GetString("common22")
            oForm.Label8.Text = oRM.GetString("common23")
            oForm.Label11.Text = oRM.GetString("common24")
            oForm.Label10.Text = oRM.GetString("common25")
            oForm.Label16.Text = oRM.GetString("common09")
            oForm.Label18.Text = oRM.GetString("cms08")
            oForm.Label9.Text = oRM.GetString("cms14")
            oForm.Label15.Text = oRM.GetString("common06")
            ' IsRunning is True only while the captions between here and the reset below are
            ' assigned; the catch also clears it, so an exception cannot leave it set.
            SharedContext.IsRunning = True
            oForm.ToolStripLabel1.Text = oRM.GetString("common43")
            oForm.ToolStripButton3.Text = oRM.GetString("cms00") 'ajouter
            oForm.ToolStripButton4.Text = oRM.GetString("cms02") 'supprimer
            oForm.ToolStripButton5.Text = oRM.GetString("common60")
            oForm.ToolStripButton6.Text = oRM.GetString("common61")
            oForm.DataGridViewTextBoxColumn1.HeaderText = oRM.GetString("common07")
            oForm.DataGridViewComboBoxColumn1.HeaderText = oRM.GetString("common34")
            oForm.ToolStripLabel2.Text = oRM.GetString("common08")
            oForm.ToolStripButton7.Text = oRM.GetString("cms00") 'ajouter
            oForm.ToolStripButton8.Text = oRM.GetString("cms02") 'supprimer
            oForm.ToolStripButton9.Text = oRM.GetString("common60")
            oForm.ToolStripButton10.Text = oRM.GetString("common61")
            oForm.DataGridViewTextBoxColumn4.HeaderText = oRM.GetString("common07")
            oForm.DataGridViewComboBoxColumn2.HeaderText = oRM.GetString("common30")
            oForm.DataGridViewComboBoxColumn3.HeaderText = oRM.GetString("common31")
            oForm.DataGridViewTextBoxColumn5.HeaderText = oRM.GetString("common33")
            oForm.DataGridViewComboBoxColumn4.HeaderText = oRM.GetString("common09")
            SharedContext.IsRunning = False

            ' Both buttons get a "+ " prefix in front of the localized text.
            oForm.Button1.Text = "+" & " " & oRM.GetString("common10")
            oForm.Button2.Text = "+" & " " & oRM.GetString("common32")

            'INFO BULLE
            Dim tooltip1 As New ToolTip
            tooltip1.AutoPopDelay = 10000
            tooltip1.SetToolTip(oForm.TextBox2, oRM.GetString("sdp01"))
            tooltip1.SetToolTip(oForm.TextBox8, oRM.GetString("sdp02"))
            tooltip1.SetToolTip(oForm.CheckBox1, oRM.GetString("sdp03"))
            tooltip1.SetToolTip(oForm.TextBox6, oRM.GetString("sdp04"))
            tooltip1.SetToolTip(oForm.NumericUpDown1, oRM.GetString("sdp05"))
            tooltip1.SetToolTip(oForm.ComboBox6, oRM.GetString("sdp07"))
            tooltip1.SetToolTip(oForm.NumericUpDown2, oRM.GetString("sdp08"))
            tooltip1.SetToolTip(oForm.Button3, oRM.GetString("sdp09"))
            Return True
        Catch ex As Exception
            SharedContext.IsRunning = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the icon, fonts, scaling, anchors, colors and images. It returns False on any
    ''' exception, and Open ignores that result, so a failure partway leaves the later settings at
    ''' their designer values.
    ''' </summary>
    Private Function ApplyLayout(ByVal oForm As SourceEditorForm) As Boolean
        Try
            '-----------------------------------------------------------------------
            oForm.Icon = oIconLogoGesFine
            oForm.BufferedTreeView1.ImageList = oIcon.ImageList_sourceformat
            oForm.Font = oFontMain

            ' Scaling runs before the anchors below are set, so the anchors act on the positions
            ' and sizes that scaling produced.
            Set_ScalePanel(oForm, oForm.Controls, Nothing)
            Set_ScaleDGVColumns(oForm, oForm.DataGridView2)

            ' Passes the 1060 × 700 reference size and receives the scaled size in _originalWidth
            ' and _originalHeight. Open uses that size for the initial form size and HandleLoad
            ' uses it as the minimum size.
            Set_ScaleVariableForm(oForm, 1060, 700, _originalWidth, _originalHeight)

            ' ComboBox6, TextBox1 and TextBox2 are anchored left, right and top, so they widen
            ' with the form and stay at the same distance from the top.
            oForm.ComboBox6.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            oForm.TextBox1.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            oForm.TextBox2.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)

            ' Panel1 keeps its width and grows only in height; Panel2 grows in both directions and
            ' takes up the extra width.
            oForm.Panel1.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Panel2.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)

            ' The labels and inputs anchored to Bottom and Left stay at a fixed distance from the
            ' lower edge when the form is resized, and they keep their width.
            oForm.Label8.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)

            oForm.ComboBox5.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Label11.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.TextBox5.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Label10.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.TextBox4.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Label16.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Label18.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Label9.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            oForm.Label15.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left), System.Windows.Forms.AnchorStyles)

            ' TextBox7, TextBox8 and TextBox3 are anchored bottom, left and right, so they stay at
            ' the bottom and stretch with the form's width.
            oForm.TextBox7.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            oForm.TextBox8.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
            oForm.TextBox3.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Left) Or AnchorStyles.Right, System.Windows.Forms.AnchorStyles)

            ' Each combo box gets a new Font built from oFontMain. Set_FontStyleAddOnly combines
            ' Bold with the main font's existing style instead of replacing it.
            oForm.ComboBox4.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComboBox7.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComboBox6.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComboBox1.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComboBox2.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComboBox3.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComboBox5.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.Label1.ForeColor = GesFineColor.ColorTextControl
            oForm.ToolStripLabel1.ForeColor = GesFineColor.ColorTextControl
            oForm.ToolStripLabel2.ForeColor = GesFineColor.ColorTextControl
            oForm.Label8.ForeColor = GesFineColor.ColorTextControl

            ' Images are looked up by key in the shared image lists.
            oForm.ToolStripButton1.Image = oIcon.ImageList_generic.Images("Save")
            oForm.ToolStripButton2.Image = oIcon.ImageList_generic.Images("delete")
            oForm.ToolStripButton11.Image = oIcon.ImageList_generic.Images("Restart")
            oForm.ToolStripButton12.Image = oIcon.ImageList_generic.Images("Cancel")
            oForm.Button3.Image = oIcon.ImageList_generic.Images("Add")
            oForm.ToolStripButton3.Image = oIcon.ImageList_generic.Images("ArrowCircleClockwise")
            oForm.ToolStripButton4.Image = oIcon.ImageList_generic.Images("ArrowCircleCounterClockwise")
            oForm.ToolStripButton5.Image = oIcon.ImageList_nav.Images("Pop2")
            oForm.ToolStripButton6.Image = oIcon.ImageList_nav.Images("Pop")

            oForm.ToolStripButton7.Image = oIcon.ImageList_generic.Images("ArrowCircleClockwise")
            oForm.ToolStripButton8.Image = oIcon.ImageList_generic.Images("ArrowCircleCounterClockwise")
            oForm.ToolStripButton9.Image = oIcon.ImageList_nav.Images("Pop2")
            oForm.ToolStripButton10.Image = oIcon.ImageList_nav.Images("Pop")
            ' Presentation_DGVWrite styles the whole grid first. The center alignment set right
            ' after it is the setting that stays for these columns.
            Presentation_DGVWrite(oForm.DataGridView1)
            oForm.DataGridViewTextBoxColumn1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oForm.DataGridViewTextBoxColumn1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            'Pas mis a la norme car information divise 
            Presentation_DGVWrite(oForm.DataGridView2)
            oForm.DataGridViewTextBoxColumn4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oForm.DataGridViewTextBoxColumn4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oForm.DataGridViewTextBoxColumn5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oForm.DataGridViewTextBoxColumn5.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oForm.BufferedTreeView1.BackColor = GesFineColor.ColorBack
            oForm.BufferedTreeView1.ForeColor = GesFineColor.ColorText
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region 'Create

#Region "Design"
    Private Sub HandleLoad(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Prevents the user from resizing the form below the scaled size that ApplyLayout
            ' computed.
            Me.MinimumSize = New Drawing.Size(_originalWidth, _originalHeight)

            ' UseSystemPasswordChar takes precedence over PasswordChar when both are set, so the
            ' system mask character is the one displayed.
            TextBox4.PasswordChar = "*"c
            TextBox4.UseSystemPasswordChar = True

            ' Shares the main form's help file with this form's HelpProvider, so both forms open
            ' the same help.
            HelpProvider1.HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace

            ' Clears the status bar message that Open set with TSEnter before the dialog was
            ' built.
            TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Pb initialisation", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub HandleShown(ByVal sender As Object, ByVal e As EventArgs)
        ' Releases the TopMost state set in Open, once the form has been displayed in front.
        TopMost = False
    End Sub

    ''' <summary>
    ''' Asks whether to save before closing when Button1 is enabled. Answering Yes saves the
    ''' selected tree node and cancels the close if that save fails. Answering No closes without
    ''' saving.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        Try
            Dim CanClose As Boolean = True

            If Button1.Enabled = True Then
                If oMsg.ShowDialog(oRM.GetString("cms23"), oRM.GetString("common04"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Processes pending window messages so that the message box is gone and the
                    ' form has repainted before the save runs.
                    Application.DoEvents()
                    ' SaveSourceNode receives the currently selected node. A False result sets
                    ' e.Cancel, so the form stays open and the edits are kept.
                    If SaveSourceNode(BufferedTreeView1.SelectedNode) = False Then
                        e.Cancel = True
                        CanClose = False
                    End If
                End If
            End If

            If CanClose = True Then
                ' Runs only when the close goes ahead. If an exception occurs before this line,
                ' e.Cancel is still False, so the form closes without this call.
                CloseFormTopMost(sender, oHandleParent, True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Pb initialisation", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region 'Design

End Class
