' Runs a modal dialog that records a money transfer between two accounts as a pair of linked
' transactions: a negative amount on the source account and a positive amount, converted by date
' rates when the currencies differ, on the target account. Open wires the events, applies texts
' and layout, fills both account combos, shows the dialog and reports through its ByRef argument
' whether any transfer was saved. One category tree serves both sides: entering a category box
' reloads it for that side, and the root node's Name ("True" or "False") is read everywhere as the
' marker of which side is loaded. The chosen subcategory ids live in iIdCategoryS and
' iIdCategoryT. Button_OK validates, builds and runs the insert SQL, links the two new rows, then
' resets the inputs so further transfers can be entered before closing. bGlobalInProgress is
' raised around programmatic combo changes so their SelectedIndexChanged handlers skip their work.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface

Public Class F_TCT

#Region "Variable globale"

    ''' <summary>
    ''' Passed to Set_ScaleVariableForm in Set_HandlerDisplayStyle together with base values 730 and
    ''' 590, then read by Open as the initial size and by the Load handler as the minimum size, so
    ''' both reads come after that call.
    ''' </summary>
    Dim iWidthForm As Integer
    Dim iHeightForm As Integer
    ''' <summary>
    ''' Set True only after a successful insert in Button_OK and never set back, so it stays True
    ''' once any transfer has been saved during this showing; Open copies it to the caller after
    ''' ShowDialog returns.
    ''' </summary>
    Dim bFormTransfers_TransferAdd As Boolean = False
    ''' <summary>
    ''' Zero means no source subcategory is held: Button_OK refuses to save,
    ''' DefaultTextBoxTV_Category then looks up a default, and Verif_SubCategory and the reset after
    ''' a save put it back to zero.
    ''' </summary>
    Dim iIdCategoryS As Integer = 0 ' Note : Declare 0 because "IncrementValueALittleBitFromString" return always number different at 0 (is fine for Transfer and Archive)
    ''' <summary>
    ''' Same role as iIdCategoryS for the target side, written only when the category tree's root is
    ''' marked "True".
    ''' </summary>
    Dim iIdCategoryT As Integer = 0 ' Note : Declare 0 because "IncrementValueALittleBitFromString" return always number different at 0 (is fine for Transfer and Archive)

    ''' <summary>
    ''' Never assigned here; the caller sets it before Open, and both closing handlers pass it to
    ''' CloseFormTopMost.
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' The order matters: handlers are attached before the combos are filled, so the source combo's
    ''' SelectedIndexChanged can already run; Set_CurrencyAccount is then called explicitly so the
    ''' currency label and source categories are set even if no event fired. The ByRef flag is only
    ''' written once the modal dialog has closed.
    ''' </summary>
    Public Sub Open(ByVal strAccount As AccountHolder, ByRef bTransfersAdd As Boolean)

        Try

            'Track opening form
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_strPlugInBook), c_strPublicClass, c_strPrivateSubTrackFeature, New Object() {oRM.GetString(c_strIdText11650), True})

            'Set the handlers of the controls
            Set_HandlerControls()

            'Set UI language (text) selection
            Set_HandlerLanguage(Me)

            'Set display style of the form
            Set_HandlerDisplayStyle(Me)

            'Load the accounts in the ComboBox
            Get_AccountCombo(CB_AccountSource, c_strComboTableAccount, False, strAccount.iIdAccount, False, False, False, bGlobalInProgress, False) ' Load CB_Account and re-select with parameters strCurrentIdAccount
            ' The target combo is filled from a separate DataSet table with no account
            ' preselected; both tables are removed again in the FormClosed handler.
            Get_AccountCombo(CB_AccountTarget, c_strComboTableAccountwithoutSelection, False, 0, False, False, False, bGlobalInProgress, False)

            ' The flag makes CB_Account_Target_SelectedIndexChanged skip its category loading
            ' while the target is cleared, so the tree keeps the source categories loaded by the
            ' first combo fill.
            bGlobalInProgress = True
            CB_AccountTarget.SelectedIndex = -1
            bGlobalInProgress = False

            'Set the currency of the source account
            Set_CurrencyAccount()

            'Initialise DateReal Of the Transfer
            Me.DTP_DateReal.Value = Date.Today

            'Windows size Minimum
            Me.Size = New Size(iWidthForm, iHeightForm)

            'Prepare label control used to format pattern to display Data
            Me.L_LastData.Text = oRM.GetString(c_strIdText11993)

            'Showing
            Me.CB_AccountSource.Select()
            ' TopMost is turned off again in the Shown handler, which brings the dialog to the
            ' front once without keeping it above other windows.
            Me.TopMost = True
            ' Blocks until the form closes; OK does not close it, so several transfers can be
            ' saved in one showing.
            Me.ShowDialog()
            bTransfersAdd = bFormTransfers_TransferAdd

        Catch ex As Exception
            ' Clears the flag in case the exception came between raising and lowering it,
            ' otherwise every later combo change would stay ignored.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Events"

    'On form
    Private Sub Set_HandlerControls()

        ' The Created check keeps handlers from being attached a second time if Open is called on
        ' a form whose window already exists, which would make each event run twice.
        Try
            'To preserve code of checking if form already created
            If Not Me.Created Then

                ' Form
                AddHandler Load, AddressOf Set_FormLoadControl
                ' Shown drops TopMost, FormClosing and FormClosed hand the parent handle to
                ' CloseFormTopMost, and FormClosed also removes the combo tables.
                AddHandler Shown, AddressOf Set_FormShownControl
                AddHandler FormClosing, AddressOf Set_FormClosingControl 'Event to close Topmost FORM
                AddHandler FormClosed, AddressOf Set_FormClosedControl 'Event to close Topmost FORM    
                ' OK saves a transfer and keeps the dialog open; Cancel is the only button that
                ' closes it.
                AddHandler OK.Click, AddressOf Button_OK
                AddHandler Cancel.Click, AddressOf Button_Cancel

                ' The source combo drives the currency label, the source default category and,
                ' through NUD_Amount_ValueChanged, the amount's decimals.
                AddHandler CB_AccountSource.SelectedIndexChanged, AddressOf CB_Account_Source_SelectedIndexChanged
                ' Both combos use a KeyDown handler and the reference, date and tree use KeyPress
                ' handlers, each turning Enter into a move to the next control.
                AddHandler CB_AccountSource.KeyDown, AddressOf Set_KeyDown_Control
                AddHandler CB_AccountTarget.SelectedIndexChanged, AddressOf CB_Account_Target_SelectedIndexChanged
                AddHandler CB_AccountTarget.KeyDown, AddressOf Set_KeyDownControl

                AddHandler MTB_Reference.KeyPress, AddressOf Set_KeyPress_Control
                AddHandler DTP_DateReal.KeyPress, AddressOf DTP_DateReal_KeyPress

                ' Each value change reformats the amount with the source account's decimal
                ' settings.
                AddHandler NUD_Amount.ValueChanged, AddressOf NUD_Amount_ValueChanged
                AddHandler NUD_Amount.KeyPress, AddressOf NUD_Amount_KeyPress
                AddHandler NUD_Amount.KeyDown, AddressOf NUD_Amount_KeyDown
                AddHandler NUD_Amount.Enter, AddressOf NUD_Amount_Enter

                ' Entering either category text box loads the tree for that side and reselects its
                ' stored or default subcategory.
                AddHandler TB_SelectedCategorySource.Enter, AddressOf TB_SelectedCategorySource_Enter
                AddHandler TB_SelectedCategoryTarget.Enter, AddressOf TB_SelectedCategoryTarget_Enter

                AddHandler TV_Category.KeyPress, AddressOf TV_Category_KeyPress
                ' Single selection only goes to the shared TVCategoryAfterSelect; a double-click
                ' on a subcategory is what commits it to the side currently shown.
                AddHandler TV_Category.AfterSelect, AddressOf TreeViewCategory_AfterSelect
                AddHandler TV_Category.DoubleClick, AddressOf TreeViewCategory_DoubleClick
                AddHandler TV_Category.NodeMouseClick, AddressOf TreeViewCategory_NodeMouseClick

                ' Hovering the category toolbar focuses the tree so the toolbar commands have a
                ' node to act on.
                AddHandler Tool_Category.MouseHover, AddressOf Tool_Category_Hover
                AddHandler Btn_CategoryExpand.Click, AddressOf Btn_CategoryExpand_Click
                AddHandler Btn_CategoryCollapse.Click, AddressOf Btn_CategoryCollapse_Click
                AddHandler Btn_CategoryAdd.Click, AddressOf CategoryAdd_Click
                AddHandler Btn_CategorySubAdd.Click, AddressOf CategorySubAdd_Click
                AddHandler Btn_CategoryModify.Click, AddressOf CategoryModify_Click
                AddHandler Btn_CategoryDown.Click, AddressOf CategoryDown_Click
                AddHandler Btn_CategoryUp.Click, AddressOf CategoryUp_Click

                ' The context menu repeats the toolbar commands and adds first, last, sort, delete
                ' and merge; delete and merge are followed by Verif_SubCategory.
                AddHandler TSMI_CategoryModify.Click, AddressOf TSMI_CategoryModify_Click
                AddHandler TSMI_CategoryCollapse.Click, AddressOf TSMI_CategoryCollapse_Click
                AddHandler TSMI_CategoryExpand.Click, AddressOf TSMI_CategoryExpand_Click
                AddHandler TSMI_CategoryFirst.Click, AddressOf TSMI_CategoryFirst_Click
                AddHandler TSMI_CategoryUp.Click, AddressOf TSMI_CategoryUp_Click
                AddHandler TSMI_CategoryDown.Click, AddressOf TSMI_CategoryDown_Click
                AddHandler TSMI_CategoryLast.Click, AddressOf TSMI_CategoryLast_Click
                AddHandler TSMI_CategorySortAsc.Click, AddressOf TSMI_CategorySortAsc_Click
                AddHandler TSMI_CategoryAdd.Click, AddressOf TSMI_CategoryAdd_Click
                AddHandler TSMI_CategorySubAdd.Click, AddressOf TSMI_CategorySubAdd_Click
                AddHandler TSMI_CategoryDelete.Click, AddressOf TSMI_CategoryDelete_Click
                AddHandler TSMI_CategoryMerge.Click, AddressOf TSMI_CategoryMerge_Click

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Takes the form as a parameter though Open always passes Me; any exception makes it return
    ''' False with no message, leaving the remaining captions at their designer values, and Open
    ''' ignores the result.
    ''' </summary>
    Private Function Set_HandlerLanguage(ByVal oForm As F_TCT) As Boolean

        Try

            oForm.Text = oRM.GetString(c_strIdText13690)

            'Label
            oForm.L_AccountSource.Text = oRM.GetString(c_strIdText13501)
            oForm.L_SelectedCategorySource.Text = oRM.GetString(c_strIdText13504)
            oForm.L_AccountTarget.Text = oRM.GetString(c_strIdText13502)
            oForm.L_SelectedCategoryTarget.Text = oRM.GetString(c_strIdText13503)
            oForm.L_DateReal.Text = oRM.GetString(c_strIdText13507)
            oForm.L_Cheque.Text = oRM.GetString(c_strIdText13511)
            oForm.L_Date.Text = oRM.GetString(c_strIdText13495)
            oForm.L_Amount.Text = oRM.GetString(c_strIdText13508)
            oForm.L_Notes.Text = oRM.GetString(c_strIdText13550)
            oForm.L_Category.Text = oRM.GetString(c_strIdText13500)
            oForm.L_Last.Text = oRM.GetString(c_strIdText13795)

            ' OK & Cancel Button
            oForm.OK.Text = c_strBtnPrefix & oRM.GetString(c_strIdBtnOK)
            ' Both buttons get the c_strBtnPrefix prefix before the resource text.
            oForm.Cancel.Text = c_strBtnPrefix & oRM.GetString(c_strIdText13205)

            'Tool_Category
            oForm.Btn_CategoryExpand.Text = oRM.GetString(c_strIdText13207)
            oForm.Btn_CategoryCollapse.Text = oRM.GetString(c_strIdText13208)
            oForm.Btn_CategoryAdd.Text = oRM.GetString(c_strIdText13505)
            oForm.Btn_CategorySubAdd.Text = oRM.GetString(c_strIdText13506)
            oForm.Btn_CategoryModify.Text = oRM.GetString(c_strIdText13001)
            oForm.Btn_CategoryDown.Text = oRM.GetString(c_strIdText13002)
            oForm.Btn_CategoryUp.Text = oRM.GetString(c_strIdText13003)

            'Right click of mouse for Category
            oForm.TSMI_CategoryModify.Text = oRM.GetString(c_strIdText13001)
            oForm.TSMI_CategoryCollapse.Text = oRM.GetString(c_strIdText13208)
            oForm.TSMI_CategoryExpand.Text = oRM.GetString(c_strIdText13207)
            oForm.TSMI_CategoryFirst.Text = oRM.GetString(c_strIdText13000)
            oForm.TSMI_CategoryUp.Text = oRM.GetString(c_strIdText13003)
            oForm.TSMI_CategoryDown.Text = oRM.GetString(c_strIdText13002)
            oForm.TSMI_CategoryLast.Text = oRM.GetString(c_strIdText13004)
            oForm.TSMI_CategoryAdd.Text = oRM.GetString(c_strIdText13505)
            oForm.TSMI_CategorySubAdd.Text = oRM.GetString(c_strIdText13506)
            oForm.TSMI_CategoryDelete.Text = oRM.GetString(c_strIdText13549)
            oForm.TSMI_CategoryMerge.Text = oRM.GetString(c_strIdText13005)
            oForm.TSMI_CategorySortAsc.Text = oRM.GetString(c_strIdText13006)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The steps run in a fixed order: fonts first, then Set_ScalePanel over all controls, then
    ''' Set_ScaleVariableForm for the form size, and only then the anchors and the notes height,
    ''' which depend on scaled positions. Like the language function it returns False silently on
    ''' error.
    ''' </summary>
    Private Function Set_HandlerDisplayStyle(ByVal oForm As F_TCT) As Boolean

        Try

            'Set Icon Form
            oForm.Icon = oIconLogoGesFine

            'Add ImageList in TreeView
            oForm.TV_Category.ImageList = oIcon.ImageList_cat

            'Standard Font
            oForm.Font = oFontMain

            'Choose the row to 58% of width
            oForm.SplitContainer2.SplitterDistance = CInt(oForm.SplitContainer2.Width / 10 * 5.8)

            'Traversing all controls on the form. For all controls in the resizable area.
            Set_ScalePanel(oForm, oForm.Controls, Nothing)

            'Initialise new coordonate Form if sreen resolution 1024*768
            Set_ScaleVariableForm(oForm, 730, 590, iWidthForm, iHeightForm)

            'For ComboBox, Taille and Location must be determined AFTER the appearance of Fonts dimensions.
            CB_AccountSource.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            ' Account combos and category boxes stretch with the form width, while reference,
            ' date, amount and currency stay pinned to the right edge.
            TB_SelectedCategorySource.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            CB_AccountTarget.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            TB_SelectedCategoryTarget.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            MTB_Reference.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            L_DateReal.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            DTP_DateReal.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            NUD_Amount.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            L_Currency.Anchor = AnchorStyles.Top Or AnchorStyles.Right

            'Notes fill the bottom of the panel
            oForm.TB_Notes.Height = oForm.SplitContainer2.Panel1.Height - oForm.TB_Notes.Location.Y - CInt(6 * oForm.CurrentAutoScaleDimensions.Height / 13)
            ' The height above fills Panel1 down to a margin scaled by the font: with a
            ' CurrentAutoScaleDimensions height of 13 the margin is 6 pixels, with 26 it is 12.
            ' Anchoring on all four sides after that keeps the box growing with the form.
            oForm.TB_Notes.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

            'Set the correct height for Last Data in components.
            oForm.SplitContainer1.Panel2MinSize = LastDataHeightPanelScale

            'Apply specific font Bold for TextBox or ComboBox
            oForm.CB_AccountSource.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' Every control gets its own new Font built from oFontMain, with Bold added to the
            ' main style by Set_FontStyleAddOnly rather than replacing it.
            oForm.CB_AccountTarget.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TB_SelectedCategorySource.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TB_SelectedCategoryTarget.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.MTB_Reference.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.DTP_DateReal.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.NUD_Amount.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' Amount and currency use the debit color because the amount typed is the amount
            ' leaving the source account.
            oForm.L_Currency.ForeColor = GesFineColor.ColorTextDebit

            'TextBox Color
            oForm.NUD_Amount.ForeColor = GesFineColor.ColorTextDebit
            ' Source and target category boxes are shaded like disabled controls and colored debit
            ' and credit, matching the sign of the leg each one feeds.
            oForm.TB_SelectedCategorySource.BackColor = SystemColors.Control
            oForm.TB_SelectedCategoryTarget.BackColor = SystemColors.Control
            oForm.TB_SelectedCategorySource.ForeColor = GesFineColor.ColorTextDebit
            oForm.TB_SelectedCategoryTarget.ForeColor = GesFineColor.ColorTextCredit

            'LastData
            oForm.L_LastData.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            'Toolbar_Action
            oForm.Btn_CategoryAdd.Image = oIcon.ImageList_generic.Images(c_iIconToolAdd)
            ' The toolbar Up and Down buttons take the nav list's top and bottom icons; first and
            ' last only exist in the context menu.
            oForm.Btn_CategorySubAdd.Image = oIcon.ImageList_generic.Images(c_iIconToolSubAdd)
            oForm.Btn_CategoryModify.Image = oIcon.ImageList_generic.Images(c_iIconToolEdit)
            oForm.Btn_CategoryUp.Image = oIcon.ImageList_nav.Images(c_iIconToolTop)
            oForm.Btn_CategoryDown.Image = oIcon.ImageList_nav.Images(c_iIconToolBottom)
            oForm.Btn_CategoryExpand.Image = oIcon.ImageList_generic.Images(c_iIconToolShow)
            oForm.Btn_CategoryCollapse.Image = oIcon.ImageList_generic.Images(c_iIconToolHide)

            ' Custom menu
            oForm.TSMI_CategoryAdd.Image = oIcon.ImageList_generic.Images(c_iIconToolAdd)
            oForm.TSMI_CategorySubAdd.Image = oIcon.ImageList_generic.Images(c_iIconToolSubAdd)
            oForm.TSMI_CategoryDelete.Image = oIcon.ImageList_generic.Images(c_iIconToolDelete)
            oForm.TSMI_CategoryModify.Image = oIcon.ImageList_generic.Images(c_iIconToolEdit)
            oForm.TSMI_CategoryExpand.Image = oIcon.ImageList_generic.Images(c_iIconToolShow)
            oForm.TSMI_CategoryCollapse.Image = oIcon.ImageList_generic.Images(c_iIconToolHide)
            oForm.TSMI_CategoryFirst.Image = oIcon.ImageList_nav.Images(c_iIconToolBefore)
            oForm.TSMI_CategoryUp.Image = oIcon.ImageList_nav.Images(c_iIconToolTop)
            oForm.TSMI_CategoryDown.Image = oIcon.ImageList_nav.Images(c_iIconToolBottom)
            oForm.TSMI_CategoryLast.Image = oIcon.ImageList_nav.Images(c_iIconToolAfter)

            'Set the backcolor colors of TreeView controls
            oForm.TV_Category.BackColor = GesFineColor.ColorBack

            ' Reaching here means every style step ran; the result is not checked by Open.
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs when the form first loads, after Set_HandlerDisplayStyle has set iWidthForm and
    ''' iHeightForm, so the minimum size uses the scaled values; it then draws the separator lines,
    ''' sets the help namespace from the XML reference and asks the book plugin to add its currency
    ''' components.
    ''' </summary>
    Private Sub Set_FormLoadControl(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Initialise size of the form
            Me.MinimumSize = New Size(iWidthForm, iHeightForm)

            'Set Line (and his background) around Component in Panel1
            Add_ShapeLine(Me, Me.SplitContainer2.Panel1, New Integer() {219, 276, 340}, 6, 386)

            'Help Provider Namespace
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, c_strIdGesFineManual, String.Empty)

            'Add composant of Devise Money from plugin more before combobox filled
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_strPlugInBook), c_strPublicClass, c_strPrivateSubAddComponentInUiLoad, New Object() {True})

        Catch ex As Exception
            ' Any failure here, including a plugin call, only shows the message and stack; loading
            ' continues.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the dialog is on screen; from here on it behaves as a normal non-topmost window.
    ''' </summary>
    Private Sub Set_FormShownControl(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TopMost = False
        TV_Category.LabelEdit = True ' Needed to set to true to enable the label edition at Runtime
        TV_Category.LabelEdit = False ' Needed to set to false to disable edition between each click.
    End Sub

    ''' <summary>
    ''' The FormClosing handler passes True and the FormClosed handler passes False to the same
    ''' CloseFormTopMost helper with the parent handle.
    ''' </summary>
    Private Sub Set_FormClosingControl(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Set_FormClosedControl(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        ' Besides the top-most handling, the DataSet loses the two account tables filled by Open,
        ' so they do not stay in the shared DataSet after the dialog closes.
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            'Remove Table in DataSet that are not required for Master form
            If Not oDataSetMain Is Nothing Then
                ' A missing table name yields Nothing from the collection indexer, so each table
                ' is checked before Remove and a second close does not throw.
                If Not oDataSetMain.Tables(c_strComboTableAccount) Is Nothing Then
                    oDataSetMain.Tables.Remove(c_strComboTableAccount)
                End If
                If Not oDataSetMain.Tables(c_strComboTableAccountwithoutSelection) Is Nothing Then
                    oDataSetMain.Tables.Remove(c_strComboTableAccountwithoutSelection)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Flow: mandatory checks, same-account check, optional date-compare report, currency rates,
    ''' building both insert statements, one execution, reading back the new ids, linking the two
    ''' rows, optional cache rows, paid-account updates, the last-data summary and the reset. Each
    ''' refusal shows a message and returns to the form; the plugin component call near the end runs
    ''' whatever the outcome, unless an exception jumped to the catch.
    ''' </summary>
    Private Sub Button_OK(ByVal sender As Object, ByVal e As EventArgs)

        Dim oAmountEx, oTransferAmountEx As Decimal
        Dim iIncrementa, iIncrementb As Integer
        Dim bExplainUpDateLast, bValidated As Boolean
        Dim dtDateReal As DateTime
        Dim stLastCurrencySource As String
        Dim iIdLastAccountSource As Integer
        Dim stLastCurrencyTarget As String
        Dim iIdLastAccountTarget As Integer
        Dim oAccountSource As AccountHolder
        Dim oAccountCompare As AccountHolder
        Dim stExplainUpDateDetailLastSource, stExplainUpDateDetailLastTarget As String
        Dim bExplainUpDateLastSource, bExplainUpDateLastTarget As Boolean
        ' oValue1 holds the target currency rate and oValue2 the source currency rate at the
        ' transfer date; both stay zero when the two currencies match.
        Dim oValue1, oValue2 As Decimal
        Dim stChequeFormated As String
        ' One Transaction variable serves both legs: for the target leg only archive flag,
        ' account, kind, amount, third party and category are overwritten, so dates, reference,
        ' note and link kind carry over from the source leg.
        Dim oCHTchequeinputSource As Transaction
        Dim stSQL As String
        ' Declared as Object so it can hold DBNull.Value when no reference is typed, or the
        ' trimmed reference text, for the cache rows added after the insert.
        Dim stCHQNOnexistant As Object
        Dim iIdTransactionS As Integer
        Dim iIdParentTransaction As Integer
        Dim iYearArchiveCurrentBankAccount, iYearArchiveTargetBankAccount As Integer
        Dim dtDateToArchive As DateTime
        Dim bArchived As Boolean
        Dim oAccountTarget As AccountHolder
        Dim stError As String

        ' Saving needs both accounts selected, a date, a non-zero amount, both category texts and
        ' both category ids non-zero; any one missing gives the mandatory-fields message and
        ' nothing is written.
        Try

            'Track click OK
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_strPlugInBook), c_strPublicClass, c_strPrivateSubTrackFeature, New Object() {oRM.GetString(c_strIdText11650), True})

            'Check if all mandatory Fields are good
            If CB_AccountSource.SelectedIndex >= 0 AndAlso CB_AccountTarget.SelectedIndex >= 0 AndAlso Not DTP_DateReal.Value = Date.MinValue AndAlso Not NUD_Amount.Value = 0 AndAlso Not TB_SelectedCategorySource.Text = String.Empty AndAlso Not TB_SelectedCategoryTarget.Text = String.Empty AndAlso Not iIdCategoryS = 0 AndAlso Not iIdCategoryT = 0 Then

                'Check if we try to transfer vers same account
                If CInt(CB_AccountSource.SelectedValue) = CInt(CB_AccountTarget.SelectedValue) Then
                    ' Accounts are compared by their SelectedValue ids, so two entries pointing to
                    ' the same account are also refused.
                    oMsg.ShowDialog(oRM.GetString(c_strIdText13751), oRM.GetString(c_strIdText13564), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    'Account Source
                    oAccountSource = Get_AccountData(CInt(CB_AccountSource.SelectedValue))

                    'File the Currency of the Source Account
                    stLastCurrencySource = oAccountSource.stCurrency
                    ' The ids used from here on come from the loaded account records, not from the
                    ' combos.
                    iIdLastAccountSource = oAccountSource.iIdAccount

                    'Account Target
                    oAccountTarget = Get_AccountData(CInt(CB_AccountTarget.SelectedValue))

                    'File the Currency of the Target Account
                    stLastCurrencyTarget = oAccountTarget.stCurrency
                    iIdLastAccountTarget = oAccountTarget.iIdAccount

                    'Stock variables to decide if last data compare need to be showed
                    dtDateReal = DTP_DateReal.Value.Date
                    ' Each account is checked against the transfer date; a False from either
                    ' result is meant to show the report below.
                    bExplainUpDateLastSource = Ctrl_DateTCInfDateCompare(oAccountSource, dtDateReal)
                    bExplainUpDateLastTarget = Ctrl_DateTCInfDateCompare(oAccountTarget, dtDateReal)
                    bExplainUpDateLast = Get_BooleanOrFalse(bExplainUpDateLastSource, bExplainUpDateLastTarget)

                    'Show to the user report of date compare <
                    bValidated = True
                    If Not bExplainUpDateLast Then

                        'Test Origin of report to show
                        If Not bExplainUpDateLastSource AndAlso Not bExplainUpDateLastTarget Then
                            ' With both results False, the report names the account whose
                            ' oValidatedCheckDate is later or equal (the source on a tie); with
                            ' one False, that account; otherwise the target.
                            If oAccountSource.oValidatedCheckDate >= oAccountTarget.oValidatedCheckDate Then
                                oAccountCompare = oAccountSource
                            Else
                                oAccountCompare = oAccountTarget
                            End If
                        ElseIf Not bExplainUpDateLastSource Then
                            oAccountCompare = oAccountSource
                        Else
                            oAccountCompare = oAccountTarget
                        End If

                        ' Both texts name only the chosen account, in upper case, through the
                        ' resource format strings.
                        stExplainUpDateDetailLastSource = String.Format(oRM.GetString(c_strIdText13818), oAccountCompare.stNameDecrypted.ToUpper) & Environment.NewLine & Environment.NewLine & oRM.GetString(c_strIdText13520)
                        stExplainUpDateDetailLastTarget = String.Format(oRM.GetString(c_strIdText13819), oAccountCompare.stNameDecrypted.ToUpper)

                        'Show Form with Update information, cancel transfer if not accepted
                        bValidated = Ctrl_DateTCInfDateCompareReport(oAccountCompare, dtDateReal, stExplainUpDateDetailLastSource, stExplainUpDateDetailLastTarget, oRM.GetString(c_strIdText13820))

                    End If

                    ' A refusal in the report leaves bValidated False and the transfer is dropped
                    ' without another message.
                    If bValidated Then

                        'Get TC to Transfer is Validate
                        bValidated = True

                        'Init if Transfer is different Currrency (Source Currency <> Target Currency)
                        If Not stLastCurrencyTarget = stLastCurrencySource Then 'Currency

                            'Set variable
                            oValue2 = Get_CurrencyDateValueData(stLastCurrencySource, DTP_DateReal.Value) 'Cours de Conversion='Devise Source'
                            ' Rates are read for the transfer date for the source and target
                            ' currency; a missing rate shows up as zero.
                            oValue1 = Get_CurrencyDateValueData(stLastCurrencyTarget, DTP_DateReal.Value) 'Cours de Conversion='Devise Cible'

                            ' A zero rate asks Yes/No with No as default: No cancels the transfer,
                            ' Yes saves it with the target amount left unconverted, since the
                            ' conversion below needs both rates non-zero.
                            If oValue2 = 0 OrElse oValue1 = 0 Then
                                If oMsg.ShowDialog(oRM.GetString(c_strIdText13779), oRM.GetString(c_strIdText13564), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_strPlugInBook), c_strPublicClass, c_strPrivateSubTrackFeature, New Object() {oRM.GetString(c_strIdText11650), True})
                                    bValidated = False
                                End If
                            End If

                        End If

                        If bValidated Then

                            'Init for Transfer Source
                            oAmountEx = Math.Abs(NUD_Amount.Value) * (-1)    ' Value is signed negative for Transfer Source
                            oTransferAmountEx = Math.Abs(NUD_Amount.Value)    ' Value is signed positive for Transfer Target

                            'Convert the amount in the currency of the target account
                            If Not stLastCurrencyTarget = stLastCurrencySource AndAlso Not oValue2 = 0 AndAlso Not oValue1 = 0 Then
                                ' Example: 100 typed, source rate 2, target rate 3 gives 100 × 3 /
                                ' 2 = 150 on the target, rounded to the target account's
                                ' iNbDecimalMax decimals.
                                oTransferAmountEx = Math.Round(oTransferAmountEx * oValue1 / oValue2, oAccountTarget.iNbDecimalMax)
                            End If

                            'Initialise Variable for Transfers for ThirdParty (ThirdPartyNamePayIn and Payout)
                            CtrlAdd_ThirdParty(iIdLastAccountTarget, CB_AccountSource.Text, True, iIncrementa)
                            CtrlAdd_ThirdParty(iIdLastAccountSource, CB_AccountTarget.Text, False, iIncrementb)
                            ' Defaults when no reference is typed: an empty cheque text on both
                            ' legs and DBNull in the cache row.
                            stChequeFormated = String.Empty
                            stCHQNOnexistant = DBNull.Value

                            'Keep the reference if the field is not empty
                            If Not MTB_Reference.Text.Trim = String.Empty Then
                                stChequeFormated = MTB_Reference.Text.Trim
                                stCHQNOnexistant = stChequeFormated
                            End If

                            'Initialise Linked Parent transaction Type
                            oCHTchequeinputSource = Nothing

                            'If dtDateReal  <= Account.dtLastDateArchived then DateReal
                            dtDateToArchive = Get_TCLastDateArchive(iIdLastAccountSource)
                            ' A leg is flagged archived when its year is not after the account's
                            ' last archive year and that archive year is before the current year.
                            ' Example: today in year N, last archive in N−2: a transfer dated N−2
                            ' or earlier is archived, one in N−1 is not. Date.MinValue means no
                            ' archive, so nothing is flagged.
                            bArchived = False
                            If Not dtDateToArchive = Date.MinValue Then
                                iYearArchiveCurrentBankAccount = dtDateToArchive.Year
                                If DTP_DateReal.Value.Year <= iYearArchiveCurrentBankAccount Then
                                    If iYearArchiveCurrentBankAccount < Date.Today.Year Then
                                        bArchived = True
                                    End If
                                End If
                            End If
                            oCHTchequeinputSource.bArchived = bArchived
                            oCHTchequeinputSource.bValidated = False
                            ' Value date equals the real date, both legs start unvalidated and
                            ' uncompared, and the link id is zero until the update below writes
                            ' it.
                            oCHTchequeinputSource.bCompared = False 'No need to put Checked, if the TC is willing to be transfer, she can ot be Compared Status
                            oCHTchequeinputSource.dDateCompared = Nothing
                            oCHTchequeinputSource.iIdAccount = iIdLastAccountSource
                            oCHTchequeinputSource.Kind = TCType.CT
                            oCHTchequeinputSource.dDateReal = DTP_DateReal.Value.Date
                            'Get next date value
                            oCHTchequeinputSource.dDateValue = DTP_DateReal.Value.Date
                            oCHTchequeinputSource.iIdCB = 0
                            oCHTchequeinputSource.iIdCH = 0
                            oCHTchequeinputSource.stChequeDecrypted = stChequeFormated
                            oCHTchequeinputSource.dcAmount = oAmountEx
                            oCHTchequeinputSource.iIdThirdParty = iIncrementb
                            oCHTchequeinputSource.iIdCategory = iIdCategoryS
                            ' The Transfert link kind is what the later link updates filter on,
                            ' together with the literal 2 in their SQL.
                            oCHTchequeinputSource.IdKind = TCLinkType.Transfert 'Add in TC the bit(s) to indicate the Parent like TRANSFERT
                            oCHTchequeinputSource.iIdLinkTransaction = 0
                            oCHTchequeinputSource.stLinkDecrypted = String.Empty
                            oCHTchequeinputSource.stNoteDecrypted = TB_Notes.Text.Trim

                            'Add transaction in DB
                            stSQL = Add_TransactionCurrent(oCHTchequeinputSource, False)

                            'If dtDateReal  <= Account.dtLastDateArchived then DateReal
                            dtDateToArchive = Get_TCLastDateArchive(iIdLastAccountTarget)
                            ' Add_TransactionCurrent with False only returned SQL text; nothing is
                            ' stored yet. The archive test is repeated with the target account's
                            ' own archive date.
                            bArchived = False
                            If Not dtDateToArchive = Date.MinValue Then
                                iYearArchiveTargetBankAccount = dtDateToArchive.Year
                                If DTP_DateReal.Value.Year <= iYearArchiveTargetBankAccount Then
                                    If iYearArchiveTargetBankAccount < Date.Today.Year Then
                                        bArchived = True
                                    End If
                                End If
                            End If

                            'Init oCHTchequeinputSource by new value
                            oCHTchequeinputSource.bArchived = bArchived
                            ' Only these fields change for the target leg; the amount is the
                            ' converted positive value and the category is the target subcategory.
                            oCHTchequeinputSource.iIdAccount = iIdLastAccountTarget
                            oCHTchequeinputSource.Kind = TCType.CT
                            oCHTchequeinputSource.dcAmount = oTransferAmountEx
                            oCHTchequeinputSource.iIdThirdParty = iIncrementa
                            oCHTchequeinputSource.iIdCategory = iIdCategoryT

                            ' Both insert statements are joined with a line break and sent to the
                            ' database in a single ExecuteSQLNonQuery call.
                            stSQL = stSQL & Environment.NewLine & Add_TransactionCurrent(oCHTchequeinputSource, False)

                            ' Filled by ExecuteSQLNonQuery on failure and shown in the SQL error
                            ' message below.
                            stError = String.Empty

                            ' Check if sql string not empty
                            If Not stSQL = String.Empty Then

                                ' Only success sets the result flag and continues; on failure the
                                ' form keeps its inputs so the user can retry.
                                If ExecuteSQLNonQuery(stSQL, oConnection, True, False, True, Nothing, stError) Then
                                    bFormTransfers_TransferAdd = True

                                    ' The highest id for the target account is taken as the target
                                    ' leg, inserted second, and the source leg is taken as that id
                                    ' minus one; the linking relies on the two inserts getting
                                    ' consecutive ids in that order.
                                    iIdTransactionS = Get_IdMaxTableNoInDataset(c_strTableCT, New Integer() {iIdLastAccountTarget}, New String() {c_strColIdAccount}, c_strComboColIdTransactionS, oConnection, oDataSetMain)

                                    'Link the two transactions of the transfer
                                    stSQL = c_strSqlUpdateLink & iIdTransactionS & c_strSqlWhereIdTransaction & iIdTransactionS - 1 & c_strSqlAndIdKind & 2 & c_strSqlEnd
                                    ' Example: target id 41 gives source id 40; the first
                                    ' statement writes 41 as the link of row 40, the second writes
                                    ' 40 as the link of row 41, each also filtered on link kind 2.
                                    stSQL = stSQL & Environment.NewLine & c_strSqlUpdateLink & iIdTransactionS - 1 & c_strSqlWhereIdTransaction & iIdTransactionS & c_strSqlAndIdKind & 2 & c_strSqlEnd

                                    ' The result of the link update is not checked and no error
                                    ' text is collected.
                                    ExecuteSQLNonQuery(stSQL, oConnection, True, True, False, Nothing, String.Empty)

                                    ' Cache rows are added only when a note or reference exists,
                                    ' one per leg with its id, account, the literal 10, the date,
                                    ' the reference or DBNull, and the note; AcceptChanges keeps
                                    ' them from being seen as pending changes.
                                    If Not TB_Notes.Text.Trim = String.Empty OrElse Not stChequeFormated = String.Empty Then
                                        oDataSetMain.Tables(c_strComboTableCT).Rows.Add(iIdTransactionS - 1, iIdLastAccountSource, 10, DTP_DateReal.Value.Date, stCHQNOnexistant, TB_Notes.Text.Trim)
                                        oDataSetMain.Tables(c_strComboTableCT).Rows.Add(iIdTransactionS, iIdLastAccountTarget, 10, DTP_DateReal.Value.Date, stCHQNOnexistant, TB_Notes.Text.Trim)
                                        oDataSetMain.Tables(c_strComboTableCT).AcceptChanges()
                                    End If

                                    'Get IdPlugInAccountBook
                                    iIdParentTransaction = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_strPlugInCurrencyConverter), c_strPlugInCurrencyConverterDll), c_strPublicClassCurrencyConverter, c_strPrivateFunctionGetIdPlugInAccountBook, Nothing))

                                    'Initialise data used from paid account classification
                                    If oAccountSource.Kind = AType.CreditLine OrElse oAccountSource.Kind = AType.XC Then
                                        ' Each side is checked on its own: a credit-line or
                                        ' AType.XC account paid by Payment gets its period values
                                        ' recomputed from today, so both calls run when both
                                        ' accounts qualify. The parent id is the plugin function's
                                        ' result passed through CInt.
                                        If oAccountSource.KindPaid = APaidType.Payment Then
                                            UpdatePaidAccountByPeriod(iIdParentTransaction, oAccountSource.iIdAccount, oAccountSource.iNbDecimalMax, oAccountSource.iNbMonthToDisplayTCP, oAccountSource.ValuePeriodByPeriod, oAccountSource.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                        End If
                                    End If

                                    'Initialise data used from paid account classification
                                    If oAccountTarget.Kind = AType.CreditLine OrElse oAccountTarget.Kind = AType.XC Then
                                        ' Same recomputation for the target account, using its own
                                        ' decimals, period settings and payment dates.
                                        If oAccountTarget.KindPaid = APaidType.Payment Then
                                            UpdatePaidAccountByPeriod(iIdParentTransaction, oAccountTarget.iIdAccount, oAccountTarget.iNbDecimalMax, oAccountTarget.iNbMonthToDisplayTCP, oAccountTarget.ValuePeriodByPeriod, oAccountTarget.PaymentDateByPeriod, Date.Today, System.Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                        End If
                                    End If

                                    'Print last data in Application
                                    L_LastData.Text = oRM.GetString(c_strIdText13501) & c_strIdText12001 & CB_AccountSource.Text & Environment.NewLine & _
                                    oRM.GetString(c_strIdText13502) & c_strIdText12001 & CB_AccountTarget.Text & Environment.NewLine & _
                                    oRM.GetString(c_strIdText13498) & SpaceEx(1) & FormatNumber_Transaction(Math.Abs(NUD_Amount.Value), oAccountSource.iNbDecimalMax, oAccountSource.iNbDecimalDisplay, True, False) & SpaceEx(1) & oAccountSource.stCurrency & SpaceEx(2) & oRM.GetString(c_strIdText13492) & SpaceEx(1) & oCHTchequeinputSource.dDateReal.ToShortDateString
                                    ' The summary shows the absolute typed amount in the source
                                    ' currency with source decimals, not the converted target
                                    ' amount, followed by the transfer date.
                                    Presentation_LastDataAdd(L_LastData)

                                    'Reset Form zone
                                    CB_AccountSource.SelectedIndex = -1
                                    ' Clearing the source combo finds no selection in
                                    ' Set_CurrencyAccount, but clearing the target combo runs
                                    ' DefaultTextBoxTV_Category(True), which can reload the tree
                                    ' and refill the target box; the clears below therefore must
                                    ' come after these two lines.
                                    CB_AccountTarget.SelectedIndex = -1
                                    MTB_Reference.Text = String.Empty
                                    NUD_Amount.Value = Decimal.Zero
                                    TB_Notes.Text = String.Empty
                                    ' Emptying the tree forces the next category box entry to
                                    ' reload it, because the side check needs at least one node.
                                    Me.TV_Category.Nodes.Clear()
                                    ' Zero ids make the next default lookup pick each side's
                                    ' default subcategory again.
                                    iIdCategoryS = 0
                                    iIdCategoryT = 0
                                    TB_SelectedCategorySource.Text = String.Empty
                                    TB_SelectedCategoryTarget.Text = String.Empty

                                    'Set focus to first TextBox
                                    Me.CB_AccountSource.Select()

                                Else
                                    'Show error of the query
                                    oMsg.ShowDialog(oRM.GetString(c_strIdText13895) & Environment.NewLine & Environment.NewLine & stError, c_strComboMessageBoxSqlErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                End If
                            End If
                        End If
                    End If
                End If

            Else
                'Mandatory fields are missing
                oMsg.ShowDialog(oRM.GetString(c_strIdText13750), oRM.GetString(c_strIdText13564), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'Add component of currency from plugin
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_strPlugInBook), c_strPublicClass, c_strPrivateSubAddComponentInUiLoad, New Object() {True})

        Catch ex As Exception
            ' Any exception ends the save at the point reached and only shows message and stack;
            ' rows already inserted stay in the database.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Closing runs the FormClosing and FormClosed handlers; the caller still learns of any
    ''' transfer saved earlier through the flag.
    ''' </summary>
    Private Sub Button_Cancel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing with no source selected; otherwise shows the source currency and loads the
    ''' source categories, selecting the stored or default source subcategory.
    ''' </summary>
    Private Sub Set_CurrencyAccount()

        Dim oAccountSource As AccountHolder

        Try

            If Not CB_AccountSource.SelectedIndex < 0 Then

                'Account Source
                oAccountSource = Get_AccountData(CInt(CB_AccountSource.SelectedValue))

                'Print the Currency Account
                L_Currency.Text = oAccountSource.stCurrency

                'Show the default category of the source account
                DefaultTextBoxTV_Category(False)

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Ignored while bGlobalInProgress is raised; otherwise refreshes currency and source
    ''' categories.
    ''' </summary>
    Private Sub CB_Account_Source_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not bGlobalInProgress Then
                'Set Currency
                Set_CurrencyAccount()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' Using Enter like tab key
    Private Sub Set_KeyDown_Control(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Both combo KeyDown handlers have the same body.
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Loading the target categories on each user change also updates the target box and
    ''' iIdCategoryT.
    ''' </summary>
    Private Sub CB_Account_Target_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not bGlobalInProgress Then
                'Show the default category of the target account
                DefaultTextBoxTV_Category(True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Set_KeyDownControl(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Enter in the reference box and in the date picker moves on like Tab.
    ''' </summary>
    Private Sub Set_KeyPress_Control(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub DTP_DateReal_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    'Set currency used for amount
    Private Sub NUD_Amount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim oAccountSource As AccountHolder

        'Set Format NumericUpDown for amount according to decimal number of the currency
        oAccountSource = Get_AccountData(CInt(CB_AccountSource.SelectedValue))
        ' Re-reads the selected source account on every change and reapplies its maximum and
        ' displayed decimals, passing bGlobalInProgress along.
        NUD_Format_Transaction(Me.NUD_Amount, oAccountSource.iNbDecimalMax, oAccountSource.iNbDecimalDisplay, bGlobalInProgress)

    End Sub

    'Set decimal separator key press to "," just for visuality
    Private Sub NUD_Amount_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Handled by NUD_KeyDecimalSeparator, which works on the sender and the key event.
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    ' Using Enter like tab key
    Private Sub NUD_Amount_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try

            ' After the generic Enter handling, Enter moves focus to SplitContainer1.Panel2
            ' instead of following the tab order.
            NUD_KeyEnterToTab(e)

            'Change path with parameters below
            If e.KeyCode = Keys.Enter Then
                SplitContainer1.Panel2.Select()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Select the numeric up down value when give focus
    Private Sub NUD_Amount_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' Selects the amount text on entry, with the Transfer form type.
        NUD_Select(Me.NUD_Amount, FormType.Transfer)
    End Sub

    'Show in TextBox Fromcategorie or TargetCategory the IDCategory selected in TreeView
    Private Sub DefaultTextBoxTV_Category(ByVal bTextBoxTarget As Boolean)

        ' The tree's root Name is read as the side marker. Example: the tree shows source
        ' categories (root "False") and the user enters the target box: "True" differs, so the
        ' tree is reloaded for the target. The same side entered again skips the reload and keeps
        ' expansion state.
        Dim bLoadCategory As Boolean
        Dim iIdCategoryg0 As Integer
        Dim iIdCategoryToAssign As Integer

        Try

            'Initilise LoadFeature
            bLoadCategory = True
            If TV_Category.Nodes.Count > 0 AndAlso bTextBoxTarget.ToString = TV_Category.Nodes(0).Name Then
                bLoadCategory = False
            End If

            'Load the treeview category of the source or target account
            If bLoadCategory Then
                If bTextBoxTarget = False Then
                    TVCategoryLoad(TV_Category, False) 'Load CT_TreeView for source account
                Else
                    TVCategoryLoad(TV_Category, True) 'Load CT_TreeView for target account
                End If
            End If

            'Initialise data used from default Category memorise
            If bTextBoxTarget = False Then
                If iIdCategoryS = 0 Then
                    ' No stored source id: the default comes from Get_IdSubCategoryFromG with the
                    ' literal 3; the target side uses 4.
                    iIdCategoryToAssign = Get_IdSubCategoryFromG(3)
                Else
                    ' A stored id is reselected, so going back and forth between the boxes keeps
                    ' the user's choice.
                    iIdCategoryToAssign = iIdCategoryS
                End If
            Else
                If iIdCategoryT = 0 Then
                    iIdCategoryToAssign = Get_IdSubCategoryFromG(4)
                Else
                    iIdCategoryToAssign = iIdCategoryT
                End If
            End If

            'Get subcategory object to use iIdCategoryg0 in it
            iIdCategoryg0 = Get_SubCategoryData(TV_Category, iIdCategoryToAssign).iCategory

            'Get IdSubCategory and not IdCategory (use for wording target/source)
            If TV_Category.Nodes(0).Nodes.Item(iIdCategoryg0.ToString) IsNot Nothing Then

                'Selectionne the good level
                TV_Category.SelectedNode = TV_Category.Nodes(0).Nodes.Item(iIdCategoryg0.ToString).Nodes.Item(iIdCategoryToAssign.ToString)

                'Show the category
                TV_Category.SelectedNode.Parent.Expand()
                TV_Category.SelectedNode.EnsureVisible()

                'Show to the user default Category
                If TV_Category.Nodes(0).Name = Boolean.FalseString Then
                    ' The box text is parent name, the c_strIdText13494 separator and subcategory
                    ' name, each joined by one space.
                    TB_SelectedCategorySource.Text = TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & c_strIdText13494 & SpaceEx(1) & TV_Category.SelectedNode.Text
                    iIdCategoryS = iIdCategoryToAssign
                Else
                    TB_SelectedCategoryTarget.Text = TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & c_strIdText13494 & SpaceEx(1) & TV_Category.SelectedNode.Text
                    iIdCategoryT = iIdCategoryToAssign
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub TB_SelectedCategorySource_Enter(ByVal sender As Object, ByVal e As EventArgs)
        DefaultTextBoxTV_Category(False)
    End Sub

    Private Sub TB_SelectedCategoryTarget_Enter(ByVal sender As Object, ByVal e As EventArgs)
        DefaultTextBoxTV_Category(True)
    End Sub

    ''' <summary>
    ''' Single selection does not change the stored ids; only DoubleClick and the default lookup
    ''' write them.
    ''' </summary>
    Private Sub TreeViewCategory_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs)
        TVCategoryAfterSelect(e)
    End Sub

    ''' <summary>
    ''' Only a node whose Category tag has iLevel 2 is committed, as the subcategory of the side
    ''' marked on the root; the box text has the same format as in DefaultTextBoxTV_Category.
    ''' </summary>
    Private Sub TreeViewCategory_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)

        Dim oCategory As Category
        Dim CategoryReturn As Category = Nothing

        Try

            If Not TV_Category.SelectedNode Is Nothing Then

                'Categorie data
                oCategory = If(TV_Category.SelectedNode.Tag Is Nothing, CategoryReturn, CType(TV_Category.SelectedNode.Tag, Category))

                'Save information only if the node is a subcategory
                If oCategory.iLevel = 2 Then

                    'Initialise source and target CategorySelected and TextBox
                    If TV_Category.Nodes(0).Name = Boolean.FalseString Then
                        TB_SelectedCategorySource.Text = TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & c_strIdText13494 & SpaceEx(1) & TV_Category.SelectedNode.Text
                        ' The id stored is the tag's iSubCategory, which Button_OK later writes on
                        ' that side's leg.
                        iIdCategoryS = oCategory.iSubCategory
                    Else
                        TB_SelectedCategoryTarget.Text = TV_Category.SelectedNode.Parent.Text & SpaceEx(1) & c_strIdText13494 & SpaceEx(1) & TV_Category.SelectedNode.Text
                        iIdCategoryT = oCategory.iSubCategory
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TV_Category_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' A right click on a node also selects it, so the context menu acts on the clicked node rather
    ''' than the previous selection.
    ''' </summary>
    Private Sub TreeViewCategory_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            'Good selection if we right click of the mouse on a node
            If e.Button = Windows.Forms.MouseButtons.Right Then
                TV_Category.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Tool_Category_Hover(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'Traps Focus glass
            Me.TV_Category.Focus()
            ' With nothing selected, the root is selected so toolbar commands have a target; an
            ' empty tree is left alone.
            If TV_Category.SelectedNode Is Nothing AndAlso TV_Category.Nodes.Count > 0 Then
                TV_Category.SelectedNode = TV_Category.Nodes(0)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Expand of 1 Level
    Private Sub CategoryExpand_Click()
        ' Takes no event arguments so toolbar and context menu handlers can share it; both expand
        ' and collapse use depth 1.
        Treeview_Expand1Level(TV_Category, 1)
    End Sub

    'Collapse of 1 Level
    Private Sub CategoryCollapse_Click()
        Treeview_Collapse1Level(TV_Category, 1)
    End Sub

    Private Sub CategoryAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The toolbar add and subadd buttons and the menu items all end in the same TVCategoryAdd
        ' and TVCategorySubAdd helpers.
        TVCategoryAdd(TV_Category)
    End Sub

    Private Sub CategorySubAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVCategorySubAdd(TV_Category)
    End Sub

    Private Sub CategoryModify_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' With no node selected nothing happens; otherwise TVCategoryModifyEnter receives the text
        ' box and stored id of the side on the root marker, so a rename can reach that side's
        ' display.
        If Not TV_Category.SelectedNode Is Nothing Then

            'Modify the name of the selected node
            If TV_Category.Nodes(0).Name = Boolean.FalseString Then
                TVCategoryModifyEnter(TV_Category, TB_SelectedCategorySource, iIdCategoryS)
            Else
                TVCategoryModifyEnter(TV_Category, TB_SelectedCategoryTarget, iIdCategoryT)
            End If
        End If
    End Sub

    Private Sub CategoryUp_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Toolbar Up and menu Up both call TVCategoryUp directly; menu Down goes through
        ' CategoryDown_Click with the same result.
        TVCategoryUp(TV_Category)
    End Sub

    Private Sub CategoryDown_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVCategoryDown(TV_Category)
    End Sub

    Private Sub Btn_CategoryCollapse_Click(ByVal sender As Object, ByVal e As EventArgs)
        CategoryCollapse_Click()
    End Sub

    Private Sub Btn_CategoryExpand_Click(ByVal sender As Object, ByVal e As EventArgs)
        CategoryExpand_Click()
    End Sub

    Private Sub TSMI_CategoryModify_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Routes to the toolbar handler so menu and button share the selection check.
        Call CategoryModify_Click(sender, e)
    End Sub

    'Collapse of 1 Level
    Private Sub TSMI_CategoryCollapse_Click(ByVal sender As Object, ByVal e As EventArgs)
        CategoryCollapse_Click()
    End Sub

    'Expand of 1 Level of all TV_Category
    Private Sub TSMI_CategoryExpand_Click(ByVal sender As Object, ByVal e As EventArgs)
        CategoryExpand_Click()
    End Sub

    Private Sub TSMI_CategoryFirst_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' First and last exist only as menu commands and go straight to their helpers.
        Call TVCategoryFirst(TV_Category)
    End Sub

    Private Sub TSMI_CategoryUp_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call TVCategoryUp(TV_Category)
    End Sub

    Private Sub TSMI_CategoryDown_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call CategoryDown_Click(sender, e)
    End Sub

    Private Sub TSMI_CategoryLast_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call TVCategoryLast(TV_Category)
    End Sub

    ''' <summary>
    ''' Opens the category plugin's form, then reloads the tree for the side on the root marker; an
    ''' empty tree reloads the source side. The handle passed is left at IntPtr.Zero.
    ''' </summary>
    Private Sub TSMI_CategorySortAsc_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim bTarget As Boolean
        Dim oHandle As IntPtr

        'Open the form of the category plugin
        Get_Plugin(c_strPlugInCategory, False).OpenForm3(Nothing, oHandle, Nothing)

        'Reload the categories of the current side
        If TV_Category.Nodes.Count > 0 AndAlso True.ToString = TV_Category.Nodes(0).Name Then
            bTarget = True
        Else
            bTarget = False
        End If
        ' Reloading discards the previous selection and expansion, so one level is expanded again
        ' after it.
        TVCategoryLoad(TV_Category, bTarget)
        Treeview_Expand1Level(TV_Category, 1)

    End Sub

    Private Sub TSMI_CategoryAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call TVCategoryAdd(TV_Category)
    End Sub

    Private Sub TSMI_CategorySubAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Call CategorySubAdd_Click(sender, e)
    End Sub

    Private Sub TSMI_CategoryDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Delete and merge can remove the stored subcategory, so each is followed by
        ' Verif_SubCategory.
        TVCategoryDelete(TV_Category, bGlobalInProgress)
        Verif_SubCategory()
    End Sub

    Private Sub TSMI_CategoryMerge_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVCategoryMerge(TV_Category, bGlobalInProgress)
        Verif_SubCategory()
    End Sub

    'Check if we delete sub category and reset the familly
    Private Sub Verif_SubCategory()

        ' Runs only with a node selected and checks only the side marked on the root: a stored id
        ' whose lookup gives iSubCategory 0 is taken as gone, and that side's box and id are
        ' cleared so Button_OK demands a new choice.
        Try

            If Not TV_Category.SelectedNode Is Nothing Then

                'Unselect subcategory if merge or delete
                If TV_Category.Nodes(0).Name = Boolean.FalseString Then

                    ' Id 0 is skipped because nothing is stored; the target branch below does the
                    ' same with iIdCategoryT.
                    If iIdCategoryS > 0 AndAlso Get_SubCategoryData(TV_Category, iIdCategoryS).iSubCategory = 0 Then
                        TB_SelectedCategorySource.Text = String.Empty
                        iIdCategoryS = 0
                    End If

                Else
                    If iIdCategoryT > 0 AndAlso Get_SubCategoryData(TV_Category, iIdCategoryT).iSubCategory = 0 Then
                        TB_SelectedCategoryTarget.Text = String.Empty
                        iIdCategoryT = 0
                    End If

                End If

            End If

        Catch ex As Exception
            ' A failed lookup ends here with a message and leaves the stored id unchanged.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_strComboMessageBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

End Class
