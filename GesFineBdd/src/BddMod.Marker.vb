' The markers (tables t_SelectMarker: idmrk, name_crypt, color and r_SelectMarker: idmrk, idele, idchannel, the
' markers of an element on a channel) and the trees that list them (the marker panel 037, the marker tabs of 012 and
' 015): each node is keyed by the marker's id, its Tag a Marker, its image the square of its colour (TVMarkerColor).
' The name and colour are asked in the marker dialog, the target of a merge in the marker picker, both of the
' marker plug-in (its OpenForm1 / OpenForm2). A marker's name is crypted with the key of its channel: the holder
' ticked in the holder panel, as the marker panel reads them.
Partial Public Module BddMod

    ''' <summary>Key of the marker plug-in (037) and suffix of its tables.</summary>
    Public Const C_PLUGIN_MARKER As String = "SelectMarker"

    ''' <summary>Adds a marker (name and colour asked in the marker dialog) to the tree's element and channel; its node comes ticked.</summary>
    Public Sub TVMarkerAdd(ByVal oTreeView As TreeView)
        Try
            Dim oMarker As New Marker
            oMarker.oColor = GesFineColor.ColorMarkerDefault
            oMarker = Get_MarkerFromDialog(FormType.Add, oTreeView, oMarker)
            If String.IsNullOrEmpty(oMarker.stNameDecrypted) Then Exit Sub

            Dim iChannel As Integer = Get_IdHolderChecked()
            oMarker.stNameCrypted = Get_MarkerEncrypt(iChannel).EncryptData(oMarker.stNameDecrypted)
            Dim oParameters As New ParametersSQL
            oParameters.Add("@Name", oMarker.stNameCrypted, DbType.String)
            oParameters.Add("@Color", oMarker.oColor.ToArgb(), DbType.Int32)
            oParameters.Add("@Element", GetXml_KeyInteger(XmlDocReference, "/N_Plugins/N_Plugin[@Name='" & C_PLUGIN_MARKER & "']/N_Element_Modif", String.Empty), DbType.Int32)
            oParameters.Add("@Channel", iChannel, DbType.Int32)
            If Not ExecuteSQLNonQuery("INSERT INTO t_" & C_PLUGIN_MARKER & " (name_crypt, color) VALUES (@Name, @Color);" &
                                      "INSERT INTO r_" & C_PLUGIN_MARKER & " (idmrk, idele, idchannel) VALUES (last_insert_rowid(), @Element, @Channel);",
                                      oConnection, True, True, True, oParameters, String.Empty) Then Exit Sub
            oMarker.iIdMarker = Get_IdMaxTableNoInDataset("idmrk", Nothing, Nothing, "t_" & C_PLUGIN_MARKER, oConnection, oDataSetMain)

            TVMarkerColor(oIcon.ImageList_mrk, oMarker.oColor)
            Dim oNode As TreeNode = oTreeView.Nodes.Add(oMarker.iIdMarker.ToString, oMarker.stNameDecrypted, oMarker.oColor.ToArgb().ToString)
            oNode.Tag = oMarker
            oNode.Checked = True
            oTreeView.SelectedNode = oNode
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_PLUGIN_MARKER, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>Changes the name and colour of the selected marker (marker dialog).</summary>
    Public Sub TVMarkerModify(ByVal oTreeView As TreeView)
        Try
            Dim oNode As TreeNode = Get_MarkerNodeSelected(oTreeView)
            If oNode Is Nothing Then Exit Sub
            Dim oMarker As Marker = Get_MarkerFromDialog(FormType.Update, oTreeView, CType(oNode.Tag, Marker))
            If String.IsNullOrEmpty(oMarker.stNameDecrypted) Then Exit Sub

            oMarker.stNameCrypted = Get_MarkerEncrypt(Get_IdHolderChecked()).EncryptData(oMarker.stNameDecrypted)
            Dim oParameters As New ParametersSQL
            oParameters.Add("@Name", oMarker.stNameCrypted, DbType.String)
            oParameters.Add("@Color", oMarker.oColor.ToArgb(), DbType.Int32)
            oParameters.Add("@Id", oMarker.iIdMarker, DbType.Int32)
            If Not ExecuteSQLNonQuery("UPDATE t_" & C_PLUGIN_MARKER & " SET name_crypt = @Name, color = @Color WHERE idmrk = @Id;",
                                      oConnection, True, True, False, oParameters, String.Empty) Then Exit Sub

            TVMarkerColor(oIcon.ImageList_mrk, oMarker.oColor)
            oNode.Text = oMarker.stNameDecrypted
            oNode.ImageKey = oMarker.oColor.ToArgb().ToString
            oNode.SelectedImageKey = oNode.ImageKey
            oNode.Tag = oMarker
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_PLUGIN_MARKER, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>Deletes the selected marker and its links (after a question when bAsk).</summary>
    Public Sub TVMarkerDelete(ByVal oTreeView As TreeView, ByVal bAsk As Boolean)
        Try
            Dim oNode As TreeNode = Get_MarkerNodeSelected(oTreeView)
            If oNode Is Nothing Then Exit Sub
            If bAsk AndAlso oMsg.ShowDialog(String.Format(oRM.GetString("TVMarker_Delete"), oNode.Text), oRM.GetString("L_Marker"),
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub

            Dim oParameters As New ParametersSQL
            oParameters.Add("@Id", CType(oNode.Tag, Marker).iIdMarker, DbType.Int32)
            If Not ExecuteSQLNonQuery("DELETE FROM r_" & C_PLUGIN_MARKER & " WHERE idmrk = @Id;DELETE FROM t_" & C_PLUGIN_MARKER & " WHERE idmrk = @Id;",
                                      oConnection, True, True, True, oParameters, String.Empty) Then Exit Sub
            oNode.Remove()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_PLUGIN_MARKER, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Merges the selected marker into the one chosen in the marker picker (after a question when bAsk): its links
    ''' go to that marker, then it is deleted.
    ''' </summary>
    Public Sub TVMarkerMerge(ByVal oTreeView As TreeView, ByVal bAsk As Boolean)
        Try
            Dim oNode As TreeNode = Get_MarkerNodeSelected(oTreeView)
            If oNode Is Nothing Then Exit Sub
            Dim iIdSource As Integer = CType(oNode.Tag, Marker).iIdMarker
            Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin(C_PLUGIN_MARKER, True)
            If oPlugin Is Nothing Then Exit Sub
            Dim iIdTarget As Integer = CInt(oPlugin.OpenForm2(MarkerType.Pannel, Get_MarkerHandleParent(oTreeView), New Object() {oTreeView, 0}))
            If iIdTarget <= 0 OrElse iIdTarget = iIdSource OrElse oTreeView.Nodes(iIdTarget.ToString) Is Nothing Then Exit Sub
            If bAsk AndAlso oMsg.ShowDialog(String.Format(oRM.GetString("TVMarker_Merge"), oNode.Text, oTreeView.Nodes(iIdTarget.ToString).Text), oRM.GetString("L_Marker"),
                                            MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub

            Dim oParameters As New ParametersSQL
            oParameters.Add("@Source", iIdSource, DbType.Int32)
            oParameters.Add("@Target", iIdTarget, DbType.Int32)
            Dim stR As String = "r_" & C_PLUGIN_MARKER
            If Not ExecuteSQLNonQuery("INSERT INTO " & stR & " (idmrk, idele, idchannel) SELECT @Target, r.idele, r.idchannel FROM " & stR & " r WHERE r.idmrk = @Source " &
                                      "AND NOT EXISTS (SELECT 1 FROM " & stR & " t WHERE t.idmrk = @Target AND t.idele = r.idele AND t.idchannel = r.idchannel);" &
                                      "DELETE FROM " & stR & " WHERE idmrk = @Source;DELETE FROM t_" & C_PLUGIN_MARKER & " WHERE idmrk = @Source;",
                                      oConnection, True, True, True, oParameters, String.Empty) Then Exit Sub
            oTreeView.SelectedNode = oTreeView.Nodes(iIdTarget.ToString)
            oNode.Remove()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, C_PLUGIN_MARKER, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>The selected node when it is a marker of the database (not the root "all markers"); Nothing otherwise.</summary>
    Private Function Get_MarkerNodeSelected(ByVal oTreeView As TreeView) As TreeNode
        Dim oNode As TreeNode = oTreeView.SelectedNode
        If oNode Is Nothing OrElse Not TypeOf oNode.Tag Is Marker Then Return Nothing
        Dim oMarker As Marker = CType(oNode.Tag, Marker)
        If oMarker.bGesFine OrElse oMarker.iIdMarker <= 0 Then Return Nothing
        Return oNode
    End Function

    ''' <summary>The marker as the marker dialog leaves it (an empty Marker when cancelled or when there is no marker plug-in).</summary>
    Private Function Get_MarkerFromDialog(ByVal eFormType As FormType, ByVal oTreeView As TreeView, ByVal oMarker As Marker) As Marker
        Dim oPlugin As PluginUIInterface.IPlugin = Get_Plugin(C_PLUGIN_MARKER, True)
        If oPlugin Is Nothing Then Return New Marker
        Return CType(oPlugin.OpenForm1(eFormType, Get_MarkerHandleParent(oTreeView), New Object() {oTreeView, oMarker}), Marker)
    End Function

    Private Function Get_MarkerHandleParent(ByVal oTreeView As TreeView) As IntPtr
        Dim oForm As Form = oTreeView.FindForm()
        If oForm Is Nothing Then Return IntPtr.Zero
        Return oForm.Handle
    End Function

    Private Function Get_MarkerEncrypt(ByVal iChannel As Integer) As GesFineClass.EncryptData
        Return New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iChannel, Integer.MaxValue))
    End Function

End Module
