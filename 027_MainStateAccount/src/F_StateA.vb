' Shows a tree grid of account balances at a reference date picked in a toolbar date picker. Rows
' are grouped under account-holder types from the SelectAccount plugin, under a grand-total row,
' and show future credits and debits, blocked amounts, alert flags, and totals converted to a
' chosen currency. Outside code drives the form through the public delegates. Initialize_F_StateA
' builds or reuses the grid, TGV_DisplayData_Account fills it from temporary DataSet tables
' through TGV_CellBalance, and TGV_CurrencyChange converts and totals.
' StateAVariable.bGlobalInProgress makes handlers ignore programmatic changes, and a Controls
' count of 2 means the grid exists.
Imports System.IO
Imports System.Reflection
Imports AdvancedDataGridView
Imports GesFineBdd
Imports PluginUIInterface

''' <summary>
''' The form starts with one control. Initialize_F_StateA adds the TreeGridView and moves it to
''' index 0, so every "Controls.Count = 2" check below means "the grid exists" and every
''' "Controls.Item(0)" cast reads that grid. Adding any other child control to the form would break
''' both assumptions.
''' </summary>
Public Class F_StateA

    ''' <summary>
    ''' The picker is created in code, not in the designer. Presentation_F_StateA inserts it at
    ''' position 1 of Tool_StateA. Its Value.Date is the reference date used by every balance query,
    ''' and it decides whether the second balance set is computed separately or copied.
    ''' </summary>
    Public WithEvents oDTP_DateReference As New System.Windows.Forms.DateTimePicker()
    ''' <summary>
    ''' Set when the date has changed and a reload is still pending. oDTP_DateReference_Validated
    ''' runs Initialize_F_StateA only while this is True and then clears it, so one date change
    ''' causes one reload.
    ''' </summary>
    Private bGlobalInProgressDTP As Boolean = False

    ''' <summary>
    ''' Signatures for the public delegate fields below. They let outside code run the form's setup
    ''' steps through a delegate, for example with Control.Invoke, without calling the private
    ''' methods directly.
    ''' </summary>
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As BddMod.RefreshType)
    Public Delegate Sub LoadParameterDelegateHandler()
    Public Delegate Sub Presentation_F_StateADelegateHandler(ByVal oF_StateA As F_StateA)
    Public Delegate Sub Translate_F_StateADelegateHandler(ByVal oF_StateA As F_StateA)

    ''' <summary>
    ''' Each field is bound to its method when the form is constructed. LoadParameterDelegate runs
    ''' the private Initialize_CurrencyDefault and LoadMainDelegate runs the private
    ''' Initialize_F_StateA, so these fields are the only outside route to those two methods.
    ''' </summary>
    Public Translate_F_StateADelegate As New Translate_F_StateADelegateHandler(AddressOf Translate_F_StateA)
    Public Presentation_F_StateADelegate As New Presentation_F_StateADelegateHandler(AddressOf Presentation_F_StateA)
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf Initialize_CurrencyDefault)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf Initialize_F_StateA)

#Region "Handler - Form"
    ''' <summary>
    ''' Subscribes every toolbar, menu and date-picker event. The Created check limits this to calls
    ''' made before the form is created; a call after that adds nothing, so handlers cannot be
    ''' attached twice. Errors are shown in the shared message box with the stack trace.
    ''' </summary>
    Public Sub Handler_F_StateA()
        Try
            If Me.Created = False Then
                AddHandler CollapseButton.Click, AddressOf Btn_StateA_Collapse_Click
                AddHandler ExpandButton.Click, AddressOf Btn_StateA_Expand_Click
                AddHandler CollapseMenuItem.Click, AddressOf TSMI_StateA_Collapse_Click
                AddHandler ExpandMenuItem.Click, AddressOf TSMI_StateA_Expand_Click

                AddHandler CurrencyComboBox.SelectedIndexChanged, AddressOf TSCB_StateCurrency_SelectedIndexChanged
                AddHandler DisplayComboBox.SelectedIndexChanged, AddressOf TSCB_StateDisplay_SelectedIndexChanged
                AddHandler CalcButton.Click, AddressOf Btn_State_Calc_Click

                AddHandler TSMI_State_ColumnDisplay.Click, AddressOf TSMI_State_ColumnDisplay_Click
                AddHandler ColumnResetMenuItem.Click, AddressOf TSMI_State_ColumnReset_Click

                AddHandler PrintDropDown.DropDownOpening, AddressOf TSMI_Print_DropDownOpening
                AddHandler TSMI_PrintProfile.Click, AddressOf TSMI_PrintProfile_Click
                AddHandler PageSetupMenuItem.Click, AddressOf TSMI_PageSetup_Click
                AddHandler PrintPreviewMenuItem.Click, AddressOf TSMI_PrintPreview_Click
                AddHandler TSMI_PrintRun.Click, AddressOf TSMI_PrintRun_Click

                AddHandler oDTP_DateReference.Validated, AddressOf oDTP_DateReference_Validated
                ' ValueChanged is subscribed here, but DropDown removes it and CloseUp adds it
                ' back. While the calendar is open, changing dates therefore does not flag a
                ' pending reload; CloseUp forces one reload instead.
                AddHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
                AddHandler oDTP_DateReference.DropDown, AddressOf oDTP_DateReference_DropDown
                AddHandler oDTP_DateReference.CloseUp, AddressOf oDTP_DateReference_CloseUp
                AddHandler oDTP_DateReference.KeyPress, AddressOf oDTP_DateReference_KeyPress
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption from the shared resource manager and refills the display-kind combo. When
    ''' the grid already exists, it also retranslates the column headers and asks BddMod to update
    ''' the plugin tables. Any exception makes it return False without a message, so a missing
    ''' resource silently leaves later captions untranslated.
    ''' </summary>
    Public Function Translate_F_StateA(ByVal oF_StateA As F_StateA) As Boolean
        Try
            oF_StateA.CollapseButton.Text = BddMod.oRM.GetString("TreeGridView_Collapse")
            oF_StateA.ExpandButton.Text = BddMod.oRM.GetString("TreeGridView_Expand")
            oF_StateA.CollapseMenuItem.Text = BddMod.oRM.GetString("TreeGridView_Collapse")
            oF_StateA.ExpandMenuItem.Text = BddMod.oRM.GetString("TreeGridView_Expand")
            oF_StateA.CurrencyLabel.Text = BddMod.oRM.GetString("State_20")
            oF_StateA.DateReferenceLabel.Text = BddMod.oRM.GetString("State_50")
            oF_StateA.DisplayLabel.Text = BddMod.oRM.GetString("DGVDisplay")
            ' The display combo is refilled with the index stored under the "Account" key for this
            ' plugin preselected. Index 0 selects the narrow column layout and single-height rows
            ' elsewhere in this class; any other index selects the wide layout and taller two-line
            ' rows.
            BddMod.Get_DisplayKindCombo(oF_StateA.DisplayComboBox.ComboBox, BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain), StateAVariable.bGlobalInProgress)
            oF_StateA.CalcButton.Text = BddMod.oRM.GetString("DGVCalculator")

            oF_StateA.ColumnDropDown.Text = BddMod.oRM.GetString("Toolbar_Print_Container")
            oF_StateA.TSMI_State_ColumnDisplay.Text = BddMod.oRM.GetString("Toolbar_Print_ColumnDisplay")
            oF_StateA.ColumnResetMenuItem.Text = BddMod.oRM.GetString("Toolbar_Print_ColumnReset")

            oF_StateA.PrintDropDown.Text = BddMod.oRM.GetString("Printing")
            oF_StateA.TSMI_PrintProfile.Text = BddMod.oRM.GetString("ToolsMenu_Printing_TSMI_PrintProfile")
            oF_StateA.PageSetupMenuItem.Text = BddMod.oRM.GetString("ToolsMenu_Printing_TSMI_PageSetup")
            oF_StateA.PrintPreviewMenuItem.Text = BddMod.oRM.GetString("ToolsMenu_Printing_TSMI_PrintPreview")
            oF_StateA.TSMI_PrintRun.Text = BddMod.oRM.GetString("ToolsMenu_Printing_TSMI_PrintRun")
            oF_StateA.PrintNameTextBox.ToolTipText = BddMod.oRM.GetString("ToolsMenu_Printing_ToolTipText")

            ' Only a created form that holds the grid gets its headers retranslated; before the
            ' first load there is no grid to translate. The grid is read from Controls index 0,
            ' where Initialize_F_StateA always places it.
            If oF_StateA.IsHandleCreated = True AndAlso oF_StateA.Controls.Count = 2 Then
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(oF_StateA.Controls.Item(0), AdvancedDataGridView.TreeGridView)
                Translate_TGV_Account(oTGV)
                BddMod.Update_PluginTables(PluginNameMain, False, BddMod.MultiOrSingleMode.UpSingle)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up each column by the Name given in TGV_BuildTGVAccount, so renaming a column there
    ''' requires the same change here. A missing name throws, and the function then returns False
    ''' with the later headers left unchanged.
    ''' </summary>
    Public Function Translate_TGV_Account(ByVal oTGV As AdvancedDataGridView.TreeGridView) As Boolean
        Try
            oTGV.Columns.Item("TGVA_Name").HeaderText = BddMod.oRM.GetString("State_10")
            ' Both flag columns hold only icons, so their headers stay empty and the meaning is
            ' carried by the tooltip.
            oTGV.Columns.Item("TGVA_Flag1").HeaderText = String.Empty
            oTGV.Columns.Item("TGVA_Flag1").ToolTipText = BddMod.oRM.GetString("State_27")
            oTGV.Columns.Item("TGVA_Flag2").HeaderText = String.Empty
            oTGV.Columns.Item("TGVA_Flag2").ToolTipText = BddMod.oRM.GetString("State_26")
            oTGV.Columns.Item("TGVA_Currency").HeaderText = BddMod.oRM.GetString("State_20")
            oTGV.Columns.Item("TGVA_Balance").HeaderText = BddMod.oRM.GetString("State_30")
            oTGV.Columns.Item("TGVA_PercentBalance").HeaderText = BddMod.oRM.GetString("State_37")
            ' The percent tooltip is built by passing the balance column's own caption into the
            ' "State_38" format string. The two percent columns therefore share one resource but
            ' name different balances.
            oTGV.Columns.Item("TGVA_PercentBalance").ToolTipText = String.Format(BddMod.oRM.GetString("State_38"), BddMod.oRM.GetString("State_30"))
            oTGV.Columns.Item("TGVA_Credit").HeaderText = BddMod.oRM.GetString("State_220")
            oTGV.Columns.Item("TGVA_Debit").HeaderText = BddMod.oRM.GetString("State_210")
            oTGV.Columns.Item("TGVA_BlockInfo").HeaderText = BddMod.oRM.GetString("State_110")
            oTGV.Columns.Item("TGVA_BalanceN2").HeaderText = BddMod.oRM.GetString("State_40")
            oTGV.Columns.Item("TGVA_PercentBalanceN2").HeaderText = BddMod.oRM.GetString("State_37")
            oTGV.Columns.Item("TGVA_PercentBalanceN2").ToolTipText = String.Format(BddMod.oRM.GetString("State_38"), BddMod.oRM.GetString("State_40"))
            oTGV.Columns.Item("TGVA_BlockSolde").HeaderText = BddMod.oRM.GetString("State_101")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the main font, toolbar icons and label colours, and restyles the grid if it already
    ''' exists. Like Translate_F_StateA, it returns False on any exception without showing a
    ''' message.
    ''' </summary>
    Public Function Presentation_F_StateA(ByVal oF_StateA As F_StateA) As Boolean
        Try
            oF_StateA.Font = BddMod.oFontMain
            oF_StateA.CalcButton.Image = BddMod.oIcon.ImageList_generic.Images.Item("52")
            oF_StateA.ColumnDropDown.Image = BddMod.oIcon.ImageList_generic.Images.Item("62")
            oF_StateA.ColumnDropDown.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_StateA.CurrencyLabel.ForeColor = GesFineColor.ColorTextControl
            oF_StateA.DateReferenceLabel.ForeColor = GesFineColor.ColorTextControl
            oF_StateA.DisplayLabel.ForeColor = GesFineColor.ColorTextControl

            oF_StateA.ExpandButton.Image = BddMod.oIcon.ImageList_generic.Images.Item("98")
            oF_StateA.CollapseButton.Image = BddMod.oIcon.ImageList_generic.Images.Item("22")

            oF_StateA.ExpandMenuItem.Image = BddMod.oIcon.ImageList_generic.Images.Item("98")
            oF_StateA.CollapseMenuItem.Image = BddMod.oIcon.ImageList_generic.Images.Item("22")

            oF_StateA.PrintDropDown.Image = BddMod.oIcon.ImageList_graphmenu.Images.Item("114")
            oF_StateA.TSMI_PrintProfile.Image = BddMod.oIcon.ImageList_generic.Images.Item("35")
            oF_StateA.PageSetupMenuItem.Image = BddMod.oIcon.ImageList_graphmenu.Images.Item("41")
            oF_StateA.PrintPreviewMenuItem.Image = BddMod.oIcon.ImageList_graphmenu.Images.Item("48")
            oF_StateA.TSMI_PrintRun.Image = BddMod.oIcon.ImageList_graphmenu.Images.Item("114")
            oF_StateA.PrintNameTextBox.ForeColor = GesFineColor.ColorTextSelect

            oF_StateA.PrintDropDown.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            If oF_StateA.IsHandleCreated = True AndAlso oF_StateA.Controls.Count = 2 Then
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(oF_StateA.Controls.Item(0), AdvancedDataGridView.TreeGridView)
                Presentation_TGV_Account(oTGV)
            End If

            ' The date picker is inserted only while the form has no window handle, which in
            ' practice means the first call before the form is shown. Later calls, such as a theme
            ' refresh, would otherwise insert a second picker host into the toolbar.
            If oF_StateA.IsHandleCreated = False Then
                oDTP_DateReference.Format = DateTimePickerFormat.Short
                oDTP_DateReference.Width = BddMod.DTPInToolBarScale
                Tool_StateA.Items.Insert(1, New ToolStripControlHost(oDTP_DateReference))
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shared by TGV_BuildTGVAccount for a new grid and by Presentation_F_StateA for the existing
    ''' one, so both paths end with the same colours. Only the two percent columns get a separate
    ''' text colour.
    ''' </summary>
    Private Function Presentation_TGV_Account(ByVal oTGV As AdvancedDataGridView.TreeGridView) As Boolean
        Try
            oTGV.ForeColor = GesFineColor.ColorText
            oTGV.BackgroundColor = GesFineColor.ColorBackDark
            oTGV.Columns.Item("TGVA_PercentBalance").DefaultCellStyle.ForeColor = GesFineColor.ColorTextValueDark
            oTGV.Columns.Item("TGVA_PercentBalanceN2").DefaultCellStyle.ForeColor = GesFineColor.ColorTextValueDark

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs only on a live, created form. When no default currency has been saved, it asks the host
    ''' executable, through a static call by reflection, for the reference currency. It then fills
    ''' the currency combo with that value preselected and keeps the combo's actual selection as the
    ''' saved default.
    ''' </summary>
    Private Sub Initialize_CurrencyDefault()
        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then
                If StateASetting.CurrencyDefault = String.Empty Then StateASetting.CurrencyDefault = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_ReferentialCurrencyAccount", Nothing).ToString
                ' StateAVariable.bGlobalInProgress is passed to the combo filler. Filling the
                ' combo raises SelectedIndexChanged, and TSCB_StateCurrency_SelectedIndexChanged
                ' ignores the event while that flag is set, so filling the combo does not trigger
                ' a currency conversion.
                BddMod.Get_CurrencyCombo(CurrencyComboBox.ComboBox, False, StateASetting.CurrencyDefault, StateAVariable.bGlobalInProgress)
                ' With no managed currency the list is empty and the host's reference currency stays.
                If CurrencyComboBox.SelectedItem IsNot Nothing Then StateASetting.CurrencyDefault = CurrencyComboBox.SelectedItem.ToString
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a loading message in the host. It then builds a new grid or clears the existing one,
    ''' fills it, and either expands the first level or restores the saved expansion. The expansion
    ''' is restored only when StateASetting.stParametersSaved is non-empty, and that setting is
    ''' cleared at the end, so a restore happens once per saved parameter set.
    ''' </summary>
    Private Sub Initialize_F_StateA(ByVal oRefreshType As BddMod.RefreshType)
        Dim oTGV As AdvancedDataGridView.TreeGridView
        Dim sTreeGridState As String

        Try
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then

                ' Build data grid view container databinded
                BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass _
                , "F_Main_TSEnter", New Object() {BddMod.oRM.GetString("MsgBoxLoad"), True})

                sTreeGridState = String.Empty

                ' A new grid is built on the first load, when only one control exists, and on
                ' every load when running under Mono, where the old grid is replaced. Otherwise
                ' the existing grid is reused and only its nodes are cleared.
                If Me.Controls.Count = 1 OrElse BddMod.bRunUnderMono = True Then
                    If Me.Controls.Count = 2 Then
                        ' The expansion state must be read from the old grid before it is removed
                        ' and disposed further down.
                        If StateASetting.stParametersSaved <> String.Empty Then sTreeGridState = BddMod.TreeGridView_GetNodeExpand(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView))
                    End If

                    oTGV = TGV_BuildTGVAccount()
                    ' The handlers are attached to each newly built grid. The old grid is disposed
                    ' further down rather than unsubscribed.
                    AddHandler oTGV.CellContentClick, AddressOf TGV_Account_CellContentClick
                    AddHandler oTGV.CellMouseEnter, AddressOf TGV_Account_CellMouseEnter
                    AddHandler oTGV.CellMouseLeave, AddressOf TGV_Account_CellMouseLeave
                    AddHandler oTGV.ColumnWidthChanged, AddressOf TGV_Account_ColumnWidthChanged
                    AddHandler oTGV.ColumnDisplayIndexChanged, AddressOf TGV_Account_ColumnDisplayIndexChanged
                    AddHandler oTGV.LostFocus, AddressOf TGV_Account_LostFocus

                    ' Gives the grid the form's context menu, which holds the collapse and expand
                    ' items wired in Handler_F_StateA.
                    oTGV.ContextMenuStrip = ContextMenu

                    Translate_TGV_Account(oTGV)

                    ' Picks the narrow or wide column layout string from the stored "Account"
                    ' display index. The same choice is made in
                    ' TSCB_StateDisplay_SelectedIndexChanged, TSMI_State_ColumnReset_Click and the
                    ' column width and order handlers, so all of them read and write the same
                    ' layout key.
                    If BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain) = 0 Then
                        BddMod.DGV_Apply_DisplayColumn(oTGV.Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountNarrow", PluginNameMain), StateAVariable.bGlobalInProgress)
                    Else
                        BddMod.DGV_Apply_DisplayColumn(oTGV.Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountWide", PluginNameMain), StateAVariable.bGlobalInProgress)
                    End If

                    ' The old grid is removed from index 0 and disposed before the new one is
                    ' added. This keeps the Controls count at 2, which every other handler uses to
                    ' detect the grid.
                    If Me.Controls.Count = 2 Then
                        Dim oTGVOld As Control = Me.Controls.Item(0)
                        Me.Controls.RemoveAt(0)
                        oTGVOld.Dispose()
                    End If
                    Me.Controls.Add(oTGV)
                    ' With Dock set to Fill, the control at child index 0 docks last, so the grid
                    ' fills whatever space the toolbar leaves. Index 0 is also where every other
                    ' method looks for the grid.
                    Me.Controls.SetChildIndex(oTGV, 0)
                Else
                    oTGV = CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView)
                    If StateASetting.stParametersSaved <> String.Empty Then
                        sTreeGridState = BddMod.TreeGridView_GetNodeExpand(oTGV)
                    End If
                    ' On the reuse path, the columns, handlers and layout stay as they are and
                    ' only the rows are rebuilt.
                    oTGV.Nodes.Clear()
                End If

                TGV_DisplayData_Account(oTGV)

                If StateASetting.stParametersSaved = String.Empty Then
                    ' Passing Nothing makes the expand helper use the grid at Controls index 0,
                    ' which at this point is the grid just filled.
                    TSMI_State_ColumnExpand_Click(Nothing)
                Else
                    BddMod.TreeGridView_SetNodeExpand(oTGV, sTreeGridState)
                End If

                ' The grid selects its first cell by default after filling; unselecting it leaves
                ' the grid with no visible selection.
                If Not oTGV.FirstDisplayedCell Is Nothing Then oTGV.FirstDisplayedCell.Selected = False

                ' Clearing the setting means later reloads expand one level instead of restoring
                ' the saved expansion state.
                StateASetting.stParametersSaved = String.Empty
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the read-only account grid with its twelve columns. Columns are added in the order
    ''' Name, Currency, Balance, Flag1, PercentBalance, Credit, Debit, BlockInfo, Flag2, BalanceN2,
    ''' PercentBalanceN2, BlockSolde. The click and hover handlers rely on Columns.Item(0) and
    ''' Item(1) being Name and Currency, so moving those two Add calls changes which cells act as
    ''' links.
    ''' </summary>
    Public Function TGV_BuildTGVAccount() As AdvancedDataGridView.TreeGridView
        Dim oTGVAccount As New AdvancedDataGridView.TreeGridView()

        Try
            ' Grid settings
            oTGVAccount.BorderStyle = BorderStyle.None
            oTGVAccount.Dock = DockStyle.Fill
            oTGVAccount.EditMode = DataGridViewEditMode.EditOnEnter
            oTGVAccount.AllowUserToAddRows = False
            oTGVAccount.AllowUserToDeleteRows = False
            ' Users may drag columns. TGV_Account_ColumnDisplayIndexChanged then writes the new
            ' order into the active layout setting.
            oTGVAccount.AllowUserToOrderColumns = True
            oTGVAccount.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oTGVAccount.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            oTGVAccount.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oTGVAccount.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
            oTGVAccount.RowHeadersWidth = 21
            oTGVAccount.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            oTGVAccount.MultiSelect = True

            oTGVAccount.ShowLines = False

            ' Set the non public property "treeview" of the TreeGridView class to true
            Dim t As System.Type = oTGVAccount.GetType
            Dim pi As PropertyInfo = t.GetProperty("treeview", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' The TreeGridView exposes no public setter for this property, so it is set by
            ' reflection. If the property is not found, GetProperty returns Nothing, SetValue
            ' throws, and the Catch below shows the error and returns the grid configured up to
            ' that point.
            pi.SetValue(oTGVAccount, True, Nothing)

            ' Tree column - Name

            Dim oItem1TreeGridColumn As New AdvancedDataGridView.TreeGridColumn
            With oItem1TreeGridColumn
                .Name = "TGVA_Name"
                .ReadOnly = True
                .DisplayIndex = 0
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ' Name and Currency are frozen, so they stay visible while the remaining columns
                ' scroll horizontally.
                .Frozen = True

            End With
            oTGVAccount.Columns.Add(oItem1TreeGridColumn)

            ' Column - Currency

            Dim oTGVC_Currency As New DataGridViewTextBoxColumn
            With oTGVC_Currency
                .Name = "TGVA_Currency"
                .ReadOnly = True
                .DisplayIndex = 1
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Frozen = True

            End With
            oTGVAccount.Columns.Add(oTGVC_Currency)

            ' Column - Balance

            Dim oTGVC_Balance As New DataGridViewTextBoxColumn
            With oTGVC_Balance
                .Name = "TGVA_Balance"
                .ReadOnly = True
                .DisplayIndex = 2
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            End With
            oTGVAccount.Columns.Add(oTGVC_Balance)

            ' Image column - Flag

            Dim oTGVI_Flag1 As New DataGridViewImageColumn
            With oTGVI_Flag1
                .Name = "TGVA_Flag1"
                .ReadOnly = True
                .DisplayIndex = 3
                .SortMode = DataGridViewColumnSortMode.NotSortable

            End With
            oTGVAccount.Columns.Add(oTGVI_Flag1)

            ' Column - Percent of balance

            Dim oTGVC_PercentBalance As New DataGridViewTextBoxColumn
            With oTGVC_PercentBalance
                .Name = "TGVA_PercentBalance"
                .ReadOnly = True
                .DisplayIndex = 4
                .SortMode = DataGridViewColumnSortMode.NotSortable

            End With
            oTGVAccount.Columns.Add(oTGVC_PercentBalance)

            Dim oTGVC_Credit As New DataGridViewTextBoxColumn
            With oTGVC_Credit
                .Name = "TGVA_Credit"
                .ReadOnly = True
                .DisplayIndex = 5
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.ForeColor = GesFineColor.ColorTextCredit

            End With
            oTGVAccount.Columns.Add(oTGVC_Credit)

            Dim oTGVC_Debit As New DataGridViewTextBoxColumn
            With oTGVC_Debit
                .Name = "TGVA_Debit"
                .ReadOnly = True
                .DisplayIndex = 6
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.ForeColor = GesFineColor.ColorTextDebit

            End With
            oTGVAccount.Columns.Add(oTGVC_Debit)

            Dim oTGVC_BlockInfo As New DataGridViewTextBoxColumn
            With oTGVC_BlockInfo
                .Name = "TGVA_BlockInfo"
                .ReadOnly = True
                .DisplayIndex = 7
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            End With
            oTGVAccount.Columns.Add(oTGVC_BlockInfo)

            Dim oTGVI_Flag2 As New DataGridViewImageColumn
            With oTGVI_Flag2
                .Name = "TGVA_Flag2"
                .ReadOnly = True
                .DisplayIndex = 8
                .SortMode = DataGridViewColumnSortMode.NotSortable

            End With
            oTGVAccount.Columns.Add(oTGVI_Flag2)

            ' Column - Balance N-2

            Dim oTGVC_BalanceN2 As New DataGridViewTextBoxColumn
            With oTGVC_BalanceN2
                .Name = "TGVA_BalanceN2"
                .ReadOnly = True
                .DisplayIndex = 9
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            End With
            oTGVAccount.Columns.Add(oTGVC_BalanceN2)

            ' Column - Percent of balance N-2

            Dim oTGVC_PercentBalanceN2 As New DataGridViewTextBoxColumn
            With oTGVC_PercentBalanceN2
                .Name = "TGVA_PercentBalanceN2"
                .ReadOnly = True
                .DisplayIndex = 10
                .SortMode = DataGridViewColumnSortMode.NotSortable

            End With
            oTGVAccount.Columns.Add(oTGVC_PercentBalanceN2)

            ' Column - BlockSolde

            Dim oTGVC_BlockSolde As New DataGridViewTextBoxColumn
            With oTGVC_BlockSolde
                .Name = "TGVA_BlockSolde"
                .ReadOnly = True
                .DisplayIndex = 11
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            End With
            oTGVAccount.Columns.Add(oTGVC_BlockSolde)

            ' Applies the grid colours before the grid is returned, so a newly built grid already
            ' matches the current colours.
            Presentation_TGV_Account(oTGVAccount)

            Return oTGVAccount

        Catch ex As Exception
            BddMod.Show_ErrorMessage(ex, PluginNameMain)
            Return oTGVAccount
        End Try
    End Function

    ''' <summary>
    ''' Fills the grid in several steps. It loads per-account aggregates into named DataSet tables
    ''' keyed by IdAccount and loads security rows and exchange rates. It adds a total row, a
    ''' separator and one row per displayed holder type, then writes every checked account's cells.
    ''' Finally it removes the temporary tables and calls TGV_CurrencyChange. Any exception is shown
    ''' and stops the fill part-way.
    ''' </summary>
    Private Sub TGV_DisplayData_Account( _
    ByVal oTGV As AdvancedDataGridView.TreeGridView _
    )
        Dim dcBalanceBlockInfo As Decimal = 0
        Dim dtDateCurrentBalance As Date = Nothing
        Dim dcExchangeRateCurrency As Decimal = 0

        Try
            Dim dsQuery As String
            Dim drQuery, drQueryN2, drCurrencyO, drCurrencyX, drCurrencyXN2, drCurrencyOXReference, drAccount As DataRow
            Dim drArray() As DataRow
            Dim dtQuery As DataTable
            Dim dcExchangeRateBalanceN As Decimal
            Dim dcBalanceOperation, dcBalanceOperationN2 As Decimal
            Dim dcSelectBalanceCurrent, dcSelectBalanceBlocked, dcSelectBalanceCredit, dcSelectBalanceDebit As Decimal
            Dim dtDateBlock, dtDateCredit, dtDateDebit, dtLast, dtDateBlockInfo As Date
            Dim dcAlert As Decimal
            Dim gcLastStateTag As StateAVariable.StateATag
            Dim stTableBalanceN As String
            Dim stTableBalanceN2 As String
            Dim stSecurityCheck As String
            Dim stCurrencyNameLast As String
            Dim stQueryBlock As String
            Dim iIdXRevision, iPositionInView, iIdXRevisionN2, iPositionInViewN2, iNbDecimal As Integer
            Dim oNodeCollectionAccountHolderTypes As TreeNodeCollection

            ' The account id read from the "Account" key under an empty plugin name is excluded
            ' from every query below. The value returned by the StateAccount plugin's
            ' NbDecimalDisplayGetOption is excluded as IdAccountLink in the same queries.
            Dim iIdAccountXSource As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", String.Empty)
            Dim iNbDecimalDisplay As Integer = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "StateAccount.dll"), "Plugin", "NbDecimalDisplayGetOption", Nothing))

            ' Load account balances at the reference date
            dsQuery = "SELECT IdAccount, SUM(Balance) AS Balance, MAX(DateRevision) AS DateRevision FROM ListRevisionAccounts WHERE Kind <> " & 2 _
            & " AND Kind <> " & 3 _
            & " AND IdAccount <> " & iIdAccountXSource _
            & " AND IdAccountLink <> " & iNbDecimalDisplay _
            & " AND IdDateRevision = " & BddMod.Get_BoolToSQL(True) _
            & " AND DateRevision <= '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
            & "' AND Kind <> " & 2 _
            & " AND DateEffect <= '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
            & "' AND Kind <> " & 2 _
            & " GROUP BY IdAccount"

            ' The query just built sums Balance per account over revisions whose DateRevision and
            ' DateEffect are both on or before the reference date, leaving out Kind 2 and 3. The
            ' primary key set next is required because the account loop reads this table with
            ' Rows.Find(iIdAccount).
            BddMod.LoadTableBddInTableDts("DateLastValuesAccountReference", dsQuery, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
            dtQuery = BddMod.oDataSetMain.Tables("DateLastValuesAccountReference")
            dtQuery.PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables("DateLastValuesAccountReference").Columns.Item("IdAccount")}

            ' This query sums the positive Credit amounts dated after the reference date per
            ' account, into DateHistoryValuesAccount. It supplies the Credit column and part of
            ' the future balance.
            dsQuery = "SELECT IdAccount, SUM(Credit) AS Balance, MAX(DateRevision) AS DateRevision FROM ListRevisionAccounts WHERE Kind <> " & 2 _
            & " AND Kind <> " & 3 _
            & " AND IdAccount <> " & iIdAccountXSource _
            & " AND IdAccountLink <> " & iNbDecimalDisplay _
            & " AND IdDateRevision = " & BddMod.Get_BoolToSQL(True) _
            & " AND DateRevision > '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
            & "' AND Kind <> " & 2 _
            & " AND DateEffect > '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
            & "' AND Kind <> " & 2 _
            & " AND Credit > 0 GROUP BY IdAccount"

            BddMod.LoadTableBddInTableDts("DateHistoryValuesAccount", dsQuery, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
            dtQuery = BddMod.oDataSetMain.Tables("DateHistoryValuesAccount")
            dtQuery.PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables("DateHistoryValuesAccount").Columns.Item("IdAccount")}

            ' This query sums the negative Debit amounts dated after the reference date per
            ' account, into DateHistoryValuesCurrent. It supplies the Debit column and part of the
            ' future balance.
            dsQuery = "SELECT IdAccount, SUM(Debit) AS Balance, MAX(DateRevision) AS DateRevision FROM ListRevisionAccounts WHERE Kind <> " & 2 _
            & " AND Kind <> " & 3 _
            & " AND IdAccount <> " & iIdAccountXSource _
            & " AND IdAccountLink <> " & iNbDecimalDisplay _
            & " AND IdDateRevision = " & BddMod.Get_BoolToSQL(True) _
            & " AND DateRevision > '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
            & "' AND Kind <> " & 2 _
            & " AND DateEffect > '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
            & "' AND Kind <> " & 2 _
            & " AND Debit < 0 GROUP BY IdAccount"

            BddMod.LoadTableBddInTableDts("DateHistoryValuesCurrent", dsQuery, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
            dtQuery = BddMod.oDataSetMain.Tables("DateHistoryValuesCurrent")
            dtQuery.PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables("DateHistoryValuesCurrent").Columns.Item("IdAccount")}

            ' This query sums Balance for rows flagged as Transaction, with no date filter, and
            ' keeps the latest DateBlock, into DateLastValuesAccountCurrentBlocked. It feeds the
            ' BlockSolde column.
            dsQuery = "SELECT IdAccount, SUM(Balance) AS Balance, MAX(DateBlock) AS DateBlock FROM ListRevisionAccounts WHERE IdAccount <> " & iIdAccountXSource _
            & " AND IdAccountLink <> " & iNbDecimalDisplay _
            & " AND IdDateRevision = " & BddMod.Get_BoolToSQL(True) _
            & " AND [Transaction] = " & BddMod.Get_BoolToSQL(True) _
            & " GROUP BY IdAccount"

            BddMod.LoadTableBddInTableDts("DateLastValuesAccountCurrentBlocked", dsQuery, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
            dtQuery = BddMod.oDataSetMain.Tables("DateLastValuesAccountCurrentBlocked")
            dtQuery.PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables("DateLastValuesAccountCurrentBlocked").Columns.Item("IdAccount")}

            ' Load master security on account list
            stSecurityCheck = String.Empty
            ' The security check string is filled by reference and then passed to both
            ' SecurityTSLoad calls. The first call builds "DateLastValuesAccount" at the reference
            ' date; its rows are later selected per account with columns IdAccount,
            ' PositionInView, TGVA_Currency, DateOperation and DateEffect.
            BddMod.Get_AccountListSecurityCheck(stSecurityCheck)
            ' The same security rows are loaded into "DateLastValuesAccountCurrent" at today's
            ' date only when the reference date is not today. That is why the cleanup further down
            ' removes this table only if it exists.
            BddMod.SecurityTSLoad(iIdAccountXSource, iNbDecimalDisplay, 0, "DateLastValuesAccount", Nothing, 0, False, stSecurityCheck, True, Nothing, oDTP_DateReference.Value.Date, False, Nothing, True)

            ' Load master security on account list at the current date
            If oDTP_DateReference.Value.Date <> Date.Today Then BddMod.SecurityTSLoad(iIdAccountXSource, iNbDecimalDisplay, 0, "DateLastValuesAccountCurrent", Nothing, 0, False, stSecurityCheck, True, Nothing, Date.Today, False, Nothing, True)

            ' Rate tables are chosen by date. For a past or future reference date, rates at that
            ' date go into DatePivotValuesCurrent and today's rates into DateLastValuesCurrent.
            ' For today, both names refer to DateLastValuesCurrent, which is loaded once.
            ' TGV_CurrencyChange uses the name equality to decide how to read the
            ' reference-currency rate.
            If oDTP_DateReference.Value.Date <> Date.Today Then
                stTableBalanceN = "DatePivotValuesCurrent"
                stTableBalanceN2 = "DateLastValuesCurrent"
                ' Load currency date
                BddMod.Get_CurrencyLast(stTableBalanceN, oDTP_DateReference.Value.Date)
                BddMod.Get_CurrencyLast(stTableBalanceN2, Date.Today)
            Else
                stTableBalanceN = "DateLastValuesCurrent"
                stTableBalanceN2 = "DateLastValuesCurrent"
                ' Load currency
                BddMod.Get_CurrencyLast(stTableBalanceN2, Date.Today)
            End If

            ' Row 0 is the grand-total row. It gets a fresh tag so TGV_CurrencyChange treats it as
            ' a parent row, and TGV_CurrencyChange writes the totals into it last.
            oTGV.Nodes.Add(BddMod.oRM.GetString("State_80"), Nothing)
            oTGV.Nodes.Item(0).DefaultCellStyle.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            oTGV.Nodes.Item(0).DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl
            oTGV.Nodes.Item(0).DefaultCellStyle.BackColor = GesFineColor.ColorBackReadOnly4
            oTGV.Nodes.Item(0).Cells.Item("TGVA_Flag1").Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
            oTGV.Nodes.Item(0).Cells.Item("TGVA_Flag2").Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))

            Dim iAccountRowActive As Integer = DisplayComboBox.SelectedIndex
            Dim iControlHeight As Integer

            ' The detail font height from the reference settings sets the row heights. Header rows
            ' are 4 pixels taller, and account rows are 12 pixels taller in wide mode so two-line
            ' cell text fits.
            iControlHeight = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "DateDetailHeightFont", String.Empty)
            oTGV.Nodes.Item(0).Height = iControlHeight + 4
            oTGV.Nodes.Item(0).Resizable = DataGridViewTriState.False

            gcLastStateTag = New StateAVariable.StateATag
            oTGV.Nodes.Item(0).Tag = gcLastStateTag

            ' Separation line
            oTGV.Nodes.Add(String.Empty, Nothing)
            ' Row 1 is a 4-pixel frozen separator with no tag. Because it has no tag,
            ' TGV_CurrencyChange skips it.
            oTGV.Nodes.Item(1).DefaultCellStyle.BackColor = GesFineColor.ColorBackDark
            oTGV.Nodes.Item(1).Cells.Item("TGVA_Flag1").Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
            oTGV.Nodes.Item(1).Cells.Item("TGVA_Flag2").Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
            oTGV.Nodes.Item(1).Height = 4
            oTGV.Nodes.Item(1).Resizable = DataGridViewTriState.False
            oTGV.Nodes.Item(1).Frozen = True

            ' Account holder types and accounts of the main plugin
            oNodeCollectionAccountHolderTypes = CType(CType(BddMod.Get_Plugin("SelectAccount", True), PluginUIInterface.IPlugin).ReturnAllItems(), TreeNodeCollection)
            ' iLevelPosition is the index the next type row will get, starting at 2 after the
            ' total and separator rows. After it is incremented, iLevelPosition - 1 is the type
            ' row that receives this type's account children.
            Dim iLevelPosition As Integer = 2
            ' Every holder type and account comes from the SelectAccount plugin's tree. Each child
            ' node's Checked flag decides whether its account is shown, and its Tag holds the
            ' AccountHolder.
            For Each oAccountTypeNode As TreeNode In oNodeCollectionAccountHolderTypes

                ' If all types are deactivated, don't display type - if at least one types is activated, display type
                If Not BddMod.Treeview_CtrlAllCheckUnCheck(False, oAccountTypeNode.Nodes, 1) Then
                    ' The type row is added only when the helper reports that the type's children
                    ' are not all unchecked, so a type with no selected account is not shown at
                    ' all.
                    oTGV.Nodes.Add(oAccountTypeNode.Text, Nothing)
                    oTGV.Nodes.Item(iLevelPosition).DefaultCellStyle.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                    oTGV.Nodes.Item(iLevelPosition).DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl
                    oTGV.Nodes.Item(iLevelPosition).DefaultCellStyle.BackColor = GesFineColor.ColorBackReadOnly4
                    oTGV.Nodes.Item(iLevelPosition).Cells.Item("TGVA_Flag1").Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
                    oTGV.Nodes.Item(iLevelPosition).Cells.Item("TGVA_Flag2").Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
                    oTGV.Nodes.Item(iLevelPosition).Height = iControlHeight + 4
                    oTGV.Nodes.Item(iLevelPosition).Resizable = DataGridViewTriState.False
                    oTGV.Nodes.Item(iLevelPosition).Tag = gcLastStateTag

                    iLevelPosition += 1

                    ' Loop accountholder level 1
                    Dim iLevelChildPosition As Integer = 0
                    ' iLevelChildPosition counts only the checked accounts added under this type.
                    ' It is therefore the row's index inside the type's child nodes and must be
                    ' incremented only when a row is added.
                    For Each oAccountChildNode As TreeNode In oAccountTypeNode.Nodes

                        ' Unchecked accounts are skipped entirely: no row, no totals, and no share
                        ' in the type percentages.
                        If oAccountChildNode.Checked = True Then

                            Dim oAccount As BddMod.AccountHolder = CType(oAccountChildNode.Tag, BddMod.AccountHolder)

                            oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Add(oAccount.stNameDecrypted, Nothing)

                            ' Alternate the cell color
                            If iLevelChildPosition / 2 = Math.Truncate(iLevelChildPosition / 2) Then
                                ' The colour alternates on even and odd child positions. For
                                ' example, positions 0, 2 and 4 get the read-only row colour and
                                ' positions 1 and 3 get the alternate row colour.
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).DefaultCellStyle.BackColor = GesFineColor.ColorBackRowReadOnly
                            Else
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).DefaultCellStyle.BackColor = GesFineColor.ColorBackAlterRow
                            End If

                            ' The display combo index read earlier is also passed to
                            ' TGV_CellBalance. Index 0 writes single-line values; any other index
                            ' writes two-line values that need the taller row.
                            If iAccountRowActive = 0 Then
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Height = iControlHeight
                            Else
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Height = iControlHeight + 12
                            End If
                            oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Resizable = DataGridViewTriState.False

                            ' All per-account accumulators are reset here for each account. The
                            ' account kinds not handled in the block below keep these zero values,
                            ' so for them TGV_CellBalance receives zero as the second balance.
                            Dim oAccountXReference As New BddMod.AccountHolder
                            Dim dtDateLastBalance As Date = Nothing
                            Dim dtDateLastBalanceN2 As Date = Nothing
                            Dim dcSelectBalance As Decimal = 0
                            Dim dcSelectBalanceXReference As Decimal = 0
                            Dim dcSelectBalanceN2 As Decimal = 0
                            Dim dcSelectBalanceN2XReference As Decimal = 0
                            Dim dtDateWarning As Date = Nothing
                            Dim dcRemaingDebt As Decimal = 0

                            ' Only Credit, Liability and Loan accounts compute a balance from the
                            ' security rows. Their value at the reference date is then added to
                            ' the stored account balance in the Balance column and in the alert
                            ' sum.
                            If oAccount.Kind = BddMod.AType.Credit OrElse oAccount.Kind = BddMod.AType.Liability OrElse oAccount.Kind = BddMod.AType.Loan Then
                                ' Balance of penalized account types
                                drCurrencyO = BddMod.oDataSetMain.Tables(stTableBalanceN).Rows.Find(oAccount.stCurrency)
                                ' The account currency's rate at the reference date is looked up
                                ' here. A missing row gives 0, and a zero rate skips the whole
                                ' security loop, leaving the first balance at 0.
                                If Not drCurrencyO Is Nothing Then
                                    dcExchangeRateBalanceN = CDec(drCurrencyO.Item("Balance"))
                                Else
                                    dcExchangeRateBalanceN = 0
                                End If

                                stCurrencyNameLast = String.Empty
                                If dcExchangeRateBalanceN <> 0 Then
                                    ' The account's security rows are taken newest first. Within
                                    ' the loop, the running totals are rounded to the account's
                                    ' maximum decimals each time the (IdAccount, PositionInView)
                                    ' pair changes and once after the loop.
                                    drArray = BddMod.oDataSetMain.Tables("DateLastValuesAccount").Select("IdAccount = " & oAccount.iIdAccount, "DateRevision DESC")
                                    iIdXRevision = 0
                                    iPositionInView = 0
                                    For Each drQuery In drArray
                                        If iIdXRevision <> CInt(drQuery.Item("IdAccount")) OrElse iPositionInView <> CInt(drQuery.Item("PositionInView")) Then

                                            ' The running total itself is rounded at each group
                                            ' boundary. With two decimals, a total of 10.006
                                            ' becomes 10.01; adding 3.333 gives 13.343, and the
                                            ' final rounding makes it 13.34. Math.Round uses
                                            ' banker's rounding here, so 10.005 would become
                                            ' 10.00.
                                            If iIdXRevision <> 0 Then
                                                ' Old revision has changed
                                                dcSelectBalance = Math.Round(dcSelectBalance, oAccount.iNbDecimalMax)
                                                dcSelectBalanceXReference = Math.Round(dcSelectBalanceXReference, oAccount.iNbDecimalMax)
                                            End If

                                            iIdXRevision = CInt(drQuery.Item("IdAccount"))
                                            iPositionInView = CInt(drQuery.Item("PositionInView"))
                                        End If

                                        ' The rate of the row's currency is cached and looked up
                                        ' again only when the currency differs from the previous
                                        ' row's, compared without case. A currency with no rate
                                        ' row gives a rate of 0 for those rows.
                                        If String.Compare(stCurrencyNameLast, drQuery.Item("TGVA_Currency").ToString, True) <> 0 Then
                                            stCurrencyNameLast = drQuery.Item("TGVA_Currency").ToString

                                            drCurrencyX = BddMod.oDataSetMain.Tables(stTableBalanceN).Rows.Find(drQuery.Item("TGVA_Currency"))
                                            If Not drCurrencyX Is Nothing Then
                                                dcExchangeRateCurrency = CDec(drCurrencyX.Item("Balance"))
                                            Else
                                                dcExchangeRateCurrency = 0
                                            End If
                                        End If

                                        ' Keeps the latest operation date among the rows.
                                        ' TGV_CellBalance shows it as the date of the first
                                        ' balance.
                                        If drQuery.Item("DateOperation") IsNot DBNull.Value AndAlso CDate(drQuery.Item("DateOperation")) > dtDateLastBalance Then dtDateLastBalance = CDate(drQuery.Item("DateOperation"))

                                        ' Each row's value comes from Get_TSBalanceOrGain,
                                        ' evaluated at the reference date with the row's currency
                                        ' rate and the account currency's rate. The fixed 15 is
                                        ' passed through to that helper unchanged.
                                        dcBalanceOperation = BddMod.Get_TSBalanceOrGain(False, drQuery, oDTP_DateReference.Value.Date, dcExchangeRateCurrency, dcExchangeRateBalanceN, 15)
                                        dcSelectBalance += dcBalanceOperation

                                        ' Every row adds to dcSelectBalance. A row whose
                                        ' DateEffect is after the reference date is skipped before
                                        ' the line below, so dcSelectBalanceXReference counts only
                                        ' rows already in effect at that date.
                                        If drQuery.Item("DateEffect") IsNot DBNull.Value Then
                                            If drQuery.Item("DateEffect") Is DBNull.Value Then Continue For
                                            If CDate(drQuery.Item("DateEffect")) > oDTP_DateReference.Value.Date Then Continue For
                                        End If

                                        dcSelectBalanceXReference += dcBalanceOperation
                                    Next

                                    ' Rounding of the last revision
                                    dcSelectBalance = Math.Round(dcSelectBalance, oAccount.iNbDecimalMax)
                                    ' Final rounding for the last group, which the boundary check
                                    ' inside the loop never reaches.
                                    dcSelectBalanceXReference = Math.Round(dcSelectBalanceXReference, oAccount.iNbDecimalMax)
                                End If

                                ' 2nd balance calculation - not run if the reference date is today - balance first = balance second
                                If oDTP_DateReference.Value.Date <> Date.Today Then

                                    ' The second pass repeats the first against today's rate table
                                    ' and today's security rows, valued at today. Its DateEffect
                                    ' filter still compares against the reference date.
                                    drCurrencyO = BddMod.oDataSetMain.Tables(stTableBalanceN2).Rows.Find(oAccount.stCurrency)
                                    If Not drCurrencyO Is Nothing Then
                                        dcExchangeRateBalanceN = CDec(drCurrencyO.Item("Balance"))
                                    Else
                                        dcExchangeRateBalanceN = 0
                                    End If

                                    If dcExchangeRateBalanceN <> 0 Then

                                        ' stCurrencyNameLast is cleared so the first row of this
                                        ' pass always fetches its rate from the today table, not
                                        ' the one cached by the first pass.
                                        stCurrencyNameLast = String.Empty
                                        drArray = BddMod.oDataSetMain.Tables("DateLastValuesAccountCurrent").Select("IdAccount = " & oAccount.iIdAccount, "DateRevision DESC")

                                        iIdXRevisionN2 = 0
                                        iPositionInViewN2 = 0
                                        For Each drQueryN2 In drArray
                                            If iIdXRevisionN2 <> CInt(drQueryN2.Item("IdAccount")) OrElse iPositionInViewN2 <> CInt(drQueryN2.Item("PositionInView")) Then

                                                If iIdXRevisionN2 <> 0 Then
                                                    ' Old revision has changed
                                                    dcSelectBalanceN2 = Math.Round(dcSelectBalanceN2, oAccount.iNbDecimalMax)
                                                    dcSelectBalanceN2XReference = Math.Round(dcSelectBalanceN2XReference, oAccount.iNbDecimalMax)
                                                End If

                                                iIdXRevisionN2 = CInt(drQueryN2.Item("IdAccount"))
                                                iPositionInViewN2 = CInt(drQueryN2.Item("PositionInView"))
                                            End If

                                            If String.Compare(stCurrencyNameLast, drQueryN2.Item("TGVA_Currency").ToString, True) <> 0 Then
                                                stCurrencyNameLast = drQueryN2.Item("TGVA_Currency").ToString
                                                drCurrencyXN2 = BddMod.oDataSetMain.Tables(stTableBalanceN2).Rows.Find(stCurrencyNameLast)
                                                If Not drCurrencyXN2 Is Nothing Then
                                                    dcExchangeRateCurrency = CDec(drCurrencyXN2.Item("Balance"))
                                                Else
                                                    dcExchangeRateCurrency = 0
                                                End If
                                            End If

                                            If drQueryN2.Item("DateOperation") IsNot DBNull.Value AndAlso CDate(drQueryN2.Item("DateOperation")) > dtDateLastBalanceN2 Then dtDateLastBalanceN2 = CDate(drQueryN2.Item("DateOperation"))

                                            ' Today's date is used as the valuation date, so this
                                            ' balance reflects current rates, while the first pass
                                            ' reflects the reference date.
                                            dcBalanceOperationN2 = BddMod.Get_TSBalanceOrGain(False, drQueryN2, Date.Today, dcExchangeRateCurrency, dcExchangeRateBalanceN, 15)
                                            dcSelectBalanceN2 += dcBalanceOperationN2

                                            If drQueryN2.Item("DateEffect") IsNot DBNull.Value Then
                                                If drQueryN2.Item("DateEffect") Is DBNull.Value Then Continue For
                                                If CDate(drQueryN2.Item("DateEffect")) > oDTP_DateReference.Value.Date Then Continue For
                                            End If

                                            dcSelectBalanceN2XReference += dcBalanceOperationN2
                                        Next

                                        dcSelectBalanceN2 = Math.Round(dcSelectBalanceN2, oAccount.iNbDecimalMax)
                                        dcSelectBalanceN2XReference = Math.Round(dcSelectBalanceN2XReference, oAccount.iNbDecimalMax)

                                    End If

                                Else
                                    ' Current date: first balance copied into second balance
                                    dcSelectBalanceN2 = dcSelectBalance
                                    ' When the reference date is today, the second pass would give
                                    ' the same results, so the first pass's balances and date are
                                    ' copied instead.
                                    dcSelectBalanceN2XReference = dcSelectBalanceXReference
                                    dtDateLastBalanceN2 = dtDateLastBalance
                                End If

                                ' A Credit account with a linked current account gets a
                                ' remaining-debt figure. It is the card balance plus the linked
                                ' account's stored balance at the reference date, rounded to the
                                ' larger decimals of the two accounts.
                                If oAccount.Kind = BddMod.AType.Credit AndAlso oAccount.iIdCurrentAssociated > 0 Then
                                    drCurrencyOXReference = BddMod.oDataSetMain.Tables("DateLastValuesAccountReference").Rows.Find(oAccount.iIdCurrentAssociated)

                                    ' Search the current account associated to the card
                                    For Each oNodeAccountTypeXSource As TreeNode In oNodeCollectionAccountHolderTypes
                                        ' The loop searches every holder type, checked or not, for
                                        ' the linked account's AccountHolder. If no match is
                                        ' found, oAccountXReference keeps the empty holder created
                                        ' above.
                                        For Each oNodeAccountXSource As TreeNode In oNodeAccountTypeXSource.Nodes
                                            Dim oAccountX As BddMod.AccountHolder = CType(oNodeAccountXSource.Tag, BddMod.AccountHolder)
                                            If oAccountX.iIdAccount = oAccount.iIdCurrentAssociated Then
                                                oAccountXReference = CType(oNodeAccountXSource.Tag, BddMod.AccountHolder)
                                                Exit For
                                            End If
                                        Next
                                    Next

                                    ' Current account associated to the card - only with the same currency
                                    If Not drCurrencyOXReference Is Nothing AndAlso oAccount.stCurrency = oAccountXReference.stCurrency Then
                                        ' The remaining debt is computed only when the linked
                                        ' account has a stored balance row and the same currency
                                        ' as the card. For example, a card at -300.00 and a linked
                                        ' account at 1000.00 give 700.00, and the warning date is
                                        ' the linked row's latest revision.
                                        iNbDecimal = oAccount.iNbDecimalMax
                                        If oAccountXReference.iNbDecimalMax > oAccount.iNbDecimalMax Then iNbDecimal = oAccountXReference.iNbDecimalMax
                                        dcRemaingDebt = dcSelectBalance + Math.Round(CDec(drCurrencyOXReference.Item("Balance")), iNbDecimal)
                                        dtDateWarning = BddMod.FormatDate_BddToDate(drCurrencyOXReference.Item("DateRevision").ToString)
                                    End If
                                End If

                            End If

                            ' Balance of deposits
                            drAccount = BddMod.oDataSetMain.Tables("DateLastValuesAccountReference").Rows.Find(oAccount.iIdAccount)
                            ' This is the stored account balance at the reference date. A missing
                            ' row gives a zero balance and no date, and TGV_CellBalance then
                            ' writes nothing for a zero pair.
                            If Not drAccount Is Nothing Then
                                dcSelectBalanceCurrent = Math.Round(CDec(drAccount.Item("Balance")), oAccount.iNbDecimalMax)
                                If drAccount.Item("DateRevision") IsNot DBNull.Value Then dtDateCurrentBalance = CDate(drAccount.Item("DateRevision")).Date Else dtDateCurrentBalance = Nothing
                            Else
                                dcSelectBalanceCurrent = 0
                                dtDateCurrentBalance = Nothing
                            End If
                            ' A warning date that is set is moved forward to the account's own
                            ' latest revision date when that date is later.
                            If dtDateWarning <> Nothing AndAlso dtDateCurrentBalance > dtDateWarning Then dtDateWarning = dtDateCurrentBalance

                            ' For the Balance column, TGV_CellBalance receives the stored balance,
                            ' the security balance at the reference date and the in-effect part of
                            ' it, the card's remaining debt, the stored and last operation dates,
                            ' and the warning date. Its zero and non-zero cases decide what is
                            ' displayed.
                            TGV_CellBalance(oTGV, oAccount, oAccountXReference _
                            , oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition) _
                            , oTGV.Columns.Item("TGVA_Balance").Index _
                            , dcSelectBalanceCurrent _
                            , dcSelectBalance _
                            , dcSelectBalanceXReference _
                            , dcRemaingDebt _
                            , dtDateCurrentBalance _
                            , dtDateLastBalance _
                            , dtDateWarning _
                            , iAccountRowActive _
                            )

                            ' Future credits
                            drAccount = BddMod.oDataSetMain.Tables("DateHistoryValuesAccount").Rows.Find(oAccount.iIdAccount)
                            ' The credit date is reset for every account; without that, a previous
                            ' account's date could count as this account's latest date further
                            ' down.
                            dtDateCredit = Nothing
                            If Not drAccount Is Nothing Then
                                dcSelectBalanceCredit = Math.Round(CDec(drAccount.Item("Balance")), oAccount.iNbDecimalMax)
                                If drAccount.Item("DateRevision") IsNot DBNull.Value Then dtDateCredit = CDate(drAccount.Item("DateRevision")).Date
                                ' The Credit cell is written only when future credits exist.
                                ' Otherwise the cell stays empty and the amount counts as 0 in the
                                ' future totals.
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Credit").Index).Value = BddMod.FormatNumber_Transaction(dcSelectBalanceCredit, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                                BddMod.TGV_CellForecolor(oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition), oTGV.Columns.Item("TGVA_Credit").Index, dcSelectBalanceCredit, oAccount.iNbDecimalMax)
                            Else
                                dcSelectBalanceCredit = 0
                            End If

                            ' Future debits
                            drAccount = BddMod.oDataSetMain.Tables("DateHistoryValuesCurrent").Rows.Find(oAccount.iIdAccount)
                            ' Debits are handled like credits. The Debit query kept only negative
                            ' amounts, so this value is zero or negative.
                            dtDateDebit = Nothing
                            If Not drAccount Is Nothing Then
                                dcSelectBalanceDebit = Math.Round(CDec(drAccount.Item("Balance")), oAccount.iNbDecimalMax)
                                If drAccount.Item("DateRevision") IsNot DBNull.Value Then dtDateDebit = CDate(drAccount.Item("DateRevision")).Date
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Debit").Index).Value = BddMod.FormatNumber_Transaction(dcSelectBalanceDebit, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                                BddMod.TGV_CellForecolor(oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition), oTGV.Columns.Item("TGVA_Debit").Index, dcSelectBalanceDebit, oAccount.iNbDecimalMax)
                            Else
                                dcSelectBalanceDebit = 0
                            End If

                            ' Blocked balance
                            drAccount = BddMod.oDataSetMain.Tables("DateLastValuesAccountCurrentBlocked").Rows.Find(oAccount.iIdAccount)
                            ' The blocked sum and its latest block date are paired with the second
                            ' security balance. The BlockSolde column is written through
                            ' TGV_CellBalance with no linked account and no remaining debt.
                            If Not drAccount Is Nothing Then
                                dcSelectBalanceBlocked = Math.Round(CDec(drAccount.Item("Balance")), oAccount.iNbDecimalMax)
                                If drAccount.Item("DateBlock") IsNot DBNull.Value Then dtDateBlock = CDate(drAccount.Item("DateBlock")).Date Else dtDateBlock = Nothing
                            Else
                                dcSelectBalanceBlocked = 0
                                dtDateBlock = Nothing
                            End If

                            ' Column BlockSolde
                            TGV_CellBalance(oTGV, oAccount, Nothing _
                            , oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition) _
                            , oTGV.Columns.Item("TGVA_BlockSolde").Index _
                            , dcSelectBalanceBlocked _
                            , dcSelectBalanceN2 _
                            , dcSelectBalanceN2XReference _
                            , 0 _
                            , dtDateBlock _
                            , dtDateLastBalanceN2 _
                            , Date.MinValue _
                            , iAccountRowActive _
                            )

                            ' The date shown for the future balance is the latest of the stored,
                            ' credit and debit dates. An unset date is Nothing, the minimum Date,
                            ' so it never wins.
                            dtLast = dtDateCurrentBalance

                            If dtDateCredit > dtLast Then dtLast = dtDateCredit
                            If dtDateDebit > dtLast Then dtLast = dtDateDebit

                            ' The BalanceN2 column combines stored, credit and debit amounts. For
                            ' example, 1000 stored, 200 of future credits and -150 of future
                            ' debits give 1050. The second security balance is added through
                            ' TGV_CellBalance.
                            TGV_CellBalance(oTGV, oAccount, Nothing _
                            , oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition) _
                            , oTGV.Columns.Item("TGVA_BalanceN2").Index _
                            , dcSelectBalanceCurrent + dcSelectBalanceCredit + dcSelectBalanceDebit _
                            , dcSelectBalanceN2 _
                            , dcSelectBalanceN2XReference _
                            , 0 _
                            , dtLast _
                            , dtDateLastBalanceN2 _
                            , Date.MinValue _
                            , iAccountRowActive _
                            )

                            ' Column BlockInfo
                            If oAccount.Kind = BddMod.AType.Credit OrElse oAccount.Kind = BddMod.AType.Liability OrElse oAccount.Kind = BddMod.AType.Loan Then
                                ' Credit, Liability and Loan accounts show the resource text in
                                ' BlockInfo instead of a computed value.
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_BlockInfo").Index).Value = BddMod.oRM.GetString("MsgBoxBlockNA")
                            Else
                                ' The date is reset for each account. dcBalanceBlockInfo is not
                                ' reset, but for the three debt kinds it is read only by the Flag2
                                ' check, which skips those kinds.
                                dtDateBlockInfo = Nothing
                                ' Transactions are queried only when the account has future
                                ' credits or debits. Otherwise BlockInfo simply repeats the stored
                                ' balance and its date.
                                If dcSelectBalanceCredit <> 0 OrElse dcSelectBalanceDebit <> 0 Then
                                    ' Matches transactions after the reference date where the
                                    ' account is either the TIAS side or the IdAccount side of the
                                    ' transaction.
                                    stQueryBlock = "(Transactions.TIAS = " & oAccount.iIdAccount _
                                    & " AND Transactions.DateOperation > '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
                                    & "') OR (Transactions.IdAccount = " & oAccount.iIdAccount _
                                    & " AND Transactions.DateOperation > '" & BddMod.FormatDate_DateToBdd(oDTP_DateReference.Value.Date) _
                                    & "')"

                                    ' Two single-row subqueries are joined, so the result has one
                                    ' row holding the amount total and the latest operation date.
                                    ' DateBlockMin is reloaded for each account that needs it and
                                    ' removed after the loop.
                                    dsQuery = "SELECT * FROM (SELECT SUM(Amount) AS TGVA_BlockInfo FROM Transactions WHERE " & stQueryBlock _
                                    & "), (SELECT MAX(DateOperation) AS DateRevision FROM Transactions WHERE " & stQueryBlock _
                                    & ")"
                                    BddMod.LoadTableBddInTableDts("DateBlockMin", dsQuery, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                                    ' BlockInfo is the stored balance plus the rounded sum of the
                                    ' later transactions.
                                    dcBalanceBlockInfo = dcSelectBalanceCurrent + Math.Round(CDec(BddMod.oDataSetMain.Tables("DateBlockMin").Rows(0).Item("TGVA_BlockInfo")), oAccount.iNbDecimalMax)
                                    If BddMod.oDataSetMain.Tables("DateBlockMin").Rows(0).Item("DateRevision") IsNot DBNull.Value Then dtDateBlockInfo = CDate(BddMod.oDataSetMain.Tables("DateBlockMin").Rows(0).Item("DateRevision"))
                                Else
                                    dcBalanceBlockInfo = dcSelectBalanceCurrent
                                    dtDateBlockInfo = dtDateCurrentBalance
                                End If

                                TGV_CellBalance(oTGV, oAccount, Nothing _
                                , oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition) _
                                , oTGV.Columns.Item("TGVA_BlockInfo").Index _
                                , dcBalanceBlockInfo _
                                , 0 _
                                , 0 _
                                , 0 _
                                , dtDateBlockInfo _
                                , dtDateLastBalance _
                                , Date.MinValue _
                                , iAccountRowActive _
                                )
                            End If

                            ' The currency cell stays the account's own code. TGV_CurrencyChange
                            ' later reads this cell to find the account's rate.
                            oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Currency").Index).Value = oAccount.stCurrency

                            ' Flag1 is based on the stored balance plus the security balance at
                            ' the reference date. A zero sum shows a blank icon, and the
                            ' thresholds are tested in order.
                            dcAlert = dcSelectBalanceCurrent + dcSelectBalance
                            If dcAlert <> 0 Then
                                ' Red applies below iAlert1, yellow below iAlert2, violet at or
                                ' above a non-zero iAlert3, and green otherwise. For example, with
                                ' thresholds 0, 500 and 5000, sums of -20, 300, 6000 and 1200 give
                                ' red, yellow, violet and green.
                                If dcAlert < oAccount.iAlert1 Then
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flagred.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).ToolTipText = BddMod.oRM.GetString("State_23") & BddMod.SpaceEx(2) & "; < " & oAccount.iAlert1
                                ElseIf dcAlert < oAccount.iAlert2 Then
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flagyellow.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).ToolTipText = BddMod.oRM.GetString("State_22") & BddMod.SpaceEx(2) & "; < " & oAccount.iAlert2
                                ElseIf oAccount.iAlert3 <> 0 AndAlso dcAlert >= oAccount.iAlert3 Then
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flagviolet.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).ToolTipText = BddMod.oRM.GetString("State_21") & BddMod.SpaceEx(2) & "; >= " & oAccount.iAlert3
                                Else
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flaggreen.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).ToolTipText = BddMod.oRM.GetString("State_24") & BddMod.SpaceEx(2) & "; >= " & oAccount.iAlert2
                                End If
                            Else
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag1").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
                            End If

                            ' Flag2 uses the same thresholds on BlockInfo plus the second security
                            ' balance, and is shown only for account kinds other than Credit,
                            ' Liability and Loan.
                            dcAlert = dcBalanceBlockInfo + dcSelectBalanceN2
                            ' Alert on balance for types - No types: Credit, Liabilities, Loan
                            If dcAlert <> 0 AndAlso oAccount.Kind <> BddMod.AType.Credit AndAlso oAccount.Kind <> BddMod.AType.Liability AndAlso oAccount.Kind <> BddMod.AType.Loan Then
                                If dcAlert < oAccount.iAlert1 Then
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flagred.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).ToolTipText = BddMod.oRM.GetString("State_23") & BddMod.SpaceEx(2) & "; < " & oAccount.iAlert1
                                ElseIf dcAlert < oAccount.iAlert2 Then
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flagyellow.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).ToolTipText = BddMod.oRM.GetString("State_22") & BddMod.SpaceEx(2) & "; < " & oAccount.iAlert2
                                ElseIf oAccount.iAlert3 <> 0 AndAlso dcAlert >= oAccount.iAlert3 Then
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flagviolet.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).ToolTipText = BddMod.oRM.GetString("State_21") & BddMod.SpaceEx(2) & "; >= " & oAccount.iAlert3
                                Else
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_flaggreen.ico"))
                                    oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).ToolTipText = BddMod.oRM.GetString("State_24") & BddMod.SpaceEx(2) & "; >= " & oAccount.iAlert2
                                End If
                            Else
                                ' A blank icon is set explicitly so every image cell has an image.
                                oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Cells.Item(oTGV.Columns.Item("TGVA_Flag2").Index).Value = New Bitmap(BddMod.oIcon.ImageList_flag.Images.Item("icon_blank.ico"))
                            End If

                            ' Store the account, the balance and the future balance
                            gcLastStateTag.strAccount = oAccount
                            ' dcBalance is the current total used for conversion.
                            ' TGV_CurrencyChange converts it into the reference currency and adds
                            ' it to the type's total.
                            gcLastStateTag.dcBalance = dcSelectBalanceCurrent + dcSelectBalance
                            ' dcBalanceFutur is stored plus future credits plus future debits plus
                            ' the second security balance. TGV_CurrencyChange converts it with the
                            ' second rate table.
                            gcLastStateTag.dcBalanceFutur = dcSelectBalanceCurrent + dcSelectBalanceCredit + dcSelectBalanceDebit + dcSelectBalanceN2
                            ' The tag on each account row also lets TGV_Account_CellContentClick
                            ' find the AccountHolder for the clicked row.
                            oTGV.Nodes.Item(iLevelPosition - 1).Nodes.Item(iLevelChildPosition).Tag = gcLastStateTag

                            iLevelChildPosition += 1
                        End If

                    Next
                End If
            Next

            ' These tables are removed so the next fill can load them again under the same names.
            ' The two optional tables are removed only when this run created them.
            BddMod.oDataSetMain.Tables.Remove("DateLastValuesAccountReference")
            BddMod.oDataSetMain.Tables.Remove("DateHistoryValuesAccount")
            BddMod.oDataSetMain.Tables.Remove("DateHistoryValuesCurrent")
            BddMod.oDataSetMain.Tables.Remove("DateLastValuesAccountCurrentBlocked")
            BddMod.oDataSetMain.Tables.Remove("DateLastValuesAccount")

            If Not BddMod.oDataSetMain.Tables.Item("DateLastValuesAccountCurrent") Is Nothing Then
                BddMod.oDataSetMain.Tables.Remove("DateLastValuesAccountCurrent")
            End If

            ' After the tables are removed, the rate tables chosen above are handed to
            ' TGV_CurrencyChange, which fills the type and grand totals and removes those tables.
            If Not BddMod.oDataSetMain.Tables.Item("DateBlockMin") Is Nothing Then
                BddMod.oDataSetMain.Tables.Remove("DateBlockMin")
            End If

            ' Totals in the reference currency
            TGV_CurrencyChange(oTGV, stTableBalanceN, stTableBalanceN2)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one balance cell from a pair of amounts: dcBalance (the stored or block part) and
    ''' dcBalanceFUture (the computed part). When both are non-zero, it shows their sum. When only
    ''' one is non-zero, it shows that one. When both are zero, it leaves the cell untouched. Narrow
    ''' mode puts the number in the cell with the details in a tooltip; wide mode writes two lines
    ''' in the cell.
    ''' </summary>
    Private Sub TGV_CellBalance( _
    ByVal oTGV As AdvancedDataGridView.TreeGridView, _
    ByVal oAccount As BddMod.AccountHolder, _
    ByVal oAccountXReference As BddMod.AccountHolder, _
    ByVal oNodeValue As AdvancedDataGridView.TreeGridNode, _
    ByVal iColumnIndex As Integer, _
    ByVal dcBalance As Decimal, _
    ByVal dcBalanceFUture As Decimal, _
    ByVal dcRemaningDebt As Decimal, _
    ByVal dcRemaningOut As Decimal, _
    ByVal dtDateDebut As Date, _
    ByVal dtDateFin As Date, _
    ByVal dtDateLast As Date, _
    ByVal iAccountRowActive As Integer _
    )
        Dim dcAll1, dcAll2 As Decimal
        Dim dtDateAll, dtDateAllReference As Date
        Dim stDcBalanceGlb, stDcBalanceGlbFutur, stDcBalanceAll1, stDcBalanceAll2 As String
        Dim stFuture, stDebt, stOut, stBalance As String
        Dim stPadded() As String
        Dim stToolTip As String
        Dim iNbDecimalMax, iNbDecimalDisplay As Integer

        Try
            ' Both amounts are non-zero. The cell shows dcAll1, and the tooltip can add dcAll2,
            ' the stored amount plus the remaining debt, floored at zero.
            If dcBalance <> 0 AndAlso dcBalanceFUture <> 0 Then
                dcAll1 = dcBalance + dcBalanceFUture
                dcAll2 = dcBalance + dcRemaningDebt

                ' For example, a stored 1000 with a remaining debt of -1500 gives -500, which is
                ' shown as 0.
                If dcAll2 < 0 Then dcAll2 = 0

                stDcBalanceGlb = BddMod.FormatNumber_Transaction(dcBalance, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                stDcBalanceGlbFutur = BddMod.FormatNumber_Transaction(dcBalanceFUture, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                stDcBalanceAll1 = BddMod.FormatNumber_Transaction(dcAll1, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                stDcBalanceAll2 = BddMod.FormatNumber_Transaction(dcAll2, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)

                ' The combined line carries the later of the two dates.
                dtDateAll = dtDateDebut
                If dtDateFin > dtDateDebut Then dtDateAll = dtDateFin

                ' Display balance number and value and date and tooltiptext
                BddMod.TGV_CellForecolor(oNodeValue, iColumnIndex, dcAll1, oAccount.iNbDecimalMax)

                ' Narrow mode, display index 0: the cell holds the total, for example 1000 +
                ' (-200) = 800. The tooltip lists the parts, and the text values are passed
                ' through PadnTextOrNumeric together before the lines are built.
                If iAccountRowActive = 0 Then
                    oNodeValue.Cells.Item(iColumnIndex).Value = BddMod.FormatNumber_Transaction(dcAll1, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)

                    ' When the remaining debt differs from the computed part, a third tooltip line
                    ' shows dcAll2. Otherwise only the computed and stored lines appear.
                    If dcBalanceFUture <> dcRemaningDebt Then
                        stPadded = New String() {stDcBalanceGlbFutur, stDcBalanceGlb, stDcBalanceAll2}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateDebut.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28") & Environment.NewLine _
                              & stPadded(2) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAll.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_29")
                        stToolTip = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_25") & Environment.NewLine _
                              & stToolTip
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stToolTip
                    Else
                        stPadded = New String() {stDcBalanceGlbFutur, stDcBalanceGlb}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateDebut.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28")
                        stToolTip = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_25") & Environment.NewLine _
                              & stToolTip
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stToolTip
                    End If
                Else
                    ' Wide mode writes both parts into the cell on two lines, each with its
                    ' resource label and date, and keeps the totals for the tooltip.
                    oNodeValue.Cells.Item(iColumnIndex).Value = stDcBalanceGlbFutur & BddMod.SpaceEx(2) & "(" & BddMod.oRM.GetString("State_28") & "(" & BddMod.SpaceEx(2) & dtDateFin.ToShortDateString & Environment.NewLine _
                    & stDcBalanceGlb & BddMod.SpaceEx(2) & "(" & BddMod.oRM.GetString("State_29") & "(" & BddMod.SpaceEx(2) & dtDateDebut.ToShortDateString

                    ' The tooltip here shows dcAll1, and also dcAll2 when the remaining debt
                    ' differs from the computed part.
                    If dcBalanceFUture <> dcRemaningDebt Then
                        stPadded = New String() {stDcBalanceAll1, stDcBalanceAll2}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                                  & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateDebut.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_29")
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                                  & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAll.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28") & Environment.NewLine _
                                  & stToolTip
                    Else
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stDcBalanceAll1 & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                                  & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAll.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28")
                    End If
                End If
            End If

            ' Only the computed part is non-zero. The card-related figures can appear here: the
            ' remaining debt and the linked-account amount in dcRemaningOut.
            If dcBalance = 0 AndAlso dcBalanceFUture <> 0 Then
                stFuture = BddMod.FormatNumber_Transaction(dcBalanceFUture, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                stDebt = BddMod.FormatNumber_Transaction(dcRemaningDebt, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                ' The linked amount is formatted with the larger maximum and display decimals of
                ' the card and its linked account. The Balance call passes the linked holder here,
                ' while the other columns pass Nothing.
                iNbDecimalMax = oAccount.iNbDecimalMax
                If oAccountXReference.iNbDecimalMax > oAccount.iNbDecimalMax Then iNbDecimalMax = oAccountXReference.iNbDecimalMax
                iNbDecimalDisplay = oAccount.iNbDecimalDisplay
                If oAccountXReference.iNbDecimalDisplay > oAccount.iNbDecimalDisplay Then iNbDecimalDisplay = oAccountXReference.iNbDecimalDisplay
                stOut = BddMod.FormatNumber_Transaction(dcRemaningOut, iNbDecimalMax, iNbDecimalDisplay, True, False)
                ' The linked line carries the later of the last operation date and the warning
                ' date.
                dtDateAllReference = dtDateFin
                If dtDateLast > dtDateFin Then dtDateAllReference = dtDateLast

                BddMod.TGV_CellForecolor(oNodeValue, iColumnIndex, dcBalanceFUture, oAccount.iNbDecimalMax)

                If iAccountRowActive = 0 Then
                    oNodeValue.Cells.Item(iColumnIndex).Value = stFuture

                    ' Narrow tooltip, with four variants: debt and linked amount, linked amount
                    ' only, debt only, or the bare value. The linked lines add the linked
                    ' account's name in upper case through "State_33".
                    If dcBalanceFUture <> dcRemaningDebt AndAlso dcRemaningOut > 0 Then
                        stPadded = New String() {stFuture, stDebt, stOut}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_29") & Environment.NewLine _
                              & stPadded(2) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAllReference.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28") _
                              & BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString("State_33"), oAccountXReference.stNameDecrypted.ToUpper)
                        stToolTip = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_25") & Environment.NewLine _
                              & stToolTip
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stToolTip
                    ElseIf dcRemaningOut > 0 Then
                        ' Only the linked amount applies, because the remaining debt equals the
                        ' computed part.
                        stPadded = New String() {stFuture, stOut}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAllReference.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28") _
                              & BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString("State_33"), oAccountXReference.stNameDecrypted.ToUpper)
                        stToolTip = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_25") & Environment.NewLine _
                              & stToolTip
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stToolTip
                    ElseIf dcBalanceFUture <> dcRemaningDebt Then
                        stPadded = New String() {stFuture, stDebt}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_29")
                        stToolTip = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_25") & Environment.NewLine _
                              & stToolTip
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stToolTip
                    Else
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stFuture & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_25")
                    End If
                Else
                    ' Wide mode shows the computed part on one line in the cell. The debt and
                    ' linked lines go into the tooltip under the same conditions as in narrow
                    ' mode, and no tooltip is set when neither applies.
                    oNodeValue.Cells.Item(iColumnIndex).Value = stFuture & BddMod.SpaceEx(2) & "(" & BddMod.oRM.GetString("State_28") & "(" & BddMod.SpaceEx(2) & dtDateFin.ToShortDateString

                    If dcBalanceFUture <> dcRemaningDebt AndAlso dcRemaningOut > 0 Then
                        stPadded = New String() {stOut, stDebt}
                        BddMod.PadnTextOrNumeric(stPadded, True, True)
                        stToolTip = stPadded(1) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_29")
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stPadded(0) & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAllReference.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28") _
                              & BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString("State_33"), oAccountXReference.stNameDecrypted.ToUpper) & Environment.NewLine _
                              & stToolTip
                    ElseIf dcRemaningOut > 0 Then
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stOut & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateAllReference.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28") _
                              & BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString("State_33"), oAccountXReference.stNameDecrypted.ToUpper)
                    ElseIf dcBalanceFUture <> dcRemaningDebt Then
                        oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stDebt & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                              & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateFin.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_29")
                    End If
                End If
            End If

            ' Only the stored part is non-zero. It is shown with its own date, in the tooltip in
            ' narrow mode or inline in wide mode.
            If dcBalance <> 0 AndAlso dcBalanceFUture = 0 Then
                BddMod.TGV_CellForecolor(oNodeValue, iColumnIndex, dcBalance, oAccount.iNbDecimalMax)
                stBalance = BddMod.FormatNumber_Transaction(dcBalance, oAccount.iNbDecimalMax, oAccount.iNbDecimalDisplay, True, False)
                If iAccountRowActive = 0 Then
                    oNodeValue.Cells.Item(iColumnIndex).Value = stBalance
                    oNodeValue.Cells.Item(iColumnIndex).ToolTipText = stBalance & BddMod.SpaceEx(2) & oAccount.stCurrency & BddMod.SpaceEx(2) _
                          & String.Format(BddMod.oRM.GetString("State_opeDateEff"), dtDateDebut.ToShortDateString) & BddMod.SpaceEx(3) & BddMod.oRM.GetString("State_28")
                Else
                    oNodeValue.Cells.Item(iColumnIndex).Value = stBalance & BddMod.SpaceEx(2) & "(" & BddMod.oRM.GetString("State_29") & "(" & BddMod.SpaceEx(2) & dtDateDebut.ToShortDateString
                End If
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Converts every account's current and future totals into StateASetting.CurrencyDefault. It
    ''' sums them per type and in the grand-total row, and writes each account's share of its type
    ''' and each type's share of the grand total. It then removes both rate tables and updates the
    ''' host status bar and rate balance.
    ''' </summary>
    Private Sub TGV_CurrencyChange( _
    ByVal oTGV As AdvancedDataGridView.TreeGridView, _
    ByVal stTableName As String, _
    ByVal stTableNameReference As String)
        Dim iNbAccountChecked As Integer
        Dim oNodeHolder As Object
        Dim stContentClear As String
        Dim stContentZoom As String
        Dim dcExchangeRateBalance As Decimal = 0
        Dim dcExchangeRateBalanceReference As Decimal = 0
        Dim drQuery, dcQueryReference As DataRow
        Dim dcBalance, dcBalanceN2 As Decimal
        Dim dcBalanceAll As Decimal = 0
        Dim dcBalanceAllN2 As Decimal = 0
        Dim iNbDecimalDisplay, iNbDecimalMax As Integer
        Dim gcLastStateTag As StateAVariable.StateATag = Nothing
        Dim oNodeParent, oNodeChild, oNode As AdvancedDataGridView.TreeGridNode

        Try
            ' Shows the host's loading message. The currency handler calls this method directly,
            ' not through Initialize_F_StateA.
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "F_Main_TSEnter" _
                                 , New Object() {BddMod.oRM.GetString("MsgBoxLoad"), True})

            ' Work is done only when the grid has rows beyond the total and separator rows and
            ' both rate tables are loaded. Otherwise no totals change and the tables are not
            ' removed here.
            If oTGV.Nodes.Count > 2 AndAlso BddMod.oDataSetMain.Tables(stTableName) IsNot Nothing _
             AndAlso BddMod.oDataSetMain.Tables(stTableNameReference) IsNot Nothing Then
                ' With different tables, the reference currency's rate is read separately at the
                ' reference date and at today. With one shared table, the same rate serves both.
                If stTableName <> stTableNameReference Then

                    drQuery = BddMod.oDataSetMain.Tables(stTableName).Rows.Find(StateASetting.CurrencyDefault)
                    If Not drQuery Is Nothing Then dcExchangeRateBalance = CDec(drQuery.Item("Balance"))

                    dcQueryReference = BddMod.oDataSetMain.Tables(stTableNameReference).Rows.Find(StateASetting.CurrencyDefault)
                    If Not dcQueryReference Is Nothing Then dcExchangeRateBalanceReference = CDec(dcQueryReference.Item("Balance"))
                Else
                    drQuery = BddMod.oDataSetMain.Tables(stTableName).Rows.Find(StateASetting.CurrencyDefault)
                    If Not drQuery Is Nothing Then
                        dcExchangeRateBalance = CDec(drQuery.Item("Balance"))
                        dcExchangeRateBalanceReference = CDec(drQuery.Item("Balance"))
                    End If
                End If

                ' If either reference rate is missing or zero, no conversion takes place. The
                ' tables are still removed afterwards.
                If dcExchangeRateBalance <> 0 AndAlso dcExchangeRateBalanceReference <> 0 Then
                    iNbDecimalMax = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "StateAccount.dll"), "Plugin", "NbDecimalMaxGetOption", Nothing))

                    iNbDecimalDisplay = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugins"), "StateAccount.dll"), "Plugin", "NbDecimalDisplayGetOption", Nothing))

                    ' Every top-level row with a tag is treated as a parent: the total row, which
                    ' has no children, and each type row. The separator row has no tag and is
                    ' skipped.
                    For Each oNodeParent In oTGV.Nodes
                        If Not oNodeParent.Tag Is Nothing Then

                            ' The per-type totals are reset for each parent row, so each type is
                            ' summed separately.
                            dcBalance = 0
                            dcBalanceN2 = 0

                            ' The first pass over the children converts each account's balances
                            ' and adds them to the type totals. The percentages need the finished
                            ' totals, so they are written in a second pass.
                            For Each oNodeChild In oNodeParent.Nodes
                                If Not oNodeChild.Tag Is Nothing Then
                                    gcLastStateTag = CType(oNodeChild.Tag, StateAVariable.StateATag)

                                    ' Balance
                                    drQuery = BddMod.oDataSetMain.Tables(stTableName).Rows.Find(oNodeChild.Cells.Item(oTGV.Columns.Item("TGVA_Currency").Index).Value.ToString)
                                    ' The conversion is balance divided by the account currency's
                                    ' rate times the reference currency's rate, rounded to the
                                    ' account's maximum decimals. For example, 100 at rate 2 with
                                    ' a reference rate of 1 gives 50. An account whose currency
                                    ' has no rate, or a zero rate, is left out of the totals.
                                    If drQuery IsNot Nothing AndAlso CDec(drQuery.Item("Balance")) <> 0 Then
                                        gcLastStateTag.dcBalanceInCurRef = Math.Round((gcLastStateTag.dcBalance / CDec(drQuery.Item("Balance"))) * dcExchangeRateBalance, gcLastStateTag.strAccount.iNbDecimalMax)
                                        dcBalance += gcLastStateTag.dcBalanceInCurRef
                                    End If

                                    ' Balance Futur
                                    dcQueryReference = BddMod.oDataSetMain.Tables(stTableNameReference).Rows.Find(oNodeChild.Cells.Item(oTGV.Columns.Item("TGVA_Currency").Index).Value.ToString)
                                    ' The future balance is converted the same way, with the rate
                                    ' table for today.
                                    If dcQueryReference IsNot Nothing AndAlso CDec(dcQueryReference.Item("Balance")) <> 0 Then
                                        gcLastStateTag.dcBalanceFuturInCurRef = Math.Round((gcLastStateTag.dcBalanceFutur / CDec(dcQueryReference.Item("Balance"))) * dcExchangeRateBalanceReference, gcLastStateTag.strAccount.iNbDecimalMax)
                                        dcBalanceN2 += gcLastStateTag.dcBalanceFuturInCurRef
                                    End If

                                    oNodeChild.Tag = gcLastStateTag
                                End If
                            Next

                            ' Each account's share is its converted value divided by its type's
                            ' total, formatted with "P". When the total is zero, the percentage
                            ' cell is left unchanged.
                            For Each oNodeChild In oNodeParent.Nodes
                                If Not oNodeChild.Tag Is Nothing Then
                                    gcLastStateTag = CType(oNodeChild.Tag, StateAVariable.StateATag)

                                    ' Column Balance Percent
                                    If dcBalance <> 0 Then oNodeChild.Cells.Item(oTGV.Columns.Item("TGVA_PercentBalance").Index).Value = (gcLastStateTag.dcBalanceInCurRef / dcBalance).ToString("P")
                                    ' Column Balance N2 Percent
                                    If dcBalanceN2 <> 0 Then oNodeChild.Cells.Item(oTGV.Columns.Item("TGVA_PercentBalanceN2").Index).Value = (gcLastStateTag.dcBalanceFuturInCurRef / dcBalanceN2).ToString("P")
                                End If
                            Next

                            ' The type row shows the selected combo currency and its converted
                            ' totals. The total row passes through here too with zero totals; the
                            ' grand totals written after the loop overwrite that.
                            oNodeParent.Cells.Item(oTGV.Columns.Item("TGVA_Currency").Index).Value = CurrencyComboBox.SelectedItem.ToString
                            oNodeParent.Cells.Item(oTGV.Columns.Item("TGVA_Balance").Index).Value = BddMod.FormatNumber_Transaction(dcBalance, iNbDecimalMax, iNbDecimalDisplay, True, False)
                            BddMod.TGV_CellForecolor(oNodeParent, oTGV.Columns.Item("TGVA_Balance").Index, dcBalance, iNbDecimalMax)

                            oNodeParent.Cells.Item(oTGV.Columns.Item("TGVA_BalanceN2").Index).Value = BddMod.FormatNumber_Transaction(dcBalanceN2, iNbDecimalMax, iNbDecimalDisplay, True, False)
                            BddMod.TGV_CellForecolor(oNodeParent, oTGV.Columns.Item("TGVA_BalanceN2").Index, dcBalanceN2, iNbDecimalMax)

                            ' The parent's tag is given an empty account and the type totals. The
                            ' totals loop below reads those totals to compute each type's share.
                            gcLastStateTag.strAccount = New BddMod.AccountHolder
                            gcLastStateTag.dcBalanceInCurRef = dcBalance
                            gcLastStateTag.dcBalanceFuturInCurRef = dcBalanceN2
                            oNodeParent.Tag = gcLastStateTag

                            ' The grand totals add up every parent row's totals. The total row's
                            ' zero totals do not change the sum.
                            dcBalanceAll = dcBalanceAll + dcBalance
                            dcBalanceAllN2 = dcBalanceAllN2 + dcBalanceN2
                        End If
                    Next

                    ' Totals
                    For Each oNode In oTGV.Nodes
                        ' Only rows with children and a tag get a share of the grand total, which
                        ' means the type rows. The total row has no children and gets no
                        ' percentage.
                        If oNode.Nodes.Count > 0 AndAlso Not oNode.Tag Is Nothing Then
                            gcLastStateTag = CType(oNode.Tag, StateAVariable.StateATag)

                            If dcBalanceAll <> 0 Then
                                oNode.Cells.Item(oTGV.Columns.Item("TGVA_PercentBalance").Index).Value = (gcLastStateTag.dcBalanceInCurRef / dcBalanceAll).ToString("P")
                                oNode.Cells.Item(oTGV.Columns.Item("TGVA_PercentBalance").Index).Style.ForeColor = GesFineColor.ColorTextValueDark
                            End If

                            If dcBalanceAllN2 <> 0 Then
                                oNode.Cells.Item(oTGV.Columns.Item("TGVA_PercentBalanceN2").Index).Value = (gcLastStateTag.dcBalanceFuturInCurRef / dcBalanceAllN2).ToString("P")
                                oNode.Cells.Item(oTGV.Columns.Item("TGVA_PercentBalanceN2").Index).Style.ForeColor = GesFineColor.ColorTextValueDark
                            End If
                        End If
                    Next

                    ' The grand totals go into row 0 in the selected currency, coloured by sign
                    ' through TGV_CellForecolor.
                    oTGV.Nodes.Item(0).Cells.Item(oTGV.Columns.Item("TGVA_Currency").Index).Value = CurrencyComboBox.SelectedItem.ToString
                    oTGV.Nodes.Item(0).Cells.Item(oTGV.Columns.Item("TGVA_Balance").Index).Value = BddMod.FormatNumber_Transaction(dcBalanceAll, iNbDecimalMax, iNbDecimalDisplay, True, False)
                    BddMod.TGV_CellForecolor(oTGV.Nodes.Item(0), oTGV.Columns.Item("TGVA_Balance").Index, dcBalanceAll, iNbDecimalMax)

                    oTGV.Nodes.Item(0).Cells.Item(oTGV.Columns.Item("TGVA_BalanceN2").Index).Value = BddMod.FormatNumber_Transaction(dcBalanceAllN2, iNbDecimalMax, iNbDecimalDisplay, True, False)
                    BddMod.TGV_CellForecolor(oTGV.Nodes.Item(0), oTGV.Columns.Item("TGVA_BalanceN2").Index, dcBalanceAllN2, iNbDecimalMax)
                End If


                ' The rate tables are removed here, so the currency handler must reload them
                ' before each call.
                If Not BddMod.oDataSetMain.Tables(stTableName) Is Nothing Then BddMod.oDataSetMain.Tables.Remove(stTableName)
                If Not BddMod.oDataSetMain.Tables(stTableNameReference) Is Nothing Then BddMod.oDataSetMain.Tables.Remove(stTableNameReference)
            End If

            ' Number of checked accounts
            Dim oPlugin As PluginUIInterface.IPlugin = CType(BddMod.Get_Plugin("SelectAccount", True), PluginUIInterface.IPlugin)
            ' ReturnCheckedItem is called with an empty filter. A Nothing result counts as zero
            ' checked accounts in the status text.
            Dim stCheckedFilter As String = Nothing
            oNodeHolder = oPlugin.ReturnCheckedItem(stCheckedFilter)
            iNbAccountChecked = 0
            If oNodeHolder IsNot Nothing Then iNbAccountChecked = CType(oNodeHolder, BddMod.AccountHolder()).Length
            stContentClear = BddMod.SpaceEx(1) & String.Format(BddMod.oRM.GetString("State_92"), iNbAccountChecked)
            stContentZoom = String.Empty
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName) _
            , BddMod.GFForPluginClass _
            , "F_Main_TSStatusUpdate", New Object() {PluginNameMain, stContentClear, stContentZoom} _
            )

            ' Tells the host to update its rate balance after every conversion.
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName) _
            , BddMod.GFForPluginClass _
            , "UpDateRateBalance", New Object() {True} _
            )
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "F_StateA - Event"
    ''' <summary>
    ''' A currency change saves the new default and reloads the rate tables, because
    ''' TGV_CurrencyChange removed them. It then reruns only the conversion and totals on the
    ''' existing grid, with no new balance queries. The handler does nothing while bGlobalInProgress
    ''' is set, for example while the combo is being filled.
    ''' </summary>
    Private Sub TSCB_StateCurrency_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim stTableBalanceN As String
        Dim stTableBalanceN2 As String

        Try
            If StateAVariable.bGlobalInProgress = False Then
                StateASetting.CurrencyDefault = CurrencyComboBox.SelectedItem.ToString

                If oDTP_DateReference.Value.Date <> Date.Today Then
                    stTableBalanceN = "DatePivotValuesCurrent"
                    stTableBalanceN2 = "DateLastValuesCurrent"
                    ' Load currency date
                    BddMod.Get_CurrencyLast(stTableBalanceN, oDTP_DateReference.Value.Date)
                    BddMod.Get_CurrencyLast(stTableBalanceN2, Date.Today)
                Else
                    stTableBalanceN = "DateLastValuesCurrent"
                    stTableBalanceN2 = "DateLastValuesCurrent"
                    ' Load currency
                    BddMod.Get_CurrencyLast(stTableBalanceN2, Date.Today)
                End If

                If Me.Controls.Count = 2 Then TGV_CurrencyChange(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView), stTableBalanceN, stTableBalanceN2)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' A display change saves the new index under the "Account" key and applies the matching column
    ''' layout. It then reloads fully, because the row heights and two-line cell text depend on the
    ''' mode. Before the grid exists, only the index is saved.
    ''' </summary>
    Private Sub TSCB_StateDisplay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If StateAVariable.bGlobalInProgress = False Then
            BddMod.SetXml_KeyValue("Account", DisplayComboBox.SelectedIndex, PluginNameMain)

            ' If the Treegridview already exists, apply the columns display
            If Me.Controls.Count = 2 Then
                If BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain) = 0 Then
                    BddMod.DGV_Apply_DisplayColumn(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountNarrow", PluginNameMain), StateAVariable.bGlobalInProgress)
                Else
                    BddMod.DGV_Apply_DisplayColumn(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountWide", PluginNameMain), StateAVariable.bGlobalInProgress)
                End If

                Initialize_F_StateA(0)
            End If
        End If
    End Sub

    Private Sub Btn_State_Calc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        BddMod.Run_Calc()
    End Sub

    ''' <summary>
    ''' Reloads once per pending date change and clears the flag only after a successful reload. On
    ''' an exception, it also resets the shared in-progress flag so later events are not blocked.
    ''' </summary>
    Private Sub oDTP_DateReference_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If StateAVariable.bGlobalInProgress = False AndAlso bGlobalInProgressDTP = True Then
                Initialize_F_StateA(0)
                bGlobalInProgressDTP = False
            End If
        Catch ex As Exception
            StateAVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Typed date edits only flag a pending reload. The reload happens on Validated, reached when
    ''' focus leaves or when Enter moves focus to the grid.
    ''' </summary>
    Private Sub oDTP_DateReference_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If StateAVariable.bGlobalInProgress = False Then bGlobalInProgressDTP = True
    End Sub
    ''' <summary>
    ''' Closing the calendar reattaches the ValueChanged handler removed in DropDown, flags the
    ''' change and reloads at once by calling the Validated handler directly.
    ''' </summary>
    Private Sub oDTP_DateReference_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
        bGlobalInProgressDTP = True
        oDTP_DateReference_Validated(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' While the calendar is open, each date the user moves through would raise ValueChanged;
    ''' detaching the handler avoids marking those as pending.
    ''' </summary>
    Private Sub oDTP_DateReference_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
    End Sub
    ''' <summary>
    ''' Enter is consumed and focus moves to the grid, which validates the picker and so triggers
    ''' the reload through the Validated handler.
    ''' </summary>
    Private Sub oDTP_DateReference_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                e.Handled = True
                bGlobalInProgressDTP = True
                If Me.Controls.Count = 2 Then CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Select()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the grid by one level through the shared tree helper, and does nothing when no
    ''' grid exists.
    ''' </summary>
    Private Sub TSMI_State_ColumnCollapse_Click()
        If Me.Controls.Count = 2 Then BddMod.TreeGridView_Collapse1Level(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView), 1)
    End Sub
    ''' <summary>
    ''' Shared by the buttons and menu items, which pass Nothing to act on the grid at Controls
    ''' index 0, and by Initialize_F_StateA. Passing a grid expands that grid directly.
    ''' </summary>
    Private Sub TSMI_State_ColumnExpand_Click(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        If oTGV Is Nothing Then
            If Me.Controls.Count = 2 Then BddMod.TreeGridView_Expand1Level(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView), 1)
        Else
            BddMod.TreeGridView_Expand1Level(oTGV, 1)
        End If
    End Sub

    Private Sub Btn_StateA_Collapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TSMI_State_ColumnCollapse_Click()
    End Sub

    Private Sub Btn_StateA_Expand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TSMI_State_ColumnExpand_Click(Nothing)
    End Sub

    Private Sub TSMI_StateA_Collapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TSMI_State_ColumnCollapse_Click()
    End Sub

    Private Sub TSMI_StateA_Expand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TSMI_State_ColumnExpand_Click(Nothing)
    End Sub

    ''' <summary>
    ''' Opens the host's column dialog with two entries, narrow and wide, each holding its board
    ''' name, layout key and stored layout string, and both pointing at the grid's columns.
    ''' iShowOption opens the dialog on the active layout.
    ''' </summary>
    Private Sub TSMI_State_ColumnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim iShowOption As Integer
        Dim sortedlistColumn As SortedList
        Dim columnsettingvalue As BddMod.ListColumns

        Try
            sortedlistColumn = New SortedList
            columnsettingvalue = New BddMod.ListColumns
            columnsettingvalue.stPluginName = PluginNameMain
            columnsettingvalue.stBoardName = BddMod.oRM.GetString("State_35") & BddMod.SpaceEx(1) & ";" & BddMod.SpaceEx(1) & BddMod.oRM.GetString("State_36")

            ' If the grid does not exist yet, it is built first so the dialog has a column
            ' collection to edit.
            If Me.Controls.Count < 2 Then Initialize_F_StateA(0)
            columnsettingvalue.oColumns = New DataGridViewColumnCollection() {CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns}
            columnsettingvalue.stKeyRegistry = "StateAccountNarrow"
            columnsettingvalue.stColumnSetting = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountNarrow", PluginNameMain)
            columnsettingvalue.iColumnBeginIndexAlwaysInvisible = -1
            sortedlistColumn.Add(0, columnsettingvalue)

            columnsettingvalue.stBoardName = BddMod.oRM.GetString("State_35") & BddMod.SpaceEx(1) & ";" & BddMod.SpaceEx(1) & BddMod.oRM.GetString("State_35b")
            columnsettingvalue.stKeyRegistry = "StateAccountWide"
            columnsettingvalue.stColumnSetting = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountWide", PluginNameMain)
            sortedlistColumn.Add(1, columnsettingvalue)

            If BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain) = 0 Then iShowOption = 0 Else iShowOption = 1
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName) _
            , BddMod.GFForPluginClass _
            , "F_Col_ShowDialog" _
            , New Object() {Handle, sortedlistColumn, iShowOption} _
            )

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Resets only the active layout, narrow or wide, to its default string. The default is saved
    ''' and applied at once when the grid exists.
    ''' </summary>
    Private Sub TSMI_State_ColumnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain) = 0 Then
                BddMod.SetXml_KeyValue("StateAccountNarrow", ColumnDefault.StateAccountNarrow, PluginNameMain)
                If Me.Controls.Count = 2 Then
                    BddMod.DGV_Apply_DisplayColumn(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.StateAccountNarrow, StateAVariable.bGlobalInProgress)
                End If
            Else
                BddMod.SetXml_KeyValue("StateAccountWide", ColumnDefault.StateAccountWide, PluginNameMain)
                If Me.Controls.Count = 2 Then
                    BddMod.DGV_Apply_DisplayColumn(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.StateAccountWide, StateAVariable.bGlobalInProgress)
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The print name box takes the selected bookmark name unless its text already starts with that
    ''' name. The printing profiles are then reloaded into the drop-down for the selected bookmark.
    ''' </summary>
    Private Sub TSMI_Print_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BddMod.stNameOfSelectedBookmark <> String.Empty AndAlso Not PrintNameTextBox.Text.StartsWith(BddMod.stNameOfSelectedBookmark) Then PrintNameTextBox.Text = BddMod.stNameOfSelectedBookmark
            Dim stPluginName As String = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_SelectedBookmark", Nothing).ToString
            BddMod.PrintingProfiles_LoadItem(PrintDropDown, stPluginName)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the host's print-profile dialog for the selected bookmark with the grid's columns and
    ''' the checked profile. Nothing happens when no grid exists.
    ''' </summary>
    Private Sub TSMI_PrintProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim stPluginName As String
        Dim stBoardName As String

        Try
            If Me.Controls.Count = 2 Then
                stBoardName = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_SelectedBookmark", Nothing).ToString
                stPluginName = BddMod.Get_PluginNameDisplay(stBoardName)
                BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName) _
                                , BddMod.GFForPluginClass _
                                , "F_Prt_ShowDialog" _
                                , New Object() {Handle, stBoardName, stPluginName, CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, BddMod.PrintingProfiles_GetItemChecked(PrintDropDown)} _
                              )
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TSMI_PageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            BddMod.oPrintGrid.PageSetup()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The preview title is the text in the print name box if there is one, otherwise the display
    ''' name of the selected bookmark. The grid is passed as a single DataGridView.
    ''' </summary>
    Private Sub TSMI_PrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim stBoardName As String
        Dim stPluginName As String

        Try
            If Me.Controls.Count = 2 Then
                stBoardName = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_SelectedBookmark", Nothing).ToString
                stPluginName = BddMod.Get_PluginNameDisplay(stBoardName)
                If PrintNameTextBox.Text <> String.Empty Then stPluginName = PrintNameTextBox.Text.Trim

                BddMod.oPrintGrid.PrintPreview(stPluginName _
                    , New DataGridView() {CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView)} _
                    , BddMod.DGVType.DGV _
                    , BddMod.PrintingProfiles_GetItemChecked(PrintDropDown) _
                    , Nothing _
                    , Nothing _
                )
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Prints with the same title rule and profile as the preview.
    ''' </summary>
    Private Sub TSMI_PrintRun_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim stBoardName As String
        Dim stPluginName As String

        Try
            If Me.Controls.Count = 2 Then
                stBoardName = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_SelectedBookmark", Nothing).ToString
                stPluginName = BddMod.Get_PluginNameDisplay(stBoardName)
                If PrintNameTextBox.Text <> String.Empty Then stPluginName = PrintNameTextBox.Text.Trim

                BddMod.oPrintGrid.PrintRun(stPluginName _
                , New DataGridView() {CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView)} _
                , BddMod.DGVType.DGV _
                , BddMod.PrintingProfiles_GetItemChecked(PrintDropDown) _
                , Nothing _
                , Nothing _
                )
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the new width into the active layout string and saves it. The in-progress check stops
    ''' programmatic layout changes from being written back.
    ''' </summary>
    Private Sub TGV_Account_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If StateAVariable.bGlobalInProgress = False Then
            Dim stColumnDisplay As String

            If BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain) = 0 Then
                stColumnDisplay = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountNarrow", PluginNameMain)
                BddMod.DGV_Set_DisplayColumnWidth(stColumnDisplay, e.Column.Index, e.Column.Width)
                BddMod.SetXml_KeyValue("StateAccountNarrow", stColumnDisplay, PluginNameMain)
            Else
                stColumnDisplay = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountWide", PluginNameMain)
                BddMod.DGV_Set_DisplayColumnWidth(stColumnDisplay, e.Column.Index, e.Column.Width)
                BddMod.SetXml_KeyValue("StateAccountWide", stColumnDisplay, PluginNameMain)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a column is dragged, the whole column order is written into the active layout string
    ''' and saved, provided the grid exists and no programmatic update is running.
    ''' </summary>
    Private Sub TGV_Account_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If StateAVariable.bGlobalInProgress = False Then
            If Me.Controls.Count = 2 Then
                Dim stColumnDisplay As String

                If BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "Account", PluginNameMain) = 0 Then
                    stColumnDisplay = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountNarrow", PluginNameMain)
                    BddMod.DGV_Set_DisplayColumnIndex(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, stColumnDisplay)
                    BddMod.SetXml_KeyValue("StateAccountNarrow", stColumnDisplay, PluginNameMain)
                Else
                    stColumnDisplay = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "StateAccountWide", PluginNameMain)
                    BddMod.DGV_Set_DisplayColumnIndex(CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView).Columns, stColumnDisplay)
                    BddMod.SetXml_KeyValue("StateAccountWide", stColumnDisplay, PluginNameMain)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turning MultiSelect off and back on makes the grid drop its selection when it loses focus.
    ''' Multi-selection stays enabled.
    ''' </summary>
    Private Sub TGV_Account_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Controls.Count = 2 Then
            Dim oTGVA As AdvancedDataGridView.TreeGridView = CType(Me.Controls.Item(0), AdvancedDataGridView.TreeGridView)
            oTGVA.MultiSelect = False
            oTGVA.MultiSelect = True
        End If
    End Sub

    ''' <summary>
    ''' Only level-2 rows, the accounts under a type, respond to clicks. Clicking the name opens the
    ''' Transactions or Credits plugin filtered to the account's rows with no IdCode, depending on
    ''' the account kind. Clicking the currency opens the Currencies plugin for a currency other
    ''' than the reference one.
    ''' </summary>
    Private Sub TGV_Account_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim oNode As AdvancedDataGridView.TreeGridNode
        Dim dgv As DataGridView
        Dim oAccauntholder As BddMod.AccountHolder
        Dim stContentClear, stCurrencyDefault As String

        Try
            If e.RowIndex <> -1 Then
                oNode = CType(sender, AdvancedDataGridView.TreeGridView).GetNodeForRow(e.RowIndex)
                If oNode.Level = 2 Then
                    dgv = CType(sender, DataGridView)
                    Select Case e.ColumnIndex
                        Case CType(sender, DataGridView).Columns.Item(0).Index
                            ' The row tag is the tag set in TGV_DisplayData_Account, so its
                            ' account field holds this account's AccountHolder.
                            oAccauntholder = CType(dgv.Rows.Item(e.RowIndex).Tag, StateAVariable.StateATag).strAccount
                            Select Case oAccauntholder.Kind
                                Case BddMod.AType.Debit, BddMod.AType.Saving, BddMod.AType.Liability, BddMod.AType.Loan, BddMod.AType.Wallet
                                    BddMod.Select_PluginMain("Transactions", True, "IdAccount = " & oAccauntholder.iIdAccount & " And ( IdCode Is Null Or IdCode = '' )")
                                Case BddMod.AType.Credit
                                    BddMod.Select_PluginMain("Credits", True, "IdAccount = " & oAccauntholder.iIdAccount & " And ( IdCode Is Null Or IdCode = '' )")
                            End Select
                        Case CType(sender, DataGridView).Columns.Item(1).Index
                            stContentClear = dgv.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value.ToString
                            stCurrencyDefault = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_ReferentialCurrencyAccount", Nothing).ToString
                            ' The currency is compared without case to the host's reference
                            ' currency. The reference currency itself opens nothing, matching the
                            ' hover handler, which shows no link for it.
                            If String.Compare(stContentClear, stCurrencyDefault, True) <> 0 Then
                                BddMod.Select_PluginMain("Currencies", True, "Currency: " & stContentClear & " -> " & stCurrencyDefault)
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows level-2 name and currency cells as links with an underlined font and the link colour.
    ''' The currency cell becomes a link only when it differs from the reference currency, which is
    ''' fetched from the host on every hover.
    ''' </summary>
    Private Sub TGV_Account_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim oNode As AdvancedDataGridView.TreeGridNode
        Dim dgv As DataGridView
        Dim stContentClear, stCurrencyDefault As String

        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = CType(sender, DataGridView).Columns.Item(0).Index OrElse e.ColumnIndex = CType(sender, DataGridView).Columns.Item(1).Index Then
                    oNode = CType(sender, AdvancedDataGridView.TreeGridView).GetNodeForRow(e.RowIndex)

                    If oNode.Level = 2 Then

                        dgv = CType(sender, DataGridView)
                        Select Case e.ColumnIndex
                            Case dgv.Columns.Item(0).Index
                                dgv.Cursor = Cursors.Hand
                            Case dgv.Columns.Item(1).Index
                                stContentClear = dgv.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Value.ToString
                                stCurrencyDefault = BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BddMod.GFExeName), BddMod.GFForPluginClass, "Get_ReferentialCurrencyAccount", Nothing).ToString
                                If String.Compare(stContentClear, stCurrencyDefault, True) <> 0 Then
                                    dgv.Cursor = Cursors.Hand
                                Else
                                    dgv.Cursor = Cursors.Default
                                End If
                        End Select

                        If dgv.Cursor Is Cursors.Hand Then
                            dgv.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Style.Font = BddMod.Get_FontMainStyleAdd(FontStyle.Underline)
                            dgv.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorLink
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Puts back the regular font, text colour and default cursor on the two link columns of
    ''' account rows, undoing the mouse-enter styling.
    ''' </summary>
    Private Sub TGV_Account_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = CType(sender, DataGridView).Columns.Item(0).Index OrElse e.ColumnIndex = CType(sender, DataGridView).Columns.Item(1).Index Then
                    Dim oNode As AdvancedDataGridView.TreeGridNode = CType(sender, AdvancedDataGridView.TreeGridView).GetNodeForRow(e.RowIndex)

                    If oNode.Level = 2 Then

                        Dim dgv As DataGridView = CType(sender, DataGridView)
                        dgv.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Style.Font = BddMod.Get_FontMainStyleAdd(FontStyle.Regular)
                        dgv.Rows.Item(e.RowIndex).Cells.Item(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorText
                        dgv.Cursor = Cursors.Default

                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PluginNameMain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
