Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Public Class PeriodicTransactionForm

    ''' <summary>
    ''' Filled by Set_ScaleVariableForm in SetForm and used for the opening size and the minimum
    ''' size.
    ''' </summary>
    Private siXSize As Integer
    Private siYSize As Integer
    ''' <summary>
    ''' Becomes True after the first successful save and is returned to the caller through Open.
    ''' </summary>
    Private bTransfersAdd As Boolean = False
    ''' <summary>
    ''' 0 means no category chosen for that side. Validation on OK rejects 0.
    ''' </summary>
    Private siCategorySource As Integer = 0
    Private siCategoryTarget As Integer = 0
    Private bCategoryLoadAlertShown As Boolean
    ''' <summary>
    ''' Passed to CloseFormTopMost when the form closes.
    ''' </summary>
    Public oHandleParent As IntPtr

#Region "Loading"
    ''' <summary>
    '''  Opens the current form with the current data 
    ''' </summary>
    ''' <param name="strAccount"></param>
    ''' <param name="bTransfersAdd"></param>
    ''' <remarks></remarks>
    Public Sub Open(ByVal strAccount As AccountHolder, ByRef bTransfersAdd As Boolean)

        ' The order below matters. Handlers are attached first, and the combos are filled
        ' afterwards while BillBookVariable.bGlobalInProgress keeps those handlers from reacting.
        Try

            'Doing if user is connected
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.GetHost().Info.DirectoryPath, NameApplicationManager), NameProcedureCheckUserIsConnected, NameProcedureCheckUserIsConnectedAction, New Object() {oRM.GetString(GestionMenuItem.CheckUserIsconnectedDo), True}) ' If user is not connected, do action before taking the next step

            'Getting all datas and flush Grid
            LoadData()

            'Loading components
            InitEventsComponents(Me)

            'Shows the current form
            SetForm(Me)

            'Setting the combobox
            Get_AccountCombo(CB_AccountSource, NameTableTransactionPeriodicCurrency, False, strAccount.iIdAccount, False, False, False, BillBookVariable.bGlobalInProgress, False)
            Get_AccountCombo(CB_AccountTarget, NameTableSchedulerPeriodicAccountTarget, False, 0, False, False, False, BillBookVariable.bGlobalInProgress, False)

            'Setting the account target because the combo has already loaded (didn't possible before because it is in another form)
            BillBookVariable.bGlobalInProgress = True
            CB_AccountTarget.SelectedIndex = -1
            BillBookVariable.bGlobalInProgress = False

            'Setting the currency and the category of the source account
            Account_Source_AfterSelect()

            'Setting the kind transaction combobox
            Get_TransactionPeriodicKindCombo(CB_Kind, NameTableTransactionPeriodicKind, False, Nothing, BillBookVariable.bGlobalInProgress)

            'Loading transactions values
            BillBookVariable.bGlobalInProgress = True
            DTP_DateBegin.Value = Date.Today
            DTP_DateEnd.Value = Date.Today
            DTP_DateEnd.Checked = False

            ' The end date and the count stay disabled until a kind is picked, because the count
            ' depends on the kind. Kind_Transaction_AfterSelect enables them.
            L_DateEnd.Enabled = False
            DTP_DateEnd.Enabled = False

            NUD_Number.Enabled = False
            BillBookVariable.bGlobalInProgress = False

            ' siXSize and siYSize are only known after SetForm has run Set_ScaleVariableForm, so
            ' this must follow SetForm.
            Me.Size = New System.Drawing.Size(siXSize, siYSize)

            'At the end, loading values
            L_LastData.Text = oRM.GetString(StringKeyNoLast)

            'Setting focus on first combo --> it provokes the API reaction to show the combo list
            CB_AccountSource.Select()

            'Settings Form before shown
            TopMost = True

            'Showing Form
            ShowDialog()

            'Returning values
            bTransfersAdd = Me.bTransfersAdd

        Catch Ex As Exception

            'Error
            BillBookVariable.bGlobalInProgress = False
            ' The flag is global, so it is reset before reporting. Otherwise a failure during
            ' loading would leave every guarded handler silenced.
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Loading Form
    ''' </summary>
    Private Sub LoadData()
        Try

            ' make event only if control wasn't done yet
            If Not Me.Created Then

                'Initializing controls
                AddHandler Load, AddressOf LoadForm
                AddHandler Shown, AddressOf DoProcessAfterNextPaint
                AddHandler FormClosing, AddressOf Me.Close_Form
                AddHandler FormClosed, AddressOf Form_Closed
                AddHandler OK.Click, AddressOf Transaction_Add_Click
                AddHandler Cancel.Click, AddressOf Transaction_Cancel_Click
                AddHandler CB_AccountSource.SelectedIndexChanged, AddressOf Account_Source_AfterSelect
                AddHandler CB_AccountSource.KeyDown, AddressOf AccountSource_KeyDown
                AddHandler CB_AccountTarget.SelectedIndexChanged, AddressOf Account_Target_AfterSelect
                AddHandler CB_AccountTarget.KeyDown, AddressOf AccountTarget_KeyDown
                AddHandler CB_Kind.SelectedIndexChanged, AddressOf Kind_Transaction_AfterSelect
                AddHandler CB_Kind.KeyDown, AddressOf CB_Transaction_KeyDown
                AddHandler DTP_DateBegin.KeyPress, AddressOf DateBegin_KeyPress
                AddHandler DTP_DateBegin.ValueChanged, AddressOf Date_Valist_Waiting_ValueChanged
                AddHandler DTP_DateEnd.KeyPress, AddressOf DateEnd_KeyPress
                AddHandler DTP_DateEnd.ValueChanged, AddressOf Date_Waiting_ValueChanged
                AddHandler NUD_Number.ValueChanged, AddressOf Waiting_Number_ValueChanged
                AddHandler NUD_Number.KeyDown, AddressOf Waiting_Number_KeyDown
                AddHandler NUD_Number.Enter, AddressOf Waiting_Number_Enter
                AddHandler NUD_Amount.ValueChanged, AddressOf Amount_TextChanged
                AddHandler NUD_Amount.KeyPress, AddressOf Transaction_Add_KeyPress
                AddHandler NUD_Amount.KeyDown, AddressOf Transaction_Add_KeyDown
                AddHandler NUD_Amount.Enter, AddressOf NUD_Transaction_Enter
                AddHandler TB_SelectedCategorySource.Enter, AddressOf TB_SelectedCategorySource_Enter
                AddHandler TB_SelectedCategoryTarget.Enter, AddressOf TB_SelectedCategoryTarget_Enter
                AddHandler TV_Category.KeyPress, AddressOf Category_TreeView_KeyPress
                AddHandler TV_Category.AfterSelect, AddressOf Category_TreeView_AfterSelect
                AddHandler TV_Category.DoubleClick, AddressOf Category_TreeView_Click
                AddHandler TV_Category.NodeMouseClick, AddressOf TV_Category_NodeMouseClick
                AddHandler Tool_Category.MouseHover, AddressOf Tool_Category_Hover
                AddHandler Btn_CategoryAdd.Click, AddressOf Category_Add_Click
                AddHandler Btn_CategorySubAdd.Click, AddressOf Category_SubAdd_Click
                AddHandler Btn_CategoryModify.Click, AddressOf Category_Modify_Click
                AddHandler Btn_CategoryUp.Click, AddressOf Category_Up_Click
                AddHandler Btn_CategoryDown.Click, AddressOf Category_Down_Click
                AddHandler Btn_CategoryCollapse.Click, AddressOf Category_Collapse_Click
                AddHandler Btn_CategoryExpand.Click, AddressOf Category_Expand_Click
                AddHandler TSMI_CategoryModify.Click, AddressOf Menu_CategoryModify_Click
                AddHandler TSMI_CategoryCollapse.Click, AddressOf Menu_CategoryCollapse_Click
                AddHandler TSMI_CategoryExpand.Click, AddressOf Menu_CategoryExpand_Click
                AddHandler TSMI_CategoryFirst.Click, AddressOf Category_First_Click
                AddHandler TSMI_CategoryUp.Click, AddressOf Menu_CategoryUp_Click
                AddHandler TSMI_CategoryDown.Click, AddressOf Menu_CategoryDown_Click
                AddHandler TSMI_CategoryLast.Click, AddressOf Category_Last_Click
                AddHandler TSMI_CategorySortAsc.Click, AddressOf Category_SortAsc_Click
                AddHandler TSMI_CategoryAdd.Click, AddressOf Menu_CategoryAdd_Click
                AddHandler TSMI_CategorySubAdd.Click, AddressOf Menu_CategorySubAdd_Click
                AddHandler TSMI_CategoryDelete.Click, AddressOf Category_Delete_Click
                AddHandler TSMI_CategoryMerge.Click, AddressOf Category_Merge_Click
            End If

        Catch Ex As Exception

            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Initializing controls's name
    ''' </summary>
    Private Function InitEventsComponents(ByVal oFormSelected As PeriodicTransactionForm) As Boolean

        Try

            oFormSelected.Text = oRM.GetString(StringKeyTransactionPeriodic)

            oFormSelected.L_AccountSource.Text = oRM.GetString(StringKeySourceAccount)
            oFormSelected.L_SelectedCategorySource.Text = oRM.GetString(StringKeyTransactionSelectCategory)
            oFormSelected.L_AccountTarget.Text = oRM.GetString(StringKeyTransferAccountTarget)
            oFormSelected.L_SelectedCategoryTarget.Text = oRM.GetString(StringKeyTransferSelectCategoryTarget)
            oFormSelected.L_Date.Text = oRM.GetString(StringKeyDate)
            oFormSelected.L_DateBegin.Text = oRM.GetString(StringKeyDateBegin)
            oFormSelected.L_DateEnd.Text = oRM.GetString(StringKeyDateEnd)
            oFormSelected.L_Kind.Text = oRM.GetString(StringKeyKind)
            oFormSelected.CB_WorkingDay.Text = oRM.GetString(StringKeyDateWorkingDay)
            oFormSelected.L_Amount.Text = oRM.GetString(StringKeyAmount)
            oFormSelected.L_Notes.Text = oRM.GetString(StringKeyNotes)
            oFormSelected.L_Last.Text = oRM.GetString(StringKeyLast)
            'Category
            oFormSelected.L_Category.Text = oRM.GetString(StringKeyCategory)
            'Tools
            oFormSelected.Btn_CategoryAdd.Text = oRM.GetString(StringKeyTreeviewAdd)
            oFormSelected.Btn_CategorySubAdd.Text = oRM.GetString(StringKeyTreeviewSubAdd)
            oFormSelected.Btn_CategoryModify.Text = oRM.GetString(StringKeyTreeviewModify)
            oFormSelected.Btn_CategoryUp.Text = oRM.GetString(StringKeyTreeviewUp)
            oFormSelected.Btn_CategoryDown.Text = oRM.GetString(StringKeyTreeviewDown)
            oFormSelected.Btn_CategoryExpand.Text = oRM.GetString(StringKeyTreeviewExpand)
            oFormSelected.Btn_CategoryCollapse.Text = oRM.GetString(StringKeyTreeviewCollapse)
            oFormSelected.TSMI_CategoryModify.Text = oRM.GetString(StringKeyTreeviewModify)
            oFormSelected.TSMI_CategoryExpand.Text = oRM.GetString(StringKeyTreeviewExpand)
            oFormSelected.TSMI_CategoryCollapse.Text = oRM.GetString(StringKeyTreeviewCollapse)
            oFormSelected.TSMI_CategoryFirst.Text = oRM.GetString(StringKeyTreeviewFirst)
            oFormSelected.TSMI_CategoryUp.Text = oRM.GetString(StringKeyTreeviewUp)
            oFormSelected.TSMI_CategoryDown.Text = oRM.GetString(StringKeyTreeviewDown)
            oFormSelected.TSMI_CategoryLast.Text = oRM.GetString(StringKeyTreeviewLast)
            oFormSelected.TSMI_CategorySortAsc.Text = oRM.GetString(StringKeyTreeviewSortAsc)
            oFormSelected.TSMI_CategoryAdd.Text = oRM.GetString(StringKeyTreeviewAdd)
            oFormSelected.TSMI_CategorySubAdd.Text = oRM.GetString(StringKeyTreeviewSubAdd)
            oFormSelected.TSMI_CategoryDelete.Text = oRM.GetString(StringKeyTreeviewDelete)
            oFormSelected.TSMI_CategoryMerge.Text = oRM.GetString(StringKeyTreeviewMerge)

            oFormSelected.OK.Text = StringOK & " " & oRM.GetString(StringKeyValidate)
            oFormSelected.Cancel.Text = StringOK & " " & oRM.GetString(StringKeyCancel)

            'Returning true
            Return True

        Catch Ex As Exception

            'Returning false
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Initializing forms design
    ''' </summary>
    ''' <returns>Boolean function couldn't be done</returns>
    ''' <remarks></remarks>
    Private Function SetForm(ByVal oFormSelected As PeriodicTransactionForm) As Boolean

        Try

            'Initializes the icon
            oFormSelected.Icon = oIconLogoGesFine

            'Setting the icon list
            oFormSelected.TV_Category.ImageList = oIcon.ImageList_cat

            'Setting the global font
            oFormSelected.Font = oFontMain

            'Setting the size of the splitter
            oFormSelected.SplitContainer2.SplitterDistance = CType((oFormSelected.SplitContainer2.Width / 10) * 5.9, Integer)

            Set_ScalePanel(oFormSelected, oFormSelected.Controls, Nothing)
            ' Fills siXSize and siYSize, which Open uses for the initial size and LoadForm uses
            ' for the minimum size.
            Set_ScaleVariableForm(oFormSelected, 746, 635, siXSize, siYSize)

            'Setting some controls anchors
            oFormSelected.CB_AccountSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.TB_SelectedCategorySource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.CB_AccountTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.TB_SelectedCategoryTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.CB_Kind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.L_DateBegin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.DTP_DateBegin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.L_DateEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.DTP_DateEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.NUD_Number.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.NUD_Amount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            oFormSelected.L_Currency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            ' The notes box fills the panel below its top, minus a margin of 6 pixels at a
            ' 13-pixel font height. The margin scales with the font: a 26-pixel height gives 12.
            oFormSelected.TB_Notes.Height = (oFormSelected.SplitContainer2.Panel1.Height - oFormSelected.TB_Notes.Location.Y) - CInt(6 * oFormSelected.CurrentAutoScaleDimensions.Height / 13)
            oFormSelected.TB_Notes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)

            ' Keeps the bottom panel tall enough for the summary and the buttons.
            oFormSelected.SplitContainer1.Panel2MinSize = LastDataHeightPanelScale

            'Font management
            oFormSelected.CB_AccountSource.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.CB_AccountTarget.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.TB_SelectedCategorySource.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.TB_SelectedCategoryTarget.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.DTP_DateBegin.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.DTP_DateEnd.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.CB_Kind.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.NUD_Number.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.NUD_Amount.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oFormSelected.L_Currency.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' The source side and the amount use the debit colour, and the target category uses
            ' the credit colour.
            oFormSelected.L_Currency.ForeColor = ColorTextDebit 'Couleur du texte "Débit"

            oFormSelected.NUD_Amount.ForeColor = ColorTextDebit 'Couleur du texte "Débit"

            oFormSelected.TB_SelectedCategorySource.BackColor = SystemColors.Control
            oFormSelected.TB_SelectedCategoryTarget.BackColor = SystemColors.Control

            oFormSelected.TB_SelectedCategorySource.ForeColor = ColorTextDebit 'Couleur du texte "Débit"
            oFormSelected.TB_SelectedCategoryTarget.ForeColor = ColorTextCredit 'Couleur du texte "Crédit"

            ' One point smaller than the main font, leaving room for the three-line summary.
            oFormSelected.L_LastData.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            'Images
            oFormSelected.Btn_CategoryAdd.Image = oIcon.ImageList_generic.Images(StringIconAdd)
            oFormSelected.Btn_CategorySubAdd.Image = oIcon.ImageList_generic.Images(StringIconAdd_2)
            oFormSelected.Btn_CategoryModify.Image = oIcon.ImageList_generic.Images(StringIconModify)
            oFormSelected.Btn_CategoryUp.Image = oIcon.ImageList_nav.Images(StringIconUp)
            oFormSelected.Btn_CategoryDown.Image = oIcon.ImageList_nav.Images(StringIconDown)
            oFormSelected.Btn_CategoryExpand.Image = oIcon.ImageList_generic.Images(StringIconFullscreen)
            oFormSelected.Btn_CategoryCollapse.Image = oIcon.ImageList_generic.Images(StringIconWindowed)

            oFormSelected.TSMI_CategoryAdd.Image = oIcon.ImageList_generic.Images(StringIconAdd)
            oFormSelected.TSMI_CategorySubAdd.Image = oIcon.ImageList_generic.Images(StringIconAdd_2)
            oFormSelected.TSMI_CategoryDelete.Image = oIcon.ImageList_generic.Images(StringIconTrash)
            oFormSelected.TSMI_CategoryModify.Image = oIcon.ImageList_generic.Images(StringIconModify)
            oFormSelected.TSMI_CategoryExpand.Image = oIcon.ImageList_generic.Images(StringIconFullscreen)
            oFormSelected.TSMI_CategoryCollapse.Image = oIcon.ImageList_generic.Images(StringIconWindowed)
            oFormSelected.TSMI_CategoryFirst.Image = oIcon.ImageList_nav.Images(StringIconFirst)
            oFormSelected.TSMI_CategoryUp.Image = oIcon.ImageList_nav.Images(StringIconUp)
            oFormSelected.TSMI_CategoryDown.Image = oIcon.ImageList_nav.Images(StringIconDown)
            oFormSelected.TSMI_CategoryLast.Image = oIcon.ImageList_nav.Images(StringIconLast)

            'Background
            oFormSelected.TV_Category.BackColor = ColorBack

            'Returning true
            Return True

        Catch Ex As Exception

            'Returning false
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Loading Form
    ''' </summary>
    Private Sub LoadForm(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            'Setting the minimal form size
            Me.MinimumSize = New System.Drawing.Size(siXSize, siYSize)

            'Adding the Line at the end of every panel
            Add_ShapeLine(Me, Me.SplitContainer2.Panel1, New Integer() {184, 222, 324, 386}, 6, 402)

            'Setting Helper
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, NameKeyHelp, String.Empty)

            'Doing if user is connected
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.GetHost().Info.DirectoryPath, NameApplicationManager), NameProcedureCheckUserIsConnected, NameProcedureCheckUserIsConnectedReinit, New Object() {True}) ' If user is not connected, do action before taking the next step

        Catch Ex As Exception

            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Launching things after refresh has been done
    ''' </summary>
    Private Sub DoProcessAfterNextPaint(ByVal sender As Object, ByVal e As System.EventArgs)

        'Removing the topmost form because it's beetween applications
        Me.TopMost = False

        TV_Category.LabelEdit = True
        TV_Category.LabelEdit = False

    End Sub

#End Region

#Region "Declare Events"

    ''' <summary>
    ''' Close the form it possible
    ''' </summary>
    Private Sub Close_Form(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        'Checking if user can close the form
        CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    ''' <summary>
    ''' Unload Form
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try

            'Unload of current form
            CloseFormTopMost(sender, oHandleParent, False)

            'Unloading dataset
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables(NameTableTransactionPeriodicCurrency) Is Nothing Then oDataSetMain.Tables.Remove(NameTableTransactionPeriodicCurrency)
                If Not oDataSetMain.Tables(NameTableSchedulerPeriodicAccountTarget) Is Nothing Then oDataSetMain.Tables.Remove(NameTableSchedulerPeriodicAccountTarget)
                If Not oDataSetMain.Tables(NameTableTransactionPeriodicKind) Is Nothing Then oDataSetMain.Tables.Remove(NameTableTransactionPeriodicKind)
            End If

        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Click on button OK
    ''' </summary>
    ''' <param name="sender">Sender Object</param>
    ''' <param name="e">Event Args</param>
    ''' <remarks></remarks>
    Private Sub Transaction_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            'Doing if user is connected
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.GetHost().Info.DirectoryPath, NameApplicationManager), NameProcedureCheckUserIsConnected, NameProcedureCheckUserIsConnectedAction, New Object() {oRM.GetString(GestionMenuItem.CheckUserIsconnectedDo), True}) ' If user is not connected, do action before taking the next step
            'Checking if all combo boxes are filled
            If CB_AccountSource.SelectedIndex >= 0 AndAlso CB_AccountTarget.SelectedIndex >= 0 AndAlso DTP_DateBegin.Value <> Date.MinValue AndAlso NUD_Amount.Value <> 0 Then
                If CB_Kind.SelectedIndex >= 0 Then
                    ' An id of 0 means no category was chosen. The reset after a save and
                    ' Category_Reinit both set 0, which blocks saving until a new category is
                    ' picked.
                    If TB_SelectedCategorySource.Text <> String.Empty AndAlso TB_SelectedCategoryTarget.Text <> String.Empty AndAlso siCategorySource <> 0 AndAlso siCategoryTarget <> 0 Then GoTo NextStep
                End If
            End If
            oMsg.ShowDialog(oRM.GetString(TransfersValidateMissing), oRM.GetString(StringKeyAdd), MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo FinalStep
NextStep:

            'Checking if the account source is different of target
            If CType(CB_AccountSource.SelectedValue, Integer) = CType(CB_AccountTarget.SelectedValue, Integer) Then

                'The accounts must be differents 
                oMsg.ShowDialog(oRM.GetString(TransfersValidateAccountDiffent), oRM.GetString(StringKeyAdd), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                'Controls for dates
                Dim oAccountSource As AccountHolder = Get_AccountData(CType(CB_AccountSource.SelectedValue, Integer))
                Dim strCurrencySource As String = oAccountSource.stCurrency
                Dim iIdAccountSource As Integer = oAccountSource.iIdAccount

                Dim oAccountTarget As AccountHolder = Get_AccountData(CType(CB_AccountTarget.SelectedValue, Integer))
                Dim strCurrencyTarget As String = oAccountTarget.stCurrency
                Dim iIdAccountTarget As Integer = oAccountTarget.iIdAccount

                Dim dDate As Date = DTP_DateBegin.Value.Date
                ' Each account is checked against the begin date. Only one account is reported to
                ' the user, and their answer in bAccount decides whether the save continues.
                Dim bAccountSource As Boolean = Ctrl_DateTCInfDateCompare(oAccountSource, dDate)
                Dim bAccountTarget As Boolean = Ctrl_DateTCInfDateCompare(oAccountTarget, dDate)
                Dim bAccountBoth As Boolean = Get_BooleanOrFalse(bAccountSource, bAccountTarget)
                Dim bAccount As Boolean = True
                Dim oAccountMiss As AccountHolder

                'Checking if a message must be shown
                'Asking if the user wants tp continue or if he want to stop the adding
                If Not bAccountBoth Then
                    ' When both accounts fail, the one with the later oValidatedCheckDate is
                    ' reported. On a tie the source account is reported.
                    If Not bAccountSource AndAlso Not bAccountTarget Then
                        'Both are missing

                        If oAccountSource.oValidatedCheckDate >= oAccountTarget.oValidatedCheckDate Then
                            oAccountMiss = oAccountSource
                        Else
                            oAccountMiss = oAccountTarget

                        End If

                    ElseIf Not bAccountSource Then
                        oAccountMiss = oAccountSource
                    Else
                        oAccountMiss = oAccountTarget
                    End If

                    'Checking for the account selected
                    bAccount = Ctrl_DateTCInfDateCompareReport(oAccountMiss, dDate, String.Format(oRM.GetString(TransactionValidateDateNotCloseLimit), oAccountMiss.stNameDecrypted.ToUpper) & Environment.NewLine & Environment.NewLine & oRM.GetString(MessageContinue2ActionTransaction), String.Format(oRM.GetString(TransactionCheckCloseDateAccountFirst), oAccountMiss.stNameDecrypted.ToUpper), oRM.GetString(StringKeyAdd))

                End If

                If bAccount Then

                    'Creating and filling all data classes
                    Dim bValue As Boolean = True
                    Dim dcRateSource As Decimal
                    Dim dcRateTarget As Decimal

                    If strCurrencyTarget <> strCurrencySource Then

                        'The crurency are differents
                        dcRateSource = Get_CurrencyDateValueData(strCurrencySource, DTP_DateBegin.Value)
                        dcRateTarget = Get_CurrencyDateValueData(strCurrencyTarget, DTP_DateBegin.Value)

                        'Checks if one of the 2 rates aren't filled
                        If dcRateSource = 0 OrElse dcRateTarget = 0 Then
                            'The rate are differents but user don't have entered the rate
                            If oMsg.ShowDialog(oRM.GetString(MessageNoTransferCurrencyRate), oRM.GetString(StringKeyAdd), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.GetHost().Info.DirectoryPath, NameApplicationManager), NameProcedureCheckUserIsConnected, NameProcedureCheckUserIsConnectedAction, New Object() {oRM.GetString(GestionMenuItem.CheckUserIsconnectedDo), True}) ' If user is not connected, do action before taking the next step
                                'Cannot continue
                                bValue = False

                            End If
                        End If
                    End If

                    'Continue ?
                    If bValue Then

                        'The user wants to add this transaction
                        Dim dcAccountSource As Decimal = -Math.Abs(NUD_Amount.Value)
                        Dim dcAccountTarget As Decimal = Math.Abs(NUD_Amount.Value)

                        'Checking the currency
                        If strCurrencyTarget <> strCurrencySource AndAlso dcRateSource <> 0 AndAlso dcRateTarget <> 0 Then

                            'Performing the exchange rate
                            dcAccountTarget = Math.Round((dcAccountTarget * dcRateTarget) / dcRateSource, oAccountTarget.iNbDecimalMax)
                        End If

                        'Adding temporary  third party
                        Dim iNewThirdPartySource As Integer
                        Dim iNewThirdPartyTarget As Integer

                        ' Each side's third party is named after the opposite account. The target
                        ' entry shows the source account and the source entry shows the target
                        ' account.
                        CtrlAdd_ThirdParty(iIdAccountTarget, CB_AccountSource.Text, True, iNewThirdPartyTarget)
                        CtrlAdd_ThirdParty(iIdAccountSource, CB_AccountTarget.Text, False, iNewThirdPartySource)

                        'Filling in the class
                        Dim oTransactionPeriodic As New TransactionPeriodic
                        Dim stCmd As String
                        Dim stErr As String = String.Empty

                        oTransactionPeriodic.bArchived = False
                        oTransactionPeriodic.iIdAccount = iIdAccountSource
                        oTransactionPeriodic.dDateBegin = DTP_DateBegin.Value.Date
                        ' An unchecked end date means no end. In Visual Basic, Nothing assigned to
                        ' a Date gives Date.MinValue.
                        If DTP_DateEnd.Checked Then
                            oTransactionPeriodic.dDateEnd = DTP_DateEnd.Value.Date
                        Else
                            oTransactionPeriodic.dDateEnd = Nothing
                        End If
                        oTransactionPeriodic.bWorkingDay = CB_WorkingDay.Checked
                        oTransactionPeriodic.dcAmount = dcAccountSource
                        oTransactionPeriodic.KindTC = TCType.TransferT
                        oTransactionPeriodic.iIdCB = 0
                        oTransactionPeriodic.iIdThirdParty = iNewThirdPartySource
                        oTransactionPeriodic.iIdCategory = siCategorySource
                        oTransactionPeriodic.Kind = CType(CB_Kind.SelectedValue, TCPType)
                        oTransactionPeriodic.IdKind = TCLinkType.Transfer
                        ' Link ids start at 0. They are filled by the update statements after both
                        ' rows exist.
                        oTransactionPeriodic.iIdLinkTransaction = 0
                        oTransactionPeriodic.stLinkDecrypted = String.Empty
                        oTransactionPeriodic.stNoteDecrypted = TB_Notes.Text.Trim

                        ' Add_TransactionPeriodic only returns SQL text here. Both statements are
                        ' joined and executed together further down. The same object is reused for
                        ' the target side, so any field not reassigned below (dates, kind, working
                        ' day, notes, link type) is identical on both rows.
                        stCmd = Add_TransactionPeriodic(oTransactionPeriodic, False)

                        ' Only account, amount, third party and category differ between the two
                        ' sides. A new field that must differ per side has to be reset here too.
                        oTransactionPeriodic.iIdAccount = iIdAccountTarget
                        oTransactionPeriodic.dcAmount = dcAccountTarget
                        oTransactionPeriodic.KindTC = TCType.TransferT
                        oTransactionPeriodic.iIdThirdParty = iNewThirdPartyTarget
                        oTransactionPeriodic.iIdCategory = siCategoryTarget
                        stCmd &= Environment.NewLine & Add_TransactionPeriodic(oTransactionPeriodic, False)

                        stErr = String.Empty

                        'Executing SQL code
                        If stCmd <> String.Empty Then
                            ' The steps below run only when the insert succeeds. On failure the
                            ' error is shown and every field keeps its value, so the user can
                            ' retry.
                            If ExecuteSQLNonQuery(stCmd, oConnection, True, False, True, Nothing, stErr) Then
                                bTransfersAdd = True

                                'OK, processing things
                                'Adding in dataset
                                Dim iIdTransactionPeriodic As Integer = Get_IdMaxTableNoInDataset(NameTableTransactionPeriodic, New Integer() {iIdAccountTarget}, New String() {NameFieldTransactionPeriodicAccount}, NameFieldTransactionPeriodicId, oConnection, oDataSetMain)

                                'Adding line to Category datatable
                                oDataSetMain.Tables(NameTableTransactionPeriodicCategory).Rows.Add(iIdTransactionPeriodic - 1, iIdAccountSource, TB_Notes.Text)
                                oDataSetMain.Tables(NameTableTransactionPeriodicCategory).Rows.Add(iIdTransactionPeriodic, iIdAccountTarget, TB_Notes.Text)
                                ' AcceptChanges marks the two new rows as unchanged, so they count
                                ' as already stored and not as pending additions in the shared
                                ' dataset.
                                oDataSetMain.Tables(NameTableTransactionPeriodicCategory).AcceptChanges()

                                'Adds the connection between the 2 TC
                                stCmd = NameSqlActionUpdate & " " & NameTableTransactionPeriodic & " " & NameSqlActionSet & " " & NameFieldTransactionPeriodicIdTC & NameSqlOpEqual & iIdTransactionPeriodic & NameSqlOpValuesSeparator & " " & NameFieldTransactionPeriodicIdLinkTC & NameSqlOpEqual & (iIdTransactionPeriodic - 1) & " " & NameSqlActionWhere & " " & NameFieldTransactionPeriodicId & NameSqlOpEqual & iIdTransactionPeriodic & " AND " & NameFieldTransactionPeriodicTypeLink & NameSqlOpEqual & TCLinkType.Transfer & NameSqlOpEnd
                                stCmd &= Environment.NewLine & NameSqlActionUpdate & " " & NameTableTransactionPeriodic & " " & NameSqlActionSet & " " & NameFieldTransactionPeriodicIdTC & NameSqlOpEqual & (iIdTransactionPeriodic - 1) & NameSqlOpValuesSeparator & " " & NameFieldTransactionPeriodicIdLinkTC & NameSqlOpEqual & iIdTransactionPeriodic & " " & NameSqlActionWhere & " " & NameFieldTransactionPeriodicId & NameSqlOpEqual & (iIdTransactionPeriodic - 1) & " AND " & NameFieldTransactionPeriodicTypeLink & NameSqlOpEqual & TCLinkType.Transfer & NameSqlOpEnd

                                'Executing
                                ExecuteSQLNonQuery(stCmd, oConnection, True, True, False, Nothing, String.Empty)

                                ' One calculation id is taken from the calculation plugin and
                                ' passed to every recalculation below, for both accounts.
                                Dim iNewIdCalcul As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.GetHost().Info.DirectoryPath, NameDirectoryPlugins), NamePluginCalcul), NameProcedureCalculWholeDatabase, NameProcedureCalculWholeDatabaseActionCheckCalcul, Nothing))

                                'SOURCE ACCOUNT
                                'Updating periodic transactions
                                UpdateTransactionPeriodicAccount(iNewIdCalcul, New Integer() {oAccountSource.iIdAccount}, oAccountSource.iNbMonthToDisplayTCP, Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, Nothing, Date.MinValue)

                                'TARGET ACCOUNT
                                'Updating periodic transactions
                                UpdateTransactionPeriodicAccount(iNewIdCalcul, New Integer() {oAccountTarget.iIdAccount}, oAccountTarget.iNbMonthToDisplayTCP, Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, Nothing, Date.MinValue)

                                'Updating next due date
                                If oAccountSource.Kind = AType.Loan OrElse oAccountSource.Kind = AType.LineOfCredit Then
                                    If oAccountSource.KindPaid = APaidType.PeriodByPeriod Then
                                        UpdatePaidAccountByPeriod(iNewIdCalcul, oAccountSource.iIdAccount, oAccountSource.iNbDecimalMax, oAccountSource.iNbMonthToDisplayTCP, oAccountSource.ValuePeriodByPeriod, oAccountSource.PaymentDateByPeriod, Date.Today, Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                    End If
                                End If
                                If oAccountTarget.Kind = AType.Loan OrElse oAccountTarget.Kind = AType.LineOfCredit Then
                                    If oAccountTarget.KindPaid = APaidType.PeriodByPeriod Then
                                        UpdatePaidAccountByPeriod(iNewIdCalcul, oAccountTarget.iIdAccount, oAccountTarget.iNbDecimalMax, oAccountTarget.iNbMonthToDisplayTCP, oAccountTarget.ValuePeriodByPeriod, oAccountTarget.PaymentDateByPeriod, Date.Today, Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                    End If
                                End If

                                'Adding data inside last data
                                L_LastData.Text = oRM.GetString(StringKeySourceAccount) & NameSqlOpValuesSeparator & " " & CB_AccountSource.Text & Environment.NewLine & oRM.GetString(StringKeyTransferAccountTarget) & NameSqlOpValuesSeparator & " " & CB_AccountTarget.Text & Environment.NewLine & oRM.GetString(StringKeyLastAmount) & SpaceEx(1) & FormatNumber_Transaction(Math.Abs(NUD_Amount.Value), oAccountSource.iNbDecimalMax, oAccountSource.iNbDecimalDisplay, True, False) & SpaceEx(1) & oAccountSource.stCurrency & SpaceEx(2) & oRM.GetString(StringKeyKind) & SpaceEx(2) & CB_Kind.Text
                                Presentation_LastDataAdd(L_LastData)

                                'Reinit components
                                CB_AccountSource.SelectedIndex = -1
                                CB_AccountTarget.SelectedIndex = -1
                                CB_Kind.SelectedIndex = -1
                                CB_WorkingDay.Checked = False
                                NUD_Amount.Value = 0
                                TB_Notes.Text = String.Empty
                                ' Clearing the nodes empties the root, so the next category
                                ' request always reloads the tree.
                                TV_Category.Nodes.Clear()
                                siCategorySource = 0
                                siCategoryTarget = 0
                                TB_SelectedCategorySource.Text = String.Empty
                                TB_SelectedCategoryTarget.Text = String.Empty
                                CB_AccountSource.Select()

                            Else

                                'Error
                                oMsg.ShowDialog(oRM.GetString(StringKeyError2) & Environment.NewLine & Environment.NewLine & stErr, ErrorMessageAdd, MessageBoxButtons.OK, MessageBoxIcon.Error)

                            End If
                        End If
                    End If

                End If

            End If

' Reached both after a missing-field message and at the normal end, so the reinit call below runs
' in either case.
FinalStep:
            'Doing if user is connected
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.GetHost().Info.DirectoryPath, NameApplicationManager), NameProcedureCheckUserIsConnected, NameProcedureCheckUserIsConnectedReinit, New Object() {True}) ' If user is not connected, do action before taking the next step

        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Click on button Cancel
    ''' </summary>
    ''' <param name="sender">Sender Object</param>
    ''' <param name="e">Event Args</param>
    ''' <remarks></remarks>
    Private Sub Transaction_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Closing form
        Try
            Me.Close()

        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' ComboxBox selected change for source account
    ''' </summary>
    Private Sub Account_Source_AfterSelect()
        Try

            'Setting the currency
            If Me.CB_AccountSource.SelectedIndex >= 0 Then
                Dim oAccount As AccountHolder = Get_AccountData(CType(Me.CB_AccountSource.SelectedValue, Integer))
                Me.L_Currency.Text = oAccount.stCurrency
                ' Picking a source account switches the tree to source categories.
                CategorySelectTextUpdate(False)
            End If

        Catch Ex As Exception

            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' ComboxBox selected change
    ''' </summary>
    Private Sub Account_Source_AfterSelect(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Skipped while a load is in progress. Open calls the parameterless overload itself.
            If BillBookVariable.bGlobalInProgress Then Exit Sub

            Account_Source_AfterSelect()

        Catch Ex As Exception

            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Key down
    ''' </summary>
    Private Sub AccountSource_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'User is hitting the enter key, so reformating printing and change the focus to the other element
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' ComboxBox selected change for target account
    ''' </summary>
    Private Sub Account_Target_AfterSelect(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            'Checking if reaction must be launched
            If Not BillBookVariable.bGlobalInProgress Then CategorySelectTextUpdate(True)

        Catch Ex As Exception

            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Key down
    ''' </summary>
    Private Sub AccountTarget_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'User is hitting the enter key, so reformating printing and change the focus to the other element
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Key press
    ''' </summary>
    Private Sub DateBegin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'User is hitting the enter key, so reformating printing and change the focus to the other element
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Begin date changed
    ''' </summary>
    Private Sub Date_Valist_Waiting_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Both date pickers share one recompute, so the begin date and the end date change the
        ' count in the same way.
        rowOnDptDateValueBeginChangeFct()

    End Sub

    ''' <summary>
    ''' Key press
    ''' </summary>
    Private Sub DateEnd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'User is hitting the enter key, so reformating printing and change the focus to the other element
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' End date changed
    ''' </summary>
    Private Sub Date_Waiting_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        rowOnDptDateValueBeginChangeFct()

    End Sub

    ''' <summary>
    ''' Changing date rapid change
    ''' </summary>
    Private Sub rowOnDptDateValueBeginChangeFct()
        Try

            'Checking if reaction must be launched
            If Not BillBookVariable.bGlobalInProgress Then

                'Stating the loading of this reaction
                BillBookVariable.bGlobalInProgress = True

                If DTP_DateEnd.Checked Then

                    'Searching the quantity of elements inside a period
                    NUD_Number.Value = Get_TCPNbFromDateRefToDateEnd(DTP_DateBegin.Value.Date, DTP_DateEnd.Value.Date, DTP_DateBegin.Value.Date.AddDays(-1), CType(CB_Kind.SelectedValue, TCPType))

                    'Showing the number control
                    NUD_Number.Enabled = True

                Else
                    'No end date --> Hiding the quantity of elements inside a period
                    NUD_Number.Value = 0
                    NUD_Number.Enabled = False
                End If

                'Finishing the loading of this reaction
                BillBookVariable.bGlobalInProgress = False
            End If

        Catch Ex As Exception
            BillBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Number of occurrences changed
    ''' </summary>
    Private Sub Waiting_Number_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Checking if reaction must be launched
            If BillBookVariable.bGlobalInProgress = False Then

                'Stating the loading of this reaction
                BillBookVariable.bGlobalInProgress = True

                ' A positive count forces an end date. With the flag set, checking DTP_DateEnd
                ' does not recompute the count.
                If Me.NUD_Number.Value > 0 Then

                    'Checking if reaction must be launched and if a loading isn't already in progress
                    Me.DTP_DateEnd.Checked = True

                    Dim dValue As Date = Me.DTP_DateBegin.Value.Date
                    Dim i As Integer
                    ' The date is advanced count - 1 times from the begin date. A count of 1 gives
                    ' an end date equal to the begin date, and a count of 3 advances it twice. The
                    ' count is capped at 10000 by the designer maximum.
                    For i = 1 To CInt(Me.NUD_Number.Value) - 1
                        UpdateTransactionPeriodicCalculDate(CType(Me.CB_Kind.SelectedValue, TCPType), Me.DTP_DateBegin.Value.Date, dValue, dValue)

                    Next

                    Me.DTP_DateEnd.Value = dValue


                Else

                    'No End date : the number is at 0
                    Me.NUD_Number.Enabled = False
                    Me.DTP_DateEnd.Checked = False

                End If

                'Stopping the loading of this reaction
                BillBookVariable.bGlobalInProgress = False
            End If

        Catch Ex As Exception
            ' Reset so a failed date step does not leave other handlers silenced.
            BillBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)


        End Try
    End Sub

    ''' <summary>
    ''' Key down
    ''' </summary>
    Private Sub Waiting_Number_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Init focus and select
    ''' </summary>
    Private Sub Waiting_Number_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        'Init
        NUD_Select(Me.NUD_Number, FormType.TransactionAdd)

    End Sub

    ''' <summary>
    ''' ComboxBox selected change
    ''' </summary>
    Private Sub Kind_Transaction_AfterSelect(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Checking if reaction must be launched
            If Not BillBookVariable.bGlobalInProgress Then

                'Stating the loading of this reaction
                BillBookVariable.bGlobalInProgress = True

                ' Choosing a kind is what enables the end date. If an end date is already checked,
                ' the count is recomputed for the new kind.
                Me.L_DateEnd.Enabled = True
                Me.DTP_DateEnd.Enabled = True

                If Me.DTP_DateEnd.Checked Then

                    'Searching the quantity of elements inside a period
                    Me.NUD_Number.Value = Get_TCPNbFromDateRefToDateEnd(Me.DTP_DateBegin.Value.Date, Me.DTP_DateEnd.Value.Date, Me.DTP_DateBegin.Value.Date.AddDays(-1), CType(Me.CB_Kind.SelectedValue, TCPType))

                    'Showing the number control
                    Me.NUD_Number.Enabled = True

                Else
                    'No end date --> Hiding the quantity of elements inside a period
                    Me.NUD_Number.Enabled = False
                End If

                'Stopping the loading of this reaction
                BillBookVariable.bGlobalInProgress = False
            End If

        Catch Ex As Exception
            BillBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Key down
    ''' </summary>
    Private Sub CB_Transaction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'User is hitting the enter key, so reformating printing and change the focus to the other element
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Amount changed
    ''' </summary>
    ''' <param name="sender">Sender control</param>
    ''' <param name="e">Arguments of the event</param>
    ''' <remarks></remarks>
    Private Sub Amount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The amount is formatted with the source account's decimal settings.
        Dim oAccountHolder As AccountHolder = Get_AccountData(CType(Me.CB_AccountSource.SelectedValue, Integer))
        NUD_Format_Transaction(Me.NUD_Amount, oAccountHolder.iNbDecimalMax, oAccountHolder.iNbDecimalDisplay, BillBookVariable.bGlobalInProgress)

    End Sub

    ''' <summary>
    ''' Key Press key in textbox
    ''' </summary>
    ''' <param name="sender">Sender object</param>
    ''' <param name="e">Argument of the event</param>
    ''' <remarks></remarks>
    Private Sub Transaction_Add_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'Checks if the key pressed is a decimal separator (the key deleted is cancelled)
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    ''' <summary>
    ''' Key down
    ''' </summary>
    Private Sub Transaction_Add_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            'User is hitting the enter key, so reformating printing and change the focus to the other element
            NUD_KeyEnterToTab(e)

            'Checking if the user is hitting the enter key
            If e.KeyCode = Keys.Enter Then

                'Focus on OK button
                SplitContainer1.Panel2.Select()
            End If

        Catch ex As Exception

            'Error 
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Init focus and select
    ''' </summary>
    Private Sub NUD_Transaction_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        'Init focus and select
        NUD_Select(Me.NUD_Amount, FormType.TransactionAdd)

    End Sub

    ''' <summary>
    ''' Adding or Modifying the category to the textbox
    ''' </summary>
    ''' <param name="bTarget">Detects if we are getting the target category (True) or the source category (False)</param>
    Private Sub CategorySelectTextUpdate(ByVal bTarget As Boolean)

        'Adds the category selected
        Try

            'Checks if the treeview is already loaded
            Dim bNeedLoading As Boolean = True

            If Me.TV_Category.Nodes.Count > 0 Then
                ' The root node's Name holds "True" when the tree was loaded for the target side
                ' and "False" for the source side. The tree is reloaded only when the requested
                ' side differs from the one already shown.
                If bTarget.ToString = Me.TV_Category.Nodes.Item(0).Name Then bNeedLoading = False
            End If

            'Is the treeview the same as the initial?
            If bNeedLoading Then

                'No, so the user wants to change
                If bTarget = False Then
                    ' The flag passed here is what ends up in the root node's Name, which the rest
                    ' of the form reads to know the side.
                    TVCategoryLoad(Me.TV_Category, False)

                Else
                    TVCategoryLoad(Me.TV_Category, True)

                End If
            End If

            ' While a side has no category yet (id 0), a default subcategory from
            ' Get_IdSubCategoryFromG is proposed. Once a side has an id, it is kept when the user
            ' comes back.
            Dim iIdCategory As Integer
            If bTarget = False Then
                If siCategorySource = 0 Then
                    iIdCategory = Get_IdSubCategoryFromG(3)

                Else
                    iIdCategory = siCategorySource

                End If

            Else
                If siCategoryTarget = 0 Then
                    iIdCategory = Get_IdSubCategoryFromG(4)

                Else
                    iIdCategory = siCategoryTarget

                End If

            End If

            'Getting data
            Dim oSubCategory As Category = Get_SubCategoryData(Me.TV_Category, iIdCategory)
            ' The parent category id of the subcategory, used as the key of the level-one node.
            Dim oCategory As Integer = oSubCategory.iCategory

            'Checking if node if already existing
            If Not Me.TV_Category.Nodes.Item(0).Nodes.Item(oCategory.ToString) Is Nothing Then

                'Adding the subcategory
                Me.TV_Category.SelectedNode = Me.TV_Category.Nodes.Item(0).Nodes.Item(oCategory.ToString).Nodes(iIdCategory.ToString)
                Me.TV_Category.SelectedNode.Parent.Expand()
                Me.TV_Category.SelectedNode.EnsureVisible()

                ' The side stored in the root node's Name decides which textbox and which id
                ' receive the selection. The requested bTarget value is not used for this.
                If Me.TV_Category.Nodes(0).Name = Boolean.FalseString Then
                    Me.TB_SelectedCategorySource.Text = Me.TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & SysChar & SpaceEx(1) & Me.TV_Category.SelectedNode.Text
                    siCategorySource = iIdCategory
                Else
                    Me.TB_SelectedCategoryTarget.Text = Me.TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & SysChar & SpaceEx(1) & Me.TV_Category.SelectedNode.Text
                    siCategoryTarget = iIdCategory
                End If

            End If
        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Focus entering inside the source textbox >> selecting the category
    ''' </summary>
    Private Sub TB_SelectedCategorySource_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        'Tool used to find the category and select it
        CategorySelectTextUpdate(False)

    End Sub

    ''' <summary>
    ''' Focus entering inside the target textbox >> selecting the category
    ''' </summary>
    Private Sub TB_SelectedCategoryTarget_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        'Tool used to find the category and select it
        CategorySelectTextUpdate(True)

    End Sub

    ''' <summary>
    ''' Event procédure after controls
    ''' </summary>
    Private Sub Category_TreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        TVCategoryAfterSelect(e)
    End Sub

    Private Sub Category_TreeView_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        'Used to check if the selected node is a subcategory when double clicking
        Dim oCategorie As Category
        Try

            If Not Me.TV_Category.SelectedNode Is Nothing Then
                oCategorie = CType(Me.TV_Category.SelectedNode.Tag, Category)
                ' Only level 2 nodes (subcategories) are accepted on double-click. Clicking a
                ' category node changes nothing.
                If oCategorie.iLevel = 2 Then
                    If Me.TV_Category.Nodes(0).Name = Boolean.FalseString Then
                        Me.TB_SelectedCategorySource.Text = Me.TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & SysChar & SpaceEx(1) & Me.TV_Category.SelectedNode.Text
                        siCategorySource = oCategorie.iSubCategory
                    Else
                        Me.TB_SelectedCategoryTarget.Text = Me.TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & SysChar & SpaceEx(1) & Me.TV_Category.SelectedNode.Text
                        siCategoryTarget = oCategorie.iSubCategory
                    End If
                End If
            End If

        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Key press in the treeview
    ''' </summary>
    '''<param name="sender">Sender object</param>
    ''' <param name="e">Argument of the event</param>
    ''' <remarks></remarks>
    Private Sub Category_TreeView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'User is hitting the enter key, so reformating printing and change the focus to the other element
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' TreeView - Mouse click on a node
    ''' </summary>
    Private Sub TV_Category_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            ' A right-click selects the node, so the context menu acts on the node under the
            ' mouse.
            If e.Button = Windows.Forms.MouseButtons.Right Then Me.TV_Category.SelectedNode = e.Node
        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar: on hover
    ''' </summary>
    Private Sub Tool_Category_Hover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Focus on the treeview
            Me.TV_Category.Focus()

            'Selecting category
            If Me.TV_Category.SelectedNode Is Nothing AndAlso Me.TV_Category.Nodes.Count > 0 Then
                Me.TV_Category.SelectedNode = Me.TV_Category.Nodes(0)
            End If

        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Expand level 1 node
    ''' </summary>
    Private Sub Category_Expand()

        'Expanding
        Treeview_Expand1Level(Me.TV_Category, 1)


    End Sub

    ''' <summary>
    ''' Collapse level 1 node
    ''' </summary>
    Private Sub Category_Collapse()

        'Collapsing
        Treeview_Collapse1Level(Me.TV_Category, 1)

    End Sub

    ''' <summary>
    ''' Toolbar: adding a category
    ''' </summary>
    Private Sub Category_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        TVCategoryAdd(Me.TV_Category)

    End Sub

    ''' <summary>
    ''' Toolbar: adding a subcategory
    ''' </summary>
    Private Sub Category_SubAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        TVCategorySubAdd(Me.TV_Category)

    End Sub

    ''' <summary>
    ''' Toolbar: modify the name of category/subcategory
    ''' </summary>
    Private Sub Category_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.TV_Category.SelectedNode Is Nothing Then Exit Sub

        ' The textbox and id of the side the tree was loaded for are passed, so a rename also
        ' updates the displayed category.
        If Me.TV_Category.Nodes(0).Name = Boolean.FalseString Then
            TVCategoryModifyEnter(Me.TV_Category, Me.TB_SelectedCategorySource, siCategorySource)
        Else
            TVCategoryModifyEnter(Me.TV_Category, Me.TB_SelectedCategoryTarget, siCategoryTarget)
        End If

    End Sub

    ''' <summary>
    ''' Toolbar: up
    ''' </summary>
    Private Sub Category_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        TVCategoryUp(Me.TV_Category)

    End Sub

    ''' <summary>
    ''' Toolbar: down
    ''' </summary>
    Private Sub Category_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        TVCategoryDown(Me.TV_Category)

    End Sub

    ''' <summary>
    ''' Toolbar: collapse level 1 node
    ''' </summary>
    Private Sub Category_Collapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Collapsing
        Category_Collapse()

    End Sub

    ''' <summary>
    ''' Toolbar: Expand level 1 node
    ''' </summary>
    Private Sub Category_Expand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'Expanding
        Category_Expand()

    End Sub

    ''' <summary>
    ''' Menu: modify a category/subcategory
    ''' </summary>
    Private Sub Menu_CategoryModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Modifying the selected category/subcategory
        If Me.TV_Category.SelectedNode Is Nothing Then Exit Sub

        If Me.TV_Category.Nodes(0).Name = Boolean.FalseString Then
            TVCategoryModifyEnter(Me.TV_Category, Me.TB_SelectedCategorySource, siCategorySource)
        Else
            TVCategoryModifyEnter(Me.TV_Category, Me.TB_SelectedCategoryTarget, siCategoryTarget)
        End If
    End Sub

    ''' <summary>
    ''' Menu: collapse level 1 node
    ''' </summary>
    Private Sub Menu_CategoryCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Collapsing
        Category_Collapse()
    End Sub

    ''' <summary>
    ''' Menu: Expand level 1 node
    ''' </summary>
    Private Sub Menu_CategoryExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Expanding
        Category_Expand()
    End Sub

    ''' <summary>
    ''' Menu: sort treeview in first position
    ''' </summary>
    Private Sub Category_First_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'First
        TVCategoryFirst(Me.TV_Category)
    End Sub

    ''' <summary>
    ''' Menu: sort treeview up
    ''' </summary>
    Private Sub Menu_CategoryUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Up
        TVCategoryUp(Me.TV_Category)
    End Sub

    ''' <summary>
    ''' Menu: sort treeview down
    ''' </summary>
    Private Sub Menu_CategoryDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Down
        TVCategoryDown(Me.TV_Category)
    End Sub

    ''' <summary>
    ''' Menu: sort treeview in last position
    ''' </summary>
    Private Sub Category_Last_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Last
        TVCategoryLast(Me.TV_Category)
    End Sub

    ''' <summary>
    ''' Menu: displaying a popup to sort asc
    ''' </summary>
    Private Sub Category_SortAsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bTarget As Boolean
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin(NamePluginGesFine, False)
        ' The sort order may change in the plugin form, so the tree is reloaded for the same side
        ' and expanded one level.
        oPlugin.OpenForm3(Nothing, IntPtr.Zero, Nothing)

        'Reloading the treeview
        If True.ToString = Me.TV_Category.Nodes(0).Name Then
            bTarget = True
        Else
            bTarget = False
        End If
        TVCategoryLoad(Me.TV_Category, bTarget)
        Treeview_Expand1Level(Me.TV_Category, 1)

    End Sub

    ''' <summary>
    ''' Menu: adding a category
    ''' </summary>
    Private Sub Menu_CategoryAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Adding a category
        TVCategoryAdd(Me.TV_Category)
    End Sub

    ''' <summary>
    ''' Menu: adding a subcategory
    ''' </summary>
    Private Sub Menu_CategorySubAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Adding a subcategory
        TVCategorySubAdd(Me.TV_Category)
    End Sub

    ''' <summary>
    ''' Menu: delete the category/subcategory
    ''' </summary>
    Private Sub Category_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryDelete(Me.TV_Category, BillBookVariable.bGlobalInProgress)
        ' After a delete or merge, the stored id may no longer exist. Category_Reinit clears it so
        ' it cannot be saved.
        Category_Reinit()
    End Sub

    ''' <summary>
    ''' Menu: merging 2 category/subcategory
    ''' </summary>
    Private Sub Category_Merge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryMerge(Me.TV_Category, BillBookVariable.bGlobalInProgress)
        Category_Reinit()
    End Sub

    ''' <summary>
    '''  Reinit textbox if category has been deleted by the user
    ''' </summary>
    Private Sub Category_Reinit()
        Try
            If Me.TV_Category.SelectedNode Is Nothing Then Exit Sub
            ' Only the side the tree is loaded for is checked. The other side's id is left as it
            ' is.
            If Me.TV_Category.Nodes(0).Name = Boolean.FalseString Then
                If siCategorySource > 0 Then
                    Dim oCatSource As Category
                    oCatSource = Get_SubCategoryData(Me.TV_Category, siCategorySource)
                    ' A returned iSubCategory of 0 means the stored id was not found in the tree.
                    ' The text and id are cleared, which blocks OK until a new category is chosen.
                    If oCatSource.iSubCategory = 0 Then
                        Me.TB_SelectedCategorySource.Text = String.Empty
                        siCategorySource = 0
                    End If
                End If

            Else
                If siCategoryTarget > 0 Then
                    Dim oCatTarget As Category = Get_SubCategoryData(Me.TV_Category, siCategoryTarget)
                    If oCatTarget.iSubCategory = 0 Then
                        Me.TB_SelectedCategoryTarget.Text = String.Empty
                        siCategoryTarget = 0
                    End If
                End If
            End If

        Catch Ex As Exception
            'Error
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, StringKeyApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
