Imports GesFineBdd

''' <summary>
''' Dialog that edits the per-board column setting strings held in slBoard. Every edit in the grids
''' is written straight back into that board's stColumnSetting, and OK only saves and applies those
''' strings.
''' </summary>
Public Class F_Col

#Region "Declaration variables global"
Private iMinWidth As Integer                                        'Width minimum screen 
Private iMinHeight As Integer                                       'Height minimum screen 
Private bDragSourceActivatedForAllDGV As Boolean                    'Drag Source Activated when para is True
Private slBoard As SortedList                                       'List of Board
''' <summary>
''' Holds the column indices currently listed in DGV_Column; Set_ColumnSelect checks it before
''' inserting.
''' </summary>
Private arrListColumnsDeleted As New ArrayList                      'Store the Deleted columns to avoid duplicated
Public oHandleParent As IntPtr                                      'Handle parent on open or update modal form
#End Region

#Region "Initialization form and add  handle with code"
Public Sub Open(ByVal slBoardInput As SortedList, ByVal iIndexSelected As Integer)
    Dim oProperty As Reflection.PropertyInfo
    Dim oType As Type
    Try
        BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString("CM68"), True)         'Desactive toolstrip
        slBoard = slBoardInput                                                          'Assign value
        oType = DGV_Column.GetType()                                                    'Class of DGV_Column
        ' DoubleBuffered is not public on DataGridView, so it is set through reflection to reduce
        ' flicker while rows are added or moved.
        oProperty = oType.GetProperty("DoubleBuffered", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)  'Get the Property DoubleBuffered, search in this class and its parent class
        oProperty.SetValue(DGV_Column, True, Nothing)                                   'For DGV_Column on True => Put a DoubleBuffered
        oType = DGV_ColumnAll.GetType()                                                 'Class of DGV_ColumnAll
        ' The PropertyInfo found on DGV_Column's type is reused, which holds while both grids are
        ' of the same type.
        oProperty.SetValue(DGV_ColumnAll, True, Nothing)                                'For DGV_ColumnAll on True => Put a DoubleBuffered
        Initialize()                   'Add handle
        Set_Control(Me)                'Text of the form and its controls
        Set_Contain(Me)                'Contain content form
        ' The same table name is looked up and removed in Close_FormHandle.
        BddMod.Get_BoardCombo(CB_Board, "slBoard", slBoard, iIndexSelected, SharedContext.IsRunning)       'If there is list board then fill board else add a empty item
        ' Loaded explicitly because the selection handler does nothing while IsRunning is True.
        If CB_Board.Items.Count > 0 Then                                                                  'Load first board
            Get_DatabaseSetting(CB_Board.SelectedIndex)                                                   'Get the column setting of Board
        End If
        Cancel.Select()         'To put the focus on Cancel
        Size = New Size(iMinWidth, iMinHeight)                        'Initial size to form 
        ' TopMost brings the dialog in front when shown; Ajust_Control clears it on Shown so it
        ' does not stay above other windows.
        TopMost = True                                                              'Make Modal form 
        ' Blocks until the form closes; errors raised up to here are shown and not rethrown.
        ShowDialog()
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)   'Error message Handled
    End Try
End Sub
Private Sub Initialize()
    Try
        ' Handlers are attached only before the window exists, so Open on an already created form
        ' does not subscribe them twice.
        If Not Created Then
            AddHandler Load, AddressOf Me.Set_Form                                 'When a form is load set thru function
            AddHandler Shown, AddressOf Me.Ajust_Control                           'Putting the form back in front
            AddHandler FormClosing, AddressOf Me.Close_FormTopMostHandle           'If the form is close when the TopMost = False, assigned oHandleParent; close form parent with oHandleparent
            AddHandler FormClosed, AddressOf Me.Close_FormHandle                   'to remove at close form the local board table from the dataset
            AddHandler OK.Click, AddressOf Me.Onclick_OK                           'Onclick OK 
            AddHandler Cancel.Click, AddressOf Me.Onclick_Cancel                   'Onclick Cancel 
            AddHandler CB_Board.SelectedIndexChanged, AddressOf Me.OnselectedIndexChanged_CB_Board    'Action when changing selected board 
            AddHandler DGV_Column.CellValueChanged, AddressOf Me.OnCellValueChanged_DGV_Column        'Action when the cell is modified
            AddHandler DGV_Column.CellMouseUp, AddressOf Me.OnCellMouseUp_DGV_Column                  'Validate change on mouse up
            AddHandler Btn_ColumnSelect.Click, AddressOf Me.Onclick_Btn_ColumnSelect                  'Action when Button select is clicked
            AddHandler DGV_ColumnAll.MouseDown, AddressOf Me.OnMouseDown_DGV_ColumnAll                'On mouse down on DGV 
            AddHandler DGV_Column.DragEnter, AddressOf Me.OnDragEnter_DGV_Column                      ' On Drag Entered
            AddHandler DGV_Column.DragDrop, AddressOf Me.OnDragDrop_DGV_Column                        'On Drag droped
            AddHandler DGV_Column.MouseMove, AddressOf Me.OnMouseMove_DGV_Column                      'After a drop, reset the selection of DGV_ColumnAll
            AddHandler Btn_ColumnDeselect.Click, AddressOf Me.Onclick_Btn_ColumnDeselect              'Action when Button deselect is clicked
            AddHandler DGV_Column.UserDeletingRow, AddressOf Me.OnUserDeletingRow_DGV_Column          'The delete row of DGV_Column goes thru the deselect
            AddHandler Btn_ColumnUp.Click, AddressOf Me.Onclick_Btn_ColumnUp                          'Action when Button up column
            AddHandler Btn_ColumnDown.Click, AddressOf Me.Onclick_Btn_ColumnDown                      'Action when Button down column
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)  'Error message Handled
    End Try
End Sub
#End Region

#Region "Configuration form and its controls"
Private Function Set_Control(ByVal oForm As F_Col) As Boolean
    Try
        oForm.Text = BddMod.oRM.GetString("CM114")                             'Text the form
        oForm.OK.Text = "/ " & BddMod.oRM.GetString("CM18")                    'Text Button OK
        oForm.Cancel.Text = "/ " & BddMod.oRM.GetString("CM19")                'Text Button Cancel
        oForm.L_Board.Text = BddMod.oRM.GetString("CM26")                      'Text Lb board 
        oForm.L_Column.Text = BddMod.oRM.GetString("CM115")                    'Text Lb choose column
        oForm.DGV_Column_f_d.HeaderText = BddMod.oRM.GetString("CM157")        'Text Header Screen in the column DGV_Column_f_d = field  
        oForm.DGV_Column_frozen.HeaderText = BddMod.oRM.GetString("CM308")     'Text Header Screen in the column frozen
        oForm.L_ColumnAll.Text = BddMod.oRM.GetString("CM116")                 'Text Lb list of all column
        oForm.DGV_ColumnAll_f_d.HeaderText = BddMod.oRM.GetString("CM157")     'Text Header Screen in the column DGV_ColumnAll_f_d = field
        Dim oToolTip As New ToolTip()                                          'Create a ToolTip
        ' 10000 ms keeps each tooltip up for 10 seconds.
        oToolTip.AutoPopDelay = 10000                                          'ToolTip when the displayed and hidden mouse is still on the control
        oToolTip.SetToolTip(oForm.Btn_ColumnSelect, BddMod.oRM.GetString("CM312"))          'ToolTip Select
        oToolTip.SetToolTip(oForm.Btn_ColumnDeselect, BddMod.oRM.GetString("CM311"))        'ToolTip Deselect
        oToolTip.SetToolTip(oForm.Btn_ColumnUp, BddMod.oRM.GetString("CM309"))              'ToolTip Up
        oToolTip.SetToolTip(oForm.Btn_ColumnDown, BddMod.oRM.GetString("CM310"))            'ToolTip Down
        Set_Control = True                                                                 'Function OK
    Catch ex As Exception
        ' A failure leaves the remaining texts at their designer values; the form still opens.
        Set_Control = False                                                               'Function NOK
    End Try
End Function
Private Function Set_Contain(ByVal oForm As F_Col) As Boolean
    Try
        oForm.Icon = BddMod.oIconLogoGesFine                                                        'LogoGesfine
        oForm.L_Column.ForeColor = GesFineColor.ColorTextControl                                    'Color font LB choose column
        oForm.L_ColumnAll.ForeColor = GesFineColor.ColorTextControl                                 'Color font LB all column
        oForm.Btn_ColumnSelect.Image = BddMod.oIcon.ImageList_nav.Images.Item("right.png")         'Icon button >
        oForm.Btn_ColumnDeselect.Image = BddMod.oIcon.ImageList_nav.Images.Item("left.png")        'Icon button <
        oForm.Btn_ColumnUp.Image = BddMod.oIcon.ImageList_nav.Images.Item("top.png")               'Icon button ^
        oForm.Btn_ColumnDown.Image = BddMod.oIcon.ImageList_nav.Images.Item("down.png")            'Icon button v
        oForm.Font = BddMod.oFontMain
        ' "/" divides as Double, so the splitter goes to 55% of the width: 594 gives 326.7, stored
        ' as 327.
        oForm.SplitContainer2.SplitterDistance = (oForm.SplitContainer2.Width / 10) * 5.5           'separator
        BddMod.Set_ScalePanel(oForm, oForm.Controls, Nothing)
        ' Open's initial size and Set_Form's minimum size read iMinWidth and iMinHeight after this
        ' call.
        BddMod.Set_ScaleVariableForm(oForm, 630, 465, iMinWidth, iMinHeight)                 'Stock min width and height form
        oForm.CB_Board.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom      'Anchor left, right, bottom
        oForm.L_Board.Font = New System.Drawing.Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))     'Font L_Board add bold            
        oForm.DGV_Column_frozen.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter  'Center DGV_column_frozen
        BddMod.Presentation_DGVReadOnlyWithColumnInvisible(oForm.DGV_ColumnAll)       'DGV properties readonly with column_all invisible
        BddMod.Presentation_DGVReadOnly(oForm.DGV_Column)                             'DGV properties readonly
        Set_Contain = True                                                            'Function OK
    Catch ex As Exception
        Set_Contain = False                                                           'Function NOK
    End Try
End Function
Private Sub Set_Form(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
        MinimumSize = New Size(iMinWidth, iMinHeight)                   'Minimal size on resize
        HelpProvider.HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace   'Open File before change language because helpProvider is used on each form
        ' The toolstrip disabled at the start of Open is enabled again once the form has loaded.
        BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)                        'Reactive toolstrip
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)  'Error message Handled
    End Try
End Sub
Private Sub Ajust_Control(ByVal sender As Object, ByVal e As EventArgs)
    TopMost = False                 'Putting the form back in front
End Sub
#End Region 'Close

#Region "Behavior DGV, control and form"
Private Sub Close_FormTopMostHandle(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
    BddMod.CloseFormTopMost(sender, oHandleParent, True)         'Handle parent on open/update when modal form then close parent form
End Sub
Private Sub Close_FormHandle(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
    Try
        BddMod.CloseFormTopMost(sender, oHandleParent, False)                                 'Handle parent on open/update when modal form
        ' Tables.Remove by name throws when the table is absent, so the data set and the table are
        ' checked first.
        If Not BddMod.oDataSetMain Is Nothing AndAlso Not BddMod.oDataSetMain.Tables.Item("slBoard") Is Nothing Then    'At this time, local dtt must be delete
            BddMod.oDataSetMain.Tables.Remove("slBoard")             'Delete datatable
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)  'Error message Handled
    End Try
End Sub
Private Sub OnselectedIndexChanged_CB_Board(ByVal sender As Object, ByVal e As EventArgs)
    ' Skipped while IsRunning so selection changes made by code do not reload the grids.
    If Not SharedContext.IsRunning Then                                  'Current index changed and load population
        Get_DatabaseSetting(CB_Board.SelectedIndex)                      'Bring the column setting with CB_Board.SelectedIndex as the key
    End If
End Sub
Private Sub Get_DatabaseSetting(ByVal iBoardIndex As Integer)
    Try
        Dim oColumnfrozen As BddMod.ListColumns = Nothing                                      'Declaration column
        ' SelectedIndex is -1 when no board is chosen; nothing is loaded then.
        If iBoardIndex >= 0 Then                                                               'At least 1 element
            ' SortedList.Item takes a key, so boards must be keyed by their position in CB_Board.
            oColumnfrozen = slBoard.Item(iBoardIndex)                                          'Make copy
            ' The right-hand list is filled first because Set_DGVlistcolumn reads display names
            ' from it.
            Set_localListColumn(oColumnfrozen)                                                 'Fill the list of all columns
            BddMod.Presentation_DGVReadOnlyWithColumnInvisible(DGV_ColumnAll)                  'Set properties DGV readOnly with column invisible part and freeze
            Set_DGVlistcolumn(oColumnfrozen)                                                   'Fill the list of displayed columns
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)   'Error message Handled
    End Try
End Sub
Private Sub Set_localListColumn(ByVal oColumnfrozen As BddMod.ListColumns)
    Try
        DGV_ColumnAll.Rows.Clear()                                                                              'Reset
        If Not oColumnfrozen.oColumns Is Nothing Then                                                           'plugin include columns form
            Dim oColumn As DataGridViewColumn
            ' Entry i of the setting string describes grid column i: field 0 is the display flag,
            ' field 1 the order, field 4 the frozen flag.
            Dim sTemps() As String = oColumnfrozen.stColumnSetting.Split("|")                                   'Split with |
            For i As Integer = 0 To sTemps.Length - 1
                Dim sSetting() As String = sTemps(i).Split(";")                                                 'Split with ;
                ' Setting entries beyond the number of grid columns get no row.
                If i < oColumnfrozen.oColumns(0).Count Then                                                     'Security to Bug
                    oColumn = oColumnfrozen.oColumns(0).Item(i)
                    ' Columns from iColumnBeginIndexAlwaysInvisible on get no row; -1 means every
                    ' column is listed. Rows(i) below is the row just added only while no earlier
                    ' column was skipped, so skipped columns must be the last ones.
                    If oColumn.Index < oColumnfrozen.iColumnBeginIndexAlwaysInvisible OrElse oColumnfrozen.iColumnBeginIndexAlwaysInvisible = -1 Then      
                        'iColumnBeginIndexAlwaysInvisible = index of the DGVColumn don't need display in all list oColumnfrozen
                        DGV_ColumnAll.Rows.Add()
                        If Not (oColumn.ToolTipText = String.Empty) Then                                        'if Tootltip is not empty then Put tooltip
                            ' The tooltip text is shown when present, with line breaks turned into
                            ' a space so it fits one cell line; the header text becomes the cell
                            ' tooltip.
                            DGV_ColumnAll.Rows(i).Cells(DGV_ColumnAll_f_d.Index).Value = oColumn.ToolTipText.Replace(Environment.NewLine, BddMod.SpaceEx(1))
                        Else
                            DGV_ColumnAll.Rows(i).Cells(DGV_ColumnAll_f_d.Index).Value = oColumn.HeaderText     'If ToolTips empty then put Headertext
                        End If
                        DGV_ColumnAll.Rows(i).Cells(DGV_ColumnAll_index.Index).Value = oColumn.Index
                        DGV_ColumnAll.Rows(i).Cells(DGV_ColumnAll_f_d.Index).ToolTipText = oColumn.HeaderText
                        ' A displayed column keeps its row but hidden, because it is already
                        ' listed in DGV_Column; deselecting shows it again.
                        If CBool(sSetting(0)) Then                                                                 'Hide the column already displayed
                            DGV_ColumnAll.Rows(i).Visible = False
                        End If
                    End If
                End If
            Next
            BddMod.DGV_RowDefaultDeselect(DGV_ColumnAll)                                           'Default range with no blue color
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)   'Error message handler
    End Try
End Sub
Private Sub Set_DGVlistcolumn(ByVal oColumnfrozen As BddMod.ListColumns)
    Dim iIndexLastFrozen As Integer
    Try
        DGV_Column.Rows.Clear()                                                         'Reset
        arrListColumnsDeleted.Clear()                                                   'Clear the Listdeleted
        Dim sTemps() As String = oColumnfrozen.stColumnSetting.Split("|")
        ' Keyed by order so rows come out in display order; the value carries column index,
        ' display flag and frozen flag. A duplicate order makes Add throw and the catch shows the
        ' error.
        Dim slTemps As New SortedList
        Dim iIndexFrocen As Integer = 0
        For i As Integer = 0 To sTemps.Length - 1
            Dim sDetailTemps() As String = sTemps(i).Split(";")                                     'Put in the List, key = order of the column, Value = index of the column,display,frozen 
            slTemps.Add(CInt(sDetailTemps(1)), i & "|" & sDetailTemps(0) & "|" & sDetailTemps(4))
        Next
        Dim listColumnSorted As IEnumerator = slTemps.GetEnumerator()                               'Get enumerator the list Columns
        Dim CurrentEntrylist As DictionaryEntry
        Dim Boolflag As Boolean = False
        iIndexFrocen = 0
        ' IsRunning stays True while rows are filled so OnCellValueChanged does not treat the
        ' programmatic frozen values as user edits; both exit paths reset it.
        SharedContext.IsRunning = True
        While listColumnSorted.MoveNext()
            CurrentEntrylist = CType(listColumnSorted.Current, DictionaryEntry)
            Dim sDetailTemps() As String = CurrentEntrylist.Value.ToString().Split("|")         
            If CBool(sDetailTemps(1)) Then                                                  'Only the displayed columns
                If CInt(sDetailTemps(0)) < oColumnfrozen.iColumnBeginIndexAlwaysInvisible OrElse oColumnfrozen.iColumnBeginIndexAlwaysInvisible = -1 Then     
                    'iColumnBeginIndexAlwaysInvisible = index of the columnDGV don't need display in all list oColumnfrozen 
                    DGV_Column.Rows.Add()
                    ' Display text is looked up in DGV_ColumnAll by column index, so
                    ' Set_localListColumn must have filled that grid first.
                    For Each rowDGV As DataGridViewRow In DGV_ColumnAll.Rows                    'recall in the DGV_ColumnAll show the header as a pseudonym value index of the columnindex
                        If rowDGV.Cells(DGV_ColumnAll_index.Index).Value.ToString() = sDetailTemps(0) Then
                            DGV_Column.Rows(iIndexFrocen).Cells(DGV_Column_f_d.Index).Value = rowDGV.Cells(DGV_ColumnAll_f_d.Index).Value 'put the pseudonym value index of the table all column
                            DGV_Column.Rows(iIndexFrocen).Cells(DGV_Column_f_d.Index).ToolTipText = rowDGV.Cells(DGV_ColumnAll_f_d.Index).ToolTipText    'put infobulle
                            Exit For
                        End If
                    Next
                    DGV_Column.Rows(iIndexFrocen).Cells(DGV_Column_frozen.Index).Value = False                  'add value False DGV_Column_frozen
                    DGV_Column.Rows(iIndexFrocen).Cells(DGV_Column_index.Index).Value = CInt(sDetailTemps(0))   'add value CInt(sDetailTemps(0)) DGV_Column_Index
                    ' Every column added here is recorded so Set_ColumnSelect will not add it
                    ' twice.
                    arrListColumnsDeleted.Add(CInt(sDetailTemps(0)))
                    ' The first displayed column that is not frozen marks the boundary; the row
                    ' before it is the last frozen one. Example: flags True, True, False give row
                    ' 1; a first row not frozen gives -1 and no box is checked.
                    If Not CBool(sDetailTemps(2)) AndAlso Not Boolflag Then                                           'Get the index of the last frozen column
                        iIndexLastFrozen = iIndexFrocen - 1
                        Boolflag = True
                    End If
                    iIndexFrocen = iIndexFrocen + 1
                End If
            End If
        End While
        If iIndexLastFrozen > -1 AndAlso DGV_Column.RowCount > 0 Then                                              'Check the last frozen column
            ' When every displayed column is frozen, Boolflag stays False and the last row is
            ' checked.
            If Boolflag Then
                DGV_Column.Rows(iIndexLastFrozen).Cells(DGV_Column_frozen.Index).Value = True
            Else
                DGV_Column.Rows(DGV_Column.Rows.Count - 1).Cells(DGV_Column_frozen.Index).Value = True
            End If
        End If
        SharedContext.IsRunning = False
        BddMod.DGV_RowDefaultDeselect(DGV_Column)                                                         'Default range with no blue color
    Catch ex As Exception
        SharedContext.IsRunning = False
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)      'Error message handler
    End Try
End Sub
#End Region 'MgtDGV Column

#Region "OnClick button "
Private Sub Onclick_OK(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
        BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString("CM68"), True)         'Desactive toolstrip
        ' The plugin named by the first board supplies the apply flags for all boards.
        Dim oColumnfrozen As BddMod.ListColumns = slBoard.Item(0)                      'Make copy on item 0 because all board share the save setting columns
        ' One entry per board, indexed like slBoard; 1 means that board's grids get the new
        ' layout. It needs at least slBoard.Count entries.
        Dim arrFreezePlugin() As Integer = CType(BddMod.Get_Plugin(oColumnfrozen.stPluginName, True), PluginUIInterface.IPlugin).ReturnIndexOfColumnsCollectionToApply()  'Get information on Columns to apply
        For iIndexBoard As Integer = 0 To slBoard.Count - 1                             'Loop on board
            oColumnfrozen = slBoard.Item(iIndexBoard)                                   'Make copy
            ' Every board's setting is saved, including boards whose grids are not updated below.
            BddMod.SetXml_KeyValue(oColumnfrozen.stKeyRegistry, oColumnfrozen.stColumnSetting, oColumnfrozen.stPluginName)   'Save column in DataSet 
            If arrFreezePlugin(iIndexBoard) = 1 Then                                    'Apply Column in DGV
                For j As Integer = 0 To oColumnfrozen.oColumns.Length - 1  
                    BddMod.DGV_Apply_DisplayColumn(oColumnfrozen.oColumns(j), oColumnfrozen.stColumnSetting, SharedContext.IsRunning)
                Next
            End If
        Next
        ' Close does not end this handler, so TSReset below still runs.
        Me.Close()         'method ends, and close
        BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)              'Reactive toolstrip
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)   'Error message handler
    End Try
End Sub
Private Sub Onclick_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
        ' Nothing is saved or applied, but slBoard is the caller's list, so entries already
        ' rewritten by the edits remain in it.
        Me.Close()             'method ends, and close
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)   'Error message handler
    End Try
End Sub
#End Region

#Region "Validation/column modification with selected DGV_Column moveUp, moveDown, RowDelete "
Private Sub OnCellValueChanged_DGV_Column(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
    Try
        If e.RowIndex >= 0 AndAlso Not SharedContext.IsRunning Then
            ' The grid keeps at most one checked box, marking the last frozen column; checking a
            ' row clears all others.
            If DGV_Column.SelectedRows.Count > 0 AndAlso e.ColumnIndex = DGV_Column_frozen.Index Then   'Validate index of column is CheckBox_frozen  
                For Each rowDGV As DataGridViewRow In DGV_Column.Rows                                    'Loop on all rows
                    If CBool(rowDGV.Cells(DGV_Column_frozen.Index).Value) Then                           'Validate the same condition and that the row is not the current row              
                        If Not rowDGV.Index = e.RowIndex Then
                            ' IsRunning is raised around the forced value so this handler does not
                            ' run again for the cell it clears.
                            SharedContext.IsRunning = True                                               'valeur changed
                            rowDGV.Cells(DGV_Column_frozen.Index).Value = False                          'Force value False  
                            SharedContext.IsRunning = False
                        End If
                    End If
                Next
                Dim iIndexFrocen As Integer = CB_Board.SelectedIndex                                      'Get index of CB_Board selected
                Dim oColumnSelected As BddMod.ListColumns = slBoard.Item(iIndexFrocen)                    'Make copy to table of slBoard key = iIndexboard selected
                ' The value in DGV_Column_index is used as the entry position in the setting
                ' string, so it must equal the column's place in stColumnSetting.
                Dim iIndexColumnSelected As Integer = DGV_Column.CurrentRow.Cells(DGV_Column_index.Index).Value   'retrieve value index
                Dim sTemps() As String = oColumnSelected.stColumnSetting.Split("|")
                Dim iFrozenColumnIndexBegin As Integer
                ' A checked box freezes every entry whose order is at or below its own, displayed
                ' or not; an unchecked one passes -1, which clears the frozen field everywhere.
                If CBool(DGV_Column.CurrentRow.Cells(DGV_Column_frozen.Index).Value) Then                  'Get the order of the row selected
                    Dim sDetailTemps() As String = sTemps(iIndexColumnSelected).Split(";")
                    iFrozenColumnIndexBegin = CInt(sDetailTemps(1))
                Else
                    iFrozenColumnIndexBegin = -1
                End If
                Set_DetailListColumn(sTemps, iFrozenColumnIndexBegin)                                       'Modify String for the colum seleted 
                oColumnSelected.stColumnSetting = BddMod.DGV_Get_DisplayColumnSetting(sTemps)               'fill the Columnsetting 
                slBoard.Remove(iIndexFrocen)                                                                'Update list
                slBoard.Add(iIndexFrocen, oColumnSelected)
            End If
        End If
    Catch ex As Exception
        SharedContext.IsRunning = False
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)    'Error message handler
    End Try
End Sub
Private Sub OnCellMouseUp_DGV_Column(sender As Object, e As DataGridViewCellMouseEventArgs)
    ' A check box cell raises CellValueChanged only when its edit is committed; ending the edit on
    ' mouse up applies the click at once instead of when the cell loses focus.
    If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_Column_frozen.Index Then
        DGV_Column.EndEdit()        'End edit column Frozen check box
    End If
End Sub
''' <summary>
''' Rewrites field 4 of every entry from its order: at or below iColumnFrozenIndex gives True, above
''' gives False. Example: orders 0 to 3 with 1 give True, True, False, False. Each entry needs at
''' least five fields; fields after the fifth are dropped.
''' </summary>
Private Sub Set_DetailListColumn(ByRef scolumn() As String, ByVal iColumnFrozenIndex As Integer)
    Try
        For i As Integer = 0 To scolumn.Length - 1                                                  'Loop on all list of Columns
            Dim sDetail() As String = scolumn(i).Split(";")
            If CInt(sDetail(1)) <= iColumnFrozenIndex Then                                       'Apply frozen column
                scolumn(i) = sDetail(0) & ";" & sDetail(1) & ";" & sDetail(2) & ";" & sDetail(3) & ";" & Boolean.TrueString
            Else
                scolumn(i) = sDetail(0) & ";" & sDetail(1) & ";" & sDetail(2) & ";" & sDetail(3) & ";" & Boolean.FalseString
            End If
        Next
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)  'Error message handler
    End Try
End Sub
#End Region

#Region "Projection all right DGV_ColumnAll to Left DGV_Column with Select column"
Private Sub Set_ColumnSelect()
    Try
        Dim iIndexFrozen As Integer
        Dim oColumnFrozen As BddMod.ListColumns
        Dim iIndexColumnSelected As Integer
        Dim sTemps() As String
        Dim sDetailTemps() As String
        If DGV_ColumnAll.SelectedRows.Count > 0 Then                                                               'selected
            iIndexFrozen = CB_Board.SelectedIndex                                                                  'Get index to CB_Board selected
            oColumnFrozen = slBoard.Item(iIndexFrozen)                                                             'Make copy
            sTemps = oColumnFrozen.stColumnSetting.Split("|")
            For Each rowDGV As DataGridViewRow In DGV_ColumnAll.SelectedRows                                      'Loop on all row selected in DGV_ColumnAll
                rowDGV.Visible = False                                                                             'Hide the row in DGV_ColumnAll
                iIndexColumnSelected = CInt(rowDGV.Cells(DGV_ColumnAll_index.Index).Value)                         'Value in the DGV_ColumnSelected.Index hidden 
                ' A column already in DGV_Column is only hidden on the right, not inserted a
                ' second time.
                If Not arrListColumnsDeleted.Contains(iIndexColumnSelected) Then                                   'if the column index is not already added to the DGV_Column 
                    ' The sorted list is rebuilt for each selected row because sTemps gains a
                    ' displayed entry after every insertion, so later rows of the same batch count
                    ' the earlier ones.
                    Dim slTemps As New SortedList
                    Dim iCount As Integer
                    For i As Integer = 0 To sTemps.Length - 1
                        sDetailTemps = sTemps(i).Split(";")                                                        'List sorted on the order, value = index of the column and display
                        slTemps.Add(CInt(sDetailTemps(1)), i & "|" & sDetailTemps(0))
                    Next
                    iCount = 0
                    Dim listColumnSorted As IEnumerator = slTemps.GetEnumerator()                               'Get enumerator of list Columns 
                    Dim CurrentEntrylist As DictionaryEntry
                    Dim sDetailTempsStr() As String
                    ' iCount is the number of displayed columns ordered before the selected one,
                    ' which is the row position that keeps DGV_Column in setting order. Example: A
                    ' order 0 displayed, B order 1 not displayed, C order 2 displayed; selecting B
                    ' gives iCount 1, so B lands between A and C.
                    While listColumnSorted.MoveNext()
                        CurrentEntrylist = CType(listColumnSorted.Current, DictionaryEntry)
                        sDetailTempsStr = CurrentEntrylist.Value.ToString().Split("|")
                        If CInt(sDetailTempsStr(0)) = iIndexColumnSelected Then
                            Exit While
                        End If
                        If sDetailTempsStr(1) = Boolean.TrueString Then                                           'increment index selected
                            iCount = iCount + 1
                        End If
                    End While
                    Dim rowDGVColumn As New DataGridViewRow()
                    rowDGVColumn.CreateCells(DGV_Column)
                    rowDGVColumn.Cells(DGV_Column_f_d.Index).Value = rowDGV.Cells(DGV_ColumnAll_f_d.Index).Value  'Add Name  
                    rowDGVColumn.Cells(DGV_Column_frozen.Index).Value = False                                     'Add Value  
                    rowDGVColumn.Cells(DGV_Column_index.Index).Value = rowDGV.Cells(DGV_ColumnAll_index.Index).Value       'Add  index of column
                    DGV_Column.Rows.Insert(iCount, rowDGVColumn)
                    ' Place the cell focus and select the cell
                    DGV_Column.CurrentCell = DGV_Column.Rows(iCount).Cells(0)
                    DGV_Column.Rows(iCount).Selected = True
                    arrListColumnsDeleted.Add(iIndexColumnSelected)                                               'Add column deleted
                    Dim sDateTemps() As String = sTemps(iIndexColumnSelected).Split(";")                          'Modify  boolean display to True   
                    ' Only the display field changes; the order and frozen fields of the added
                    ' column stay as stored.
                    sTemps(iIndexColumnSelected) = Boolean.TrueString & ";" & sDateTemps(1) & ";" & sDateTemps(2) & ";" & sDateTemps(3) & ";" & sDateTemps(4)
                End If
            Next
            ' The edited entry goes back under the same key; SortedList.Add throws while the key
            ' still exists, hence the Remove first.
            oColumnFrozen.stColumnSetting = BddMod.DGV_Get_DisplayColumnSetting(sTemps)                              'modify column setting 
            slBoard.Remove(iIndexFrozen)                                                                   'modify list of board
            slBoard.Add(iIndexFrozen, oColumnFrozen)
            BddMod.Presentation_DGVReadOnlyWithColumnInvisible(DGV_ColumnAll)       'Set DGV properties as readonly part DGV_ColumnAll
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)    'Error message handler
    End Try
End Sub
Private Sub Onclick_Btn_ColumnSelect(ByVal sender As Object, ByVal e As EventArgs)
    Set_ColumnSelect()
End Sub
#End Region

#Region "Drag/Drop on DGV_ColumnAll select row with click button and Drop on right DGV_column"
Private Sub OnMouseDown_DGV_ColumnAll(ByVal sender As Object, ByVal e As MouseEventArgs)
    Try
        Dim hti As DataGridView.HitTestInfo = DGV_ColumnAll.HitTest(e.X, e.Y)         'Get point
        ' A drag starts only when pressing a row that is already selected, so a first click still
        ' just selects.
        If hti.RowIndex >= 0 AndAlso DGV_ColumnAll.Rows(hti.RowIndex).Selected Then  'The mouse locates Row DGV selected 
            DGV_Column.AllowDrop = True                                             'DGV_Column AllowDrop as True
            ' The payload is an empty string; the drop reads DGV_ColumnAll's current selection
            ' instead. DoDragDrop returns only when the drag ends.
            DGV_ColumnAll.DoDragDrop(String.Empty, DragDropEffects.Copy)            'autorisation drag and drop in the DGV 
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)             'Error message handler
    End Try
End Sub
Private Sub OnDragEnter_DGV_Column(ByVal sender As Object, ByVal e As DragEventArgs)
    e.Effect = DragDropEffects.Copy                                                  'autorisation drag and drop in the DGV
End Sub
Private Sub OnDragDrop_DGV_Column(ByVal sender As Object, ByVal e As DragEventArgs)
    ' Lets the next mouse move over DGV_Column clear the right-hand selection once the drop is
    ' handled.
    bDragSourceActivatedForAllDGV = True                                               'Drag Source Activated on True
    Set_ColumnSelect()                                                                 'Select the dropped columns
End Sub
Private Sub OnMouseMove_DGV_Column(ByVal sender As Object, ByVal e As MouseEventArgs)
    If bDragSourceActivatedForAllDGV Then                                            'Drag Source Activate on True
        BddMod.DGV_RowDefaultDeselect(DGV_ColumnAll)                                 'Default Range without blue color     
        bDragSourceActivatedForAllDGV = False                                        'Drag Source Activate on False
    End If
End Sub
#End Region

#Region "Deleted to selected DGV_Column and retrieves the column in DGV_ColumnAll"
Private Sub Set_ColumnDeselect()
    Try
        Dim iIndexFrocen As Integer
        If DGV_Column.SelectedRows.Count > 0 Then                                        'selected
            iIndexFrocen = CB_Board.SelectedIndex                                        'Get index to CB_Board selected
            Dim oColumnFrozen As BddMod.ListColumns = slBoard.Item(iIndexFrocen)   
            Dim sTemps() As String = oColumnFrozen.stColumnSetting.Split("|")
            Dim iIndexColumnSelected As Integer
            For Each rowDGV As DataGridViewRow In DGV_Column.SelectedRows                'Loop on all row selected
                iIndexColumnSelected = CInt(rowDGV.Cells(DGV_Column_index.Index).Value)  'Retrieve current index seleted stock of List invisible
                ' Removing the checked row leaves no boundary, so every entry loses its frozen
                ' flag.
                If CBool(rowDGV.Cells(DGV_Column_frozen.Index).Value) Then               'The removed column was the frozen one: no more frozen column
                    Set_DetailListColumn(sTemps, -1)
                End If
                DGV_Column.Rows.Remove(rowDGV)                                           'Remove in the DGV_Column selected
                ' Keeps the tracking list in step with DGV_Column so the column can be selected
                ' again.
                arrListColumnsDeleted.Remove(iIndexColumnSelected)                       'Delete in the list deleted column
                Dim sdetailTemps() As String = sTemps(iIndexColumnSelected).Split(";")   'Modify boolean display to False   
                sTemps(iIndexColumnSelected) = Boolean.FalseString & ";" & sdetailTemps(1) & ";" & sdetailTemps(2) & ";" & sdetailTemps(3) & ";" & sdetailTemps(4) 
            Next
            oColumnFrozen.stColumnSetting = BddMod.DGV_Get_DisplayColumnSetting(sTemps)         'modify column setting 
            slBoard.Remove(iIndexFrocen)                                              'modify list of board
            slBoard.Add(iIndexFrocen, oColumnFrozen)
            If Not DGV_Column.CurrentRow Is Nothing Then                             'Refresh on the current current row 
                DGV_Column.CurrentRow.Selected = False
            End If
            ' Rebuilding DGV_ColumnAll from the updated string shows the removed columns on the
            ' right again.
            Set_localListColumn(oColumnFrozen)                                                                          'modify local list
            BddMod.Presentation_DGVReadOnlyWithColumnInvisible(DGV_ColumnAll)       'Set properties DGV readOnly with column invisible part and freeze
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)  'Error message Handled
    End Try
End Sub
Private Sub Onclick_Btn_ColumnDeselect(ByVal sender As Object, ByVal e As EventArgs)
    Set_ColumnDeselect()
End Sub
Private Sub OnUserDeletingRow_DGV_Column(ByVal sender As Object, ByVal e As DataGridViewRowCancelEventArgs)
    ' Cancelling the grid's own delete routes the Delete key through Set_ColumnDeselect, which
    ' also updates the setting string and the right-hand list.
    e.Cancel = True                 'The row is removed by the deselect
    Set_ColumnDeselect()
End Sub
#End Region 'Move on DGV_ColumnAll

#Region "Move Up Column selected"
Private Sub Onclick_Btn_ColumnUp(ByVal sender As Object, ByVal e As EventArgs)
    Try
        If BddMod.DGV_RowsMoveUp(DGV_Column, True, Nothing) Then                                                'first validate if possible to go up
            Dim iIndexFrocen As Integer = CB_Board.SelectedIndex                                                'Get index to CB_Board selected
            Dim oColumnFrozen As BddMod.ListColumns = slBoard.Item(iIndexFrocen)                                'Make copy 
            Dim iIndexRowColumnSelected As Integer = DGV_Column.CurrentRow.Cells(DGV_Column_index.Index).Value  'Get the value of stocked in DGV_Column
            Dim sTemps() As String = oColumnFrozen.stColumnSetting.Split("|")
            Dim sDetailTemps() As String
            Dim bFlagFozen As Boolean = False
            Dim slTemps As New SortedList
            Dim iColumnBoardIndexRowFrozen As Integer
            For i As Integer = 0 To sTemps.Length - 1                                                          'List sorted on the reversed order, value = index of the column and display
                sDetailTemps = sTemps(i).Split(";")
                ' Keys are reversed so the walk below meets columns from the highest order value
                ' to the lowest. SortedList.Add throws on a duplicate key, so every order value in
                ' the setting string must be unique.
                slTemps.Add(sTemps.Length - 1 - CInt(sDetailTemps(1)), i & "|" & sDetailTemps(0))
                If sDetailTemps(4) = Boolean.TrueString Then                                                   'Verify if a column is frozen
                    bFlagFozen = True
                End If
            Next
            Dim listColumnSorted As IEnumerator = slTemps.GetEnumerator()
            Dim CurrentEntrylist As DictionaryEntry
            Dim Boolflag As Boolean = False
            Dim iIndexFrozen As Integer = -1
            Dim iColumnListBoardIndexRowAbove As Integer
            Dim sDetailTempsStr() As String
            ' Counts the steps from the selected column to the nearest displayed column with a
            ' lower order; undisplayed columns in between are counted but skipped. Example:
            ' selected at order 5, order 4 not displayed, order 3 displayed: iIndexFrozen ends at
            ' 2.
            While listColumnSorted.MoveNext()
                CurrentEntrylist = CType(listColumnSorted.Current, DictionaryEntry)                             'Search the displayed column above the row selected
                sDetailTempsStr = CurrentEntrylist.Value.ToString().Split("|")
                If CInt(sDetailTempsStr(0)) = iIndexRowColumnSelected Then
                    Boolflag = True
                End If
                If Boolflag Then
                    iIndexFrozen = iIndexFrozen + 1
                    If sDetailTempsStr(1) = Boolean.TrueString AndAlso iIndexFrozen > 0 Then
                        iColumnListBoardIndexRowAbove = CInt(sDetailTempsStr(0))
                        Exit While
                    End If
                End If
            End While
            ' Subtracting and adding the same distance swaps the two order values, e.g. 5 and 3
            ' become 3 and 5, while the undisplayed columns between them keep their order.
            sDetailTemps = sTemps(iIndexRowColumnSelected).Split(";")                                          'Modify order, swap with the column above
            sTemps(iIndexRowColumnSelected) = sDetailTemps(0) & ";" & CStr(CInt(sDetailTemps(1)) - iIndexFrozen) & ";" & sDetailTemps(2) & ";" & sDetailTemps(3) & ";" & sDetailTemps(4)
            sDetailTemps = sTemps(iColumnListBoardIndexRowAbove).Split(";")
            sTemps(iColumnListBoardIndexRowAbove) = sDetailTemps(0) & ";" & CStr(CInt(sDetailTemps(1)) + iIndexFrozen) & ";" & sDetailTemps(2) & ";" & sDetailTemps(3) & ";" & sDetailTemps(4)
            ' The frozen flags follow the checked column, not a position: after the swap, the
            ' checked column's new order becomes the boundary and every entry is reflagged against
            ' it.
            If bFlagFozen Then
                For Each rowfrozen As DataGridViewRow In DGV_Column.Rows                                      'Modify order, if there is a column frozen 
                    If CBool(rowfrozen.Cells(DGV_Column_frozen.Index).Value) Then
                        iColumnBoardIndexRowFrozen = CInt(rowfrozen.Cells(DGV_Column_index.Index).Value)
                        Exit For
                    End If
                Next
                sDetailTemps = sTemps(iColumnBoardIndexRowFrozen).Split(";")
                Set_DetailListColumn(sTemps, CInt(sDetailTemps(1)))
            End If
            oColumnFrozen.stColumnSetting = BddMod.DGV_Get_DisplayColumnSetting(sTemps)                       'modify list of board
            slBoard.Remove(iIndexFrocen)
            slBoard.Add(iIndexFrocen, oColumnFrozen)
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)        'Error message handler 
    End Try
End Sub
#End Region

#Region "Move Down Column selected"
Private Sub Onclick_Btn_ColumnDown(ByVal sender As Object, ByVal e As EventArgs)
    Try
        ' The setting string is changed only when the helper reports that the row could move.
        If BddMod.DGV_RowsMoveDown(DGV_Column, True, Nothing) Then                                              'first validate if possible to go down
            Dim iIndexFrocen As Integer = CB_Board.SelectedIndex                                                'Get index to CB_Board selected
            Dim oColumnFrozen As BddMod.ListColumns = slBoard.Item(iIndexFrocen)                                'make copy oColumnFrozen of slBoard
            Dim iIndexRowColumnSelected As Integer = DGV_Column.CurrentRow.Cells(DGV_Column_index.Index).Value  'Get the value of stocked in DGV_Column
            Dim sTemps() As String = oColumnFrozen.stColumnSetting.Split("|")
            Dim sDetailTemps() As String
            Dim bFlagFozen As Boolean = False
            Dim slTemps As New SortedList
            Dim iColumnBoardIndexRowFrozen As Integer
            For i As Integer = 0 To sTemps.Length - 1                                                          'List sorted on the order, value = index of the column and display
                sDetailTemps = sTemps(i).Split(";")
                slTemps.Add(CInt(sDetailTemps(1)), i & "|" & sDetailTemps(0))
                If sDetailTemps(4) = Boolean.TrueString Then                                                   'Verify if sDetailTemps(4) to True
                    bFlagFozen = True
                End If
            Next
            Dim listColumnSorted As IEnumerator = slTemps.GetEnumerator()
            Dim CurrentEntrylist As DictionaryEntry
            Dim Boolflag As Boolean = False
            Dim iIndexFrozen As Integer = -1
            Dim iColumnBoardIndexRowAbove As Integer
            Dim sDetailTempsStr() As String
            ' Same walk as the move up, in ascending order, so the first displayed column after
            ' the selected one is the one below; the two order values are swapped the same way.
            While listColumnSorted.MoveNext()
                CurrentEntrylist = CType(listColumnSorted.Current, DictionaryEntry)                             'Search the displayed column below the row selected
                sDetailTempsStr = CurrentEntrylist.Value.ToString().Split("|")
                If CInt(sDetailTempsStr(0)) = iIndexRowColumnSelected Then
                    Boolflag = True
                End If
                If Boolflag Then
                    iIndexFrozen = iIndexFrozen + 1
                    If (sDetailTempsStr(1) = Boolean.TrueString AndAlso iIndexFrozen > 0) Then
                        iColumnBoardIndexRowAbove = CInt(sDetailTempsStr(0))
                        Exit While
                    End If
                End If
            End While
            sDetailTemps = sTemps(iIndexRowColumnSelected).Split(";")
            sTemps(iIndexRowColumnSelected) = sDetailTemps(0) & ";" & CStr(CInt(sDetailTemps(1)) + iIndexFrozen) & ";" & sDetailTemps(2) & ";" & sDetailTemps(3) & ";" & sDetailTemps(4)
            sDetailTemps = sTemps(iColumnBoardIndexRowAbove).Split(";")
            sTemps(iColumnBoardIndexRowAbove) = sDetailTemps(0) & ";" & CStr(CInt(sDetailTemps(1)) - iIndexFrozen) & ";" & sDetailTemps(2) & ";" & sDetailTemps(3) & ";" & sDetailTemps(4)
            If bFlagFozen Then
                For Each rowfrozen As DataGridViewRow In DGV_Column.Rows                                      'modify order, if there is a column frozen 
                    If CBool(rowfrozen.Cells(DGV_Column_frozen.Index).Value) Then
                        iColumnBoardIndexRowFrozen = CInt(rowfrozen.Cells(DGV_Column_index.Index).Value)
                        Exit For
                    End If
                Next
                sDetailTemps = sTemps(iColumnBoardIndexRowFrozen).Split(";")
                Set_DetailListColumn(sTemps, CInt(sDetailTemps(1)))
            End If
            oColumnFrozen.stColumnSetting = BddMod.DGV_Get_DisplayColumnSetting(sTemps)                        'modify list of board
            slBoard.Remove(iIndexFrocen)
            slBoard.Add(iIndexFrocen, oColumnFrozen)
        End If
    Catch ex As Exception
        BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "CMBTNError", MessageBoxButtons.OK, MessageBoxIcon.None)    'Error message handler
    End Try
End Sub
#End Region

End Class
