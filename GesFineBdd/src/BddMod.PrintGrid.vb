' The printing of the grids of the main plug-ins (oPrintGrid: page setup, preview, print; 012, 015-017, 019, 021-027,
' 029, 031) with the printing profile checked in the print menu (PrintingProfiles_LoadItem / _GetItemChecked, the
' profiles of F_Prt in T_PrtProfile): its orientation, margins and colours.
Imports System.Drawing.Printing

Partial Public Module BddMod

    ''' <summary>The kind of the grids printed (the callers' names; all are printed as grids of rows and columns).</summary>
    Public Enum DGVType
        All
        DGV
        DataGridView
        Normal
        NormalOne
        SingleGrid
        Standard
        Tree
        TreeGridView
        AdvancedDataGridView
        BookmarkBR
        ListaDatiPluginGrid
        GesFine
        bb
    End Enum

    ''' <summary>The printing of the grids.</summary>
    Public oPrintGrid As New PrintGrid

    ''' <summary>
    ''' Fills the drop-down oMenu with the printing profiles of stTable (T_PrtProfile.stTable; every profile when none
    ''' is for it) as check items, the first one checked; each item's Tag is its PrintingProfile.
    ''' </summary>
    Public Sub PrintingProfiles_LoadItem(ByVal oMenu As ToolStripDropDownItem, ByVal stTable As String)
        If oMenu Is Nothing Then Return
        If Not oDataSetMain.Tables.Contains(C_PrtProfile) Then PrintingProfiles_LoadData()
        ' Profile items are removed from the end backwards, so RemoveAt never shifts an index the
        ' loop has still to visit. Items whose Tag is not a PrintingProfile stay, so a reload
        ' replaces the profiles without duplicating them or touching the menu's other entries.
        For i As Integer = oMenu.DropDownItems.Count - 1 To 0 Step -1
            If TypeOf oMenu.DropDownItems(i).Tag Is PrintingProfile Then oMenu.DropDownItems.RemoveAt(i)
        Next
        ' PrintingProfiles_LoadData exits without loading when there is no connection, so the
        ' table can still be missing here; the menu is then left with no profile items.
        If Not oDataSetMain.Tables.Contains(C_PrtProfile) Then Return
        ' A null stTable is matched as an empty string, and the value goes through SQLQuoteSecure
        ' before it is placed inside the quotes of the DataTable filter expression.
        Dim aoRows As DataRow() = oDataSetMain.Tables(C_PrtProfile).Select(C_Table & " = '" & SQLQuoteSecure(If(stTable, String.Empty)) & "'")
        ' When no profile names this table, every stored profile is offered instead.
        If aoRows.Length = 0 Then aoRows = oDataSetMain.Tables(C_PrtProfile).Select()
        For Each oRow As DataRow In aoRows
            Dim oProfile As New PrintingProfile
            oProfile.iIdProfile = CInt(oRow(C_Id))
            oProfile.stName = oRow(C_Label).ToString
            oProfile.oOrientation = CType(CInt(oRow(C_Orientation)), PrintOrientation)
            ' The Margins constructor takes left, right, top, bottom, the same order as the
            ' columns read here.
            oProfile.oMargins = New Margins(CInt(oRow(C_Left)), CInt(oRow(C_Right)), CInt(oRow(C_Top)), CInt(oRow(C_Bottom)))
            oProfile.bScaling = CBool(oRow(C_Scale))
            oProfile.stColumnsParameters = oRow(C_Column).ToString
            ' Colours are stored as ARGB integers; for example -16777216 gives opaque black.
            oProfile.oColorTitle = Color.FromArgb(CInt(oRow(C_RGBTitle)))
            oProfile.oColorHeader = Color.FromArgb(CInt(oRow(C_RGBHeader)))
            oProfile.oColorHeaderBack = Color.FromArgb(CInt(oRow(C_RGBBack)))
            ' With CheckOnClick the item toggles its own Checked state before Click is raised. The
            ' handler then unchecks the other profile items and forces this one back on, so
            ' clicking the checked item leaves it checked and the items act as a single choice.
            Dim oItem As New ToolStripMenuItem(oProfile.stName) With {.Tag = oProfile, .CheckOnClick = True}
            AddHandler oItem.Click, Sub(sender As Object, e As EventArgs)
                                        For Each oOther As ToolStripItem In oMenu.DropDownItems
                                            If TypeOf oOther Is ToolStripMenuItem AndAlso oOther IsNot sender AndAlso TypeOf oOther.Tag Is PrintingProfile Then CType(oOther, ToolStripMenuItem).Checked = False
                                        Next
                                        CType(sender, ToolStripMenuItem).Checked = True
                                    End Sub
            oMenu.DropDownItems.Add(oItem)
        Next
        ' New items are created unchecked, so after a reload the first profile item is checked and
        ' any earlier choice is lost.
        For Each oItem As ToolStripItem In oMenu.DropDownItems
            If TypeOf oItem Is ToolStripMenuItem AndAlso TypeOf oItem.Tag Is PrintingProfile Then
                CType(oItem, ToolStripMenuItem).Checked = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>The profile checked in oMenu (PrintingProfiles_LoadItem); a default one (portrait, 50 margins) when none is.</summary>
    Public Function PrintingProfiles_GetItemChecked(ByVal oMenu As ToolStripDropDownItem) As PrintingProfile
        If oMenu IsNot Nothing Then
            For Each oItem As ToolStripItem In oMenu.DropDownItems
                ' The first checked profile item wins.
                If TypeOf oItem Is ToolStripMenuItem AndAlso CType(oItem, ToolStripMenuItem).Checked AndAlso TypeOf oItem.Tag Is PrintingProfile Then Return CType(oItem.Tag, PrintingProfile)
            Next
        End If
        ' Prepare calls this with Nothing to get the fallback profile. In it, oOrientation,
        ' iIdProfile and bScaling keep their zero values, and the colours come from the
        ' module-level defaults.
        Return New PrintingProfile With {.stName = String.Empty, .oMargins = New Margins(50, 50, 50, 50), .oColorTitle = oPrintColorTitle, .oColorHeader = oPrintColorHeader, .oColorHeaderBack = oPrintColorHeaderBack, .stColumnsParameters = String.Empty}
    End Function

End Module

''' <summary>
''' Prints grids: a title, then each grid's visible columns and rows as a table, on as many pages as it takes, with the
''' orientation, margins and colours of a printing profile.
''' </summary>
Public Class PrintGrid

    ''' <summary>
    ''' One document serves every print. Changes made in PageSetup persist, except the orientation
    ''' and margins that Prepare sets again on each call.
    ''' </summary>
    Private ReadOnly _oDocument As New PrintDocument
    Private _stTitle As String = String.Empty
    Private _aoGrids As DataGridView() = New DataGridView() {}
    Private _oProfile As BddMod.PrintingProfile
    ''' <summary>
    ''' _iGrid and _iRow are a cursor kept between PrintPage calls: the grid being printed and its
    ''' next row.
    ''' </summary>
    Private _iGrid As Integer
    Private _iRow As Integer

    Public Sub New()
        ' The cursor is reset at each BeginPrint. A preview followed by a print therefore starts
        ' both from the first grid and first row.
        AddHandler _oDocument.BeginPrint, Sub(s, e)
                                              _iGrid = 0
                                              _iRow = 0
                                          End Sub
        AddHandler _oDocument.PrintPage, AddressOf PrintPage
    End Sub

    ''' <summary>The page setup dialog of the printed document.</summary>
    Public Sub PageSetup()
        Using oDialog As New PageSetupDialog With {.Document = _oDocument}
            oDialog.ShowDialog()
        End Using
    End Sub

    ''' <summary>Shows the preview of the grids aoGrids titled stTitle with the profile oProfile (a PrintingProfile).</summary>
    Public Sub PrintPreview(ByVal stTitle As String, ByVal aoGrids As DataGridView(), ByVal eType As BddMod.DGVType, ByVal oProfile As Object, ByVal oOption As Object, ByVal oColumnsAlign As Object)
        Prepare(stTitle, aoGrids, oProfile)
        Using oDialog As New PrintPreviewDialog With {.Document = _oDocument}
            oDialog.ShowDialog()
        End Using
    End Sub

    ''' <summary>Prints the grids aoGrids titled stTitle with the profile oProfile, after the print dialog.</summary>
    Public Sub PrintRun(ByVal stTitle As String, ByVal aoGrids As DataGridView(), ByVal eType As BddMod.DGVType, ByVal oProfile As Object, ByVal oOption As Object, ByVal oColumnsAlign As Object)
        Prepare(stTitle, aoGrids, oProfile)
        Using oDialog As New PrintDialog With {.Document = _oDocument}
            ' The document is printed only when the dialog is confirmed with OK.
            If oDialog.ShowDialog() = DialogResult.OK Then _oDocument.Print()
        End Using
    End Sub

    Private Sub Prepare(ByVal stTitle As String, ByVal aoGrids As DataGridView(), ByVal oProfile As Object)
        _stTitle = If(stTitle, String.Empty)
        ' A null array becomes empty and null grids are dropped, so PrintPage can index _aoGrids
        ' without null checks.
        _aoGrids = If(aoGrids, New DataGridView() {}).Where(Function(o) o IsNot Nothing).ToArray()
        ' Any argument that is not a PrintingProfile, including Nothing, falls back to the
        ' checked-menu default with no menu.
        _oProfile = If(TypeOf oProfile Is BddMod.PrintingProfile, CType(oProfile, BddMod.PrintingProfile), BddMod.PrintingProfiles_GetItemChecked(Nothing))
        _oDocument.DocumentName = _stTitle
        _oDocument.DefaultPageSettings.Landscape = (_oProfile.oOrientation = BddMod.PrintOrientation.LandScape)
        ' Margins are in hundredths of an inch, so the default 50 gives half an inch on each side.
        If _oProfile.oMargins IsNot Nothing Then _oDocument.DefaultPageSettings.Margins = _oProfile.oMargins
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim oBounds As Rectangle = e.MarginBounds
        Dim fY As Single = oBounds.Top
        Using oFont As New Font(FontFamily.GenericSansSerif, 8), oFontTitle As New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold)
            ' Each row's height is the font height plus 4 points of padding.
            Dim fLine As Single = oFont.GetHeight(e.Graphics) + 4
            ' The title is drawn only while the cursor is still at the first grid's first row,
            ' which is the case on the first page.
            If _iGrid = 0 AndAlso _iRow = 0 Then
                Using oBrush As New SolidBrush(_oProfile.oColorTitle)
                    e.Graphics.DrawString(_stTitle, oFontTitle, oBrush, oBounds.Left, fY)
                End Using
                fY += oFontTitle.GetHeight(e.Graphics) + 8
            End If
            While _iGrid < _aoGrids.Length
                Dim oGrid As DataGridView = _aoGrids(_iGrid)
                ' Only visible columns are printed, ordered as they are displayed rather than by
                ' their index in the collection.
                Dim aoColumns As DataGridViewColumn() = oGrid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToArray()
                ' Math.Max(1, ...) keeps the division below from dividing by zero when no column
                ' is visible or all widths are zero.
                Dim iTotal As Integer = Math.Max(1, aoColumns.Sum(Function(c) c.Width))
                Dim afX As New List(Of Single)
                Dim fX As Single = oBounds.Left
                For Each oColumn As DataGridViewColumn In aoColumns
                    afX.Add(fX)
                    ' Column widths are scaled to fill the margin width. For example, widths 100
                    ' and 300 on an 800-wide area start at Left and Left+200, and the second
                    ' column spans 600.
                    fX += CSng(oColumn.Width) * oBounds.Width / iTotal
                Next
                ' The header is drawn only when a grid starts from its first row, so it is not
                ' repeated on the pages that continue a grid.
                If _iRow = 0 Then
                    Using oBack As New SolidBrush(_oProfile.oColorHeaderBack), oBrush As New SolidBrush(_oProfile.oColorHeader)
                        e.Graphics.FillRectangle(oBack, oBounds.Left, fY, oBounds.Width, fLine)
                        For i As Integer = 0 To aoColumns.Length - 1
                            e.Graphics.DrawString(aoColumns(i).HeaderText, oFont, oBrush, afX(i), fY + 2)
                        Next
                    End Using
                    fY += fLine
                End If
                While _iRow < oGrid.Rows.Count
                    ' When the next row would cross the bottom margin, the page ends and _iRow is
                    ' left on that row, so the next page resumes there.
                    If fY + fLine > oBounds.Bottom Then
                        e.HasMorePages = True
                        Return
                    End If
                    Dim oRow As DataGridViewRow = oGrid.Rows(_iRow)
                    ' The new-row placeholder and hidden rows print nothing, but _iRow still moves
                    ' past them.
                    If Not oRow.IsNewRow AndAlso oRow.Visible Then
                        For i As Integer = 0 To aoColumns.Length - 1
                            ' Cells are read by the column's Index, while afX follows the display
                            ' order.
                            Dim oValue As Object = oRow.Cells(aoColumns(i).Index).FormattedValue
                            If oValue Is Nothing OrElse TypeOf oValue Is Image Then Continue For
                            ' Text is clipped to its column's rectangle; the last column extends
                            ' to the right margin.
                            e.Graphics.DrawString(oValue.ToString, oFont, Brushes.Black, New RectangleF(afX(i), fY + 2, If(i + 1 < afX.Count, afX(i + 1), oBounds.Right) - afX(i), fLine))
                        Next
                        fY += fLine
                    End If
                    _iRow += 1
                End While
                _iGrid += 1
                ' Each following grid starts from its first row, with a blank line of space before
                ' it.
                _iRow = 0
                fY += fLine
            End While
        End Using
        ' Reached only once every grid has been printed in full.
        e.HasMorePages = False
    End Sub

End Class
