' Looks up a security's code or ISIN from an internet source and lets the user edit the security's
' stock splits and price alerts. The lookup validates the name, source and connection, then runs
' one import request and either applies a single result to TB_Code or TB_ISIN or passes several
' results to F_Code. Split and alert edits follow one pattern: an update record is filled by a
' modal dialog (F_Spl or F_Sa), the grid row is added, restyled or removed to match, and the
' change is appended to arrSecuritySplitUpd or arrSecurityAlertUpd. The bLockSplit flag is shared
' by both grids and keeps their selection-reset handlers quiet while an edit or delete is in
' progress.
Imports GesFineBdd.BddMod
Imports System.Data.SQLite
Imports GesFineClass

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed with each alert to DGV_SetCellStyle so alert rows are styled against this stock; it
    ''' is not assigned in these methods.
    ''' </summary>
    Private oSecurityStock As SecurityStock
    ''' <summary>
    ''' Pending split changes: every add, edit or delete goes through Set_ArrayUpdateSecuritySplit,
    ''' with the previous split as the third argument (Nothing for an add).
    ''' </summary>
    Private arrSecuritySplitUpd As ArrayList
    ''' <summary>
    ''' Pending alert changes, recorded the same way as splits through Set_ArrayUpdateSecurityAlert.
    ''' </summary>
    Private arrSecurityAlertUpd As ArrayList
    ''' <summary>
    ''' Tool tip handed to SecurityVariable each time the currency control's value changes.
    ''' </summary>
    Private oToolTip As ToolTip

    ''' <summary>
    ''' Import a data on internet
    ''' </summary>
    ''' <param name="iIdSource">Reference of source</param>
    Private Sub ImportDataNet(ByVal iIdSource As Integer, ByVal SourceImportedData As SourceImportedData)
        ' Each failed precondition shows one message and stops, checked in this order: empty name,
        ' source id of zero or less, no internet connection. Any exception shows its message and
        ' stack trace.
        Try
            If TB_Name.Text.Trim <> String.Empty Then
                If iIdSource > 0 Then
                    Dim stInternetConnection As String = String.Empty
                    ' CheckInternetConnection fills stInternetConnection; that text becomes the
                    ' warning shown when the check fails.
                    If CheckInternetConnection(False, stInternetConnection, "Utiliser la connexion internet.") = True Then
                        ' The progress bar is shown before the lookup. It is closed by the
                        ' one-argument call once the import ends, whether or not it succeeds.
                        Call Run_SubStaticFromPlugin(IO.Path.Combine(PluginUIInterface.BxUIInterface.Info.DirectoryPath, s_GesFineBdd_Dll), "GesFineBdd.BddMod", "ShowToolStripProgressBar", New Object() {oRM.GetString("rm_GeneralCollectData"), True})

                        Cursor.Current = Cursors.WaitCursor
                        ' An array declared with upper bound 0 holds one element, so exactly one
                        ' request is built. It uses the trimmed name as both key and value, has no
                        ' date limits, and has a one-slot row array for the importer's in/out
                        ' data.
                        Dim arrSourceDataToImport(0) As SourceDataToImport
                        With arrSourceDataToImport(0)
                            .dDateEnd = Nothing
                            .dDateLast = Nothing
                            .slListCodeReference = New SortedList
                            .slListCodeReference.Add(TB_Name.Text.Trim, TB_Name.Text.Trim)
                            Dim arrDataRow(0) As DataRow
                            .oDataRowInOut = arrDataRow
                        End With

                        ' oListCode stays Nothing unless ImportNetData assigns it. After the call
                        ' it is read as a SortedList of SecurityCodeImportText results.
                        Dim oListCode As Object = Nothing
                        Dim oSource As Source = Get_SourceFromId(iIdSource, oConnection, oDataSetMain)
                        Dim oStatusStrip As StatusStrip
                        ' The application's status strip is fetched from the GesFineBdd plugin by
                        ' member name so the import can report progress on it.
                        oStatusStrip = Run_FunctionStaticFromPlugin(IO.Path.Combine(PluginUIInterface.BxUIInterface.Info.DirectoryPath, s_GesFineBdd_Dll), "GesFineBdd.BddMod", "Get_StatusBarAppli", Nothing)
                        Try
                            ImportNetData(oF_SM, oStatusStrip, oIcon.ImageList_connection, oConnection, oDataSetMain, Nothing, oSource, arrSourceDataToImport, oListCode, Nothing, 0, 0)
                        Finally
                            Call Run_SubStaticFromPlugin(IO.Path.Combine(PluginUIInterface.BxUIInterface.Info.DirectoryPath, s_GesFineBdd_Dll), "GesFineBdd.BddMod", "ShowToolStripProgressBar", New Object() {True})
                        End Try
                        Cursor.Current = Cursors.Default
                        ' Three cases: Nothing or an empty list shows the no-result message, one
                        ' entry is applied directly, and two or more entries go to F_Code for the
                        ' user to choose from.
                        If Not oListCode Is Nothing AndAlso CType(oListCode, SortedList).Count > 0 Then
                            If CType(oListCode, SortedList).Count = 1 Then
                                Dim oSecurityCodeImportText As SecurityCodeImportText = CType(CType(oListCode, SortedList).GetByIndex(0), SecurityCodeImportText)
                                ' A single result with an empty code is handled like no result at
                                ' all.
                                If oSecurityCodeImportText.stCode <> String.Empty Then
                                    Dim stCodeBefore As String = String.Empty
                                    ' SourceImportedData picks the target box: Code reads TB_Code
                                    ' and ISIN reads TB_ISIN. Any other value leaves stCodeBefore
                                    ' empty, so bChangeCode becomes True but no box is written
                                    ' below.
                                    Select Case SourceImportedData
                                        Case SourceImportedData.Code
                                            stCodeBefore = TB_Code.Text
                                        Case SourceImportedData.ISIN
                                            stCodeBefore = TB_ISIN.Text
                                    End Select
                                    Dim bChangeCode As Boolean = False
                                    ' An empty box is filled without asking. Otherwise the
                                    ' comparison ignores case, so "fr0001" against "FR0001" counts
                                    ' as the same code and only an information message appears. A
                                    ' real difference asks for confirmation, with Yes as the
                                    ' default button.
                                    If stCodeBefore = String.Empty Then
                                        bChangeCode = True
                                    Else
                                        If String.Compare(stCodeBefore, oSecurityCodeImportText.stCode, True) <> 0 Then
                                            If oMsg.ShowDialog(String.Format(oRM.GetString("rm_BL_Code_Change"), oSecurityCodeImportText.stCode), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                                bChangeCode = True
                                            End If
                                        Else
                                            oMsg.ShowDialog(String.Format(oRM.GetString("rm_BL_Code_Same"), oSecurityCodeImportText.stCode), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                    End If

                                    If bChangeCode = True Then
                                        Select Case SourceImportedData
                                            Case SourceImportedData.Code
                                                TB_Code.Text = oSecurityCodeImportText.stCode
                                            Case SourceImportedData.ISIN
                                                TB_ISIN.Text = oSecurityCodeImportText.stCode
                                        End Select
                                    End If
                                Else
                                    Call oMsg.ShowDialog(oRM.GetString("rm_BL_NoResult"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                ' The chooser gets the whole result list and the target kind, with
                                ' this form's window handle as its parent.
                                Dim oF_Code As New F_Code
                                oF_Code.oHandleParent = Me.Handle
                                oF_Code.Open(Me, SourceImportedData, oListCode, 550, 400)
                            End If
                        Else
                            Call oMsg.ShowDialog(oRM.GetString("rm_BL_NoResult"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        Call oMsg.ShowDialog(stInternetConnection, oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    Call oMsg.ShowDialog(oRM.GetString("rm_BL_NoSourceInModule"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                Call oMsg.ShowDialog(oRM.GetString("rm_CodeMandatory"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Methods Form Handles"


    Private Sub TB_Code_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Turns the Enter key into a move to the next control; the ISIN, ticker and combo handlers
        ' below do the same.
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_ISIN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_TickerBloomberg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Source_Donnees_KeyPressD(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Devise_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' On leaving the currency field, its value is reformatted by NUD_Format_Transaction, which
        ' is given the shared SecurityVariable.bGlobalInProgress flag.
        NUD_Format_Transaction(NUD_Currency, 15, 0, SecurityVariable.bGlobalInProgress)
    End Sub

    Private Sub NUD_Devise_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key presses go through NUD_KeyDecimalSeparator for decimal-separator handling.
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_Devise_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Devise_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Entering the field passes the control and FormType.Update to NUD_Select; the quantity
        ' field below does the same.
        NUD_Select(NUD_Currency, FormType.Update)
    End Sub

    Private Sub NUD_Devise_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Every value change is delegated to SecurityVariable together with the form's shared tool
        ' tip.
        SecurityVariable.ColorNbYearPreservationPrice(sender, oToolTip)
    End Sub

    Private Sub NUD_Quantity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Quantity_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_Quantity, FormType.Update)
    End Sub

#End Region

#Region "Split"

#Region "Methods Form Handles"

    ''' <summary>
    ''' Starts False and stays False until the first edit or delete finishes, so both
    ''' SelectionChanged handlers do nothing before then. While a dialog or row removal is under way
    ''' it is set False again, so selection changes caused by that work do not reset the grid. Alert
    ''' methods use the same flag.
    ''' </summary>
    Private bLockSplit As Boolean

    Private Sub S_BU_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Split_Add()
    End Sub

    Private Sub S_BU_Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Split_Modify()
    End Sub

    Private Sub S_TSMI_Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Split_Modify()
    End Sub

    Private Sub S_TSMI_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Split_Add()
    End Sub

    Private Sub S_DGV_Splits_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Split_Modify()
    End Sub

    Private Sub S_DGV_Splits_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A right mouse press selects the row under the pointer before the context menu opens.
        Call DGV_SelectMouseRight(S_DGV_Splits, e)
    End Sub

    Private Sub S_CMSP_CMS_ClosedEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Lets pending window messages run once the context menu has closed.
        Application.DoEvents()
    End Sub

    Private Sub S_BU_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Split_Delete()
    End Sub
#End Region

#Region "Methods Split"

    ''' <summary>
    ''' Add split
    ''' </summary>
    Private Sub Split_Add()
        Try
            ' The update record starts empty. F_Spl fills it, and its UpdateKind tells whether the
            ' user confirmed the insert.
            Dim oSecuritySplitUpd As New SecuritySplitUpd
            Dim oF_Split As New F_Spl
            With oF_Split
                .eFormType = FormType.Insert
                .oHandleParent = Handle
                .Add(oSecuritySplitUpd, S_DGV_Splits)
                ' Lets pending window messages run after the dialog closes, before the grid is
                ' changed.
                Application.DoEvents()
                ' A cancelled dialog leaves UpdateKind other than Added, so the grid and the
                ' change list stay untouched.
                If oSecuritySplitUpd.UpdateKind = UpdateType.Added Then
                    Dim oDataGridViewRow As New DataGridViewRow
                    oDataGridViewRow.CreateCells(S_DGV_Splits)
                    DGV_SetCellStyle(oDataGridViewRow, oSecuritySplitUpd.strSplit)
                    ' New rows go to index 0, so the latest addition appears first in the grid.
                    S_DGV_Splits.Rows.Insert(0, oDataGridViewRow)
                    ' Nothing as the previous value marks the change as a pure insert.
                    Set_ArrayUpdateSecuritySplit(arrSecuritySplitUpd, oSecuritySplitUpd, Nothing)
                    ' Switching MultiSelect off and back on resets the grid's selection while
                    ' still allowing multi-selection afterwards.
                    S_DGV_Splits.MultiSelect = False
                    S_DGV_Splits.MultiSelect = True
                End If
            End With
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Modify split
    ''' </summary>
    Private Sub Split_Modify()
        Try
            Dim iIndex As Integer
            ' DGV_Get_TagRowSelected returns the selected row's Tag and sets iIndex to that row's
            ' position. With no selection it returns Nothing and the method does nothing.
            Dim oObject As Object = DGV_Get_TagRowSelected(S_DGV_Splits, iIndex)
            If Not oObject Is Nothing Then
                bLockSplit = False
                Dim oSplitBefore As SecuritySplit = CType(oObject, SecuritySplit)
                Dim oSplit As SecuritySplit = oSplitBefore
                Dim oSecuritySplitUpd As New SecuritySplitUpd
                oSecuritySplitUpd.strSplit = oSplitBefore
                Dim oF_Split As New F_Spl
                With oF_Split
                    .eFormType = FormType.Update
                    .oHandleParent = Handle
                    ' The dialog gets the grid and the row index, and reports the outcome through
                    ' UpdateKind.
                    .Modify(oSecuritySplitUpd, S_DGV_Splits, iIndex)
                    Application.DoEvents()
                    ' Only a confirmed update restyles the row at the same index and records the
                    ' change, with the split as it was before the edit as the previous value.
                    If oSecuritySplitUpd.UpdateKind = UpdateType.Updated Then
                        DGV_SetCellStyle(S_DGV_Splits.Rows(iIndex), oSecuritySplitUpd.strSplit)
                        Set_ArrayUpdateSecuritySplit(arrSecuritySplitUpd, oSecuritySplitUpd, oSplit)
                    End If
                    bLockSplit = True
                End With
            End If
        Catch ex As Exception
            ' The flag is restored on error too, so a failed edit does not leave the selection
            ' reset switched off.
            bLockSplit = True
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Delete split
    ''' </summary>
    Private Sub Split_Delete()
        Try
            Dim iIndex As Integer
            Dim oObject As Object = DGV_Get_TagRowSelected(S_DGV_Splits, iIndex)
            If Not oObject Is Nothing Then
                bLockSplit = False
                ' Button2 makes No the default, so pressing Enter does not delete.
                If oMsg.ShowDialog(oRM.GetString("rm_SE_DeleteSplit"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim oSplitBefore As SecuritySplit = CType(oObject, SecuritySplit)
                    Dim oSplit As SecuritySplit = oSplitBefore
                    Dim oSecuritySplitUpd As New SecuritySplitUpd
                    oSecuritySplitUpd.strSplit = oSplitBefore
                    ' Deleted is set here because no dialog fills this record.
                    oSecuritySplitUpd.UpdateKind = UpdateType.Deleted
                    ' The row is removed before the change is recorded; an exception at the
                    ' removal means nothing is recorded.
                    S_DGV_Splits.Rows.RemoveAt(iIndex)
                    Set_ArrayUpdateSecuritySplit(arrSecuritySplitUpd, oSecuritySplitUpd, oSplit)
                End If
                ' Restored whether or not the user confirmed, because it was cleared as soon as a
                ' row was selected.
                bLockSplit = True
            End If
        Catch ex As Exception
            bLockSplit = True
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub S_DGV_Splits_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' After an edit or delete has finished, every selection change resets the grid's selection
        ' through the MultiSelect toggle.
        If bLockSplit = True Then
            S_DGV_Splits.MultiSelect = False
            S_DGV_Splits.MultiSelect = True
        End If
    End Sub

#End Region

#End Region

#Region "Alerts"

#Region "Methods Form Handles"

    Private Sub S_BU_AddAlerte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Alert_Add()
    End Sub

    Private Sub S_BU_EditAlerte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Alert_Modify()
    End Sub

    Private Sub S_Alert_TSMI_Edit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Alert_Modify()
    End Sub

    Private Sub S_Alert_TSMI_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Alert_Add()
    End Sub

    Private Sub S_DGV_Alerts_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Alert_Modify()
    End Sub

    Private Sub S_DGV_Alerts_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Call DGV_SelectMouseRight(S_Alert_DGV_Values, e)
    End Sub

    Private Sub S_Alert_CMSP_CMS_ClosedEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        Application.DoEvents()
    End Sub

    Private Sub S_BU_DeleteAlerte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Alert_Delete()
    End Sub

    Private Sub S_BU_Clean_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Alert_Clean()
    End Sub

#End Region

#Region "Methods Form Handles Alerts"

    ''' <summary>
    ''' Add alert
    ''' </summary>
    Private Sub Alert_Add()
        Try
            ' Same flow as Split_Add, but rows are styled with both the alert and oSecurityStock.
            Dim oSecurityAlertUpd As New SecurityAlertUpd
            Dim oF_Alert As New F_Sa
            With oF_Alert
                .eFormType = FormType.Insert
                .oHandleParent = Handle
                .Add(oSecurityAlertUpd, S_Alert_DGV_Values)
                Application.DoEvents()
                If oSecurityAlertUpd.UpdateKind = UpdateType.Added Then
                    Dim oDataGridViewRow As New DataGridViewRow
                    oDataGridViewRow.CreateCells(S_Alert_DGV_Values)
                    DGV_SetCellStyle(oDataGridViewRow, oSecurityAlertUpd.strAlert, oSecurityStock)
                    S_Alert_DGV_Values.Rows.Insert(0, oDataGridViewRow)
                    ' Nothing as the previous value marks the alert change as an insert.
                    Set_ArrayUpdateSecurityAlert(arrSecurityAlertUpd, oSecurityAlertUpd, Nothing)
                    S_Alert_DGV_Values.MultiSelect = False
                    S_Alert_DGV_Values.MultiSelect = True
                End If
            End With
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Modify alert
    ''' </summary>
    Private Sub Alert_Modify()
        Try
            Dim iIndex As Integer
            ' Same flow as Split_Modify; it clears and restores the shared bLockSplit flag, not a
            ' separate alert flag.
            Dim oObject As Object = DGV_Get_TagRowSelected(S_Alert_DGV_Values, iIndex)
            If Not oObject Is Nothing Then
                bLockSplit = False
                Dim oAlertBefore As SecurityAlert = CType(oObject, SecurityAlert)
                Dim oAlert As SecurityAlert = oAlertBefore
                Dim oSecurityAlertUpd As New SecurityAlertUpd
                oSecurityAlertUpd.strAlert = oAlertBefore
                Dim oF_Alert As New F_Sa
                With oF_Alert
                    .eFormType = FormType.Update
                    .oHandleParent = Handle
                    .Modify(oSecurityAlertUpd, S_Alert_DGV_Values, iIndex)
                    Application.DoEvents()
                    ' Only a confirmed update restyles the row against oSecurityStock and records
                    ' the change with the alert as it was before the edit.
                    If oSecurityAlertUpd.UpdateKind = UpdateType.Updated Then
                        DGV_SetCellStyle(S_Alert_DGV_Values.Rows(iIndex), oSecurityAlertUpd.strAlert, oSecurityStock)
                        Set_ArrayUpdateSecurityAlert(arrSecurityAlertUpd, oSecurityAlertUpd, oAlert)
                    End If
                    bLockSplit = True
                End With
            End If
        Catch ex As Exception
            bLockSplit = True
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Delete alert
    ''' </summary>
    Private Sub Alert_Delete()
        Try
            Dim iIndex As Integer
            Dim oObject As Object = DGV_Get_TagRowSelected(S_Alert_DGV_Values, iIndex)
            If Not oObject Is Nothing Then
                bLockSplit = False
                ' Same confirmation as split deletion, with No as the default button.
                If oMsg.ShowDialog(oRM.GetString("rm_Alert_DeleteAlert"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim oAlertBefore As SecurityAlert = CType(oObject, SecurityAlert)
                    Dim oAlert As SecurityAlert = oAlertBefore
                    Dim oSecurityAlertUpd As New SecurityAlertUpd
                    oSecurityAlertUpd.strAlert = oAlertBefore
                    oSecurityAlertUpd.UpdateKind = UpdateType.Deleted
                    ' The row leaves the grid first; the deletion is then recorded with the
                    ' removed alert as the previous value.
                    S_Alert_DGV_Values.Rows.RemoveAt(iIndex)
                    Set_ArrayUpdateSecurityAlert(arrSecurityAlertUpd, oSecurityAlertUpd, oAlert)
                End If
                bLockSplit = True
            End If
        Catch ex As Exception
            bLockSplit = True
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Clean alerts deprecated
    ''' </summary>
    Private Sub Alert_Clean()
        Try
            ' With an empty grid no question is asked. Otherwise every alert whose end date is
            ' before today is removed after one confirmation.
            If S_Alert_DGV_Values.RowCount > 0 AndAlso oMsg.ShowDialog(oRM.GetString("rm_Alert_CleanAlert"), oRM.GetString("rm_GeneralConfirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The For bound is evaluated once at the start, so after removals iCounter can
                ' pass the last row; the check below skips those extra passes.
                For iCounter As Integer = 0 To S_Alert_DGV_Values.RowCount - 1
                    If iCounter < S_Alert_DGV_Values.RowCount Then
                        Dim oSecurityAlert As SecurityAlert = S_Alert_DGV_Values.Rows(iCounter).Tag
                        ' An alert with no end date (equal to Nothing) never expires and is kept.
                        ' An alert ending today is also kept, because the test is strictly earlier
                        ' than Date.Today.
                        If Not oSecurityAlert.dDateEnd = Nothing Then
                            If oSecurityAlert.dDateEnd < Date.Today Then
                                Dim oSecurityAlertBefore As SecurityAlert = oSecurityAlert
                                Dim oSecurityAlertUpd As New SecurityAlertUpd
                                oSecurityAlertUpd.strAlert = oSecurityAlert
                                oSecurityAlertUpd.UpdateKind = UpdateType.Deleted
                                ' Each expired alert is recorded as a separate Deleted change, in
                                ' the same way as a manual deletion.
                                S_Alert_DGV_Values.Rows.RemoveAt(iCounter)
                                Set_ArrayUpdateSecurityAlert(arrSecurityAlertUpd, oSecurityAlertUpd, oSecurityAlertBefore)
                                ' Removing a row moves the next row into the current index.
                                ' Stepping back makes the loop check that row too. Example with
                                ' three rows where rows 0 and 1 have expired: row 0 is removed,
                                ' the counter goes back to 0, the old row 1 is removed, and the
                                ' old row 2 is then checked at index 0.
                                iCounter -= 1
                            End If
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error!", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub S_DGV_Alerts_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Same selection reset as the split grid, controlled by the same shared flag.
        If bLockSplit = True Then
            S_Alert_DGV_Values.MultiSelect = False
            S_Alert_DGV_Values.MultiSelect = True
        End If
    End Sub

#End Region

#End Region

End Class
