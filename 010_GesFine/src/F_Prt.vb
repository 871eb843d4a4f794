' Edits the printing profiles of one plug-in in a modal dialog. A tree lists the profiles stored
' for that plug-in, and selecting a node loads its orientation, margins, scaling, colours and
' printed columns into the editors. Open is the entry point: it keeps the caller's column
' collection, wires the handlers, localises and scales the controls, builds the print-content
' table, loads the profiles and shows the form. While code fills controls, IsRunning is raised so
' the change handlers ignore it; any user edit enables Save. Each printed column's settings live
' in its row Tag and are saved as "name;sort;content;width" entries joined by "|".
Imports System.Reflection
Imports GesFineBdd

''' <summary>
''' The Save button's Enabled state serves as the pending-changes flag. Form_Close,
''' TV_Prt_BeforeSelect and Close_Click read it to decide whether to ask the user before discarding
''' edits.
''' </summary>
Public Class F_Prt

    'Force Size because Formstartposition & size with several screens
    Private iLargeMin As Integer
    Private iHauteurMin As Integer

    'Profile name edition
    Private stNamePrevious As String
    ''' <summary>
    ''' The caller's grid columns. They are looked up both by position and by Name, and only Visible
    ''' columns are offered or enabled for printing.
    ''' </summary>
    Private oListColumnsSelected As DataGridViewColumnCollection   'list of column selected
    'Drag drop DGV
    Private bDGVDragDropIsNeeded As Boolean
    ''' <summary>
    ''' Filters the profile rows (C_Table column) in Profile_Load and is written into C_Table when a
    ''' new profile is inserted.
    ''' </summary>
    Private stNamePlugin As String
    ''' <summary>
    ''' Passed to BddMod.CloseFormTopMost both when the form is closing (True) and when it has
    ''' closed (False).
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Open the printing profiles editor
    ''' </summary>
    Public Sub Open(stNamePlugin As String, stNameDisplay As String, oListColumnsSelected As DataGridViewColumnCollection, oPrintingProfile As BddMod.PrintingProfile)

        ' Order matters here. Handlers are wired and the column collection is stored before
        ' Profile_Load, because selecting a node raises TV_Prt_AfterSelect, which reads
        ' oListColumnsSelected and the combo column binding.
        Try
            ' The status-bar message set here is cleared by BddMod.TSReset in Form_Load once the
            ' form starts loading.
            BddMod.TSEnter(MainForm, MainForm.StatusBar, BddMod.oRM.GetString("G_RM_TS_Search"), True)

            Me.oListColumnsSelected = oListColumnsSelected
            Me.stNamePlugin = stNamePlugin

            ' DoubleBuffered is not public on grid controls, so it is switched on through
            ' reflection for both grids to reduce flicker while rows are rebuilt.
            Dim oType As System.Type = PrintedColumnsGrid.GetType()
            Dim oPi As PropertyInfo = oType.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
            oPi.SetValue(PrintedColumnsGrid, True, Nothing)
            oType = AvailableColumnsGrid.GetType()
            oPi.SetValue(AvailableColumnsGrid, True, Nothing)

            ' Set_Evt attaches handlers only while the form is not yet created, so calling Open
            ' does not subscribe them twice.
            Set_Evt()
            ' The first overload localises the texts and puts the display name in the title. The
            ' second applies icons, fonts, scaling, colours and the grid styles, and produces the
            ' minimum size used just below.
            Set_Presentation(Me, stNameDisplay)
            Set_Presentation(Me)

            'Load Columns
            BddMod.Get_PrintContentCombo(BddMod.C_Print)
            PrintContentColumn.DataSource = BddMod.oDataSetMain.Tables(BddMod.C_Print)
            PrintContentColumn.DisplayMember = BddMod.C_Label
            PrintContentColumn.ValueMember = BddMod.C_Id
            PrintContentColumn.DropDownWidth = BddMod.Get_ComboWidthFromColumn(BddMod.C_Print, BddMod.C_Label)

            ' Gives the initial focus to the Close button instead of the tree or a grid.
            CloseButton.Select()

            'SET SCALE FORM WITH PERSONNAL PARAMETER
            Me.Size = New System.Drawing.Size(iLargeMin, iHauteurMin)

            ' Starts with Save disabled and Add enabled, so the dialog opens with no pending
            ' changes.
            Set_LayoutSave(False)
            ' Profile_Load reads the profiles from the data set, which the session load (F_Login.LoginFlow.vb) fills
            ' only after the plug-in of a hidden key: they are read here.
            BddMod.PrintingProfiles_LoadData()
            ' Loads the tree and selects the caller's profile when its id is positive. Otherwise
            ' the first profile is selected.
            Profile_Load(oPrintingProfile.iIdProfile)

            'SHOW
            Me.TopMost = True
            ' ShowDialog blocks until the dialog closes. Any exception during setup or while it
            ' runs up to here is reported with its stack trace.
            Me.ShowDialog()

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    '''Method for set the event
    ''' </summary>
    Private Sub Set_Evt()

        Try

            ' Created is False before the window handle exists, so the handlers below are attached
            ' once per form instance.
            If Me.Created = False Then

                AddHandler Load, AddressOf Me.Form_Load
                AddHandler Shown, AddressOf Me.Set_Focus
                AddHandler FormClosing, AddressOf Me.Form_Close
                AddHandler FormClosed, AddressOf Me.Form_UnLoad

                AddHandler ProfileTree.AfterSelect, AddressOf Me.TV_Prt_AfterSelect
                AddHandler ProfileTree.BeforeSelect, AddressOf Me.TV_Prt_BeforeSelect
                AddHandler ProfileTree.AfterLabelEdit, AddressOf Me.TV_Prt_AfterLabelEdit
                AddHandler ProfileTree.BeforeLabelEdit, AddressOf Me.TV_Prt_BeforeLabelEdit

                ' Hovering the toolbar calls the two-argument Set_LayoutSave overload, which only
                ' returns focus to the tree. It does not change the Save state.
                AddHandler ProfileToolStrip.MouseHover, AddressOf Me.Set_LayoutSave
                AddHandler AddProfileButton.Click, AddressOf Me.Profile_Add
                AddHandler DeleteProfileButton.Click, AddressOf Me.Profile_DeleteAsk

                ' Both radio buttons share one handler, since either change means the orientation
                ' was edited.
                AddHandler PortraitRadio.CheckedChanged, AddressOf Me.RB_Orientation_CheckedChanged
                AddHandler LandscapeRadio.CheckedChanged, AddressOf Me.RB_Orientation_CheckedChanged

                AddHandler LeftMarginBox.ValueChanged, AddressOf Me.NUD_Left_ValueChanged
                AddHandler RightMarginBox.ValueChanged, AddressOf Me.NUD_Right_ValueChanged
                AddHandler TopMarginBox.ValueChanged, AddressOf Me.NUD_Top_ValueChanged
                AddHandler BottomMarginBox.ValueChanged, AddressOf Me.NUD_Bottom_ValueChanged
                AddHandler ScalingCheckBox.CheckedChanged, AddressOf Me.CB_Scaling_CheckedChanged

                AddHandler TitleColorButton.Click, AddressOf Me.BtnColorTitle_Click
                AddHandler Btn_ColorHeader.Click, AddressOf Me.BtnColorHeader_Click
                AddHandler HeaderBackColorButton.Click, AddressOf Me.BtnColorHeaderBack_Click

                AddHandler SelectColumnButton.Click, AddressOf Me.Btn_ColumnSelect_Click

                AddHandler AvailableColumnsGrid.MouseDown, AddressOf Me.DGV_ColumnAvailable_MouseDown
                AddHandler PrintedColumnsGrid.DragEnter, AddressOf Me.DGV_ColumnPrinted_DragEnter
                AddHandler PrintedColumnsGrid.DragDrop, AddressOf Me.DGV_ColumnPrinted_DragDrop
                AddHandler PrintedColumnsGrid.MouseMove, AddressOf Me.DGV_ColumnPrinted_MouseMove

                ' The grid's combo cells are converted before the change and editing handlers are
                ' attached.
                BddMod.DGV_ComboCellConvert(PrintedColumnsGrid)
                AddHandler PrintedColumnsGrid.CellValueChanged, AddressOf Me.DGV_ColumnPrinted_CellChanged
                AddHandler PrintedColumnsGrid.EditingControlShowing, AddressOf Me.DGV_ColumnPrinted_EditingControlShowing
                AddHandler PrintedColumnsGrid.CellClick, AddressOf Me.DGV_ColumnPrinted_CellClick

                AddHandler DeselectColumnButton.Click, AddressOf Me.Btn_ColumnDeselect_Click
                ' Removing a row with the Delete key is routed through the same routine as the
                ' Deselect button, so the column returns to the available list.
                AddHandler PrintedColumnsGrid.UserDeletingRow, AddressOf Me.DGV_ColumnPrinted_UserDeletingRow

                AddHandler ColumnUpButton.Click, AddressOf Me.DGV_ColumnPrinted_RowUp
                AddHandler ColumnDownButton.Click, AddressOf Me.DGV_ColumnPrinted_RowDown

                AddHandler CloseButton.Click, AddressOf Me.Close_Click

                AddHandler SaveButton.Click, AddressOf Me.Profile_Save

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Method for set the local presentation parameter
    ''' </summary>
    Private Function Set_Presentation(Previous As F_Prt, stModule As String) As Boolean

        Try

            ' The title is a format string that receives the module display name in upper case.
            Previous.Text = String.Format(BddMod.oRM.GetString("G_RM_Print_Title_Period"), stModule.ToUpper)
            Previous.ProfileLabel.Text = BddMod.oRM.GetString("G_RM_Theme_Color_Title")
            Previous.AddProfileButton.Text = BddMod.oRM.GetString("G_RM_Theme_Color_TitleInclude")
            Previous.DeleteProfileButton.Text = BddMod.oRM.GetString("G_RM_Theme_Color_HeaderBack")
            Previous.OrientationGroup.Text = BddMod.oRM.GetString("G_RM_Theme_Orientation_Interface")
            Previous.PortraitRadio.Text = BddMod.oRM.GetString("G_RM_Theme_Portrait_Interface")
            Previous.LandscapeRadio.Text = BddMod.oRM.GetString("G_RM_Theme_Landscape_Interface")
            Previous.MarginGroup.Text = BddMod.oRM.GetString("G_RM_Theme_Margin_Interface")
            Previous.LeftMarginLabel.Text = BddMod.oRM.GetString("G_RM_Theme_Left_Interface")
            Previous.RightMarginLabel.Text = BddMod.oRM.GetString("G_RM_Theme_Right_Interface")
            Previous.TopMarginLabel.Text = BddMod.oRM.GetString("G_RM_Theme_Top_Interface")
            Previous.BottomMarginLabel.Text = BddMod.oRM.GetString("G_RM_Theme_Bottom_Interface")
            Previous.ColorGroup.Text = BddMod.oRM.GetString("G_RM_Theme_Color_Interface")
            Previous.L_ColorTitle.Text = BddMod.oRM.GetString("G_RM_Theme_ColorTitle_Interface")
            Previous.HeaderColorLabel.Text = BddMod.oRM.GetString("G_RM_Theme_ColorHeader_Interface")
            Previous.L_ColorHeaderBack.Text = BddMod.oRM.GetString("G_RM_Theme_ColorHeaderBack_Interface")
            Previous.ScalingCheckBox.Text = BddMod.oRM.GetString("G_RM_Theme_Scaling_Interface")
            Previous.PrintedColumnsLabel.Text = BddMod.oRM.GetString("G_RM_Prt_ColumnPrint")

            ' IsRunning is raised around the column header changes so handlers that check it treat
            ' these as code-driven updates.
            IsRunning = True

            Previous.PrintColumnNameColumn.HeaderText = BddMod.oRM.GetString("G_RM_Theme_Column_DGV")
            Previous.PrintContentColumn.HeaderText = BddMod.oRM.GetString("G_RM_Prt_ColumnContent")
            Previous.PrintWidthColumn.HeaderText = BddMod.oRM.GetString("G_RM_Prt_ColumnWidth")

            IsRunning = False
            ' AutoPopDelay is in milliseconds, so each tooltip stays up for 10 seconds.
            Dim oTTBar As New ToolTip
            oTTBar.AutoPopDelay = 10000
            oTTBar.SetToolTip(Previous.SelectColumnButton, BddMod.oRM.GetString("G_RM_Prt_ColumnSelect"))
            oTTBar.SetToolTip(Previous.DeselectColumnButton, BddMod.oRM.GetString("G_RM_Prt_ColumnDeselect"))
            oTTBar.SetToolTip(Previous.ColumnUpButton, BddMod.oRM.GetString("G_RM_Prt_ColumnUp"))
            oTTBar.SetToolTip(Previous.ColumnDownButton, BddMod.oRM.GetString("G_RM_Prt_ColumnDown"))
            Previous.AvailableColumnsLabel.Text = BddMod.oRM.GetString("G_RM_Prt_ColumnAvailable")
            Previous.AvailableColumnNameColumn.HeaderText = BddMod.oRM.GetString("G_RM_Theme_Column_DGV")

            ' The two leading spaces keep the caption clear of the button image set in the other
            ' overload.
            Previous.SaveButton.Text = "  " + BddMod.oRM.GetString("G_RM_Main_Save")
            Previous.CloseButton.Text = "  " + BddMod.oRM.GetString("G_RM_Main_Close")

            Return True
        Catch ex As Exception
            ' On failure IsRunning is lowered again so later user edits are still detected. The
            ' method then returns False, which Open does not check.
            IsRunning = False
        End Try

        Return False

    End Function
    ''' <summary>
    ''' Method for set the local presentation parameter
    ''' </summary>
    Private Function Set_Presentation(Previous As F_Prt) As Boolean

        Try

            'COMMON Parameters
            Previous.Icon = BddMod.oIconLogoGesFine

            'CONTROL
            Previous.ProfileTree.ImageList = BddMod.oIcon.ImageList_generic
            Previous.Font = BddMod.oFontMain
            BddMod.Set_ScalePanel(Previous, Previous.Controls, Nothing)

            ' Sets the splitter at 65 % of the container width. For example, a width of 1000 gives
            ' 1000 / 10 * 6.5 = 650.
            Previous.SplitContainer5.SplitterDistance = CInt((Previous.SplitContainer5.Width / 10) * 6.5)
            BddMod.Set_ScaleDGVColumns(Previous, Previous.PrintedColumnsGrid)
            'SCALE WITH PERSONNAL VARIABLE
            BddMod.Set_ScaleVariableForm(Previous, 970, 500, iLargeMin, iHauteurMin)

            Previous.ProfileLabel.ForeColor = GesFineColor.ColorTextControl
            Previous.OrientationGroup.ForeColor = GesFineColor.ColorTextControl
            Previous.PortraitRadio.ForeColor = SystemColors.ControlText
            Previous.LandscapeRadio.ForeColor = SystemColors.ControlText
            Previous.MarginGroup.ForeColor = GesFineColor.ColorTextControl
            Previous.LeftMarginLabel.ForeColor = SystemColors.ControlText
            Previous.RightMarginLabel.ForeColor = SystemColors.ControlText
            Previous.TopMarginLabel.ForeColor = SystemColors.ControlText
            Previous.BottomMarginLabel.ForeColor = SystemColors.ControlText
            Previous.ColorGroup.ForeColor = GesFineColor.ColorTextControl
            Previous.L_ColorTitle.ForeColor = SystemColors.ControlText
            Previous.HeaderColorLabel.ForeColor = SystemColors.ControlText
            Previous.L_ColorHeaderBack.ForeColor = SystemColors.ControlText
            Previous.PrintedColumnsLabel.ForeColor = GesFineColor.ColorTextControl
            Previous.AvailableColumnsLabel.ForeColor = GesFineColor.ColorTextControl

            'Button with icon
            Previous.AddProfileButton.Image = BddMod.oIcon.ImageList_generic.Images("Img_Generic_Add")
            Previous.DeleteProfileButton.Image = BddMod.oIcon.ImageList_generic.Images("Img_Generic_Delete")
            Previous.SelectColumnButton.Image = BddMod.oIcon.ImageList_nav.Images("Img_Nav_Right")
            Previous.DeselectColumnButton.Image = BddMod.oIcon.ImageList_nav.Images("Img_Nav_Left")
            Previous.ColumnUpButton.Image = BddMod.oIcon.ImageList_nav.Images("Img_Nav_Up")
            Previous.ColumnDownButton.Image = BddMod.oIcon.ImageList_nav.Images("Img_Nav_Down")

            'TYPE CONTROL
            BddMod.Presentation_DGVReadOnly(Previous.AvailableColumnsGrid)
            BddMod.Presentation_DGVWrite(Previous.PrintedColumnsGrid)
            ' Width values are centred in their cells.
            PrintWidthColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Previous.ProfileTree.BackColor = GesFineColor.ColorBack
            Previous.ProfileTree.ForeColor = GesFineColor.ColorText

            Return True
        Catch ex As Exception

        End Try

        Return False

    End Function
    ''' <summary>
    ''' Form Load Before show
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs)
        ' MinimumSize is applied at load time, after Open has already set the same value as the
        ' Size.
        Try
            'SET SCALE FORM WITH PERSONNAL PARAMETER
            Me.MinimumSize = New System.Drawing.Size(iLargeMin, iHauteurMin)

            'Context Help
            Me.HelpProvider.HelpNamespace = MainForm.HelpSupport.HelpNamespace

            ' Clears the status-bar message set at the start of Open.
            BddMod.TSReset(MainForm, MainForm.StatusBar, True)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Method for focus on a control
    ''' </summary>
    Private Sub Set_Focus(sender As Object, e As EventArgs)
        ' Drops TopMost once the dialog is visible, so it came to the front but does not stay
        ' above other windows.
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' Form Closing
    ''' </summary>
    Private Sub Form_Close(sender As Object, e As FormClosingEventArgs)

        ' With pending changes, Yes saves the selected profile, and a failed save cancels the
        ' close. No closes without saving. The parent handling in CloseFormTopMost runs only when
        ' the form really closes.
        Try
            Dim bClose As Boolean = True
            If SaveButton.Enabled AndAlso BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("G_RM_Prt_ClosingQuestion"), BddMod.oRM.GetString("G_RM_Theme_Color_Title"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Lets the message box finish repainting before the save work starts.
                Application.DoEvents()
                If Profile_Save(ProfileTree.SelectedNode) = False Then
                    e.Cancel = True
                    bClose = False
                End If
            End If

            If bClose Then
                BddMod.CloseFormTopMost(sender, oHandleParent, True)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Form Unload otherwise event constraint ...
    ''' </summary>
    Private Sub Form_UnLoad(sender As Object, e As FormClosedEventArgs)

        Try
            BddMod.CloseFormTopMost(sender, oHandleParent, False)

            ' Drops the C_Print table that Open built, so the next Open fills a fresh one through
            ' Get_PrintContentCombo.
            If BddMod.oDataSetMain IsNot Nothing AndAlso BddMod.oDataSetMain.Tables(BddMod.C_Print) IsNot Nothing Then
                BddMod.oDataSetMain.Tables.Remove(BddMod.C_Print)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Load the printing profiles into the tree
    ''' </summary>
    Private Sub Profile_Load(ByVal iIdProfile As Integer)

        ' Rebuilds the tree from the profile table in the shared data set, which must already be
        ' loaded (Open and Profile_Save call PrintingProfiles_LoadData first).
        Try
            ProfileTree.SuspendLayout()
            ProfileTree.BeginUpdate()
            ProfileTree.Nodes.Clear()

            ' Keeps only the rows whose C_Table equals the plug-in name, sorted by profile label.
            ' The tree therefore lists profiles alphabetically.
            Dim oFoundRows() As DataRow = BddMod.oDataSetMain.Tables(BddMod.C_PrtProfile).Select(BddMod.C_Table & "='" & stNamePlugin & "'", BddMod.C_Label)
            Dim oPrintingProfile As New BddMod.PrintingProfile
            Dim oRowChild As DataRow
            For Each oRowChild In oFoundRows

                oPrintingProfile.iIdProfile = CInt(oRowChild.Item(BddMod.C_Id))
                oPrintingProfile.stName = oRowChild.Item(BddMod.C_Label).ToString
                oPrintingProfile.oOrientation = CType(CInt(oRowChild.Item(BddMod.C_Orientation)), BddMod.PrintOrientation)
                oPrintingProfile.oMargins = New System.Drawing.Printing.Margins(CInt(oRowChild.Item(BddMod.C_Left)), CInt(oRowChild.Item(BddMod.C_Right)), CInt(oRowChild.Item(BddMod.C_Top)), CInt(oRowChild.Item(BddMod.C_Bottom)))
                oPrintingProfile.bScaling = CBool(oRowChild.Item(BddMod.C_Scale))
                ' A NULL column list is stored as String.Empty. Profile_Save writes NULL when no
                ' column is printed.
                If oRowChild.Item(BddMod.C_Column) IsNot DBNull.Value Then
                    oPrintingProfile.stColumnsParameters = oRowChild.Item(BddMod.C_Column).ToString
                Else
                    oPrintingProfile.stColumnsParameters = String.Empty
                End If
                ' Colours are stored as ARGB integers. They are read back with Color.FromArgb and
                ' written with Color.ToArgb in Profile_Save.
                oPrintingProfile.oColorTitle = System.Drawing.Color.FromArgb(CInt(oRowChild.Item(BddMod.C_RGBTitle)))
                oPrintingProfile.oColorHeader = System.Drawing.Color.FromArgb(CInt(oRowChild.Item(BddMod.C_RGBHeader)))
                oPrintingProfile.oColorHeaderBack = System.Drawing.Color.FromArgb(CInt(oRowChild.Item(BddMod.C_RGBBack)))

                ' The node key is the profile id as text, so a profile is found again with
                ' Nodes.Item(id.ToString). A node added by Profile_Add has the key "0".
                ProfileTree.Nodes.Add(oPrintingProfile.iIdProfile.ToString, oPrintingProfile.stName, "Img_Truck")
                ProfileTree.Nodes.Item(oPrintingProfile.iIdProfile.ToString).Tag = oPrintingProfile
            Next

            ProfileTree.EndUpdate()

            ' A positive id selects that profile. Without one, the first node is selected. When no
            ' profile exists, the editors are reset and disabled.
            If iIdProfile > 0 Then
                ProfileTree.SelectedNode = ProfileTree.Nodes.Item(iIdProfile.ToString)
                ProfileTree.SelectedNode.EnsureVisible()
                ProfileTree.Select()
            ElseIf ProfileTree.SelectedNode Is Nothing Then
                If ProfileTree.Nodes.Count > 0 Then
                    ProfileTree.SelectedNode = ProfileTree.Nodes(0)
                Else
                    Mode_Write(False)
                End If
            Else
                ProfileTree.SelectedNode.EnsureVisible()
            End If
            ProfileTree.ResumeLayout()

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Save current profile in database (name, orientation, margin, column)
    ''' </summary>
    Private Function Profile_Save(ByRef node As TreeNode) As Boolean
        ' Copies the editors into the profile held in the node's Tag and serialises the printed
        ' rows. It then runs an UPDATE for an existing id or an INSERT for id 0, and reloads the
        ' shared profile data. It returns False only when an exception was caught, which callers
        ' use to cancel closing or switching.
        Try

            BddMod.TSEnter(MainForm, MainForm.StatusBar, BddMod.oRM.GetString("G_RM_TS_Search"), True)

            If node IsNot Nothing Then

                Dim oPrintingProfile As BddMod.PrintingProfile = CType(node.Tag, BddMod.PrintingProfile)
                ' The name comes from the node text, which is where the user edits the profile
                ' name.
                oPrintingProfile.stName = node.Text
                If PortraitRadio.Checked Then
                    oPrintingProfile.oOrientation = BddMod.PrintOrientation.Portrait
                Else
                    oPrintingProfile.oOrientation = BddMod.PrintOrientation.LandScape
                End If
                ' Margin box values are decimals and are converted to whole numbers for the
                ' Margins object and the SQL.
                oPrintingProfile.oMargins = New System.Drawing.Printing.Margins(Convert.ToInt32(LeftMarginBox.Value), Convert.ToInt32(RightMarginBox.Value), Convert.ToInt32(TopMarginBox.Value), Convert.ToInt32(BottomMarginBox.Value))
                oPrintingProfile.bScaling = ScalingCheckBox.Checked
                oPrintingProfile.oColorTitle = TitleColorButton.BackColor
                oPrintingProfile.oColorHeader = Btn_ColorHeader.BackColor
                oPrintingProfile.oColorHeaderBack = HeaderBackColorButton.BackColor

                'Columns parameters: name;sort;content;width separated by |
                Dim stColumnsParameters As String = String.Empty
                ' The sort field is the row's position in the printed grid, so the grid order is
                ' the saved print order.
                Dim iSort As Integer = 0
                Dim oPrintingColumnParameters As BddMod.PrintingColumnParameters
                For Each oRow As DataGridViewRow In PrintedColumnsGrid.Rows
                    oPrintingColumnParameters = CType(oRow.Tag, BddMod.PrintingColumnParameters)
                    stColumnsParameters &= "|" & oPrintingColumnParameters.stNameColumn & ";" & iSort & ";" & oPrintingColumnParameters.oPrintcontent & ";" & oPrintingColumnParameters.iWidth
                    iSort += 1
                Next
                If stColumnsParameters <> String.Empty Then stColumnsParameters = stColumnsParameters.Substring(1)
                oPrintingProfile.stColumnsParameters = stColumnsParameters

                Dim stColumnsParametersSQL As String
                ' An empty column list is saved as SQL NULL instead of an empty quoted string.
                If stColumnsParameters = String.Empty Then
                    stColumnsParametersSQL = BddMod.C_SQLIsNull
                Else
                    stColumnsParametersSQL = BddMod.C_Apos & BddMod.SQLQuoteSecure(stColumnsParameters) & BddMod.C_Apos
                End If

                Dim stSQL As String
                ' Only profiles read from the database have a positive id. A node created by
                ' Profile_Add still has 0 here and is inserted.
                If oPrintingProfile.iIdProfile > 0 Then 'Update
                    stSQL = "UPDATE " & BddMod.C_PrtProfile & " SET " & _
                            BddMod.C_Label & "='" & BddMod.SQLQuoteSecure(node.Text) & "', " & _
                            BddMod.C_Orientation & "=" & oPrintingProfile.oOrientation & ", " & _
                            BddMod.C_Left & "=" & oPrintingProfile.oMargins.Left & ", " & _
                            BddMod.C_Right & "=" & oPrintingProfile.oMargins.Right & ", " & _
                            BddMod.C_Top & "=" & oPrintingProfile.oMargins.Top & ", " & _
                            BddMod.C_Bottom & "=" & oPrintingProfile.oMargins.Bottom & ", " & _
                            BddMod.C_Scale & "=" & BddMod.Get_BoolToSQL(oPrintingProfile.bScaling) & ", " & _
                            BddMod.C_Column & "=" & stColumnsParametersSQL & ", " & _
                            BddMod.C_RGBTitle & "=" & oPrintingProfile.oColorTitle.ToArgb & ", " & _
                            BddMod.C_RGBHeader & "=" & oPrintingProfile.oColorHeader.ToArgb & ", " & _
                            BddMod.C_RGBBack & "=" & oPrintingProfile.oColorHeaderBack.ToArgb & _
                            " WHERE " & BddMod.C_Id & "=" & oPrintingProfile.iIdProfile & ";"
                    ' Text values go through SQLQuoteSecure. Numbers, the enum value and the ARGB
                    ' colours are concatenated directly into the statement.
                    Dim stError As String = String.Empty
                    BddMod.ExecuteSQLNonQuery(stSQL, BddMod.oConnection, True, True, True, Nothing, stError)
                Else 'Insert
                    stSQL = "INSERT INTO " & BddMod.C_PrtProfile & " ( " & BddMod.C_Table & ", " & BddMod.C_Label & ", " & _
                                BddMod.C_Orientation & ", " & _
                                BddMod.C_Left & ", " & _
                                BddMod.C_Right & ", " & _
                                BddMod.C_Top & ", " & _
                                BddMod.C_Bottom & ", " & _
                                BddMod.C_Scale & ", " & _
                                BddMod.C_Column & ", " & _
                                BddMod.C_RGBTitle & ", " & _
                                BddMod.C_RGBHeader & ", " & _
                                BddMod.C_RGBBack & ") VALUES ('" & BddMod.SQLQuoteSecure(stNamePlugin) & "', '" & BddMod.SQLQuoteSecure(node.Text) & "', " & _
                                oPrintingProfile.oOrientation & ", " & oPrintingProfile.oMargins.Left & ", " & oPrintingProfile.oMargins.Right & ", " & oPrintingProfile.oMargins.Top & ", " & oPrintingProfile.oMargins.Bottom & ", " & _
                                BddMod.Get_BoolToSQL(oPrintingProfile.bScaling) & ", " & _
                                stColumnsParametersSQL & ", " & oPrintingProfile.oColorTitle.ToArgb & ", " & oPrintingProfile.oColorHeader.ToArgb & ", " & oPrintingProfile.oColorHeaderBack.ToArgb & ");"
                    ' The insert stores the plug-in name in C_Table so Profile_Load finds the new
                    ' row for this plug-in.
                    Dim stError As String = String.Empty
                    BddMod.ExecuteSQLNonQuery(stSQL, BddMod.oConnection, True, True, True, Nothing, stError)
                    ' The new id is taken as the highest id in the profile table. It is kept so
                    ' later saves of the same node run an UPDATE instead of a second INSERT.
                    Dim iIdLink As Integer = BddMod.Get_IdMaxTableNoInDataset(BddMod.C_Id, Nothing, Nothing, BddMod.C_PrtProfile, BddMod.oConnection, BddMod.oDataSetMain)
                    oPrintingProfile.iIdProfile = iIdLink
                End If

                ' The updated profile, including any new id, is written back to the node so the
                ' next selection or save reads these values.
                node.Tag = oPrintingProfile
            End If

            'UI
            Set_LayoutSave(False)
            'SQLITE
            BddMod.PrintingProfiles_LoadData()

            ' By now Save is disabled again and the shared profile data has been reloaded from the
            ' database.
            BddMod.TSReset(MainForm, MainForm.StatusBar, True)

            Return True

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' mode_write in the form
    ''' </summary>
    Private Sub Mode_Write(ByVal bEnable As Boolean)
        ' Switches every editor on or off together. Disabling first resets the editors to defaults
        ' and clears both grids. In both directions, Save ends disabled.
        Try

            If Not bEnable Then
                Profile_AddReset(True)
            End If

            OrientationGroup.Enabled = bEnable
            MarginGroup.Enabled = bEnable
            ScalingCheckBox.Enabled = bEnable
            ColorGroup.Enabled = bEnable
            SelectColumnButton.Enabled = bEnable
            DeselectColumnButton.Enabled = bEnable
            ColumnUpButton.Enabled = bEnable
            ColumnDownButton.Enabled = bEnable
            PrintedColumnsGrid.Enabled = bEnable
            AvailableColumnsGrid.Enabled = bEnable

            Set_LayoutSave(False)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Puts default values into the editors: left and top margins 15, right and bottom 10,
    ''' landscape, no scaling, and the default print colours. IsRunning keeps these changes from
    ''' enabling Save. Grids are cleared only when bDGVReset is True.
    ''' </summary>
    Private Sub Profile_AddReset(ByVal bDGVReset As Boolean)

        Try
            IsRunning = True
            LeftMarginBox.Value = 15
            TopMarginBox.Value = 15
            RightMarginBox.Value = 10
            BottomMarginBox.Value = 10

            LandscapeRadio.Checked = True
            ScalingCheckBox.Checked = False

            TitleColorButton.BackColor = BddMod.oPrintColorTitle
            Btn_ColorHeader.BackColor = BddMod.oPrintColorHeader
            HeaderBackColorButton.BackColor = BddMod.oPrintColorHeaderBack

            If bDGVReset Then
                PrintedColumnsGrid.Rows.Clear()
                AvailableColumnsGrid.Rows.Clear()
            End If

            IsRunning = False
        Catch ex As Exception
            IsRunning = False
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Save and Add are mutually exclusive, so a new profile cannot be added while changes are
    ''' pending.
    ''' </summary>
    Private Sub Set_LayoutSave(ByVal bEnable As Boolean)
        SaveButton.Enabled = bEnable
        AddProfileButton.Enabled = Not bEnable
    End Sub
    ''' <summary>
    ''' Update columns available in the dgv
    ''' </summary>
    Private Sub DGV_ColumnAvailable_UpdateRow()
        Try
            'load unselected COLUMN in the Printed view
            AvailableColumnsGrid.Rows.Clear()

            'Get column printed
            Dim iColByIdSort(-1) As Integer
            Dim j As Integer = 0
            Dim oRow As DataGridViewRow
            For Each oRow In PrintedColumnsGrid.Rows
                ' The array grows by one per printed row and is sorted so BinarySearch can test
                ' membership. A negative result means absent. Example: printed indexes 5 and 2
                ' sort to {2, 5}, so column 3 is offered and column 5 is not.
                ReDim Preserve iColByIdSort(j)
                iColByIdSort(j) = CInt(oRow.Cells(PrintIndexColumn.Name).Value)
                j += 1
            Next

            'sort
            Array.Sort(iColByIdSort)

            If oListColumnsSelected IsNot Nothing AndAlso oListColumnsSelected.Count > 0 Then
                Dim stQuery As String
                AvailableColumnsGrid.SuspendLayout()
                For i As Integer = 0 To oListColumnsSelected.Count - 1
                    If oListColumnsSelected(i).Visible AndAlso Array.BinarySearch(iColByIdSort, oListColumnsSelected(i).Index) < 0 Then
                        ' A tooltip, with its line breaks replaced by a space, takes precedence
                        ' over the header text. Columns with neither are not offered.
                        If oListColumnsSelected(i).ToolTipText <> String.Empty Then 'needed cause name storage with environment.new lines
                            stQuery = oListColumnsSelected(i).ToolTipText.Replace(Environment.NewLine, BddMod.SpaceEx(1))
                        Else
                            stQuery = oListColumnsSelected(i).HeaderText
                        End If

                        If stQuery <> String.Empty Then
                            ' Each available row holds the display text and the caller column
                            ' Index, which Column_Select reads back.
                            AvailableColumnsGrid.Rows.Add(stQuery, oListColumnsSelected(i).Index)
                        End If
                    End If
                Next
                AvailableColumnsGrid.ResumeLayout()
                BddMod.DGV_RowDefaultDeselect(AvailableColumnsGrid)
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' change Profile
    ''' </summary>
    Private Sub TV_Prt_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        ' Fills the editors with IsRunning raised, then rebuilds the printed rows from the saved
        ' column list. Entries naming columns that no longer exist are dropped, and hidden columns
        ' are shown read-only. The available list is refreshed and the editors enabled;
        ' Mode_Write(True) also leaves Save disabled.
        Try
            Dim oPrintingProfile As BddMod.PrintingProfile = CType(e.Node.Tag, BddMod.PrintingProfile)

            ' Name editing is allowed once a profile is selected.
            ProfileTree.LabelEdit = True
            e.Node.SelectedImageKey = "Img_Truck"

            IsRunning = True
            If oPrintingProfile.oOrientation = BddMod.PrintOrientation.Portrait Then
                PortraitRadio.Checked = True
            Else
                LandscapeRadio.Checked = True
            End If
            ' A profile created by Profile_Add has no Margins yet, so the margin boxes keep their
            ' current values.
            If oPrintingProfile.oMargins IsNot Nothing Then
                LeftMarginBox.Value = oPrintingProfile.oMargins.Left
                RightMarginBox.Value = oPrintingProfile.oMargins.Right
                TopMarginBox.Value = oPrintingProfile.oMargins.Top
                BottomMarginBox.Value = oPrintingProfile.oMargins.Bottom
            End If
            ScalingCheckBox.Checked = oPrintingProfile.bScaling

            TitleColorButton.BackColor = oPrintingProfile.oColorTitle
            Btn_ColorHeader.BackColor = oPrintingProfile.oColorHeader
            HeaderBackColorButton.BackColor = oPrintingProfile.oColorHeaderBack
            IsRunning = False

            ' Collects the names of visible columns that have a header or tooltip and sorts them.
            ' BinarySearch below then tells whether a saved column can still be printed.
            Dim stColumnsSort(-1) As String
            Dim i As Integer = 0
            For Each oDGVColumn As DataGridViewColumn In oListColumnsSelected
                If oDGVColumn.Visible Then
                    If oDGVColumn.HeaderText <> String.Empty OrElse oDGVColumn.ToolTipText <> String.Empty Then
                        ReDim Preserve stColumnsSort(i)
                        stColumnsSort(i) = oDGVColumn.Name
                        i += 1
                    End If
                End If
            Next
            Array.Sort(stColumnsSort)

            'printing only available column
            PrintedColumnsGrid.Rows.Clear()
            If oPrintingProfile.stColumnsParameters IsNot Nothing Then
                ' The list is keyed by the saved sort field, so rows are added in ascending print
                ' order. A repeated sort value makes SortedList.Add throw, and loading stops in
                ' the catch below.
                Dim oSL As SortedList = New SortedList  'key is the order of the dgv, value the parameters of the column
                Dim stArraySplitParent() As String = oPrintingProfile.stColumnsParameters.Split("|"c)
                Dim stArraySplitChild() As String
                Dim oPrintingColumnParameters As BddMod.PrintingColumnParameters
                Dim iColSortDataFound As Integer
                For j As Integer = 0 To stArraySplitParent.Length - 1
                    stArraySplitChild = stArraySplitParent(j).Split(";"c)
                    ' Only entries with 3 or 4 fields whose name still exists in the caller's
                    ' collection are kept. The name indexer returns Nothing for an unknown name,
                    ' and such entries disappear at the next save.
                    If stArraySplitChild.Length >= 3 AndAlso stArraySplitChild.Length <= 4 AndAlso oListColumnsSelected(stArraySplitChild(0)) IsNot Nothing Then
                        iColSortDataFound = Array.BinarySearch(stColumnsSort, stArraySplitChild(0))
                        oPrintingColumnParameters.iIndexAvailable = oListColumnsSelected(stArraySplitChild(0)).Index
                        If oListColumnsSelected(stArraySplitChild(0)).ToolTipText <> String.Empty Then
                            oPrintingColumnParameters.stNameDisplay = oListColumnsSelected(stArraySplitChild(0)).ToolTipText.Replace(Environment.NewLine, BddMod.SpaceEx(1))
                        Else
                            oPrintingColumnParameters.stNameDisplay = oListColumnsSelected(stArraySplitChild(0)).HeaderText
                        End If
                        oPrintingColumnParameters.stNameColumn = stArraySplitChild(0)
                        oPrintingColumnParameters.oPrintcontent = CType(CInt(stArraySplitChild(2)), BddMod.PrintContent)
                        ' A column that still exists but is hidden or unnamed stays in the list,
                        ' marked disabled.
                        If iColSortDataFound >= 0 Then
                            oPrintingColumnParameters.bEnable = True
                        Else
                            oPrintingColumnParameters.bEnable = False
                        End If
                        ' The width is used only when a fourth, positive field exists.
                        ' "Amount;1;2;30" gives 30. "Date;0;1" or a width of 0 gives 0, shown as
                        ' an empty cell.
                        If stArraySplitChild.Length = 4 AndAlso CInt(stArraySplitChild(3)) > 0 Then
                            oPrintingColumnParameters.iWidth = CInt(stArraySplitChild(3))
                        Else
                            oPrintingColumnParameters.iWidth = 0
                        End If
                        oSL.Add(CInt(stArraySplitChild(1)), oPrintingColumnParameters)
                    End If
                Next

                'SORT BY INDEX
                PrintedColumnsGrid.SuspendLayout()
                Dim stWidth As String
                For k As Integer = 0 To oSL.Count - 1
                    oPrintingColumnParameters = CType(oSL.GetByIndex(k), BddMod.PrintingColumnParameters)
                    If oPrintingColumnParameters.iWidth > 0 Then
                        stWidth = oPrintingColumnParameters.iWidth.ToString
                    Else
                        stWidth = String.Empty
                    End If
                    ' The grid was cleared before this loop and rows are appended in order, so
                    ' Rows(k) is the row just added. The content goes in as text, matching the
                    ' combo's value member.
                    PrintedColumnsGrid.Rows.Add(oPrintingColumnParameters.stNameDisplay, CInt(oPrintingColumnParameters.oPrintcontent).ToString, stWidth, oPrintingColumnParameters.iIndexAvailable)
                    PrintedColumnsGrid.Rows(k).Tag = oPrintingColumnParameters
                    If oPrintingColumnParameters.bEnable = False Then
                        ' For a disabled column, the combo cell is replaced by a text cell holding
                        ' the label the combo displayed. IsRunning hides that assignment from the
                        ' change handler. The row is then made read-only and dimmed.
                        Dim stComboChooseOnePrintContent As String = CType(PrintedColumnsGrid.Rows(k).Cells(PrintContentColumn.Index), DataGridViewComboBoxCell).FormattedValue.ToString
                        Dim oNewCellContent As DataGridViewTextBoxCell = New DataGridViewTextBoxCell
                        PrintedColumnsGrid.Rows(k).Cells(PrintContentColumn.Index) = oNewCellContent
                        IsRunning = True
                        oNewCellContent.Value = stComboChooseOnePrintContent
                        IsRunning = False
                        PrintedColumnsGrid.Rows(k).ReadOnly = True
                        PrintedColumnsGrid.Rows(k).DefaultCellStyle.ForeColor = GesFineColor.ColorTextValueDark
                    End If
                Next

                PrintedColumnsGrid.ResumeLayout()
                oSL = Nothing
                BddMod.DGV_RowDefaultDeselect(PrintedColumnsGrid)
            End If

            ' The available list is rebuilt after the printed rows exist, because it excludes
            ' their indexes.
            DGV_ColumnAvailable_UpdateRow()

            BddMod.Presentation_DGVReadOnly(AvailableColumnsGrid)
            Mode_Write(True)
        Catch ex As Exception
            IsRunning = False
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' can change Profile if the current one is saved or abandoned
    ''' </summary>
    Private Sub TV_Prt_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)

        ' With pending changes, Yes saves the current profile and cancels the switch if the save
        ' fails. No discards the changes: a never-saved profile (id 0) is removed, and an existing
        ' one gets its stored name back. The editors are refilled by TV_Prt_AfterSelect for the
        ' new node.
        Try

            If SaveButton.Enabled Then
                If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("G_RM_Prt_ClosingQuestion"), BddMod.oRM.GetString("G_RM_Theme_Color_Title"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Application.DoEvents()
                    If Profile_Save(ProfileTree.SelectedNode) = False Then
                        e.Cancel = True
                    End If
                Else
                    Dim oPrintingProfile As BddMod.PrintingProfile = CType(ProfileTree.SelectedNode.Tag, BddMod.PrintingProfile)
                    If oPrintingProfile.iIdProfile = 0 Then
                        ' Save is disabled before the unsaved node is removed, so its discarded
                        ' edits no longer count as pending.
                        Set_LayoutSave(False)
                        ProfileTree.SelectedNode.Remove()
                    Else
                        ProfileTree.SelectedNode.Text = oPrintingProfile.stName
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' check modify
    ''' </summary>
    Private Sub TV_Prt_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        Try

            ' In Visual Basic, Nothing compares equal to String.Empty, so this branch covers both
            ' an emptied label and an edit ended without a change. A new, still nameless node is
            ' dropped with the editors reset; a named node keeps its text.
            If e.Label = String.Empty Then
                If e.Node.Text = String.Empty Then
                    Mode_Write(False)
                    e.Node.Remove()
                Else
                    e.CancelEdit = True
                End If
            Else
                Dim bOK As Boolean = True
                For Each node As TreeNode In ProfileTree.Nodes
                    ' Rejects a label that matches any node's text ignoring case, unless it equals
                    ' the name before editing. Example: with "Monthly" present, typing "monthly"
                    ' on another node is refused, but renaming "Monthly" itself to "MONTHLY" is
                    ' accepted.
                    If String.Compare(node.Text, e.Label, True) = 0 AndAlso String.Compare(e.Label, stNamePrevious, True) <> 0 AndAlso e.Node.Name <> String.Empty Then
                        bOK = False
                        Exit For
                    End If
                Next
                If bOK = False Then
                    BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("G_RM_Theme_FindHistoryExist"), BddMod.C_Apos & e.Label & BddMod.C_Apos & BddMod.SpaceEx(1)), BddMod.oRM.GetString("G_RM_Theme_Color_Title"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If e.Node.Text = String.Empty Then
                        Mode_Write(False)
                        e.Node.Remove()
                    Else
                        e.CancelEdit = True
                    End If
                Else
                    ' An accepted name counts as a pending change. The new text reaches the
                    ' database when Profile_Save reads the node text.
                    Set_LayoutSave(True)
                End If
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Memorize profileName to check if the user modify it
    ''' </summary>
    Private Sub TV_Prt_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        stNamePrevious = e.Node.Text
    End Sub
    ''' <summary>
    ''' reset focus
    ''' </summary>
    Private Sub Set_LayoutSave(ByVal sender As Object, ByVal e As EventArgs)
        ' Focus goes back to the tree only when no label is being edited, so a rename in progress
        ' is left alone.
        Try
            If ProfileTree.SelectedNode IsNot Nothing AndAlso ProfileTree.SelectedNode.IsEditing = False Then
                ProfileTree.Focus()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Add profile
    ''' </summary>
    Private Sub Profile_Add(ByVal sender As Object, ByVal e As EventArgs)

        ' Appends a node keyed "0" with an empty name and a fresh profile, then starts editing its
        ' label. Selecting it first raises TV_Prt_BeforeSelect and TV_Prt_AfterSelect. The
        ' defaults are then applied and Save enabled, after AfterSelect has disabled it. Leaving
        ' the name empty removes the node in TV_Prt_AfterLabelEdit.
        Try

            Dim bPass As Boolean = True
            If ProfileTree.SelectedNode IsNot Nothing AndAlso ProfileTree.SelectedNode.IsEditing Then
                bPass = False
            End If

            If bPass = True Then
                Dim oPrintingProfile As New BddMod.PrintingProfile
                ' The Add button is disabled while changes are pending, so this path starts only
                ' when the previous profile has no unsaved edits.
                ProfileTree.Nodes.Add(0.ToString, String.Empty, "Img_Truck")   'Key of the New node to 0
                ProfileTree.Nodes(ProfileTree.Nodes.Count - 1).Tag = oPrintingProfile
                ProfileTree.SelectedNode = ProfileTree.Nodes(ProfileTree.Nodes.Count - 1)
                ProfileTree.SelectedNode.EnsureVisible()
                ProfileTree.SelectedNode.BeginEdit()
                Profile_AddReset(False)
                Set_LayoutSave(True)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Delete profile
    ''' </summary>
    Private Sub Profile_DeleteAsk(ByVal sender As Object, ByVal e As EventArgs)
        ' The confirmation defaults to No. After the row is deleted by id and the shared data
        ' reloaded, the node is removed. If no node is then selected, the first one is chosen, or
        ' the editors are disabled when the tree is empty.
        Try

            If ProfileTree.SelectedNode IsNot Nothing AndAlso ProfileTree.SelectedNode.IsEditing = False AndAlso BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("G_RM_MsgBox_DeleteQuestion"), ProfileTree.SelectedNode.Text.ToUpper), BddMod.oRM.GetString("G_RM_Theme_Color_Title"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Application.DoEvents()
                BddMod.TSEnter(MainForm, MainForm.StatusBar, BddMod.oRM.GetString("G_RM_TS_Search"), True)
                Dim stSQL As String

                Dim oPrintingProfile As BddMod.PrintingProfile = CType(ProfileTree.SelectedNode.Tag, BddMod.PrintingProfile)
                stSQL = "DELETE FROM " & BddMod.C_PrtProfile & " WHERE " & BddMod.C_Id & "=" & oPrintingProfile.iIdProfile & ";"
                Dim stError As String = String.Empty
                BddMod.ExecuteSQLNonQuery(stSQL, BddMod.oConnection, True, True, True, Nothing, stError)

                BddMod.PrintingProfiles_LoadData()

                Set_LayoutSave(False)
                ProfileTree.SelectedNode.Remove()

                If ProfileTree.SelectedNode Is Nothing Then
                    If ProfileTree.Nodes.Count > 0 Then
                        ProfileTree.SelectedNode = ProfileTree.Nodes(0)
                    Else
                        Mode_Write(False)
                    End If
                Else
                    ProfileTree.SelectedNode.EnsureVisible()
                End If

                BddMod.TSReset(MainForm, MainForm.StatusBar, True)
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub RB_Orientation_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Both radio buttons raise this handler on every switch. IsRunning and Enabled keep loads,
        ' resets and disabled editors from counting as user edits.
        If IsRunning = False AndAlso CType(sender, RadioButton).Enabled Then
            Set_LayoutSave(True)
        End If
    End Sub
    ''' <summary>
    ''' Save if necessary
    ''' </summary>
    Private Sub NUD_Left_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The same guard is used by each margin and scaling handler below: only a user change to
        ' an enabled control enables Save.
        If IsRunning = False AndAlso LeftMarginBox.Enabled Then
            Set_LayoutSave(True)
        End If
    End Sub
    Private Sub NUD_Right_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If IsRunning = False AndAlso RightMarginBox.Enabled Then
            Set_LayoutSave(True)
        End If
    End Sub
    Private Sub NUD_Top_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If IsRunning = False AndAlso TopMarginBox.Enabled Then
            Set_LayoutSave(True)
        End If
    End Sub
    Private Sub NUD_Bottom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If IsRunning = False AndAlso BottomMarginBox.Enabled Then
            Set_LayoutSave(True)
        End If
    End Sub
    Private Sub CB_Scaling_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If IsRunning = False AndAlso ScalingCheckBox.Enabled Then
            Set_LayoutSave(True)
        End If
    End Sub
    ''' <summary>
    ''' choose the printing colors
    ''' </summary>
    Private Sub BtnColorTitle_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The button's BackColor is passed ByRef. Visual Basic writes the property back after the
        ' call, so the button shows the chosen colour. Save is enabled even when the dialog is
        ' cancelled.
        Color_Choose(TitleColorButton.BackColor)
        Set_LayoutSave(True)
    End Sub
    Private Sub BtnColorHeader_Click(ByVal sender As Object, ByVal e As EventArgs)
        Color_Choose(Btn_ColorHeader.BackColor)
        Set_LayoutSave(True)
    End Sub
    Private Sub BtnColorHeaderBack_Click(ByVal sender As Object, ByVal e As EventArgs)
        Color_Choose(HeaderBackColorButton.BackColor)
        Set_LayoutSave(True)
    End Sub
    ''' <summary>
    ''' Uses the shared colour dialog, preset with the current colour. The colour changes only when
    ''' the user confirms with OK.
    ''' </summary>
    Private Sub Color_Choose(ByRef oColor As Color)

        Try

            With BddMod.oColorDialog
                .Color = oColor
                .FullOpen = True
                .AnyColor = True
            End With
            If BddMod.oColorDialog.ShowDialog() = DialogResult.OK Then
                Application.DoEvents()
                oColor = BddMod.oColorDialog.Color
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Move the selected available columns in the printed columns
    ''' </summary>
    Private Sub Column_Select()

        ' Moves each selected available column into the printed grid with default settings. A
        ' column whose display name equals the localised duration label gets Duration content; all
        ' others get Text. It then removes the column from the available grid and marks the
        ' profile as changed.
        Try

            Dim iRowResidual As Integer

            If AvailableColumnsGrid.SelectedRows.Count > 0 Then

                For Each oRowSelect As DataGridViewRow In AvailableColumnsGrid.SelectedRows

                    Dim oPrintingColumnParameters As BddMod.PrintingColumnParameters
                    Dim iIndexAvailable As Integer = CInt(oRowSelect.Cells(AvailableColumnIndexColumn.Index).Value)  'index of the available row
                    oPrintingColumnParameters.stNameDisplay = oRowSelect.Cells(AvailableColumnNameColumn.Index).Value.ToString
                    oPrintingColumnParameters.stNameColumn = oListColumnsSelected(CInt(oRowSelect.Cells(AvailableColumnIndexColumn.Index).Value)).Name ' Initial name of the column in the search DGV
                    oPrintingColumnParameters.iIndexAvailable = oListColumnsSelected(CInt(oRowSelect.Cells(AvailableColumnIndexColumn.Index).Value)).Index
                    If oPrintingColumnParameters.stNameDisplay = BddMod.oRM.GetString("G_RM_Log_Duration") Then
                        oPrintingColumnParameters.oPrintcontent = BddMod.PrintContent.Duration
                    Else
                        oPrintingColumnParameters.oPrintcontent = BddMod.PrintContent.Text
                    End If
                    oPrintingColumnParameters.iWidth = 0
                    oPrintingColumnParameters.bEnable = True

                    Dim oRowTemp As New DataGridViewRow
                    oRowTemp.CreateCells(PrintedColumnsGrid)
                    oRowTemp.Cells(PrintColumnNameColumn.Index).Value = oPrintingColumnParameters.stNameDisplay
                    oRowTemp.Cells(PrintContentColumn.Index).Value = CInt(oPrintingColumnParameters.oPrintcontent).ToString
                    oRowTemp.Cells(PrintWidthColumn.Index).Value = String.Empty
                    oRowTemp.Cells(PrintIndexColumn.Index).Value = oPrintingColumnParameters.iIndexAvailable
                    oRowTemp.Tag = oPrintingColumnParameters
                    'INSERT ROW in printing view
                    iRowResidual = 0
                    Dim bRowExify As Boolean = False
                    ' The new row goes before the first printed row with a higher caller index,
                    ' otherwise at the end. Example: printed indexes 1, 4, 7 and a new index 5
                    ' stop the count at 2, so the row is inserted third.
                    For Each oRowChild As DataGridViewRow In PrintedColumnsGrid.Rows
                        If CInt(oRowChild.Cells(PrintIndexColumn.Index).Value) > oPrintingColumnParameters.iIndexAvailable Then
                            bRowExify = True
                        End If
                        If bRowExify Then Exit For
                        iRowResidual += 1
                    Next
                    If bRowExify = False Then iRowResidual = PrintedColumnsGrid.RowCount

                    PrintedColumnsGrid.Rows.Insert(iRowResidual, oRowTemp)
                    ' The inserted row becomes the current and selected row, so the user sees
                    ' where it landed.
                    PrintedColumnsGrid.CurrentCell = PrintedColumnsGrid.Rows(iRowResidual).Cells(0)
                    PrintedColumnsGrid.Rows(iRowResidual).Selected = True

                    'REMOVE ROW in available view
                    AvailableColumnsGrid.Rows.Remove(oRowSelect)
                Next
                ' The available grid's read-only presentation is reapplied after its rows were
                ' removed.
                BddMod.Presentation_DGVReadOnly(AvailableColumnsGrid)
                Set_LayoutSave(True)

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub Btn_ColumnSelect_Click(ByVal sender As Object, ByVal e As EventArgs)
        Column_Select()
    End Sub
    ''' <summary>
    ''' start the drag of the selected available columns
    ''' </summary>
    Private Sub DGV_ColumnAvailable_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Try

            ' A drag starts only when the press lands on a row that is already selected. The drag
            ' data is an empty string because the drop handler reads the selection itself.
            Dim info As DataGridView.HitTestInfo = AvailableColumnsGrid.HitTest(e.X, e.Y)
            If info.RowIndex >= 0 AndAlso AvailableColumnsGrid.Rows(info.RowIndex).Selected Then
                PrintedColumnsGrid.AllowDrop = True
                AvailableColumnsGrid.DoDragDrop(String.Empty, DragDropEffects.Copy)
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub DGV_ColumnPrinted_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        ' Any drag over the printed grid is accepted as a copy.
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub DGV_ColumnPrinted_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        ' The drop moves the selected rows through Column_Select, the same path as the Select
        ' button, and flags the leftover selection to be cleared.
        bDGVDragDropIsNeeded = True
        Column_Select()
    End Sub
    Private Sub DGV_ColumnPrinted_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Runs once after a drop, clearing the selection left in the available grid, then resets
        ' the flag.
        If bDGVDragDropIsNeeded = True Then
            BddMod.DGV_RowDefaultDeselect(AvailableColumnsGrid)
            bDGVDragDropIsNeeded = False
        End If
    End Sub
    ''' <summary>
    ''' check modify
    ''' </summary>
    Private Sub DGV_ColumnPrinted_CellChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        Try
            ' Only user edits to the content or width cell are copied into the row's Tag. An empty
            ' width becomes 0, and "25" becomes 25. The settings are changed on a copy taken from
            ' the Tag and written back to it, and Save is enabled.
            If IsRunning = False Then
                If e.ColumnIndex = PrintContentColumn.Index OrElse e.ColumnIndex = PrintWidthColumn.Index Then
                    Dim oPrintingColumnParameters As BddMod.PrintingColumnParameters = CType(PrintedColumnsGrid.Rows(e.RowIndex).Tag, BddMod.PrintingColumnParameters)
                    oPrintingColumnParameters.oPrintcontent = CType(CInt(PrintedColumnsGrid.Rows(e.RowIndex).Cells(PrintContentColumn.Index).Value), BddMod.PrintContent)
                    If PrintedColumnsGrid.Rows(e.RowIndex).Cells(PrintWidthColumn.Index).Value IsNot Nothing AndAlso PrintedColumnsGrid.Rows(e.RowIndex).Cells(PrintWidthColumn.Index).Value.ToString <> String.Empty Then
                        oPrintingColumnParameters.iWidth = CInt(PrintedColumnsGrid.Rows(e.RowIndex).Cells(PrintWidthColumn.Index).Value)
                    Else
                        oPrintingColumnParameters.iWidth = 0
                    End If
                    PrintedColumnsGrid.Rows(e.RowIndex).Tag = oPrintingColumnParameters

                    Set_LayoutSave(True)
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' numeric input in the width column
    ''' </summary>
    Private Sub DGV_ColumnPrinted_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)

        Try
            ' The editing control can be reused between cells, so the key handler is always
            ' detached first. It is re-attached only for column index 2, which the Rows.Add calls
            ' fill with the width. This prevents the handler being attached twice.
            RemoveHandler e.Control.KeyPress, AddressOf TB_Num_KeyEnterToTab
            If PrintedColumnsGrid.CurrentCell.ColumnIndex = 2 Then
                AddHandler e.Control.KeyPress, AddressOf TB_Num_KeyEnterToTab
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ColorTitle", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' KeyPress event of the dgv cell numeric textbox
    ''' </summary>
    Private Sub TB_Num_KeyEnterToTab(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Passes the key event and the text currently being edited to the shared numeric key
        ' handler.
        Dim stContent As String = PrintedColumnsGrid.CurrentCell.GetEditedFormattedValue(PrintedColumnsGrid.CurrentCell.RowIndex, DataGridViewDataErrorContexts.CurrentCellChange).ToString
        BddMod.TB_Num_KeyEnterToTab(e, stContent)
    End Sub
    ''' <summary>
    ''' if we select the combobox column, the drop down list must be extend
    ''' </summary>
    Private Sub DGV_ColumnPrinted_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            ' A click on a content cell starts editing and opens the drop-down at once, so one
            ' click shows the list.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = PrintContentColumn.Index Then
                PrintedColumnsGrid.BeginEdit(False)
                Dim comboBox As ComboBox = CType(PrintedColumnsGrid.EditingControl, ComboBox)
                If comboBox IsNot Nothing Then
                    comboBox.DroppedDown = True
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' remove the selected printed columns
    ''' </summary>
    Private Sub DGV_ColumnAvailable_ResetSelection()

        ' Removes every selected printed row, clears the selection on the current row, and
        ' rebuilds the available list so the removed columns are offered again in the caller's
        ' order.
        Try

            If PrintedColumnsGrid.SelectedRows.Count > 0 Then
                For Each oRowSelect As DataGridViewRow In PrintedColumnsGrid.SelectedRows
                    Dim iIndexAvailable As Integer = CInt(oRowSelect.Cells(PrintIndexColumn.Index).Value)
                    PrintedColumnsGrid.Rows.Remove(oRowSelect)
                Next

                If PrintedColumnsGrid.CurrentRow IsNot Nothing Then
                    PrintedColumnsGrid.CurrentRow.Selected = False
                End If
                DGV_ColumnAvailable_UpdateRow()
                BddMod.Presentation_DGVReadOnly(AvailableColumnsGrid)
                Set_LayoutSave(True)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Btn_ColumnDeselect_Click(ByVal sender As Object, ByVal e As EventArgs)
        DGV_ColumnAvailable_ResetSelection()
    End Sub
    Private Sub DGV_ColumnPrinted_UserDeletingRow(ByVal sender As Object, ByVal e As DataGridViewRowCancelEventArgs)
        ' The grid's own deletion is cancelled because the routine below removes all selected rows
        ' itself and refreshes the available list.
        e.Cancel = True
        DGV_ColumnAvailable_ResetSelection()
    End Sub
    ''' <summary>
    ''' Move up
    ''' </summary>
    Private Sub DGV_ColumnPrinted_RowUp(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A move is attempted only while a profile is selected and not being renamed. Save is
            ' enabled only when the helper reports that rows moved.
            If ProfileTree.SelectedNode IsNot Nothing AndAlso ProfileTree.SelectedNode.IsEditing = False AndAlso BddMod.DGV_RowsMoveUp(PrintedColumnsGrid, True, ProfileTree) Then
                Set_LayoutSave(True)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Move Down
    ''' </summary>
    Private Sub DGV_ColumnPrinted_RowDown(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Same conditions as for moving up, using the helper that moves rows down.
            If ProfileTree.SelectedNode IsNot Nothing AndAlso ProfileTree.SelectedNode.IsEditing = False AndAlso BddMod.DGV_RowsMoveDown(PrintedColumnsGrid, True, ProfileTree) Then
                Set_LayoutSave(True)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Close_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try

            'Lost focus of the dgv-> that is launch cell command... but the notion of layout save condition enable command.. si close event is not instantaneous
            If SaveButton.Enabled Then
                If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("G_RM_Prt_ClosingQuestion"), BddMod.oRM.GetString("G_RM_Theme_Color_Title"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    Application.DoEvents()
                    ' A successful save leaves Save disabled, so Form_Close does not ask again. If
                    ' the save fails, the form stays open.
                    If Profile_Save(ProfileTree.SelectedNode) Then
                        Me.Close()
                    End If
                Else
                    ' Save is disabled before closing, so Form_Close closes without asking a
                    ' second time.
                    Set_LayoutSave(False)
                    Me.Close()
                End If
            Else
                Me.Close()
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "G_RM_MsgBox_Title_Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Profile_Save(ByVal sender As Object, ByVal e As EventArgs)
        ' The Save button handler ignores the result; Profile_Save reports its own errors.
        Profile_Save(ProfileTree.SelectedNode)
    End Sub
End Class
