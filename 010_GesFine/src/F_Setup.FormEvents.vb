' Event handlers for a settings form that keep a tree view and a tab control in step, read and
' write settings in the shared XmlDocReference document, and apply some of them straight to the
' main form. LoadLocaleSettings applies the stored locale and builds the oMsg box that every catch
' block uses for errors. SaveSettings copies control values into the document, moves backup files
' when a backup folder changes, then closes the form and writes the document to stPathSetting.
' ApplyFontAndClose closes without saving and reapplies the stored language and font. The closing
' handlers drop two tables from the shared oDataSetMain and refresh plugin data.
Imports System.ComponentModel
Imports System.Threading
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_Setup
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Styles the given form and returns False on the first exception, so styling can stop partway
  ''' with no error shown. Each label gets its own new Font built from oFontMain's name and size,
  ''' with its style passed through Set_FontStyleAddOnly together with Bold.
  ''' </summary>
  Private Function TryApplyStyling(ByVal [oF] As F_Setup) As Boolean
    Try
      [oF].Icon = oIconLogoGesFine
      [oF].Font = oFontMain
      ' Scaling runs before the bold fonts are set, so those labels keep the font assigned below.
      Set_ScalePanel([oF], [oF].Controls, Nothing)
      Set_ScaleVariableForm([oF], 720, 540, _previousTabIndex, _currentTabIndex)
      [oF].GetLanguageLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetFontLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetDisplayLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetProxyEnabledCheckBox().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetUpdateLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetBackupCurrentLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetParametersLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetPriceLiveLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetPriceControlLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetProcessBackupLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetLabel47().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetTimeRefreshLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetMaintenanceLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetPrecisionLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetToolsNameLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetLogLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetPrinterLabel().Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      [oF].GetGroupBox41().ForeColor = GesFineColor.ColorText
      [oF].GetSetupTreeView().BackColor = GesFineColor.ColorBack
      [oF].GetSetupTreeView().ForeColor = GesFineColor.ColorText
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function
  Private Sub InitializeSettingsView(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' Picks the language node by key, which works only if the tree's node names equal the tab
      ' page names. HandleTreeNodeSelected relies on the same match.
      GetSetupTreeView().SelectedNode = GetSetupTreeView().Nodes.Item(GetLanguageTabPage().Name)
      ' The same two fields passed to Set_ScaleVariableForm give the minimum width and height.
      Me.MinimumSize = New System.Drawing.Size(_previousTabIndex, _currentTabIndex)
      GetProxyPassTextBox().PasswordChar = "*"c
      ' For a single-line TextBox, UseSystemPasswordChar True takes precedence over the
      ' PasswordChar set just above.
      GetProxyPassTextBox().UseSystemPasswordChar = True
      GetHelpProvider().HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace
      TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
    Catch ex As Exception
      ' Every handler here reports errors the same way, with the message and stack trace shown
      ' through oMsg.
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub ClearTopMost(ByVal sender As System.Object, ByVal e As EventArgs)
    ' After this the form no longer stays above other windows.
    Me.TopMost = False
  End Sub
  Private Sub LoadLocaleSettings(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' Reads the stored locale id and applies it before oMsg is created, so the new message box
      ' is built after the locale change.
      Dim iLcid As Integer = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102347), String.Empty)
      Set_LCID(iLcid)
      oMsg = New GesFineMsg.MessageBoxEx(oFontMain, oIconLogoGesFine)
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    ' The closing handler passes True here, and HandleFormClosed passes False to the same call.
    CloseFormTopMost(sender, oHandleParent, True)
  End Sub
  Private Sub HandleFormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
    Try
      CloseFormTopMost(sender, oHandleParent, False)
      ' Each table is removed only if it exists, because DataTableCollection.Remove by name throws
      ' when the table is absent.
      If Not oDataSetMain Is Nothing Then
        If Not oDataSetMain.Tables(StringDecoder.DecodeString(-1934180056)) Is Nothing Then
          oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934180056))
        End If
        If Not oDataSetMain.Tables(StringDecoder.DecodeString(-1934179124)) Is Nothing Then
          oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934179124))
        End If
      End If
      ' Runs only if the table removal above did not throw.
      Update_PluginData(RefreshType.None, String.Empty)
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Maps the selected node's name to its tab page, selects that tab and sets the node's selected
  ''' image. Cases are checked in order and a name with no matching page leaves the tab unchanged.
  ''' </summary>
  Private Sub HandleTreeNodeSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
    Try
      Dim oKey As String = e.Node.Name
      Select Case oKey
        Case GetLanguageTabPage().Name
          GetSetupTabControl().SelectTab(GetLanguageTabPage())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934179900)
        Case GetConnectionTabPage().Name
          GetSetupTabControl().SelectTab(GetConnectionTabPage())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934179945)
        Case GetBackupTabPage().Name
          GetSetupTabControl().SelectTab(GetBackupTabPage())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934179932)
        Case GetPriceTabPage().Name
          GetSetupTabControl().SelectTab(GetPriceTabPage())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934108782)
        Case GetTabPage40().Name
          GetSetupTabControl().SelectTab(GetTabPage40())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934180238)
        Case GetAdvancedTabPage().Name
          GetSetupTabControl().SelectTab(GetAdvancedTabPage())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934180312)
        Case GetMaintenanceTabPage().Name
          GetSetupTabControl().SelectTab(GetMaintenanceTabPage())
          e.Node.SelectedImageKey = StringDecoder.DecodeString(-1934180102)
      End Select
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub SyncTreeSelectionFromTab(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' Selects the root node at the same index as the selected tab, so root nodes must be in the
      ' same order as the tab pages. An index of -1 or past the last node throws, and the catch
      ' below reports it.
      GetSetupTreeView().SelectedNode = GetSetupTreeView().Nodes.Item(GetSetupTabControl().SelectedIndex)
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Order matters here: the old backup folders are read before their keys are overwritten, and the
  ''' document is saved to disk only after the form is closed. An exception at any step skips every
  ''' later step, but values already written stay in the in-memory document.
  ''' </summary>
  Private Sub SaveSettings(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim iCol As Integer
    Dim sFolderPath As String
    Dim sFilePath As String
    Dim oTypeConverter As TypeConverter
    Dim oCultureNow As System.Globalization.CultureInfo
    Dim oCrypt As GesFineClass.EncryptData
    Dim oLs As ArrayList
    Dim iNoFile As Integer
    Dim oWriter As System.IO.TextWriter
    Try
      TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString(StringDecoder.DecodeString(-1934157531)), True)
      ' Language, scale and font are rewritten only if the font flag is set, or the stored locale
      ' id differs from the current UI culture, or the stored scale differs from the numeric box.
      ' For example, stored 1036 against a UI culture of 1033 triggers the rewrite.
      If _fontChanged OrElse GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102347), String.Empty) <> Thread.CurrentThread.CurrentUICulture.LCID OrElse GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934114623), String.Empty) <> CInt(GetFormScaleNumericUpDown().Value) Then
        SetXml_KeyValue(StringDecoder.DecodeString(-1934102347), CInt(GetLanguageComboBox().SelectedValue), String.Empty)
        SetXml_KeyValue(StringDecoder.DecodeString(-1934114623), CInt(GetFormScaleNumericUpDown().Value), String.Empty)
        CallbackHub.SetSetupMaxWindowSize(Me)
        oCultureNow = System.Globalization.CultureInfo.CurrentCulture
        ' The font string is made under the invariant culture, so the stored point size does not
        ' depend on the user's decimal separator (for example 9,75 versus 9.75). The user's
        ' culture is put back right after.
        Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        oTypeConverter = TypeDescriptor.GetConverter(GetType(Font))
        SetXml_KeyValue(StringDecoder.DecodeString(-1934102030), oTypeConverter.ConvertToString(oFontMain), String.Empty)
        Thread.CurrentThread.CurrentCulture = oCultureNow
      End If
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104138), GetDisplayFullScreenCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934102054), GetResetDisplayCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934102466), GetUpdateSearchCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104376), GetProxyEnabledCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104326), GetProxyGetSystemCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104352), GetProxyNameTextBox().Text, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104432), CInt(GetProxyPortNumericUpDown().Value), String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104448), GetProxyUserTextBox().Text, String.Empty)
      ' A non-empty password is stored encrypted. An empty box clears the stored value instead of
      ' encrypting an empty string.
      If GetProxyPassTextBox().Text <> String.Empty Then
        oCrypt = New GesFineClass.EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(0, Int32.MaxValue))
        SetXml_KeyValue(StringDecoder.DecodeString(-1934104397), oCrypt.EncryptData(GetProxyPassTextBox().Text), String.Empty)
      Else
        SetXml_KeyValue(StringDecoder.DecodeString(-1934104397), String.Empty, String.Empty)
      End If
      ' If the new backup folder neither exists nor can be created, the text box falls back to the
      ' stored folder. The paths then match and no file is moved.
      If Not oFileFolder.DirectoryExists(GetBackupCurrentDirectoryTextBox().Text) Then
        ' The text box is reset to the stored folder only when the folder is missing and can't be
        ' created.
        If Not oFileFolder.DirectoryCreate(GetBackupCurrentDirectoryTextBox().Text) Then
          GetBackupCurrentDirectoryTextBox().Text = GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty)
        End If
      End If
      ' The stored backup folder must be read here, before it is overwritten further down, so the move
      ' goes from the old folder to the new one.
      sFilePath = GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty)
      ' The single named file moves only if it exists in the old folder and the two paths differ,
      ' compared case-insensitively. Path.Combine with an empty second part returns the path
      ' unchanged, so a trailing separator alone makes the paths count as different.
      If oFileFolder.FileExists(System.IO.Path.Combine(sFilePath, StringDecoder.DecodeString(-1934158961))) AndAlso String.Compare(System.IO.Path.Combine(sFilePath, String.Empty), System.IO.Path.Combine(GetBackupCurrentDirectoryTextBox().Text, String.Empty), True) <> 0 Then
        oFileFolder.FileMove(System.IO.Path.Combine(sFilePath, StringDecoder.DecodeString(-1934158961)), System.IO.Path.Combine(GetBackupCurrentDirectoryTextBox().Text, StringDecoder.DecodeString(-1934158961)), String.Empty)
      End If

      ' Same fallback as for the current backup folder: a folder that is missing and can't be
      ' created is replaced by the stored one.
      If Not oFileFolder.DirectoryExists(GetBackupAutomaticDirectoryTextBox().Text) Then
        If Not oFileFolder.DirectoryCreate(GetBackupAutomaticDirectoryTextBox().Text) Then
          GetBackupAutomaticDirectoryTextBox().Text = GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934103734), String.Empty)
        End If
      End If
      ' The old automatic folder is read here, before its key is overwritten further down.
      sFolderPath = GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934103734), String.Empty)
      ' Numbered backups move only when the old folder exists and differs from the new one,
      ' compared the same way as above.
      If oFileFolder.DirectoryExists(sFolderPath) AndAlso String.Compare(System.IO.Path.Combine(sFolderPath, String.Empty), System.IO.Path.Combine(GetBackupAutomaticDirectoryTextBox().Text, String.Empty), True) <> 0 Then
        oLs = New ArrayList()
        ' Gets the backup numbers found in the old folder. Each number gives one file name below.
        oLs = CallbackHub.GetBackupFileNumbers(sFolderPath)
        For iNoFile = 0 To oLs.Count - 1
          ' Each name is made by splitting the decoded template at the first case-insensitive
          ' match of the marker: the text before it, the separator, the number, then the template
          ' from the marker onward. The same name is used in both folders. For example, with the
          ' marker at index 6 and number 3 the name is the first 6 characters, the separator, "3",
          ' then the rest. A template without the marker makes Substring throw.
          oFileFolder.FileMove(System.IO.Path.Combine(sFolderPath, StringDecoder.DecodeString(-1934158868).Substring(0, StringDecoder.DecodeString(-1934158868).IndexOf(StringDecoder.DecodeString(-1934158945), StringComparison.OrdinalIgnoreCase)) & StringDecoder.DecodeString(-1934158953) & oLs.Item(iNoFile).ToString()) & StringDecoder.DecodeString(-1934158868).Substring(StringDecoder.DecodeString(-1934158868).IndexOf(StringDecoder.DecodeString(-1934158945), StringComparison.OrdinalIgnoreCase)), System.IO.Path.Combine(GetBackupAutomaticDirectoryTextBox().Text, StringDecoder.DecodeString(-1934158868).Substring(0, StringDecoder.DecodeString(-1934158868).IndexOf(StringDecoder.DecodeString(-1934158945), StringComparison.OrdinalIgnoreCase)) & StringDecoder.DecodeString(-1934158953) & oLs.Item(iNoFile).ToString()) & StringDecoder.DecodeString(-1934158868).Substring(StringDecoder.DecodeString(-1934158868).IndexOf(StringDecoder.DecodeString(-1934158945), StringComparison.OrdinalIgnoreCase)), String.Empty)
        Next iNoFile
      End If
      ' Path.Combine with an empty part stores the text box value unchanged.
      SetXml_KeyValue(StringDecoder.DecodeString(-1934161013), System.IO.Path.Combine(GetBackupCurrentDirectoryTextBox().Text, String.Empty), String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103734), System.IO.Path.Combine(GetBackupAutomaticDirectoryTextBox().Text, String.Empty), String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103805), GetBackupOpeningCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103701), GetBackupPeriodicCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103588), CInt(GetBackupPeriodicNumericUpDown().Value), String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103778), GetBackupDeleteCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103753), CInt(GetBackupDeleteNumericUpDown().Value), String.Empty)
      ' The stored flag is the opposite of this radio button: checked stores False, and any other
      ' state stores True.
      If GetRadioButton45().Checked Then
        SetXml_KeyValue(StringDecoder.DecodeString(-1934103583), False, String.Empty)
      Else
        SetXml_KeyValue(StringDecoder.DecodeString(-1934103583), True, String.Empty)
      End If
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104413), CInt(GetLiveFrequencyComboBox().SelectedValue), String.Empty)
      ' The interval is read back from the document, not from the combo box. A positive value in
      ' minutes becomes milliseconds, so 20 gives 20 × 60 × 1000 = 1,200,000. Zero or less leaves
      ' the timer interval as it was.
      iCol = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty)
      If iCol > 0 Then
        SharedContext.MainForm.PollTimer.Interval = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty) * 60 * 1000
      End If
      ' Only 10, 20 and 30 change the button image. Any other value keeps the current image.
      Select Case GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty)
        Case 10
          SharedContext.MainForm.UpdateIntervalButton.Image = SharedContext.MainForm.Interval10MenuItem.Image
        Case 20
          SharedContext.MainForm.UpdateIntervalButton.Image = SharedContext.MainForm.Interval20MenuItem.Image
        Case 30
          SharedContext.MainForm.UpdateIntervalButton.Image = SharedContext.MainForm.Interval30MenuItem.Image
      End Select
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103676), GetToolCalcTextBox().Text, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934103609), CInt(GetMaxBackupFileNumericUpDown().Value), String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104497), GetDisablePerfoDBCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104531), GetUpdateGesFineAtStartUpCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934102316), GetEnablePerfoNextSessionCheckBox().Checked, String.Empty)
      SetXml_KeyValue(StringDecoder.DecodeString(-1934104457), GetDefaultPrinterCheckBox().Checked, String.Empty)
      ' The form closes before the help path is refreshed and the file is written. DoEvents lets
      ' pending window messages run first.
      Close()
      Application.DoEvents()
      SharedContext.MainForm.HelpSupport.HelpNamespace = CallbackHub.GetHelpNamespace()
      ' The file is written only when a settings path is set. Without one, the changes live only
      ' in the in-memory document.
      If Not stPathSetting Is Nothing AndAlso stPathSetting <> String.Empty Then
        ' False overwrites any existing file. The writer is disposed by the Using block even if
        ' Save throws.
        oWriter = New System.IO.StreamWriter(stPathSetting, False, System.Text.Encoding.UTF8)
        Using oWriter
          XmlDocReference.Save(oWriter)
        End Using
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  ''' <summary>
  ''' Reloads the locale id and font string held in the document and applies them before closing.
  ''' Control values that SaveSettings has not written do not reach these two settings.
  ''' </summary>
  Private Sub ApplyFontAndClose(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim iLcid As Integer
    Dim sFontMain As String
    Try
      iLcid = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102347), String.Empty)
      Set_LCID(iLcid)
      sFontMain = GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934102030), String.Empty)
      Set_FontMain(sFontMain)
      Close()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  Private Sub OnFormShown(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      ' Runs only while SharedContext.IsRunning is False. It then switches the UI culture to the
      ' language chosen in the combo box and relocalizes the form.
      If Not SharedContext.IsRunning Then
        ' GetCultureInfo throws for a value that is not a valid culture id, and the catch below
        ' reports it.
        Thread.CurrentThread.CurrentUICulture = System.Globalization.CultureInfo.GetCultureInfo(CInt(GetLanguageComboBox().SelectedValue))
        ApplyLocalization(Me)
        GetSetupTreeView().Focus()
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
  ' Comment: KEY ENTER TO TAB
  Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    ' The key event arguments are passed on as they are, so any Handled or SuppressKeyPress change
    ' made there applies to this form.
    CB_KeyEnterToTab(e)
  End Sub

End Class
