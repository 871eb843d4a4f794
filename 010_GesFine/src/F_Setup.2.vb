Imports GesFineBdd
Imports GesFineClass

Partial Public Class F_Setup
    Inherits Form

#Region "Fields"

    ' The controls that InitializeComponent (F_Setup.Designer) creates, by the names it gives them.
    Friend WithEvents HelpProvider01 As HelpProvider
    Friend WithEvents SplitContainer02, SplitContainer03 As SplitContainer
    Friend WithEvents BufferedTreeView04 As GesFineClass.BufferedTreeView
    Friend WithEvents TabControl05 As TabControl
    Friend WithEvents TabPage06, TabPage13, TabPage24, TabPage40, TabPage53, TabPage57, TabPage64 As TabPage
    Friend WithEvents Label07, Label08, Label09, Label11, Label15, Label16, Label17, Label18, Label26, Label27, Label33, Label34, Label37, Label39, Label42, Label43, Label46, Label47 As Label
    Friend WithEvents Label48, Label50, Label51, Label55, Label56, Label58, Label61, Label62, Label63, Label65, Label67, Label69, Label72, Label74, Label75, Label80, Label82, Label83, PrinterLabel As Label
    Friend WithEvents Button10, Button36, Button38, Button49, Button52, Button70, Button71, Button73, Button76, Button77, Button84 As Button
    Friend WithEvents ComboBox12, ComboBox54 As ComboBox
    Friend WithEvents CheckBox14, CheckBox22, CheckBox29, CheckBox31, CheckBox32, CheckBox66, CheckBox68, CheckBox78, CheckBox79, CheckBox85, DisplayFullScreenCheckBox, DisablePerfoDBCheckBox, DefaultPrinterCheckBox As CheckBox
    Friend WithEvents NumericUpDown19, NumericUpDown28, NumericUpDown30, NumericUpDown59, NumericUpDown81 As NumericUpDown
    Friend WithEvents TextBox20, TextBox21, TextBox23, TextBox25, TextBox35, TextBox60 As TextBox
    Friend WithEvents GroupBox41 As GroupBox
    Friend WithEvents RadioButton44, RadioButton45 As RadioButton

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

            BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934157531)), True)

            ' Handlers are bound before any saved value is loaded, so setting Checked on boxes 22,
            ' 85 and 32, filling combo 12 and selecting the tree node below all raise their bound
            ' handlers during loading.
            BindEvents()
            ApplyLocalization(Me)
            ' Styling is applied after localization, so it sees the translated captions and the
            ' rebuilt tree.
            TryApplyStyling(Me)

            SharedContext.MainForm.MainSplitContainer.Panel2.Select()

            Size = New Size(_previousTabIndex, _currentTabIndex)

            ' Held True while saved values are pushed into controls whose handlers are already
            ' bound. It is passed to Get_LangueCombo and reset before ShowDialog and in the catch,
            ' so it is never left raised once this method returns.
            SharedContext.IsRunning = True

            ' Nodes are keyed by tab page name in ApplyLocalization, so that call must come first.
            ' If the key is absent, Item returns Nothing and no node is selected.
            BufferedTreeView04.SelectedNode = BufferedTreeView04.Nodes.Item(TabPage06.Name)

            BddMod.Get_LangueCombo(ComboBox12, StringDecoder.DecodeString(-1934180056), Threading.Thread.CurrentThread.CurrentUICulture, SharedContext.IsRunning)

            Label08.Text = BddMod.oFontMain.Name
            ' NumericUpDown.Value throws when the stored integer lies outside the control's
            ' Minimum and Maximum. The outer catch then shows the error and the dialog never
            ' opens.
            NumericUpDown81.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934114623), String.Empty)
            DisplayFullScreenCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104138), String.Empty)
            CheckBox78.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102054), String.Empty)
            CheckBox79.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102466), String.Empty)
            CheckBox22.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104376), String.Empty)
            CheckBox85.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104326), String.Empty)
            TextBox23.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104352), String.Empty)
            NumericUpDown19.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104432), String.Empty)

            TextBox21.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104448), String.Empty)

            ' Decryption is attempted only for a non-empty stored value. An empty key leaves the
            ' field as designed.
            If (BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104397), String.Empty) <> String.Empty) Then
                EncrypterData = New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(0, Integer.MaxValue))
                ' A stored value that fails to decrypt is not kept. The field is emptied and the
                ' saved key is cleared, so the next opening does not fail on it again and the
                ' password must be entered anew.
                Try
                    TextBox20.Text = EncrypterData.DecryptData(BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104397), String.Empty))
                Catch ex As Exception
                    TextBox20.Text = String.Empty
                    BddMod.SetXml_KeyValue(StringDecoder.DecodeString(-1934104397), String.Empty, String.Empty)
                End Try
            End If

            UpdateControlStates()

            TextBox25.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934161013), String.Empty)
            TextBox35.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103734), String.Empty)
            CheckBox32.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103805), String.Empty)
            CheckBox31.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103701), String.Empty)
            NumericUpDown28.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103588), String.Empty)
            CheckBox29.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103778), String.Empty)
            NumericUpDown30.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103753), String.Empty)

            UpdateDependentControls()
            ' A False or missing key checks 45, otherwise 44, so exactly one of the pair is set by
            ' the load.
            If (Not BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103583), String.Empty)) Then
                RadioButton45.Checked = True
            Else
                RadioButton44.Checked = True
            End If
            NumericUpDown59.Value = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103609), String.Empty)
            TextBox60.Text = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934103676), String.Empty)

            DisablePerfoDBCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104497), String.Empty)
            CheckBox68.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104531), String.Empty)
            CheckBox66.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934102316), String.Empty)
            DefaultPrinterCheckBox.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104457), String.Empty)

            ' Initial focus goes to the button bound to ApplyFontAndClose.
            Button77.Select()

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


                AddHandler Load, AddressOf InitializeSettingsView
                AddHandler Shown, AddressOf ClearTopMost
                ' Runs on disposal, not on closing. A form that is only hidden after ShowDialog
                ' does not reach it.
                AddHandler Disposed, AddressOf LoadLocaleSettings
                AddHandler FormClosing, AddressOf HandleFormClosing
                AddHandler FormClosed, AddressOf HandleFormClosed
                AddHandler BufferedTreeView04.AfterSelect, AddressOf HandleTreeNodeSelected

                AddHandler TabControl05.SelectedIndexChanged, AddressOf SyncTreeSelectionFromTab
                AddHandler Button76.Click, AddressOf SaveSettings
                AddHandler Button77.Click, AddressOf ApplyFontAndClose
                ' Get_LangueCombo fills this combo after binding, so this handler can fire during
                ' Open.
                AddHandler ComboBox12.SelectedIndexChanged, AddressOf OnFormShown
                AddHandler ComboBox12.KeyDown, AddressOf HandleKeyDown
                AddHandler Button10.Click, AddressOf ChooseFont
                AddHandler CheckBox78.KeyDown, AddressOf ComboKeyEnterToTab1
                AddHandler CheckBox79.KeyDown, AddressOf ComboKeyEnterToTab2
                AddHandler CheckBox22.CheckedChanged, AddressOf RefreshControlStates1
                AddHandler CheckBox22.KeyDown, AddressOf ComboKeyEnterToTab3
                AddHandler CheckBox85.CheckedChanged, AddressOf RefreshControlStates2
                AddHandler CheckBox85.KeyDown, AddressOf ComboKeyEnterToTab4
                AddHandler CheckBox14.CheckedChanged, AddressOf TogglePasswordVisibility
                AddHandler CheckBox14.KeyDown, AddressOf ComboKeyEnterToTab5
                AddHandler TextBox23.KeyPress, AddressOf TextKeyEnterToTab1
                AddHandler NumericUpDown19.KeyDown, AddressOf NumericKeyEnterToTab1
                AddHandler NumericUpDown19.Enter, AddressOf NumericSelect1
                AddHandler TextBox21.KeyPress, AddressOf TextKeyEnterToTab2
                AddHandler TextBox20.KeyPress, AddressOf TextKeyEnterToTab3
                AddHandler Button38.Click, AddressOf BrowseDatabaseFolder
                AddHandler Button36.Click, AddressOf BrowseSecondaryFolder
                AddHandler CheckBox32.CheckedChanged, AddressOf RefreshDependentControls
                AddHandler TextBox25.KeyPress, AddressOf TextKeyEnterToTab4
                AddHandler TextBox35.KeyPress, AddressOf TextKeyEnterToTab5
                AddHandler NumericUpDown28.KeyDown, AddressOf NumericKeyEnterToTab2
                AddHandler NumericUpDown28.Enter, AddressOf NumericSelect2
                AddHandler NumericUpDown30.KeyDown, AddressOf NumericKeyEnterToTab3
                AddHandler NumericUpDown30.Enter, AddressOf NumericSelect3
                AddHandler CheckBox32.KeyDown, AddressOf ComboKeyEnterToTab6
                AddHandler CheckBox31.KeyDown, AddressOf ComboKeyEnterToTab7
                AddHandler CheckBox29.KeyDown, AddressOf ComboKeyEnterToTab8
                AddHandler ComboBox54.KeyDown, AddressOf ComboKeyEnterToTab11
                AddHandler Button84.Click, AddressOf GenerateReport
                AddHandler Button52.Click, AddressOf ConfirmAndRunAction
                AddHandler Button49.Click, AddressOf ConfirmAndExecuteSql
                AddHandler RadioButton44.KeyDown, AddressOf ComboKeyEnterToTab9
                AddHandler RadioButton45.KeyDown, AddressOf ComboKeyEnterToTab10
                AddHandler Button71.Click, AddressOf PurgeAndLoadThirdParty
                AddHandler Button70.Click, AddressOf ExportBddLog
                AddHandler Button73.Click, AddressOf ResetImportStatus
                AddHandler CheckBox68.KeyDown, AddressOf ComboFirstKeyEnterToTab
                AddHandler CheckBox66.KeyDown, AddressOf ComboSecondKeyEnterToTab
                AddHandler NumericUpDown59.KeyDown, AddressOf NumericKeyEnterToTab
                AddHandler NumericUpDown59.Enter, AddressOf NumericSelectOnEnter
                AddHandler TextBox60.KeyPress, AddressOf TextBoxKeyPressEnterToTab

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

            F.BufferedTreeView04.ImageList = BddMod.oIcon.ImageList_generic

            ' Clearing first lets this run again without duplicating nodes.
            F.BufferedTreeView04.Nodes.Clear()

            ' Each node's key is its tab page's Name, which ties a tree entry to its tab. Open
            ' looks nodes up by this key.
            F.BufferedTreeView04.Nodes.Add(F.TabPage06.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179873)), StringDecoder.DecodeString(-1934179900))

            F.BufferedTreeView04.Nodes.Add(F.TabPage13.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179860)), StringDecoder.DecodeString(-1934179945))

            F.BufferedTreeView04.Nodes.Add(F.TabPage24.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179919)), StringDecoder.DecodeString(-1934179932))

            F.BufferedTreeView04.Nodes.Add(F.TabPage40.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180275)), StringDecoder.DecodeString(-1934180238))

            F.BufferedTreeView04.Nodes.Add(F.TabPage53.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180336)), StringDecoder.DecodeString(-1934108782))

            F.BufferedTreeView04.Nodes.Add(F.TabPage57.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180348)), StringDecoder.DecodeString(-1934180312))

            F.BufferedTreeView04.Nodes.Add(F.TabPage64.Name, BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180144)), StringDecoder.DecodeString(-1934180102))

            F.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934216010))

            ' The same decoded prefix is placed before every button caption, here and on buttons
            ' 77, 10, 52, 49, 71, 70 and 91. Button 84 has no prefix.
            F.Button76.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934160112))

            F.Button77.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934160125))

            F.Label11.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180126))

            F.Label09.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180215))

            F.Button10.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180175))

            F.Label07.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934180192))

            F.Label80.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179500))

            F.DisplayFullScreenCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179462))

            F.CheckBox78.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179560))

            F.CheckBox79.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179581))

            F.CheckBox22.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179544))

            F.CheckBox85.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179372))

            F.Label18.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179349))

            F.Label17.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179445))

            F.Label16.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179413))

            F.Label15.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934098739))

            F.CheckBox14.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934098703))

            F.Label39.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179765))

            F.Label34.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179723))

            F.Label37.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179818))

            F.Label33.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179790))

            F.CheckBox32.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179639))

            F.CheckBox31.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179597))

            F.CheckBox29.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179684))

            F.Label27.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179705))

            ' Labels 27 and 26 share one resource key and always show the same text.
            F.Label26.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179705))

            F.Label51.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934157048))

            F.Label50.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179672))

            F.Button52.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178987))

            F.Label47.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179001))

            F.Label48.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178966))

            F.Button49.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179072))

            F.Label46.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179022))

            F.GroupBox41.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178858))

            F.RadioButton45.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178833))

            F.Label43.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178883))

            F.RadioButton44.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179249))

            F.Label42.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179300))

            F.Label56.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934155891))

            F.Label55.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179295))

            ' The frequency combo is filled here with SharedContext.IsRunning as it stands when
            ' ApplyLocalization is called. Open calls this before it raises the flag.
            BddMod.Get_PriceLiveFrequencyCombo(ComboBox54, StringDecoder.DecodeString(-1934179124), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty), SharedContext.IsRunning)

            F.Label82.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179084))

            F.Label83.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179169))

            F.Button84.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934179139))

            F.Label75.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178471))

            F.Label74.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178496))

            F.Button71.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178444))

            F.Label69.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178531))

            F.Button70.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178545))

            F.Label72.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178510))

            F.Button73.Text = StringDecoder.DecodeString(-1934160104) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178343))

            F.DisablePerfoDBCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178356))

            F.Label67.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178327))

            F.CheckBox68.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178411))

            F.Label65.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178378))

            F.CheckBox66.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178394))

            F.PrinterLabel.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178693))

            F.DefaultPrinterCheckBox.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178705))

            F.Label63.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178803))

            F.Label58.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178768))

            F.Label62.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178608))

            F.Label61.Text = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934178618))

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


End Class
