' Shows a tree grid of holdings valued at a reference date and lets the user recalculate, reshape,
' print and drill into it. Handler_F_StatePF wires the toolbar, menu and date-picker events. The
' three public delegates give outside code access to translation, presentation and reload. A
' reload runs through three ControlLoadMain overloads: the first decides whether to reload, the
' second fills the temporary tables "tsportfolio_tmp" and "splitamount_tmp" through plugin calls,
' and the third builds or recalculates the grid from them before the tables are removed. The grid
' is created at run time and kept at Controls(0), so most handlers touch it only when
' Controls.Count is 2.
Option Explicit On
Imports GesFineBdd
Imports System.Windows.Forms
Imports PluginUIInterface
''' <summary>
''' The form starts with a single child control and gains the tree grid on the first full load, so a
''' count of 2 is the test used throughout for "a grid exists".
''' </summary>
Public Class F_StatePF

#Region "Variable"

#End Region

#Region "Initialisation"
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
#End Region

#Region "Delegate SubRoutine"

    Public Delegate Sub Translate_F_StatePFDelegateHandler(ByVal oF_StatePF As F_StatePF)
    Public Delegate Sub Presentation_F_StatePFDelegateHandler(ByVal oF_StatePF As F_StatePF)
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As BddMod.RefreshType)

    ''' <summary>
    ''' These delegate instances let other code call translation, presentation and reload without
    ''' referencing the methods directly; LoadMainDelegate is the only outside route to the private
    ''' one-argument ControlLoadMain.
    ''' </summary>
    Public Translate_F_StatePFDelegate As New Translate_F_StatePFDelegateHandler(AddressOf Translate_F_StatePF)
    Public Presentation_F_StatePFDelegate As New Presentation_F_StatePFDelegateHandler(AddressOf Presentation_F_StatePF)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf ControlLoadMain)

#End Region

#Region "Handles SubRoutine"

    ''' <summary>Permet d'ajouter tous les écouteurs.</summary>
    ''' <remarks></remarks>
    Public Sub Handler_F_StatePF()
        Try

            ' Created turns True once the form's window exists, so wiring happens only before the
            ' form is shown and a later call cannot subscribe the same handlers twice.
            If Me.Created Then
                Exit Sub
            End If

            ' The toolbar buttons and the context-menu items lead to the same two actions,
            ' ControlTGVCollapse1 and ControlTGVExpand1, so both entry points stay in step.
            AddHandler Btn_StatePF_Collapse.Click, AddressOf Ctr_TreeCollapse
            AddHandler Btn_StatePF_Expand.Click, AddressOf Ctr_TreeExpand
            AddHandler TSMI_StatePF_Collapse.Click, AddressOf Ctr_TreeCollapse1
            AddHandler TSMI_StatePF_Expand.Click, AddressOf Ctr_TreeExpand1

            ' One item opens the column settings dialog; the other writes the default column
            ' layout back to the "pfcolumn" key.
            AddHandler TSMI_StatePFColumnDisplay.Click, AddressOf Ctr_TSColumnSetting
            AddHandler TSMI_StatePFColumnReset.Click, AddressOf Ctr_TreeGridView_ColumnDisplayUpdate

            ' Changing the live selection saves the index under "live" and recalculates the
            ' existing grid; see Ctr_TreeSecurityTSLoadLive.
            AddHandler TSCB_StatePF_Live.SelectedIndexChanged, AddressOf Ctr_TreeSecurityTSLoadLive

            AddHandler Btn_StatePFCalc.Click, AddressOf Ctr_Calculation

            ' These five handlers share bControl_DateReference. ValueChanged and the Return key
            ' only mark a change, and Validated or CloseUp performs the reload. DropDown detaches
            ' ValueChanged while the calendar is open, and CloseUp attaches it again.
            AddHandler oDTP_DateReference.Validated, AddressOf Ctr_DateReference_Validated
            AddHandler oDTP_DateReference.ValueChanged, AddressOf Ctr_DateReference_ValueChanged
            AddHandler oDTP_DateReference.DropDown, AddressOf Ctr_DateReference_DropDown
            AddHandler oDTP_DateReference.CloseUp, AddressOf Ctr_DateReference_CloseUp
            AddHandler oDTP_DateReference.KeyPress, AddressOf Ctr_DateReference_Keypress

            AddHandler TSMI_Print.DropDownOpening, AddressOf Ctr_Print_DropDownOpening
            AddHandler TSMI_PrintProfile.Click, AddressOf ControlPrintProfile
            AddHandler TSMI_PageSetup.Click, AddressOf Ctr_PageSetup
            AddHandler TSMI_PrintPreview.Click, AddressOf Ctr_PrintPreview
            AddHandler TSMI_PrintRun.Click, AddressOf Ctr_PrintRun

        Catch ex As Exception
            ' If an AddHandler throws, the remaining subscriptions in the list are not made,
            ' because control jumps straight here.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Translate SubRoutine"

    ''' <summary>Called to update translation</summary>
    ''' <param name="oF_StatePF"></param>
    ''' <returns>True if successful.</returns>
    ''' <remarks></remarks>
    Public Function Translate_F_StatePF(ByVal oF_StatePF As F_StatePF) As Boolean
        Try

            ' The button and its context-menu twin read the same resource key, so their captions
            ' always match.
            oF_StatePF.Btn_StatePF_Collapse.Text = oRM.GetString("btn_collapse")
            oF_StatePF.Btn_StatePF_Expand.Text = oRM.GetString("btn_expand")
            oF_StatePF.TSMI_StatePF_Collapse.Text = oRM.GetString("btn_collapse")
            oF_StatePF.TSMI_StatePF_Expand.Text = oRM.GetString("btn_expand")
            oF_StatePF.TSL_DateReference.Text = oRM.GetString("tsl_evalue")
            oF_StatePF.TSL_StatePF_Live.Text = oRM.GetString("tsl_live")

            ' The live combo is refilled here rather than just relabelled; the index saved under
            ' "live" by Ctr_TreeSecurityTSLoadLive is passed back in together with the global
            ' progress flag.
            Get_PriceOnlineCombo(oF_StatePF.TSCB_StatePF_Live.ComboBox, GetXml_KeyInteger(XmlDocReference, "live", NameOfAssembly), bGlobalInProgress)
            oF_StatePF.Btn_StatePFCalc.Text = oRM.GetString("btn_calc")
            oF_StatePF.TSMI_StatePFColumn.Text = oRM.GetString("tsmi_columnoption")
            oF_StatePF.TSMI_StatePFColumnDisplay.Text = oRM.GetString("tsmi_column")
            oF_StatePF.TSMI_StatePFColumnReset.Text = oRM.GetString("tsmi_columnreset")
            oF_StatePF.TSMI_Print.Text = oRM.GetString("tsmi_print")
            oF_StatePF.TSMI_PrintProfile.Text = oRM.GetString("tsmi_printprofile")
            oF_StatePF.TSMI_PageSetup.Text = oRM.GetString("tsmi_pagesetup")
            oF_StatePF.TSMI_PrintPreview.Text = oRM.GetString("tsmi_printpreview")
            oF_StatePF.TSMI_PrintRun.Text = oRM.GetString("tsmi_printrun")
            oF_StatePF.TSMI_PrintName.ToolTipText = oRM.GetString("tlt_pfoldname")

            ' Before the first load there is no grid to translate; a grid built later is
            ' translated in the five-argument ControlLoadMain as it is created.
            If oF_StatePF.IsHandleCreated AndAlso oF_StatePF.Controls.Count = 2 Then
                'TreeGridView
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(oF_StatePF.Controls(0), AdvancedDataGridView.TreeGridView)

                Translate_TGV_PortFolio(oTGV)

                ' Plugin tables are refreshed in Multi mode only when a grid exists, right after
                ' its columns have been retranslated.
                Update_PluginTables(NameOfAssembly, False, BddMod.MultiOrSingleMode.Multi)
            End If

            Return True
        Catch ex As Exception
            ' Any failure is shown in a message and reported through the False result.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return False
        End Try
    End Function

#End Region

#Region "Apply Presentation SubRoutine"

    ''' <summary>Called to update Presentation</summary>
    ''' <param name="oF_StatePF"></param>
    ''' <returns>True if successful.</returns>
    ''' <remarks></remarks>
    Public Function Presentation_F_StatePF(ByVal oF_StatePF As F_StatePF) As Boolean
        Try
            ' Font and colours come from the shared GesFineBdd settings, so repeating this call
            ' re-applies the current theme values.
            oF_StatePF.Font = GesFineBdd.oFontMain

            oF_StatePF.TSL_DateReference.ForeColor = GesFineBdd.ColorTextControl
            oF_StatePF.TSL_StatePF_Live.ForeColor = GesFineBdd.ColorTextControl

            'Button
            oF_StatePF.Btn_StatePFCalc.Image = GesFineBdd.oIcon.ImageList_generic.Images("view-refresh-22")
            ' Icons are looked up by key in the shared image lists; the column and print menus
            ' open below and to the left.
            oF_StatePF.TSMI_StatePFColumn.Image = GesFineBdd.oIcon.ImageList_generic.Images("column-22")
            oF_StatePF.TSMI_StatePFColumn.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_StatePF.Btn_StatePF_Expand.Image = GesFineBdd.oIcon.ImageList_generic.Images("go-down-22")
            oF_StatePF.Btn_StatePF_Collapse.Image = GesFineBdd.oIcon.ImageList_generic.Images("go-up-22")
            oF_StatePF.TSMI_StatePF_Expand.Image = GesFineBdd.oIcon.ImageList_generic.Images("go-down-22")
            oF_StatePF.TSMI_StatePF_Collapse.Image = GesFineBdd.oIcon.ImageList_generic.Images("go-up-22")
            oF_StatePF.TSMI_Print.Image = GesFineBdd.oIcon.ImageList_graphmenu.Images("printer-22")
            oF_StatePF.TSMI_PrintProfile.Image = GesFineBdd.oIcon.ImageList_generic.Images("printerprofile-22")
            oF_StatePF.TSMI_PageSetup.Image = GesFineBdd.oIcon.ImageList_graphmenu.Images("pagesetup-22")
            oF_StatePF.TSMI_PrintPreview.Image = GesFineBdd.oIcon.ImageList_graphmenu.Images("printerpreview-22")
            oF_StatePF.TSMI_PrintRun.Image = GesFineBdd.oIcon.ImageList_graphmenu.Images("printer-22")

            'TextBox
            oF_StatePF.TSMI_PrintName.ForeColor = GesFineBdd.ColorTextSelect
            oF_StatePF.TSMI_Print.DropDownDirection = ToolStripDropDownDirection.BelowLeft


            ' The same grid guard as in translation applies, and a grid created later receives its
            ' presentation when TGV_BuildTGVPortFolio builds it.
            If oF_StatePF.IsHandleCreated AndAlso oF_StatePF.Controls.Count = 2 Then

                'TreeGridView
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(oF_StatePF.Controls(0), AdvancedDataGridView.TreeGridView)
                Presentation_TGV_PortFolio(oTGV)
            End If

            ' The date picker is hosted in the toolbar only while the form has no handle, which is
            ' before the first display. Later calls skip this step, so the host is never inserted
            ' a second time.
            If Not oF_StatePF.IsHandleCreated Then

                oDTP_DateReference.Format = DateTimePickerFormat.Short
                oDTP_DateReference.Width = DTPInToolBarScale
                ' Index 1 places the picker after the toolbar's first item.
                Tool_StatePF.Items.Insert(1, (New ToolStripControlHost(oDTP_DateReference)))

            End If

            Return True
        Catch ex As Exception
            ' Unlike translation, a failure here shows no message and is reported only through the
            ' False result.
            Return False
        End Try
    End Function

#End Region

#Region "Control SubRoutine"

    Private Sub ControlLoadMain(ByVal oRefreshType As BddMod.RefreshType)
        ' The delegate can be invoked while the form is closing or before it is shown, and in that
        ' case there is nothing to refresh.
        Try

            If Me.Disposing OrElse Me.IsDisposed OrElse Not Me.Created Then
                Exit Sub
            End If

            Dim bTestIfReload As Boolean = False
            ' Any refresh type other than Add always reloads. Add reloads only when the live combo
            ' is on index 1. Otherwise only the toolbar plugin's base routine runs with True.
            ' Example: an Add with index 0 calls NameSubControlBase and exits without reloading.
            If oRefreshType <> BddMod.RefreshType.Add Then
                'Chargement des datas
                bTestIfReload = True
            ElseIf TSCB_StatePF_Live.SelectedIndex = 1 Then
                'Chargement des datas
                bTestIfReload = True
            Else
                Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, NameSubControlBase, New Object() {True})
            End If

            If Not bTestIfReload Then
                Exit Sub
            End If

            'Chargement des TradeState
            Dim bDataGridOptionSpecific As Boolean = True
            ' For Add the flag is False, so the five-argument overload keeps the existing nodes
            ' and only recalculates them instead of rebuilding the tree.
            If oRefreshType = BddMod.RefreshType.Add Then
                bDataGridOptionSpecific = False
            End If

            ControlLoadMain(oRefreshType, bDataGridOptionSpecific)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ControlLoadMain(ByVal oRefreshType As BddMod.RefreshType, ByVal bDataGridOptionSpecific As Boolean)
        ' The two-argument overload loads the data, delegates the grid work, cleans up and updates
        ' the status line. It is also called directly with (All, False) by the live combo handler,
        ' which recalculates the grid without rebuilding it.
        Try

            ' Tells the host toolbar plugin that loading has started, with a message; the
            ' NameSubControlLoadMain call at the end of this method closes that state.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "F_Main_TSEnter", New Object() {oRM.GetString("msg_loadinprogress"), True})

            'Load TradeState
            Dim iActionTS As Integer = GetXml_KeyInteger(XmlDocReference, "tsaction", String.Empty)
            ' The trade-state type is the integer result of a function run from the
            ' PluginFolderHistoPF subfolder of the plugin directory.
            Dim iTypeTS As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), PluginFolderHistoPF), NameOfDllPFToolStrip, NameOfFunctionGuId, Nothing))

            ' This account currency text is used twice: by SecurityTSLoad, and by the grid build,
            ' where it arrives as stCloseCP.
            Dim stCurrencyAccount As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "Get_ReferentialCurrencyAccount", Nothing).ToString

            Dim stAccountAuthorized As String = String.Empty
            ' The returned ArrayList filters accounts during the tree build, while the string
            ' variable is handed to SecurityTSLoad.
            Dim oFilterAccountAuthorized As ArrayList = Get_AccountListSecurityCheck(stAccountAuthorized)
            ' The load always uses RefreshType.All, whatever the caller asked for, and the date
            ' part of the picker value. The two table names here are the ones read from
            ' oDataSetMain by the following steps and removed at the end.
            SecurityTSLoad(iActionTS, iTypeTS, BddMod.RefreshType.All, "tsportfolio_tmp", "splitamount_tmp", TSCB_StatePF_Live.SelectedIndex, False, stAccountAuthorized, True, Nothing, oDTP_DateReference.Value.Date, True, stCurrencyAccount, False) 'list account tenue compte

            'Search list SecurityId
            Dim oTreeViewElement As TreeView = CType(CType(Get_Plugin(NameOfDllPFSecuritySearch, True), PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
            ' The security structures are looked up from the security-search plugin's tree,
            ' limited by a WHERE clause built from the securityid column of "tsportfolio_tmp".
            Dim oSecurityStock() As BddMod.SecurityStock = Get_SecurityStructureFromSecurityId(oTreeViewElement, Get_SQLWhereFromDataTable("securityid", "tsportfolio_tmp", oDataSetMain, False))

            ' This call must come before the tables are removed, because the tree build and the
            ' calculations read "tsportfolio_tmp" and "splitamount_tmp" by name.
            ControlLoadMain(oRefreshType, bDataGridOptionSpecific, stCurrencyAccount, oSecurityStock, oFilterAccountAuthorized)

            'Supprime la table
            If oDataSetMain.Tables("tsportfolio_tmp") IsNot Nothing Then
                ' Dropping the temporary tables after each load leaves nothing behind in
                ' oDataSetMain; each table is removed only if present, so a failed load leaves
                ' nothing to trip over.
                oDataSetMain.Tables.Remove("tsportfolio_tmp")
            End If

            If oDataSetMain.Tables("splitamount_tmp") IsNot Nothing Then
                oDataSetMain.Tables.Remove("splitamount_tmp")
            End If

            'Hint Information
            Dim stHint As String = String.Empty
            Dim dcCoupon As Decimal
            Dim dcBuyAmount As Decimal
            Dim dcSellAmount As Decimal
            Dim dcSumDivisor As Decimal

            Dim iNbDecimalDisp As Integer
            Dim iNbDecimalMax As Integer

            ' The status totals sum only the top-level nodes, reading each node's TSTag. Each
            ' decimal setting takes the largest value found across those nodes.
            If (Me.Controls.Count > 1) Then
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)
                For Each oTGVNode As AdvancedDataGridView.TreeGridNode In oTGV.Nodes
                    Dim oTggTag As BddMod.TSTag = CType(oTGVNode.Tag, BddMod.TSTag)
                    dcBuyAmount = dcBuyAmount + oTggTag.strTS.dcBuyAmount
                    dcSellAmount = dcSellAmount + oTggTag.strTS.dcSellAmount
                    dcCoupon = dcCoupon + oTggTag.dcCoupon
                    dcSumDivisor = dcSumDivisor + oTggTag.dcSumDivisorToAnnualIndicator

                    'Recherche le nbr de decimal
                    If iNbDecimalMax < oTggTag.strAccount.iNbDecimalMax Then
                        iNbDecimalMax = oTggTag.strAccount.iNbDecimalMax
                    End If

                    If iNbDecimalDisp < oTggTag.strAccount.iNbDecimalDisplay Then
                        iNbDecimalDisp = oTggTag.strAccount.iNbDecimalDisplay
                    End If
                Next
            End If

            ' The hint appears only when sells are positive and both buys and the divisor are
            ' non-zero, which keeps both divisions defined. Example: sell 1200, buy -1000, coupon
            ' 50 gives a result of 1200-1000+50 = 250, a return of 250/1000*100 = 25% and, with a
            ' divisor of 2000, 12.5%.
            If dcSellAmount > 0 AndAlso dcBuyAmount <> 0 AndAlso dcSumDivisor <> 0 Then
                Dim stSpaceOneEx As String = SpaceEx(1)
                Dim stHintTmp As String = oRM.GetString("tt_amountplusvaluequotepart")
                stHint = stSpaceOneEx & String.Format(stHintTmp, FormatNumber_Transaction(dcSellAmount - Math.Abs(dcBuyAmount) + dcCoupon, iNbDecimalMax, iNbDecimalDisp, True, False), FormatNumber_Transaction(dcCoupon, iNbDecimalMax, iNbDecimalDisp, True, False), FormatNumber_Transaction(((dcSellAmount - Math.Abs(dcBuyAmount) + dcCoupon) / Math.Abs(dcBuyAmount)) * 100, 2, 2, True, False) & "%", FormatNumber_Transaction(((dcSellAmount - Math.Abs(dcBuyAmount) + dcCoupon) / (Math.Abs(dcSumDivisor))) * 100, 2, 2, True, False) & "%")
            End If

            'HintClosing
            Dim stHintClosing As String = String.Empty

            ' The status text goes to the host plugin with an empty closing hint. The final call
            ' then ends the loading state started by F_Main_TSEnter.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "F_Main_TSStatusUpdate", New Object() {NameOfAssembly, stHint, stHintClosing})
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, NameSubControlLoadMain, New Object() {True})


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Load principal Datas.
    ''' </summary>
    ''' <param name="bDataGridOptionSpecific"></param>
    ''' <remarks></remarks>
    Private Sub ControlLoadMain(ByVal oRefreshType As BddMod.RefreshType, ByVal bDataGridOptionSpecific As Boolean, ByVal stCloseCP As String, ByVal oSecurityStock() As BddMod.SecurityStock, ByVal oFilterAccountAuthorized As ArrayList)
        ' Two paths: a full rebuild of the nodes, which also creates the grid if needed, or a
        ' recalculation of the nodes already shown. The rebuild runs only for a non-Add refresh
        ' with bDataGridOptionSpecific True; every other case falls through to the recalculation
        ' at the bottom.
        Try

            'DISPLAY
            Const iStatePortfolioIndexNodeTwo As Integer = 3 'Display RegroupOne or Security if not... 

            'Control datas display
            If oRefreshType <> BddMod.RefreshType.Add Then

                If bDataGridOptionSpecific Then

                    'TreeGridView
                    Dim oTGV As AdvancedDataGridView.TreeGridView

                    Dim stActualExpand As String = String.Empty

                    ' A new grid is built when none exists yet, or on every rebuild under Mono;
                    ' otherwise the existing grid is kept and only its nodes are cleared.
                    If (Me.Controls.Count = 1) OrElse bRunUnderMono Then

                        If Me.Controls.Count = 2 Then
                            If StatePFSetting.stParametersSaved <> String.Empty Then
                                stActualExpand = TreeGridView_GetNodeExpand(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView))
                            End If
                        End If

                        ' A fresh grid receives its handlers, context menu, translated headers and
                        ' the saved "pfcolumn" layout before it is shown.
                        oTGV = TGV_BuildTGVPortFolio()

                        AddHandler oTGV.CellContentClick, AddressOf Ctr_TGV_CellContentClick
                        AddHandler oTGV.CellMouseEnter, AddressOf Ctr_TGV_CellMouseEnter
                        AddHandler oTGV.CellMouseLeave, AddressOf Ctr_TGV_CellMouseLeave
                        AddHandler oTGV.ColumnWidthChanged, AddressOf Ctr_TGV_ColumnWidthChanged
                        AddHandler oTGV.ColumnDisplayIndexChanged, AddressOf Ctr_TGV_ColumnIndexChanged
                        AddHandler oTGV.LostFocus, AddressOf Ctr_TGV_LostFocus
                        oTGV.ContextMenuStrip = ContextMenu_StatePF

                        Translate_TGV_PortFolio(oTGV)

                        DGV_Apply_DisplayColumn(oTGV.Columns, GetXml_KeyString(XmlDocReference, "pfcolumn", NameOfAssembly), bGlobalInProgress)

                        ' The old grid is removed and disposed first; SetChildIndex then puts the
                        ' new one at index 0, the position every other method reads.
                        If Me.Controls.Count = 2 Then
                            Dim oTGVOld As Control = Me.Controls(0)
                            Me.Controls.RemoveAt(0)
                            oTGVOld.Dispose()
                        End If

                        Me.Controls.Add(oTGV)
                        Me.Controls.SetChildIndex(oTGV, 0)
                    Else

                        oTGV = CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)

                        If StatePFSetting.stParametersSaved <> String.Empty Then
                            stActualExpand = TreeGridView_GetNodeExpand(oTGV)
                        End If

                        ' When the grid is reused, only its nodes are discarded, so column widths,
                        ' order and handlers survive the rebuild.
                        oTGV.Nodes.Clear()
                    End If

                    'Tree
                    TGV_BuildTreePortFolio(oTGV, oTGV.Nodes, "tsportfolio_tmp", stCloseCP, oSecurityStock, oFilterAccountAuthorized)

                    Dim iIndexNodeMax As Integer = iStatePortfolioIndexNodeTwo

                    ' The rebuild passes True for the last argument, and the recalculation path
                    ' below passes False.
                    For i As Integer = iIndexNodeMax To 1 Step -1
                        'Calcul
                        TGV_CalculPortFolioRegroup1(oTGV, oTGV.Nodes, i, oDTP_DateReference.Value.Date, "tsportfolio_tmp", "splitamount_tmp", True, True)
                    Next

                    'Security Tag correcte sensitivity
                    For i As Integer = iIndexNodeMax To 1 Step -1
                        ' Shares are computed after the calculation loop, from the cell values
                        ' present at that point, so this loop must follow it.
                        TGV_BuildTotalFromNodes(oTGV, oTGV.Nodes, i)
                    Next

                    'Ajout des noeuds TradeState
                    If StatePFSetting.stParametersSaved = String.Empty Then
                        ' Without saved parameters the default expansion is applied; otherwise the
                        ' state captured before the rebuild is restored.
                        TGV_BuildTreeTSExpand(oTGV, True, False, False)
                    Else
                        TreeGridView_SetNodeExpand(oTGV, stActualExpand)
                    End If

                    If oTGV.FirstDisplayedCell IsNot Nothing Then
                        ' Deselects the cell the grid selects by default after it is filled.
                        oTGV.FirstDisplayedCell.Selected = False
                    End If

                    ' Cleared so the next rebuild falls back to the default expansion unless new
                    ' parameters are saved first.
                    StatePFSetting.stParametersSaved = String.Empty

                    ' Ends the rebuild path so the recalculation below does not run a second time.
                    Exit Sub
                End If
            End If

            'Modifie l'affichage des TreeNodes
            'TreeGridView
            If Me.Controls.Count > 1 Then
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)

                Dim iIndexNodeMax As Integer = iStatePortfolioIndexNodeTwo

                For i As Integer = iIndexNodeMax To 1 Step -1
                    'Calcul
                    TGV_CalculPortFolioRegroup1(oTGV, oTGV.Nodes, i, oDTP_DateReference.Value.Date, "tsportfolio_tmp", "splitamount_tmp", True, False)
                Next

                'Security Tag correcte sensitivity
                For i As Integer = iIndexNodeMax To 1 Step -1
                    TGV_BuildTotalFromNodes(oTGV, oTGV.Nodes, i)
                Next
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TGV_BuildTotalFromNodes(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oTGVNodes As AdvancedDataGridView.TreeGridNodeCollection, ByVal iNodeLevel As Integer)
        ' Walks the whole tree recursively. Every node at level iNodeLevel-1 has its children's
        ' shares recomputed, and the recursion continues into all children whatever their level.
        ' Example: with iNodeLevel 3, each level-2 node has its level-3 children processed.
        Try

            For Each oTGVNode As AdvancedDataGridView.TreeGridNode In oTGVNodes

                If oTGVNode.Level = iNodeLevel - 1 Then
                    TGV_BuildTotalFromNodesForWealthManager(oTGV, oTGVNode.Nodes)
                End If

                TGV_BuildTotalFromNodes(oTGV, oTGVNode.Nodes, iNodeLevel)
            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TGV_BuildTotalFromNodesForWealthManager(ByVal oTGV As AdvancedDataGridView.TreeGridView, ByVal oTGVNodes As AdvancedDataGridView.TreeGridNodeCollection)

        Try
            ' Two passes over one set of sibling nodes: the first sums each column, the second
            ' divides each node's value by that sum. Cells holding Nothing are skipped in both
            ' passes.
            Dim dcSumMktValue As Decimal = 0
            Dim dcSumMktValueEvaluation As Decimal = 0
            Dim dcSumPerfYtd As Decimal = 0

            'Sum
            For Each oTGVNode As AdvancedDataGridView.TreeGridNode In oTGVNodes
                If oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValue).Index).Value IsNot Nothing Then
                    dcSumMktValue = dcSumMktValue + CType(oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValue).Index).Value, Decimal)
                End If

                If oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValueEval).Index).Value IsNot Nothing Then
                    ' The evaluation column holds text, so the euro sign and spaces are stripped
                    ' before conversion to Decimal; the same is done in the second pass.
                    dcSumMktValueEvaluation = dcSumMktValueEvaluation + CType(oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValueEval).Index).Value.ToString.Replace("€", String.Empty).Trim, Decimal)
                End If

                If oTGVNode.Cells(oTGV.Columns(Translate_PFGridPerfYTD).Index).Value IsNot Nothing Then
                    dcSumPerfYtd = dcSumPerfYtd + CType(oTGVNode.Cells(oTGV.Columns(Translate_PFGridPerfYTD).Index).Value, Decimal)
                End If
            Next

            'Calculation
            For Each oTGVNode As AdvancedDataGridView.TreeGridNode In oTGVNodes
                If oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValue).Index).Value IsNot Nothing Then
                    If dcSumMktValue <> 0 Then
                        ' The share is a ratio, not a percentage, and is stored as text in
                        ' f2NbDecimal format. Example: siblings at 300 and 100 give a sum of 400,
                        ' so the shares are 0.75 and 0.25.
                        oTGVNode.Cells(oTGV.Columns(Translate_PFGridPercentOK).Index).Value = (CType(oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValue).Index).Value, Decimal) / (dcSumMktValue)).ToString(f2NbDecimal)
                    Else
                        ' A zero sum writes a formatted 0 instead of dividing.
                        oTGVNode.Cells(oTGV.Columns(Translate_PFGridPercentOK).Index).Value = (0).ToString(f2NbDecimal)
                    End If
                End If

                If oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValueEval).Index).Value IsNot Nothing Then
                    If dcSumMktValueEvaluation <> 0 Then
                        oTGVNode.Cells(oTGV.Columns(Translate_PFGridPercentEval).Index).Value = (CType(oTGVNode.Cells(oTGV.Columns(Translate_PFGridMktValueEval).Index).Value.ToString.Replace("€", String.Empty).Trim, Decimal) / dcSumMktValueEvaluation).ToString(f2NbDecimal)
                    Else
                        oTGVNode.Cells(oTGV.Columns(Translate_PFGridPercentEval).Index).Value = (0).ToString(f2NbDecimal)
                    End If
                End If

                If oTGVNode.Cells(oTGV.Columns(Translate_PFGridPerfYTD).Index).Value IsNot Nothing Then
                    If dcSumPerfYtd <> 0 Then
                        ' The Weight column is the node's PerfYTD divided by the sum of PerfYTD
                        ' over its siblings.
                        oTGVNode.Cells(oTGV.Columns(Translate_PFGridWeight).Index).Value = (CType(oTGVNode.Cells(oTGV.Columns(Translate_PFGridPerfYTD).Index).Value, Decimal) / dcSumPerfYtd).ToString(f2NbDecimal)
                    Else
                        oTGVNode.Cells(oTGV.Columns(Translate_PFGridWeight).Index).Value = (0).ToString(f2NbDecimal)
                    End If
                End If
            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ControlTGVCollapse1()
        Try

            If Me.Controls.Count = 2 Then
                ' Collapses the grid by one level; with no grid the call does nothing.
                TreeGridView_Collapse1Level(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView), 1)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing means "use the form's own grid", which is what both expand handlers do; a
    ''' non-Nothing grid is expanded directly.
    ''' </summary>
    Private Sub ControlTGVExpand1(ByVal oTGV As AdvancedDataGridView.TreeGridView)
        Try

            If oTGV Is Nothing Then
                If Me.Controls.Count = 2 Then
                    TreeGridView_Expand1Level(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView), 1)
                End If
            Else
                TreeGridView_Expand1Level(oTGV, 1)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_TreeCollapse(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ControlTGVCollapse1()
    End Sub

    Private Sub Ctr_TreeExpand(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ControlTGVExpand1(Nothing)
    End Sub


    Private Sub Ctr_TreeCollapse1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ControlTGVCollapse1()
    End Sub

    Private Sub Ctr_TreeExpand1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ControlTGVExpand1(Nothing)
    End Sub

    Private Sub Ctr_Calculation(ByVal sender As Object, ByVal e As EventArgs)
        ' The calculate button only forwards to Run_Calc.
        Run_Calc()
    End Sub

#Region "DateReference Area"

    ''' <summary>
    ''' Set when the reference date changes and cleared after the reload it triggers.
    ''' </summary>
    Private bControl_DateReference As Boolean = False
    Private Sub Ctr_DateReference_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Reloads only if a change is pending and no global operation is running; otherwise
            ' the flag stays set for a later validation.
            If Not bGlobalInProgress AndAlso bControl_DateReference Then
                ControlLoadMain(BddMod.RefreshType.All)
                bControl_DateReference = False
            End If
        Catch ex As Exception
            ' On failure the global progress flag is forced back to False, so later events are not
            ' blocked by it.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_DateReference_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Value changes made during a global operation are not marked as a user change.
        If bGlobalInProgress Then
            Exit Sub
        End If

        bControl_DateReference = True
    End Sub

    Private Sub Ctr_DateReference_CloseUp(sender As Object, e As EventArgs)
        ' Attaches the ValueChanged handler removed in DropDown, so each open/close pair leaves
        ' exactly one subscription. The reload then runs at once, without waiting for focus to
        ' leave the picker.
        AddHandler oDTP_DateReference.ValueChanged, AddressOf Ctr_DateReference_ValueChanged
        bControl_DateReference = True
        Ctr_DateReference_Validated(Nothing, Nothing)
    End Sub

    Private Sub Ctr_DateReference_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' While the calendar is open, browsing values does not set the change flag; CloseUp sets
        ' it once instead.
        RemoveHandler oDTP_DateReference.ValueChanged, AddressOf Ctr_DateReference_ValueChanged
    End Sub

    Private Sub Ctr_DateReference_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Return marks the change and moves focus to the grid, so the picker's Validated event
            ' performs the reload. Without a grid, focus stays put and the reload waits for a
            ' later validation.
            If e.KeyChar = Convert.ToChar(Keys.Return) Then
                e.Handled = True
                bControl_DateReference = True

                If Me.Controls.Count = 2 Then
                    CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Select()
                End If

            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

    Private Sub Ctr_TSColumnSetting(ByVal sender As Object, ByVal e As EventArgs)
        Try


            ' The column dialog plugin receives one ListColumns entry under key 0, together with
            ' the form handle.
            Dim oSortedList As New SortedList

            'Cadre
            Dim oListColumns As BddMod.ListColumns
            oListColumns.stPluginName = NameOfAssembly
            oListColumns.stBoardName = oRM.GetString("gdw_portfolio")

            If Me.Controls.Count < 2 Then
                ' Loads the grid first, because the column collection handed to the dialog is read
                ' from Controls(0).
                ControlLoadMain(BddMod.RefreshType.All)
            End If

            oListColumns.oColumns = New DataGridViewColumnCollection() {CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns}
            oListColumns.stKeyRegistry = "pfcolumn"
            oListColumns.stColumnSetting = GetXml_KeyString(XmlDocReference, "pfcolumn", NameOfAssembly)
            ' -1 is passed as the index for columns that are always invisible.
            oListColumns.iColumnBeginIndexAlwaysInvisible = -1
            oSortedList.Add(0, oListColumns)
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFColumn, NameSubControlOptionColumn, New Object() {Me.Handle, oSortedList, 0})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    Private Sub Ctr_TreeGridView_ColumnDisplayUpdate(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' The default layout is saved first, then applied to the grid if one exists; otherwise
            ' it is picked up when the next grid is built.
            SetXml_KeyValue("pfcolumn", ColumnDefault.StatePortFolio, NameOfAssembly)
            If Me.Controls.Count = 2 Then
                DGV_Apply_DisplayColumn(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, ColumnDefault.StatePortFolio, bGlobalInProgress)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_Print_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Si on change de bookmark portfolio, on change aussi le nom par defaut du rapport
            If stNameOfSelectedBookmark <> String.Empty Then

                Dim stSelectedBookmark As String = TSMI_PrintName.Text

                If Not stSelectedBookmark.StartsWith(stNameOfSelectedBookmark) Then
                    TSMI_PrintName.Text = stNameOfSelectedBookmark
                End If

            End If

            Dim oPF_Name As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "Get_SelectedBookmark", Nothing).ToString
            ' The print profile items are reloaded for the bookmark currently selected in the
            ' toolbar plugin each time the menu opens.
            PrintingProfiles_LoadItem(TSMI_Print, oPF_Name)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ControlPrintProfile(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The profile dialog gets the bookmark, its display name, the grid columns and the
            ' currently checked profile item.
            If Me.Controls.Count = 2 Then
                Dim oPF_Name As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "Get_SelectedBookmark", Nothing).ToString
                Dim stPluginNameDisplay As String = Get_PluginNameDisplay(oPF_Name)

                Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "F_Prt_ShowDialog", New Object() {Me.Handle, oPF_Name, stPluginNameDisplay, CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, PrintingProfiles_GetItemChecked(TSMI_Print)})
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_PageSetup(ByVal sender As Object, ByVal e As EventArgs)
        Try
            oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_PrintPreview(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.Controls.Count = 2 Then
                Dim oPF_Name As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "Get_SelectedBookmark", Nothing).ToString
                Dim stPluginNameDisplay As String = Get_PluginNameDisplay(oPF_Name)

                ' A non-empty report name typed in the menu replaces the plugin's display name,
                ' after trimming.
                If TSMI_PrintName.Text <> String.Empty Then
                    stPluginNameDisplay = TSMI_PrintName.Text.Trim
                End If

                oPrintGrid.PrintPreview(stPluginNameDisplay, New DataGridView() {CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.Tree, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_PrintRun(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Me.Controls.Count = 2 Then
                Dim oPF_Name As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDir), NameOfDllPFToolStrip, "Get_SelectedBookmark", Nothing).ToString
                Dim stPluginNameDisplay As String = Get_PluginNameDisplay(oPF_Name)

                ' The same name rule as in preview applies, so preview and print show the same
                ' title.
                If TSMI_PrintName.Text <> String.Empty Then
                    stPluginNameDisplay = TSMI_PrintName.Text.Trim
                End If

                oPrintGrid.PrintRun(stPluginNameDisplay, New DataGridView() {CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.Tree, PrintingProfiles_GetItemChecked(TSMI_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'TGV EVENT
    Private Sub Ctr_TGV_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' Widths are saved under "pfcolumn" only outside global operations, so sizing done by code
        ' during a load is not recorded.
        Try
            If bGlobalInProgress Then
                Exit Sub
            End If

            'Register
            Dim stXmlSetting As String = GetXml_KeyString(XmlDocReference, "pfcolumn", NameOfAssembly)
            DGV_Set_DisplayColumnWidth(stXmlSetting, e.Column.Index, e.Column.Width)
            SetXml_KeyValue("pfcolumn", stXmlSetting, NameOfAssembly)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_TGV_ColumnIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            ' The column order is read from the whole column collection and written back under
            ' "pfcolumn".
            If bGlobalInProgress OrElse Not Me.Controls.Count = 2 Then
                Exit Sub
            End If

            'Register
            Dim stXmlSetting As String = GetXml_KeyString(XmlDocReference, "pfcolumn", NameOfAssembly)
            DGV_Set_DisplayColumnIndex(CType(Me.Controls(0), AdvancedDataGridView.TreeGridView).Columns, stXmlSetting)
            SetXml_KeyValue("pfcolumn", stXmlSetting, NameOfAssembly)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_TGV_LostFocus(sender As Object, e As EventArgs)
        Try
            'RollBack from Design/Plugin alimentation didn't work
            If Me.Controls.Count = 2 Then
                Dim oTGV As AdvancedDataGridView.TreeGridView = CType(Me.Controls(0), AdvancedDataGridView.TreeGridView)
                ' Switching MultiSelect off and on again each time the grid loses focus.
                oTGV.MultiSelect = False
                oTGV.MultiSelect = True
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_TreeSecurityTSLoadLive(sender As Object, e As EventArgs)
        ' During a global operation the combo may be refilled by Translate_F_StatePF, and no
        ' reload is made then.
        If bGlobalInProgress Then
            Exit Sub
        End If

        SetXml_KeyValue("live", TSCB_StatePF_Live.SelectedIndex, NameOfAssembly)

        ' Passing False skips the rebuild, so the existing nodes are recalculated from freshly
        ' loaded tables and the tree layout is kept.
        ControlLoadMain(BddMod.RefreshType.All, False)
    End Sub

    'GO to TS
    Private Sub Ctr_TGV_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        Dim oTGVNode As AdvancedDataGridView.TreeGridNode
        Dim oTggTag As BddMod.TSTag
        Dim oTGV_PF As AdvancedDataGridView.TreeGridView = CType(sender, AdvancedDataGridView.TreeGridView)

        Try

            ' Only clicks on data rows in the first column navigate; header clicks and other
            ' columns are ignored.
            If e.RowIndex = -1 OrElse e.ColumnIndex <> oTGV_PF.Columns(0).Index Then 'SecurityLabel
                Exit Sub
            End If

            oTGVNode = oTGV_PF.GetNodeForRow(e.RowIndex)
            oTggTag = CType(oTGVNode.Tag, BddMod.TSTag)

            ' Level 2 opens an account view: fund-like kinds go to the trade-state plugin and the
            ' other listed kinds go to the security search plugin. Level 3 opens the security in
            ' Translate_TSToolStripPlugin. Other levels do nothing.
            Select Case oTGVNode.Level
                Case 2
                    Select Case oTggTag.strAccount.Kind
                        Case BddMod.AType.Fund, BddMod.AType.Fonds, BddMod.AType.Dpm
                            Select_PluginMain(NameOfDllTSToolStrip, True, "idaccount=" & oTggTag.strAccount.iIdAccount & NameSelectionCriteriaEnd)
                        Case BddMod.AType.Hors_driver, BddMod.AType.Future, BddMod.AType.Cash
                            Select_PluginMain(NameOfDllPFSecuritySearch, True, "idaccount=" & oTggTag.strAccount.iIdAccount & NameSelectionCriteriaEnd)
                    End Select

                Case 3
                    '3 cas, soit c'est un titre soit c'est une statistic, soit c'est la segmentation
                    If oTggTag.oTSStatus = BddMod.TSStatus.TNeutre Then
                        Dim oDateTime As DateTime = oDTP_DateReference.Value
                        If oDateTime.Date = Date.Today Then
                            Select_PluginMain(Translate_TSToolStripPlugin, True, "idaccount=" & "-1" & "&idsecurity=" & oTggTag.strSecurity.iIdSecurity & NameSelectionCriteriaEnd)
                        Else
                            Select_PluginMain(Translate_TSToolStripPlugin, True, "idaccount=" & "-3" & "&idsecurity=" & oTggTag.strSecurity.iIdSecurity & NameSelectionCriteriaEnd)
                        End If
                    Else
                        Select_PluginMain(Translate_TSToolStripPlugin, True, "idaccount=" & "-3" & "&idsecurity=" & oTggTag.strSecurity.iIdSecurity & NameSelectionCriteriaEnd)
                    End If
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_TGV_CellMouseEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim oTGVNode As AdvancedDataGridView.TreeGridNode
        Dim oTGV_PF As AdvancedDataGridView.TreeGridView = CType(sender, AdvancedDataGridView.TreeGridView)

        Try

            If e.RowIndex = -1 OrElse e.ColumnIndex <> oTGV_PF.Columns(0).Index Then 'SecurityLabel
                Exit Sub
            End If

            oTGVNode = oTGV_PF.GetNodeForRow(e.RowIndex)

            ' The link look is limited to levels 2 and 3, the same levels the click handler acts
            ' on.
            Select Case oTGVNode.Level
                Case 2, 3
                Case Else
                    Exit Sub
            End Select

            oTGV_PF.Cursor = Cursors.Hand
            oTGV_PF.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = Get_FontMainStyleAdd(FontStyle.Underline)
            oTGV_PF.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorLink


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Ctr_TGV_CellMouseLeave(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim oTGVNode As AdvancedDataGridView.TreeGridNode
        Dim oTGV_PF As AdvancedDataGridView.TreeGridView = CType(sender, AdvancedDataGridView.TreeGridView)

        Try

            If e.RowIndex = -1 OrElse e.ColumnIndex <> oTGV_PF.Columns(0).Index Then 'SecurityLabel
                Exit Sub
            End If

            oTGVNode = oTGV_PF.GetNodeForRow(e.RowIndex)

            Select Case oTGVNode.Level
                Case 2, 3
                Case Else
                    Exit Sub
            End Select

            ' Restores the regular font, the normal text colour and the default cursor set on
            ' mouse enter, under the same column and level guard.
            oTGV_PF.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.Font = Get_FontMainStyleAdd(FontStyle.Regular)
            oTGV_PF.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = ColorText
            oTGV_PF.Cursor = Cursors.Default

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameOfAssembly, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
