' Sets up and tears down the security selection form. bInitData applies the shared font, colours,
' icons and scaling to the form's controls. The Load handler sets the minimum size, the help
' namespace and the plugin initialisation, and FormClosed drops the security tables still held in
' the shared oDataSetMain. The split and alert loaders each query the database for one security
' into a temporary table of oDataSetMain, turn every row into a grid row, then remove that table
' again. Fields ks and kt link bInitData to Load: bInitData hands them to Set_ScaleVariableForm,
' and Load reads them as MinimumSize.
#Region "Imports"
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports System.IO
Imports PluginUIInterface
Imports System.Runtime.InteropServices
Imports GesFineIcon.InternalIcon
#End Region 'Imports

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    ''' <summary>
    ''' Passed to Set_ScaleVariableForm in bInitData and read back in F_Security_Load as the form's
    ''' MinimumSize, so whatever value they hold at load time comes from bInitData having run first;
    ''' otherwise they stay at the Integer default of zero.
    ''' </summary>
    Dim ks As Integer
    Dim kt As Integer

#End Region 'Declaration

#Region "Form"

    ''' <summary>
    ''' Styles every visible element of the form from the shared oFontMain, colour and icon globals.
    ''' It returns True when all assignments succeed. Any exception is swallowed and reported only
    ''' as False, leaving whatever was applied before the failure in place, so the caller must check
    ''' the result.
    ''' </summary>
    Private Function bInitData(ByVal oForm As F_S) As Boolean
        Try
            oForm.Icon = oIconLogoGesFine
            oForm.Font = oFontMain

            Set_ScalePanel(oForm, oForm.Controls, Nothing)
            Set_ScaleDGVColumns(oForm, oForm.DGV_Split)
            Set_ScaleDGVColumns(oForm, oForm.DGV_Alert)
            Set_ScaleDGVColumns(oForm, oForm.DGV_Security)
            ' Width / 2 yields a Double that is converted implicitly with banker's rounding, so a
            ' width of 801 gives 400.5 and the splitter lands at 400, while 803 gives 401.5 and
            ' rounds to 402.
            oForm.SplitContainer1.SplitterDistance = oForm.SplitContainer1.Width / 2

            ' The two literals are handed over unchanged together with ks and kt; F_Security_Load
            ' later turns ks and kt into the minimum size.
            Set_ScaleVariableForm(oForm, 770, 505,
                                  ks,
                                  kt)

            oForm.TV_SecurityType.BackColor = ColorBack
            oForm.TV_SecurityType.ForeColor = ColorText

            oForm.TV_SecurityAlert.BackColor = ColorBack
            oForm.TV_SecurityAlert.ForeColor = ColorText

            ' Each heading label gets its own new Font built from the main font's name and size,
            ' with a style derived by Set_FontStyleAddOnly from the main style and Bold. The
            ' labels therefore follow any change to oFontMain the next time this runs.
            oForm.L_Tab_Split.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.PB_Tab_Split.Image = oIcon.ImageList_generic.Images(INS_Split)

            oForm.L_Tab_Security.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Alert.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))


            oForm.L_Tab_AccountDispo.Font = New Font(oFontMain.Name, oFontMain.Size,
                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_InfoSecurity.Font = New Font(oFontMain.Name, oFontMain.Size,
                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))


            oForm.L_Tab_Account_Potfolio.Font = New Font(oFontMain.Name, oFontMain.Size,
                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Tab_Alert.Image = oIcon.ImageList_generic.Images(INS_Infosecurity)

            oForm.L_Tab_News.Font = New Font(oFontMain.Name, oFontMain.Size,
                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Option.Font = New Font(oFontMain.Name, oFontMain.Size,
                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Future.Font = New Font(oFontMain.Name, oFontMain.Size,
                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Order.Font = New Font(oFontMain.Name, oFontMain.Size,
                                         Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Alert_Event.Font = New Font(oFontMain.Name, oFontMain.Size,
                                         Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Data.Font = New Font(oFontMain.Name, oFontMain.Size,
                                         Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_DPM.Font = New Font(oFontMain.Name, oFontMain.Size,
                                         Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Analyze_Technical.Font = New Font(oFontMain.Name, oFontMain.Size,
                                         Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_Tab_Note.Font = New Font(oFontMain.Name, oFontMain.Size,
                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.TB_Tab_PriceModel.Image = oIcon.ImageList_generic.Images(INS_Infosecurity)


            oForm.PB_Tab_Security.Image = oIcon.ImageList_generic.Images(INS_Infosecurity)
            oForm.CB_IsPrimaryListing.ForeColor = ColorTextSelect

            oForm.L_Tab_Checklist.Font = New Font(oFontMain.Name, oFontMain.Size,
                              Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.L_Tab_EX.Font = New Font(oFontMain.Name, oFontMain.Size,
                              Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.L_Tab_Document.Font = New Font(oFontMain.Name, oFontMain.Size,
                              Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.PB_Split_Add.Image = oIcon.ImageList_generic.Images(INS_Add)
            oForm.PB_Split_Edit.Image = oIcon.ImageList_generic.Images(INS_Edit)
            oForm.PB_Split_Delete.Image = oIcon.ImageList_generic.Images(INS_Delete)
            oForm.PB_Split_Refresh.Image = oIcon.ImageList_generic.Images(INS_Edit)
            oForm.PB_Split_Export.Image = oIcon.ImageList_generic.Images(INS_Export)

            ' The grid is switched to its read-only presentation first, and only then is the
            ' ratio-division column right-aligned, so this alignment is applied on top of the
            ' shared presentation.
            Presentation_DGVReadOnly(oForm.DGV_Split)
            oForm.DGVTC_Sp_RatioDivision.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            oForm.PB_Alert_Add.Image = oIcon.ImageList_generic.Images(INS_Add)
            oForm.PB_Alert_Edit.Image = oIcon.ImageList_generic.Images(INS_Edit)
            oForm.PB_Alert_Delete.Image = oIcon.ImageList_generic.Images(INS_Delete)
            oForm.PB_Alert_Refresh.Image = oIcon.ImageList_generic.Images(INS_Edit)

            oForm.PB_NewValue.Image = oIcon.ImageList_generic.Images(INS_NewValue)

            Presentation_DGVReadOnly(oForm.DGV_Alert)
            oForm.DGVTC_Sa_Value.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Tree nodes pick their icons by index from this list, so node image indexes must
            ' match ImageList_s.
            oForm.TV_SecurityAlert.ImageList = oIcon.ImageList_s

            oForm.TV_SecurityAlert.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oForm.PB_New_Security.Image = oIcon.ImageList_generic.Images(INS_New)
            oForm.PB_Edit_Security.Image = oIcon.ImageList_generic.Images(INS_Edit)
            oForm.PB_Delete_Security.Image = oIcon.ImageList_generic.Images(INS_Delete)
            oForm.PB_Expand_Security.Image = oIcon.ImageList_generic.Images(INS_ExpandAll)

            ' TV_Security uses a different image list from TV_SecurityAlert, so the image indexes
            ' of its nodes refer to ImageList_class.
            oForm.TV_Security.ImageList = oIcon.ImageList_class

            oForm.PB_New_Alert.Image = oIcon.ImageList_generic.Images(INS_Add)

            oForm.PB_New_Com.Image = oIcon.ImageList_generic.Images(INS_Compagny)
            oForm.PB_New_Country.Image = oIcon.ImageList_generic.Images(INS_Flag)
            oForm.PB_New_Index.Image = oIcon.ImageList_generic.Images(INS_MarketIndex)

            oForm.PB_New_InterestRate.Image = oIcon.ImageList_generic.Images(INS_Percent)

            oForm.PB_New_Alert.Image = oIcon.ImageList_generic.Images(INS_Currency)
            oForm.PB_New_Com.Image = oIcon.ImageList_generic.Images(INS_Commodity)
            oForm.PB_New_Country.Image = oIcon.ImageList_generic.Images(INS_CDS)
            oForm.PB_New_Index.Image = oIcon.ImageList_generic.Images(INS_MarketIndex)

            oForm.PB_New_InterestRate.Image = oIcon.ImageList_generic.Images(INS_Percent)

            oForm.PB_New_Currency.Image = oIcon.ImageList_generic.Images(INS_Currency)
            oForm.PB_New_Commodity.Image = oIcon.ImageList_generic.Images(INS_Commodity)
            oForm.PB_New_Crypto.Image = oIcon.ImageList_generic.Images(INS_Crypto)
            oForm.PB_New_CDS.Image = oIcon.ImageList_generic.Images(INS_CDS)
            oForm.PB_New_MarketIndex.Image = oIcon.ImageList_generic.Images(INS_MarketIndex)
            oForm.PB_New_Rate.Image = oIcon.ImageList_generic.Images(INS_Percent)

            oForm.PB_New_Fund.Image = oIcon.ImageList_generic.Images(INS_Fund)

            Presentation_DGVReadOnly(oForm.DGV_Security)

            oForm.TV_Security.BackColor = ColorBack

            oForm.TB_Tab_Option.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TB_Tab_Future.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TB_Tab_Instrument_Ex.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TB_Tab_News.Font = New Font(oFontMain.Name, oFontMain.Size,
                                             Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Reached only if every assignment above completed without throwing.
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs once when the form is first shown. It applies the minimum size computed during
    ''' bInitData, points the help provider at the configured help file, and asks the default plugin
    ''' DLL to run its initialisation routine. Any failure is shown to the user with its stack trace
    ''' rather than stopping the form from opening.
    ''' </summary>
    Private Sub F_Security_Load(sender As Object, e As EventArgs)
        Try

            ' Uses ks and kt as left by bInitData.
            MinimumSize = New Size(ks, kt)

            ' Reference comparison of tree nodes: the selected node must be the very node stored
            ' under the N_Security key. Nodes(key) returns Nothing when no node has that key, so
            ' with no selection and no such node the test is also true.
            If TV_SecurityType.SelectedNode Is TV_SecurityType.Nodes(N_Security.Name) Then
                TV_Security.LabelEdit = True 'Enabled to edit labels
                TV_Security.LabelEdit = False

            End If


            ' The help namespace is read from the reference XML document under XML_Node_Help.
            HP_SecurityHelp.HelpNamespace =
                GetXml_KeyString(XmlDocReference, XML_Node_Help, String.Empty)

            ' The DLL path is the plugin's own directory combined with the default DLL file name,
            ' so the DLL must sit beside the plugin.
            Run_SubStaticFromPlugin(Path.Combine(oPluginMain.Info.DirectoryPath, DllDefaultFileName),
                                                  DllDefaultTableName,
                                                  FM_Mod_Initilisation, True)


        Catch ex As Exception
            ' Same reporting pattern as every handler here: message plus stack trace in a modal
            ' dialog, with no rethrow.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,
                                MsgTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Clears TopMost each time the form is activated.
    ''' </summary>
    Private Sub F_Security_Activated(sender As Object, e As EventArgs)
        TopMost = False
    End Sub

    ''' <summary>
    ''' Called while the form is still closing, with True; FormClosed calls the same helper with
    ''' False once the form is gone.
    ''' </summary>
    Private Sub F_Security_FormClosing(sender As Object, e As FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' Releases the per-security tables that other parts of the form load into the shared
    ''' oDataSetMain, so they are not left in the DataSet after the form closes.
    ''' </summary>
    Private Sub F_Security_FormClosed(sender As Object, e As FormClosedEventArgs)
        Try

            CloseFormTopMost(sender, oHandleParent, False)

            ' oDataSetMain is shared, so it may be Nothing if the form closes before any data was
            ' loaded.
            If oDataSetMain IsNot Nothing Then
                ' Tables(name) returns Nothing for a missing table, while Tables.Remove(name)
                ' throws ArgumentException when the name is absent. Each removal is therefore
                ' guarded, so closing works whichever of these tables were actually loaded.
                ' SecuritySplit and SecurityAlert are not listed because their loaders remove them
                ' straight away.
                If oDataSetMain.Tables(SecurityStock.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityStock.Name)
                End If

                'IF TRIGGER EXISTS DAILER
                If oDataSetMain.Tables(TableName_Trigger) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(TableName_Trigger)
                End If


                If oDataSetMain.Tables(SecurityWBHolding.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityWBHolding.Name)
                End If

                If oDataSetMain.Tables(SecurityWBShareHolder.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityWBShareHolder.Name)
                End If

                If oDataSetMain.Tables(WBShareHolderStock.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(WBShareHolderStock.Name)
                End If

                If oDataSetMain.Tables(SecurityWBShareHolderTS.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityWBShareHolderTS.Name)
                End If

                If oDataSetMain.Tables(WBShareHolderStockTS.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(WBShareHolderStockTS.Name)
                End If

                If oDataSetMain.Tables(SecurityWBShareHolderTSBlock.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityWBShareHolderTSBlock.Name)
                End If

                If oDataSetMain.Tables(SecurityJudgement.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityJudgement.Name)
                End If


                If oDataSetMain.Tables(SecurityDividend.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityDividend.Name)
                End If

                If oDataSetMain.Tables(SecurityNote.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityNote.Name)
                End If


                If oDataSetMain.Tables(SecurityProfile.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityProfile.Name)
                End If

                If oDataSetMain.Tables(SecurityTargetPrice.Name) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(SecurityTargetPrice.Name)
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,
                   MsgTitle,
                   MessageBoxButtons.OK,
                   MessageBoxIcon.None)

        End Try

    End Sub

#End Region 'Form

#Region "Core"

    ''' <summary>
    ''' Refills DGV_Split with the splits of one security. The SQL prefix, the security id and the
    ''' suffix are concatenated into one query. LoadTableBddInTableDts loads the result into a table
    ''' named SecuritySplit.Name, each row is mapped onto oSplit and rendered by
    ''' bPopulateRowDGV_Split, and the table is then removed again.
    ''' </summary>
    Private Sub bLoadSecuritySplit(ByVal oSecurity As SecurityStock)
        Try
            ' Clearing first means a reload never shows rows from the previously selected
            ' security.
            DGV_Split.Rows.Clear()

            Dim oSplit As New SecuritySplit

            Dim sStr As String = STR_SQL_SecuritySplit &
             CStr(oSecurity.iIdSecurity) &
            STR_SQL_SecuritySplit_1st

            LoadTableBddInTableDts(SecuritySplit.Name,
                   sStr,
                   oConnection,
                   oDataSetMain,
                   Nothing)

            ' A DBNull or unconvertible value in any column makes the CInt, CDate, CBool or CDec
            ' conversion throw. The catch below then reports it, and rows already added stay in
            ' the grid.
            For Each oRow As DataRow In oDataSetMain.Tables(SecuritySplit.Name).Rows
                With oSplit
                    .iIdSplit = CInt(oRow(SecuritySplit.oIdSplit.Name))
                    .iIdSecurity = oSecurity.iIdSecurity
                    .oSplitType = CType(oRow(SecuritySplit.oSplitType.Name), SSplitType)
                    ' The date goes through its string form before CDate, so the conversion
                    ' follows the current culture's date format.
                    .dDate = CDate(oRow(SecuritySplit.oDate.Name).ToString)
                    .bRatioDivision = CBool(oRow(SecuritySplit.oRatioDivision.Name))
                    .dcRatioValue = CDec(oRow(SecuritySplit.oRatioValue.Name))
                End With


                ' CreateCells gives the new row one cell per column of DGV_Split, so the column
                ' indexes used by bPopulateRowDGV_Split are valid.
                Dim oRowDataGrid As New DataGridViewRow
                oRowDataGrid.CreateCells(DGV_Split)
                bPopulateRowDGV_Split(oRowDataGrid, oSplit)
                DGV_Split.Rows.Add(oRowDataGrid)
            Next

            ' Removing the table right after the loop keeps the same name free for the next call.
            oDataSetMain.Tables.Remove(SecuritySplit.Name)
            ' FirstDisplayedCell is Nothing when the grid is empty. When rows exist, the first
            ' cell is deselected so the grid opens with no visible selection.
            If DGV_Split.FirstDisplayedCell IsNot Nothing Then
                DGV_Split.FirstDisplayedCell.Selected = False

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,
                                MsgTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.None)

        End Try

    End Sub
    ''' <summary>
    ''' Fills one prepared grid row from a split record; oRow already holds the cells of DGV_Split.
    ''' The record is kept in Tag so later handlers can read it back from the row.
    ''' </summary>
    Private Sub bPopulateRowDGV_Split(ByRef oRow As DataGridViewRow,
                               ByVal oNote As SecuritySplit)
        Try
            oRow.Tag = oNote


            ' Row height comes from the reference XML, so every split row uses the configured
            ' height.
            oRow.Height = GetXml_KeyInteger(XmlDocReference, XML_Node_Security_DGV_Split_Height, String.Empty)

            oRow.Cells(DGV_Split_IdSplit.Index).Value = oNote.iIdSplit
            oRow.Cells(DGV_Split_IdSecurity.Index).Value = oNote.iIdSecurity
            ' Only Split and Reverse_Split have a label. Any other type value leaves the type cell
            ' empty.
            Select Case oNote.oSplitType
                Case SSplitType.Split
                    oRow.Cells(DGV_Split_Type.Index).Value =
                        oRM.GetString(Trad_CA_Split)
                Case SSplitType.Reverse_Split
                    oRow.Cells(DGV_Split_Type.Index).Value =
                       oRM.GetString(Trad_CA_ReverseSplit)


            End Select

            ' Shown as a short date string in the current culture, so the cell holds text, not a
            ' Date.
            oRow.Cells(DGV_Split_Date.Index).Value = oNote.dDate.ToShortDateString

            ' The translated resource string is formatted with an empty argument, so any {0}
            ' placeholder in it disappears. The cell is right-aligned by bInitData.
            If oNote.bRatioDivision Then
                oRow.Cells(DGVTC_Sp_RatioDivision.Index).Value =
              String.Format(oRM.GetString(Trad_CA_RatioOf), String.Empty)
            Else
                oRow.Cells(DGVTC_Sp_RatioDivision.Index).Value =
                  String.Format(oRM.GetString(Trad_CA_RatioFor), String.Empty)
            End If


            ' The ratio goes in as a Decimal, so the grid formats it with the column's own cell
            ' style.
            oRow.Cells(DGVTC_Sp_RatioValue.Index).Value = oNote.dcRatioValue

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,
                                MsgTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.None)


        End Try
    End Sub
    ''' <summary>
    ''' Refills DGV_Alert with the alerts of one security, following the same load, map, render and
    ''' remove sequence as bLoadSecuritySplit. Each row is mapped by
    ''' Get_SecurityAlertStructureFRomDatarow, and the security itself is passed to
    ''' bPopulateRowDGV_Alert along with each alert.
    ''' </summary>
    Private Sub bLoadSecurityAlert(ByVal oSecurity As SecurityStock)
        Try
            DGV_Alert.Rows.Clear()

            Dim oAlert As SecurityAlert

            Dim sStr As String = STR_SQL_SQL_SecurityAlert &
   CStr(oSecurity.iIdSecurity) &
  STR_SQL_SecurityAlert_1st

            LoadTableBddInTableDts(SecurityAlert.Name,
                   sStr,
                   oConnection,
                   oDataSetMain,
                   Nothing)

            For Each oRow As DataRow In oDataSetMain.Tables(SecurityAlert.Name).Rows
                ' oAlert is reassigned from the data row on each pass, so each grid row gets the
                ' values of its own alert.
                oAlert = Get_SecurityAlertStructureFRomDatarow(oRow)

                Dim oRowDataGrid As New DataGridViewRow
                oRowDataGrid.CreateCells(DGV_Alert)
                bPopulateRowDGV_Alert(oRowDataGrid, oAlert, oSecurity)
                DGV_Alert.Rows.Add(oRowDataGrid)
            Next

            ' Dropped at once, like the split table, so the name is free for the next load.
            oDataSetMain.Tables.Remove(SecurityAlert.Name)

            ' Leaves the freshly filled grid without a selected cell; skipped when no alert rows
            ' were added.
            If DGV_Alert.FirstDisplayedCell IsNot Nothing Then
                DGV_Alert.FirstDisplayedCell.Selected = False

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,
                                MsgTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.None)

        End Try

    End Sub


#End Region 'Core

End Class
