' Wires, translates and styles the address book form. Handler_F_AdBM attaches the event handlers
' of the grid, toolbar, filter controls, context menu and print menu, but only while the form's
' window has not yet been created. Translate_F_AdBM and Presentation_F_AdBM take the form as a
' parameter and set captions, tooltips, images, fonts, colours and alignments on it. Each returns
' False instead of throwing if any step fails. They keep no state of their own and read
' module-level objects such as oRM, oIcon, oFontMain and GesFineColor, so those must be ready
' before either is called.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Class AddressBookForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subscribes the form's own methods to control events. AddHandler does not check for
    ''' duplicates, so two calls made before the form is created would attach every handler twice,
    ''' and each event would then run its handler twice.
    ''' </summary>
    Public Sub Handler_F_AdBM()
        Try
            ' Handlers are attached only before the window handle exists. A call after the form
            ' has been created or shown does nothing, so wiring must happen during construction or
            ' loading.
            If Me.Created() = False Then
                AddHandler ContextMenuStrip.Opening, AddressOf UpdateContextMenuState
                AddHandler ContextMenuStrip.Closed, AddressOf HandleDropDownClosed

                ' CellValueNeeded and CellValuePushed fire only when the grid runs in virtual
                ' mode. In that mode OnCellValueNeeded supplies each displayed cell on demand, and
                ' SaveCellCheckValue receives the values the user commits, so the grid stores none
                ' itself.
                AddHandler DataGridView.CellValueNeeded, AddressOf OnCellValueNeeded
                AddHandler DataGridView.CellToolTipTextNeeded, AddressOf SetCellToolTipText
                AddHandler DataGridView.CellValuePushed, AddressOf SaveCellCheckValue

                AddHandler DataGridView.CellMouseUp, AddressOf EndEditOnCellMouseDown
                AddHandler DataGridView.CellDoubleClick, AddressOf HandleCellDoubleClick

                ' Header clicks are routed to custom sorting. Column width and display-order
                ' changes further down are also caught, so layout edits reach this form's code.
                AddHandler DataGridView.ColumnHeaderMouseClick, AddressOf SortColumnOnHeaderClick
                AddHandler DataGridView.LostFocus, AddressOf DeselectRowsOnLostFocus
                AddHandler DataGridView.MouseDown, AddressOf ShowRightClickSelection

                AddHandler Btn_Address_Add.Click, AddressOf Btn_Address_Add_Click
                AddHandler Btn_Address_Modify.Click, AddressOf Btn_Address_Modify_Click
                AddHandler Btn_Address_Search.Click, AddressOf Btn_Address_Search_Click
                AddHandler Btn_Address_Erase.Click, AddressOf Btn_Address_Erase_Click
                AddHandler TSMI_ColumnDisplay.Click, AddressOf TSMI_ColumnDisplay_Click
                AddHandler TSMI_ColumnReset.Click, AddressOf TSMI_ColumnReset_Click
                AddHandler DataGridView.ColumnWidthChanged, AddressOf DataGridView_ColumnWidthChanged
                AddHandler DataGridView.ColumnDisplayIndexChanged, AddressOf DataGridView_ColumnDisplayIndexChanged

                AddHandler Btn_Address_Calc.Click, AddressOf Btn_Address_Calc_Click

                ' DropDownOpening fires each time the print drop-down is about to open, before its
                ' items are shown. That lets the handler adjust the profile, setup, preview and
                ' run items just in time.
                AddHandler Btn_Address_Print.DropDownOpening, AddressOf Btn_Address_Print_DropDownOpening
                AddHandler TSMI_PrintProfile.Click, AddressOf TSMI_PrintProfile_Click
                AddHandler TSMI_PageSetup.Click, AddressOf TSMI_PageSetup_Click
                AddHandler TSMI_PrintPreview.Click, AddressOf TSMI_PrintPreview_Click
                AddHandler TSMI_PrintRun.Click, AddressOf TSMI_PrintRun_Click

                ' Validated fires only after focus leaves the box and validation has succeeded,
                ' whereas KeyPress fires for each character typed. The filter combos react to both
                ' KeyDown and SelectedIndexChanged, so keyboard and list picks are both seen.
                AddHandler TextBox.Validated, AddressOf TextBox_Validated
                AddHandler TextBox.KeyPress, AddressOf TextBox_KeyPress
                AddHandler CB_Ticked.KeyDown, AddressOf CB_Ticked_KeyDown
                AddHandler CB_Ticked.SelectedIndexChanged, AddressOf CB_Ticked_SelectedIndexChanged
                AddHandler CB_Classification.KeyDown, AddressOf CB_Classification_KeyDown
                AddHandler CB_Classification.SelectedIndexChanged, AddressOf CB_Classification_SelectedIndexChanged
                AddHandler CB_MailingList.KeyDown, AddressOf CB_MailingList_KeyDown
                AddHandler CB_MailingList.SelectedIndexChanged, AddressOf CB_MailingList_SelectedIndexChanged
                AddHandler CB_BirthDay.KeyDown, AddressOf CB_BirthDay_KeyDown
                AddHandler CB_BirthDay.SelectedIndexChanged, AddressOf CB_BirthDay_SelectedIndexChanged

                ' DropDown and CloseUp bracket the calendar popup, so handlers can tell a
                ' ValueChanged raised while browsing the calendar from one typed into the box.
                AddHandler DateTimePicker.KeyPress, AddressOf DateTimePicker_KeyPress
                AddHandler DateTimePicker.Validated, AddressOf DateTimePicker_Validated
                AddHandler DateTimePicker.ValueChanged, AddressOf DateTimePicker_ValueChanged
                AddHandler DateTimePicker.DropDown, AddressOf DateTimePicker_DropDown
                AddHandler DateTimePicker.CloseUp, AddressOf DateTimePicker_CloseUp

                AddHandler CB_Country.KeyDown, AddressOf CB_Country_KeyDown
                AddHandler CB_Country.SelectedIndexChanged, AddressOf CB_Country_SelectedIndexChanged

                AddHandler TSMI_Address_Add.Click, AddressOf TSMI_Address_Add_Click
                AddHandler TSMI_Address_Modify.Click, AddressOf TSMI_Address_Modify_Click
                AddHandler TSMI_Address_Copy.Click, AddressOf TSMI_Address_Copy_Click
                AddHandler TSMI_Address_Delete.Click, AddressOf TSMI_Address_Delete_Click
                AddHandler TSMI_Address_DeleteAll.Click, AddressOf TSMI_Address_DeleteAll_Click
                AddHandler TSMI_Address_TickAll.Click, AddressOf TSMI_Address_TickAll_Click
                AddHandler TSMI_Address_UntickAll.Click, AddressOf TSMI_Address_UntickAll_Click
                AddHandler TSMI_Address_Export.Click, AddressOf TSMI_Address_Export_Click
                AddHandler TSMI_Address_CopyMail.Click, AddressOf TSMI_Address_CopyMail_Click
                AddHandler TSMI_Address_Import.Click, AddressOf TSMI_Address_Import_Click
                AddHandler TSMI_Address_ChangeClassification.Click, AddressOf TSMI_Address_ChangeClassification_Click
            End If
        Catch ex As Exception
            ' Errors are reported with message and stack trace and not rethrown. Handlers attached
            ' before the failing line stay attached, and those after it are never added.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TextLookup.ao(-302132961), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the display text of the form passed in, not necessarily Me. The captions come from
    ''' oRM.GetString, looked up by the value TextLookup.ao returns for each number. Returns True
    ''' when every assignment succeeded.
    ''' </summary>
    Public Function Translate_F_AdBM(ByVal oF_AdBM As AddressBookForm2) As Boolean
        Try
            With oF_AdBM
                ' Captions are assigned one by one, so on a failure controls earlier in this list
                ' hold the new wording and later ones keep their old text.
                .Btn_Address_Add.Text = oRM.GetString(TextLookup.ao(-302133493))
                .Btn_Address_Modify.Text = oRM.GetString(TextLookup.ao(-302133443))
                .Btn_Address_Column.Text = oRM.GetString(TextLookup.ao(-302133468))
                .TSMI_ColumnDisplay.Text = oRM.GetString(TextLookup.ao(-302133428))
                .TSMI_ColumnReset.Text = oRM.GetString(TextLookup.ao(-302133385))
                .Btn_Address_Calc.Text = oRM.GetString(TextLookup.ao(-302133404))
                .Btn_Address_Search.Text = oRM.GetString(TextLookup.ao(-302133368))
                .Btn_Address_Erase.ToolTipText = oRM.GetString(TextLookup.ao(-302133314))
                .ToolStripLabel.Text = oRM.GetString(TextLookup.ao(-302133331))
                .Btn_Address_Print.Text = oRM.GetString(TextLookup.ao(-302133293))
                .TSMI_PrintProfile.Text = oRM.GetString(TextLookup.ao(-302133310))
                .TSMI_PageSetup.Text = oRM.GetString(TextLookup.ao(-302133271))
                .TSMI_PrintPreview.Text = oRM.GetString(TextLookup.ao(-302133741))
                .TSMI_PrintRun.Text = oRM.GetString(TextLookup.ao(-302133702))
                .ToolStripTextBox.ToolTipText = oRM.GetString(TextLookup.ao(-302133715))
                .L_Search.Text = oRM.GetString(TextLookup.ao(-302133673))
                .L_SearchText.Text = oRM.GetString(TextLookup.ao(-302133635))
                .L_Ticked.Text = oRM.GetString(TextLookup.ao(-302133658))
                ' L_Classification and DGV_AD_classification use the same key, as do L_MailingList and DGV_AD_f_mailinglist,
                ' and L_Country and DGV_AD_f_country. Change them together so the filter label and its
                ' column keep the same wording.
                .L_Classification.Text = oRM.GetString(TextLookup.ao(-302131299))
                .L_MailingList.Text = oRM.GetString(TextLookup.ao(-302131594))
                .L_BirthDay.Text = oRM.GetString(TextLookup.ao(-302133619))
                .L_Country.Text = oRM.GetString(TextLookup.ao(-302131221))
                ' The current SelectedIndex or SelectedValue is read before the combo is rebuilt
                ' and handed to the helper, together with AddressVariable.bGlobalInProgress. The
                ' same pattern follows for CB_MailingList and CB_BirthDay.
                GesFineBdd.BddMod.Get_YesNoCombo(.CB_Ticked, True, .CB_Ticked.SelectedIndex, AddressVariable.bGlobalInProgress)
                GesFineBdd.BddMod.Get_YesNoCombo(.CB_MailingList, True, .CB_MailingList.SelectedIndex, AddressVariable.bGlobalInProgress)
                GesFineBdd.BddMod.Get_BirthDayCombo(.CB_BirthDay, TextLookup.ao(-302133590), .CB_BirthDay.SelectedValue, True, AddressVariable.bGlobalInProgress)
                ' TSMI_Address_Add and TSMI_Address_Modify reuse the keys of Btn_Address_Add and Btn_Address_Modify,
                ' so menu and toolbar show the same wording.
                .TSMI_Address_Add.Text = oRM.GetString(TextLookup.ao(-302133493))
                .TSMI_Address_Modify.Text = oRM.GetString(TextLookup.ao(-302133443))
                .TSMI_Address_Copy.Text = oRM.GetString(TextLookup.ao(-302133554))
                .TSMI_Address_Delete.Text = oRM.GetString(TextLookup.ao(-302133513))
                .TSMI_Address_DeleteAll.Text = oRM.GetString(TextLookup.ao(-302124770))
                .TSMI_Address_TickAll.Text = oRM.GetString(TextLookup.ao(-302124742))
                .TSMI_Address_UntickAll.Text = oRM.GetString(TextLookup.ao(-302124761))
                .TSMI_Address_Export.Text = oRM.GetString(TextLookup.ao(-302124723))
                .TSMI_Address_CopyMail.Text = oRM.GetString(TextLookup.ao(-302124698))
                .TSMI_Address_Import.Text = oRM.GetString(TextLookup.ao(-302124659))
                .TSMI_Address_ChangeClassification.Text = oRM.GetString(TextLookup.ao(-302124620))
                ' The check-box and image columns get an empty header so the narrow columns show
                ' no text. Their meaning is carried only by the header tooltip set on the next
                ' line.
                .CheckBoxColumn.HeaderText = String.Empty
                .CheckBoxColumn.ToolTipText = oRM.GetString(TextLookup.ao(-302124595))
                .ImageColumn.HeaderText = String.Empty
                .ImageColumn.ToolTipText = oRM.GetString(TextLookup.ao(-302131534))
                ' Grid headers are set after the filter labels. Three of them reuse label keys, as
                ' the note above describes.
                .DGV_AD_f_name.HeaderText = oRM.GetString(TextLookup.ao(-302130333))
                .DGV_AD_classification.HeaderText = oRM.GetString(TextLookup.ao(-302131299))
                .DGV_AD_f_address.HeaderText = oRM.GetString(TextLookup.ao(-302131296))
                .DGV_AD_f_code.HeaderText = oRM.GetString(TextLookup.ao(-302137330))
                .DGV_AD_f_city.HeaderText = oRM.GetString(TextLookup.ao(-302137289))
                .DGV_AD_f_country.HeaderText = oRM.GetString(TextLookup.ao(-302131221))
                .DGV_AD_f_phone1.HeaderText = oRM.GetString(TextLookup.ao(-302131695))
                .DGV_AD_f_phone2.HeaderText = oRM.GetString(TextLookup.ao(-302131656))
                .DGV_AD_f_phone3.HeaderText = oRM.GetString(TextLookup.ao(-302131673))
                .DGV_AD_f_mail.HeaderText = oRM.GetString(TextLookup.ao(-302131634))
                .DGV_AD_f_mailinglist.HeaderText = oRM.GetString(TextLookup.ao(-302131594))
                .DGV_AD_f_dateofbirth.HeaderText = oRM.GetString(TextLookup.ao(-302131568))
            End With
            Return True
        Catch
            ' Any exception is swallowed and reported only as False, so callers must test the
            ' result to know whether translation finished.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies fonts, icons, colours and alignments to the form passed in. It returns True only if
    ''' every step completed, and False on the first exception, leaving the remaining settings
    ''' untouched.
    ''' </summary>
    Public Function Presentation_F_AdBM(ByVal oF_AdBM As AddressBookForm2) As Boolean
        Try
            With oF_AdBM
                ' The form font is set before Set_ScalePanel and before the derived label fonts
                ' below, which are built from oFontMain's name, size and style.
                .Font = oFontMain

                GesFineBdd.BddMod.Set_ScalePanel(oF_AdBM, oF_AdBM.Controls, Nothing)

                ' ImageList.Images.Item with a string key returns Nothing for an unknown key
                ' instead of throwing, so a missing icon leaves the button without an image.
                .Btn_Address_Add.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124558))
                .Btn_Address_Modify.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302125032))
                .Btn_Address_Search.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124997))
                .Btn_Address_Erase.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302125011))
                .Btn_Address_Calc.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124976))
                .Btn_Address_Column.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124988))
                ' BelowLeft opens the column drop-down under the button, extending to the left of
                ' it. The print button gets the same direction at the end of this method.
                .Btn_Address_Column.DropDownDirection = ToolStripDropDownDirection.BelowLeft

                ' TSMI_Address_Add and TSMI_Address_Modify reuse the icons of Btn_Address_Add and
                ' Btn_Address_Modify, matching their shared captions.
                .TSMI_Address_Add.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124558))
                .TSMI_Address_Modify.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302125032))
                .TSMI_Address_Delete.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124947))
                .TSMI_Address_CopyMail.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124917))
                .TSMI_Address_Import.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124878))

                .SplitContainer.Panel1.ForeColor = GesFineColor.ColorTextControl

                ' A new Font is built on each call. Its style is the main font's style combined,
                ' through Set_FontStyleAddOnly, with Underline here and with Bold for
                ' ToolStripLabel.
                .L_Search.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                .ToolStripLabel.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .ToolStripLabel.ForeColor = GesFineColor.ColorTextTitle
                .ToolStripLabel.BackColor = GesFineColor.ColorBackFlash

                ' The shared read-only grid presentation is applied first. The name column's
                ' colour then goes on its own DefaultCellStyle, which in DataGridView style
                ' inheritance takes precedence over grid-wide defaults.
                GesFineBdd.BddMod.Presentation_DGVReadOnly(oF_AdBM.DataGridView)
                .DGV_AD_f_name.DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl

                ' Header cells and data cells are centred for the same six columns, code, phones,
                ' date of birth and mailing list, so each title sits above its values. Changing
                ' one list without the other misaligns them.
                .DGV_AD_f_code.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_phone1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_phone2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_phone3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_dateofbirth.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_mailinglist.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                .DGV_AD_f_code.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_phone1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_phone2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_phone3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_dateofbirth.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DGV_AD_f_mailinglist.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' Btn_Address_Print and TSMI_PrintRun use the same graphmenu image key. TSMI_PrintProfile
                ' takes its image from the generic list, unlike its siblings.
                .Btn_Address_Print.Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124839))
                .TSMI_PrintProfile.Image = oIcon.ImageList_generic.Images.Item(TextLookup.ao(-302124852))
                .TSMI_PageSetup.Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124811))
                .TSMI_PrintPreview.Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124260))
                .TSMI_PrintRun.Image = oIcon.ImageList_graphmenu.Images.Item(TextLookup.ao(-302124839))
                ' The search box text uses the selection colour, while ToolStripLabel above uses
                ' the title and flash colours.
                .ToolStripTextBox.ForeColor = GesFineColor.ColorTextSelect
                .Btn_Address_Print.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            End With
            Return True
        Catch
            ' As in Translate_F_AdBM, failure is silent apart from the False result, and settings
            ' made before the exception remain in place.
            Return False
        End Try
    End Function
End Class
