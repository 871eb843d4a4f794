' Shows security performance as a tree grid, grouped by the scheme chosen in a toolbar combo and
' limited by the checked items of the security and classification plugins and by a reference date
' in a toolbar date picker. The host wires events through Handler_F_SPerfo, styles and translates
' the form through the public delegates, and asks for refreshes through LoadMainDelegate. A
' refresh goes LoadMainExpress, then LoadMain (which gathers filters, loads data and sums root
' totals for the summary), then the LoadMain overload (which builds or recalculates the grid). The
' grid always sits at Controls index 0 beside one other control, so Controls.Count = 2 means "grid
' present". SecurityPerfoVariable.bGlobalInProgress suppresses user handlers during programmatic
' changes, and cTotDateTimePickerValueChanged carries a pending date change until it is validated.
Imports System.IO
Imports System.Xml

Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports System.Math
Imports PluginUIInterface
Imports AdvancedDataGridView

Partial Public Class F_SPerfo

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The picker is created in code, not by the designer; Presentation_F_SPerfo wraps it in a
    ''' ToolStripControlHost at toolbar position 1, and its handlers are attached by hand in
    ''' Handler_F_SPerfo.
    ''' </summary>
    Public WithEvents oDTP_DateReference As New System.Windows.Forms.DateTimePicker

    ''' <summary>
    ''' Pending-date flag: set by ValueChanged (only when no global load runs), by CloseUp and by
    ''' Enter in KeyPress; read and cleared by oDTP_DateReference_Validated after it triggers a
    ''' reload.
    ''' </summary>
    Private cTotDateTimePickerValueChanged As Boolean = False

    ' -----------------------------------------------------------------------------------------------
    '   CODE POUR GERER LE DELEGATE MAIN (Start) 
    ' -----------------------------------------------------------------------------------------------
#Region "CODE POUR GERER LE DELEGATE MAIN" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

#Region ": DeclareEvent" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Delegate types whose signatures match the four members bound below, so the host can call
    ''' those members through the public delegate fields.
    ''' </summary>
    Public Delegate Sub Btn_S_Perfo_Erase_ClickDelegateHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    Public Delegate Sub Presentation_F_SPerfoDelegateHandler(ByVal oF_SPerfo As F_SPerfo)
    Public Delegate Sub Translate_F_SPerfoDelegateHandler(ByVal oF_SPerfo As F_SPerfo)

    ''' <summary>
    ''' Each field is bound to this instance's method when the form is constructed, so a call
    ''' through the field acts on this form.
    ''' </summary>
    Public Translate_F_SPerfoDelegate As New Translate_F_SPerfoDelegateHandler(AddressOf Translate_F_SPerfo)
    Public Presentation_F_SPerfoDelegate As New Presentation_F_SPerfoDelegateHandler(AddressOf Presentation_F_SPerfo)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMainExpress)
    Public Btn_S_Perfo_Erase_ClickDelegate As New Btn_S_Perfo_Erase_ClickDelegateHandler(AddressOf Btn_S_Perfo_Erase_Click)

#End Region

#Region ": Instance" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Only runs the designer initialisation; no event is wired here, which is why Handler_F_SPerfo
    ''' must be called before the form is created.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region ": Handler" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Attaches every toolbar, menu and date-picker handler in one pass; grid handlers are attached
    ''' separately each time LoadMain builds a new grid.
    ''' </summary>
    Public Sub Handler_F_SPerfo()
        Try
            ' Wiring happens only while the form is not yet Created, so a call after the form is
            ' shown does nothing; two calls before creation would attach each handler twice,
            ' because AddHandler does not skip duplicates.
            If Not (Created) Then
                AddHandler Btn_S_Perfo_Collapse.Click, AddressOf Btn_S_Perfo_Collapse_Click
                AddHandler Btn_S_Perfo_Expand.Click, AddressOf Btn_S_Perfo_Expand_Click
                AddHandler Btn_S_Perfo_Erase.Click, AddressOf Btn_S_Perfo_Erase_Click
                AddHandler TSMI_S_Perfo_Collapse.Click, AddressOf TSMI_S_Perfo_Collapse_Click
                AddHandler TSMI_S_Perfo_Expand.Click, AddressOf TSMI_S_Perfo_Expand_Click
                AddHandler TSCB_S_PerfoGroup.SelectedIndexChanged, AddressOf TSCB_S_PerfoGroup_SelectedIndexChanged
                AddHandler TSMI_S_PerfoColumnDisplay.Click, AddressOf TSMI_S_PerfoColumnDisplay_Click
                AddHandler TSMI_S_PerfoColumnReset.Click, AddressOf TSMI_S_PerfoColumnReset_Click
                AddHandler TSCB_S_PerfoLive.SelectedIndexChanged, AddressOf TSCB_S_PerfoLive_SelectedIndexChanged
                AddHandler Btn_S_PerfoCalc.Click, AddressOf Btn_S_PerfoCalc_Click
                AddHandler oDTP_DateReference.Validated, AddressOf oDTP_DateReference_Validated
                AddHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
                AddHandler oDTP_DateReference.DropDown, AddressOf oDTP_DateReference_DropDown
                AddHandler oDTP_DateReference.CloseUp, AddressOf oDTP_DateReference_CloseUp
                AddHandler oDTP_DateReference.KeyPress, AddressOf oDTP_DateReference_KeyPress
                AddHandler TSMI_Print.DropDownOpening, AddressOf TSMI_Print_DropDownOpening
                AddHandler TSMI_PrintProfile.Click, AddressOf TSMI_PrintProfile_Click
                AddHandler TSMI_PageSetup.Click, AddressOf TSMI_PageSetup_Click
                AddHandler TSMI_PrintPreview.Click, AddressOf TSMI_PrintPreview_Click
                AddHandler TSMI_PrintRun.Click, AddressOf TSMI_PrintRun_Click
            End If
        Catch ex As Exception
            ' Every handler in this form reports an exception the same way: message plus stack
            ' trace in a dialog titled with ConstStockPerfo, after which execution continues.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
             & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region ": Translate" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Looks up each visible text in oRM by resource key, refills the grouping and live-price
    ''' combos, and, once the form has a handle, retranslates the grid headers and refreshes the
    ''' plugin tables. Any exception returns False, leaving later texts in their previous language.
    ''' </summary>
    Public Function Translate_F_SPerfo(ByVal oF_SPerfo As F_SPerfo) As Boolean
        Try
            oF_SPerfo.TSL_DateReference.Text = oRM.GetString("stBddFctDateRef")
            oF_SPerfo.Btn_S_Perfo_Expand.Text = oRM.GetString("stBddActionExpand")
            oF_SPerfo.Btn_S_Perfo_Collapse.Text = oRM.GetString("stBddActionCollapse")
            oF_SPerfo.Btn_S_Perfo_Erase.ToolTipText = oRM.GetString("stBddActionReset")
            oF_SPerfo.TSL_S_Perfo_Filter.Text = oRM.GetString("stBddActionFilter")
            oF_SPerfo.TSMI_S_Perfo_Expand.Text = oRM.GetString("stBddActionExpand")
            oF_SPerfo.TSMI_S_Perfo_Collapse.Text = oRM.GetString("stBddActionCollapse")
            oF_SPerfo.TSL_S_PerfoLive.Text = oRM.GetString("stExecLivePrice")

            ' The combos are refilled, not just relabelled, with the index saved in the settings
            ' XML as their selection; bGlobalInProgress is passed through so the fill can tell
            ' whether a global load is running.
            Get_PerfoTSGroupingByCombo(oF_SPerfo.TSCB_S_PerfoGroup.ComboBox, GetXml_KeyInteger(XmlDocReference, ConstSetting_SPerfoGroupingBy, ConstStockPerfo), SecurityPerfoVariable.bGlobalInProgress)
            Get_PriceOnlineCombo(oF_SPerfo.TSCB_S_PerfoLive.ComboBox, GetXml_KeyInteger(XmlDocReference, ConstSetting_SPerfoPriceOnline, ConstStockPerfo), SecurityPerfoVariable.bGlobalInProgress)

            oF_SPerfo.TSL_S_PerfoGroup.Text = oRM.GetString("stBddExecTSCol04")
            oF_SPerfo.Btn_S_PerfoCalc.Text = oRM.GetString("stBddActionCalculator")
            oF_SPerfo.TSMI_S_PerfoColumn.Text = oRM.GetString("stBddActionColumnAction")
            oF_SPerfo.TSMI_S_PerfoColumnDisplay.Text = oRM.GetString("stBddActionColumnDisplay")
            oF_SPerfo.TSMI_S_PerfoColumnReset.Text = oRM.GetString("stBddActionColumnReset")
            oF_SPerfo.TSMI_Print.Text = oRM.GetString("stBddActionPrint")
            oF_SPerfo.TSMI_PrintProfile.Text = oRM.GetString("stBddActionPrintProfil")
            oF_SPerfo.TSMI_PageSetup.Text = oRM.GetString("stBddActionPageSetup")
            oF_SPerfo.TSMI_PrintPreview.Text = oRM.GetString("stBddActionPreview")
            oF_SPerfo.TSMI_PrintRun.Text = oRM.GetString("stBddActionPrint")
            oF_SPerfo.TSMI_PrintName.ToolTipText = oRM.GetString("stBddExecPrintName")

            ' Before the handle exists the grid has never been built, so both the grid translation
            ' and the plugin-table update are skipped on the first call.
            If oF_SPerfo.IsHandleCreated Then
                ' Count = 2 means LoadMain has already added the grid, which it keeps at index 0.
                If oF_SPerfo.Controls.Count = 2 Then
                    Dim TGV As TreeGridView = oF_SPerfo.Controls.Item(0)
                    BddMod.Translate_TGV_TS(TGV, oF_SPerfo.TSCB_S_PerfoGroup)
                End If

                ' Pushes the translated state to the plugin tables for ConstStockPerfo only, in
                ' single mode, without the flag that the second argument controls.
                Update_PluginTables(ConstStockPerfo, False, MultiOrSingleMode.SingleMode)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region ": Presentation" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Applies font, colours and icons from the shared oFontMain, GesFineColor and oIcon image
    ''' lists. It also restyles an existing grid, and on the first call inserts the date picker into
    ''' the toolbar. Returns False on any exception, leaving later settings unapplied.
    ''' </summary>
    Public Function Presentation_F_SPerfo(ByVal oF_SPerfo As F_SPerfo) As Boolean
        Try
            oF_SPerfo.Font = oFontMain

            ' Builds a new font from oFontMain's name and size, with Bold added to its style
            ' through Set_FontStyleAddOnly, so the filter label stands out from the rest of the
            ' toolbar.
            oF_SPerfo.TSL_S_Perfo_Filter.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, _
            BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_SPerfo.TSL_S_Perfo_Filter.ForeColor = GesFineColor.ColorTextTitle
            oF_SPerfo.TSL_S_Perfo_Filter.BackColor = GesFineColor.ColorBackFlash

            oF_SPerfo.Btn_S_Perfo_Erase.Image = oIcon.ImageList_generic.Images("icon_reset.ico")
            oF_SPerfo.Btn_S_PerfoCalc.Image = oIcon.ImageList_generic.Images("icon_calc.ico")
            oF_SPerfo.TSMI_S_PerfoColumn.Image = oIcon.ImageList_generic.Images("icon_columns.ico")
            oF_SPerfo.TSMI_S_PerfoColumn.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_SPerfo.TSMI_Print.Image = oIcon.ImageList_graphmenu.Images("icon_print.ico")
            oF_SPerfo.TSMI_PrintProfile.Image = oIcon.ImageList_generic.Images("icon_profile.ico")
            oF_SPerfo.TSMI_PageSetup.Image = oIcon.ImageList_graphmenu.Images("icon_pagesetup.ico")
            oF_SPerfo.TSMI_PrintPreview.Image = oIcon.ImageList_graphmenu.Images("icon_printpreview.ico")
            oF_SPerfo.TSMI_PrintRun.Image = oIcon.ImageList_graphmenu.Images("icon_print.ico")
            oF_SPerfo.TSMI_PrintName.ForeColor = GesFineColor.ColorTextSelect
            oF_SPerfo.TSMI_Print.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_SPerfo.Btn_S_Perfo_Expand.Image = oIcon.ImageList_generic.Images("icon_decomp.ico")
            oF_SPerfo.Btn_S_Perfo_Collapse.Image = oIcon.ImageList_generic.Images("icon_comp.ico")
            oF_SPerfo.TSMI_S_Perfo_Expand.Image = oIcon.ImageList_generic.Images("icon_decomp.ico")
            oF_SPerfo.TSMI_S_Perfo_Collapse.Image = oIcon.ImageList_generic.Images("icon_comp.ico")

            oF_SPerfo.TSL_DateReference.ForeColor = GesFineColor.ColorTextControl
            oF_SPerfo.TSL_S_PerfoGroup.ForeColor = GesFineColor.ColorTextControl
            oF_SPerfo.TSL_S_PerfoLive.ForeColor = GesFineColor.ColorTextControl
            oF_SPerfo.BackColor = GesFineColor.ColorBackDark


            ' The grid exists only after a load, so it is restyled here only when the form has a
            ' handle and both controls are present.
            If oF_SPerfo.IsHandleCreated Then
                If oF_SPerfo.Controls.Count = 2 Then
                    Dim TGV As TreeGridView = oF_SPerfo.Controls.Item(0)
                    BddMod.Presentation_TGV_TS(TGV)
                End If
            End If

            ' The host is inserted only while the form has no handle, so later calls, made after
            ' the form is shown, never add a second copy of the picker.
            If Not (oF_SPerfo.IsHandleCreated) Then
                oDTP_DateReference.Format = DateTimePickerFormat.Short
                ' Width comes from the shared BddMod.DTPInToolBarScale, so every toolbar date
                ' picker built on that value has the same size.
                oDTP_DateReference.Width = BddMod.DTPInToolBarScale
                Tool_S_Perfo.Items.Insert(1, New ToolStripControlHost(oDTP_DateReference))
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#End Region

#Region "Sub & Function" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Refresh entry point reached through LoadMainDelegate and the date handlers. Calls on a form
    ''' that is disposing, disposed or not yet created are ignored. Every refresh type except
    ''' UserDefined_Group goes straight to LoadMain with bIsSelected True. UserDefined_Group loads
    ''' only when the live-price combo is at index 1, and then with bIsSelected False.
    ''' </summary>
    Private Sub LoadMainExpress(ByVal e As RefreshType)
        Try
            If Not (Me.Disposing) AndAlso Not (Me.IsDisposed) AndAlso Me.Created Then
                Dim bCanContinueLoad As Boolean = False
                If e <> RefreshType.UserDefined_Group Then
                    bCanContinueLoad = True
                Else
                    ' Example: a UserDefined_Group refresh with the live combo at index 0 loads
                    ' nothing and only sends the MessageOKUpTable feedback to the Perfo plugin, so
                    ' the plugin still receives its end-of-update message.
                    If TSCB_S_PerfoLive.SelectedIndex = 1 Then
                        bCanContinueLoad = True
                    Else
                        Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                                                  ConstNameMessagePluginFeedBack, ConstNameMessagePluginFeedBack_MessageOKUpTable, True)
                    End If
                End If

                If bCanContinueLoad Then
                    Dim bIsSelected As Boolean = True
                    ' bIsSelected False makes the overload recalculate the existing grid instead
                    ' of rebuilding it, so a group refresh keeps the current tree and its
                    ' expansion.
                    If e = RefreshType.UserDefined_Group Then bIsSelected = False
                    LoadMain(e, bIsSelected)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
             & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Full refresh in a fixed order: log message, server settings, security and classification
    ''' filters, filter label, account list, SecurityTSLoad, grid build through the overload, then
    ''' summary totals and the end-of-update feedback. The data load must come before the overload,
    ''' which reads the loaded columns named by ColNameTD and ColNameTSStock.
    ''' </summary>
    Private Sub LoadMain(ByVal e As RefreshType, ByVal bIsSelected As Boolean)
        Try
            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                                      ConstNameMessagePluginFeedBack, ConstNameMessagePluginRefresh_MessageOKRefresh1,
                                      BddMod.oRM.GetString(ConstTextcLog03STStockPerfo), True)


            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
            ' A faire avant le recuperer du Dataset                         
            Dim ServerDir As Integer = GetXml_KeyInteger(XmlDocReference, ConstSetting_ServerDirectory_LocDate, String.Empty)
            ' Server choice comes from the custom plugin's function; CInt throws if that result is
            ' not numeric, and the catch below then shows the error and skips the whole load.
            Dim ServerUser As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Custom), ConstPluginName_CustomM02),
                                                                ConstNameMessagePluginRefresh, ConstNameFunctionServerSelectedGet, Nothing))


            ' If the security plugin is missing, SecurityControl stays Nothing,
            ' SecurityIdListCheck stays empty and bSecurityFilter stays True, so no security
            ' filter is reported.
            Dim oInstance = Get_Plugin(ConstPluginName_SSecurity, True)

            Dim SecurityControl As TreeView = Nothing
            Dim SecurityIdListCheck As String = String.Empty
            Dim bSecurityFilter As Boolean = True
            If oInstance IsNot Nothing Then
                SecurityControl = CType(CType(oInstance, IPlugin).ReturnControlOfItems, TreeView)
                ' The list id of the checked security list is used both to get the checked
                ' security ids and as the string key of that list's node.
                Dim iIdList As Integer = Get_SecurityListCheck(SecurityControl, String.Empty).iIdList
                SecurityIdListCheck = Get_SecurityListIdCheckedFromIdList(SecurityControl, iIdList, True)
                ' The node lookup by key is guarded, so a list id with no matching node leaves
                ' bSecurityFilter at True instead of failing.
                If SecurityControl.Nodes.Item(iIdList.ToString) IsNot Nothing Then
                    bSecurityFilter = Treeview_CtrlAllCheckUnCheck(True, _
                     SecurityControl.Nodes.Item(iIdList.ToString).Nodes, 1)
                End If
            End If

            oInstance = Get_Plugin(ConstPluginName_SClassification, True)
            Dim ClassControl As TreeView = Nothing
            Dim bClassFilter As Boolean = True
            If oInstance IsNot Nothing Then
                ClassControl = CType(CType(oInstance, IPlugin).ReturnControlOfItems, TreeView)
                ' With the plugin present, bClassFilter becomes the result of
                ' Treeview_CtrlAllCheckUnCheck over all classification nodes; the label test below
                ' treats True as "not filtered".
                bClassFilter = Treeview_CtrlAllCheckUnCheck(True, ClassControl.Nodes, 1)
            End If

            ' ClassControl may be Nothing here when the plugin is missing. A non-empty result
            ' narrows SecurityIdListCheck to the ids found in both lists (OnlyFilterIn); an empty
            ' result leaves the security list unchanged.
            Dim strIdList As String = Get_ClassificationListIdSecurity(ClassControl, SecurityIdListCheck)
            If strIdList <> String.Empty Then
                SecurityIdListCheck = Get_ListFilter(SecurityIdListCheck, strIdList, FilterType.OnlyFilterIn)
            End If

            ' Le filtre est signale tant qu'un filtre est actif ou que la date n'est pas celle du jour
            If bClassFilter AndAlso bSecurityFilter AndAlso oDTP_DateReference.Value.Date = Date.Today Then
                TSL_S_Perfo_Filter.Visible = False
            Else
                TSL_S_Perfo_Filter.Visible = True
            End If
            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

            Dim stAccountList As String = String.Empty
            ' stAccountList is passed to this call and then to SecurityTSLoad; the returned
            ' ArrayList is what the overload later receives as stMessageTotal.
            Dim oDrArrayClone As System.Collections.ArrayList = Get_AccountListSecurityCheck(stAccountList)

            ' The account module currently selected in the Perfo plugin is fetched once here and
            ' used both for the data load and for the tree build.
            Dim AccountModuleSelected As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                                      ConstNameMessagePluginRefresh, ConstNameMessagePluginRefreshGetAccountModuleSelected, Nothing).ToString

            ' Loads the data for the checked securities at the picker's date, with the live-price
            ' index as given by TSCB_S_PerfoLive. The grid built next reads this data, which is
            ' why the call comes before the overload.
            SecurityTSLoad(ServerDir, ServerUser, e, ColNameTD, ColNameTSStock, TSCB_S_PerfoLive.SelectedIndex,
                            False, stAccountList, False, SecurityIdListCheck, oDTP_DateReference.Value.Date, True,
                            AccountModuleSelected, False)

            ' On recupere la structure Security Stock
            Dim oSecurityStock() As SecurityStock = Get_SecurityStructureFromSecurityId(SecurityControl, SecurityIdListCheck)

            ' Builds the grid when bIsSelected is True and e is not UserDefined_Group; otherwise
            ' it only recalculates the grid already shown.
            LoadMain(e, bIsSelected, AccountModuleSelected, oSecurityStock, oDrArrayClone)
            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
            '     Gestion du Summary Status Bar
            Dim stTotal As String = String.Empty
            ' Accumulators for the summary; they start at zero, so with no grid every sum stays 0
            ' and stTotal stays empty.
            Dim iNbDecimalDisplayMax As Integer
            Dim iNbDecimalMax As Integer
            Dim dcCoupon As Decimal
            Dim dcBuyAmount As Decimal
            Dim dcSellAmount As Decimal
            Dim dcSumDivisorToAnnualIndicator As Decimal
            Dim stPerfo As String
            Dim stPerfoNet As String

            Dim oNodeTSTag As TSTag
            ' Only the root nodes of the grid are summed, each root's TSTag already carrying its
            ' group totals; the decimal counts keep the largest value met across roots.
            If Controls.Count = 2 Then
                For Each oNodeTGVTS As TreeGridNode In CType(Controls.Item(0), TreeGridView).Nodes
                    oNodeTSTag = CType(oNodeTGVTS.Tag, TSTag)
                    dcBuyAmount += oNodeTSTag.strTS.dcBuyAmount
                    dcSellAmount += oNodeTSTag.strTS.dcSellAmount
                    dcCoupon += oNodeTSTag.dcCoupon
                    dcSumDivisorToAnnualIndicator += oNodeTSTag.dcSumDivisorToAnnualIndicator

                    If iNbDecimalMax < oNodeTSTag.strAccount.iNbDecimalMax Then
                        iNbDecimalMax = oNodeTSTag.strAccount.iNbDecimalMax
                    End If

                    If iNbDecimalDisplayMax < oNodeTSTag.strAccount.iNbDecimalDisplay Then
                        iNbDecimalDisplayMax = oNodeTSTag.strAccount.iNbDecimalDisplay
                    End If
                Next

            End If

            ' The summary is built only when the total sell amount is positive; otherwise an empty
            ' stTotal is sent to the feedback bar.
            If dcSellAmount > 0 Then

                ' Gain = sell - |buy| + coupon, over |buy|, in percent. Example: buy -1000, sell
                ' 1100, coupon 50 gives (1100 - 1000 + 50) / 1000 * 100 = 15.00%. The Abs makes
                ' the sign of the stored buy amount irrelevant.
                If dcBuyAmount <> 0 Then
                    stPerfo = FormatNumber_Transaction(((dcSellAmount - Abs(dcBuyAmount) + dcCoupon) /
                       Abs(dcBuyAmount) * 100), 2, 2, True, False) & "%"
                Else
                    ' A zero buy amount would divide by zero, so the localized "not available"
                    ' text is shown instead.
                    stPerfo = oRM.GetString("stNA")
                End If

                ' Same gain divided by the summed annualisation divisor. Example: gain 150 with
                ' divisor 2000 gives 7.50%; a zero divisor shows the "not available" text.
                If dcSumDivisorToAnnualIndicator <> 0 Then
                    stPerfoNet = FormatNumber_Transaction(((dcSellAmount - Abs(dcBuyAmount) + dcCoupon) /
                    Abs(dcSumDivisorToAnnualIndicator) * 100), 2, 2, True, False) & "%"
                Else
                    stPerfoNet = oRM.GetString("stNA")
                End If

                ' stNetPresentation receives four values in order: net gain, coupon, gross percent
                ' and net percent. Amounts use the largest decimal settings found among the roots,
                ' and the text starts with one space.
                stTotal = SpaceEx(1) & String.Format(oRM.GetString("stNetPresentation"),
                        FormatNumber_Transaction(((dcSellAmount - Abs(dcBuyAmount)) + dcCoupon), iNbDecimalMax, iNbDecimalDisplayMax, True, False),
                        FormatNumber_Transaction(dcCoupon, iNbDecimalMax, iNbDecimalDisplayMax, True, False),
                        stPerfo, stPerfoNet)

            End If

            ' Passed empty with the summary, so the feedback call gets no check message.
            Dim stMessageCheck As String = String.Empty

            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                                 ConstNameMessagePluginFeedBack, ConstNameMessagePluginFeedBackSummary_FeedBackAdd, ConstStockPerfo, stTotal, stMessageCheck)

            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo), ConstNameMessagePluginFeedBack, ConstNameMessagePluginFeedBack_MessageOKUpTable, True)
            ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Two modes. Rebuild (e not UserDefined_Group and bIsSelected True) builds or reuses the grid,
    ''' fills the tree from the loaded data, runs both calculation passes and restores expansion.
    ''' Otherwise it reruns the calculations on the grid already shown, with the last flag False,
    ''' without touching the nodes or the expansion.
    ''' </summary>
    Private Sub LoadMain(ByVal e As RefreshType, ByVal bIsSelected As Boolean, ByVal stAccountModuleSelected As String, ByVal oSecurityStock() As SecurityStock, ByVal stMessageTotal As Collections.ArrayList)
        Try
            If e <> RefreshType.UserDefined_Group AndAlso bIsSelected Then
                Dim stWs As String = String.Empty
                Dim iPerfoTSColNb As Integer
                Dim oControlTGVTS As TreeGridView

                ' A new grid is built when only one control exists, or always under Mono, where an
                ' existing grid is replaced instead of cleared and reused.
                If Controls.Count = 1 OrElse bRunUnderMono Then
                    ' Before the old grid is discarded, its expanded-node state is captured, but
                    ' only when a saved-parameter string is pending, because only then is it
                    ' restored at the end.
                    If Controls.Count = 2 AndAlso SecurityPerfoSetting.stParametersSaved <> String.Empty Then stWs = BddMod.TreeGridView_GetNodeExpand(Controls.Item(0))
                    ' Each new grid gets its handlers, context menu, translated headers and stored
                    ' column layout before it is placed on the form.
                    oControlTGVTS = BddMod.TGV_BuildTGVTS()

                    AddHandler oControlTGVTS.CellContentClick, AddressOf TGVTS_CellContentClick
                    AddHandler oControlTGVTS.CellMouseEnter, AddressOf TGVTS_CellMouseEnter
                    AddHandler oControlTGVTS.CellMouseLeave, AddressOf TGVTS_CellMouseLeave
                    AddHandler oControlTGVTS.ColumnWidthChanged, AddressOf TGVTS_ColumnWidthChanged
                    AddHandler oControlTGVTS.ColumnDisplayIndexChanged, AddressOf TGVTS_ColumnDisplayIndexChanged
                    AddHandler oControlTGVTS.LostFocus, AddressOf TGVTS_LostFocus
                    oControlTGVTS.ContextMenuStrip = ContextMenu_PerfoTS

                    BddMod.Translate_TGV_TS(oControlTGVTS, TSCB_S_PerfoGroup)
                    ' Applies visibility, width and order from the column-setting string saved in
                    ' the XML, so a rebuilt grid keeps the user's layout.
                    DGV_Apply_DisplayColumn(oControlTGVTS.Columns, GetXml_KeyString(XmlDocReference, ConstSetting_SPerfoTGVTSColumn, ConstStockPerfo), SecurityPerfoVariable.bGlobalInProgress)

                    ' Removing the old grid first keeps Controls.Count at 2 after the Add, which
                    ' the other handlers rely on.
                    If Controls.Count = 2 Then Controls.RemoveAt(0)

                    Controls.Add(oControlTGVTS)
                    ' Index 0 is where every other member looks for the grid through
                    ' Controls.Item(0).
                    Controls.SetChildIndex(oControlTGVTS, 0)
                Else
                    ' Reuse path: the existing grid is emptied and refilled, so its columns,
                    ' handlers and layout stay as they are.
                    oControlTGVTS = Controls.Item(0)

                    If SecurityPerfoSetting.stParametersSaved <> String.Empty Then stWs = BddMod.TreeGridView_GetNodeExpand(oControlTGVTS)

                    oControlTGVTS.Nodes.Clear()
                    ' The first column's header follows the grouping shown in the combo, so a
                    ' grouping change relabels it.
                    oControlTGVTS.Columns.Item(0).HeaderText = TSCB_S_PerfoGroup.SelectedItem.ToString
                End If

                ' The combo index is cast straight to PerfoTSGroupingBy, so the combo items must
                ' stay in the enum's order.
                Dim PerfoGroupBy As PerfoTSGroupingBy = TSCB_S_PerfoGroup.SelectedIndex
                ' Fills the tree under the grid's root nodes for the chosen grouping and reference
                ' date, from the loaded data, the selected account module, the security structures
                ' and the account list.
                BddMod.TGV_BuildTreeTSPerfo(oControlTGVTS, oControlTGVTS.Nodes, PerfoGroupBy, oDTP_DateReference.Value.Date,
                  ColNameTD, stAccountModuleSelected,
                  oSecurityStock, stMessageTotal)

                ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
                BddMod.TGV_CalculTSOp1(oControlTGVTS, oControlTGVTS.Nodes, True, True, ColNameTD, ColNameTSStock)


                ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
                ' Nombre de niveaux de regroupement

                Select Case PerfoGroupBy
                    ' Three-level groupings get 3 and the two market-only groupings get 2; an
                    ' index matching no case leaves iPerfoTSColNb at 0, so the regroup loop below
                    ' does not run.
                    Case PerfoTSGroupingBy.ByMarketSector
                        iPerfoTSColNb = 3
                    Case PerfoTSGroupingBy.ByMarketSectorDetail
                        iPerfoTSColNb = 3
                    Case PerfoTSGroupingBy.ByMarketDetailMarketSector
                        iPerfoTSColNb = 3
                    Case PerfoTSGroupingBy.ByMarket
                        iPerfoTSColNb = 2
                    Case PerfoTSGroupingBy.ByMarketSpread
                        iPerfoTSColNb = 2
                End Select

                ' Recalculer

                For iPerfoTSCol As Integer = iPerfoTSColNb To 1 Step -1
                    ' Levels are recalculated from the deepest up to 1 (3, 2, 1 for
                    ' ByMarketSector), so each higher level is recomputed after the levels beneath
                    ' it.
                    BddMod.TGV_CalculTSRegroup1(oControlTGVTS, oControlTGVTS.Nodes,
                          iPerfoTSCol, oDTP_DateReference.Value.Date, True, True)
                Next

                ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
                ' Gestions des noeuds a expandre

                If SecurityPerfoSetting.stParametersSaved = String.Empty Then
                    ' Without a saved-parameter string the default expansion is applied; otherwise
                    ' the state captured before the rebuild is put back.
                    TGV_BuildTreeTSExpand(oControlTGVTS, True, False, False)
                Else
                    TreeGridView_SetNodeExpand(oControlTGVTS, stWs)
                End If

                ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-
                If Not (oControlTGVTS.FirstDisplayedCell Is Nothing) Then
                    ' Clears the selection of the first displayed cell, so no row appears selected
                    ' after a load.
                    oControlTGVTS.FirstDisplayedCell.Selected = False
                End If

                ' The saved-parameter string is used for one rebuild only; later rebuilds fall
                ' back to the default expansion unless it is set again.
                SecurityPerfoSetting.stParametersSaved = String.Empty
            Else
                ' Recalculation path for group refreshes, live-price changes and non-selected
                ' loads; it needs an existing grid and does nothing otherwise.
                If Controls.Count > 1 Then
                    Dim oControlTGVTS As TreeGridView = Controls.Item(0)

                    ' Same first pass as the rebuild but with its fourth argument False.
                    TGV_CalculTSOp1(oControlTGVTS, oControlTGVTS.Nodes, True, False, ColNameTD, ColNameTSStock)

                    Dim iTGVTSCol As Integer

                    ' Must stay in step with the depth table used in the rebuild branch: 3 levels
                    ' for the sector groupings and 2 for market and spread.
                    Select Case TSCB_S_PerfoGroup.SelectedIndex
                        Case PerfoTSGroupingBy.ByMarketSector
                            iTGVTSCol = 3
                        Case PerfoTSGroupingBy.ByMarketSectorDetail
                            iTGVTSCol = 3
                        Case PerfoTSGroupingBy.ByMarketDetailMarketSector
                            iTGVTSCol = 3
                        Case PerfoTSGroupingBy.ByMarket
                            iTGVTSCol = 2
                        Case PerfoTSGroupingBy.ByMarketSpread
                            iTGVTSCol = 2
                    End Select

                    For iCol As Integer = iTGVTSCol To 1 Step -1
                        BddMod.TGV_CalculTSRegroup1(oControlTGVTS, oControlTGVTS.Nodes,
                          iCol, oDTP_DateReference.Value.Date, True, False)
                    Next
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' -----------------------------------------------------------------------------------------------
    ' REGION : CONTROL 
    ' -----------------------------------------------------------------------------------------------
#Region "ToolStripButtonFilter"
    ''' <summary>
    ''' Clears the classification and security plugin selections, moves the date back to today and
    ''' reloads, then tells the host the plugin is done. After this the filter label test sees no
    ''' filter and today's date.
    ''' </summary>
    Private Sub Btn_S_Perfo_Erase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' 1) Reset des filtres et du Calendar au jour du jour
            Dim oInstance = Get_Plugin(ConstPluginName_SClassification, False)
            If oInstance IsNot Nothing Then CType(oInstance, IPlugin).ResetData()
            ' Plugins are looked up with False as the second argument here, unlike the loading
            ' code; a missing plugin is skipped.
            oInstance = Get_Plugin(ConstPluginName_SSecurity, False)
            If oInstance IsNot Nothing Then CType(oInstance, IPlugin).ResetData()

            ' A different date here raises ValueChanged, which marks a pending date change unless
            ' a global load is running.
            oDTP_DateReference.Value = Date.Today

            ' 2) LoadMain
            LoadMainExpress(RefreshType.UserDefined_Market)

            ' Signals completion for ConstStockPerfo only after the reload has finished.
            Update_PluginDone(ConstStockPerfo)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
                 & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "oDTP_DateReference"
    ''' <summary>
    ''' Turns a pending date change into a reload once the picker is validated. A running global
    ''' load leaves the flag set for a later validation; the flag is cleared only after a reload.
    ''' </summary>
    Private Sub oDTP_DateReference_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not (SecurityPerfoVariable.bGlobalInProgress) Then
                If cTotDateTimePickerValueChanged Then
                    LoadMainExpress(RefreshType.UserDefined_Market)
                    cTotDateTimePickerValueChanged = False
                End If
            End If
        Catch ex As Exception
            ' An exception here also clears the shared in-progress flag, so later handlers are not
            ' left blocked.
            SecurityPerfoVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
             & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Only records the change; the reload waits for Validated or CloseUp, so stepping through the
    ''' date parts does not reload on every change.
    ''' </summary>
    Private Sub oDTP_DateReference_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not (SecurityPerfoVariable.bGlobalInProgress) Then
            cTotDateTimePickerValueChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Restores the ValueChanged handler removed on DropDown, forces the pending flag and validates
    ''' at once, so closing the calendar reloads even when the same date was picked again.
    ''' </summary>
    Private Sub oDTP_DateReference_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
        cTotDateTimePickerValueChanged = True
        oDTP_DateReference_Validated(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Detaches ValueChanged while the calendar is open, so browsing it marks nothing; CloseUp
    ''' reattaches it.
    ''' </summary>
    Private Sub oDTP_DateReference_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
    End Sub

    ''' <summary>
    ''' Enter marks a pending change and moves focus to the grid; leaving the picker raises its
    ''' Validated event, which then runs the reload.
    ''' </summary>
    Private Sub oDTP_DateReference_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(Keys.Return) Then
                ' Le traitement du filter s'effectue ici donc le Handled passe a True
                e.Handled = True
                cTotDateTimePickerValueChanged = True
                If Controls.Count = 2 Then CType(Controls.Item(0), TreeGridView).Select()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
            & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#End Region

#Region "CellContentClick" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Makes first-column cells act as links. The grouping and node level decide whether a row
    ''' opens its account or its security. Example: with ByMarketSector, level 2 opens the account
    ''' and level 3 the security. Header rows (RowIndex -1) and other columns are ignored.
    ''' </summary>
    Private Sub TGVTS_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, TreeGridView).Columns.Item(0).Index Then
                Dim oNode As TreeGridNode = CType(sender, TreeGridView).GetNodeForRow(e.RowIndex)
                Dim oStTS As TSTag = CType(oNode.Tag, TSTag)

                Dim iGroupBy As PerfoTSGroupingBy = TSCB_S_PerfoGroup.SelectedIndex
                Dim iAccount As Boolean = False
                Dim iSecurity As Boolean = False
                Select Case iGroupBy
                    Case PerfoTSGroupingBy.ByMarketSector
                        Select Case oNode.Level
                            Case 2
                                iAccount = True
                            Case 3
                                iSecurity = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketSectorDetail
                        Select Case oNode.Level
                            Case 2
                                iSecurity = True
                            Case 3
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketDetailMarketSector
                        Select Case oNode.Level
                            Case 1
                                iAccount = True
                            Case 2
                            ' Level 2 has an empty case, so in this grouping those rows open
                            ' nothing.
                            Case 3
                                iSecurity = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarket
                        Select Case oNode.Level
                            Case 2
                                iSecurity = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketSpread
                        Select Case oNode.Level
                            Case 1
                                iSecurity = True
                        End Select
                End Select

                If iAccount Then
                    ' User, portfolio, fund, mandate and benchmark accounts open in the account
                    ' plugin, model accounts in the combination list, both filtered by account id;
                    ' any other kind opens nothing.
                    Select Case oStTS.strAccount.Kind
                        Case AType.User, AType.Portfolio, AType.Fund, AType.Mandate, AType.Benchmark
                            Select_PluginMain(ConstPluginName_Account, True,
                             ConstTextselect & oStTS.strAccount.iIdAccount & ConstTextBinaryOperatorAndEqual & ConstCol01Account & ConstTextNumber)
                        Case AType.Model
                            Select_PluginMain(ConstListIdCombinationBtwTs, True,
                             ConstTextselect & oStTS.strAccount.iIdAccount & ConstTextBinaryOperatorAndEqual & ConstCol01Account & ConstTextNumber)
                    End Select
                End If

                If iSecurity Then
                    ' Live positions are shown only for a row whose status is TSStatusIsNewClc
                    ' with today's date; the early Exit Sub skips the archive view.
                    If oStTS.oTSStatus = TSStatus.TSStatusIsNewClc Then
                        Dim oDteRef As Date = oDTP_DateReference.Value.Date
                        If oDteRef = Date.Today Then
                            Select_PluginMain(ConstPluginName_Perfo_F01, True,
                              ConstTextselect & ConstFeuilletNetPosi & ConstTextBinaryOperatorOrEqual &
                              ConstCol04IdSecurity & ConstTextNumber &
                              ConstTextBinaryOperatorLike & oStTS.strSecurity.iIdSecurity &
                              ConstTextBinaryOperatorAndEqual & ConstCol01Account & ConstTextNumber)
                            Exit Sub
                        End If
                    End If

                    ' Every other security row, for example a new-calculation row with yesterday's
                    ' date, opens the archived sheet filtered by the security id.
                    Select_PluginMain(ConstPluginName_Perfo_F01, True,
                      ConstTextselect & ConstFeuilletNetArch & ConstTextBinaryOperatorOrEqual &
                      ConstCol04IdSecurity & ConstTextNumber &
                      ConstTextBinaryOperatorLike & oStTS.strSecurity.iIdSecurity &
                       ConstTextBinaryOperatorAndEqual & ConstCol01Account & ConstTextNumber)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
               & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Gives link styling (hand cursor, underline, link colour) to the same group and level pairs
    ''' that CellContentClick acts on. iAccount here marks any clickable row, security rows
    ''' included, so this table must change with the click table.
    ''' </summary>
    Private Sub TGVTS_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, TreeGridView).Columns.Item(0).Index Then
                Dim oNode As TreeGridNode = CType(sender, TreeGridView).GetNodeForRow(e.RowIndex)

                Dim iGroupBy As PerfoTSGroupingBy = TSCB_S_PerfoGroup.SelectedIndex
                Dim iAccount As Boolean = False

                Select Case iGroupBy
                    Case PerfoTSGroupingBy.ByMarketSector
                        Select Case oNode.Level
                            Case 2, 3
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketSectorDetail
                        Select Case oNode.Level
                            Case 2, 3
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketDetailMarketSector
                        Select Case oNode.Level
                            Case 1
                                iAccount = True
                            Case 2
                            Case 3
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarket
                        Select Case oNode.Level
                            Case 2
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketSpread
                        Select Case oNode.Level
                            Case 1
                                iAccount = True
                        End Select
                End Select

                If iAccount Then
                    CType(sender, TreeGridView).Cursor = Cursors.Hand

                    ' A new font is built from oFontMain with Underline added, so only the hovered
                    ' cell changes style.
                    CType(sender, TreeGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font =
                        New System.Drawing.Font(oFontMain.Name, oFontMain.Size,
                        BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
                    CType(sender, TreeGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorLink

                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
               & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the hover styling for the same rows: regular font, normal text colour and default
    ''' cursor. The level table must match the one in TGVTS_CellMouseEnter.
    ''' </summary>
    Private Sub TGVTS_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = CType(sender, TreeGridView).Columns.Item(0).Index Then
                Dim oNode As TreeGridNode = CType(sender, TreeGridView).GetNodeForRow(e.RowIndex)

                Dim iGroupBy As PerfoTSGroupingBy = TSCB_S_PerfoGroup.SelectedIndex
                Dim iAccount As Boolean = False
                Select Case iGroupBy
                    Case PerfoTSGroupingBy.ByMarketSector
                        Select Case oNode.Level
                            Case 2, 3
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketSectorDetail
                        Select Case oNode.Level
                            Case 2, 3
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketDetailMarketSector
                        Select Case oNode.Level
                            Case 1
                                iAccount = True
                            Case 2
                            Case 3
                                iAccount = True

                        End Select
                    Case PerfoTSGroupingBy.ByMarket
                        Select Case oNode.Level
                            Case 2
                                iAccount = True
                        End Select
                    Case PerfoTSGroupingBy.ByMarketSpread
                        Select Case oNode.Level
                            Case 1
                                iAccount = True
                        End Select
                End Select

                If iAccount Then
                    CType(sender, TreeGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font =
                        New System.Drawing.Font(oFontMain.Name, oFontMain.Size,
                        BddMod.Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
                    CType(sender, TreeGridView).Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = GesFineColor.ColorText
                    CType(sender, TreeGridView).Cursor = Cursors.Default

                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
               & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves a width change into the stored column-setting string: read it, update this column's
    ''' width, write it back. During a global load it is skipped, so widths set by code are not
    ''' saved.
    ''' </summary>
    Private Sub TGVTS_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            If Not (SecurityPerfoVariable.bGlobalInProgress) Then
                Dim stTGVTSColumn As String = GetXml_KeyString(XmlDocReference, ConstSetting_SPerfoTGVTSColumn, ConstStockPerfo)
                DGV_Set_DisplayColumnWidth(stTGVTSColumn, e.Column.Index, e.Column.Width)
                SetXml_KeyValue(ConstSetting_SPerfoTGVTSColumn, stTGVTSColumn, ConstStockPerfo)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the new column order in the stored setting in the same way as the width handler, but
    ''' only when the grid is present.
    ''' </summary>
    Private Sub TGVTS_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            If Not (SecurityPerfoVariable.bGlobalInProgress) AndAlso Controls.Count = 2 Then
                Dim stTGVTSColumn As String = GetXml_KeyString(XmlDocReference, ConstSetting_SPerfoTGVTSColumn, ConstStockPerfo)
                DGV_Set_DisplayColumnIndex(CType(Controls.Item(0), TreeGridView).Columns, stTGVTSColumn)
                SetXml_KeyValue(ConstSetting_SPerfoTGVTSColumn, stTGVTSColumn, ConstStockPerfo)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TGVTS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Pour eviter que le node selected s'affiche en blanc quand la TGV n'a plus le focus
            ' la propriete MultiSelect passe a False puis de nouveau a True

            If Controls.Count = 2 Then
                With CType(Controls.Item(0), TreeGridView)
                    .MultiSelect = False
                    .MultiSelect = True
                End With
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
               & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "ToolStripButtonExpandCollapse" ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-= 

    ''' <summary>
    ''' Collapses the grid by one level, starting at level 1; it is called by the collapse button
    ''' and the collapse menu item.
    ''' </summary>
    Private Sub TGV_CollapseExpand()
        Try
            If Controls.Count = 2 Then
                TreeGridView_Collapse1Level(CType(Controls.Item(0), TreeGridView), 1)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
               & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Expands the grid by one level, starting at level 1; it is called by the expand button and
    ''' the expand menu item.
    ''' </summary>
    Private Sub TGV_ExpandCollapse()
        Try
            If Controls.Count = 2 Then
                TreeGridView_Expand1Level(CType(Controls.Item(0), TreeGridView), 1)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
                & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Callback"
    ''' <summary>
    ''' The toolbar buttons and the context-menu items share the two helpers above, so both behave
    ''' the same.
    ''' </summary>
    Private Sub Btn_S_Perfo_Collapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TGV_CollapseExpand()
    End Sub

    Private Sub Btn_S_Perfo_Expand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TGV_ExpandCollapse()
    End Sub

    Private Sub TSMI_S_Perfo_Collapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TGV_CollapseExpand()
    End Sub

    Private Sub TSMI_S_Perfo_Expand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TGV_ExpandCollapse()
    End Sub

    ''' <summary>
    ''' Saves the new grouping and rebuilds the grid from the data already loaded. It does not call
    ''' SecurityTSLoad or recompute the summary totals. It is skipped during a global load, when the
    ''' combo is being set by code.
    ''' </summary>
    Private Sub TSCB_S_PerfoGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not (SecurityPerfoVariable.bGlobalInProgress) Then

                Dim AccountModuleSelected As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                                          ConstNameMessagePluginRefresh, ConstNameMessagePluginRefreshGetAccountModuleSelected, Nothing).ToString

                ' The security plugin result is cast without a Nothing check; if the plugin is
                ' missing, the exception is caught and shown below.
                Dim SecurityControl As TreeView = CType(CType(Get_Plugin(ConstPluginName_SSecurity, True), IPlugin).ReturnControlOfItems, TreeView)
                Dim SecurityIdListCheck As String = Get_SecurityListIdCheckedFromIdList(SecurityControl,
                    Get_SecurityListCheck(SecurityControl, String.Empty).iIdList, True)
                Dim oSecurityStock() As SecurityStock = Get_SecurityStructureFromSecurityId(SecurityControl, SecurityIdListCheck)
                Dim oDrArrayClone As System.Collections.ArrayList = Get_AccountListSecurityCheck(Nothing)

                ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=
                ' Update Table Xml (Parametre)
                SetXml_KeyValue(ConstSetting_SPerfoGroupingBy, TSCB_S_PerfoGroup.SelectedIndex, ConstStockPerfo)
                ' =-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=-=

                If Controls.Count > 0 Then
                    LoadMain(RefreshType.UserDefined_Market, True, AccountModuleSelected, oSecurityStock, oDrArrayClone)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
               & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the live-price choice and runs a full load with bIsSelected False, so the data is
    ''' reloaded at the new setting but the existing grid is only recalculated, not rebuilt.
    ''' </summary>
    Private Sub TSCB_S_PerfoLive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not (SecurityPerfoVariable.bGlobalInProgress) Then
            SetXml_KeyValue(ConstSetting_SPerfoPriceOnline, TSCB_S_PerfoLive.SelectedIndex, ConstStockPerfo)
            LoadMain(RefreshType.UserDefined_Market, False)
        End If
    End Sub

    ''' <summary>
    ''' Opens the column chooser of the Perfo plugin for the grid, passing its columns, the settings
    ''' key and the current stored layout; -1 marks no column index as always invisible. A load runs
    ''' first so that the grid exists; with no controls at all, Controls.Item(0) throws and the
    ''' error is shown.
    ''' </summary>
    Private Sub TSMI_S_PerfoColumnDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oColumnListColumnsRef As New Collections.SortedList
            Dim stListColumnsInit As ListColumns = Nothing
            stListColumnsInit.stPluginName = ConstStockPerfo
            stListColumnsInit.stBoardName = BddMod.oRM.GetString("stExecSheet01")
            If Controls.Count > 0 Then LoadMain(RefreshType.UserDefined_Market, True)
            stListColumnsInit.oColumns = {CType(Controls.Item(0), TreeGridView).Columns}
            stListColumnsInit.stKeyRegistry = ConstSetting_SPerfoTGVTSColumn
            stListColumnsInit.stColumnSetting = GetXml_KeyString(XmlDocReference, ConstSetting_SPerfoTGVTSColumn, ConstStockPerfo)
            stListColumnsInit.iColumnBeginIndexAlwaysInvisible = -1
            ' Key 0 matches the last argument of the plugin call below, which selects the board to
            ' show first.
            oColumnListColumnsRef.Add(0, stListColumnsInit)
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo), ConstNameMessagePluginFeedBack, ConstNameMessagePluginFeedBackColumn_ColumnDisplayMonoLanguage,
                                                        Me.Handle, oColumnListColumnsRef, 0)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TSMI_S_PerfoColumnReset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Stores the default layout and, when the grid exists, applies it at once, so a grid
            ' built later also starts from the default.
            SetXml_KeyValue(ConstSetting_SPerfoTGVTSColumn, ColumnDefault.PerfoTS, ConstStockPerfo)
            If Controls.Count = 2 Then DGV_Apply_DisplayColumn(CType(Controls.Item(0), TreeGridView).Columns, ColumnDefault.PerfoTS, SecurityPerfoVariable.bGlobalInProgress)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_S_PerfoCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opens the calculator through the shared Run_Calc helper; no grid data is passed.
        Run_Calc()
    End Sub

    ''' <summary>
    ''' Before the print menu opens, shows the selected bookmark name unless the current text
    ''' already starts with it, and reloads the printing profiles for the Perfo plugin's current
    ''' reference.
    ''' </summary>
    Private Sub TSMI_Print_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If stNameOfSelectedBookmark <> String.Empty AndAlso Not (TSMI_PrintName.Text.StartsWith(stNameOfSelectedBookmark)) Then _
              TSMI_PrintName.Text = stNameOfSelectedBookmark

            Dim stXmlReference As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                ConstNameMessagePluginRefresh, ConstNameMessagePluginRefreshGetSecurityUpdate, Nothing).ToString

            PrintingProfiles_LoadItem(TSMI_Print, stXmlReference)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
           & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the printing-profile dialog of the Perfo plugin for the grid's columns, using the
    ''' reference's display name as title and the profile checked in the print menu. It does nothing
    ''' without a grid.
    ''' </summary>
    Private Sub TSMI_PrintProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Controls.Count = 2 Then
                Dim stXmlReference As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                    ConstNameMessagePluginRefresh, ConstNameMessagePluginRefreshGetSecurityUpdate, Nothing).ToString

                Dim stTicker As String = Get_PluginNameDisplay(stXmlReference)
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo), ConstNameMessagePluginFeedBack, ConstNameMessagePluginFeedBackPrint_MessageOKPrintingProfiles,
                                 Me.Handle, stXmlReference, stTicker, CType(Controls.Item(0), TreeGridView).Columns,
                                 PrintingProfiles_GetItemChecked(TSMI_Print))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
            & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TSMI_PageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
             & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Previews the grid with the checked profile. The title is the plugin's display name unless
    ''' the print-name item has text, which is then used trimmed.
    ''' </summary>
    Private Sub TSMI_PrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Controls.Count = 2 Then
                Dim stXmlReference As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
              ConstNameMessagePluginRefresh, ConstNameMessagePluginRefreshGetSecurityUpdate, Nothing).ToString

                Dim stTicker As String = Get_PluginNameDisplay(stXmlReference)
                If TSMI_PrintName.Text <> String.Empty Then stTicker = TSMI_PrintName.Text.Trim
                oPrintGrid.PrintPreview(stTicker, New DataGridView() {CType(Controls.Item(0), TreeGridView)}, DGVType.AdvancedDataGridView, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
             & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid directly, choosing the title and profile the same way as the preview.
    ''' </summary>
    Private Sub TSMI_PrintRun_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Controls.Count = 2 Then
                Dim stXmlReference As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ConstPluginName_Perfo),
                   ConstNameMessagePluginRefresh, ConstNameMessagePluginRefreshGetSecurityUpdate, Nothing).ToString

                Dim stTicker As String = Get_PluginNameDisplay(stXmlReference)
                If TSMI_PrintName.Text <> String.Empty Then stTicker = TSMI_PrintName.Text.Trim
                oPrintGrid.PrintRun(stTicker, New DataGridView() {CType(Controls.Item(0), TreeGridView)}, DGVType.AdvancedDataGridView, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine _
              & ex.StackTrace, ConstStockPerfo, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#End Region

#End Region
End Class
