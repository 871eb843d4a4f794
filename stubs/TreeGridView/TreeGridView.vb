' Stand-in for the outside tree grid control AdvancedDataGridView (TreeGridView, TreeGridNode,
' TreeGridNodeCollection, TreeGridColumn, TreeGridCell), which no package registry serves.
' A small working replacement written from its callers in GesFine: a DataGridView whose rows are
' nodes with child nodes and levels. Only the nodes whose parents are all expanded are rows of the
' grid; Expand and Collapse insert and remove the rows of the children. The tree column draws the
' indent of each level, the +/- glyph (a click on it expands or collapses) and, with ShowLines,
' dotted lines.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D

''' <summary>A DataGridView that shows a tree of nodes; Nodes holds the first level.</summary>
Public Class TreeGridView
    Inherits DataGridView

    Private ReadOnly oRoot As New TreeGridNode(Me)
    Private bShowLines As Boolean = True

    ''' <summary>Switched on by callers through reflection (non-public); nothing else reads it.</summary>
    Private Property treeview As Boolean

    Public Sub New()
        ' Rows are the nodes: the user neither adds nor deletes them.
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
    End Sub

    Public ReadOnly Property Nodes As TreeGridNodeCollection
        Get
            Return oRoot.Nodes
        End Get
    End Property

    Public Property ShowLines As Boolean
        Get
            Return bShowLines
        End Get
        Set(value As Boolean)
            bShowLines = value
            Invalidate()
        End Set
    End Property

    Public Function GetNodeForRow(ByVal iRowIndex As Integer) As TreeGridNode
        Return TryCast(Rows(iRowIndex), TreeGridNode)
    End Function

    Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
        ' Sorting would mix the rows of the tree.
        e.Column.SortMode = DataGridViewColumnSortMode.NotSortable
        MyBase.OnColumnAdded(e)
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' A left click on the glyph of a node with children expands or collapses it.
        Dim oHit As HitTestInfo = HitTest(e.X, e.Y)
        If e.Button = MouseButtons.Left AndAlso oHit.Type = DataGridViewHitTestType.Cell AndAlso TypeOf Columns(oHit.ColumnIndex) Is TreeGridColumn Then
            Dim oNode As TreeGridNode = GetNodeForRow(oHit.RowIndex)
            Dim iX As Integer = e.X - GetCellDisplayRectangle(oHit.ColumnIndex, oHit.RowIndex, False).X
            If oNode IsNot Nothing AndAlso oNode.HasChildren AndAlso iX >= (oNode.Level - 1) * TreeGridCell.INDENT AndAlso iX < oNode.Level * TreeGridCell.INDENT Then
                If oNode.IsExpanded Then oNode.Collapse() Else oNode.Expand()
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

End Class

''' <summary>A node of the tree, and the grid row that shows it while its parents are expanded.</summary>
Public Class TreeGridNode
    Inherits DataGridViewRow

    Friend oGrid As TreeGridView
    Private ReadOnly bRoot As Boolean
    Private oParent As TreeGridNode
    Private oNodes As TreeGridNodeCollection
    Private bExpanded As Boolean
    Private bSited As Boolean
    Friend oValues As Object()

    Public Sub New()
    End Sub

    ' The hidden root of a grid: always expanded, never a row.
    Friend Sub New(ByVal oTreeGrid As TreeGridView)
        oGrid = oTreeGrid
        bRoot = True
        bExpanded = True
    End Sub

    Public ReadOnly Property Nodes As TreeGridNodeCollection
        Get
            If oNodes Is Nothing Then oNodes = New TreeGridNodeCollection(Me)
            Return oNodes
        End Get
    End Property

    ''' <summary>The parent node (the hidden root for the first level).</summary>
    Public ReadOnly Property Parent As TreeGridNode
        Get
            Return oParent
        End Get
    End Property

    ''' <summary>1 for the first level, 2 for its children and so on.</summary>
    Public ReadOnly Property Level As Integer
        Get
            Dim iLevel As Integer = 0
            Dim oWalk As TreeGridNode = oParent
            While oWalk IsNot Nothing
                iLevel += 1
                oWalk = oWalk.oParent
            End While
            Return iLevel
        End Get
    End Property

    ''' <summary>The position among the nodes of the same parent.</summary>
    Public Shadows ReadOnly Property Index As Integer
        Get
            If oParent Is Nothing Then Return -1
            Return oParent.Nodes.IndexOf(Me)
        End Get
    End Property

    Public ReadOnly Property HasChildren As Boolean
        Get
            Return oNodes IsNot Nothing AndAlso oNodes.Count > 0
        End Get
    End Property

    Public ReadOnly Property IsExpanded As Boolean
        Get
            Return bExpanded
        End Get
    End Property

    Friend ReadOnly Property IsLastSibling As Boolean
        Get
            Return oParent Is Nothing OrElse Index = oParent.Nodes.Count - 1
        End Get
    End Property

    Public Function Expand() As Boolean
        If Not bExpanded Then
            bExpanded = True
            If bSited Then
                Dim iRow As Integer = MyBase.Index + 1
                For Each oChild As TreeGridNode In Nodes
                    iRow = oChild.SiteAt(iRow)
                Next
                oGrid.InvalidateRow(MyBase.Index)
            End If
        End If
        Return True
    End Function

    Public Function Collapse() As Boolean
        If bExpanded Then
            bExpanded = False
            For Each oChild As TreeGridNode In Nodes
                oChild.UnSite()
            Next
            If bSited Then oGrid.InvalidateRow(MyBase.Index)
        End If
        Return True
    End Function

    ' Called by the collection when oChild has been put at iIndex among the children.
    Friend Sub ChildAdded(ByVal oChild As TreeGridNode, ByVal iIndex As Integer)
        oChild.oParent = Me
        If oGrid Is Nothing Then Return
        oChild.Attach(oGrid)
        If bRoot OrElse (bSited AndAlso bExpanded) Then
            Dim iRow As Integer
            If iIndex > 0 Then
                iRow = Nodes(iIndex - 1).LastRowIndex() + 1
            ElseIf bRoot Then
                iRow = 0
            Else
                iRow = MyBase.Index + 1
            End If
            oChild.SiteAt(iRow)
        End If
    End Sub

    Friend Sub ChildRemoved(ByVal oChild As TreeGridNode)
        oChild.UnSite()
        oChild.oParent = Nothing
    End Sub

    ' Gives the node and its children the grid's cells (with the values given to Add).
    Private Sub Attach(ByVal oTreeGrid As TreeGridView)
        oGrid = oTreeGrid
        If Cells.Count = 0 AndAlso oGrid.Columns.Count > 0 Then CreateCells(oGrid)
        If oValues IsNot Nothing Then
            SetValues(oValues)
            oValues = Nothing
        End If
        If oNodes IsNot Nothing Then
            For Each oChild As TreeGridNode In oNodes
                oChild.Attach(oTreeGrid)
            Next
        End If
    End Sub

    ' Inserts the node as grid row iRow, then its shown children; returns the next free row.
    Private Function SiteAt(ByVal iRow As Integer) As Integer
        oGrid.Rows.Insert(iRow, Me)
        bSited = True
        iRow += 1
        If bExpanded AndAlso oNodes IsNot Nothing Then
            For Each oChild As TreeGridNode In oNodes
                iRow = oChild.SiteAt(iRow)
            Next
        End If
        Return iRow
    End Function

    ' Takes the node and its children out of the grid rows.
    Private Sub UnSite()
        If oNodes IsNot Nothing Then
            For Each oChild As TreeGridNode In oNodes
                oChild.UnSite()
            Next
        End If
        If bSited Then
            oGrid.Rows.Remove(Me)
            bSited = False
        End If
    End Sub

    ' The last grid row taken by the node and its shown children (-1 for an empty root).
    Private Function LastRowIndex() As Integer
        If bExpanded AndAlso (bRoot OrElse bSited) AndAlso HasChildren Then Return oNodes(oNodes.Count - 1).LastRowIndex()
        If bRoot Then Return -1
        Return MyBase.Index
    End Function

End Class

''' <summary>The child nodes of a node (or the first level of a grid).</summary>
Public Class TreeGridNodeCollection
    Inherits Collection(Of TreeGridNode)

    Private ReadOnly oOwner As TreeGridNode

    Friend Sub New(ByVal oOwnerNode As TreeGridNode)
        oOwner = oOwnerNode
    End Sub

    ''' <summary>Adds a node whose cells hold the values, in column order.</summary>
    Public Overloads Function Add(ByVal ParamArray values As Object()) As TreeGridNode
        Dim oNode As New TreeGridNode With {.oValues = values}
        MyBase.Add(oNode)
        Return oNode
    End Function

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As TreeGridNode)
        MyBase.InsertItem(index, item)
        oOwner.ChildAdded(item, index)
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        Dim oNode As TreeGridNode = Me(index)
        MyBase.RemoveItem(index)
        oOwner.ChildRemoved(oNode)
    End Sub

    Protected Overrides Sub ClearItems()
        Dim oOld As New List(Of TreeGridNode)(Me)
        MyBase.ClearItems()
        For Each oNode As TreeGridNode In oOld
            oOwner.ChildRemoved(oNode)
        Next
    End Sub

End Class

''' <summary>The column that shows the tree (indent, glyph and lines before the text).</summary>
Public Class TreeGridColumn
    Inherits DataGridViewTextBoxColumn

    Public Sub New()
        CellTemplate = New TreeGridCell()
    End Sub

End Class

''' <summary>The cell of the tree column.</summary>
Public Class TreeGridCell
    Inherits DataGridViewTextBoxCell

    ''' <summary>Width of one level of indent; the glyph sits in the last one.</summary>
    Friend Const INDENT As Integer = 20

    ' The content (a click on it raises CellContentClick) is the text after the indent and glyph.
    Protected Overrides Function GetContentBounds(ByVal graphics As Graphics, ByVal cellStyle As DataGridViewCellStyle, ByVal rowIndex As Integer) As Rectangle
        Dim oBounds As Rectangle = MyBase.GetContentBounds(graphics, cellStyle, rowIndex)
        Dim oNode As TreeGridNode = TryCast(OwningRow, TreeGridNode)
        If oNode Is Nothing OrElse oNode.Parent Is Nothing Then Return oBounds
        oBounds.Offset(oNode.Level * INDENT + 2, 0)
        Return oBounds
    End Function

    Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer,
                                  ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String,
                                  ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
        Dim oNode As TreeGridNode = TryCast(OwningRow, TreeGridNode)
        If oNode Is Nothing OrElse oNode.Parent Is Nothing Then
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
            Return
        End If
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)

        Dim iLevel As Integer = oNode.Level
        Dim iMidX As Integer = cellBounds.X + (iLevel - 1) * INDENT + INDENT \ 2
        Dim iMidY As Integer = cellBounds.Y + cellBounds.Height \ 2
        Dim oState As GraphicsState = graphics.Save()
        graphics.SetClip(cellBounds, CombineMode.Intersect)

        Dim oTreeGrid As TreeGridView = TryCast(DataGridView, TreeGridView)
        If oTreeGrid IsNot Nothing AndAlso oTreeGrid.ShowLines Then
            Using oPen As New Pen(SystemColors.ControlDark) With {.DashStyle = DashStyle.Dot}
                graphics.DrawLine(oPen, iMidX, iMidY, iMidX + INDENT \ 2, iMidY)
                graphics.DrawLine(oPen, iMidX, cellBounds.Top, iMidX, If(oNode.IsLastSibling, iMidY, cellBounds.Bottom))
                ' The parents that have further siblings below carry their line through this row.
                Dim oAncestor As TreeGridNode = oNode.Parent
                Dim iX As Integer = iMidX
                While oAncestor.Parent IsNot Nothing
                    iX -= INDENT
                    If Not oAncestor.IsLastSibling Then graphics.DrawLine(oPen, iX, cellBounds.Top, iX, cellBounds.Bottom)
                    oAncestor = oAncestor.Parent
                End While
            End Using
        End If

        If oNode.HasChildren Then
            Dim oBox As New Rectangle(iMidX - 4, iMidY - 4, 8, 8)
            Using oBack As New SolidBrush(cellStyle.BackColor)
                graphics.FillRectangle(oBack, oBox)
            End Using
            graphics.DrawRectangle(SystemPens.ControlDarkDark, oBox)
            graphics.DrawLine(SystemPens.ControlText, iMidX - 2, iMidY, iMidX + 2, iMidY)
            If Not oNode.IsExpanded Then graphics.DrawLine(SystemPens.ControlText, iMidX, iMidY - 2, iMidX, iMidY + 2)
        End If

        If (paintParts And DataGridViewPaintParts.ContentForeground) <> 0 AndAlso formattedValue IsNot Nothing Then
            Dim oText As New Rectangle(cellBounds.X + iLevel * INDENT + 2, cellBounds.Y, cellBounds.Width - iLevel * INDENT - 4, cellBounds.Height - 1)
            Dim oColor As Color = If((cellState And DataGridViewElementStates.Selected) <> 0, cellStyle.SelectionForeColor, cellStyle.ForeColor)
            Dim eFlags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
            Select Case cellStyle.Alignment
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                    eFlags = eFlags Or TextFormatFlags.Right
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                    eFlags = eFlags Or TextFormatFlags.HorizontalCenter
            End Select
            TextRenderer.DrawText(graphics, formattedValue.ToString(), cellStyle.Font, oText, oColor, eFlags)
        End If
        graphics.Restore(oState)
    End Sub

End Class
