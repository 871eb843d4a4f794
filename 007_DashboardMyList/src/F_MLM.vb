' Shows a dashboard panel listing the securities of one user-chosen "my list" in a virtual
' ListView, with each row's latest value, percentage and a growth icon. Two toolbar combos drive
' it: picking a list or a reference mode stores the choice in the XML reference document and then
' reloads. Show_Security(Integer) rebuilds the MyList table in oDataSetMain from the live detail
' table, sizes the list and its parent, and resizes the columns, while Retrieve builds each
' visible item from that table on demand. The shared flag bGlobalInProgress suppresses the combo
' and resize handlers while the code changes those controls itself.
Imports GesFineBdd.BddMod
Imports Define = GesFineBdd.BddMod.Define
Imports GesFineBdd.GesFineColor
Imports PluginUIInterface

Partial Public Class F_MLM
   ''' <summary>
   ''' Public delegate fields let other code run these routines through a delegate rather than by a
   ''' direct call.
   ''' </summary>
   Public Delegate Sub Translate_F_MLMDelegateHandler(ByVal oF_MLM As F_MLM)
   Public Translate_F_MLMDelegate As New Translate_F_MLMDelegateHandler(AddressOf Translate_F_MLM)

   Public Delegate Sub Presentation_F_MLMDelegateHandler(ByVal oF_MLM As F_MLM)
   Public Presentation_F_MLMDelegate As New Presentation_F_MLMDelegateHandler(AddressOf Presentation_F_MLM)

   Public Delegate Sub Get_SecurityMyListDelegateHandler()
   ''' <summary>
   ''' This delegate takes no argument and is bound to Get_SecurityMyListWithoutParameters, which
   ''' rebuilds the list combo and then reloads the rows.
   ''' </summary>
   Public Get_SecurityMyListDelegate As New Get_SecurityMyListDelegateHandler(AddressOf Get_SecurityMyListWithoutParameters)

   Public Delegate Sub Get_SecurityMyListWithoutParametersDelegateHandler(ByVal iIdList As Integer)
   ''' <summary>
   ''' This delegate takes a list id and is bound to the Integer overload of Show_Security, which
   ''' reloads the rows for that list without touching the combo.
   ''' </summary>
   Public Get_SecurityMyListWithoutParametersDelegate As New Get_SecurityMyListWithoutParametersDelegateHandler(AddressOf Show_Security)

   ''' <summary>
   ''' Handlers are attached only while the form is not yet created, so a later call does not attach
   ''' them a second time.
   ''' </summary>
   Public Sub Handler_F_MLM()
      Try
         If Not Me.Created Then
            AddHandler TSC_MyList.SelectedIndexChanged, AddressOf Get_SecurityMyList
            AddHandler TSC_Ref.SelectedIndexChanged, AddressOf Reference_Changed
            AddHandler LV_MyList.RetrieveVirtualItem, AddressOf Retrieve
            AddHandler LV_MyList.ItemActivate, AddressOf Show_Security
            AddHandler LV_MyList.SizeChanged, AddressOf Resize_ListView_MyList
         End If
      Catch ex As Exception
         BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Define.sMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   Public Function Translate_F_MLM(ByVal oF_MLM As F_MLM) As Boolean
      Try
         oF_MLM.L_MyList.Text = BddMod.oRM.GetString("txt_MyList")
         oF_MLM.TSL_List.Text = BddMod.oRM.GetString("col_Security") & BddMod.SpaceEx(1) & ": "
         ' Fills the reference combo and selects the index stored under sDateLastReference, the
         ' same key Reference_Changed writes.
         BddMod.Get_DateLastReferenceUseCombo(oF_MLM.TSC_Ref.ComboBox, BddMod.ImportType.Standard, BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, Define.sDateLastReference, Define.sMsgTitle), bGlobalInProgress)
         With LV_MyList
            .Columns(0).Text = BddMod.oRM.GetString("col_Security")
            .Columns(1).Text = BddMod.oRM.GetString("col_Date")
            .Columns(2).Text = BddMod.oRM.GetString("col_Value")
            .Columns(3).Text = BddMod.oRM.GetString("col_Percent")
            ' The fifth column has no header text; Resize_ListView_MyList gives it whatever width
            ' the other four leave over.
            .Columns(4).Text = String.Empty
         End With
         ' Any failure is swallowed, and the caller learns of it only through the False result.
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   Public Function Presentation_F_MLM(ByVal oF_MLM As F_MLM) As Boolean
      Try
         oF_MLM.Font = BddMod.oFontMain
         ' Scaling runs first, then the title label gets a bold copy of the main font, so the bold
         ' style is not overwritten by the scaling.
         BddMod.Set_ScalePanel(oF_MLM, oF_MLM.Controls, Nothing)
         oF_MLM.L_MyList.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
         oF_MLM.Panel_MyList.BackColor = ColorBackSecurity
         oF_MLM.Split_MyList.Panel2.BackColor = ColorBack
         oF_MLM.LV_MyList.BackColor = ColorBack
         oF_MLM.L_MyList.ForeColor = ColorTextTitle
         oF_MLM.LV_MyList.ForeColor = ColorText
         oF_MLM.LV_MyList.SmallImageList = BddMod.oIcon.ImageList_growth
         oF_MLM.TSL_List.ForeColor = ColorTextControl
         oF_MLM.TSC_Ref.BackColor = SystemColors.Control
         oF_MLM.TSC_Ref.ForeColor = ColorTextControl
         ' Column widths are measured only once the window handle exists. The Nothing sender lets
         ' the resize run even while bGlobalInProgress is set.
         If oF_MLM.IsHandleCreated Then
            Resize_ListView_MyList(Nothing, Nothing)
         End If
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Virtual-mode ListView callback. It must always set e.Item, so any index past the end of the
   ''' MyList table, or a missing table, gets an empty ListViewItem.
   ''' </summary>
   Private Sub Retrieve(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs)
      Dim oColor As Color
      Try
         If oDataSetMain.Tables(Define.sTblMyList) IsNot Nothing Then
            If oDataSetMain.Tables(Define.sTblMyList).Rows.Count > e.ItemIndex Then
               Dim oRow As DataRow = oDataSetMain.Tables(Define.sTblMyList).Rows(e.ItemIndex)
               Dim sSymbol As String = String.Empty
               Dim dcProfit As Decimal
               ' Change is the current value minus the previous value when both exist, otherwise
               ' the stored ValueAccess, otherwise 0. For example, a value of 12.5 and a previous
               ' value of 12 give 0.5, which selects the up icon and the credit colour.
               If oRow(_Extend.Col_Value) IsNot DBNull.Value AndAlso oRow(_Extend.Col_ValuePrevious) IsNot DBNull.Value Then
                  dcProfit = CDec(oRow(_Extend.Col_Value)) - CDec(oRow(_Extend.Col_ValuePrevious))
               ElseIf oRow(_Extend.Col_ValueAccess) IsNot DBNull.Value Then
                  dcProfit = CDec(oRow(_Extend.Col_ValueAccess))
               Else
                  dcProfit = 0
               End If
               ' Exactly one case matches any Decimal, so oColor and sSymbol are always set before
               ' they are used.
               Select Case dcProfit
                  Case Is > 0
                     sSymbol = Define.sKeyImageGrowthUp
                     oColor = ColorTextCredit
                  Case 0
                     sSymbol = Define.sKeyImageGrowthFlat
                     oColor = ColorTextZero
                  Case Is < 0
                     sSymbol = Define.sKeyImageGrowthDown
                     oColor = ColorTextDebit
               End Select
               If LV_MyList.SmallImageList.Images IsNot Nothing Then
                  ' IndexOfKey returns -1 for a key the image list lacks, and the item is then
                  ' drawn without an icon.
                  Dim iIconIndex As Integer = LV_MyList.SmallImageList.Images.IndexOfKey(sSymbol)
                  Dim oItem As New ListViewItem(oRow(_Extend.Col_Security).ToString, iIconIndex)
                  ' The row id stored in Tag is what Show_Security(sender, e) reads from the
                  ' focused item on activation.
                  oItem.Tag = CInt(oRow(_Extend.Col_Id))
                  ' With no date the cell is left blank. Without the DateTimeFound flag only the
                  ' date is shown.
                  If oRow(_Extend.Col_Date) IsNot DBNull.Value Then
                     If oRow(_Extend.Col_DateTimeFound) IsNot DBNull.Value Then
                        ' The time is shown when the hour or the minute is nonzero. A 00:00 quote
                        ' shows the date alone.
                        If CBool(oRow(_Extend.Col_DateTimeFound)) AndAlso (CDate(oRow(_Extend.Col_Date)).Minute <> 0 OrElse CDate(oRow(_Extend.Col_Date)).Hour <> 0) Then
                           oItem.SubItems.Add(CDate(oRow(_Extend.Col_Date)).ToShortDateString() & BddMod.SpaceEx(2) & CDate(oRow(_Extend.Col_Date)).ToShortTimeString())
                        Else
                           oItem.SubItems.Add(CDate(oRow(_Extend.Col_Date)).ToShortDateString())
                        End If
                     Else
                        oItem.SubItems.Add(CDate(oRow(_Extend.Col_Date)).ToShortDateString())
                     End If
                  Else
                     oItem.SubItems.Add(String.Empty)
                  End If
                  If oRow(_Extend.Col_Value) IsNot DBNull.Value Then
                     oItem.SubItems.Add(BddMod.FormatNumber_Transaction(CDec(oRow(_Extend.Col_Value)), CInt(oRow(_Extend.Col_NumberOfDecimal)), CInt(oRow(_Extend.Col_IdCurrency)), True, False))
                  Else
                     oItem.SubItems.Add(String.Empty)
                  End If
                  If oRow(_Extend.Col_ValueAccess) IsNot DBNull.Value Then
                     ' The percentage is shown with two decimals, e.g. 1.234 becomes "1.23 %".
                     oItem.SubItems.Add(CDec(oRow(_Extend.Col_ValueAccess)).ToString("N2") & " %")
                  Else
                     oItem.SubItems.Add(String.Empty)
                  End If
                  oItem.SubItems.Add(String.Empty)
                  ' Turning off the item style is required for the per-subitem colours below to
                  ' take effect. Value text uses ColorTextValue, and the percent cell uses the
                  ' sign colour chosen above.
                  oItem.UseItemStyleForSubItems = False
                  oItem.SubItems(2).ForeColor = ColorTextValue
                  oItem.SubItems(3).ForeColor = oColor
                  e.Item = oItem
               Else
                  e.Item = New ListViewItem
               End If
            Else
               e.Item = New ListViewItem
            End If
         Else
            e.Item = New ListViewItem
         End If
      Catch ex As Exception
      End Try
   End Sub

   ''' <summary>
   ''' Opens the security behind the activated row in the main plugin area. It relies on the
   ''' ListView having a focused item.
   ''' </summary>
   Private Sub Show_Security(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim sRoot As String = Define.sKeyRootList
      Dim bInvalidate As Boolean = True
      ' The five parts are concatenated with no separator: list-id key, stored last list id,
      ' show-my-list event key, the row's id, and the security marker.
      Dim sParameter() As String = {Define.sKeyIdList, BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, Define.sIdLastList, Define.sMsgTitle), Define.sEventShowMyList, CInt(CType(sender, ListView).FocusedItem.Tag), Define.sIsSecurity}
      BddMod.Select_PluginMain(sRoot, bInvalidate, String.Concat(sParameter))
   End Sub

   ''' <summary>
   ''' Runs when the user picks a list. It does nothing while GesFine is loading or while code sets
   ''' the combo itself under bGlobalInProgress.
   ''' </summary>
   Private Sub Get_SecurityMyList(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         If Not BddMod.bLoadingGesFine AndAlso Not bGlobalInProgress Then
            If TSC_MyList.SelectedIndex >= 0 Then
               Dim oTree As TreeView = CType(CType(BddMod.Get_Plugin(PluginName.TreeListName, True), IPlugin).ReturnControlOfItems, TreeView)
               Dim iIdList As Integer = 0
               ' Matches the chosen text against the root nodes of the tree plugin. If no name
               ' matches, id 0 is stored, and Show_Security then shows an empty list.
               For Each oNode As TreeNode In oTree.Nodes
                  Dim oSecurityList As SecurityList = CType(oNode.Tag, SecurityList)
                  If oSecurityList.stList = TSC_MyList.SelectedItem.ToString Then
                     iIdList = oSecurityList.iIdList
                     Exit For
                  End If
               Next
               BddMod.SetXml_KeyValue(Define.sIdLastList, iIdList, Define.sMsgTitle)
            End If
            ' Reloads from the stored id, so with no selection (index -1) the previously stored
            ' list is shown again.
            Show_Security(BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, Define.sIdLastList, Define.sMsgTitle))
         End If
      Catch ex As Exception
         BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Define.sMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Stores the chosen reference index, then rebuilds the combo and reloads, because index 1
   ''' switches Show_Security to the computed-growth path.
   ''' </summary>
   Private Sub Reference_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
      If Not bGlobalInProgress Then
         BddMod.SetXml_KeyValue(Define.sDateLastReference, TSC_Ref.SelectedIndex, Define.sMsgTitle)
         Get_SecurityMyListWithoutParameters()
      End If
   End Sub

   Private Sub Resize_ListView_MyList(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         If Not BddMod.bLoadingGesFine Then
            ' A direct call passes Nothing as sender and bypasses the busy check; event calls are
            ' skipped while another update holds the flag.
            If Not bGlobalInProgress OrElse sender Is Nothing Then
               bGlobalInProgress = True
               LV_MyList.SuspendLayout()
               LV_MyList.BeginUpdate()
               Set_ColumnWidthFromHeader(LVCol_Security)
               Set_ColumnWidthFromHeader(LVCol_Date)
               Set_ColumnWidthFromHeader(LVCol_Value)
               Set_ColumnWidthFromHeader(LVCol_Percent)
               ' Width left for the filler column after the four sized columns, minus 1 pixel. For
               ' example, a width of 400 with columns of 150, 80, 80 and 60 leaves 29.
               Dim iLVColWidthLast As Integer = LV_MyList.Width - LVCol_Security.Width - LVCol_Date.Width - LVCol_Value.Width - LVCol_Percent.Width - 1
               Dim bIsScrollable As Boolean = False
               ' A scrollbar is expected when the rows plus two, times the line height, plus the
               ' fixed chrome from Calcul_ListViewMyListHeight, exceed the screen height.
               If (LV_MyList.VirtualListSize + 2) * BddMod.PluginDashboardHeightLineScale + Calcul_ListViewMyListHeight() > BddMod.oSystem.TailleEcran.Height Then
                  bIsScrollable = True
               End If
               ' When the four columns overflow by more than a pixel, the filler column goes to 0
               ' and the security column absorbs the shortfall. With width 300 and the widths
               ' above, it gets 300-220-1 = 79, or 59 if scrolling, and never less than
               ' PluginDashboardWidthMinScale. Hitting that floor forces scrolling so the clipped
               ' columns stay reachable.
               If iLVColWidthLast < -1 Then
                  iLVColWidthLast = 0
                  Dim iLVColWidthSecurity As Integer = LV_MyList.Width - LVCol_Date.Width - LVCol_Value.Width - LVCol_Percent.Width - 1
                  LVCol_Security.AutoResize(ColumnHeaderAutoResizeStyle.None)
                  If bIsScrollable Then
                     iLVColWidthSecurity = iLVColWidthSecurity - 20
                  End If
                  If iLVColWidthSecurity < BddMod.PluginDashboardWidthMinScale Then
                     LVCol_Security.Width = BddMod.PluginDashboardWidthMinScale
                     bIsScrollable = True
                  Else
                     LVCol_Security.Width = iLVColWidthSecurity
                  End If
               End If
               LVCol_Last.Width = iLVColWidthLast
               LV_MyList.Scrollable = bIsScrollable
               LV_MyList.EndUpdate()
               LV_MyList.ResumeLayout()
               bGlobalInProgress = False
            End If
         End If
      Catch ex As Exception
         bGlobalInProgress = False
         BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Define.sMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Refills the list combo with only the tree's root nodes of kind MyList, reselects the stored
   ''' list, and reloads. iIndexFromXML counts only the added entries, so it equals the combo
   ''' position. For example, roots A (MyList, id 3), B (other kind) and C (MyList, id 7) with
   ''' stored id 7 give the combo A, C and index 1.
   ''' </summary>
   Private Overloads Sub Get_SecurityMyListWithoutParameters()
      Try
         If Not Disposing AndAlso Not IsDisposed AndAlso Created Then
            Dim oTree As TreeView = CType(CType(BddMod.Get_Plugin(PluginName.TreeListName, True), IPlugin).ReturnControlOfItems, TreeView)
            TSC_MyList.Items.Clear()
            Dim iIndex As Integer = -1
            Dim iIdList As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, Define.sIdLastList, Define.sMsgTitle)
            Dim iIndexFromXML As Integer = 0
            For Each oNode As TreeNode In oTree.Nodes
               Dim oSecurityList As SecurityList = CType(oNode.Tag, SecurityList)
               If oSecurityList.eSList = SList.MyList Then
                  TSC_MyList.Items.Add(oSecurityList.stList)
                  If oSecurityList.iIdList = iIdList Then
                     iIndex = iIndexFromXML
                  End If
                  iIndexFromXML += 1
               End If
            Next
            ' Setting the flag around the assignment keeps Get_SecurityMyList from firing and
            ' overwriting the stored id.
            bGlobalInProgress = True
            TSC_MyList.SelectedIndex = iIndex
            bGlobalInProgress = False
            ' A stored list that no longer exists is reset to 0 in the XML, which loads an empty
            ' list.
            If iIndex = -1 Then
               iIdList = 0
               BddMod.SetXml_KeyValue(Define.sIdLastList, 0, Define.sMsgTitle)
            End If
            Show_Security(iIdList)
         End If
      Catch ex As Exception
         bGlobalInProgress = False
         BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Define.sMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Repopulates the MyList table for one list id and resizes the ListView and its parent to fit.
   ''' Id 0 or an unknown id yields no rows.
   ''' </summary>
   Private Sub Show_Security(ByVal iIdList As Integer)
      Try
         If Not Disposing AndAlso Not IsDisposed AndAlso Created Then
            bGlobalInProgress = True
            If oDataSetLive.Tables(Define.sTblLiveDetail) IsNot Nothing Then
               ' On first use the table is created as an empty clone of the live detail schema;
               ' afterwards it is only cleared, so the ListView keeps reading the same table.
               If oDataSetMain.Tables(Define.sTblMyList) Is Nothing Then
                  Dim oTblP As DataTable = oDataSetLive.Tables(Define.sTblLiveDetail).Clone
                  oTblP.TableName = Define.sTblMyList
                  oDataSetMain.Tables.Add(oTblP)
               Else
                  oDataSetMain.Tables(Define.sTblMyList).Clear()
               End If
               Dim sSelect As String = String.Empty
               If iIdList > 0 Then
                  Dim oTree As TreeView = CType(CType(BddMod.Get_Plugin(PluginName.TreeListName, True), IPlugin).ReturnControlOfItems, TreeView)
                  If oTree.Nodes(iIdList.ToString) IsNot Nothing Then
                     ' The list's node holds one child per security. Their ids are joined into an
                     ' IN list, e.g. "5, 12", giving the filter "Id IN (5, 12)" sorted by security
                     ' name.
                     For Each oNode As TreeNode In oTree.Nodes(iIdList.ToString).Nodes
                        Dim oSecurityStock As SecurityStock = CType(oNode.Tag, SecurityStock)
                        If sSelect = String.Empty Then
                           sSelect = oSecurityStock.iIdSecurity.ToString
                        Else
                           sSelect &= ", " & oSecurityStock.iIdSecurity.ToString
                        End If
                     Next
                  End If
               End If
               Dim dr() As DataRow = {}
               If sSelect <> String.Empty Then
                  dr = oDataSetLive.Tables(Define.sTblLiveDetail).Select(_Extend.Col_Id & " IN (" & sSelect & ")", _Extend.Col_Security)
               End If
               ' This counts the first import and becomes VirtualListSize. The filtering below
               ' recounts it. Retrieve draws blank items past the table's end.
               Dim iIndex As Integer = 0
               For Each oRow As DataRow In dr
                  oDataSetMain.Tables(Define.sTblMyList).ImportRow(oRow)
                  iIndex += 1
               Next
               ' Reference index 1 recomputes previous prices and growth on a separate copy of the
               ' rows. It then keeps only rows where a previous value or ValueAccess came back, so
               ' securities with neither are dropped from the list.
               If TSC_Ref.SelectedIndex = 1 AndAlso sSelect <> String.Empty Then
                  If oDataSetMain.Tables(Define.sTblLiveDetailComputed) Is Nothing Then
                     Dim oTblC As DataTable = oDataSetMain.Tables(Define.sTblMyList).Copy
                     oTblC.TableName = Define.sTblLiveDetailComputed
                     oDataSetMain.Tables.Add(oTblC)
                  Else
                     oDataSetMain.Tables(Define.sTblLiveDetailComputed).Clear()
                     ' Clear followed by Merge reloads the existing computed table in place,
                     ' instead of adding a second table with the same name.
                     oDataSetMain.Tables(Define.sTblLiveDetailComputed).Merge(oDataSetMain.Tables(Define.sTblMyList))
                  End If
                  Update_PricePreviousAndGrowth(sSelect, Get_DateLastReferenceUse(), False, Define.sTblLiveDetailComputed, BddMod.oConnection, BddMod.oDataSetMain, BddMod.oDataSetMain)
                  oDataSetMain.Tables(Define.sTblMyList).Clear()
                  dr = oDataSetMain.Tables(Define.sTblLiveDetailComputed).Select(_Extend.Col_Id & " IN (" & sSelect & ") AND (" & _Extend.Col_ValuePrevious & " IS NOT NULL OR  " & _Extend.Col_ValueAccess & " IS NOT NULL)", _Extend.Col_Security)
                  For Each oRow As DataRow In dr
                     oDataSetMain.Tables(Define.sTblMyList).ImportRow(oRow)
                  Next
                  iIndex = dr.Length
               End If
               ' Accepting changes leaves the imported rows in an unchanged state.
               oDataSetMain.Tables(Define.sTblMyList).AcceptChanges()
               If iIndex > 0 Then
                  LV_MyList.VirtualListSize = iIndex
                  ' Content taller than the screen caps the parent at its own parent's height less
                  ' the margin and 16 pixels. Otherwise the parent fits the rows exactly; for
                  ' example, 3 rows give 5 line heights plus the chrome height.
                  If (iIndex + 2) * BddMod.PluginDashboardHeightLineScale + Calcul_ListViewMyListHeight() > BddMod.oSystem.TailleEcran.Height Then
                     Parent.Height = Parent.Parent.Height - BddMod.PluginDashboardMarginScale - 16
                  Else
                     Parent.Height = (iIndex + 2) * BddMod.PluginDashboardHeightLineScale + Calcul_ListViewMyListHeight()
                  End If
               Else
                  LV_MyList.VirtualListSize = 0
                  Parent.Height = BddMod.PluginDashboardHeightDefaultScale + Tool_ML.Height
               End If
            Else
               LV_MyList.VirtualListSize = 0
               Parent.Height = BddMod.PluginDashboardHeightDefaultScale + Tool_ML.Height
            End If
            ' The flag is cleared before the resize so that the column sizing and the combo
            ' handlers behave normally afterwards.
            bGlobalInProgress = False
            Resize_ListView_MyList(Nothing, Nothing)
            LV_MyList.Invalidate()
            ' When the dashboard host is a FlowLayoutPanel, the static routine named by the Define
            ' constants is run from the dashboard plugin library, with that panel as its argument.
            If TypeOf Parent.Parent Is FlowLayoutPanel Then
               BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, Define.PluginDashboardDll), Define.sPluginDashboardNameSpace & "." & Define.sPluginDashboardClass, Define.sPluginDashboardDisposeFlowLayoutPanel, New Object() {CType(Parent.Parent, FlowLayoutPanel)})
            End If
         End If
      Catch ex As Exception
         bGlobalInProgress = False
         BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Define.sMsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Fixed vertical space outside the rows: header height, splitter width, toolbar height and 16
   ''' pixels. Both the scroll test and the parent height add this to the row heights.
   ''' </summary>
   Private Function Calcul_ListViewMyListHeight() As Integer
      Return BddMod.PluginDashboardHeightHeadScale + Split_MyList.SplitterWidth + Tool_ML.Height + 16
   End Function
End Class
