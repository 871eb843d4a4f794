Imports GesFineBdd
Imports GesFineClass

Partial Public Class F_Setup
    Inherits Form

#Region "Fields"

    Friend WithEvents GetProxyGetSystemCheckBox As CheckBox
    Friend WithEvents GetDisplayFullScreenCheckBox As CheckBox
    Friend WithEvents GetPrinterLabel As Label
    Friend WithEvents GetDefaultPrinterCheckBox As CheckBox
    Friend WithEvents GetDisablePerfoDBCheckBox As CheckBox

#Region "Dimensions"
#End Region

#End Region

    ''' <summary>
    ''' Opens this instance.
    ''' </summary>
    Public Sub Open()
        Dim EncrypterData As EncryptData


        ' Loads the saved preferences into the controls, then shows the dialog modally. Any
        ' failure before or during ShowDialog is reported in a message box instead of being raised
        ' to the caller.
        Try

            BddMod.TSEnter(MainContext.MainForm, MainContext.MainForm.TSMain, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934157531)), True)

            ' Handlers are bound before any saved value is loaded, so setting Checked on boxes 22,
            ' 85 and 32, filling combo 12 and selecting the tree node below all raise their bound
            ' handlers during loading.
            BindEvents()
            ApplyLocalization(Me)
            ' Styling is applied after localization, so it sees the translated captions and the
            ' rebuilt tree.
            TryApplyStyling(Me)

            MainContext.MainForm.L_ConnectionInfo.Panel2.Select()

            Size = New Size(_previousTabIndex, _currentTabIndex)

            ' Held True while saved values are pushed into controls whose handlers are already
            ' bound. It is passed to Get_LangueCombo and reset before ShowDialog and in the catch,
            ' so it is never left raised once this method returns.
            MainContext.IsRunning = True

            ' Nodes are keyed by tab page name in ApplyLocalization, so that call must come first.
            ' If the key is absent, Item returns Nothing and no node is selected.
            GetBufferedTreeView04.SelectedNode = GetBufferedTreeView04.Nodes.Item(GetTabPage06.Name)

            BddMod.Get_LangueCombo(GetComboBox12, StringDecoder.DecodeString(-1934180056), Threading.Thread.CurrentThread.CurrentUICulture, MainContext.IsRunning)

            GetLabel08.Text = BddMod.oFontMain.Name
            ' NumericUpDown.Value throws when the stored integer lies outside the control's
            ' Minimum and Maximum. The outer catch then shows the error and the dialog never
            ' opens.
            GetNumericUpDown86.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934114623), String.Empty)
            GetDisplayFullScreenCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104138), String.Empty)
            GetCheckBox78.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102054), String.Empty)
            GetCheckBox87.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102466), String.Empty)
            GetCheckBox22.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104376), String.Empty)
            GetCheckBox85.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104326), String.Empty)
            GetTextBox23.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104352), String.Empty)
            GetNumericUpDown19.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104432), String.Empty)

            GetTextBox21.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104448), String.Empty)

            ' Decryption is attempted only for a non-empty stored value. An empty key leaves the
            ' field as designed.
            If (BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104397), String.Empty) <> String.Empty) Then
                EncrypterData = New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(0, Integer.MaxValue))
                ' A stored value that fails to decrypt is not kept. The field is emptied and the
                ' saved key is cleared, so the next opening does not fail on it again and the
                ' password must be entered anew.
                Try
                    GetTextBox20.Text = EncrypterData.DecryptData(BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104397), String.Empty))
                Catch ex As Exception
                    GetTextBox20.Text = String.Empty
                    BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934104397), String.Empty, String.Empty)
                End Try
            End If

            UpdateControlStates()

            GetTextBox88.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty)
            GetTextBox35.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103734), String.Empty)
            GetCheckBox32.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103805), String.Empty)
            GetCheckBox31.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103701), String.Empty)
            GetNumericUpDown28.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103588), String.Empty)
            GetCheckBox29.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103778), String.Empty)
            GetNumericUpDown30.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103753), String.Empty)

            UpdateDependentControls()
            ' A False or missing key checks 45, otherwise 44, so exactly one of the pair is set by
            ' the load.
            If (Not BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103583), String.Empty)) Then
                GetRadioButton45.Checked = True
            Else
                GetRadioButton44.Checked = True
            End If
            GetNumericUpDown89.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103609), String.Empty)
            GetTextBox60.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103676), String.Empty)

            GetDisablePerfoDBCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104497), String.Empty)
            GetCheckBox90.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104531), String.Empty)
            GetCheckBox66.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102316), String.Empty)
            GetDefaultPrinterCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104457), String.Empty)

            ' Initial focus goes to the button bound to ApplyFontAndClose.
            GetButton77.Select()

            MainContext.IsRunning = False

            ' TopMost brings the modal window to the front. The Shown event is bound to
            ' ClearTopMost.
            Me.TopMost = True

            ' Blocks until the dialog closes. MainContext.IsRunning is already False, so changes
            ' made by the user reach the handlers with the flag cleared.
            Me.ShowDialog()

        Catch ex As System.Exception
            ' Clears the flag on every failure path, including one raised from ShowDialog.
            MainContext.IsRunning = False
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


                AddHandler Load, AddressOf InitializeSettingsView
                AddHandler Shown, AddressOf ClearTopMost
                ' Runs on disposal, not on closing. A form that is only hidden after ShowDialog
                ' does not reach it.
                AddHandler Disposed, AddressOf LoadLocaleSettings
                AddHandler FormClosing, AddressOf HandleFormClosing
                AddHandler FormClosed, AddressOf HandleFormClosed
                AddHandler GetBufferedTreeView04.AfterSelect, AddressOf HandleTreeNodeSelected

                AddHandler GetTabControl05.SelectedIndexChanged, AddressOf SyncTreeSelectionFromTab
                AddHandler GetButton76.Click, AddressOf SaveSettings
                AddHandler GetButton77.Click, AddressOf ApplyFontAndClose
                ' Get_LangueCombo fills this combo after binding, so this handler can fire during
                ' Open.
                AddHandler GetComboBox12.SelectedIndexChanged, AddressOf OnFormShown
                AddHandler GetComboBox12.KeyDown, AddressOf HandleKeyDown
                AddHandler GetButton10.Click, AddressOf ChooseFont
                AddHandler GetCheckBox78.KeyDown, AddressOf ComboKeyEnterToTab1
                AddHandler GetCheckBox87.KeyDown, AddressOf ComboKeyEnterToTab2
                AddHandler GetCheckBox22.CheckedChanged, AddressOf RefreshControlStates1
                AddHandler GetCheckBox22.KeyDown, AddressOf ComboKeyEnterToTab3
                AddHandler GetCheckBox85.CheckedChanged, AddressOf RefreshControlStates2
                AddHandler GetCheckBox85.KeyDown, AddressOf ComboKeyEnterToTab4
                AddHandler GetCheckBox14.CheckedChanged, AddressOf TogglePasswordVisibility
                AddHandler GetCheckBox14.KeyDown, AddressOf ComboKeyEnterToTab5
                AddHandler GetTextBox23.KeyPress, AddressOf TextKeyEnterToTab1
                AddHandler GetNumericUpDown19.KeyDown, AddressOf NumericKeyEnterToTab1
                AddHandler GetNumericUpDown19.Enter, AddressOf NumericSelect1
                AddHandler GetTextBox21.KeyPress, AddressOf TextKeyEnterToTab2
                AddHandler GetTextBox20.KeyPress, AddressOf TextKeyEnterToTab3
                AddHandler GetButton38.Click, AddressOf BrowseDatabaseFolder
                AddHandler GetButton36.Click, AddressOf BrowseSecondaryFolder
                AddHandler GetCheckBox32.CheckedChanged, AddressOf RefreshDependentControls
                AddHandler GetTextBox88.KeyPress, AddressOf TextKeyEnterToTab4
                AddHandler GetTextBox35.KeyPress, AddressOf TextKeyEnterToTab5
                AddHandler GetNumericUpDown28.KeyDown, AddressOf NumericKeyEnterToTab2
                AddHandler GetNumericUpDown28.Enter, AddressOf NumericSelect2
                AddHandler GetNumericUpDown30.KeyDown, AddressOf NumericKeyEnterToTab3
                AddHandler GetNumericUpDown30.Enter, AddressOf NumericSelect3
                AddHandler GetCheckBox32.KeyDown, AddressOf ComboKeyEnterToTab6
                AddHandler GetCheckBox31.KeyDown, AddressOf ComboKeyEnterToTab7
                AddHandler GetCheckBox29.KeyDown, AddressOf ComboKeyEnterToTab8
                AddHandler GetComboBox54.KeyDown, AddressOf ComboKeyEnterToTab11
                AddHandler GetButton84.Click, AddressOf GenerateReport
                AddHandler GetButton52.Click, AddressOf ConfirmAndRunAction
                AddHandler GetButton49.Click, AddressOf ConfirmAndExecuteSql
                AddHandler GetRadioButton44.KeyDown, AddressOf ComboKeyEnterToTab9
                AddHandler GetRadioButton45.KeyDown, AddressOf ComboKeyEnterToTab10
                AddHandler GetButton71.Click, AddressOf PurgeAndLoadThirdParty
                AddHandler GetButton70.Click, AddressOf ExportBddLog
                AddHandler GetButton91.Click, AddressOf ResetImportStatus
                AddHandler GetCheckBox90.KeyDown, AddressOf ComboFirstKeyEnterToTab
                AddHandler GetCheckBox66.KeyDown, AddressOf ComboSecondKeyEnterToTab
                AddHandler GetNumericUpDown89.KeyDown, AddressOf NumericKeyEnterToTab
                AddHandler GetNumericUpDown89.Enter, AddressOf NumericSelectOnEnter
                AddHandler GetTextBox60.KeyPress, AddressOf TextBoxKeyPressEnterToTab

            End If

        Catch ex As System.Exception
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

            F.GetBufferedTreeView04.ImageList = BddMod.oIcon.ImageList_generic

            ' Clearing first lets this run again without duplicating nodes.
            F.GetBufferedTreeView04.Nodes.Clear()

            ' Each node's key is its tab page's Name, which ties a tree entry to its tab. Open
            ' looks nodes up by this key.
            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage06.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179873)), StringDecoder.DecodeString(-1934179900))

            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage92.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179860)), StringDecoder.DecodeString(-1934179945))

            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage93.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179919)), StringDecoder.DecodeString(-1934179932))

            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage40.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180275)), StringDecoder.DecodeString(-1934180238))

            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage53.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180336)), StringDecoder.DecodeString(-1934108782))

            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage57.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180348)), StringDecoder.DecodeString(-1934180312))

            F.GetBufferedTreeView04.Nodes.Add(F.GetTabPage64.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180144)), StringDecoder.DecodeString(-1934180102))

            F.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216010))

            ' The same decoded prefix is placed before every button caption, here and on buttons
            ' 77, 10, 52, 49, 71, 70 and 91. Button 84 has no prefix.
            F.GetButton76.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934160112))

            F.GetButton77.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934160125))

            F.GetLabel11.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180126))

            F.GetLabel09.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180215))

            F.GetButton10.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180175))

            F.GetLabel07.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180192))

            F.GetLabel80.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179500))

            F.GetDisplayFullScreenCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179462))

            F.GetCheckBox78.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179560))

            F.GetCheckBox87.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179581))

            F.GetCheckBox22.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179544))

            F.GetCheckBox85.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179372))

            F.GetLabel18.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179349))

            F.GetLabel17.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179445))

            F.GetLabel16.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179413))

            F.GetLabel94.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934098739))

            F.GetCheckBox14.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934098703))

            F.GetLabel39.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179765))

            F.GetLabel95.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179723))

            F.GetLabel96.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179818))

            F.GetLabel33.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179790))

            F.GetCheckBox32.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179639))

            F.GetCheckBox31.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179597))

            F.GetCheckBox29.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179684))

            F.GetLabel27.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179705))

            ' Labels 27 and 26 share one resource key and always show the same text.
            F.GetLabel26.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179705))

            F.GetLabel97.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934157048))

            F.GetLabel50.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179672))

            F.GetButton52.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178987))

            F.GetLabel47.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179001))

            F.GetLabel48.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178966))

            F.GetButton49.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179072))

            F.GetLabel98.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179022))

            F.GetGroupBox41.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178858))

            F.GetRadioButton45.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178833))

            F.GetLabel43.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178883))

            F.GetRadioButton44.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179249))

            F.GetLabel42.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179300))

            F.GetLabel56.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934155891))

            F.GetLabel99.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179295))

            ' The frequency combo is filled here with MainContext.IsRunning as it stands when
            ' ApplyLocalization is called. Open calls this before it raises the flag.
            BddMod.Get_PriceLiveFrequencyCombo(GetComboBox54, StringDecoder.DecodeString(-1934179124), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty), MainContext.IsRunning)

            F.GetLabel82.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179084))

            F.GetLabel83.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179169))

            F.GetButton84.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179139))

            F.GetLabel75.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178471))

            F.GetLabel74.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178496))

            F.GetButton71.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178444))

            F.GetLabel69.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178531))

            F.GetButton70.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178545))

            F.GetLabel72.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178510))

            F.GetButton91.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178343))

            F.GetDisablePerfoDBCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178356))

            F.GetLabel67.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178327))

            F.GetCheckBox90.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178411))

            F.GetLabel65.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178378))

            F.GetCheckBox66.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178394))

            F.GetPrinterLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178693))

            F.GetDefaultPrinterCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178705))

            F.GetLabel63.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178803))

            F.GetLabel58.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178768))

            F.GetLabel62.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178608))

            F.GetLabel61.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178618))

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
