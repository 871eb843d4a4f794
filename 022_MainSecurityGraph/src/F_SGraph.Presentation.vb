' Styles the F_SGraph form and its ZedGraph panes with the shared fonts, colors and icons, and
' loads the followed-security data behind its grid and graph. Presentation_F_SGraph applies the
' appearance and styles the master pane's first pane fully and every other pane only by color,
' once the window handle exists. SecurityFollowedLoad uses the refresh type to decide whether to
' recompute, then sets strSecurity from the selection tree and calls
' SecurityFollowedGridLoadBuild, then SecurityFollowedLoadBuild. SecurityGraphLoad repeats the
' grid-and-graph build for each matching form returned by the plugin.
' SecurityFollowedGridLoadBuild loads rows into oDataSetMain and keeps a running value per group,
' splitting a row in two where that value changes sign.
Imports Microsoft.VisualBasic.Strings
Imports System.Deployment
Imports System.ApplicationIdentity
Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass.classMain
Imports GesFineMsg.F_GMsg
Imports System.Environment
Imports System.Math
Imports System.Convert
Imports GesFineIcon.M_GIcon
Imports GesFineClass.M_Cache
Imports PluginUIInterface
Imports System.Drawing
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports ExpandableGridView.ExpandableGridView
Imports ZedGraph
Imports ToolGraph.ToolG_GenericGraph
Imports MainSecurityGraph.MainSG_Define

Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

#Region "MainControl"

#End Region

#Region "Present"
    ''' <summary>Initialize Form</summary>
    Public Function Presentation_F_SGraph(oF_SGraph As F_SGraph, bMainForm As Boolean) As Boolean
        Try
            ' The flag is raised only around Set_ScalePanel; the Catch also lowers it, so a
            ' failure while scaling does not leave it set.
            bGlobalInProgress = True
            oF_SGraph.Font = oFontMain
            Set_ScalePanel(oF_SGraph, oF_SGraph.Controls, Nothing)
            bGlobalInProgress = False

            ' Only the main form gets a hand cursor on Label23, which is also underlined further
            ' down.
            If bMainForm = True Then
                oF_SGraph.Label23.Cursor = Cursors.Hand
            End If

            ' Icons are chosen by fixed index in the shared image lists, so reordering those lists
            ' changes which picture each button shows.
            oF_SGraph.ToolStripSplitButton2.Image = oIcon.ImageList_generic.Images(4)
            oF_SGraph.ToolStripModifiableGraphButton.Image = oIcon.ImageList_generic.Images(0)
            oF_SGraph.ToolStripModifiableGraphButton.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_SGraph.ToolStripSplitButton1.Image = oIcon.ImageList_generic.Images(1)
            oF_SGraph.ToolStripButton2.Image = oIcon.ImageList_generic.Images(0)
            oF_SGraph.ToolStripDropDownButton1.Image = oIcon.ImageList_generic.Images(26)
            oF_SGraph.TSMI_FermerGraphique.Image = oIcon.ImageList_graphmenu.Images(31)
            oF_SGraph.ToolStripZoomButton.Image = oIcon.ImageList_generic.Images(7)
            oF_SGraph.TSMI_ChoixDonnees.Image = oIcon.ImageList_graphmenu.Images(17)
            oF_SGraph.TSMI_UnZoom.Image = oIcon.ImageList_graphmenu.Images(20)
            oF_SGraph.TSMI_Hachures.Image = oIcon.ImageList_graphmenu.Images(31)

            oF_SGraph.Label1.ForeColor = GesFineColor.ColorTextSelect
            oF_SGraph.TSMI_FermerGraphique.DropDownDirection = ToolStripDropDownDirection.BelowLeft


            oF_SGraph.Label5.ForeColor = GesFineColor.ColorTextControl
            oF_SGraph.Label12.ForeColor = GesFineColor.ColorTextControl
            oF_SGraph.SplitContainerOption.Panel1.ForeColor = GesFineColor.ColorTextControl
            ' Label14 uses the main font's name at one point larger, with its style passed through
            ' Set_FontStyleAddOnly together with Bold.
            oF_SGraph.Label14.Font = New Font(oFontMain.Name, oFontMain.Size + 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_SGraph.Label14.ForeColor = GesFineColor.ColorTextSelect


            oF_SGraph.TSMI_SupprOxDim.Image = oIcon.ImageList_generic.Images(17)
            oF_SGraph.Label23.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))


            oF_SGraph.graphique.MasterPane.Border.Color = GesFineColor.ColorGraphBack
            oF_SGraph.graphique.MasterPane.Fill.Color = GesFineColor.ColorGraphBack

            ' Columns are looked up by the grid's name plus a suffix; if a name does not match,
            ' the lookup yields nothing and the property access throws, so the function lands in
            ' the Catch and returns False.
            oF_SGraph.dgv_Donnees.Columns(oF_SGraph.dgv_Donnees.Name + "_Value").DefaultCellStyle.ForeColor = GesFineColor.ColorTextValue
            oF_SGraph.dgv_Donnees.Columns(oF_SGraph.dgv_Donnees.Name + "_ValueType").DefaultCellStyle.ForeColor = GesFineColor.ColorTextValueDark
            oF_SGraph.dgv_Donnees.Columns(oF_SGraph.dgv_Donnees.Name + "_Entry").DefaultCellStyle.ForeColor = GesFineColor.ColorTextValueDark
            oF_SGraph.dgv_Donnees.Columns(oF_SGraph.dgv_Donnees.Name + "_Expose").DefaultCellStyle.ForeColor = GesFineColor.ColorTextValueDark
            Presentation_DGVReadOnly(oF_SGraph.dgv_Donnees)

            oF_SGraph.Column1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Panes are styled only after the handle exists. Index 0 gets the full styling with
            ' fonts and margin, and later panes get colors only.
            If oF_SGraph.IsHandleCreated = True Then
                For i As Integer = 0 To oF_SGraph.graphique.MasterPane.PaneList.Count - 1
                    If i = 0 Then
                        Presentation_ZGraphControl(oF_SGraph.graphique, oF_SGraph.graphique.MasterPane(0))
                    Else
                        Presentation_GraphPane(oF_SGraph.graphique.MasterPane(i))
                    End If
                Next
                ' Invalidate forces a repaint so the new colors show without waiting for another
                ' redraw.
                oF_SGraph.graphique.Invalidate()
            End If

            ' Success returns True and any exception returns False without showing a message,
            ' unlike the other methods here, which show a dialog.
            Return True
        Catch ex As Exception
            bGlobalInProgress = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives one pane the full look: pane and chart fill, a top margin of 15, and tic and grid
    ''' colors. Scale fonts on X, Y and Y2 are sized from the main font's height minus 2, so a
    ''' height of 15 gives a size of 13.
    ''' </summary>
    Private Sub Presentation_ZGraphControl(oZGraphControl As ZedGraph.ZedGraphControl, oGraphPane As ZedGraph.GraphPane)
        Try
            'Modify Master ZGraphControl
            With oGraphPane
                'PANE
                .Fill.Color = GesFineColor.ColorGraphBack
                .Margin.Top = 15.0F
                'CHART
                .Chart.Fill.Type = ZedGraph.FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis
                'XAXIS
                With .XAxis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With
                'YAXIS
                With .YAxis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With
                'Y2AXIS
                With .Y2Axis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = GesFineColor.ColorGraphText
                    .Color = GesFineColor.ColorGraphAxis
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With
            End With
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.FGMsg_Icon.IconError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Secondary panes only get fill, chart border, X tic and Y axis colors. Their fonts, margins,
    ''' grids and Y2 axis keep whatever they had.
    ''' </summary>
    Private Sub Presentation_GraphPane(oGraphPane As ZedGraph.GraphPane)
        Try
            'Modify Master ZGraphControl
            With oGraphPane
                'PANE
                .Fill.Color = GesFineColor.ColorGraphBack
                'CHART
                .Chart.Fill.Type = ZedGraph.FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorGraphBackChart
                .Chart.Border.Color = GesFineColor.ColorGraphAxis
                'XAXIS
                With .XAxis
                    .MajorTic.Color = GesFineColor.ColorGraphAxis
                    .MinorTic.Color = GesFineColor.ColorGraphAxis
                End With
                'YAXIS
                With .YAxis
                    .Color = GesFineColor.ColorGraphAxis
                End With
            End With
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.FGMsg_Icon.IconError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes this form's followed-security grid and graph from the current selection in the
    ''' security-select plugin's tree, but only when the refresh type requires it.
    ''' </summary>
    Public Sub SecurityFollowedLoad(oRefreshType As RefreshType, bRebuildTGV As Boolean)
        Try
            'Check Disposing
            If Me.Disposing = True OrElse Me.IsDisposed = True OrElse Me.Created = False Then
                Exit Sub
            End If
            ' DirectCast throws if the plugin does not hand back an IPlugin whose control is a
            ' TreeView; the Catch then shows the error.
            Dim oTreeView As TreeView = DirectCast(DirectCast(Get_Plugin(PlugIn_SecuritySelect_Name, True), IPlugin).ReturnControlOfItems(), TreeView)
            Dim bTreatment As Boolean = False
            ' FirstLoad and MustRefresh always recompute. CanRefresh recomputes only when
            ' ComboClasses is at index 1. Anything else, including CanRefresh at another index,
            ' only invokes the presentation sub with True and reloads no data.
            If oRefreshType = RefreshType.FirstLoad OrElse oRefreshType = RefreshType.MustRefresh Then
                bTreatment = True
            ElseIf oRefreshType = RefreshType.CanRefresh AndAlso ComboClasses.SelectedIndex = 1 Then
                bTreatment = True
            Else
                Run_SubStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, MainSG_Name), MainSG_Space, MainSG_SubPresentation_F_GraphSecurityFollowedVL, New Object() {True})
            End If
            If bTreatment = True Then
                ' The in-construction state with the computing message is shown before the work
                ' starts.
                Run_SubStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, MainSG_Name), MainSG_Space, MainSG_SubPresentation_SecurityInConstruction, New Object() {oRM.GetString(ResGMSG.MSG_Computing), True})
                ' strSecurity must be set first, because the grid build below is called with id 0
                ' and then reads strSecurity.iIdSecurity.
                strSecurity = Get_SecurityCheckUnique(oTreeView, Get_SecurityListCheck(oTreeView, String.Empty).iIdList)
                ' Passing 0 makes the build use this form's own names and also rebuild the parent
                ' F_SFollow grid.
                SecurityFollowedGridLoadBuild(oRefreshType, 0, bRebuildTGV)
                ' The four display flags come from the XML reference document, and the default
                ' passed with each key is ResGMSG.MSG_True.
                SecurityFollowedLoadBuild(Me, oTreeView,
                                          MainSG_SubGraphSecurityFollowedVLMain + MainSG_SubGraphSecurityFollowedVLSuffix,
                                          MainSG_SubGraphSecurityFollowedVLMainControl,
                                          ResGMSG.MSG_ShowClose,
                                          ResGMSG.MSG_ShowEvent,
                                          ResGMSG.MSG_ShowAlert,
                                          oRefreshType,
                                          GetXml_KeyBoolean(XmlDocReference, MainSG_XmlStockFollowedVLShowClose, ResGMSG.MSG_True),
                                          GetXml_KeyBoolean(XmlDocReference, MainSG_XmlStockFollowedVLShowOperation, ResGMSG.MSG_True),
                                          GetXml_KeyBoolean(XmlDocReference, MainSG_XmlStockFollowedVLShowAlert, ResGMSG.MSG_True),
                                          GetXml_KeyBoolean(XmlDocReference, MainSG_XmlStockFollowedVLShowStep, ResGMSG.MSG_True))

                'multiselection
                SecurityFollowedShowMultiSelectionValue()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.FGMsg_Icon.IconError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid and graph of each form from the plugin's list whose name matches this
    ''' form. An iIdSecurity of 0 selects all of them; otherwise only those whose strSecurity has
    ''' that id.
    ''' </summary>
    Public Sub SecurityGraphLoad(oRefreshType As RefreshType, Optional iIdSecurity As Integer = 0)
        Try
            Dim oSGF As Object = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, MainSG_Name), MainSG_Space, MainSG_FunctionGetSGForm, Nothing)
            If oSGF Is Nothing Then
                Exit Sub
            End If

            ' The Object is converted to a Form array; a result of another type throws and is
            ' reported by the Catch.
            Dim oSGFTab As Form() = oSGF
            If oSGFTab Is Nothing OrElse oSGFTab.Length <= 0 Then Exit Sub

            Dim oTVSelect As TreeView = DirectCast(DirectCast(Get_Plugin(PlugIn_SecuritySelect_Name, True), IPlugin).ReturnControlOfItems(), TreeView)
            Dim oSGRF As Form
            Dim oSGR As F_SGraph

            For Each oSGRF In oSGFTab
                ' Only forms with this form's name are treated and cast to F_SGraph.
                If oSGRF.Name Is Me.Name Then
                    oSGR = CType(oSGRF, F_SGraph)

                    If iIdSecurity = 0 OrElse oSGR.strSecurity.iIdSecurity = iIdSecurity Then
                        ' The build runs on this form, so this form's ComboClasses drives it. The
                        ' security id makes the dataset tables unique per form and skips the
                        ' parent rebuild unless the id is 0.
                        SecurityFollowedGridLoadBuild(oRefreshType, oSGR.strSecurity.iIdSecurity, False)
                        'Load Me       
                        SecurityFollowedLoadBuild(oSGR, oTVSelect,
                                                  MainSG_DataGridView_SecurityFollowed & oSGR.strSecurity.iIdSecurity,
                                          MainSG_ZGraphControl_Graph & oSGR.strSecurity.iIdSecurity,
                                          MainSG_SplitContainer_GraphFollow & oSGR.strSecurity.iIdSecurity,
                                          MainSG_Panel_Display & oSGR.strSecurity.iIdSecurity,
                                          MainSG_TableLayoutPanel_GraphInfo & oSGR.strSecurity.iIdSecurity,
                                          oRefreshType,
                                          oSGR.bSecurityFollowedShowTips,
                                          oSGR.bSecurityFollowedShowOperation,
                                          oSGR.bSecurityFollowedShowAlert,
                                          oSGR.bSecurityFollowedShowStep)
                    End If
                End If
            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.FGMsg_Icon.IconError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region


#Region "Desing"
    ''' <summary>
    ''' Builds the dataset tables for one security. For example, with iIdSecurity 0 and
    ''' strSecurity.iIdSecurity 42, the query uses 42, the tables end in 0, and the parent F_SFollow
    ''' is rebuilt. With iIdSecurity 42, the tables end in 42 and the parent is not called.
    ''' </summary>
    Private Sub SecurityFollowedGridLoadBuild(oRefreshType As RefreshType, ByVal iIdSecurity As Integer, bRebuildTGV As Boolean)
        Try
            Dim iIdSecurityAcc As Integer
            If iIdSecurity = 0 Then
                iIdSecurityAcc = strSecurity.iIdSecurity
            Else
                iIdSecurityAcc = iIdSecurity
            End If

            ' The list id is read from the XML reference document, with an empty default.
            Dim iIdSecurityFollowedList As Integer = GetXml_KeyInteger(XmlDocReference, MainSG_XmlSecurityFollowedList, String.Empty)
            ' The class id comes from a function in the tutorial plugin, whose path is its folder
            ' combined under the plugin's own directory.
            Dim iIdTS_Class As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, MainSG_Tuto_Name), MainSGT_Name), MainSGT_Space, MainSGT_FunctionGetTuto, Nothing))

            Dim sWhere As String = String.Empty
            ' sWhere starts empty and is handed to Get_AccountListSecurityCheck before being
            ' passed to SecurityTSLoad.
            Get_AccountListSecurityCheck(sWhere)
            SecurityTSLoad(iIdSecurityFollowedList, iIdTS_Class, oRefreshType, MainSG_SplitContainer_GraphFollow & iIdSecurity, MainSG_TableLayoutPanel_GraphInfo & iIdSecurity, ComboClasses.SelectedIndex, False, sWhere, False, iIdSecurityAcc.ToString, Date.Today, False, String.Empty, False)

            ' The query text is built by concatenating the ids, a SQL boolean and fixed numbers in
            ' this order, so reordering these pieces changes the query.
            Dim sLoadSL As String = "" & iIdSecurityFollowedList & "" & iIdTS_Class & "" & Get_BoolToSQL(True) & "" & iIdSecurityAcc & "" & 120 & "" & 130 & "" & 270 & "" & 20 & "" & 280 & ""

            LoadTableBddInTableDts(MainSG_ZGraphControl_Graph & iIdSecurity, sLoadSL, oConnection, oDataSetMain, Nothing)
            ' Two Decimal columns are appended after the load so that values computed in the loop
            ' can be stored on each row.
            oDataSetMain.Tables(MainSG_ZGraphControl_Graph & iIdSecurity).Columns.Add("", GetType(Decimal))
            oDataSetMain.Tables(MainSG_ZGraphControl_Graph & iIdSecurity).Columns.Add("", GetType(Decimal))

            Dim dCumul As Decimal
            Dim dCumulPrevious As Decimal
            Dim iIdGroup As Integer = 0
            ' The count is taken once, so rows appended by the split below are never visited by
            ' the loop.
            Dim iRowsCount As Integer = oDataSetMain.Tables(MainSG_ZGraphControl_Graph & iIdSecurity).Rows.Count
            Dim oRow As DataRow
            Dim oStatus As TSStatus
            Dim oItemArray As Object()
            Dim oNewRow As DataRow
            Dim dValue As Decimal

            For iRow As Integer = 0 To iRowsCount - 1
                oRow = oDataSetMain.Tables(MainSG_ZGraphControl_Graph & iIdSecurity).Rows(iRow)
                ' The running value and its previous value reset to 0 whenever the group field
                ' changes from the previous row's value. For example, groups 5, 5, 7 reset on the
                ' first and third rows, so rows of one group must be contiguous.
                If CInt(oRow("")) <> iIdGroup Then
                    iIdGroup = CInt(oRow(""))
                    dCumul = 0
                    dCumulPrevious = 0
                End If
                ' dCumulPrevious holds the value from before this row is handed to
                ' Get_TSOCalculValueCumul, so the pair brackets this row's change.
                dCumulPrevious = dCumul
                Get_TSOCalculValueCumul(CDate(oRow("")).Date, False, oRow, dCumul, 0, 0, 0, Nothing, 1, 1)
                oRow("") = dCumul
                oRow("") = dCumulPrevious
                ' Only rows whose field equals 2 go through the status mapping and the split.
                If CInt(oRow("")) = 2 Then
                    ' While the running value is negative, Sell and Buy statuses are rewritten as
                    ' 100 and 200.
                    If dCumul < 0 AndAlso CInt(oRow("")) = 2 Then
                        oStatus = CType(CInt(oRow("")), TSStatus)
                        Select Case oStatus
                            Case TSStatus.Sell
                                oRow("") = 100
                            Case TSStatus.Buy
                                oRow("") = 200
                        End Select
                    End If
                    ' A split happens only on a strict sign change, such as 30 to -20. Moving to
                    ' or from exactly zero does not split.
                    If (dCumulPrevious > 0 AndAlso dCumul < 0) OrElse (dCumulPrevious < 0 AndAlso dCumul > 0) Then
                        If CInt(oRow("")) = 2 Then
                            ' The new row starts as a copy of the current row's values, then gets
                            ' the negated field, the current running value and a zero.
                            oNewRow = oDataSetMain.Tables(MainSG_ZGraphControl_Graph & iIdSecurity).NewRow()
                            oItemArray = oRow.ItemArray
                            oNewRow.ItemArray = oItemArray
                            oNewRow("") = -CInt(oRow(""))
                            oNewRow("") = dCumul
                            oNewRow("") = 0
                            ' Each half carries its own magnitude; with 30 and -20, the original
                            ' row gets 30 and the new row gets 20.
                            If oRow("") IsNot DBNull.Value Then
                                oRow("") = Math.Abs(dCumulPrevious)
                                oNewRow("") = Math.Abs(dCumul)
                            End If
                            If oRow("") IsNot DBNull.Value Then
                                dValue = CDec(oRow(""))
                                ' The amount is divided in proportion to the distance to zero.
                                ' With an amount of 500, a previous value of 30 and a current
                                ' value of -20, 500 × |30 / -50| = 300, rounded to the decimals
                                ' given by the row. The new row gets 200. The divisor is never
                                ' zero because the signs differ.
                                oRow("") = Math.Round(dValue * Math.Abs(dCumulPrevious / (dCumul - dCumulPrevious)), CInt(oRow("")))
                                oNewRow("") = dValue - CDec(oRow(""))
                            End If
                            ' The new row goes to the end of the table and is not revisited,
                            ' because the loop bound was fixed earlier.
                            oDataSetMain.Tables(MainSG_ZGraphControl_Graph & iIdSecurity).Rows.Add(oNewRow)
                            ' The original row is given a running value of 0 with its previous
                            ' value kept, and its Sell or Buy status is remapped to 100 or 200.
                            oRow("") = 0
                            oRow("") = dCumulPrevious
                            Select Case CType(CInt(oRow("")), TSStatus)
                                Case TSStatus.Sell
                                    oRow("") = 100
                                Case TSStatus.Buy
                                    oRow("") = 200
                            End Select
                        End If
                    End If
                End If
            Next

            ' A second query built from the security id, used twice, fills the display table named
            ' with the same suffix.
            sLoadSL = "" & iIdSecurityAcc & "" & iIdSecurityAcc & ""
            LoadTableBddInTableDts(MainSG_Panel_Display & iIdSecurity, sLoadSL, oConnection, oDataSetMain, Nothing)

            ' Only the primary call with id 0 rebuilds the parent form. The CType throws if the
            ' parent is not an F_SFollow, and the Catch reports it.
            If iIdSecurity = 0 Then
                CType(Me.ParentForm, F_SFollow).SecurityFollowedGridLoadBuild(strSecurity, oRefreshType, bRebuildTGV)
            End If
        Catch ex As Exception
            ' Any failure is shown with its stack trace; tables loaded or rows split before the
            ' failure stay in the dataset as they are.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.FGMsg_Icon.IconError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
