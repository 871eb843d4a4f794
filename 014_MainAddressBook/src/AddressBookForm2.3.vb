Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Class AddressBookForm2
    Inherits System.Windows.Forms.Form

    Public Sub Handler_F_AdBM()
        Try
            ' Handlers are attached only while the form's window has not been created yet. Calling
            ' this again after the form is shown attaches nothing, so no event fires its handler
            ' twice.
            If Me.Created() = False Then
                AddHandler GetContextMenuStrip().Opening, AddressOf UpdateContextMenuState
                AddHandler GetContextMenuStrip().Closed, AddressOf HandleDropDownClosed

                AddHandler GetDataGridView().CellValueNeeded, AddressOf OnCellValueNeeded
                AddHandler GetDataGridView().CellToolTipTextNeeded, AddressOf SetCellToolTipText
                AddHandler GetDataGridView().CellValuePushed, AddressOf SaveCellCheckValue

                AddHandler GetDataGridView().CellMouseUp, AddressOf EndEditOnCellMouseDown
                AddHandler GetDataGridView().CellDoubleClick, AddressOf HandleCellDoubleClick

                AddHandler GetDataGridView().ColumnHeaderMouseClick, AddressOf SortColumnOnHeaderClick
                AddHandler GetDataGridView().LostFocus, AddressOf DeselectRowsOnLostFocus
                AddHandler GetDataGridView().MouseDown, AddressOf ShowRightClickSelection

                AddHandler GetToolStripButton2().Click, AddressOf ToolStripButton2_Click
                AddHandler GetToolStripButton3().Click, AddressOf ToolStripButton3_Click
                AddHandler GetToolStripButton5().Click, AddressOf ToolStripButton5_Click
                AddHandler GetToolStripButton4().Click, AddressOf ToolStripButton4_Click
                AddHandler GetToolStripMenuItem1().Click, AddressOf ToolStripMenuItem1_Click
                AddHandler GetToolStripMenuItem2().Click, AddressOf ToolStripMenuItem2_Click
                AddHandler GetDataGridView().ColumnWidthChanged, AddressOf DataGridView_ColumnWidthChanged
                AddHandler GetDataGridView().ColumnDisplayIndexChanged, AddressOf DataGridView_ColumnDisplayIndexChanged

                AddHandler GetToolStripButton1().Click, AddressOf ToolStripButton1_Click

                AddHandler GetToolStripDropDownButton2().DropDownOpening, AddressOf ToolStripDropDownButton2_DropDownOpening
                AddHandler GetToolStripMenuItem14().Click, AddressOf ToolStripMenuItem14_Click
                AddHandler GetToolStripMenuItem15().Click, AddressOf ToolStripMenuItem15_Click
                AddHandler GetToolStripMenuItem16().Click, AddressOf ToolStripMenuItem16_Click
                AddHandler GetToolStripMenuItem17().Click, AddressOf ToolStripMenuItem17_Click

                AddHandler GetTextBox().Validated, AddressOf TextBox_Validated
                AddHandler GetTextBox().KeyPress, AddressOf TextBox_KeyPress
                AddHandler GetComboBox1().KeyDown, AddressOf ComboBox1_KeyDown
                AddHandler GetComboBox1().SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
                AddHandler GetComboBox5().KeyDown, AddressOf ComboBox5_KeyDown
                AddHandler GetComboBox5().SelectedIndexChanged, AddressOf ComboBox5_SelectedIndexChanged
                AddHandler GetComboBox2().KeyDown, AddressOf ComboBox2_KeyDown
                AddHandler GetComboBox2().SelectedIndexChanged, AddressOf ComboBox2_SelectedIndexChanged
                AddHandler GetComboBox3().KeyDown, AddressOf ComboBox3_KeyDown
                AddHandler GetComboBox3().SelectedIndexChanged, AddressOf ComboBox3_SelectedIndexChanged

                AddHandler GetDateTimePicker().KeyPress, AddressOf DateTimePicker_KeyPress
                AddHandler GetDateTimePicker().Validated, AddressOf DateTimePicker_Validated
                AddHandler GetDateTimePicker().ValueChanged, AddressOf DateTimePicker_ValueChanged
                AddHandler GetDateTimePicker().DropDown, AddressOf DateTimePicker_DropDown
                AddHandler GetDateTimePicker().CloseUp, AddressOf DateTimePicker_CloseUp

                AddHandler GetComboBox4().KeyDown, AddressOf ComboBox4_KeyDown
                AddHandler GetComboBox4().SelectedIndexChanged, AddressOf ComboBox4_SelectedIndexChanged

                AddHandler GetToolStripMenuItem4().Click, AddressOf ToolStripMenuItem4_Click
                AddHandler GetToolStripMenuItem3().Click, AddressOf ToolStripMenuItem3_Click
                AddHandler GetToolStripMenuItem13().Click, AddressOf ToolStripMenuItem13_Click
                AddHandler GetToolStripMenuItem5().Click, AddressOf ToolStripMenuItem5_Click
                AddHandler GetToolStripMenuItem12().Click, AddressOf ToolStripMenuItem12_Click
                AddHandler GetToolStripMenuItem7().Click, AddressOf ToolStripMenuItem7_Click
                AddHandler GetToolStripMenuItem8().Click, AddressOf ToolStripMenuItem8_Click
                AddHandler GetToolStripMenuItem11().Click, AddressOf ToolStripMenuItem11_Click
                AddHandler GetToolStripMenuItem6().Click, AddressOf ToolStripMenuItem6_Click
                AddHandler GetToolStripMenuItem10().Click, AddressOf ToolStripMenuItem10_Click
                AddHandler GetToolStripMenuItem9().Click, AddressOf ToolStripMenuItem9_Click
            End If
        Catch ex As Exception
            ' Only failures while attaching handlers reach this box. It shows the message and
            ' stack trace. The translation and presentation functions below return False instead.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TextLookup.ao(-302132961), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Works on the form passed in, not on Me. Any exception is swallowed and returns False.
    ''' Captions already set before the failure keep their new text, so the form can end up partly
    ''' translated.
    ''' </summary>
    Public Function Translate_F_AdBM(ByVal oF_AdBM As AddressBookForm2) As Boolean
        Try
            With oF_AdBM
                ' ResourceManager.GetString gives Nothing for a key it does not find, which leaves
                ' the caption empty rather than throwing.
                .GetToolStripButton2().Text = oRM.GetString(TextLookup.ao(-302133493))
                .GetToolStripButton3().Text = oRM.GetString(TextLookup.ao(-302133443))
                .GetToolStripDropDownButton1().Text = oRM.GetString(TextLookup.ao(-302133468))
                .GetToolStripMenuItem1().Text = oRM.GetString(TextLookup.ao(-302133428))
                .GetToolStripMenuItem2().Text = oRM.GetString(TextLookup.ao(-302133385))
                .GetToolStripButton1().Text = oRM.GetString(TextLookup.ao(-302133404))
                .GetToolStripButton5().Text = oRM.GetString(TextLookup.ao(-302133368))
                .GetToolStripButton4().ToolTipText = oRM.GetString(TextLookup.ao(-302133314))
                .GetToolStripLabel().Text = oRM.GetString(TextLookup.ao(-302133331))
                .GetToolStripDropDownButton2().Text = oRM.GetString(TextLookup.ao(-302133293))
                .GetToolStripMenuItem14().Text = oRM.GetString(TextLookup.ao(-302133310))
                .GetToolStripMenuItem15().Text = oRM.GetString(TextLookup.ao(-302133271))
                .GetToolStripMenuItem16().Text = oRM.GetString(TextLookup.ao(-302133741))
                .GetToolStripMenuItem17().Text = oRM.GetString(TextLookup.ao(-302133702))
                .GetToolStripTextBox().ToolTipText = oRM.GetString(TextLookup.ao(-302133715))
                .GetLabel3().Text = oRM.GetString(TextLookup.ao(-302133673))
                .GetLabel2().Text = oRM.GetString(TextLookup.ao(-302133635))
                .GetLabel1().Text = oRM.GetString(TextLookup.ao(-302133658))
                ' Label7 and TextBoxColumn2 use the same key, as do Label4 and TextBoxColumn11,
                ' and Label6 and TextBoxColumn6. Change them together so the filter label and its
                ' column keep the same wording.
                .GetLabel7().Text = oRM.GetString(TextLookup.ao(-302131299))
                .GetLabel4().Text = oRM.GetString(TextLookup.ao(-302131594))
                .GetLabel5().Text = oRM.GetString(TextLookup.ao(-302133619))
                .GetLabel6().Text = oRM.GetString(TextLookup.ao(-302131221))
                ' Each combo's current SelectedIndex is read before the call and passed in,
                ' together with the shared bGlobalInProgress flag.
                GesFineBdd.BddMod.Get_YesNoCombo(.GetComboBox1(), True, .GetComboBox1().SelectedIndex, AddressVariable.bGlobalInProgress)
                GesFineBdd.BddMod.Get_YesNoCombo(.GetComboBox2(), True, .GetComboBox2().SelectedIndex, AddressVariable.bGlobalInProgress)
                ' This combo passes its SelectedValue rather than SelectedIndex, plus an extra
                ' key.
                GesFineBdd.BddMod.Get_BirthDayCombo(.GetComboBox3(), TextLookup.ao(-302133590), .GetComboBox3().SelectedValue, True, AddressVariable.bGlobalInProgress)
                ' MenuItem4 and MenuItem3 reuse the keys of ToolStripButton2 and ToolStripButton3,
                ' so menu and toolbar show the same wording.
                .GetToolStripMenuItem4().Text = oRM.GetString(TextLookup.ao(-302133493))
                .GetToolStripMenuItem3().Text = oRM.GetString(TextLookup.ao(-302133443))
                .GetToolStripMenuItem13().Text = oRM.GetString(TextLookup.ao(-302133554))
                .GetToolStripMenuItem5().Text = oRM.GetString(TextLookup.ao(-302133513))
                .GetToolStripMenuItem12().Text = oRM.GetString(TextLookup.ao(-302124770))
                .GetToolStripMenuItem7().Text = oRM.GetString(TextLookup.ao(-302124742))
                .GetToolStripMenuItem8().Text = oRM.GetString(TextLookup.ao(-302124761))
                .GetToolStripMenuItem11().Text = oRM.GetString(TextLookup.ao(-302124723))
                .GetToolStripMenuItem6().Text = oRM.GetString(TextLookup.ao(-302124698))
                .GetToolStripMenuItem10().Text = oRM.GetString(TextLookup.ao(-302124659))
                .GetToolStripMenuItem9().Text = oRM.GetString(TextLookup.ao(-302124620))
                ' The check box and image columns have no header text. Their meaning is given only
                ' through the tooltip.
                .GetCheckBoxColumn().HeaderText = String.Empty
                .GetCheckBoxColumn().ToolTipText = oRM.GetString(TextLookup.ao(-302124595))
                .GetImageColumn().HeaderText = String.Empty
                .GetImageColumn().ToolTipText = oRM.GetString(TextLookup.ao(-302131534))
                .GetTextBoxColumn1().HeaderText = oRM.GetString(TextLookup.ao(-302130333))
                .GetTextBoxColumn2().HeaderText = oRM.GetString(TextLookup.ao(-302131299))
                .GetTextBoxColumn3().HeaderText = oRM.GetString(TextLookup.ao(-302131296))
                .GetTextBoxColumn4().HeaderText = oRM.GetString(TextLookup.ao(-302137330))
                .GetTextBoxColumn5().HeaderText = oRM.GetString(TextLookup.ao(-302137289))
                .GetTextBoxColumn6().HeaderText = oRM.GetString(TextLookup.ao(-302131221))
                .GetTextBoxColumn7().HeaderText = oRM.GetString(TextLookup.ao(-302131695))
                .GetTextBoxColumn8().HeaderText = oRM.GetString(TextLookup.ao(-302131656))
                .GetTextBoxColumn9().HeaderText = oRM.GetString(TextLookup.ao(-302131673))
                .GetTextBoxColumn10().HeaderText = oRM.GetString(TextLookup.ao(-302131634))
                .GetTextBoxColumn11().HeaderText = oRM.GetString(TextLookup.ao(-302131594))
                .GetTextBoxColumn12().HeaderText = oRM.GetString(TextLookup.ao(-302131568))
            End With
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same contract as the translation function. Any exception returns False, and every step
    ''' before it stays applied.
    ''' </summary>
    Public Function Presentation_F_AdBM(ByVal oF_AdBM As AddressBookForm2) As Boolean
        Try
            With oF_AdBM
                ' The form font is assigned before Set_ScalePanel walks the form's controls. Keep
                ' this order when adding steps.
                .Font = oFontMain

                GesFineBdd.BddMod.Set_ScalePanel(oF_AdBM, oF_AdBM.Controls, Nothing)

                ' ImageList.Images.Item with a key not in the list returns Nothing, so a missing
                ' icon leaves the button without an image instead of throwing.
                .GetToolStripButton2().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124558))
                .GetToolStripButton3().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302125032))
                .GetToolStripButton5().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124997))
                .GetToolStripButton4().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302125011))
                .GetToolStripButton1().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124976))
                .GetToolStripDropDownButton1().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124988))
                ' Opens the drop-down below and to the left of the button.
                .GetToolStripDropDownButton1().DropDownDirection = ToolStripDropDownDirection.BelowLeft

                ' MenuItem4 and MenuItem3 reuse the icons of ToolStripButton2 and
                ' ToolStripButton3, matching their shared captions.
                .GetToolStripMenuItem4().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124558))
                .GetToolStripMenuItem3().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302125032))
                .GetToolStripMenuItem5().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124947))
                .GetToolStripMenuItem6().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124917))
                .GetToolStripMenuItem10().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124878))

                .GetSplitContainer().Panel1.ForeColor = GesFineColor.ColorTextControl

                ' A new Font is built on every call from oFontMain's name and size, with the style
                ' passed through Set_FontStyleAddOnly. It does not reuse oFontMain itself.
                .GetLabel3().Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                .GetToolStripLabel().Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .GetToolStripLabel().ForeColor = GesFineColor.ColorTextTitle
                .GetToolStripLabel().BackColor = GesFineColor.ColorBackFlash

                ' The shared read-only grid styling runs before the per-column styles below, so
                ' those column settings are applied after it.
                GesFineBdd.BddMod.Presentation_DGVReadOnly(oF_AdBM.GetDataGridView())
                .GetTextBoxColumn1().DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl

                ' The same six columns are centred here in the header and again in the cells. Keep
                ' both lists matching.
                .GetTextBoxColumn4().HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn7().HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn8().HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn9().HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn12().HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn11().HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                .GetTextBoxColumn4().DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn7().DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn8().DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn9().DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn12().DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .GetTextBoxColumn11().DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' DropDownButton2 and MenuItem17 use the same graphmenu image key. MenuItem14
                ' takes its image from the generic list, unlike its siblings.
                .GetToolStripDropDownButton2().Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124839))
                .GetToolStripMenuItem14().Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124852))
                .GetToolStripMenuItem15().Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124811))
                .GetToolStripMenuItem16().Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124260))
                .GetToolStripMenuItem17().Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124839))
                .GetToolStripTextBox().ForeColor = GesFineColor.ColorTextSelect
                .GetToolStripDropDownButton2().DropDownDirection = ToolStripDropDownDirection.BelowLeft
            End With
            Return True
        Catch
            Return False
        End Try
    End Function
End Class
