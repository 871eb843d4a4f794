' F_TCP's designer code (New() calls InitializeComponent; F_TCP.MarkerUpdates holds only an empty
' designer region): it creates the controls F_TCP.vb declares and lays them out. The other F_TCP files reach the same
' controls under other names (SplitContainer2 ...), which point at
' them below; the few controls no declared one matches are declared here.
Partial Class F_TCP

    ''' <summary>
    ''' Each field below is created and named in InitializeComponent. WithEvents lets handlers
    ''' elsewhere in the class attach with Handles clauses.
    ''' </summary>
    Friend WithEvents HeaderLabel1 As System.Windows.Forms.Label
    Friend WithEvents HeaderLabel2 As System.Windows.Forms.Label
    ''' <summary>
    ''' This item and TSMI_CategoryOutput are the last two entries of ContextMenuCategory, after
    ''' TSMI_CategorySortAsc.
    ''' </summary>
    Friend WithEvents TSMI_CategoryInput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PluginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllTreeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExpandTreeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CBautomaticThirdParty As System.Windows.Forms.CheckBox
    Friend WithEvents CHKB_DetailHideCurrent As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ChooseCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chk_GlobalCategorySelection As System.Windows.Forms.CheckBox
    Friend WithEvents BTN_TV_Category As System.Windows.Forms.Button
    Friend WithEvents Btn_CategoryEdit As System.Windows.Forms.Button
    Friend WithEvents bar_Data_Alignament As System.Windows.Forms.Button
    Friend WithEvents bar_Data_Attach As System.Windows.Forms.Button
    Friend WithEvents bar_Data_CopyTo As System.Windows.Forms.Button
    Friend WithEvents bar_Data_DownloadFile As System.Windows.Forms.Button
    Friend WithEvents bar_Data_Size As System.Windows.Forms.Button
    Friend WithEvents bar_Marker_AddSkill As System.Windows.Forms.Button
    Friend WithEvents txt_FiscalCode As System.Windows.Forms.TextBox
    Friend WithEvents txt_Info As System.Windows.Forms.TextBox
    Friend WithEvents txt_PhoneNumber02 As System.Windows.Forms.TextBox
    Friend WithEvents txt_PrivateCustomer As System.Windows.Forms.TextBox
    Friend WithEvents CategoryHost As System.Windows.Forms.Panel

    ''' <summary>
    ''' SplitContainer3 holds the scrolling entry panel in Panel1 and SplitContainer4 (category tree
    ''' above marker tree) in Panel2. It fills Panel2 of SplitContainer1, whose Panel1 is collapsed.
    ''' </summary>
    Friend ReadOnly Property SplitContainer2 As System.Windows.Forms.SplitContainer
        Get
            ' The field is read on each call and not cached, so this is Nothing until
            ' InitializeComponent has run.
            Return Me.SplitContainer3
        End Get
    End Property
    Friend ReadOnly Property FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
        Get
            ' FLP_Kind holds RB_Debit and RB_Credit and sits in the entries panel right after
            ' CB_Kind.
            Return Me.FLP_Kind
        End Get
    End Property

    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FLP_Kind = New System.Windows.Forms.FlowLayoutPanel()
        Me.RB_Debit = New System.Windows.Forms.RadioButton()
        Me.RB_Credit = New System.Windows.Forms.RadioButton()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Btn_EventDelete = New System.Windows.Forms.Button()
        Me.Btn_EventDef = New System.Windows.Forms.Button()
        Me.L_Event = New System.Windows.Forms.Label()
        Me.CB_CB = New System.Windows.Forms.ComboBox()
        Me.L_CB = New System.Windows.Forms.Label()
        Me.CB_KindTC = New System.Windows.Forms.ComboBox()
        Me.L_KindTC = New System.Windows.Forms.Label()
        Me.Btn_Repart = New System.Windows.Forms.Button()
        Me.CB_WorkingDay = New System.Windows.Forms.CheckBox()
        Me.DTP_DateEnd = New System.Windows.Forms.DateTimePicker()
        Me.DTP_DateBegin = New System.Windows.Forms.DateTimePicker()
        Me.Btn_ADExist = New System.Windows.Forms.Button()
        Me.Btn_LinkDelete = New System.Windows.Forms.Button()
        Me.L_Currency = New System.Windows.Forms.Label()
        Me.Btn_LinkDef = New System.Windows.Forms.Button()
        Me.NUD_Amount = New System.Windows.Forms.NumericUpDown()
        Me.Btn_LinkOpen = New System.Windows.Forms.Button()
        Me.L_Link = New System.Windows.Forms.Label()
        Me.L_DateEnd = New System.Windows.Forms.Label()
        Me.L_Notes = New System.Windows.Forms.Label()
        Me.TB_Notes = New System.Windows.Forms.TextBox()
        Me.L_SelectedCategory = New System.Windows.Forms.Label()
        Me.L_Amount = New System.Windows.Forms.Label()
        Me.L_DateBegin = New System.Windows.Forms.Label()
        Me.CB_ThirdParty = New System.Windows.Forms.ComboBox()
        Me.L_ThirdParty = New System.Windows.Forms.Label()
        Me.CB_Kind = New System.Windows.Forms.ComboBox()
        Me.L_Kind = New System.Windows.Forms.Label()
        Me.CB_Account = New System.Windows.Forms.ComboBox()
        Me.L_Account = New System.Windows.Forms.Label()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.L_Category = New System.Windows.Forms.Label()
        Me.Tool_Category = New System.Windows.Forms.ToolStrip()
        Me.Btn_CategoryExpand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryCollapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategorySubAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryModify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryDown = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryUp = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.L_Marker = New System.Windows.Forms.Label()
        Me.Tool_Marker = New System.Windows.Forms.ToolStrip()
        Me.Btn_MarkerAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_MarkerModify = New System.Windows.Forms.ToolStripButton()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.L_LastData = New System.Windows.Forms.Label()
        Me.L_Last = New System.Windows.Forms.Label()
        Me.TV_Category = New GesFineClass.BufferedTreeView()
        Me.ContextMenuCategory = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TSMI_CategoryModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryCollapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryExpand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySubAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.TV_Marker = New GesFineClass.BufferedTreeView()
        Me.ContextMenuMarker = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TSMI_MarkerModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_MarkerSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_MarkerAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_MarkerDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_MarkerMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.CB_AccountAssociated = New System.Windows.Forms.CheckBox()
        Me.Btn_ADDefine = New System.Windows.Forms.Button()
        Me.Btn_ADDelete = New System.Windows.Forms.Button()
        Me.Btn_CatSwap = New System.Windows.Forms.Button()
        Me.TSMI_CategorySortAsc = New System.Windows.Forms.ToolStripMenuItem()
        Me.NUD_Number = New System.Windows.Forms.NumericUpDown()
        Me.Btn_MaturityAmount = New System.Windows.Forms.Button()
        Me.L_Date = New System.Windows.Forms.Label()
        Me.L_SelectedCategoryInput = New System.Windows.Forms.Label()
        Me.HeaderLabel1 = New System.Windows.Forms.Label()
        Me.HeaderLabel2 = New System.Windows.Forms.Label()
        Me.TSMI_CategoryInput = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.PluginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllTreeCheckBox = New System.Windows.Forms.CheckBox()
        Me.ExpandTreeCheckBox = New System.Windows.Forms.CheckBox()
        Me.CBautomaticThirdParty = New System.Windows.Forms.CheckBox()
        Me.CHKB_DetailHideCurrent = New System.Windows.Forms.CheckBox()
        Me.chk_ChooseCategory = New System.Windows.Forms.CheckBox()
        Me.chk_GlobalCategorySelection = New System.Windows.Forms.CheckBox()
        Me.BTN_TV_Category = New System.Windows.Forms.Button()
        Me.Btn_CategoryEdit = New System.Windows.Forms.Button()
        Me.bar_Data_Alignament = New System.Windows.Forms.Button()
        Me.bar_Data_Attach = New System.Windows.Forms.Button()
        Me.bar_Data_CopyTo = New System.Windows.Forms.Button()
        Me.bar_Data_DownloadFile = New System.Windows.Forms.Button()
        Me.bar_Data_Size = New System.Windows.Forms.Button()
        Me.bar_Marker_AddSkill = New System.Windows.Forms.Button()
        Me.txt_FiscalCode = New System.Windows.Forms.TextBox()
        Me.txt_Info = New System.Windows.Forms.TextBox()
        Me.txt_PhoneNumber02 = New System.Windows.Forms.TextBox()
        Me.txt_PrivateCustomer = New System.Windows.Forms.TextBox()
        Me.CategoryHost = New System.Windows.Forms.Panel()
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.FLP_Kind.Name = "FLP_Kind"
        Me.RB_Debit.Name = "RB_Debit"
        Me.RB_Credit.Name = "RB_Credit"
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.Btn_EventDelete.Name = "Btn_EventDelete"
        Me.Btn_EventDef.Name = "Btn_EventDef"
        Me.L_Event.Name = "L_Event"
        Me.CB_CB.Name = "CB_CB"
        Me.L_CB.Name = "L_CB"
        Me.CB_KindTC.Name = "CB_KindTC"
        Me.L_KindTC.Name = "L_KindTC"
        Me.Btn_Repart.Name = "Btn_Repart"
        Me.CB_WorkingDay.Name = "CB_WorkingDay"
        Me.DTP_DateEnd.Name = "DTP_DateEnd"
        Me.DTP_DateBegin.Name = "DTP_DateBegin"
        Me.Btn_ADExist.Name = "Btn_ADExist"
        Me.Btn_LinkDelete.Name = "Btn_LinkDelete"
        Me.L_Currency.Name = "L_Currency"
        Me.Btn_LinkDef.Name = "Btn_LinkDef"
        Me.NUD_Amount.Name = "NUD_Amount"
        Me.Btn_LinkOpen.Name = "Btn_LinkOpen"
        Me.L_Link.Name = "L_Link"
        Me.L_DateEnd.Name = "L_DateEnd"
        Me.L_Notes.Name = "L_Notes"
        Me.TB_Notes.Name = "TB_Notes"
        Me.L_SelectedCategory.Name = "L_SelectedCategory"
        Me.L_Amount.Name = "L_Amount"
        Me.L_DateBegin.Name = "L_DateBegin"
        Me.CB_ThirdParty.Name = "CB_ThirdParty"
        Me.L_ThirdParty.Name = "L_ThirdParty"
        Me.CB_Kind.Name = "CB_Kind"
        Me.L_Kind.Name = "L_Kind"
        Me.CB_Account.Name = "CB_Account"
        Me.L_Account.Name = "L_Account"
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.L_Category.Name = "L_Category"
        Me.Tool_Category.Name = "Tool_Category"
        Me.Btn_CategoryExpand.Name = "Btn_CategoryExpand"
        Me.Btn_CategoryCollapse.Name = "Btn_CategoryCollapse"
        Me.Btn_CategoryAdd.Name = "Btn_CategoryAdd"
        Me.Btn_CategorySubAdd.Name = "Btn_CategorySubAdd"
        Me.Btn_CategoryModify.Name = "Btn_CategoryModify"
        Me.Btn_CategoryDown.Name = "Btn_CategoryDown"
        Me.Btn_CategoryUp.Name = "Btn_CategoryUp"
        Me.SplitContainer7.Name = "SplitContainer7"
        Me.L_Marker.Name = "L_Marker"
        Me.Tool_Marker.Name = "Tool_Marker"
        Me.Btn_MarkerAdd.Name = "Btn_MarkerAdd"
        Me.Btn_MarkerModify.Name = "Btn_MarkerModify"
        Me.Cancel.Name = "Cancel"
        Me.OK.Name = "OK"
        Me.L_LastData.Name = "L_LastData"
        Me.L_Last.Name = "L_Last"
        Me.TV_Category.Name = "TV_Category"
        Me.ContextMenuCategory.Name = "ContextMenuCategory"
        Me.TSMI_CategoryModify.Name = "TSMI_CategoryModify"
        Me.TSMI_CategorySeparator1.Name = "TSMI_CategorySeparator1"
        Me.TSMI_CategoryCollapse.Name = "TSMI_CategoryCollapse"
        Me.TSMI_CategoryExpand.Name = "TSMI_CategoryExpand"
        Me.TSMI_CategorySeparator2.Name = "TSMI_CategorySeparator2"
        Me.TSMI_CategoryFirst.Name = "TSMI_CategoryFirst"
        Me.TSMI_CategoryUp.Name = "TSMI_CategoryUp"
        Me.TSMI_CategoryDown.Name = "TSMI_CategoryDown"
        Me.TSMI_CategoryLast.Name = "TSMI_CategoryLast"
        Me.TSMI_CategorySeparator3.Name = "TSMI_CategorySeparator3"
        Me.TSMI_CategoryAdd.Name = "TSMI_CategoryAdd"
        Me.TSMI_CategorySubAdd.Name = "TSMI_CategorySubAdd"
        Me.TSMI_CategoryDelete.Name = "TSMI_CategoryDelete"
        Me.TSMI_CategoryMerge.Name = "TSMI_CategoryMerge"
        Me.TV_Marker.Name = "TV_Marker"
        Me.ContextMenuMarker.Name = "ContextMenuMarker"
        Me.TSMI_MarkerModify.Name = "TSMI_MarkerModify"
        Me.TSMI_MarkerSeparator1.Name = "TSMI_MarkerSeparator1"
        Me.TSMI_MarkerAdd.Name = "TSMI_MarkerAdd"
        Me.TSMI_MarkerDelete.Name = "TSMI_MarkerDelete"
        Me.TSMI_MarkerMerge.Name = "TSMI_MarkerMerge"
        Me.CB_AccountAssociated.Name = "CB_AccountAssociated"
        Me.Btn_ADDefine.Name = "Btn_ADDefine"
        Me.Btn_ADDelete.Name = "Btn_ADDelete"
        Me.Btn_CatSwap.Name = "Btn_CatSwap"
        Me.TSMI_CategorySortAsc.Name = "TSMI_CategorySortAsc"
        Me.NUD_Number.Name = "NUD_Number"
        Me.Btn_MaturityAmount.Name = "Btn_MaturityAmount"
        Me.L_Date.Name = "L_Date"
        Me.L_SelectedCategoryInput.Name = "L_SelectedCategoryInput"
        Me.HeaderLabel1.Name = "HeaderLabel1"
        Me.HeaderLabel2.Name = "HeaderLabel2"
        Me.TSMI_CategoryInput.Name = "TSMI_CategoryInput"
        Me.TSMI_CategoryOutput.Name = "TSMI_CategoryOutput"
        Me.PluginToolStripMenuItem.Name = "PluginToolStripMenuItem"
        Me.AllTreeCheckBox.Name = "AllTreeCheckBox"
        Me.ExpandTreeCheckBox.Name = "ExpandTreeCheckBox"
        Me.CBautomaticThirdParty.Name = "CBautomaticThirdParty"
        Me.CHKB_DetailHideCurrent.Name = "CHKB_DetailHideCurrent"
        Me.chk_ChooseCategory.Name = "chk_ChooseCategory"
        Me.chk_GlobalCategorySelection.Name = "chk_GlobalCategorySelection"
        Me.BTN_TV_Category.Name = "BTN_TV_Category"
        Me.Btn_CategoryEdit.Name = "Btn_CategoryEdit"
        Me.bar_Data_Alignament.Name = "bar_Data_Alignament"
        Me.bar_Data_Attach.Name = "bar_Data_Attach"
        Me.bar_Data_CopyTo.Name = "bar_Data_CopyTo"
        Me.bar_Data_DownloadFile.Name = "bar_Data_DownloadFile"
        Me.bar_Data_Size.Name = "bar_Data_Size"
        Me.bar_Marker_AddSkill.Name = "bar_Marker_AddSkill"
        Me.txt_FiscalCode.Name = "txt_FiscalCode"
        Me.txt_Info.Name = "txt_Info"
        Me.txt_PhoneNumber02.Name = "txt_PhoneNumber02"
        Me.txt_PrivateCustomer.Name = "txt_PrivateCustomer"
        Me.CategoryHost.Name = "CategoryHost"
        Me.Tool_Category.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_CategoryExpand, Me.Btn_CategoryCollapse, Me.Btn_CategoryAdd, Me.Btn_CategorySubAdd, Me.Btn_CategoryModify, Me.Btn_CategoryDown, Me.Btn_CategoryUp})
        Me.Tool_Marker.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_MarkerAdd, Me.Btn_MarkerModify})
        Me.ContextMenuCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CategoryModify, Me.TSMI_CategorySeparator1, Me.TSMI_CategoryCollapse, Me.TSMI_CategoryExpand, Me.TSMI_CategorySeparator2, Me.TSMI_CategoryFirst, Me.TSMI_CategoryUp, Me.TSMI_CategoryDown, Me.TSMI_CategoryLast, Me.TSMI_CategorySeparator3, Me.TSMI_CategoryAdd, Me.TSMI_CategorySubAdd, Me.TSMI_CategoryDelete, Me.TSMI_CategoryMerge, Me.TSMI_CategorySortAsc, Me.TSMI_CategoryInput, Me.TSMI_CategoryOutput})
        Me.ContextMenuMarker.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_MarkerModify, Me.TSMI_MarkerSeparator1, Me.TSMI_MarkerAdd, Me.TSMI_MarkerDelete, Me.TSMI_MarkerMerge})
        Me.TV_Category.ContextMenuStrip = Me.ContextMenuCategory
        Me.TV_Marker.ContextMenuStrip = Me.ContextMenuMarker
        Me.TV_Category.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Marker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Marker.CheckBoxes = True
        Me.DTP_DateEnd.ShowCheckBox = True
        Me.FLP_Kind.Controls.AddRange(New System.Windows.Forms.Control() {Me.RB_Debit, Me.RB_Credit})
        Dim oEntries As New System.Windows.Forms.FlowLayoutPanel()
        oEntries.Dock = System.Windows.Forms.DockStyle.Fill
        oEntries.AutoScroll = True
        oEntries.Controls.AddRange(New System.Windows.Forms.Control() {Me.L_Account, Me.CB_Account, Me.CB_AccountAssociated, Me.L_Kind, Me.CB_Kind, Me.FLP_Kind, Me.L_KindTC, Me.CB_KindTC, Me.L_ThirdParty, Me.CB_ThirdParty, Me.Btn_ADExist, Me.Btn_ADDefine, Me.Btn_ADDelete, Me.L_CB, Me.CB_CB, Me.L_Amount, Me.NUD_Amount, Me.L_Currency, Me.Btn_MaturityAmount, Me.L_DateBegin, Me.DTP_DateBegin, Me.L_DateEnd, Me.DTP_DateEnd, Me.L_Date, Me.NUD_Number, Me.CB_WorkingDay, Me.L_SelectedCategory, Me.L_SelectedCategoryInput, Me.Btn_Repart, Me.Btn_CatSwap, Me.L_Event, Me.Btn_EventDef, Me.Btn_EventDelete, Me.L_Link, Me.Btn_LinkDef, Me.Btn_LinkOpen, Me.Btn_LinkDelete, Me.L_Notes, Me.TB_Notes, Me.L_Last, Me.L_LastData, Me.OK, Me.Cancel})
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Panel1.Controls.Add(Me.TV_Category)
        Me.SplitContainer4.Panel1.Controls.Add(Me.Tool_Category)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_Category)
        Me.SplitContainer4.Panel2.Controls.Add(Me.TV_Marker)
        Me.SplitContainer4.Panel2.Controls.Add(Me.Tool_Marker)
        Me.SplitContainer4.Panel2.Controls.Add(Me.L_Marker)
        Me.L_Category.Dock = System.Windows.Forms.DockStyle.Top
        Me.L_Marker.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Panel1.Controls.Add(oEntries)
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Panel1Collapsed = True
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer3)
        Me.Controls.Add(Me.SplitContainer1)
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.OK
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Name = "F_TCP"
    End Sub

End Class
