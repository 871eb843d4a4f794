' Builds the navigation toolbar selector and keeps the back/forward history for the main form.
' Build_Selector rebuilds every ToolBar item after the first from the plugin table: grouping
' labels along the selected plugin's semicolon-separated path, then the plugins at that path's
' depth, each label tagged with a BddMod.SelectorItem. HistoryUpdate and HistoryReset keep
' ItemRegistry.Items and HistoryComboBox index for index in step, index 0 being the newest entry,
' and call DefineParametersSaved on plugins whose entries are saved or dropped. Plugin table reads
' are serialized with BddMod.oLock_T_Plugin, and programmatic combo selections are bracketed by
' setting SharedContext.IsRunning.
Imports GesFineBdd

Partial Public Class F_Main
  Inherits System.Windows.Forms.Form

#Region "Delegate Declaration"
  ''' <summary>
  ''' Delegate signatures matching Build_Selector, HistoryReset and HistoryUpdate, plus toolbar
  ''' status and dashboard sizing handlers, so these calls can be passed around as delegates.
  ''' </summary>
  Public Delegate Sub Build_SelectorDelegateHandler(ByVal stNamePlugin As String)
  Public Delegate Sub FLP_Dashboard_AjustSizeDelegateHandler(ByVal oFLP As System.Windows.Forms.FlowLayoutPanel)
  Public Delegate Sub HistoryResetDelegateHandler(ByVal iIdHolderDefault As Integer, ByRef strBookmark As BddMod.Bookmark)
  Public Delegate Sub HistoryUpdateDelegateHandler(ByVal stNamePlugin As String, ByVal bSaveParametersByLeaving As Boolean)
  Public Delegate Sub TSStatusLoadDelegateHandler(ByVal stNamePlugin As String)
  Public Delegate Sub TSStatusUpdateDelegateHandler(ByVal stNamePlugin As String, ByVal stTS2Text As String, ByVal stTS3Text As String)
#End Region

#Region "Method"

#Region "ToolStrip"
#Region "Navigation"

#Region "Selector"

  ''' <summary>
  ''' Only the part of stNamePlugin before the first "|" is used as the plugin key. Example: an item
  ''' name "Key|3" selects plugin "Key".
  ''' </summary>
  Public Sub Build_Selector(ByVal stNamePlugin As String)
    ' Index into the path segments of the level whose siblings are shown; 0 for the reserved key,
    ' segment count minus one otherwise.
    Dim iLevelDisplayed As Integer = 0
    Try
      'Extract Plugin Name from the Item selected
      stNamePlugin = stNamePlugin.Split("|").GetValue(0).ToString

      'We remove all existing items
      For iItem As Integer = 1 To Me.ToolBar.Items.Count - 1
        ' Decrementing iItem makes Next land on index 1 again, so each pass removes the current
        ' item 1 while one exists. With 4 items the loop runs 3 times and only item 0 survives.
        If iItem < Me.ToolBar.Items.Count Then
          Me.ToolBar.Items.RemoveAt(iItem)
          iItem -= 1
        End If
      Next

      'First, we built the Path from the Plugin Display Name
      Dim stPath() As String = Nothing
      ' Reserved key for the branch commented Home: a single label is added for it, and its path
      ' comes from a fixed decoded string instead of the plugin table.
      If stNamePlugin = StringDecoder.DecodeString(-1934140304) Then
        'Home
        Dim oTSL As New System.Windows.Forms.ToolStripLabel
        oTSL.Margin = New Padding(5, 2, oTSL.Margin.Right, 5)
        oTSL.BackgroundImageLayout = ImageLayout.Stretch
        AddHandler oTSL.MouseMove, AddressOf OnItemMouseEnter
        AddHandler oTSL.MouseLeave, AddressOf OnItemMouseLeave
        Dim oSI As New BddMod.SelectorItem
        oSI.ilevel = 0
        oSI.bGrouping = False
        oSI.stItem = StringDecoder.DecodeString(-1934140304)
        oSI.oBackColor1 = GesFineColor.ColorBackDark
        oSI.oBackColor2 = GesFineColor.ColorBackDark
        oTSL.Name = oSI.stItem
        oTSL.Tag = oSI
        Me.ToolBar.Items.Add(oTSL)

        'Set the Holder Nam (Font + Text + Image)
        oTSL.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
        oTSL.Text = BddMod.SpaceEx(2) & BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140304)) & BddMod.SpaceEx(2)
        ' The third argument True marks this label as the one currently displayed, as bDisplayed
        ' does for plugin labels.
        TSL_Item_Get_Image(oTSL, False, True, oSI.oBackColor1, oSI.oBackColor2)

        stPath = StringDecoder.DecodeString(-1934218275).ToString.Split(";")
        iLevelDisplayed = 0
      Else
        Dim oDR_STP_Active As DataRow
        SyncLock BddMod.oLock_T_Plugin
          ' Rows.Find looks up by the table's primary key; when no row matches, stPath stays
          ' Nothing and no further items are added.
          oDR_STP_Active = BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934142864)).Rows.Find(stNamePlugin)
        End SyncLock
        If oDR_STP_Active IsNot Nothing Then
          stPath = oDR_STP_Active.Item(StringDecoder.DecodeString(-1934101900)).ToString.Split(";")
          ' Depth equals segment count minus one; for a path "A|x;B|y" the plugins shown are those
          ' at level 1.
          iLevelDisplayed = oDR_STP_Active.Item(StringDecoder.DecodeString(-1934101900)).ToString.Split(";").Length - 1
        End If
      End If

      If Not IsNothing(stPath) Then

        'Then, we select all Plugins
        Dim aoDR_ST() As System.Data.DataRow
        SyncLock BddMod.oLock_T_Plugin
          ' Rows come back in the order given by the sort expression, which decides the order
          ' labels are appended to the toolbar.
          aoDR_ST = BddMod.oDataSetMain.Tables(StringDecoder.DecodeString(-1934142864)).Select(StringDecoder.DecodeString(-1934101887) & 1, StringDecoder.DecodeString(-1934218282))
        End SyncLock

        'We collection all group in the same level and all sub-group
        Dim stPath_Continue(0) As String
        For Each oDR_ST As System.Data.DataRow In aoDR_ST
          Dim stPath_ToAdd() As String = oDR_ST.Item(StringDecoder.DecodeString(-1934142879)).ToString.Split(";")
          Dim ilevel_ToAdd As Integer = oDR_ST.Item(StringDecoder.DecodeString(-1934142879)).ToString.Split(";").Length - 1

          ' Rows whose path is shallower than the displayed level are skipped entirely.
          If ilevel_ToAdd >= iLevelDisplayed Then
            For ilevel As Integer = 0 To iLevelDisplayed
              Dim stPathItem_ToAdd() As String = stPath_ToAdd(ilevel).Split("|")
              Dim stPathItem_Actual() As String = stPath(ilevel).Split("|")

              ' Each segment is "key|name": keys are compared for ancestry, names are displayed. A
              ' row leaves as soon as an ancestor key differs, but at the displayed level itself
              ' no check is made, so all siblings there are kept.
              If stPathItem_ToAdd(0) <> stPathItem_Actual(0) AndAlso ilevel < iLevelDisplayed Then
                Exit For
              End If

              If ilevel < iLevelDisplayed Then
                ' Grows the array with ReDim Preserve the first time a deeper level is reached;
                ' earlier levels keep their remembered names.
                If stPath_Continue.Length < ilevel + 1 Then
                  ReDim Preserve stPath_Continue(ilevel)
                End If

                ' An unset slot is Nothing, which VB compares equal to an empty string, so the
                ' first real name always adds a label.
                If stPath_Continue(ilevel) <> stPathItem_ToAdd(1) Then
                  'Add a Grouping name to display
                  Dim oTSL_Grouping As New System.Windows.Forms.ToolStripLabel
                  oTSL_Grouping.Margin = New Padding(5, 2, 5, 5)
                  oTSL_Grouping.BackgroundImageLayout = ImageLayout.Stretch
                  AddHandler oTSL_Grouping.MouseMove, AddressOf OnItemMouseEnter
                  AddHandler oTSL_Grouping.MouseLeave, AddressOf OnItemMouseLeave
                  Dim oSI_Grouping As New BddMod.SelectorItem
                  oSI_Grouping.ilevel = ilevel
                  oSI_Grouping.bGrouping = True
                  oSI_Grouping.stItem = stPathItem_ToAdd(1)
                  oSI_Grouping.oBackColor1 = GesFineColor.ColorBackDark
                  oSI_Grouping.oBackColor2 = GesFineColor.ColorBackDark
                  oTSL_Grouping.Name = oSI_Grouping.stItem
                  oTSL_Grouping.Tag = oSI_Grouping
                  Me.ToolBar.Items.Add(oTSL_Grouping)

                  'Set the Holder Nam (Font + Text + Image)
                  oTSL_Grouping.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                  Dim stDisplay As String = BddMod.oRM.GetString(stPathItem_ToAdd(1))
                  Dim stSeparatorBefore As String = String.Empty
                  If stDisplay.Length < 10 Then
                    ' Centres short names in about ten characters. Length 4 gives (10-4)/2 = 3
                    ' spaces on each side; length 5 gives 2.5, which CInt rounds to even, 2.
                    stSeparatorBefore = BddMod.SpaceEx(CInt((10 - stDisplay.Length) / 2))
                  End If
                  oTSL_Grouping.Text = BddMod.SpaceEx(2) & stSeparatorBefore & stDisplay & stSeparatorBefore & BddMod.SpaceEx(2)
                  TSL_Item_Get_Image(oTSL_Grouping, True, False, oSI_Grouping.oBackColor1, oSI_Grouping.oBackColor2)

                  stPath_Continue(ilevel) = stPathItem_ToAdd(1)
                End If
              End If

              'If the level = ilevel and the current Path is the last level, we add the item
              If ilevel = iLevelDisplayed AndAlso ilevel = stPath_ToAdd.Length - 1 Then
                'Add the current Plugin item
                Dim oTSL_PluginShortCut As New System.Windows.Forms.ToolStripLabel
                oTSL_PluginShortCut.Margin = New Padding(5, 2, oTSL_PluginShortCut.Margin.Right, 5)
                oTSL_PluginShortCut.BackgroundImageLayout = ImageLayout.Stretch
                AddHandler oTSL_PluginShortCut.MouseMove, AddressOf OnItemMouseEnter
                AddHandler oTSL_PluginShortCut.MouseLeave, AddressOf OnItemMouseLeave
                Dim oSI_PluginShortCut As New BddMod.SelectorItem
                oSI_PluginShortCut.ilevel = ilevel
                oSI_PluginShortCut.bGrouping = False
                oSI_PluginShortCut.stItem = oDR_ST.Item(StringDecoder.DecodeString(-1934101631)).ToString
                oSI_PluginShortCut.oBackColor1 = GesFineColor.ColorBackDark
                oSI_PluginShortCut.oBackColor2 = GesFineColor.ColorBackDark
                oTSL_PluginShortCut.Name = oSI_PluginShortCut.stItem
                oTSL_PluginShortCut.Tag = oSI_PluginShortCut
                Me.ToolBar.Items.Add(oTSL_PluginShortCut)

                'Set the Plugin Name (Font + Text + Image)
                oTSL_PluginShortCut.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
                ' The label text comes from the row's path segment name at this level, while the
                ' label Name and Tag use the row's plugin column.
                Dim stDisplay As String = BddMod.oRM.GetString(stPathItem_ToAdd(1))
                Dim stSeparatorBefore As String = String.Empty
                If stDisplay.Length < 10 Then
                  stSeparatorBefore = BddMod.SpaceEx(CInt((10 - stDisplay.Length) / 2))
                End If
                oTSL_PluginShortCut.Text = BddMod.SpaceEx(2) & stSeparatorBefore & stDisplay & stSeparatorBefore & BddMod.SpaceEx(2)
                Dim bDisplayed As Boolean = False
                ' Only the row matching the selected plugin is drawn as displayed; its siblings
                ' get the non-displayed image.
                If oDR_ST.Item(StringDecoder.DecodeString(-1934101631)).ToString = stNamePlugin Then
                  bDisplayed = True
                End If
                TSL_Item_Get_Image(oTSL_PluginShortCut, False, bDisplayed, oSI_PluginShortCut.oBackColor1, oSI_PluginShortCut.oBackColor2)
              End If
            Next
          End If
        Next

      End If

    Catch ex As Exception
      ' Any failure while rebuilding is reported in a dialog with the stack trace; the toolbar
      ' keeps whatever items were added before the error.
      BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
#End Region

#Region "History"

  ''' <summary>
  ''' With bSaveParametersByLeaving True, stores the current plugin's parameters in its history
  ''' entry; otherwise records navigation to key e, inserting a new newest entry, trimming newer
  ''' entries, or moving forward, then updates back/forward buttons.
  ''' </summary>
  Private Sub HistoryUpdate(ByVal e As String, ByVal bSaveParametersByLeaving As Boolean)
    Try
      ' Nothing is done once the form is being disposed or before its handle exists.
      If Not IsNothing(Me) AndAlso Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then
        If bSaveParametersByLeaving = True Then

          'Search the Parameters value
          Dim oHistoryItem() As String = ItemRegistry.Items(ItemRegistry.HistoryGetIndex)
          Dim stPluginKey As String = oHistoryItem(0)
          ' Parameters are saved only when the entry at HistoryGetIndex still belongs to
          ' HistoryCurrent.
          If oHistoryItem(0) = ItemRegistry.HistoryCurrent Then
            Dim stParameters As String = BddMod.Get_PluginMainParameters(ItemRegistry.HistoryCurrent)
            ItemRegistry.Items(ItemRegistry.HistoryGetIndex) = New String() {stPluginKey, stParameters}

            'Send informations to a Plugin that is leaving when bSaveParametersByLeaving is equal to True
            If Not ItemRegistry.HistoryCurrent = StringDecoder.DecodeString(-1934140304) Then
              'Set the LastState
              Dim aoHistoryCurrent() As String = ItemRegistry.HistoryCurrent.Split("|")
              Dim iTabID As Integer = 0
              ' Keys may carry a tab id after "|"; without one the tab id is 0. Example:
              ' "Plugin|2" gives tab 2.
              If aoHistoryCurrent.Length > 1 Then iTabID = CInt(aoHistoryCurrent(1))
              CType(BddMod.Get_Plugin(aoHistoryCurrent(0), True), PluginUIInterface.IPlugin).DefineParametersSaved(iTabID, stParameters)
            End If
          End If

        Else
          Dim stPluginKey_Display As String = String.Empty
          If e = StringDecoder.DecodeString(-1934140304) Then
            stPluginKey_Display = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140304))
          Else
            stPluginKey_Display = BddMod.Get_PluginNameDisplay(e)
          End If
          ' HistoryCurrent is set before the list changes, so a later save call targets this key.
          ItemRegistry.HistoryCurrent = e

          Dim bInsertNewItem As Boolean = False
          ' A selection above 0 means the user has gone back; SelectedIndex 0 or -1 falls through
          ' to comparison with the newest entry.
          If Me.HistoryComboBox.SelectedIndex > 0 Then

            'If we currently don't navigate in the History
            If ItemRegistry.HistoryEnabled = False Then

              Dim oHistoryItem() As String = ItemRegistry.Items(Me.HistoryComboBox.SelectedIndex)
              Dim stKey As String = oHistoryItem(0)

              'If it is the same for the selected Item, we don't add a new Item
              If stKey <> e Then
                ' If the entry just newer than the selection is already e, navigation is treated
                ' as moving forward instead of branching.
                oHistoryItem = ItemRegistry.Items(Me.HistoryComboBox.SelectedIndex - 1)
                stKey = oHistoryItem(0)

                'Compare only the Plugins Key
                'If it is the same for the selected Item, we don't add a new Item
                If stKey <> e Then

                  Dim iIndex As Integer = Me.HistoryComboBox.SelectedIndex

                  'Save the Parameters
                  'Send informations to a Plugin that is leaving when bSaveParametersByLeaving is equal to True
                  For iIndexHistory As Integer = 0 To iIndex - 1
                    oHistoryItem = ItemRegistry.Items(iIndexHistory)
                    Dim stPluginKey As String = oHistoryItem(0)
                    'Set the LastState
                    Dim aoHistoryCurrent() As String = stPluginKey.Split("|")
                    If Not aoHistoryCurrent(0) = StringDecoder.DecodeString(-1934140304) Then
                      Dim iTabID As Integer = 0
                      If aoHistoryCurrent.Length > 1 Then iTabID = CInt(aoHistoryCurrent(1))
                      CType(BddMod.Get_Plugin(aoHistoryCurrent(0), True), PluginUIInterface.IPlugin).DefineParametersSaved(iTabID, String.Empty)
                    End If
                  Next

                  'Clear all Items under the Position selected
                  ItemRegistry.Items.RemoveRange(0, Me.HistoryComboBox.SelectedIndex)
                  ItemRegistry.HistoryTopItemIndex = 0

                  'Remove the Items from the ToolStripComboBox
                  For i As Integer = 0 To iIndex - 1
                    Me.HistoryComboBox.Items.RemoveAt(0)
                  Next
                  bInsertNewItem = True

                Else

                  'The Plugin clicked match with the previous Item
                  'So we move the selectedIndex to the previous Item
                  SharedContext.IsRunning = True
                  ' Example: entries [C, B, A] with A selected and key B requested: the selection
                  ' moves to B at index 1 and no entry is added.
                  Me.HistoryComboBox.SelectedIndex = Me.HistoryComboBox.SelectedIndex - 1
                  ItemRegistry.HistoryTopItemIndex = ItemRegistry.HistoryGetIndex - 1
                  SharedContext.IsRunning = False

                End If
              End If
            End If
          Else
            'We add Item because there is no Item in the actual History
            Dim oHistoryItem() As String = ItemRegistry.Items(0)
            Dim stKey As String = oHistoryItem(0)

            ' The same key as the newest entry is not added twice.
            If stKey <> e Then
              bInsertNewItem = True
            End If
          End If

          If bInsertNewItem = True Then

            Dim stParameters As String = String.Empty
            ' New entries start with empty parameters; they are filled by a later call with
            ' bSaveParametersByLeaving True.
            ItemRegistry.Items.Insert(0, New String() {e, stParameters})

            'Add the New Item
            Me.HistoryComboBox.Items.Insert(0, stPluginKey_Display)
            ' Resizes the combo to fit the newly inserted display text.
            BddMod.Set_ComboWidth(Me.HistoryComboBox.ComboBox, False)
            ' The flag is set only for the duration of the programmatic selection change.
            SharedContext.IsRunning = True
            Me.HistoryComboBox.SelectedIndex = 0
            SharedContext.IsRunning = False
          End If

          ' Index 0 is the newest entry, so HistoryForwardMenuItem has a target only when a newer item exists
          ' at SelectedIndex - 1.
          If Me.HistoryComboBox.SelectedIndex = 0 Then
            Me.HistoryForwardMenuItem.Enabled = False
            Me.HistoryForwardMenuItem.ToolTipText = String.Empty
          Else
            Me.HistoryForwardMenuItem.Enabled = True
            Me.HistoryForwardMenuItem.ToolTipText = String.Format(BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218244)), Me.HistoryComboBox.Items.Item(Me.HistoryComboBox.SelectedIndex - 1).ToString)
          End If

          ' HistoryBackMenuItem points to the older item at SelectedIndex + 1. It is disabled on the
          ' oldest entry.
          If Me.HistoryComboBox.SelectedIndex = Me.HistoryComboBox.Items.Count - 1 Then
            Me.HistoryBackMenuItem.Enabled = False
            Me.HistoryBackMenuItem.ToolTipText = String.Empty
          Else
            Me.HistoryBackMenuItem.Enabled = True
            Me.HistoryBackMenuItem.ToolTipText = String.Format(BddMod.oRM.GetString(StringDecoder.DecodeString(-1934218271)), Me.HistoryComboBox.Items.Item(Me.HistoryComboBox.SelectedIndex + 1).ToString)
          End If

          ' Cleared on every normal or failed exit from this branch, so the next navigation is
          ' again recorded.
          ItemRegistry.HistoryEnabled = False
        End If

      End If
    Catch ex As Exception
      ' Reset here too so an error does not leave history navigation stuck on.
      ItemRegistry.HistoryEnabled = False
      BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Replaces the whole history with one entry: the holder's default bookmark when iIdHolderDefault
  ''' and the bookmark id are positive, otherwise the reserved key with empty parameters.
  ''' strBookmark is assigned only when iIdHolderDefault &gt; 0.
  ''' </summary>
  Public Sub HistoryReset(ByVal iIdHolderDefault As Integer, ByRef strBookmark As BddMod.Bookmark)
    Try
      If Not IsNothing(Me) AndAlso Not Me.Disposing AndAlso Not Me.IsDisposed Then
        'Clear the ToolStripItem
        Dim stPluginKey As String = StringDecoder.DecodeString(-1934140304)
        Dim stParameters As String = String.Empty
        Dim stPluginKey_Display As String = BddMod.oRM.GetString(StringDecoder.DecodeString(-1934140304))
        If iIdHolderDefault > 0 Then
          strBookmark = BddMod.Get_BookmarkFromId(BddMod.Get_BookmarkDefaultFromHolder(iIdHolderDefault), iIdHolderDefault)
          If strBookmark.iIdBookmark > 0 Then
            stPluginKey = strBookmark.stKeyPlugin
            stParameters = strBookmark.stParameters
            stPluginKey_Display = BddMod.Get_PluginNameDisplay(stPluginKey)
          End If
        End If

        ' With a single entry there is nothing to go back or forward to.
        Me.HistoryBackMenuItem.Enabled = False
        Me.HistoryBackMenuItem.ToolTipText = String.Empty
        Me.HistoryForwardMenuItem.Enabled = False
        Me.HistoryForwardMenuItem.ToolTipText = String.Empty

        Dim oHistoryItem() As String
        'Save the Parameters
        'Send informations to a Plugin that is leaving when bSaveParametersByLeaving is equal to True
        'Use For to be Thread Safe
        For iIndex As Integer = 0 To Me.HistoryComboBox.Items.Count - 1
          oHistoryItem = ItemRegistry.Items(iIndex)
          'Set the LastState
          Dim aoHistoryCurrent() As String = oHistoryItem(0).Split("|")
          If Not aoHistoryCurrent(0) = StringDecoder.DecodeString(-1934140304) Then
            ' The tab id is parsed from the key, as in HistoryUpdate.
            Dim iTabID As Integer = 0
            If aoHistoryCurrent.Length > 1 Then iTabID = CInt(aoHistoryCurrent(1))
            ' Each plugin in the old history has its saved parameters cleared before the list is
            ' discarded.
            CType(BddMod.Get_Plugin(aoHistoryCurrent(0), True), PluginUIInterface.IPlugin).DefineParametersSaved(iTabID, String.Empty)
          End If
        Next
        'Clear history
        ItemRegistry.Items.Clear()
        ' The registry and combo are rebuilt with exactly one entry each, keeping indices aligned.
        ItemRegistry.Items.Add(New String() {stPluginKey, stParameters})
        ItemRegistry.HistoryTopItemIndex = 0

        Me.HistoryComboBox.Items.Clear()
        Me.HistoryComboBox.Items.Insert(0, stPluginKey_Display)

        Dim oLabel As New System.Windows.Forms.Label
        ' The drop-down width is measured from the single item's text using a temporary Label,
        ' disposed right after.
        Me.HistoryComboBox.DropDownWidth = BddMod.Set_SizeControlFromText(oLabel, Me.HistoryComboBox.Items.Item(0).ToString, False, True, 0).Width
        oLabel.Dispose()

        ' The initial selection is set with SharedContext.IsRunning raised, as in HistoryUpdate.
        SharedContext.IsRunning = True
        Me.HistoryComboBox.SelectedIndex = 0
        SharedContext.IsRunning = False
      End If
    Catch ex As Exception
      ' Errors are shown in a dialog; history may be partly reset if the failure happens after
      ' clearing starts.
      BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
#End Region

#End Region
#End Region

#End Region

End Class
