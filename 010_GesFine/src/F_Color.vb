' Lets the user view and edit the application's colours in a grid, then applies them across the
' program. Open builds the dialog: it wires events, localizes and scales the form, fills the grid
' through Load_Data from the GesFineColor defaults, and shows it modally. Each grid row carries a
' ColorItem in its Tag, and the colour being edited lives only in the style of that row's Display
' cell; clicking that cell opens a colour dialog and may repaint related rows. Import refills the
' grid from an XML list and Export writes the grid to one. OK writes the grid to color.xml beside
' the database, reloads it and refreshes the main form, plugins and selector, while Cancel just
' closes.
Option Explicit On
Option Infer Off

Imports System.IO
Imports GesFineBdd

''' <summary>
''' A modal dialog whose only record of the edited colours is the grid itself: Button_Close_Click
''' and Btn_Export_Click read the rows back from their Tag and Display cell style, and Load_Data
''' rebuilds all rows at once.
''' </summary>
Public Class F_Color

#Region " Attributes - Instance Fields "

    'Form
    Private miWidth_Initial As Integer                                  'Initial form width based on Anchors factor
    Private miHeight_Initial As Integer                                 'Initial form height based on Anchors factor

    'Handle parent
    Public oHandleParent As IntPtr

#End Region

#Region " Open "

    '******************************************************************************
    ''' <summary>
    ''' Form Open Call
    ''' </summary>
    ''' <remarks>Do not use ShowDialog() as Wrapper, else the form ShowDialog updated will create a second instance</remarks>
    Public Overloads Sub Open()
        ' Every setup step and ShowDialog share this one Try, so an exception thrown directly
        ' here, such as from the reflection lines, skips the dialog and only shows the error box.
        ' Set_Localization and Set_Initialize swallow their own errors and return False, and Open
        ' ignores that result, so their failures still let the form open.
        Try

            'Enter in Menu
            BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString("Color"), True)

            'Enable DoubleBuffered on the grid
            Dim _Type As Type = Me.ColorGrid.GetType()
            ' DoubleBuffered is a protected Control property and cannot be set from outside the
            ' grid. Reflection with the Instance and NonPublic flags finds it on the grid's
            ' runtime type and switches it on to reduce redraw flicker. If GetProperty found
            ' nothing, _Prop would be Nothing and SetValue would throw into the Catch below.
            Dim _Prop As Reflection.PropertyInfo = _Type.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            _Prop.SetValue(Me.ColorGrid, True, Nothing)

            'Handle Events
            Set_Handles()

            'Localize Form
            Set_Localization(Me)

            'Initialize Form
            Set_Initialize(Me)

            'Set Size to avoid flick 
            Me.Size = New Size(miWidth_Initial, miHeight_Initial)

            'Presentation
            Presentation_F_Color(Nothing, Nothing)

            'Load Data
            Load_Data(True, Nothing)

            'Give focus to Cancel button
            Me.CancelButton.Select()

            'TopMost Form
            Me.TopMost = True

            'Open Form
            Me.ShowDialog()

        Catch ex As Exception
            ' The message and stack trace go to the shared BddMod.oMsg box. The same pattern ends
            ' every event handler in this class, so an error inside a handler is reported, the
            ' handler returns and the form stays open.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " Set Handles "

    '******************************************************************************
    ''' <summary>
    ''' ' Set All Handles called at Open
    ''' </summary>
    ''' <remarks>All events handles are done here to avoid event fired by assignement to property</remarks>
    Private Sub Set_Handles()
        ' Handlers are attached only while the form's window has not been created, which is the
        ' state during Open before ShowDialog. Once Created is True the block is skipped, so a
        ' repeated call on a shown instance does not attach each handler a second time and make it
        ' fire twice.
        Try
            If Not Me.Created Then
                ' Presentation_F_Color is also called directly from Open, so it runs twice per
                ' opening: once with Nothing arguments before ShowDialog and once more when Load
                ' fires.
                AddHandler Load, AddressOf Presentation_F_Color
                ' Open sets TopMost to True just before ShowDialog, and Set_Topmost clears it once
                ' the window is shown, so the dialog is forced to the front only at its first
                ' display.
                AddHandler Shown, AddressOf Set_Topmost
                AddHandler Resize, AddressOf Presentation_Control
                AddHandler FormClosing, AddressOf Form_FormClosing
                AddHandler FormClosed, AddressOf Form_FormClosed
                ' OK goes through Button_Close_Click, which saves and applies the grid. Cancel
                ' only closes, and because the edited colours exist only in the grid cells, they
                ' are dropped with the form.
                AddHandler OkButton.Click, AddressOf Button_Close_Click
                AddHandler CancelButton.Click, AddressOf Cancel_Click
                AddHandler ImportButton.Click, AddressOf Btn_Import_Click
                AddHandler ExportButton.Click, AddressOf Btn_Export_Click
                ' CellClick edits a colour. MouseEnter and MouseLeave only switch the grid cursor
                ' between Hand and Default over the Display column.
                AddHandler ColorGrid.CellClick, AddressOf DGV_Color_CellClick
                AddHandler ColorGrid.CellMouseEnter, AddressOf DGV_Color_CellMouseEnter
                AddHandler ColorGrid.CellMouseLeave, AddressOf DGV_Color_CellMouseLeave

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " Set Localization "

    '******************************************************************************
    ''' <summary>
    ''' 'Set Localization called at Open
    ''' </summary>
    ''' <remarks>Localize the Form using textkey, use specific key for specific change</remarks>
    Private Function Set_Localization(ByVal oForm As F_Color) As Boolean

        ' Each text comes from BddMod.oRM by key. Any exception ends the function with False and
        ' skips the remaining assignments, so those controls keep whatever text they had before.
        Try

            'Localize Form for Main
            oForm.Text = BddMod.oRM.GetString("gesfine")

            'Localize OK and Cancel
            oForm.OkButton.Text = String.Empty & BddMod.oRM.GetString("OK")
            ' Concatenating with String.Empty turns a Nothing returned by GetString into an empty
            ' string, so these two buttons always receive a String. The other assignments pass the
            ' GetString result through unchanged.
            oForm.CancelButton.Text = String.Empty & BddMod.oRM.GetString("Cancel")

            'Localize Button
            oForm.ImportButton.Text = BddMod.oRM.GetString("Import")
            oForm.ExportButton.Text = BddMod.oRM.GetString("Export")

            'Localize Columns
            oForm.ForeColorColumn.HeaderText = BddMod.oRM.GetString("Kind")
            oForm.DisplayColumn.HeaderText = BddMod.oRM.GetString("Display")

            ' Open discards this result; True only means that every assignment above ran.
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region " Set Initialize "

    '******************************************************************************
    ''' <summary>
    ''' Set Initialization called at Open
    ''' </summary>
    ''' <param name="oForm">the Form itself</param>
    ''' <returns>Initialization = True/False</returns>
    ''' <remarks>Initialization of Form, Application and Data Color</remarks>
    Private Function Set_Initialize(ByVal oForm As F_Color) As Boolean

        ' Runs before Open sets the form Size. Set_ScaleVariableForm here receives 600 and 600
        ' along with the two initial-size fields, which Open then reads for the size and
        ' Presentation_F_Color reads for the minimum size.
        Try

            'Application Icon
            oForm.Icon = BddMod.oIconLogoGesFine

            'Application Font
            oForm.Font = BddMod.oFontMain

            'Scale Panel
            BddMod.Set_ScalePanel(oForm, oForm.Controls, Nothing)

            'Calculate minimum Size
            BddMod.Set_ScaleVariableForm(oForm, 600, 600, miWidth_Initial, miHeight_Initial)

            'High Gesture DGV
            BddMod.Presentation_DGVReadOnly(oForm.ColorGrid)

            'Change Header Design
            oForm.ForeColorColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            'Set Format Column
            oForm.DisplayColumn.DefaultCellStyle.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            ' Reached only when every step ran. As in Set_Localization, a failure returns False
            ' without a message and Open carries on.
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region " Set Topmost at Shown "

    '******************************************************************************
    ''' <summary>
    ''' Set Topmost at Form Shown
    ''' </summary>
    Private Sub Set_Topmost(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Undoes the TopMost = True set in Open, so after its first display the dialog no longer
        ' stays above other windows.
        Me.TopMost = False
    End Sub

#End Region

#Region " Presentation Form "

    '******************************************************************************
    ''' <summary>
    ''' Presentation called at Initial Form and WindowState Maximized/Normal
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Use Presentation for repositioning the control if the clientsize has changed, 
    ''' if Anchor Property is not sufficient</remarks>
    Private Sub Presentation_F_Color(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sets the minimum size from the initial-size fields, so those must already hold their
        ' values from Set_Initialize; both the direct call and the Load call happen after it. The
        ' help namespace is read from the reference XML on each call. The plugin executable in the
        ' application directory is asked, through its P_TBT type, to load the toolstrip
        ' configuration.
        Try

            'Set Dimension Minimum
            Me.MinimumSize = New Size(Me.miWidth_Initial, Me.miHeight_Initial)

            'Set Help Namespace has been changed
            Me.HelpSource.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "HelpNamespace", String.Empty)

            'Load Toolstrip Buttons Status 
            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(ProjectServices.GetApplication().Info.DirectoryPath, "Plugin.exe"),
                                    "GesFine.P_TBT",
                                    "Load_ToolStrip_ConfigData",
                                    {True})

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " Presentation Control "

    '******************************************************************************
    ''' <summary>
    ''' Presentation called when one or more Form Control must be re-positioned
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Presentation_Control(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim miWidthButton As Integer

        Try
            'Adjust Button width
            miWidthButton = CInt((Me.KindPanel.Size.Width - Me.KindPanel.Padding.Left - CInt(20 * Me.CurrentAutoScaleDimensions.Width / 6)) / 2)
            ' Width = (panel width − left padding − 20 scaled by
            ' CurrentAutoScaleDimensions.Width/6) / 2, shared by both buttons. Example: width 401,
            ' padding 10 and scale width 6 give a gap of 20, so (401 − 10 − 20) / 2 = 185.5, which
            ' CInt rounds to even, 186. At scale width 12 the gap is 40, and 175.5 becomes 176.
            Me.ExportButton.Width = miWidthButton
            Me.ImportButton.Width = miWidthButton

            'Adjust Button height
            Me.ExportButton.Height = Me.KindPanel.ClientSize.Height - Me.KindPanel.Margin.Top - Me.KindPanel.Margin.Bottom
            ' Both buttons take the panel's client height minus the panel's own top and bottom
            ' Margin. Example: client height 40 with margins 3 and 3 gives 34.
            Me.ImportButton.Height = Me.KindPanel.ClientSize.Height - Me.KindPanel.Margin.Top - Me.KindPanel.Margin.Bottom

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " Form Closing "

    '******************************************************************************
    ''' <summary>
    ''' Form Closing Call
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Reset Form Variables of Handle and TopMost</remarks>
    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' Runs before the window closes and passes oHandleParent, which nothing in this class
        ' assigns, with True. Form_FormClosed makes the same call with False after closing, so
        ' BddMod.CloseFormTopMost is called once in each phase of every close, whether OK or
        ' Cancel started it.
        BddMod.CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        BddMod.CloseFormTopMost(sender, oHandleParent, False)

    End Sub

#End Region

#Region " Load Data "

    '******************************************************************************
    ''' <summary>
    ''' Load Data
    ''' </summary>
    ''' <remarks>Fill the Color Items and the Grid, from default colors or from a SortedList
    ''' </remarks>
    Private Sub Load_Data(ByVal bReset As Boolean, ByVal oSortedList As SortedList)
        ' Indices 0 to 57 hold exactly the 58 items filled below. Adding an item means enlarging
        ' this bound; otherwise the extra assignment throws IndexOutOfRangeException into the
        ' Catch, and the grid keeps its previous rows because Rows.Clear only runs after the array
        ' is complete.
        Dim oColorItemArray(57) As BddMod.ColorItem
        ' One working variable is reused for every item, and each block sets only the fields that
        ' change, so any field left unset keeps the value from the block before. Text items
        ' therefore show whatever BackColor the last background item before them left, which is
        ' how each text row appears on its own background.
        Dim oColorItem As BddMod.ColorItem
        Dim iCount As Integer

        Try

            'ListBox Color 58 Items
            '----------------------------------------------------------------------

            'c_No Use 1 Title
            iCount = 0
            ' Item 1 opens the theme text group and sets the fields that the following items
            ' inherit: nature c_Theme, type c_Text and text kind c_Second.
            oColorItem.stKey = "c_No Use 1 Title"
            oColorItem.stRMKey = "No Use 1 Title"
            oColorItem.oColorNature = BddMod.ColorNature.c_Theme
            oColorItem.oColorType = BddMod.ColorType.c_Text
            oColorItem.oColorText = BddMod.ColorTextType.c_Second
            ' With bReset True, the built-in GesFineColor values are used and oSortedList is never
            ' touched, which is why Open passes Nothing. With False, every colour is looked up in
            ' oSortedList, which must then not be Nothing, and falls back to the same built-in
            ' value when its key is absent.
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextTitle
                oColorItem.BackColor = GesFineColor.ColorBackDark
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextTitle)
                ' The titles' background is not stored under a title key. It is read from the
                ' separator entry, key 21, so rows 1 and 2 show the separator background, the same
                ' link DGV_Color_CellClick keeps when key 21 is edited.
                oColorItem.BackColor = Get_ColorSortedList("c_No Use 21 Separator - Empty Row", oSortedList, GesFineColor.ColorBackDark)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 2 Title Selected
            iCount = iCount + 1
            ' Only the key, resource key and ForeColor change. Nature c_Theme, type c_Text, kind
            ' c_Second and the title background carry over from item 1.
            oColorItem.stKey = "c_No Use 2 Title Selected"
            oColorItem.stRMKey = "No Use 2 Title Selected"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextTitleSelect
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextTitleSelect)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 3 Line
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 3 Line"
            oColorItem.stRMKey = "No Use 3 Line"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorText
                oColorItem.BackColor = GesFineColor.ColorBack
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorText)
                ' Items 3 to 14 keep this background, taken from the read-only line entry, key 20.
                ' Editing that entry in the grid repaints them.
                oColorItem.BackColor = Get_ColorSortedList("c_No Use 20 Line Readonly", oSortedList, GesFineColor.ColorBack)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 4 Line Selected
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 4 Line Selected"
            oColorItem.stRMKey = "No Use 4 Line Selected"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextSelect
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextSelect)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 5 Line Debit
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 5 Line Debit"
            oColorItem.stRMKey = "No Use 5 Line Debit"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextDebit
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextDebit)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 6 Line Credit
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 6 Line Credit"
            oColorItem.stRMKey = "No Use 6 Line Credit"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextCredit
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextCredit)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 7 Line Negative
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 7 Line Negative"
            oColorItem.stRMKey = "No Use 7 Line Negative"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextValue
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextValue)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 8 Group Negative Selected
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 8 Group Negative Selected"
            oColorItem.stRMKey = "No Use 8 Group Negative Selected"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextValueDark
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextValueDark)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 9 Line Zero
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 9 Line Zero"
            oColorItem.stRMKey = "No Use 9 Line Zero"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextZero
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextZero)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 10 Line Alert
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 10 Line Alert"
            oColorItem.stRMKey = "No Use 10 Line Alert"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextAlert
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextAlert)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 11 Line Control
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 11 Line Control"
            oColorItem.stRMKey = "No Use 11 Line Control"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorTextControl
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorTextControl)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 12 Link
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 12 Link"
            oColorItem.stRMKey = "No Use 12 Link"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorLink
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorLink)
            End If
            ' NewLine True makes the row loop below insert a separator row before this item. It is
            ' set back to False on the next item; otherwise the variable would carry True forward
            ' and put a separator before every later row.
            oColorItem.NewLine = True                                    'New Kind Color
            oColorItemArray(iCount) = oColorItem

            'c_No Use 13 Link Visited
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 13 Link Visited"
            oColorItem.stRMKey = "No Use 13 Link Visited"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorLinkVisited
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorLinkVisited)
            End If
            oColorItem.NewLine = False
            oColorItemArray(iCount) = oColorItem

            'c_No Use 14 Link Active
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 14 Link Active"
            oColorItem.stRMKey = "No Use 14 Link Active"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorLinkActive
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorLinkActive)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 20 Line Readonly
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 20 Line Readonly"
            oColorItem.stRMKey = "No Use 20 Line Readonly"
            ' The background group starts here. Nature stays c_Theme, but the type becomes c_Back
            ' and the text kind c_None, so no suffix is shown and the saved value is read from
            ' BackColor.
            oColorItem.oColorNature = BddMod.ColorNature.c_Theme
            oColorItem.oColorType = BddMod.ColorType.c_Back
            oColorItem.oColorText = BddMod.ColorTextType.c_None
            ' Nothing assigned to a Color gives its default, Color.Empty. The later background
            ' items of this group keep it, so their Display cell has no fore colour of its own.
            oColorItem.ForeColor = Nothing
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBack
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBack)
            End If
            oColorItem.NewLine = True                                   'New Kind Color
            oColorItemArray(iCount) = oColorItem

            'c_No Use 21 Separator - Empty Row
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 21 Separator - Empty Row"
            oColorItem.stRMKey = "No Use 21 Separator - Empty Row"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackDark
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackDark)
            End If
            oColorItem.NewLine = False
            oColorItemArray(iCount) = oColorItem

            'c_No Use 22 Holder Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 22 Holder Header"
            oColorItem.stRMKey = "No Use 22 Holder Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackHolder
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackHolder)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 23 Account Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 23 Account Header"
            oColorItem.stRMKey = "No Use 23 Account Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackAccount
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackAccount)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 24 ThirdParty Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 24 ThirdParty Header"
            oColorItem.stRMKey = "No Use 24 ThirdParty Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackThirdParty
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackThirdParty)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 25 Categorie Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 25 Categorie Header"
            oColorItem.stRMKey = "No Use 25 Categorie Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackCategory
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackCategory)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 26 Marker Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 26 Marker Header"
            oColorItem.stRMKey = "No Use 26 Marker Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackMarker
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackMarker)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 27 Security Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 27 Security Header"
            oColorItem.stRMKey = "No Use 27 Security Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackSecurity
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackSecurity)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 28 Classification Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 28 Classification Header"
            oColorItem.stRMKey = "No Use 28 Classification Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackClassification
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackClassification)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 29 Currency Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 29 Currency Header"
            oColorItem.stRMKey = "No Use 29 Currency Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackCurrency
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackCurrency)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 30 Loan Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 30 Loan Header"
            oColorItem.stRMKey = "No Use 30 Loan Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackLoan
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackLoan)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 31 Alert Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 31 Alert Header"
            oColorItem.stRMKey = "No Use 31 Alert Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackAlert
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackAlert)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 32 EventNote Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 32 EventNote Header"
            oColorItem.stRMKey = "No Use 32 EventNote Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackEventNote
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackEventNote)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 33 Bookmark Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 33 Bookmark Header"
            oColorItem.stRMKey = "No Use 33 Bookmark Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackBookmark
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackBookmark)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 34 Flash Header
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 34 Flash Header"
            oColorItem.stRMKey = "No Use 34 Flash Header"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackFlash
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackFlash)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 35 RowAlter
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 35 RowAlter"
            oColorItem.stRMKey = "No Use 35 RowAlter"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackAlterRow
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackAlterRow)
            End If
            oColorItem.NewLine = True                                    'New Kind Color
            oColorItemArray(iCount) = oColorItem

            'c_No Use 36 DGV Readonly
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 36 DGV Readonly"
            oColorItem.stRMKey = "No Use 36 DGV Readonly"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackRowReadOnly
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackRowReadOnly)
            End If
            oColorItem.NewLine = False
            oColorItemArray(iCount) = oColorItem

            'c_No Use 37 DGV Write
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 37 DGV Write"
            oColorItem.stRMKey = "No Use 37 DGV Write"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackRowWrite
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackRowWrite)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 38 ReadOnly 2
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 38 ReadOnly 2"
            oColorItem.stRMKey = "No Use 38 ReadOnly 2"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackReadOnly2
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackReadOnly2)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 39 ReadOnly 3
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 39 ReadOnly 3"
            oColorItem.stRMKey = "No Use 39 ReadOnly 3"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackReadOnly3
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackReadOnly3)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 40 ReadOnly 4
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 40 ReadOnly 4"
            oColorItem.stRMKey = "No Use 40 ReadOnly 4"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorBackReadOnly4
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorBackReadOnly4)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 50 Graph Reticule
            iCount = iCount + 1
            ' The graph section switches nature to c_Reticule. DGV_Color_CellClick uses that
            ' nature to find the reticule text row when this background changes.
            oColorItem.stKey = "c_No Use 50 Graph Reticule"
            oColorItem.stRMKey = "No Use 50 Graph Reticule"
            oColorItem.oColorNature = BddMod.ColorNature.c_Reticule
            oColorItem.oColorType = BddMod.ColorType.c_Back
            oColorItem.oColorText = BddMod.ColorTextType.c_None
            oColorItem.ForeColor = Nothing
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphReticule
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphReticule)
            End If
            oColorItem.NewLine = True                                   'New Kind Color
            oColorItemArray(iCount) = oColorItem

            'c_No Use 51 Graph Reticule Text
            iCount = iCount + 1
            ' Keeps nature c_Reticule and item 50's BackColor, so the text row is shown on the
            ' reticule background; only the type and text kind change.
            oColorItem.stKey = "c_No Use 51 Graph Reticule Text"
            oColorItem.stRMKey = "No Use 51 Graph Reticule Text"
            oColorItem.oColorType = BddMod.ColorType.c_Text
            oColorItem.oColorText = BddMod.ColorTextType.c_Second
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphTextReticule
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphTextReticule)
            End If
            oColorItem.NewLine = False
            oColorItemArray(iCount) = oColorItem

            'c_No Use 55 Graph Back
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 55 Graph Back"
            oColorItem.stRMKey = "No Use 55 Graph Back"
            ' Nature becomes c_Graph here and stays so to the end of the array, because no later
            ' block sets it.
            oColorItem.oColorNature = BddMod.ColorNature.c_Graph
            oColorItem.oColorType = BddMod.ColorType.c_Back
            oColorItem.oColorText = BddMod.ColorTextType.c_None
            oColorItem.ForeColor = Nothing
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBack
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBack)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 56 Graph Text
            iCount = iCount + 1
            ' Item 56 inherits item 55's BackColor. DGV_Color_CellClick treats it as the only text
            ' row linked to Graph Back.
            oColorItem.stKey = "c_No Use 56 Graph Text"
            oColorItem.stRMKey = "No Use 56 Graph Text"
            oColorItem.oColorType = BddMod.ColorType.c_Text
            oColorItem.oColorText = BddMod.ColorTextType.c_Second
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphText
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphText)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 57 Graph Back Chart
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 57 Graph Back Chart"
            oColorItem.stRMKey = "No Use 57 Graph Back Chart"
            oColorItem.oColorType = BddMod.ColorType.c_Back
            oColorItem.oColorText = BddMod.ColorTextType.c_None
            ' ForeColor is cleared again because the previous item left the graph text colour in
            ' the variable.
            oColorItem.ForeColor = Nothing
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBackChart
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBackChart)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 58 Graph Axis
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 58 Graph Axis"
            oColorItem.stRMKey = "No Use 58 Graph Axis"
            oColorItem.oColorType = BddMod.ColorType.c_Text
            ' Axis uses kind c_First, so its row gets the suffix " - First". Items 59 to 69 keep
            ' that kind and also keep item 57's chart background.
            oColorItem.oColorText = BddMod.ColorTextType.c_First
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphAxis
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphAxis)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 59 Graph Grid
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 59 Graph Grid"
            oColorItem.stRMKey = "No Use 59 Graph Grid"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphGrid
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphGrid)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 60 Graph Line Value
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 60 Graph Line Value"
            oColorItem.stRMKey = "No Use 60 Graph Line Value"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphLineValue
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphLineValue)
            End If
            oColorItem.NewLine = True                                    'New Kind Color
            oColorItemArray(iCount) = oColorItem

            'c_No Use 61 Graph Line Select
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 61 Graph Line Select"
            oColorItem.stRMKey = "No Use 61 Graph Line Select"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphLineSelect
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphLineSelect)
            End If
            oColorItem.NewLine = False
            oColorItemArray(iCount) = oColorItem

            'c_No Use 62 Graph Line Indicator 1
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 62 Graph Line Indicator 1"
            oColorItem.stRMKey = "No Use 62 Graph Line Indicator 1"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicator1
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicator1)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 63 Graph Line Indicator 2
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 63 Graph Line Indicator 2"
            oColorItem.stRMKey = "No Use 63 Graph Line Indicator 2"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicator2
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicator2)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 64 Graph Line Indicator 3
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 64 Graph Line Indicator 3"
            oColorItem.stRMKey = "No Use 64 Graph Line Indicator 3"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicator3
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicator3)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 65 Graph Line Indicator 4
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 65 Graph Line Indicator 4"
            oColorItem.stRMKey = "No Use 65 Graph Line Indicator 4"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicator4
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicator4)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 66 Graph Line Indicator 5
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 66 Graph Line Indicator 5"
            oColorItem.stRMKey = "No Use 66 Graph Line Indicator 5"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicator5
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicator5)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 67 Graph Line Indicator 6
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 67 Graph Line Indicator 6"
            oColorItem.stRMKey = "No Use 67 Graph Line Indicator 6"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicator6
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicator6)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 68 Graph Line Indicator Signal
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 68 Graph Line Indicator Signal"
            oColorItem.stRMKey = "No Use 68 Graph Line Indicator Signal"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicatorSignal
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicatorSignal)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 69 Graph Line Indicator Main
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 69 Graph Line Indicator Main"
            oColorItem.stRMKey = "No Use 69 Graph Line Indicator Main"
            If bReset Then
                oColorItem.ForeColor = GesFineColor.ColorGraphIndicatorMain
            Else
                oColorItem.ForeColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphIndicatorMain)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 70 Graph Bar Debit
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 70 Graph Bar Debit"
            oColorItem.stRMKey = "No Use 70 Graph Bar Debit"
            ' The bar items are backgrounds again. Nature remains c_Graph, so the graph-chart rule
            ' in DGV_Color_CellClick, which requires type c_Text, skips them.
            oColorItem.oColorType = BddMod.ColorType.c_Back
            oColorItem.oColorText = BddMod.ColorTextType.c_None
            oColorItem.ForeColor = Nothing
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBarDebit1
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBarDebit1)
            End If
            oColorItem.NewLine = True                                    'New Kind Color
            oColorItemArray(iCount) = oColorItem

            'c_No Use 71 Graph Bar Debit
            iCount = iCount + 1
            ' The key here ends in " 2", and the one at item 72 ends in " 1". Files written by
            ' Export or OK use these exact strings, so a key changed here no longer matches
            ' earlier files and falls back to its default on import.
            oColorItem.stKey = "c_No Use 71 Graph Bar Debit 2"
            oColorItem.stRMKey = "No Use 71 Graph Bar Debit 2"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBarDebit2
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBarDebit2)
            End If
            oColorItem.NewLine = False
            oColorItemArray(iCount) = oColorItem

            'c_No Use 72 Graph Bar Credit
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 72 Graph Bar Credit 1"
            oColorItem.stRMKey = "No Use 72 Graph Bar Credit 1"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBarCredit1
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBarCredit1)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 73 Graph Bar Credit 2
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 73 Graph Bar Credit 2"
            oColorItem.stRMKey = "No Use 73 Graph Bar Credit 2"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBarCredit2
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBarCredit2)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 74 Graph Bar Balance 1
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 74 Graph Bar Balance 1"
            oColorItem.stRMKey = "No Use 74 Graph Bar Balance 1"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBarBalance1
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBarBalance1)
            End If
            oColorItemArray(iCount) = oColorItem

            'c_No Use 75 Graph Bar Balance 2
            iCount = iCount + 1
            oColorItem.stKey = "c_No Use 75 Graph Bar Balance 2"
            oColorItem.stRMKey = "No Use 75 Graph Bar Balance 2"
            If bReset Then
                oColorItem.BackColor = GesFineColor.ColorGraphBarBalance2
            Else
                oColorItem.BackColor = Get_ColorSortedList(oColorItem.stKey, oSortedList, GesFineColor.ColorGraphBarBalance2)
            End If
            ' The last of the 58 items, index 57, which fills the array exactly.
            oColorItemArray(iCount) = oColorItem

            'Add all Rows
            '---------------------------------------
            Me.ColorGrid.Rows.Clear()
            ' From here on, iCount counts grid rows rather than array items, because separator
            ' rows are interleaved. Example: array index 11 has NewLine True, so items 0 to 10
            ' land on rows 0 to 10, a separator takes row 11, and item 11 lands on row 12.
            iCount = 0

            'Add Color Item (Colors)
            For ifct As Integer = 0 To oColorItemArray.Length - 1

                'Create a Color Separator for every ColorKind
                If oColorItemArray(ifct).NewLine = True Then
                    ' Separator rows get no Tag, and every other method uses a Nothing Tag to skip
                    ' them when reading, saving or editing colours. Their 5-pixel height and
                    ' ColorBackDark background come from the built-in value, even after an import.
                    Me.ColorGrid.Rows.Add()
                    Me.ColorGrid.Rows(iCount).Height = 5
                    Me.ColorGrid.Rows(iCount).DefaultCellStyle.BackColor = GesFineColor.ColorBackDark
                    iCount = iCount + 1
                End If

                'Add Line color for iColor
                Me.ColorGrid.Rows.Add()
                ' The item stored in Tag is what Button_Close_Click, Btn_Export_Click and
                ' DGV_Color_CellClick later read for its key and type.
                Me.ColorGrid.Rows(iCount).Tag = oColorItemArray(ifct)

                'oColorKind
                Me.ColorGrid.Rows(iCount).Cells(ForeColorColumn.Index).Value = BddMod.oRM.GetString(oColorItemArray(ifct).stRMKey)

                'if Text oColorkind, add suffix
                Select Case oColorItemArray(ifct).oColorText
                    ' Background items get no text in the Display cell. Text items show a suffix
                    ' so that their fore colour is visible as lettering.
                    Case BddMod.ColorTextType.c_Second
                        Me.ColorGrid.Rows(iCount).Cells(DisplayColumn.Index).Value = " - Second"
                    Case BddMod.ColorTextType.c_First
                        Me.ColorGrid.Rows(iCount).Cells(DisplayColumn.Index).Value = " - First"
                End Select

                'Colors
                Me.ColorGrid.Rows(iCount).Cells(DisplayColumn.Index).Style.ForeColor = oColorItemArray(ifct).ForeColor
                ' For a text item, the back colour shown here is the carried-over background, not
                ' a saved value of its own.
                Me.ColorGrid.Rows(iCount).Cells(DisplayColumn.Index).Style.BackColor = oColorItemArray(ifct).BackColor

                'Increment Count grid line
                iCount = iCount + 1

            Next

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " Get Color Sorted List "

    '******************************************************************************
    ''' <summary>
    ''' Get the Color in SortedList
    ''' </summary>
    ''' <param name="stKey">the ColorKey</param>
    ''' <param name="oSortedList">the SortedList</param>
    ''' <param name="oColorDefault">the Default Color</param>
    ''' <returns>Color found or Default Color if not found</returns>
    Private Function Get_ColorSortedList(ByVal stKey As String, ByVal oSortedList As SortedList, ByVal oColorDefault As Color) As System.Drawing.Color

        'Get the color ARGB
        Dim iIndex As Integer = oSortedList.IndexOfKey(stKey)
        ' IndexOfKey returns a negative number when the key is absent, and the caller's default is
        ' then used unchanged.
        If iIndex < 0 Then
            Return oColorDefault
        Else
            ' Stored values are ARGB integers, as written by ToArgb in Button_Close_Click and
            ' Btn_Export_Click. CInt converts the boxed value and FromArgb rebuilds the colour;
            ' for example, -16777216 gives opaque black. A value that CInt cannot convert throws
            ' into the caller's Catch.
            Return Color.FromArgb(CInt(oSortedList.GetByIndex(iIndex)))
        End If

    End Function

#End Region

#Region " Form Close "

    '******************************************************************************
    ''' <summary>
    ''' Form close with saving of the colors
    ''' </summary>
    ''' <param name="sender">Not Used</param>
    ''' <param name="e">Not Used</param>
    ''' <remarks>Copy all Value of DGV to SortedList
    ''' 1°) Save SortedList to the color file and reload it,
    ''' 2°) Refresh Main Form, Plugins and Selector,
    ''' 3°) Close Form
    ''' 4°) Update Plugin Data
    ''' </remarks>
    Private Sub Button_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Sequence: save the toolstrip state, collect one ARGB value per tagged row, write them to
        ' color.xml next to the database file and read that file back, refresh the main form,
        ' plugins and selector with the new values, close, and finally update plugin data. An
        ' exception at any step stops the remaining steps, shows the error and leaves the form
        ' open.
        Try

            'Save Toolstrip Buttons Status 
            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(ProjectServices.GetApplication().Info.DirectoryPath, "Plugin.exe"),
                                    "GesFine.P_TBT",
                                    "Save_ToolStrip_ConfigData",
                                    {BddMod.oRM.GetString("Color"), True})

            'Declare ColorARGB and Dictionary
            Dim iColorARGB As Integer
            ' A fresh list is built each time, so only rows now in the grid are saved; entries
            ' from any earlier file are not merged in.
            Dim oSortedList As New SortedList
            Dim oColorItem As BddMod.ColorItem = Nothing
            Dim oSelectorItem As BddMod.SelectorItem = Nothing
            Dim oRows As DataRow()

            'filter the Value for RowColor
            For Each oDGVR As DataGridViewRow In Me.ColorGrid.Rows
                ' Separator rows have no Tag and are left out, so the list holds exactly one entry
                ' per ColorItem row.
                If Not oDGVR.Tag Is Nothing Then
                    oColorItem = CType(oDGVR.Tag, BddMod.ColorItem)
                    If oColorItem.oColorType = BddMod.ColorType.c_Back Then
                        ' The item type decides which style property holds the value: background
                        ' items save BackColor and text items save ForeColor. The background
                        ' painted on text rows is therefore for display only and is not written.
                        iColorARGB = oDGVR.Cells(DisplayColumn.Index).Style.BackColor.ToArgb()
                    Else
                        iColorARGB = oDGVR.Cells(DisplayColumn.Index).Style.ForeColor.ToArgb()
                    End If
                    ' SortedList.Add throws ArgumentException for a key already present, so every
                    ' row key must be unique; Load_Data gives each item a distinct string.
                    oSortedList.Add(oColorItem.stKey, iColorARGB)
                End If
            Next

            'Save the file
            CallbackHub.SerializeSortedList(IO.Path.Combine(IO.Path.GetDirectoryName(BddMod.stPathFileDB), "color.xml"), oSortedList)

            'Reload the saved file
            CallbackHub.SerializeSortedList(IO.Path.Combine(IO.Path.GetDirectoryName(BddMod.stPathFileDB), "color.xml"), True, Nothing)

            'Presentation of Main Form, in case if color of another component than Grid
            SharedContext.MainForm.Presentation_F_Main()

            'Reload All Plugin
            SyncLock BddMod.oLock_T_Plugin
                ' Select returns an array of the table's rows while oLock_T_Plugin is held; the
                ' loop below then calls the plugins after the lock is released.
                oRows = BddMod.oDataSetMain.Tables("Plugin").Select()
            End SyncLock

            ' Rows whose RowPlugin is not an IPlugin fail the TypeOf test, so no cast is attempted
            ' on them.
            For Each oRow As DataRow In oRows
                ' The plug-in table holds the object of a plug-in once made; one not made yet takes the colours when made.
                If TypeOf oRow.Item("RowPlugin") Is PluginUIInterface.IPlugin Then CType(oRow.Item("RowPlugin"), PluginUIInterface.IPlugin).ReloadUserInterface()
            Next

            'Reload Selector Form
            SharedContext.SelectorForm.Close()
            ' The selector is closed, disposed and built again after the colour reload. From here
            ' on SharedContext.SelectorForm points to the new instance.
            SharedContext.SelectorForm.Dispose()
            SharedContext.SelectorForm = New F_Selector()
            SharedContext.SelectorForm.Open()

            'Build Selector
            SharedContext.MainForm.Build_Selector(ItemRegistry.l_Enter())

            'Colorize the form selector
            SharedContext.MainForm.TSL_Item_Get_Image(SharedContext.MainForm.ToolBarLabel, False, False, GesFineColor.ColorBackBookmark, GesFineColor.ColorBackBookmark)
            ' The toolbar label is coloured with GesFineColor.ColorBackBookmark, read after the
            ' color.xml reload above. The SelectorItem in its Tag gets the same two colours and is
            ' then assigned back to Tag.
            oSelectorItem = CType(SharedContext.MainForm.ToolBarLabel.Tag, BddMod.SelectorItem)
            oSelectorItem.oBackColor1 = GesFineColor.ColorBackBookmark
            oSelectorItem.oBackColor2 = GesFineColor.ColorBackBookmark
            SharedContext.MainForm.ToolBarLabel.Tag = oSelectorItem

            'Close the Form
            Me.Close()

            'Do Event
            Application.DoEvents()

            'Update Plugin Data
            BddMod.Update_PluginData(BddMod.RefreshType.c_AllPlugin, String.Empty)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Closes without touching color.xml. FormClosing and FormClosed still run, so CloseFormTopMost
    ''' is called just as on OK.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'Simply close
            Me.Close()

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region " Import Color "

    '******************************************************************************
    ''' <summary>
    ''' Import Color From File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Btn_Import_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Fills a new SortedList from the chosen XML file and rebuilds the grid from it with
        ' Load_Data(False, …). Nothing is written to disk until OK.
        Try

            Dim oSortedList As SortedList

            With BddMod.oOpenFileDialog
                .Title = BddMod.oRM.GetString("Import")
                ' The dialog starts in the folder of AppState.PathFileColor() when that path is
                ' not empty; otherwise InitialDirectory keeps its previous value on the shared
                ' BddMod.oOpenFileDialog.
                If AppState.PathFileColor() <> String.Empty Then
                    .InitialDirectory = IO.Path.GetDirectoryName(AppState.PathFileColor())
                End If
                .Filter = BddMod.oRM.GetString("XMLFile")
                .FileName = String.Empty
                .Multiselect = False
                .CheckFileExists = True
                .CheckPathExists = True
                .ValidateNames = True
                .AddExtension = True
            End With
            ' Only OK proceeds; any other result leaves the grid unchanged.
            If BddMod.oOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                'Do Events
                Application.DoEvents()

                'Change Initial Dir
                BddMod.oOpenFileDialog.InitialDirectory = IO.Path.GetDirectoryName(BddMod.oOpenFileDialog.FileName)

                'Get the Color From File and load it in Grid
                oSortedList = New SortedList
                ' Keys missing from the file fall back in Load_Data to the built-in GesFineColor
                ' defaults, not to the colours currently in the grid, so importing a partial file
                ' resets every entry the file lacks.
                CallbackHub.SerializeSortedList(BddMod.oOpenFileDialog.FileName, False, oSortedList)
                ' Load_Data clears and refills the grid, so colours picked in this session before
                ' the import are replaced.
                Load_Data(False, oSortedList)

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " Export Color "

    '******************************************************************************
    ''' <summary>
    ''' ExportColorFromGrid
    ''' </summary>
    ''' <param name="sender">calling object Not Used</param>
    ''' <param name="e">Not Used</param>
    ''' <remarks>Save DGV to a File chosen via SaveFileDialog
    ''' 1°) Create SortedList From Rows of the DGV,
    ''' 2°) Save to File
    ''' </remarks>
    Private Sub Btn_Export_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Writes the grid's current colours to a user-chosen XML file. The application's own
        ' color.xml and the open grid stay as they are.
        Try

            'Save Define Color for any widget or data
            With BddMod.oSaveFileDialog
                .Title = BddMod.oRM.GetString("Export")

                'Assign default Directory if not already set
                If .InitialDirectory = String.Empty Then
                    ' InitialDirectory is seeded from the reference XML key only while it is still
                    ' empty. After a successful choice below, it holds the folder of the last
                    ' file.
                    .InitialDirectory = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "InitialDirectoryBackup", String.Empty)
                End If

                .FileName = String.Empty
                .Filter = BddMod.oRM.GetString("XMLFile")
                ' The dialog's own overwrite prompt is turned off because the code below asks with
                ' its own message, which defaults to Cancel.
                .OverwritePrompt = False
                .CheckFileExists = False
                .CheckPathExists = True
                .ValidateNames = True
                .AddExtension = True
            End With
            If BddMod.oSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                'Do Events
                Application.DoEvents()

                'Change Initial Dir
                BddMod.oSaveFileDialog.InitialDirectory = Directory.GetParent(BddMod.oSaveFileDialog.FileName).ToString

                'Do not allow to overwrite the color file of the application
                If String.Compare(IO.Path.GetFileName(BddMod.oSaveFileDialog.FileName), "color.xml", True) = 0 Then
                    ' Only the file name is compared, ignoring case, so a file named COLOR.XML in
                    ' any folder is refused, not only the application's file. Nothing is written,
                    ' and the user can export again under another name.
                    BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("MsgImportColor"),
                                           BddMod.oRM.GetString("gesfine"),
                                           Windows.Forms.MessageBoxButtons.OK,
                                           Windows.Forms.MessageBoxIcon.Hand)
                Else

                    'Create the Color Export file and if exist confirm the overwrite
                    Dim bContinue As Boolean = False
                    If BddMod.oFileFolder.FileExists(BddMod.oSaveFileDialog.FileName) Then
                        If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("MsgOverWrite"),
                           BddMod.oRM.GetString("gesfine"),
                           Windows.Forms.MessageBoxButtons.OKCancel,
                           Windows.Forms.MessageBoxIcon.Exclamation,
                           Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                            ' The wait cursor is set only on this confirmed-overwrite path.
                            Cursor.Current = Cursors.WaitCursor
                            Application.DoEvents()
                            bContinue = True
                        End If
                    Else
                        bContinue = True
                    End If
                    ' bContinue stays False when the user cancels the overwrite prompt, so nothing
                    ' is written.
                    If bContinue Then

                        'filter the Value for RowColor
                        Dim oSortedList As New SortedList
                        Dim oColorItem As BddMod.ColorItem = Nothing
                        Dim iColorARGB As Integer
                        For Each oDGVR As DataGridViewRow In Me.ColorGrid.Rows
                            If Not oDGVR.Tag Is Nothing Then
                                oColorItem = CType(oDGVR.Tag, BddMod.ColorItem)
                                If oColorItem.oColorType = BddMod.ColorType.c_Back Then
                                    iColorARGB = oDGVR.Cells(DisplayColumn.Index).Style.BackColor.ToArgb()
                                Else
                                    iColorARGB = oDGVR.Cells(DisplayColumn.Index).Style.ForeColor.ToArgb()
                                End If
                                ' This is the same collection as in Button_Close_Click: one ARGB
                                ' integer per tagged row, BackColor for background items and
                                ' ForeColor for text items, keyed so that Btn_Import_Click can
                                ' read the file back.
                                oSortedList.Add(oColorItem.stKey, iColorARGB)
                            End If
                        Next

                        'Save the file
                        CallbackHub.SerializeSortedList(BddMod.oSaveFileDialog.FileName, oSortedList)

                    End If
                End If

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " DGV_Color_CellClick "

    '******************************************************************************
    ''' <summary>
    ''' Manage ColorDialog
    ''' </summary>
    ''' <param name="sender">Not Used</param>
    ''' <param name="e">RowIndex, ColumnIndex</param>
    ''' <remarks>
    ''' 1°) call ColorDialog for User ColorSelection
    ''' 2°) if a new Color is choose adjust Style of corresponding lines,
    ''' 3°) or adjust grid with specific color item
    ''' </remarks>
    Private Sub DGV_Color_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim oColorItem As BddMod.ColorItem
        Dim oDGVRow As DataGridViewRow
        Dim bColorizeRow As Boolean
        Dim olColorItem As BddMod.ColorItem
        Dim oColor As Color
        Dim oCellStyleRowAlter As DataGridViewCellStyle
        Dim oCellStyleRowDefault As DataGridViewCellStyle

        ' Acts only on clicks in the Display column of a tagged row; header clicks have RowIndex
        ' -1 and separator rows have no Tag. On OK, it stores the picked colour in the clicked
        ' cell, then walks all rows and repaints those linked to the clicked key. For some keys it
        ' changes a grid-wide style instead and leaves the loop.
        Try

            'Some error may occur if it is not the color Column
            If e.RowIndex <> -1 _
              AndAlso e.ColumnIndex = Me.DisplayColumn.Index _
              AndAlso Not Me.ColorGrid.Rows(e.RowIndex).Tag Is Nothing Then

                'unselect all Rows
                Me.ColorGrid.MultiSelect = False
                Me.ColorGrid.MultiSelect = True

                'Get ColorItem in Row Tag
                oColorItem = CType(Me.ColorGrid.Rows(e.RowIndex).Tag, BddMod.ColorItem)
                ' The dialog opens on the colour the row will save: BackColor for background items
                ' and ForeColor for text items.
                If oColorItem.oColorType = BddMod.ColorType.c_Back Then
                    oColor = Me.ColorGrid.Rows(e.RowIndex).Cells(DisplayColumn.Index).Style.BackColor
                Else
                    oColor = Me.ColorGrid.Rows(e.RowIndex).Cells(DisplayColumn.Index).Style.ForeColor
                End If

                'Assign Selected Color to ColorDialog
                With BddMod.oColorDialog
                    .Color = oColor
                    .FullOpen = True
                    .AnyColor = True
                End With
                ' Cancelling the colour dialog leaves every row as it was.
                If BddMod.oColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    'Do Events
                    Application.DoEvents()

                    'Set new Color
                    If oColorItem.oColorType = BddMod.ColorType.c_Back Then
                        Me.ColorGrid.Rows(e.RowIndex).Cells(DisplayColumn.Index).Style.BackColor = BddMod.oColorDialog.Color
                    Else
                        Me.ColorGrid.Rows(e.RowIndex).Cells(DisplayColumn.Index).Style.ForeColor = BddMod.oColorDialog.Color
                    End If

                    'Change Color Each Line that correspond to linked ColorKind selected
                    For Each oDGVRow In Me.ColorGrid.Rows

                        'Reset
                        bColorizeRow = False

                        'Get LocalColor
                        olColorItem = CType(oDGVRow.Tag, BddMod.ColorItem)

                        'if Kind Back Color exist
                        Select Case oColorItem.stKey
                            ' Select Case tests the clicked row's key, which is the same on every
                            ' pass; the loop variable only decides which rows match. For key 20,
                            ' every theme text row except the two titles gets the new colour as
                            ' its displayed background, the same rows that took item 20's
                            ' background in Load_Data.
                            Case "c_No Use 20 Line Readonly"

                                'All Theme Text lines except Titles
                                If olColorItem.oColorNature = BddMod.ColorNature.c_Theme _
                                  AndAlso olColorItem.oColorType = BddMod.ColorType.c_Text _
                                  AndAlso olColorItem.stKey <> "c_No Use 1 Title" _
                                  AndAlso olColorItem.stKey <> "c_No Use 2 Title Selected" Then
                                    bColorizeRow = True
                                End If

                            ' Key 21 repaints the two title rows, whose background came from item
                            ' 21 in Load_Data.
                            Case "c_No Use 21 Separator - Empty Row"

                                If olColorItem.stKey = "c_No Use 1 Title" _
                                  OrElse olColorItem.stKey = "c_No Use 2 Title Selected" Then
                                    bColorizeRow = True
                                End If

                                'Adjust BackColor of Separator rows
                                If oDGVRow.Tag Is Nothing Then
                                    ' Separator rows are painted through DefaultCellStyle because
                                    ' they have no Tag and no Display cell colour; only this key
                                    ' reaches them. The next Load_Data sets them back to
                                    ' ColorBackDark.
                                    oDGVRow.DefaultCellStyle.BackColor = BddMod.oColorDialog.Color
                                End If

                            ' Key 3 changes the grid's own fore colour and leaves the loop on its
                            ' first row, so no row style changes. The new value is still saved
                            ' from the clicked row's ForeColor.
                            Case "c_No Use 3 Line"

                                'Grid ForeColor
                                Me.ColorGrid.ForeColor = BddMod.oColorDialog.Color
                                Exit For

                            ' Keys 35 and 36 replace the grid-wide row styles, then leave the loop
                            ' on its first pass.
                            Case "c_No Use 35 RowAlter", "c_No Use 36 DGV Readonly"

                                oCellStyleRowAlter = New DataGridViewCellStyle
                                oCellStyleRowDefault = New DataGridViewCellStyle

                                If oColorItem.stKey = "c_No Use 36 DGV Readonly" Then

                                    'Replace Back Color
                                    With oCellStyleRowDefault
                                        .BackColor = BddMod.oColorDialog.Color
                                    End With

                                    ' A new DataGridViewCellStyle holding only BackColor replaces
                                    ' RowsDefaultCellStyle, so other settings of the previous
                                    ' style object are not carried over.
                                    Me.ColorGrid.RowsDefaultCellStyle = oCellStyleRowDefault

                                End If

                                ' For key 35, the alternating-row style is replaced in the same
                                ' way.
                                If oColorItem.stKey = "c_No Use 35 RowAlter" Then

                                    'Replace Back Color
                                    With oCellStyleRowAlter
                                        .BackColor = BddMod.oColorDialog.Color
                                    End With

                                    Me.ColorGrid.AlternatingRowsDefaultCellStyle = oCellStyleRowAlter

                                End If
                                Exit For

                            ' Key 55 repaints only Graph Text, item 56, which took item 55's
                            ' background in Load_Data.
                            Case "c_No Use 55 Graph Back"

                                'Graph Text
                                If olColorItem.stKey = "c_No Use 56 Graph Text" Then
                                    bColorizeRow = True
                                End If

                            ' Key 57 repaints every graph text row except item 56, that is items
                            ' 58 to 69, which carried item 57's background.
                            Case "c_No Use 57 Graph Back Chart"

                                'All Graph Text except Graph Text
                                If olColorItem.oColorNature = BddMod.ColorNature.c_Graph _
                                  AndAlso olColorItem.oColorType = BddMod.ColorType.c_Text _
                                  AndAlso olColorItem.stKey <> "c_No Use 56 Graph Text" Then
                                    bColorizeRow = True
                                End If

                            ' Key 50 repaints the reticule text, item 51, the only text row with
                            ' nature c_Reticule.
                            Case "c_No Use 50 Graph Reticule"

                                'All Reticule Text
                                If olColorItem.oColorNature = BddMod.ColorNature.c_Reticule _
                                  AndAlso olColorItem.oColorType = BddMod.ColorType.c_Text Then
                                    bColorizeRow = True
                                End If
                        End Select

                        'if bColorized 
                        If bColorizeRow Then
                            ' Only the displayed background changes. For these text rows,
                            ' Button_Close_Click and Btn_Export_Click save ForeColor, so this
                            ' repaint is not stored.
                            oDGVRow.Cells(DisplayColumn.Index).Style.BackColor = BddMod.oColorDialog.Color
                        End If
                    Next

                End If

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " DGV_Color_CellMouseEnter "

    '******************************************************************************
    ''' <summary>
    ''' If Cell Hover, Set Cursor Hand
    ''' </summary>
    ''' <param name="sender">Not Used</param>
    ''' <param name="e">If ColumnIndex = DisplayColumn and Tag is Color ChangeCursor</param>
    Private Sub DGV_Color_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        ' RowIndex is checked first so that the header row, -1, never indexes Rows. The Tag test
        ' keeps the hand cursor off separator rows.
        Try

            'Some error may occur if it is not the color Column
            If e.RowIndex <> -1 _
              AndAlso e.ColumnIndex = Me.DisplayColumn.Index _
              AndAlso Not Me.ColorGrid.Rows(e.RowIndex).Tag Is Nothing Then
                'change cursor
                Me.ColorGrid.Cursor = Cursors.Hand
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region " DGV_Color_CellMouseLeave "

    '******************************************************************************
    ''' <summary>
    ''' Change Cursor to default state
    ''' </summary>
    ''' <param name="sender">Not Used</param>
    ''' <param name="e">ColumnIndex = DisplayColumn</param>
    Private Sub DGV_Color_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try

            'Some error may occur if it is not the color Column
            If e.RowIndex <> -1 AndAlso e.ColumnIndex = Me.DisplayColumn.Index Then
                ' Leaving any Display cell restores the default cursor; there is no Tag test here
                ' as on entry, so separator cells reset it too.
                Me.ColorGrid.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

End Class
