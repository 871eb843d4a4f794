' Members that the marker selector (037_SelectMarker) uses: its picker kinds, the colour images of its
' tree and the list of its picker.
Partial Public Module BddMod

    ''' <summary>What the marker picker offers (MarkerSelectForm2.eInputType); ManageSearch is asked by 012.</summary>
    Public Enum MarkerType
        Pannel
        Interpannel
        ManageSearch
    End Enum

    ''' <summary>
    ''' Gives the image list a square of the colour, keyed by its ARGB value as text ("-65536" for red), the key
    ''' that the marker nodes use as image; nothing when the list already holds it.
    ''' </summary>
    Public Sub TVMarkerColor(ByVal oImageList As ImageList, ByVal oColor As Color)
        Dim stKey As String = oColor.ToArgb().ToString(Globalization.CultureInfo.InvariantCulture)
        If oImageList Is Nothing OrElse oImageList.Images.ContainsKey(stKey) Then Return
        Dim oSize As Size = oImageList.ImageSize
        Dim oBitmap As New Bitmap(oSize.Width, oSize.Height)
        Using oGraphics As Graphics = Graphics.FromImage(oBitmap)
            oGraphics.Clear(Color.Transparent)
            Using oBrush As New SolidBrush(oColor)
                oGraphics.FillRectangle(oBrush, 2, 2, oSize.Width - 5, oSize.Height - 5)
            End Using
            If oColor.A > 0 Then oGraphics.DrawRectangle(Pens.DimGray, 2, 2, oSize.Width - 5, oSize.Height - 5)
        End Using
        oImageList.Images.Add(stKey, oBitmap)
    End Sub

    ''' <summary>
    ''' Fills the combo with the markers of the tree (the root "-1" left out), through the table stTable of
    ''' oDataSetMain (columns Id, Name, sorted by name): value the marker id, text its name. With bMarkInput only
    ''' the ticked markers are offered. bInProgress is raised while the combo is filled.
    ''' </summary>
    Public Sub Get_MarkerCombo(ByVal oTreeView As TreeView, ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bMarkInput As Boolean, ByRef bInProgress As Boolean)
        Dim oTable As DataTable
        If oDataSetMain.Tables.Contains(stTable) Then
            oTable = oDataSetMain.Tables(stTable)
            oTable.Clear()
        Else
            oTable = oDataSetMain.Tables.Add(stTable)
            oTable.Columns.Add("Id", GetType(Integer))
            oTable.Columns.Add("Name", GetType(String))
        End If
        For Each oNode As TreeNode In oTreeView.Nodes
            If Not TypeOf oNode.Tag Is Marker Then Continue For
            Dim oMarker As Marker = CType(oNode.Tag, Marker)
            If oMarker.iIdMarker <= 0 OrElse (bMarkInput AndAlso Not oNode.Checked) Then Continue For
            oTable.Rows.Add(oMarker.iIdMarker, oNode.Text)
        Next
        bInProgress = True
        oComboBox.DropDownStyle = ComboBoxStyle.DropDownList
        oComboBox.DataSource = New DataView(oTable, String.Empty, "Name", DataViewRowState.CurrentRows)
        oComboBox.DisplayMember = "Name"
        oComboBox.ValueMember = "Id"
        bInProgress = False
    End Sub

End Module
