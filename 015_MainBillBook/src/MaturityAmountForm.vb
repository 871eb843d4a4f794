' Edits the per-maturity amounts of one periodic transaction in a modal dialog. A virtual-mode
' DataGridView reads and writes rows of the shared oDataSetMain table sTableTCPA, and each add,
' edit and delete is also recorded as a MaturityAmount entry (Insert, Update or Delete) in a
' private list. Open copies the caller's pending list and shows the dialog, and it hands the
' updated list back through its ByRef argument only when the user confirms. The table is edited in
' place: OK copies it into the sTableTCPATemp snapshot, and any other close reloads the table from
' that snapshot. A row's maturity date is not stored but recomputed from the transaction's start
' date, and the global bGlobalInProgress flag makes formatting and tooltip handlers idle while
' grid rows are rebuilt.
Imports System.Windows.Forms
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Public Class MaturityAmountForm
    ' Variables
    Private iFormWidth As Integer, iFormHeight As Integer
    ''' <summary>
    ''' Transaction being edited; its dDateBegin and dDateLast drive the date calculation, and its
    ''' iIdTransaction is stamped into new rows and list entries.
    ''' </summary>
    Private oTransactionPeriodic As TransactionPeriodic
    Private oAccountHolder As AccountHolder
    ''' <summary>
    ''' Period kind handed to UpdateTransactionPeriodicCalculDate at each date step.
    ''' </summary>
    Private oTCPType As TCPType
    ''' <summary>
    ''' Decides the sign of every stored amount: positive when True, negative when False, whatever
    ''' sign the user typed.
    ''' </summary>
    Private bCredit As Boolean
    ''' <summary>
    ''' Pending changes handed back to the caller; CellValuePushed replaces any earlier entries for
    ''' the edited row id with one new entry.
    ''' </summary>
    Private oAListMaturityAmountTCP As New ArrayList
    ''' <summary>
    ''' Set to OK only by OK_Click; Form_Closing and Open read this field rather than the form's own
    ''' DialogResult, to choose between restoring the table and returning the list.
    ''' </summary>
    Private oDialogResult As DialogResult = DialogResult.None

    'Variables x hisser
    Public oHandleParent As IntPtr

#Region " Routine copier coller "
    '------------------------------------------------------------------------------
    ' Opening Form
    '------------------------------------------------------------------------------
    Public Sub Open(ByVal strAccountSelected As AccountHolder, _
                    ByVal strTransactionSelected As TransactionPeriodic, _
                    ByVal bCreditSelected As Boolean, _
                    ByVal oTCPTypeSelected As TCPType, _
                    ByRef aSQLMaturityAmountTCPSource As ArrayList)
        ' Order matters here: the parameters are stored before the handlers and styling run, and
        ' Set_FormStyleInfo must fill iFormWidth and iFormHeight before the Size assignment below.
        ' ShowDialog blocks until the form closes, and oDialogResult then tells whether the list
        ' is handed back.
        Try
            'manage to back plugin
            Run_SubStaticFromPlugin(IO.Path.Combine(oPI.Info.DirectoryPath, sDirSkinPlugin), sClassXmlMod, sSubSkinXmlLoad, oRM.GetString(sCurLng), True)

            ' The account supplies the decimal rules for rounding and display, and the transaction
            ' and type supply the date arithmetic.
            Me.oAccountHolder = strAccountSelected
            Me.oTransactionPeriodic = strTransactionSelected
            Me.oTCPType = oTCPTypeSelected
            Me.bCredit = bCreditSelected

            'init handlers
            Form_Init()

            'translate this form
            Set_FormTranslate(Me)

            'get windows information size
            Set_FormStyleInfo(Me)
            ' Edits go into a private list so that a cancelled dialog leaves the caller's list as
            ' it was; a Nothing source simply starts the list empty.
            If Not aSQLMaturityAmountTCPSource Is Nothing Then
                'Copy All Transaction Periodic DataRow
                For i As Integer = 0 To aSQLMaturityAmountTCPSource.Count - 1
                    oAListMaturityAmountTCP.Add(aSQLMaturityAmountTCPSource.Item(i))
                Next
            End If

            'Add rows from maturity amount table into DGV
            bGlobalInProgress = True
            ' The grid works in virtual mode. Setting RowCount to 0 and then to the table's row
            ' count makes it request every cell again through CellValueNeeded, with grid row i
            ' mapped to table row i.
            DGV_MaturityAmount.RowCount = 0
            DGV_MaturityAmount.RowCount = oDataSetMain.Tables(sTableTCPA).Rows.Count

            'No Select Line
            If DGV_MaturityAmount.FirstDisplayedCell IsNot Nothing Then
                ' Clears the default selection so that no row looks chosen when the dialog opens.
                DGV_MaturityAmount.FirstDisplayedCell.Selected = False
            End If
            bGlobalInProgress = False
            Me.Size = New Size(iFormWidth, iFormHeight)
            ' Keyboard focus starts on Cancel rather than in a cell; with EditOnEnter, focus in a
            ' cell would open an editor straight away.
            Cancel.Select()
            ' TopMost brings the dialog to the front when it appears, and Form_Shown turns it off
            ' again.
            Me.TopMost = True
            Me.ShowDialog()
            ' The parameter is ByRef, so on OK the caller's variable ends up pointing at the
            ' form's list; in every other case it keeps its original list.
            If Me.oDialogResult = DialogResult.OK Then
                'Copy All Transaction Periodic DataRow
                aSQLMaturityAmountTCPSource = oAListMaturityAmountTCP
            End If
        Catch ex As Exception
            ' Clears the global flag so that it is not left raised after a failure.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
#End Region

    '-------------------------------------------------------------
    '-------------------------------------------------------------
    ' Main Init of Form
    '-------------------------------------------------------------
    '-------------------------------------------------------------

#Region " Init "
    ''' <summary>
    ''' Attaches the form, button and grid handlers, but only while the form's window has not yet
    ''' been created, so that the virtual-mode events and button actions are wired before
    ''' ShowDialog.
    ''' </summary>
    Private Sub Form_Init()
        Try
            If Not Me.Created Then
                'Main form 
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed

                'Handler
                AddHandler OK.Click, AddressOf OK_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                ' CellValueNeeded and CellValuePushed are the virtual-mode read and write paths
                ' between the grid and the sTableTCPA rows.
                AddHandler DGV_MaturityAmount.CellValueNeeded, AddressOf DGV_MaturityAmount_CellValueNeeded
                AddHandler DGV_MaturityAmount.CellValuePushed, AddressOf DGV_MaturityAmount_CellValuePushed
                AddHandler DGV_MaturityAmount.CellToolTipTextNeeded, AddressOf DGV_MaturityAmount_CellToolTipTextNeeded
                AddHandler DGV_MaturityAmount.CellFormatting, AddressOf DGV_MaturityAmount_CellFormatting
                AddHandler DGV_MaturityAmount.EditingControlShowing, AddressOf DGV_MaturityAmount_EditingControlShowing
                AddHandler DGV_MaturityAmount.MouseDown, AddressOf DGV_MaturityAmount_MouseDown
                ' The buttons use the overloads with event arguments, which forward to the
                ' parameterless add and delete routines.
                AddHandler Btn_MaturiyAdd.Click, AddressOf DGV_MaturityAdd
                AddHandler Btn_MaturityDel.Click, AddressOf DGV_MaturityDel
                ' Built-in row deletion is intercepted so that it goes through the same
                ' confirmation and bookkeeping as the delete button.
                AddHandler DGV_MaturityAmount.UserDeletingRow, AddressOf DGV_MaturityAmount_UserDeletingRow
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the caption, button texts and column headers from the resource manager. A failed lookup
    ''' returns False instead of raising, and Open ignores the result.
    ''' </summary>
    Private Function Set_FormTranslate(ByVal frm As MaturityAmountForm) As Boolean
        Set_FormTranslate = False
        Try
            frm.Text = oRM.GetString(sTCPA)
            frm.OK.Text = sArrow & oRM.GetString(sValidate)
            frm.Cancel.Text = sArrow & oRM.GetString(sCancel)

            frm.Btn_MaturiyAdd.Text = oRM.GetString(sAdd)
            frm.Btn_MaturityDel.Text = oRM.GetString(sDelete)

            frm.DGV_Amount_f_i.HeaderText = oRM.GetString(sNumber)
            frm.DGV_Amount_d.HeaderText = oRM.GetString(sEcheance)
            frm.DGV_Amount_f_v.HeaderText = oRM.GetString(sAmountHeader)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the icon, font and scaling, and computes the scaled form size into iFormWidth and
    ''' iFormHeight from a 350 by 300 base. Any exception is swallowed and shows up only as a False
    ''' result.
    ''' </summary>
    Private Function Set_FormStyleInfo(ByVal frm As MaturityAmountForm) As Boolean
        Set_FormStyleInfo = False
        Try
            ' set icon
            frm.Icon = oIconLogoGesFine

            ' set font
            frm.Font = oFontMain
            Set_ScalePanel(frm, frm.Controls, Nothing)

            'set column dgv
            Set_ScaleDGVColumns(frm, frm.DGV_MaturityAmount)

            'Set the width and height with the good spacing for the display
            Set_ScaleVariableForm(frm, 350, 300, iFormWidth, iFormHeight)

            'Set Button Icon
            frm.Btn_MaturiyAdd.Image = oIcon.ImageList_generic.Images(sIcon_Create)
            frm.Btn_MaturityDel.Image = oIcon.ImageList_generic.Images(sIcon_Delete)

            Presentation_DGVWrite(frm.DGV_MaturityAmount)
            ' start editing when the cell gets focus
            frm.DGV_MaturityAmount.EditMode = DataGridViewEditMode.EditOnEnter

            'Set Column AmountNum
            frm.DGV_Amount_f_v.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Amounts are right-aligned in both the header and the cells so that decimal values
            ' line up.
            frm.DGV_Amount_f_v.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '-------------------------------------------------------------
    ' Form
    '-------------------------------------------------------------
    '-------------------------------------------------------------
    ' Main Form
    '-------------------------------------------------------------
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs after Open has set the size, so the same scaled size also becomes the smallest size
        ' the user can shrink the form to.
        Try
            'Global Form help
            Me.MinimumSize = New Size(iFormWidth, iFormHeight)
            ' Reads the help file name from the XML reference document, falling back to an empty
            ' string.
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, sNameHelpFile, String.Empty)

            'manage to back plugin
            Run_SubStaticFromPlugin(IO.Path.Combine(oPI.Info.DirectoryPath, sDirSkinPlugin), sClassXmlMod, sSubSkinXmlSave, True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes the TopMost set in Open once the dialog is visible, so that it no longer stays above
    ''' other windows.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Reset Form in front of other
        Me.TopMost = False
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Any close other than OK restores the table from the snapshot, as Cancel does.
        If Me.oDialogResult <> DialogResult.OK Then
            ' Clearing before the Merge ensures that rows missing from the snapshot do not
            ' survive. After Cancel_Click this restore runs a second time and gives the same
            ' result.
            oDataSetMain.Tables(sTableTCPA).Clear()
            oDataSetMain.Tables(sTableTCPA).Merge(oDataSetMain.Tables(sTableTCPATemp))
        End If
        CloseFormTopMost(sender, Me.oHandleParent, True)
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        CloseFormTopMost(sender, Me.oHandleParent, False)
    End Sub

#End Region

    '-------------------------------------------------------------
    '-------------------------------------------------------------
    ' Routine Modification 
    '-------------------------------------------------------------
    '-------------------------------------------------------------

#Region " Button Click "
    ''' <summary>
    ''' Commits the edits by replacing the snapshot with the working table, then marks the result as
    ''' OK before closing so that Form_Closing skips its restore.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Update Dataset
            oDataSetMain.Tables(sTableTCPATemp).Clear()
            ' Clear followed by Merge gives an exact copy; Merge alone would keep snapshot rows
            ' that were deleted from the working table.
            oDataSetMain.Tables(sTableTCPATemp).Merge(oDataSetMain.Tables(sTableTCPA))

            ' Must be set before Close, because Form_Closing reads it synchronously while Close
            ' runs.
            Me.oDialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Discards all grid edits by reloading the working table from the snapshot; the private list
    ''' is simply not handed back by Open.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            oDataSetMain.Tables(sTableTCPA).Clear()
            oDataSetMain.Tables(sTableTCPA).Merge(oDataSetMain.Tables(sTableTCPATemp))

            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region " DataGridView event "
    'Get Value
    Private Sub DGV_MaturityAmount_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim oDataRow As DataRow
        ' Supplies the display values for a grid row from the table row at the same position. Rows
        ' beyond the table's count get no value.
        Try
            If Not oDataSetMain.Tables(sTableTCPA) Is Nothing Then
                If e.RowIndex < oDataSetMain.Tables(sTableTCPA).Rows.Count Then
                    oDataRow = oDataSetMain.Tables(sTableTCPA).Rows(e.RowIndex)

                    Select Case e.ColumnIndex
                        Case DGV_Amount_f_i.Index 'Maturity
                            If Not oDataRow.Item(sIndex) Is DBNull.Value Then
                                e.Value = CInt(oDataRow.Item(sIndex))
                            End If
                        Case DGV_Amount_d.Index 'Maturity 
                            ' The date is derived rather than stored. Starting at dDateBegin, the
                            ' period step is applied index − 1 times, so index 1 shows the start
                            ' date and index 3 shows the date two periods later.
                            If Not oDataRow.Item(sIndex) Is DBNull.Value Then
                                'Calcul Maturity Next
                                Dim dCalculMaturity As DateTime = oTransactionPeriodic.dDateBegin

                                For iMaturity As Integer = 1 To CInt(oDataRow.Item(sIndex)) - 1
                                    UpdateTransactionPeriodicCalculDate(oTCPType, _
                                                                        oTransactionPeriodic.dDateBegin, _
                                                                        dCalculMaturity, dCalculMaturity)
                                Next
                                ' A date on or before dDateLast gets the sFinal text in front of
                                ' it; when dDateLast is Date.MinValue the prefix is never added.
                                If dCalculMaturity <= oTransactionPeriodic.dDateLast AndAlso Not oTransactionPeriodic.dDateLast = Date.MinValue Then
                                    e.Value = oRM.GetString(sFinal) & SpaceEx(1) & dCalculMaturity.ToShortDateString
                                Else
                                    e.Value = dCalculMaturity.ToShortDateString
                                End If

                            End If

                        Case DGV_Amount_f_v.Index 'Amount
                            If Not oDataRow.Item(sAmount) Is DBNull.Value Then
                                ' Formats the amount with the account's maximum and displayed
                                ' decimal counts. CellValuePushed and CellFormatting later convert
                                ' this formatted text back with CDec.
                                e.Value = FormatNumber_Transaction(CDec(oDataRow.Item(sAmount)), oAccountHolder.iNbDecimalMax, oAccountHolder.iNbDecimalDisplay, True, False)
                            End If

                        ' The hidden id columns carry the row id and the transaction id, so
                        ' CellValuePushed can find the table row by its key.
                        Case DGV_Amount_id_tcpa.Index
                            e.Value = oDataRow.Item(sTransactionPeriodicAmountid).ToString

                        Case DGV_Amount_id_tcp.Index
                            e.Value = oDataRow.Item(sTransactionPeriodicid).ToString

                    End Select
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    'Set Value
    Private Sub DGV_MaturityAmount_CellValuePushed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim bModif As Boolean
        Dim iIndex As Integer
        Dim dAmount As Decimal
        Dim oDataRows() As DataRow
        Dim iId As Integer
        Dim oDataRow As DataRow
        Dim oMaturityAmount As MaturityAmount
        Dim iCpt As Integer

        ' Writes an edited index or amount back to the table row and records the change. bModif is
        ' raised only when the resulting index is positive; otherwise the edit is dropped and the
        ' grid shows the old value again.
        Try
            'Exclude the Size column header
            If e.RowIndex >= 0 Then
                bModif = False
                iIndex = 0
                dAmount = 0
                ' An index edit is accepted only when no row already has that index. For example,
                ' typing 3 while some row has index 3 leaves this row unchanged.
                If e.ColumnIndex = DGV_Amount_f_i.Index Then 'Number is modify
                    If Not e.Value Is Nothing Then
                        iIndex = CInt(e.Value)
                    End If
                    oDataRows = oDataSetMain.Tables(sTableTCPA).Select(sTransactionPeriodicAmountIndex & iIndex)
                    If iIndex > 0 AndAlso oDataRows.Length = 0 Then
                        ' For an index edit, the amount is taken from the row's displayed amount
                        ' cell, rounded to iNbDecimalMax and given its sign from bCredit. For
                        ' example, 12.346 with two decimals and bCredit False becomes -12.35.
                        dAmount = Math.Abs(Math.Round(CDec(DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_f_v.Index).Value), oAccountHolder.iNbDecimalMax))
                        If Not bCredit Then
                            dAmount = -dAmount
                        End If
                        bModif = True
                    End If
                End If

                If Not bModif Then
                    If e.ColumnIndex = DGV_Amount_f_v.Index Then 'Amount is modify
                        If Not e.Value Is Nothing AndAlso IsNumericEx(e.Value.ToString) Then
                            ' The sign the user types is discarded, so -5 is stored as 5 when
                            ' bCredit is True. Empty or non-numeric input stores 0 instead of
                            ' failing.
                            dAmount = Math.Abs(Math.Round(CDec(e.Value), oAccountHolder.iNbDecimalMax))
                            If Not bCredit Then
                                dAmount = -dAmount
                            End If
                        Else
                            dAmount = 0
                        End If

                        ' An amount is saved only when the row already has a positive index, so a
                        ' new row must get its index first.
                        iIndex = CInt(DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_f_i.Index).Value)
                        If iIndex > 0 Then
                            bModif = True
                        End If

                    End If
                End If

                If bModif Then
                    iId = CInt(DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_id_tcpa.Index).Value)
                    ' Rows.Find looks the row up by its primary key, taken from the hidden id
                    ' cell, so it finds the row wherever it sits in the grid.
                    oDataRow = oDataSetMain.Tables(sTableTCPA).Rows.Find(iId)
                    If Not oDataRow Is Nothing Then
                        oDataRow.BeginEdit()
                        oDataRow.Item(sIndex) = iIndex
                        oDataRow.Item(sAmount) = dAmount
                        oDataRow.EndEdit()
                        ' AcceptChanges keeps the row Unchanged; pending work is tracked in
                        ' oAListMaturityAmountTCP, not in DataRow states.
                        oDataRow.AcceptChanges()

                        ' The loop's upper bound is fixed when the loop starts, so the Count check
                        ' guards against running past the shrinking list. Stepping iCpt back
                        ' re-examines the element that moved into the removed slot.
                        For iCpt = 0 To oAListMaturityAmountTCP.Count - 1
                            If iCpt < oAListMaturityAmountTCP.Count Then
                                oMaturityAmount = oAListMaturityAmountTCP(iCpt)
                                If oMaturityAmount.iIdTCPA = iId Then
                                    oAListMaturityAmountTCP.RemoveAt(iCpt)
                                    iCpt -= 1
                                End If
                            End If
                        Next

                        oMaturityAmount.iIdTCPA = iId
                        oMaturityAmount.iIdTCP = oTransactionPeriodic.iIdTransaction
                        oMaturityAmount.iIndex = iIndex
                        oMaturityAmount.dcAmount = dAmount
                        ' Negative ids are the ones DGV_MaturityAdd gives to rows not yet stored,
                        ' so such rows stay Insert however often they are edited; other ids become
                        ' Update.
                        If iId < 0 Then
                            oMaturityAmount.UpdateKind = UpdateType.Insert
                        Else
                            oMaturityAmount.UpdateKind = UpdateType.Update
                        End If
                        oAListMaturityAmountTCP.Add(oMaturityAmount)
                        ' The date column depends on the index, so its cell is invalidated and
                        ' recomputed through CellValueNeeded.
                        DGV_MaturityAmount.InvalidateCell(DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_d.Index))
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the sFinalDateInf tooltip on a date cell whose computed maturity falls on or before
    ''' dDateLast, using the same date stepping as CellValueNeeded. Nothing is shown while
    ''' bGlobalInProgress is set.
    ''' </summary>
    Private Sub DGV_MaturityAmount_CellToolTipTextNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        Dim oDataRow As DataRow
        Dim dCalculMaturity As DateTime
        Dim iMaturity As Integer

        Try
            If Not bGlobalInProgress Then
                If e.RowIndex >= 0 Then
                    'Update Future MaturityAmount
                    If e.ColumnIndex = DGV_Amount_d.Index Then
                        oDataRow = oDataSetMain.Tables(sTableTCPA).Rows(e.RowIndex)
                        If Not oDataRow Is Nothing Then
                            If Not oDataRow.Item(sIndex) Is DBNull.Value Then
                                'Calcul Maturity Next
                                dCalculMaturity = oTransactionPeriodic.dDateBegin

                                For iMaturity = 1 To CInt(oDataRow.Item(sIndex)) - 1
                                    UpdateTransactionPeriodicCalculDate(oTCPType, _
                                                                        oTransactionPeriodic.dDateBegin, _
                                                                        dCalculMaturity, dCalculMaturity)
                                Next
                                If dCalculMaturity <= oTransactionPeriodic.dDateLast AndAlso Not oTransactionPeriodic.dDateLast = Date.MinValue Then
                                    e.ToolTipText = oRM.GetString(sFinalDateInf)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleWarning, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the date column in the read-only colour, greys the index cell when that row's date is
    ''' on or before dDateLast, and colours amounts by sign. All of this is skipped while rows are
    ''' being rebuilt.
    ''' </summary>
    Private Sub DGV_MaturityAmount_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        Dim oDataRow As DataRow
        Dim dCalculMaturity As DateTime
        Dim iMaturity As Integer
        Dim dTotalAmount As Decimal

        Try
            If Not bGlobalInProgress Then
                'Update Future MaturityAmount
                If e.ColumnIndex = DGV_Amount_d.Index Then
                    If Not oDataSetMain.Tables(sTableTCPA) Is Nothing Then
                        If e.RowIndex < oDataSetMain.Tables(sTableTCPA).Rows.Count Then
                            e.CellStyle.BackColor = ColorBackRowReadOnly
                            oDataRow = oDataSetMain.Tables(sTableTCPA).Rows(e.RowIndex)
                            If Not oDataRow Is Nothing Then
                                If Not oDataRow.Item(sIndex) Is DBNull.Value Then
                                    'Calcul Maturity Next
                                    dCalculMaturity = oTransactionPeriodic.dDateBegin

                                    For iMaturity = 1 To CInt(oDataRow.Item(sIndex)) - 1
                                        UpdateTransactionPeriodicCalculDate(oTCPType, _
                                                                            oTransactionPeriodic.dDateBegin, _
                                                                            dCalculMaturity, dCalculMaturity)
                                    Next
                                    If dCalculMaturity <= oTransactionPeriodic.dDateLast AndAlso Not oTransactionPeriodic.dDateLast = Date.MinValue Then
                                        ' Otherwise the index cell takes the amount cell's back
                                        ' colour, which removes an earlier grey once the index is
                                        ' changed to a later date.
                                        Me.DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_f_i.Index).Style.BackColor = ColorBackRowReadOnly
                                    Else
                                        Me.DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_f_i.Index).Style.BackColor = Me.DGV_MaturityAmount.Rows(e.RowIndex).Cells(DGV_Amount_f_v.Index).Style.BackColor
                                    End If
                                End If
                            End If

                        End If

                    End If
                End If
                If e.ColumnIndex = DGV_Amount_f_v.Index Then
                    ' e.Value is the formatted text from CellValueNeeded, and CDec converts it
                    ' back. A row with no amount gives Nothing, which converts to 0 and gets the
                    ' zero colour.
                    dTotalAmount = CDec(e.Value)
                    If dTotalAmount < 0 Then
                        e.CellStyle.ForeColor = ColorTextDebit
                    ElseIf dTotalAmount > 0 Then
                        e.CellStyle.ForeColor = ColorTextCredit
                    ElseIf dTotalAmount = 0 Then
                        e.CellStyle.ForeColor = ColorTextZero
                    End If
                End If
                ' In read-only rows, a dark text colour overrides the sign colour.
                If Me.DGV_MaturityAmount.Rows(e.RowIndex).ReadOnly Then
                    e.CellStyle.ForeColor = ColorTextValueDark
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses its editing control from cell to cell, so removing the handler before adding
    ''' it keeps exactly one KeyPress subscription from this handler.
    ''' </summary>
    Private Sub DGV_MaturityAmount_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        'update handle key press
        RemoveHandler e.Control.KeyPress, AddressOf DGV_MaturityAmount_KeyPress
        AddHandler e.Control.KeyPress, AddressOf DGV_MaturityAmount_KeyPress
    End Sub

    ''' <summary>
    ''' In the amount column, the c key opens a calculator just above the current cell and puts its
    ''' result into the cell. Keys typed in the amount or index column are then passed to
    ''' TB_Num_KeyEnterToTab together with the text being edited.
    ''' </summary>
    Private Sub DGV_MaturityAmount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim dCalculValue As Decimal
        Dim oCalCalculator As F_CalcEx
        Dim rectStart As Rectangle
        Dim rectstop As Rectangle
        Try
            'press c to display calc
            If e.KeyChar = "c"c AndAlso Me.DGV_MaturityAmount.CurrentCell.ColumnIndex = DGV_Amount_f_v.Index Then
                oCalCalculator = New F_CalcEx
                oCalCalculator.oHandleParent = Me.Handle

                rectStart = Me.DGV_MaturityAmount.GetCellDisplayRectangle(DGV_Amount_f_v.Index, Me.DGV_MaturityAmount.CurrentCell.RowIndex, True)

                ' Converting an empty rectangle at 0,0 gives the grid's client origin in screen
                ' coordinates. The calculator then sits at x = origin + cell left + column width −
                ' calculator width and y = origin + cell top − calculator height, so it is
                ' right-aligned with the column and just above the cell.
                rectstop = Me.DGV_MaturityAmount.RectangleToScreen(New Rectangle(0, 0, 0, 0))

                oCalCalculator.Location = New Point(rectstop.Left + rectStart.Left + DGV_Amount_f_v.Width - oCalCalculator.Width, _
                                           rectstop.Top + rectStart.Top - oCalCalculator.Height)

                'init
                dCalculValue = 0
                ' The calculator starts at 0, and dCalculValue is then written into the cell as
                ' text; RefreshEdit shows the new value in the editing control.
                oCalCalculator.Open(dCalculValue, Nothing, dCalculValue)

                'set result
                Me.DGV_MaturityAmount.CurrentCell.Value = dCalculValue.ToString
                Me.DGV_MaturityAmount.RefreshEdit()
            End If

            ' This check also runs for the c key, after the calculator has closed.
            If Me.DGV_MaturityAmount.CurrentCell.ColumnIndex = DGV_Amount_f_v.Index OrElse _
                Me.DGV_MaturityAmount.CurrentCell.ColumnIndex = DGV_Amount_f_i.Index Then
                TB_Num_KeyEnterToTab(e, Me.DGV_MaturityAmount.CurrentCell.GetEditedFormattedValue(Me.DGV_MaturityAmount.CurrentCell.RowIndex, DataGridViewDataErrorContexts.CurrentCellChange).ToString)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_MaturityAmount_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Mouse-down selection handling is shared with other grids through DGV_SelectMouseRight.
        DGV_SelectMouseRight(DGV_MaturityAmount, e)
    End Sub

#End Region

#Region " Amount "

    ''' <summary>
    ''' Appends a row not yet stored, with a new negative id, records an Insert for it and moves the
    ''' current cell to its index column for entry.
    ''' </summary>
    Private Sub DGV_MaturityAdd()
        Dim iID As Integer
        Dim oDataRow As DataRow
        Dim oMaturityAmount As MaturityAmount
        Try
            iID = 0
            'Search Id lower for -1
            For Each oDataRowEach As DataRow In oDataSetMain.Tables(sTableTCPA).Rows
                ' The new id is one below the smallest id present and is never above -1. For
                ' example, ids {12, -1, -3} give -4, while ids {5, 7} leave the minimum at 0 and
                ' give -1.
                If CInt(oDataRowEach.Item(sTransactionPeriodicAmountid)) < iID Then
                    iID = CInt(oDataRowEach.Item(sTransactionPeriodicAmountid))
                End If
            Next
            If iID > 0 Then
                iID = -1
            Else
                iID -= 1
            End If

            oDataRow = oDataSetMain.Tables(sTableTCPA).NewRow
            'Init Value For Sort Dataview
            oDataRow.Item(sTransactionPeriodicAmountid) = iID
            ' Only the two ids are set; the index and amount stay DBNull, so the date and index
            ' cells are blank until the user enters an index.
            oDataRow.Item(sTransactionPeriodicid) = oTransactionPeriodic.iIdTransaction

            'add row in dataset
            oDataSetMain.Tables(sTableTCPA).Rows.Add(oDataRow)
            ' Accepted at once, as with edits, so the table's row states never carry the pending
            ' change.
            oDataSetMain.Tables(sTableTCPA).AcceptChanges()

            'record the insert
            oMaturityAmount.iIdTCPA = iID
            oMaturityAmount.iIdTCP = oTransactionPeriodic.iIdTransaction
            oMaturityAmount.UpdateKind = UpdateType.Insert
            ' This Insert entry has no index or amount yet; the first accepted edit replaces it
            ' with a complete Insert entry.
            oAListMaturityAmountTCP.Add(oMaturityAmount)

            'Add newrow in data grid view
            Me.DGV_MaturityAmount.RowCount = 0
            ' Rebuilding RowCount shows the new row as the last grid row, because it was appended
            ' last to the table.
            Me.DGV_MaturityAmount.RowCount = oDataSetMain.Tables(sTableTCPA).Rows.Count

            'Focus
            Me.DGV_MaturityAmount.Focus()

            'Select the new row and set current cell 
            Me.DGV_MaturityAmount.Rows(Me.DGV_MaturityAmount.Rows.Count - 1).Cells(DGV_Amount_f_i.Index).Selected = True
            Me.DGV_MaturityAmount.CurrentCell = Me.DGV_MaturityAmount.Rows(Me.DGV_MaturityAmount.Rows.Count - 1).Cells(DGV_Amount_f_i.Index)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected row after confirmation, updating both the table and the pending-change
    ''' list.
    ''' </summary>
    Private Sub DGV_MaturityDel()
        Dim oDataRow As DataRow
        Dim strIndex As String
        Dim iIndex As Integer
        Dim oDataRowUpdt As DataRow
        Dim oMA As MaturityAmount
        Dim iCpt As Integer
        Try
            'Search Selected
            oDataRow = DGV_Get_DataRowSelected(DGV_MaturityAmount, sTableTCPA, 0)
            If Not oDataRow Is Nothing Then
                'take index
                strIndex = String.Empty
                ' The index text is used only in the confirmation message, which defaults to the
                ' second button so that Enter does not delete. A row with no index shows an empty
                ' string.
                If Not oDataRow.Item(sIndex) Is DBNull.Value Then
                    strIndex = oDataRow.Item(sIndex).ToString
                End If

                'ask confirmation
                If oMsg.ShowDialog(String.Format(oRM.GetString(sConfirme_delete_2s), strIndex), _
                            oRM.GetString(sEcheance), _
                            MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Warning, _
                            MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    iIndex = CInt(oDataRow.Item(sTransactionPeriodicAmountid))

                    ' A zero or negative id was never stored, so its pending entries are simply
                    ' dropped and no Delete is recorded. A positive id gets a Delete entry in
                    ' which only the id matters.
                    If iIndex <= 0 Then
                        For iCpt = 0 To oAListMaturityAmountTCP.Count - 1
                            If iCpt < oAListMaturityAmountTCP.Count Then
                                oMA = oAListMaturityAmountTCP(iCpt)
                                If oMA.iIdTCPA = iIndex Then
                                    oAListMaturityAmountTCP.RemoveAt(iCpt)
                                    iCpt -= 1
                                End If
                            End If
                        Next
                    Else
                        oMA.iIdTCPA = iIndex
                        oMA.iIdTCP = 0
                        oMA.iIndex = 0
                        oMA.dcAmount = 0
                        oMA.UpdateKind = UpdateType.Delete
                        oAListMaturityAmountTCP.Add(oMA)
                    End If

                    'Update rowa
                    oDataRowUpdt = oDataSetMain.Tables(sTableTCPA).Rows.Find(CInt(oDataRow.Item(sTransactionPeriodicAmountid)))
                    ' Delete followed by AcceptChanges removes the row from the table at once, so
                    ' it is gone after the next RowCount rebuild.
                    oDataRowUpdt.Delete()
                    oDataRowUpdt.AcceptChanges()

                    'Refresh rows
                    bGlobalInProgress = True
                    ' bGlobalInProgress keeps the formatting and tooltip handlers idle while the
                    ' grid rows are rebuilt.
                    Me.DGV_MaturityAmount.RowCount = 0
                    Me.DGV_MaturityAmount.RowCount = oDataSetMain.Tables(sTableTCPA).Rows.Count

                    'No Select Line
                    If DGV_MaturityAmount.FirstDisplayedCell IsNot Nothing Then
                        DGV_MaturityAmount.FirstDisplayedCell.Selected = False
                    End If
                    bGlobalInProgress = False
                End If
            End If
        Catch ex As Exception
            ' Reset on failure so that formatting is not left suspended.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                            sMessageTitleError, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Adapts the button's Click signature to the parameterless add routine.
    ''' </summary>
    Private Sub DGV_MaturityAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DGV_MaturityAdd()
    End Sub

    Private Sub DGV_MaturityDel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DGV_MaturityDel()
    End Sub

    Private Sub DGV_MaturityAmount_UserDeletingRow(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        ' Cancelling stops the grid from removing a virtual row by itself; DGV_MaturityDel then
        ' deletes the row that DGV_Get_DataRowSelected returns, after confirmation.
        e.Cancel = True
        DGV_MaturityDel()
    End Sub
#End Region

End Class
