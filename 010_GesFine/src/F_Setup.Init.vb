Imports GesFineBdd
Imports GesFineClass

Partial Public Class F_Setup
    Inherits Form

#Region "Fields"


    ' The controls that InitializeComponent (F_Setup.Designer) creates, by the names it gives them.
    Friend WithEvents HelpProvider As HelpProvider
    Friend WithEvents SplitContainer1, SplitContainer2 As SplitContainer
    ''' <summary>
    ''' TV_Setup and TC_Setup drive each other. Picking a node runs HandleTreeNodeSelected, which
    ''' selects the tab page whose Name equals the node key. Changing the tab runs
    ''' SyncTreeSelectionFromTab, which selects the node at the same index. Renaming a tab page or
    ''' reordering either control breaks one of the two directions.
    ''' </summary>
    Friend WithEvents TV_Setup As GesFineClass.BufferedTreeView
    Friend WithEvents TC_Setup As TabControl
    ''' <summary>
    ''' ApplyLocalization adds one node for each of these pages, in this order: Language,
    ''' Connection, Backup, TabPage40, Price, Advanced, Maintenance. SyncTreeSelectionFromTab maps a
    ''' tab index straight to a node index, so the pages inside TC_Setup must keep that same order.
    ''' </summary>
    Friend WithEvents TP_Language, TP_Connection, TP_Backup, TabPage40, TP_Price, TP_Advanced, TP_Maintenance As TabPage
    ''' <summary>
    ''' Several of these labels are reached through two getters each: Label37, Label51 and Label46.
    ''' One getter sets the caption in ApplyLocalization, and the other sets the bold font in
    ''' TryApplyStyling, so each change lands on the same control.
    ''' </summary>
    Friend WithEvents L_Display, L_FontDefault, L_Font, L_Language, L_ProxyPass, L_ProxyUser, L_ProxyPort, L_ProxyName, L_BackupDeleteUnit, L_BackupPeriodicUnit, L_BackupAutomaticDirectory, L_BackupCurrentDirectory, Label37, L_BackupCurrent, Label42, Label43, Label46, Label47 As Label
    Friend WithEvents Label48, Label50, Label51, L_LiveFrequency, L_PriceLive, Label58, L_ToolCalc, L_ToolsName, L_Precision, L_Log, L_Update, Label69, Label72, Label74, L_Maintenance, Label80, L_PriceControl, L_PriceControlRun, PrinterLabel As Label
    ''' <summary>
    ''' OK and Cancel end the dialog differently. OK runs SaveSettings, which writes every control
    ''' into the XML and then the file. Cancel runs ApplyFontAndClose, which puts back the language
    ''' and font stored in the XML and writes nothing.
    ''' </summary>
    Friend WithEvents Btn_Font, B_BackupAutomaticDirectory, B_BackupCurrentDirectory, Button49, Button52, Button70, Button71, Button73, OK, Cancel, Btn_PriceControlRun As Button
    ''' <summary>
    ''' Both combos are read through SelectedValue with CInt. SaveSettings and OnFormShown treat the
    ''' language value as an LCID. The frequency value is stored as a number of minutes.
    ''' </summary>
    Friend WithEvents CB_Language, CB_LiveFrequency As ComboBox
    ''' <summary>
    ''' CheckBox79 is returned by both GetCheckBox87 and GetUpdateSearchCheckBox. Open loads it
    ''' through the first, and SaveSettings saves it through the second.
    ''' </summary>
    Friend WithEvents CB_ProxyDisplayPass, CB_ProxyEnabled, CB_BackupDelete, CB_BackupPeriodic, CB_BackupOpening, CB_EnablePerfoNextSession, CB_UpdateGesFineAtStartUp, CB_ResetDisplay, CheckBox79, CB_ProxyGetSystem, DisplayFullScreenCheckBox, DisablePerfoDBCheckBox, DefaultPrinterCheckBox As CheckBox
    ''' <summary>
    ''' NumericUpDown81 holds the form scale and NumericUpDown59 the maximum backup file count. Each
    ''' one is reached through two getters, one used by Open and one by SaveSettings.
    ''' </summary>
    Friend WithEvents NUD_ProxyPort, NUD_BackupPeriodic, NUD_BackupDelete, NumericUpDown59, NumericUpDown81 As NumericUpDown
    ''' <summary>
    ''' TB_ProxyPass holds the password in plain text while the dialog is open. Open decrypts the
    ''' stored value into it, and SaveSettings encrypts it again, or stores an empty string when the
    ''' box is empty.
    ''' </summary>
    Friend WithEvents TB_ProxyPass, TB_ProxyUser, TB_ProxyName, TB_BackupCurrentDirectory, TB_BackupAutomaticDirectory, TB_ToolCalc As TextBox
    Friend WithEvents GroupBox41 As GroupBox
    ''' <summary>
    ''' The two radio buttons map to a single stored boolean. Open checks 45 when the key is False
    ''' or missing. SaveSettings stores False when 45 is checked and True otherwise.
    ''' </summary>
    Friend WithEvents RadioButton44, RadioButton45 As RadioButton

    ' The names the code gives these controls. Numbers 86 to 99 and the named ones are the controls the designer
    ' numbers otherwise (same place in the tabs, same settings key as the code reads and saves).
    Friend Function GetSetupTreeView() As GesFineClass.BufferedTreeView
        Return TV_Setup : End Function
    Friend Function GetUpdateGesFineAtStartUpCheckBox() As CheckBox
        Return CB_UpdateGesFineAtStartUp : End Function
    Friend Function GetFontButton() As Button
        Return Btn_Font : End Function
    Friend Function GetBackupAutomaticDirectoryButton() As Button
        Return B_BackupAutomaticDirectory : End Function
    Friend Function GetBackupCurrentDirectoryButton() As Button
        Return B_BackupCurrentDirectory : End Function
    Friend Function GetButton49() As Button
        Return Button49 : End Function
    Friend Function GetButton52() As Button
        Return Button52 : End Function
    Friend Function GetButton70() As Button
        Return Button70 : End Function
    Friend Function GetButton71() As Button
        Return Button71 : End Function
    Friend Function GetOKButton() As Button
        Return OK : End Function
    Friend Function GetCancelButton() As Button
        Return Cancel : End Function
    Friend Function GetPriceControlRunButton() As Button
        Return Btn_PriceControlRun : End Function
    Friend Function GetResetImportStatusButton() As Button
        Return Button73 : End Function
    Friend Function GetProxyDisplayPassCheckBox() As CheckBox
        Return CB_ProxyDisplayPass : End Function
    Friend Function GetProxyEnabledCheckBox() As CheckBox
        Return CB_ProxyEnabled : End Function
    Friend Function GetBackupDeleteCheckBox() As CheckBox
        Return CB_BackupDelete : End Function
    Friend Function GetBackupPeriodicCheckBox() As CheckBox
        Return CB_BackupPeriodic : End Function
    Friend Function GetBackupOpeningCheckBox() As CheckBox
        Return CB_BackupOpening : End Function
    Friend Function GetEnablePerfoNextSessionCheckBox() As CheckBox
        Return CB_EnablePerfoNextSession : End Function
    Friend Function GetResetDisplayCheckBox() As CheckBox
        Return CB_ResetDisplay : End Function
    Friend Function GetProxyGetSystemCheckBox() As CheckBox
        Return CB_ProxyGetSystem : End Function
    ''' <summary>
    ''' Returns the same control as GetUpdateSearchCheckBox. Both names must keep pointing at one
    ''' check box, or the value loaded and the value saved would come from different controls.
    ''' </summary>
    Friend Function GetCheckBox87() As CheckBox
        Return CheckBox79 : End Function
    Friend Function GetLanguageComboBox() As ComboBox
        Return CB_Language : End Function
    Friend Function GetLiveFrequencyComboBox() As ComboBox
        Return CB_LiveFrequency : End Function
    ''' <summary>
    ''' SaveSettings may overwrite this box's text with the stored folder before saving, when the
    ''' typed folder can neither be found nor created.
    ''' </summary>
    Friend Function GetBackupCurrentDirectoryTextBox() As TextBox
        Return TB_BackupCurrentDirectory : End Function
    Friend Function GetBackupTabPage() As TabPage
        Return TP_Backup : End Function
    Friend Function GetDefaultPrinterCheckBox() As CheckBox
        Return DefaultPrinterCheckBox : End Function
    Friend Function GetDisablePerfoDBCheckBox() As CheckBox
        Return DisablePerfoDBCheckBox : End Function
    Friend Function GetDisplayFullScreenCheckBox() As CheckBox
        Return DisplayFullScreenCheckBox : End Function
    ''' <summary>
    ''' Returns the same control as GetNumericUpDown86. Open loads the scale through that name, and
    ''' SaveSettings compares and stores it through this one.
    ''' </summary>
    Friend Function GetFormScaleNumericUpDown() As NumericUpDown
        Return NumericUpDown81 : End Function
    Friend Function GetGroupBox41() As GroupBox
        Return GroupBox41 : End Function
    Friend Function GetHelpProvider() As HelpProvider
        Return HelpProvider : End Function
    Friend Function GetDisplayLabel() As Label
        Return L_Display : End Function
    Friend Function GetFontDefaultLabel() As Label
        Return L_FontDefault : End Function
    Friend Function GetFontLabel() As Label
        Return L_Font : End Function
    Friend Function GetLanguageLabel() As Label
        Return L_Language : End Function
    Friend Function GetProxyUserLabel() As Label
        Return L_ProxyUser : End Function
    Friend Function GetProxyPortLabel() As Label
        Return L_ProxyPort : End Function
    Friend Function GetProxyNameLabel() As Label
        Return L_ProxyName : End Function
    Friend Function GetBackupDeleteUnitLabel() As Label
        Return L_BackupDeleteUnit : End Function
    Friend Function GetBackupPeriodicUnitLabel() As Label
        Return L_BackupPeriodicUnit : End Function
    Friend Function GetBackupAutomaticDirectoryLabel() As Label
        Return L_BackupAutomaticDirectory : End Function
    Friend Function GetBackupCurrentLabel() As Label
        Return L_BackupCurrent : End Function
    Friend Function GetLabel42() As Label
        Return Label42 : End Function
    Friend Function GetLabel43() As Label
        Return Label43 : End Function
    Friend Function GetLabel47() As Label
        Return Label47 : End Function
    Friend Function GetLabel48() As Label
        Return Label48 : End Function
    Friend Function GetLabel50() As Label
        Return Label50 : End Function
    Friend Function GetPriceLiveLabel() As Label
        Return L_PriceLive : End Function
    Friend Function GetLabel58() As Label
        Return Label58 : End Function
    Friend Function GetToolCalcLabel() As Label
        Return L_ToolCalc : End Function
    Friend Function GetToolsNameLabel() As Label
        Return L_ToolsName : End Function
    Friend Function GetPrecisionLabel() As Label
        Return L_Precision : End Function
    Friend Function GetLogLabel() As Label
        Return L_Log : End Function
    Friend Function GetUpdateLabel() As Label
        Return L_Update : End Function
    Friend Function GetLabel69() As Label
        Return Label69 : End Function
    Friend Function GetLabel72() As Label
        Return Label72 : End Function
    Friend Function GetLabel74() As Label
        Return Label74 : End Function
    Friend Function GetMaintenanceLabel() As Label
        Return L_Maintenance : End Function
    Friend Function GetLabel80() As Label
        Return Label80 : End Function
    Friend Function GetPriceControlLabel() As Label
        Return L_PriceControl : End Function
    Friend Function GetPriceControlRunLabel() As Label
        Return L_PriceControlRun : End Function
    Friend Function GetBackupCurrentDirectoryLabel() As Label
        Return L_BackupCurrentDirectory : End Function
    ''' <summary>
    ''' Same control as GetParametersLabel: Label37 gets its caption through this getter and its
    ''' bold font through the other.
    ''' </summary>
    Friend Function GetLabel96() As Label
        Return Label37 : End Function
    ''' <summary>
    ''' Same control as GetProcessBackupLabel, Label51.
    ''' </summary>
    Friend Function GetLabel97() As Label
        Return Label51 : End Function
    ''' <summary>
    ''' Same control as GetTimeRefreshLabel, Label46.
    ''' </summary>
    Friend Function GetLabel98() As Label
        Return Label46 : End Function
    Friend Function GetLiveFrequencyLabel() As Label
        Return L_LiveFrequency : End Function
    ''' <summary>
    ''' Same control as GetNumericUpDown89. Open loads the value through that name, and SaveSettings
    ''' stores it through this one.
    ''' </summary>
    Friend Function GetMaxBackupFileNumericUpDown() As NumericUpDown
        Return NumericUpDown59 : End Function
    Friend Function GetProxyPortNumericUpDown() As NumericUpDown
        Return NUD_ProxyPort : End Function
    Friend Function GetBackupPeriodicNumericUpDown() As NumericUpDown
        Return NUD_BackupPeriodic : End Function
    Friend Function GetBackupDeleteNumericUpDown() As NumericUpDown
        Return NUD_BackupDelete : End Function
    Friend Function GetNumericUpDown86() As NumericUpDown
        Return NumericUpDown81 : End Function
    Friend Function GetNumericUpDown89() As NumericUpDown
        Return NumericUpDown59 : End Function
    Friend Function GetParametersLabel() As Label
        Return Label37 : End Function
    Friend Function GetPasswordLabel() As Label
        Return L_ProxyPass : End Function
    Friend Function GetConnectionTabPage() As TabPage
        Return TP_Connection : End Function
    Friend Function GetPrinterLabel() As Label
        Return PrinterLabel : End Function
    Friend Function GetProcessBackupLabel() As Label
        Return Label51 : End Function
    Friend Function GetRadioButton44() As RadioButton
        Return RadioButton44 : End Function
    Friend Function GetRadioButton45() As RadioButton
        Return RadioButton45 : End Function
    Friend Function GetSetupTabControl() As TabControl
        Return TC_Setup : End Function
    Friend Function GetLanguageTabPage() As TabPage
        Return TP_Language : End Function
    Friend Function GetTabPage40() As TabPage
        Return TabPage40 : End Function
    Friend Function GetPriceTabPage() As TabPage
        Return TP_Price : End Function
    Friend Function GetAdvancedTabPage() As TabPage
        Return TP_Advanced : End Function
    Friend Function GetMaintenanceTabPage() As TabPage
        Return TP_Maintenance : End Function
    Friend Function GetProxyPassTextBox() As TextBox
        Return TB_ProxyPass : End Function
    Friend Function GetProxyUserTextBox() As TextBox
        Return TB_ProxyUser : End Function
    Friend Function GetProxyNameTextBox() As TextBox
        Return TB_ProxyName : End Function
    Friend Function GetBackupAutomaticDirectoryTextBox() As TextBox
        Return TB_BackupAutomaticDirectory : End Function
    Friend Function GetToolCalcTextBox() As TextBox
        Return TB_ToolCalc : End Function
    Friend Function GetTimeRefreshLabel() As Label
        Return Label46 : End Function
    Friend Function GetUpdateSearchCheckBox() As CheckBox
        Return CheckBox79 : End Function

#Region "Dimensions"
#End Region

#End Region

    ''' <summary>
    ''' Opens this instance.
    ''' </summary>
    Public Sub Open()
        ' Created only when a stored password exists. It is built from the same two
        ' Get_StringId(0, Integer.MaxValue) calls that SaveSettings uses for encryption.
        ' Decryption therefore succeeds only if those calls yield matching values on both sides.
        Dim EncrypterData As EncryptData


        ' Loads the saved preferences into the controls, then shows the dialog modally. Any
        ' failure before or during ShowDialog is reported in a message box instead of being raised
        ' to the caller.
        Try

            ' Puts a status message on the main form's status bar. The Load handler,
            ' InitializeSettingsView, later resets the bar once the dialog is loading.
            BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934157531)), True)

            ' Handlers are bound before any saved value is loaded, so setting Checked on CB_ProxyEnabled,
            ' CB_ProxyGetSystem and CB_BackupOpening, filling CB_Language and selecting the tree node below all raise their bound
            ' handlers during loading.
            BindEvents()
            ' Runs before SharedContext.IsRunning is raised. This call rebuilds the tree and fills
            ' the frequency combo from the stored interval, so a later re-run leaves no duplicate
            ' nodes.
            ApplyLocalization(Me)
            ' Styling is applied after localization, so it sees the translated captions and the
            ' rebuilt tree.
            TryApplyStyling(Me)

            SharedContext.MainForm.MainSplitContainer.Panel2.Select()

            ' The two fields serve as width and height here. The Load handler also sets them as
            ' MinimumSize, so the dialog opens at its minimum size. TryApplyStyling, which runs
            ' just before, passes them to Set_ScaleVariableForm with the values 720 and 540.
            Size = New Size(_previousTabIndex, _currentTabIndex)

            ' Held True while saved values are pushed into controls whose handlers are already
            ' bound. It is passed to Get_LangueCombo and reset before ShowDialog and in the catch,
            ' so it is never left raised once this method returns.
            SharedContext.IsRunning = True

            ' Nodes are keyed by tab page name in ApplyLocalization, so that call must come first.
            ' If the key is absent, Item returns Nothing and no node is selected.
            GetSetupTreeView.SelectedNode = GetSetupTreeView.Nodes.Item(GetLanguageTabPage.Name)

            ' Filling the combo can raise SelectedIndexChanged, which is bound to OnFormShown.
            ' OnFormShown does nothing while SharedContext.IsRunning is True, so loading never
            ' switches the UI culture or re-localizes the form.
            BddMod.Get_LangueCombo(GetLanguageComboBox, StringDecoder.DecodeString(-1934180056), Threading.Thread.CurrentThread.CurrentUICulture, SharedContext.IsRunning)

            ' Shows the name of the font currently in effect, not a value read from the XML.
            GetFontDefaultLabel.Text = BddMod.oFontMain.Name
            ' NumericUpDown.Value throws when the stored integer lies outside the control's
            ' Minimum and Maximum. The outer catch then shows the error and the dialog never
            ' opens.
            GetNumericUpDown86.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934114623), String.Empty)
            GetDisplayFullScreenCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104138), String.Empty)
            GetResetDisplayCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102054), String.Empty)
            GetCheckBox87.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102466), String.Empty)
            ' CheckedChanged is already bound to RefreshControlStates1, so this assignment runs
            ' that handler whenever the stored value differs from the designer state.
            GetProxyEnabledCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104376), String.Empty)
            ' Likewise runs RefreshControlStates2 when the stored value changes the check state.
            GetProxyGetSystemCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104326), String.Empty)
            GetProxyNameTextBox.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104352), String.Empty)
            ' The same range rule as the scale applies here. A stored port outside the control's
            ' Minimum and Maximum throws, and the dialog is not shown. The periodic, delete and
            ' maximum-file values below follow the same rule.
            GetProxyPortNumericUpDown.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104432), String.Empty)

            GetProxyUserTextBox.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104448), String.Empty)

            ' Decryption is attempted only for a non-empty stored value. An empty key leaves the
            ' field as designed.
            If (BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104397), String.Empty) <> String.Empty) Then
                EncrypterData = New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(0, Integer.MaxValue))
                ' A stored value that fails to decrypt is not kept. The field is emptied and the
                ' saved key is cleared, so the next opening does not fail on it again and the
                ' password must be entered anew.
                Try
                    ' The text box receives the plain text, which is encrypted again only when the
                    ' user presses OK.
                    GetProxyPassTextBox.Text = EncrypterData.DecryptData(BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104397), String.Empty))
                Catch ex As Exception
                    GetProxyPassTextBox.Text = String.Empty
                    ' This changes only the in-memory XmlDocReference. SaveSettings writes the
                    ' whole document to stPathSetting, so the cleared key reaches disk if the user
                    ' then presses OK.
                    BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934104397), String.Empty, String.Empty)
                End Try
            End If

            ' Called once every proxy field holds its stored value, so any state it derives from
            ' them matches the loaded settings.
            UpdateControlStates()

            ' SaveSettings later compares this box with the same stored key to decide whether the
            ' current backup file must move to a new folder. Loading the stored value here means
            ' an untouched box moves nothing.
            GetBackupCurrentDirectoryTextBox.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty)
            ' Same comparison for the automatic backup folder. A changed folder makes SaveSettings
            ' move each numbered backup file from the old folder to the new one.
            GetBackupAutomaticDirectoryTextBox.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103734), String.Empty)
            ' Runs RefreshDependentControls through its bound CheckedChanged handler when the
            ' stored value changes the check state.
            GetBackupOpeningCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103805), String.Empty)
            GetBackupPeriodicCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103701), String.Empty)
            GetBackupPeriodicNumericUpDown.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103588), String.Empty)
            GetBackupDeleteCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103778), String.Empty)
            GetBackupDeleteNumericUpDown.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103753), String.Empty)

            ' Called after all backup values are in place, so whatever it derives from them
            ' reflects the loaded settings rather than the designer defaults.
            UpdateDependentControls()
            ' A False or missing key checks 45, otherwise 44, so exactly one of the pair is set by
            ' the load.
            If (Not BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103583), String.Empty)) Then
                GetRadioButton45.Checked = True
            Else
                GetRadioButton44.Checked = True
            End If
            ' SaveSettings reads this value back through GetMaxBackupFileNumericUpDown and stores
            ' it under the same key.
            GetNumericUpDown89.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103609), String.Empty)
            ' Loaded and saved as raw text under the same key, with no validation on either side.
            GetToolCalcTextBox.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103676), String.Empty)

            GetDisablePerfoDBCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104497), String.Empty)
            GetUpdateGesFineAtStartUpCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104531), String.Empty)
            GetEnablePerfoNextSessionCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102316), String.Empty)
            GetDefaultPrinterCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104457), String.Empty)

            ' Initial focus goes to the button bound to ApplyFontAndClose.
            GetCancelButton.Select()

            ' Cleared before ShowDialog, so the language combo handler acts on user changes once
            ' the dialog is visible.
            SharedContext.IsRunning = False

            ' TopMost brings the modal window to the front. The Shown event is bound to
            ' ClearTopMost.
            Me.TopMost = True

            ' Blocks until the dialog closes. SharedContext.IsRunning is already False, so changes
            ' made by the user reach the handlers with the flag cleared.
            Me.ShowDialog()

        Catch ex As System.Exception
            ' Clears the flag on every failure path, including one raised from ShowDialog.
            SharedContext.IsRunning = False
            ' The message carries the stack trace as well as the text.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the events.
    ''' </summary>
    Private Sub BindEvents()

        ' Binds form, tree, tab and control events. A failure here is shown in a message box, and
        ' Open goes on loading values.
        Try

            ' AddHandler does not skip duplicates. This guard binds only while the form has not
            ' been created, so opening it again does not run each handler twice per event.
            If Not Me.Created Then


                ' The Load handler runs during ShowDialog. It selects the language node, sets
                ' MinimumSize, masks the password box, copies the main form's help namespace and
                ' resets the status bar.
                AddHandler Load, AddressOf InitializeSettingsView
                ' Clears TopMost after the first display, so the dialog comes to the front once
                ' but does not stay above other windows.
                AddHandler Shown, AddressOf ClearTopMost
                ' Runs on disposal, not on closing. A form that is only hidden after ShowDialog
                ' does not reach it.
                AddHandler Disposed, AddressOf LoadLocaleSettings
                ' Closing and closing-complete both go through CloseFormTopMost with the same
                ' parent handle. Only the last argument differs: True while closing, False once
                ' closed.
                AddHandler FormClosing, AddressOf HandleFormClosing
                ' Besides CloseFormTopMost, the Closed handler removes two tables from
                ' oDataSetMain. Their names are the same keys passed to Get_LangueCombo and
                ' Get_PriceLiveFrequencyCombo. It then calls Update_PluginData with
                ' RefreshType.None.
                AddHandler FormClosed, AddressOf HandleFormClosed
                ' Besides choosing the tab, the handler sets the node's SelectedImageKey to the
                ' key the node was created with.
                AddHandler GetSetupTreeView.AfterSelect, AddressOf HandleTreeNodeSelected

                ' Together with AfterSelect above, this keeps the tree and the tabs in step
                ' whichever one the user operates.
                AddHandler GetSetupTabControl.SelectedIndexChanged, AddressOf SyncTreeSelectionFromTab
                ' SaveSettings closes the form before it writes the settings file. Close raises
                ' FormClosing and FormClosed, so their handlers run before the file is saved.
                AddHandler GetOKButton.Click, AddressOf SaveSettings
                ' The language and font that ApplyFontAndClose restores come from the XML. Any
                ' change made in the dialog without pressing OK is therefore rolled back in the
                ' running application too.
                AddHandler GetCancelButton.Click, AddressOf ApplyFontAndClose
                ' Get_LangueCombo fills this combo after binding, so this handler can fire during
                ' Open.
                AddHandler GetLanguageComboBox.SelectedIndexChanged, AddressOf OnFormShown
                ' Routes the key event to CB_KeyEnterToTab, so Enter moves focus onward as on the
                ' other fields.
                AddHandler GetLanguageComboBox.KeyDown, AddressOf HandleKeyDown
                AddHandler GetFontButton.Click, AddressOf ChooseFont
                ' Each control below gets its own Enter-to-Tab handler. Check boxes, combos, radio
                ' buttons and numeric boxes use KeyDown, and text boxes use KeyPress.
                AddHandler GetResetDisplayCheckBox.KeyDown, AddressOf ComboKeyEnterToTab1
                AddHandler GetCheckBox87.KeyDown, AddressOf ComboKeyEnterToTab2
                AddHandler GetProxyEnabledCheckBox.CheckedChanged, AddressOf RefreshControlStates1
                AddHandler GetProxyEnabledCheckBox.KeyDown, AddressOf ComboKeyEnterToTab3
                AddHandler GetProxyGetSystemCheckBox.CheckedChanged, AddressOf RefreshControlStates2
                AddHandler GetProxyGetSystemCheckBox.KeyDown, AddressOf ComboKeyEnterToTab4
                ' Password visibility depends on this check box, alongside the
                ' UseSystemPasswordChar setting applied by the Load handler.
                AddHandler GetProxyDisplayPassCheckBox.CheckedChanged, AddressOf TogglePasswordVisibility
                AddHandler GetProxyDisplayPassCheckBox.KeyDown, AddressOf ComboKeyEnterToTab5
                AddHandler GetProxyNameTextBox.KeyPress, AddressOf TextKeyEnterToTab1
                AddHandler GetProxyPortNumericUpDown.KeyDown, AddressOf NumericKeyEnterToTab1
                ' Each numeric box has a separate Enter handler, and each one is bound here
                ' exactly once.
                AddHandler GetProxyPortNumericUpDown.Enter, AddressOf NumericSelect1
                AddHandler GetProxyUserTextBox.KeyPress, AddressOf TextKeyEnterToTab2
                AddHandler GetProxyPassTextBox.KeyPress, AddressOf TextKeyEnterToTab3
                ' Paths chosen through these buttons are checked only on save. SaveSettings
                ' creates a missing folder or falls back to the stored one.
                AddHandler GetBackupCurrentDirectoryButton.Click, AddressOf BrowseDatabaseFolder
                AddHandler GetBackupAutomaticDirectoryButton.Click, AddressOf BrowseSecondaryFolder
                AddHandler GetBackupOpeningCheckBox.CheckedChanged, AddressOf RefreshDependentControls
                AddHandler GetBackupCurrentDirectoryTextBox.KeyPress, AddressOf TextKeyEnterToTab4
                AddHandler GetBackupAutomaticDirectoryTextBox.KeyPress, AddressOf TextKeyEnterToTab5
                AddHandler GetBackupPeriodicNumericUpDown.KeyDown, AddressOf NumericKeyEnterToTab2
                AddHandler GetBackupPeriodicNumericUpDown.Enter, AddressOf NumericSelect2
                AddHandler GetBackupDeleteNumericUpDown.KeyDown, AddressOf NumericKeyEnterToTab3
                AddHandler GetBackupDeleteNumericUpDown.Enter, AddressOf NumericSelect3
                AddHandler GetBackupOpeningCheckBox.KeyDown, AddressOf ComboKeyEnterToTab6
                AddHandler GetBackupPeriodicCheckBox.KeyDown, AddressOf ComboKeyEnterToTab7
                AddHandler GetBackupDeleteCheckBox.KeyDown, AddressOf ComboKeyEnterToTab8
                AddHandler GetLiveFrequencyComboBox.KeyDown, AddressOf ComboKeyEnterToTab11
                ' The maintenance and price buttons below run their actions from their own
                ' handlers when clicked. None of them is tied to the OK or Cancel flow.
                AddHandler GetPriceControlRunButton.Click, AddressOf GenerateReport
                AddHandler GetButton52.Click, AddressOf ConfirmAndRunAction
                AddHandler GetButton49.Click, AddressOf ConfirmAndExecuteSql
                AddHandler GetRadioButton44.KeyDown, AddressOf ComboKeyEnterToTab9
                AddHandler GetRadioButton45.KeyDown, AddressOf ComboKeyEnterToTab10
                AddHandler GetButton71.Click, AddressOf PurgeAndLoadThirdParty
                AddHandler GetButton70.Click, AddressOf ExportBddLog
                AddHandler GetResetImportStatusButton.Click, AddressOf ResetImportStatus
                AddHandler GetUpdateGesFineAtStartUpCheckBox.KeyDown, AddressOf ComboFirstKeyEnterToTab
                AddHandler GetEnablePerfoNextSessionCheckBox.KeyDown, AddressOf ComboSecondKeyEnterToTab
                AddHandler GetNumericUpDown89.KeyDown, AddressOf NumericKeyEnterToTab
                ' NumericUpDown59 reaches these handlers through GetNumericUpDown89, the same
                ' control as GetMaxBackupFileNumericUpDown.
                AddHandler GetNumericUpDown89.Enter, AddressOf NumericSelectOnEnter
                AddHandler GetToolCalcTextBox.KeyPress, AddressOf TextBoxKeyPressEnterToTab

            End If

        Catch ex As System.Exception
            ' The error is shown with its stack trace, and the method returns normally. Any
            ' handlers not yet bound stay unbound for this form instance, because later calls skip
            ' binding once the form is created.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the form node menu.
    ''' </summary>
    ''' <param name="F">The form.</param>
    ''' <returns>Boolean</returns>
    Private Function ApplyLocalization(ByVal F As F_Setup) As Boolean

        ' Rebuilds the tree and sets every caption from the resource manager. Any exception yields
        ' False, and the remaining captions keep their designer text. Open ignores the result.
        Try

            ' The image list must be assigned before the nodes are added, so the image keys passed
            ' to Nodes.Add resolve to icons.
            F.GetSetupTreeView.ImageList = BddMod.oIcon.ImageList_generic

            ' Clearing first lets this run again without duplicating nodes.
            F.GetSetupTreeView.Nodes.Clear()

            ' Each node's key is its tab page's Name, which ties a tree entry to its tab. Open
            ' looks nodes up by this key.
            F.GetSetupTreeView.Nodes.Add(F.GetLanguageTabPage.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179873)), StringDecoder.DecodeString(-1934179900))

            ' The third argument is the node's image key. HandleTreeNodeSelected sets
            ' SelectedImageKey to this same key for each page, so a node keeps its icon when it is
            ' selected.
            F.GetSetupTreeView.Nodes.Add(F.GetConnectionTabPage.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179860)), StringDecoder.DecodeString(-1934179945))

            F.GetSetupTreeView.Nodes.Add(F.GetBackupTabPage.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179919)), StringDecoder.DecodeString(-1934179932))

            F.GetSetupTreeView.Nodes.Add(F.GetTabPage40.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180275)), StringDecoder.DecodeString(-1934180238))

            F.GetSetupTreeView.Nodes.Add(F.GetPriceTabPage.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180336)), StringDecoder.DecodeString(-1934108782))

            F.GetSetupTreeView.Nodes.Add(F.GetAdvancedTabPage.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180348)), StringDecoder.DecodeString(-1934180312))

            F.GetSetupTreeView.Nodes.Add(F.GetMaintenanceTabPage.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180144)), StringDecoder.DecodeString(-1934180102))

            ' The dialog title, like the node captions, comes from oRM, so it follows the UI
            ' culture in effect when this method runs.
            F.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216010))

            ' The same decoded prefix is placed before every button caption, here and on buttons
            ' Cancel, Btn_Font, 52, 49, 71, 70 and the import-status reset. Btn_PriceControlRun has no prefix.
            F.GetOKButton.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934160112))

            ' The Cancel caption uses the same decoded prefix as OK, followed by its own resource
            ' text.
            F.GetCancelButton.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934160125))

            F.GetLanguageLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180126))

            F.GetFontLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180215))

            F.GetFontButton.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180175))

            F.GetDisplayLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180192))

            ' Label80 gets only its caption here. TryApplyStyling does not restyle it.
            F.GetLabel80.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179500))

            F.GetDisplayFullScreenCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179462))

            F.GetResetDisplayCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179560))

            ' CheckBox79 is captioned through GetCheckBox87 here. SaveSettings reads it through
            ' GetUpdateSearchCheckBox.
            F.GetCheckBox87.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179581))

            F.GetProxyEnabledCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179544))

            F.GetProxyGetSystemCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179372))

            F.GetProxyNameLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179349))

            F.GetProxyPortLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179445))

            F.GetProxyUserLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179413))

            F.GetPasswordLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934098739))

            F.GetProxyDisplayPassCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934098703))

            F.GetBackupCurrentLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179765))

            F.GetBackupCurrentDirectoryLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179723))

            ' GetLabel96 returns Label37, which TryApplyStyling bolds through GetParametersLabel.
            F.GetLabel96.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179818))

            F.GetBackupAutomaticDirectoryLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179790))

            F.GetBackupOpeningCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179639))

            F.GetBackupPeriodicCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179597))

            F.GetBackupDeleteCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179684))

            F.GetBackupPeriodicUnitLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179705))

            ' L_BackupPeriodicUnit and L_BackupDeleteUnit share one resource key and always show the same text.
            F.GetBackupDeleteUnitLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179705))

            ' GetLabel97 returns Label51, which TryApplyStyling bolds through
            ' GetProcessBackupLabel.
            F.GetLabel97.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934157048))

            F.GetLabel50.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179672))

            F.GetButton52.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178987))

            F.GetLabel47.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179001))

            F.GetLabel48.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178966))

            F.GetButton49.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179072))

            ' GetLabel98 returns Label46, which TryApplyStyling bolds through GetTimeRefreshLabel.
            F.GetLabel98.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179022))

            ' TryApplyStyling later sets this group box's ForeColor to the application's text
            ' colour.
            F.GetGroupBox41.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178858))

            ' The captions come from resources, but which radio button is checked comes from the
            ' inverted stored flag in Open.
            F.GetRadioButton45.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178833))

            F.GetLabel43.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178883))

            F.GetRadioButton44.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179249))

            F.GetLabel42.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179300))

            F.GetPriceLiveLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934155891))

            F.GetLiveFrequencyLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179295))

            ' The frequency combo is filled here with SharedContext.IsRunning as it stands when
            ' ApplyLocalization is called. Open calls this before it raises the flag.
            BddMod.Get_PriceLiveFrequencyCombo(GetLiveFrequencyComboBox, StringDecoder.DecodeString(-1934179124), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty), SharedContext.IsRunning)

            F.GetPriceControlLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179084))

            F.GetPriceControlRunLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179169))

            F.GetPriceControlRunButton.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179139))

            F.GetMaintenanceLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178471))

            F.GetLabel74.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178496))

            F.GetButton71.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178444))

            F.GetLabel69.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178531))

            F.GetButton70.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178545))

            F.GetLabel72.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178510))

            F.GetResetImportStatusButton.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178343))

            F.GetDisablePerfoDBCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178356))

            F.GetUpdateLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178327))

            F.GetUpdateGesFineAtStartUpCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178411))

            F.GetLogLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178378))

            F.GetEnablePerfoNextSessionCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178394))

            F.GetPrinterLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178693))

            F.GetDefaultPrinterCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178705))

            F.GetPrecisionLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178803))

            F.GetLabel58.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178768))

            F.GetToolsNameLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178608))

            F.GetToolCalcLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178618))

            ' Reached only when every caption and the frequency combo were set without an
            ' exception.
            Return True

        Catch ex As Exception
            ' A failure midway leaves the tree and captions partly rebuilt. Nodes added before the
            ' failure stay, and the remaining controls keep their earlier text.
            Return False
        End Try

    End Function


End Class
