' Lets the user pick which currencies are managed, which of them is the default, and which quote
' source each managed currency uses. Open wires the handlers once, applies texts and sizing, and
' loads TableCurrency, TableCurrencyManaged and TableCountry into the shared oDataSetMain; both
' grids then read their cells from those tables by row index. TableCountry must be complete, with
' countries, quote sources and a blank row, before the source cells of the managed grid are bound
' to it. Adding, removing or re-sourcing a currency changes the DataTables at once and queues a
' Currency record in arPendingCurrencyUpdate. Only OK_Click turns that queue into SQL together
' with the new default currency. Closing the form by any path removes the loaded tables from
' oDataSetMain.
Imports GesFineBdd

Public Class F_Cur

#Region "Constructors and variables"
    'Variable size
    Private frmWidth As Integer, frmHeight As Integer

    'Drag Drop with mouse
    Private mouseClicked As Boolean

    'Currencies waiting for update
    Private arPendingCurrencyUpdate As New ArrayList

    'Handle of parent
    Public oHandleParent As IntPtr

    Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Public subs"

    ''' <summary>
    ''' Builds and shows the form modally; ShowDialog is the last step, so Open returns only after
    ''' the dialog has closed. The order is handlers, texts, sizing, both grids, the source list,
    ''' and then the cell types that depend on that list.
    ''' </summary>
    Public Sub Open()
        Try
            TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("mFin"), True)

            'Active double buffer DGV_CurrencyList
            Dim oType As Type = DGV_CurrencyList.GetType()
            ' DoubleBuffered is not public on a DataGridView, so it is reached by reflection with
            ' the Instance and NonPublic flags; turning it on reduces flicker while the grids
            ' repaint cell by cell.
            Dim oPropertyInfo As Reflection.PropertyInfo = oType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            oPropertyInfo.SetValue(DGV_CurrencyList, True, Nothing)

            'Active double buffer DGV_CurrencyManaged
            oType = DGV_CurrencyManaged.GetType()
            oPropertyInfo.SetValue(DGV_CurrencyManaged, True, Nothing)

            'Pre build
            F_Cur_Prebuild()

            'Post build
            F_Cur_Localization(Me)
            F_Cur_Configuration(Me)

            'Initialization
            Cancel.Select()
            ' frmWidth and frmHeight are only handed to Set_ScaleVariableForm during
            ' F_Cur_Configuration and are not assigned anywhere else in this class, so this sizing
            ' has to come after that call.
            Size = New Size(frmWidth, frmHeight)
            ' Each grid load resets its RowCount, so its rows are requested again through
            ' CellValueNeeded.
            DGV_CurrencyList_Load()

            'Set RowDefault Deselect 
            DGV_RowDefaultDeselect(DGV_CurrencyList)
            DGV_CurrencyManaged_Load()
            DGV_RowDefaultDeselect(DGV_CurrencyManaged)

            'Load table source in the dataset
            Get_SourceCombo(CB_Country, "TableCurrencySource", SourceImportedData.Countries, False, False, False, 0, SharedContext.IsRunning)

            'Get all countries in a specific language
            Dim sSQL As String = "SELECT id_s, nm_s, id_sd FROM TableCountry WHERE id_lg=" + _
                                 CStr(CountryTable.nm_en) + _
                                 ";"

            'Load table country in the dataset
            LoadTableBddInTableDts("TableCountry", sSQL, oConnection, oDataSetMain, Nothing)

            'The quote sources of the source editor (T_Source, Quotations) are offered beside them
            Dim oParameters As New ParametersSQL
            ' Quote sources go into their own table first and are then copied row by row into
            ' TableCountry. ImportRow matches columns by name, so each copy gets id_s and nm_s,
            ' and the loop below fills in its id_sd.
            oParameters.Add("@Data", CInt(SourceImportedData.Quotation), DbType.Int32)
            LoadTableBddInTableDts("TableCurrencyQuoteSource", "SELECT iIdSource AS id_s, stName AS nm_s FROM T_Source WHERE iSourceImportedData=@Data ORDER BY stName;", oConnection, oDataSetMain, oParameters)
            For Each oDataRow As DataRow In oDataSetMain.Tables("TableCurrencyQuoteSource").Rows
                oDataSetMain.Tables("TableCountry").ImportRow(oDataRow)
            Next

            'Extend row name
            For Each oDataRow As DataRow In oDataSetMain.Tables("TableCountry").Rows
                ' Each row with an id_s gets id_sd as the text of that id, because id_sd is the
                ' ValueMember of the source combo cells and the pushed value is parsed back with
                ' Val. Example: id_s 12 gives id_sd "12", and picking that entry stores source 12
                ' for the currency.
                If oDataRow("id_s") IsNot DBNull.Value Then
                    oDataRow("id_sd") = oDataRow("id_s").ToString
                End If
            Next

            'Add one empty row
            Dim oDataRowCountryEmpty As DataRow = oDataSetMain.Tables("TableCountry").NewRow

            oDataRowCountryEmpty("nm_s") = String.Empty
            oDataRowCountryEmpty("id_sd") = "StarNone"

            ' The blank row is placed at position 0, so it is the first entry in every source
            ' combo cell. Choosing it clears the currency's source in
            ' DGV_CurrencyManaged_CellValuePushed. TableCountry is complete only after this
            ' insert, which is why the source cells are bound afterwards.
            oDataSetMain.Tables("TableCountry").Rows.InsertAt(oDataRowCountryEmpty, 0)

            'Set the cell type of the managed currencies
            DGV_CurrencyManaged_ChangeAllCellType()

            'Initialize currency combobox with the default value
            If ItemRegistry.GetComputerCurrency() <> String.Empty Then
                ' The registry currency, when one is stored, is passed as the value to preselect;
                ' otherwise an empty string is passed.
                Get_CurrencyCombo(CB_Currency, False, ItemRegistry.GetComputerCurrency(), SharedContext.IsRunning)
            Else
                Get_CurrencyCombo(CB_Currency, False, String.Empty, SharedContext.IsRunning)
            End If

            'Show form
            TopMost = True
            ' TopMost stays on only until F_Cur_Shown clears it, so the dialog opens in front of
            ' other windows and does not stay above them afterwards.
            ShowDialog()
        Catch ex As Exception
            ' Any failure during preparation is reported with its stack trace, and the form is
            ' then not shown at all.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


#End Region

#Region "Subs about the form"

    'Let the various layers of the form in the constructor
    Private Sub F_Cur_Prebuild()
        Try
            ' Returns without wiring when the form already exists as a window, so running Open
            ' again on the same instance does not attach each handler a second time.
            If Created Then Exit Sub

            'Event on form
            AddHandler Load, AddressOf F_Cur_Load
            AddHandler Shown, AddressOf F_Cur_Shown
            AddHandler FormClosing, AddressOf F_Cur_FormClosing
            AddHandler FormClosed, AddressOf F_Cur_FormClosed

            'Event about the datagridview available
            AddHandler DGV_CurrencyList.CellValueNeeded, AddressOf DGV_CurrencyList_CellValueNeeded
            ' Both grids take their cell values from these handlers, which index oDataSetMain
            ' tables by the requested row index.
            AddHandler DGV_CurrencyManaged.CellValueNeeded, AddressOf DGV_CurrencyManaged_CellValueNeeded

            'Event about the buttons
            AddHandler OK.Click, AddressOf OK_Click
            AddHandler Cancel.Click, AddressOf Cancel_Click
            AddHandler Btn_CountryRefresh.Click, AddressOf Btn_CountryRefresh_Click
            AddHandler Btn_CurrencySelect.Click, AddressOf Btn_CurrencySelect_Click
            AddHandler Btn_CurrencyDeselect.Click, AddressOf Btn_CurrencyDeselect_Click

            'Event about the datagridview not available
            AddHandler DGV_CurrencyList.MouseDown, AddressOf DGV_CurrencyList_MouseDown
            ' DGV_CurrencyList_MouseDown sets AllowDrop on this grid just before it starts a drag.
            AddHandler DGV_CurrencyManaged.DragEnter, AddressOf DGV_CurrencyManaged_DragEnter
            AddHandler DGV_CurrencyManaged.DragDrop, AddressOf DGV_CurrencyManaged_DragDrop
            AddHandler DGV_CurrencyManaged.MouseMove, AddressOf DGV_CurrencyManaged_MouseMove
            DGV_ComboCellConvert(DGV_CurrencyManaged)
            ' Edits to the source column come back through CellValuePushed, which writes them into
            ' TableCurrencyManaged and the pending queue.
            AddHandler DGV_CurrencyManaged.CellValuePushed, AddressOf DGV_CurrencyManaged_CellValuePushed
            AddHandler DGV_CurrencyManaged.CellClick, AddressOf DGV_CurrencyManaged_CellClick
            ' The grid's own row removal is replaced by DGV_CurrencyManaged_DeleteRow, so the
            ' table, the currency combo and the queue stay in step.
            AddHandler DGV_CurrencyManaged.UserDeletingRow, AddressOf DGV_CurrencyManaged_UserDeletingRow

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Localization form and component
    Private Function F_Cur_Localization(ByVal Frm As F_Cur) As Boolean
        ' Returns True when every text was set. It returns False as soon as any lookup or
        ' assignment throws, and the texts after that point then keep their designer values.
        Try
            'Form
            Frm.Text = oRM.GetString("F_Cur_Text")

            'Label
            Frm.L_CurrencyDefault.Text = oRM.GetString("L_CurrencyDefault")
            Frm.L_CurrencyInfoDefault.Text = oRM.GetString("L_CurrencyInfoDefault")
            Frm.L_CurrencyManaged.Text = oRM.GetString("L_CurrencyManaged")
            Frm.L_CurrencyInfo.Text = oRM.GetString("L_CurrencyInfo")

            'DataGridView
            Frm.DGV_CurrencyManaged_p.HeaderText = String.Empty
            Frm.DGV_CurrencyManaged_id_cn.HeaderText = oRM.GetString("DGV_CurrencyList_id_cn")
            Frm.DGV_CurrencyManaged_f_d.HeaderText = oRM.GetString("DGV_CurrencyList_f_cn")
            Frm.DGV_CurrencyManaged_id_sd.HeaderText = oRM.GetString("DGV_CurrencyManaged_id_s")

            'Tooltip
            Dim oToolTip As New ToolTip()

            ' AutoPopDelay is in milliseconds, so each tooltip stays visible for ten seconds.
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(Frm.CB_Country, oRM.GetString("Tooltip_CB_Country"))
            oToolTip.SetToolTip(Frm.Btn_CountryRefresh, oRM.GetString("Tooltip_Btn_CountryRefresh"))
            oToolTip.SetToolTip(Frm.Btn_CurrencySelect, oRM.GetString("Tooltip_Btn_CurrencySelect"))
            oToolTip.SetToolTip(Frm.Btn_CurrencyDeselect, oRM.GetString("Tooltip_Btn_CurrencyDeselect"))

            'Button
            Frm.OK.Text = cTextWithoutHotKey + oRM.GetString("B_Select")
            Frm.Cancel.Text = cTextWithoutHotKey + oRM.GetString("B_DeSelect")

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    'Configuration form and components
    Private Function F_Cur_Configuration(ByVal Frm As F_Cur) As Boolean
        Try
            'Form
            Frm.Icon = oIconLogoGesFine

            'Button
            Frm.Btn_CountryRefresh.Image = oIcon.ImageList_generic.Images("Maj")

            Frm.Btn_CurrencySelect.Image = oIcon.ImageList_nav.Images("forward")
            Frm.Btn_CurrencyDeselect.Image = oIcon.ImageList_nav.Images("back")

            'Font
            Frm.Font = oFontMain

            'SplitterDistance
            Frm.SplitContainer2.SplitterDistance = CInt(Frm.SplitContainer2.Width / 10 * 5.72)

            'Form
            Set_ScalePanel(Frm, Frm.Controls, Nothing)
            ' The scaling uses a base size of 700 by 460; Open and F_Cur_Load later read frmWidth
            ' and frmHeight as the form's size and minimum size.
            Set_ScaleVariableForm(Frm, 700, 460, frmWidth, frmHeight)

            'Combo
            Frm.CB_Country.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            ' The country combo stretches with the form's width, while the refresh button stays
            ' attached to the right edge next to it.
            Frm.Btn_CountryRefresh.Anchor = AnchorStyles.Right Or AnchorStyles.Top

            'Label
            Frm.L_CurrencyDefault.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Frm.L_CurrencyManaged.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Frm.CB_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            'DataGridview
            Presentation_DGVReadOnly(Frm.DGV_CurrencyList)
            Presentation_DGVReadOnly(Frm.DGV_CurrencyManaged)
            ' The managed currencies' source column stays editable (their designer makes only the other columns read-only).
            Frm.DGV_CurrencyManaged.ReadOnly = False

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub F_Cur_Load(ByVal sender As Object, ByVal e As EventArgs)
        ' The startup size becomes the minimum, so the user can enlarge the form but cannot shrink
        ' it below its scaled size. TSReset pairs with the TSEnter call made at the start of Open.
        Try

            'Set min size of the form
            MinimumSize = New Size(frmWidth, frmHeight)

            'Set help name space
            HelpProvider.HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace

            'I'm open
            TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the TopMost set in Open once the form is visible, so other windows can come to the
    ''' front again.
    ''' </summary>
    Private Sub F_Cur_Shown(ByVal sender As Object, ByVal e As EventArgs)
        'Allow access to other forms
        TopMost = False
    End Sub

    Private Sub F_Cur_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' CloseFormTopMost is called with the parent handle twice: with True while closing, and
        ' with False from F_Cur_FormClosed once closed.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub F_Cur_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            'Return form not fixed
            CloseFormTopMost(sender, oHandleParent, False)

            ' Removes the tables this form loaded so they do not stay in oDataSetMain after it
            ' closes. Each name is checked first because removing a table name that is not in the
            ' collection throws.
            If oDataSetMain IsNot Nothing Then
                'We free the memory
                If Not oDataSetMain.Tables("TableCurrency") Is Nothing Then oDataSetMain.Tables.Remove("TableCurrency")

                If Not oDataSetMain.Tables("TableCurrencyManaged") Is Nothing Then oDataSetMain.Tables.Remove("TableCurrencyManaged")

                If Not oDataSetMain.Tables("TableCountry") Is Nothing Then oDataSetMain.Tables.Remove("TableCountry")

                If Not oDataSetMain.Tables("TableCurrencySource") Is Nothing Then oDataSetMain.Tables.Remove("TableCurrencySource")
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "DGV_CurrencyList"

    ''' <summary>
    ''' Reloads TableCurrency and sizes the list grid to it. Open calls it, and so does the refresh
    ''' button after an import.
    ''' </summary>
    Private Sub DGV_CurrencyList_Load()
        Try
            'Get all currency from the table currency
            Dim ssql As String = "SELECT BT.id_cn, BT.id_cy, BT.nm_en" + _
                                 " FROM TableCurrency AS BT"

            'Load table in the dataset
            LoadTableBddInTableDts("TableCurrency", ssql, oConnection, oDataSetMain, Nothing)

            ' Dropping to zero rows first discards the existing rows and their Tags.
            ' CellValueNeeded then stores fresh id_cn values instead of keeping those from the
            ' previous contents.
            DGV_CurrencyList.RowCount = 0
            DGV_CurrencyList.RowCount = oDataSetMain.Tables("TableCurrency").Rows.Count


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_CurrencyList_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try
            ' Requests are ignored when the table is missing or the row index is past its end, for
            ' example while the grid still has more rows than a reloaded table.
            If oDataSetMain.Tables("TableCurrency") IsNot Nothing AndAlso _
                e.RowIndex < oDataSetMain.Tables("TableCurrency").Rows.Count Then

                'Add the row ID in the TAG of the row (For imported data)
                If DGV_CurrencyList.Rows(e.RowIndex).Tag Is Nothing Then

                    ' The Tag receives the row's id_cn the first time any cell of that row is
                    ' requested. ImportCurrencyToCurrencyManaged later reads it as the country of
                    ' the selected currency.
                    DGV_CurrencyList.Rows(e.RowIndex).Tag = oDataSetMain.Tables("TableCurrency").Rows(e.RowIndex)("id_cn").ToString()

                End If

                Select Case e.ColumnIndex
                    ' The column named DGV_CurrencyList_id_cn shows id_cy.
                    ' ImportCurrencyToCurrencyManaged reads this cell as the currency code.
                    Case DGV_CurrencyList_id_cn.Index
                        e.Value = oDataSetMain.Tables("TableCurrency").Rows(e.RowIndex)("id_cy")

                    Case DGV_CurrencyList_f_c.Index
                        e.Value = oDataSetMain.Tables("TableCurrency").Rows(e.RowIndex)("nm_en").ToString

                    Case DGV_CurrencyList_p.Index
                        ' The flag image key is id_cn followed by ext_Image. When no image has
                        ' that key, the ImageList indexer returns Nothing and the cell stays
                        ' empty.
                        e.Value = ImageListCountry.Images(oDataSetMain.Tables("TableCurrency").Rows(e.RowIndex)("id_cn").ToString + ext_Image)

                End Select
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "DGV_CurrencyManaged"

    ''' <summary>
    ''' The left join keeps managed currencies whose country has no match; their name comes back
    ''' null.
    ''' </summary>
    Private Sub DGV_CurrencyManaged_Load()
        Try
            'Get all currency from the table currency managed and the default currency
            Dim ssql As String = "SELECT BT.id_cy, BT.id_cn, C.nm_en, BT.id_sd" + _
                                 " FROM TableCurrencyManaged AS BT" + _
                                 " LEFT OUTER JOIN TableCountry AS C" + _
                                 " ON BT.id_cn=C.id_cn" + _
                                 " LEFT OUTER JOIN TableCurrencyDefault AS CO" + _
                                 " ON BT.id_cy=CO.id_cy"

            'Load table in the dataset
            LoadTableBddInTableDts("TableCurrencyManaged", ssql, oConnection, oDataSetMain, Nothing)

            'Create a primary key with currencycode
            Dim pk(0) As DataColumn
            ' id_cy becomes the primary key that Rows.Find uses in CellValuePushed,
            ' ImportCurrencyToCurrencyManaged and DeleteRow. A duplicate id_cy among the loaded
            ' rows would make this assignment throw.
            pk(0) = oDataSetMain.Tables("TableCurrencyManaged").Columns("id_cy")
            oDataSetMain.Tables("TableCurrencyManaged").PrimaryKey = pk

            DGV_CurrencyManaged.RowCount = 0
            DGV_CurrencyManaged.RowCount = oDataSetMain.Tables("TableCurrencyManaged").Rows.Count

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_CurrencyManaged_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try
            If oDataSetMain.Tables("TableCurrencyManaged") IsNot Nothing AndAlso _
                e.RowIndex < oDataSetMain.Tables("TableCurrencyManaged").Rows.Count Then

                Select Case e.ColumnIndex
                    ' Grid row i always shows table row i. DGV_CurrencyManaged_ChangeCellType
                    ' relies on this positional match when it replaces the source cell of row i.
                    Case DGV_CurrencyManaged_id_cn.Index
                        e.Value = oDataSetMain.Tables("TableCurrencyManaged").Rows(e.RowIndex)("id_cy")

                    Case DGV_CurrencyManaged_f_d.Index
                        e.Value = oDataSetMain.Tables("TableCurrencyManaged").Rows(e.RowIndex)("nm_en")

                    Case DGV_CurrencyManaged_p.Index
                        e.Value = ImageListCountry.Images(oDataSetMain.Tables("TableCurrencyManaged").Rows(e.RowIndex)("id_cn").ToString + ext_Image)

                    Case DGV_CurrencyManaged_id_sd.Index
                        ' A null source leaves e.Value unset, so the cell shows nothing. Otherwise
                        ' the text form matches the id_sd strings that the combo cells offer as
                        ' values.
                        If oDataSetMain.Tables("TableCurrencyManaged").Rows(e.RowIndex)("id_sd") IsNot DBNull.Value Then
                            e.Value = oDataSetMain.Tables("TableCurrencyManaged").Rows(e.RowIndex)("id_sd").ToString
                        End If

                End Select
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_CurrencyManaged_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
        Try

            ' Only the source column of a real row is handled, and only while no earlier push is
            ' still being processed.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_CurrencyManaged_id_sd.Index AndAlso Not SharedContext.IsCancelled Then

                ' The empty line's value "StarNone" (Open) reads as 0: no source.
                Dim newSource As Integer = CInt(Val(e.Value))
                Dim RowChanged As DataRow

                ' Acts as a re-entry guard. The row is edited below, and any
                ' push that arrives meanwhile is ignored. The flag must be reset on every exit,
                ' including the Catch; otherwise every later source change is dropped.
                SharedContext.IsCancelled = True

                'Get currency 
                Dim idcyInDgv As String = DGV_CurrencyManaged.Rows(e.RowIndex).Cells(DGV_CurrencyManaged_id_cn.Index).Value.ToString
                ' The code shown in the grid is the primary key of TableCurrencyManaged; when no
                ' row has it, nothing is changed or queued.
                RowChanged = oDataSetMain.Tables("TableCurrencyManaged").Rows.Find(idcyInDgv)

                If RowChanged IsNot Nothing Then
                    ' The queued record takes its code, country and name from the table row, not
                    ' from the grid cells.
                    Dim oCurrency As Currency

                    'Get table rows values
                    oCurrency.stIDCurrency = RowChanged("id_cy").ToString
                    oCurrency.stIDCountry = RowChanged("id_cn").ToString

                    oCurrency.stCountry = RowChanged("nm_en").ToString

                    'Update dataset
                    RowChanged.BeginEdit()

                    ' Example: choosing the entry whose id_sd is "7" gives newSource 7, which is
                    ' stored as "7" and queued with iIDSource 7. Choosing the blank row gives 0,
                    ' which stores a null and queues iIDSource 0.
                    If newSource > 0 Then
                        RowChanged("id_sd") = newSource.ToString
                        'Change database
                        oCurrency.iIDSource = newSource
                    Else
                        RowChanged("id_sd") = DBNull.Value
                        'Change database : load the default value
                        oCurrency.iIDSource = 0
                    End If

                    RowChanged.EndEdit()
                    ' AcceptChanges leaves the row marked unchanged in the DataTable. The database
                    ' change travels only through arPendingCurrencyUpdate, which OK_Click turns
                    ' into SQL.
                    RowChanged.AcceptChanges()

                    ' The cell being set is not replaced here: Mono's grid goes on with it after this event.

                    'Add the currency to the array
                    oCurrency.UpdateKind = UpdateType.Update

                    ' Each push adds a new entry, so several edits of the same currency before OK
                    ' queue several records.
                    arPendingCurrencyUpdate.Add(oCurrency)
                End If

                SharedContext.IsCancelled = False
            End If

        Catch ex As Exception
            SharedContext.IsCancelled = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_CurrencyManaged_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try

            ' On a click in the source column, the cell enters edit mode without selecting its
            ' text, and the combo's list is dropped down. One click is then enough to open the
            ' list.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_CurrencyManaged_id_sd.Index Then

                'I want the cursor in the field of the cell without having to click on it
                DGV_CurrencyManaged.BeginEdit(False)
                Dim dgvComboBox As ComboBox = DirectCast(DGV_CurrencyManaged.EditingControl, ComboBox)
                'I want to click on a cell combobox and display the list of the combobox
                If dgvComboBox IsNot Nothing Then
                    dgvComboBox.DroppedDown = True
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Gives one row's source cell its type. Every currency except cIDCurrencyDefault gets an
    ''' editable combo bound to TableCountry; the default currency gets a read-only text cell on the
    ''' Control colour, so no source can be chosen for it.
    ''' </summary>
    Private Sub DGV_CurrencyManaged_ChangeCellType(ByVal RowIndex As Integer)
        Try
            Dim rScr As DataRow = oDataSetMain.Tables("TableCurrencyManaged").Rows(RowIndex)

            'Put a textbox cell type if it is the default currency
            If rScr("id_cy").ToString <> cIDCurrencyDefault Then
                'if it is crowded with a combobox cell
                Dim newCell As New DataGridViewComboBoxCell()

                ' The new cell is placed into the row first and configured afterwards.
                DGV_CurrencyManaged.Rows(RowIndex).Cells(DGV_CurrencyManaged_id_sd.Index) = newCell
                newCell.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton

                newCell.ReadOnly = False
                newCell.Style.BackColor = SystemColors.Window

                'put the list for the cell
                newCell.DataSource = oDataSetMain.Tables("TableCountry")
                ' Items display nm_s and carry id_sd as their value, which is the same text that
                ' CellValueNeeded supplies for the source column.
                newCell.DisplayMember = "nm_s"
                newCell.ValueMember = "id_sd"

                newCell.MaxDropDownItems = 30
                ' Up to 30 items are shown at once, and Get_ComboWidthFromColumn derives the
                ' drop-down width from the nm_s column of TableCountry.
                newCell.DropDownWidth = Get_ComboWidthFromColumn("TableCountry", "nm_s")
            Else
                'if it is crowded with a textbox cell
                Dim newCell As New DataGridViewTextBoxCell()

                DGV_CurrencyManaged.Rows(RowIndex).Cells(DGV_CurrencyManaged_id_sd.Index) = newCell

                newCell.ReadOnly = True
                newCell.Style.BackColor = SystemColors.Control

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_CurrencyManaged_ChangeAllCellType()
        Try
            Dim RowIndex As Integer = 0
            ' The table rows are walked only to count positions, and grid row i is changed for
            ' table row i. This has to run after TableCountry is built and after every RowCount
            ' reset, because recreated rows lose the cells replaced earlier.
            For Each rScr As DataRow In oDataSetMain.Tables("TableCurrencyManaged").Rows
                DGV_CurrencyManaged_ChangeCellType(RowIndex)
                RowIndex = RowIndex + 1
            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "OK"
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("mFin"), True)

            ' Without a chosen default currency nothing is saved, and the form stays open after
            ' the information message.
            If CB_Currency.SelectedIndex < 0 Then
                oMsg.ShowDialog(oRM.GetString("mSelectCurrencyRequired"), oRM.GetString("M_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                'Save database -----------------------------------------------------
                'Save in bdd the liste of countries associate to one currency
                Dim ssql As String = Get_SQLUpdateCurrency(arPendingCurrencyUpdate)

                ' The default flag ctoa is first cleared on every row that has it. It is then set,
                ' together with the chosen code, on the row whose id_cd is cIDCurrencyDefault.
                ' This order leaves at most that one row flagged.
                ssql = ssql + Environment.NewLine + "UPDATE TableCurrencyDefault SET ctoa=" + _
                             Get_BoolToSQL(False) + " WHERE ctoa=" + Get_BoolToSQL(True) + ";"

                ' Single quotes in the chosen code are doubled for the SQL literal, so a code such
                ' as O'X is written as O''X.
                ssql = ssql + Environment.NewLine + "UPDATE TableCurrencyDefault SET ctoa=" + _
                             Get_BoolToSQL(True) + ", id_cy='" + CB_Currency.SelectedItem.ToString.Replace("'", "''") + _
                             ("' WHERE id_cd='" + cIDCurrencyDefault + "';")

                Dim sErr As String = String.Empty
                ' The queued currency changes and both default updates are sent as one batch of
                ' statements in a single call.
                ExecuteSQLNonQuery(ssql, oConnection, True, True, True, Nothing, sErr)

                'Save in memory new default curency in our program parameter
                ItemRegistry.SetComputerCurrency(CB_Currency.SelectedItem.ToString)

                'Refresh plug in because all parameters have changed----------------------------------
                Update_PluginData(RefreshType.RefreshDllAndDataTable, String.Empty)

                'Close the currency form of the plugin if it is open
                Dim VarPointerOnForm As Object

                ' The calendar plugin is asked for the handle of its currency form, and
                ' IntPtr.Zero is taken to mean it is not open. Otherwise a second call fetches the
                ' form by that handle, and the form is closed.
                VarPointerOnForm = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(ProjectServices.GetApplication().Info.DirectoryPath, "GesFineCalendar.dll"), _
               s_FunctionDLLStaticGetIntPtrEnabled, _
               i_sCalendar_FunctionPCurrencyExistingHandle, _
               New Object() {"PCurrencyExisting"})

                If CType(VarPointerOnForm, IntPtr) <> IntPtr.Zero Then
                    Dim frmForm As Object

                    frmForm = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(ProjectServices.GetApplication().Info.DirectoryPath, "GesFineCalendar.dll"), _
                          s_FunctionDLLStaticGetIntPtrEnabled, _
                          i_sCalendar_FunctionPCurrencyExistingGetFormByHandle, _
                          New Object() {CType(VarPointerOnForm, IntPtr)})

                    If frmForm IsNot Nothing Then
                        CType(frmForm, Form).Close()
                    End If

                End If

                'Close this form
                Me.Close()
            End If

            ' Runs both when the selection check fails and after this form has been closed.
            TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Cancel"
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Closing here never builds SQL from arPendingCurrencyUpdate, and F_Cur_FormClosed
            ' removes the edited tables, so the grid changes are dropped.
            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Btn_CurrencySelect"

    'Currency selected
    Private Sub Btn_CurrencySelect_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ImportCurrencyToCurrencyManaged()
    End Sub

#End Region

#Region "Btn_CurrencyDeselect"

    'Currency deselected
    Private Sub Btn_CurrencyDeselect_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DGV_CurrencyManaged_DeleteRow()
    End Sub

#End Region

#Region "Btn_CountryRefresh"

    'Import the data of the source from the internet
    Private Sub Btn_CountryRefresh_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sMsg As String
        Dim ArSourceToImport() As SourceDataToImport
        Dim arCurrencyRowSelected() As DataRow

        Try
            sMsg = String.Empty

            ' Nothing is imported unless the connection check succeeds; otherwise the message text
            ' sMsg is shown as a warning.
            If CheckInternetConnection(False, sMsg, "https://connectivity.example/") Then
                SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString("mFin")
                SharedContext.MainForm.StatusBar.Refresh()

                'Set wait icone moues
                Cursor.Current = Cursors.WaitCursor

                ' A single import request is built with no dates and with "ALL" as its only code
                ' reference. Its oDataRowInOut gets a one-slot DataRow array.
                ReDim ArSourceToImport(0)

                With ArSourceToImport(0)
                    .dDateEnd = Nothing
                    .dDateLast = Nothing

                    'Get all data not be imported only the main
                    .slListCodeReference = New SortedList()

                    .slListCodeReference.Add("ALL", "ALL")

                    ReDim arCurrencyRowSelected(0)
                    .oDataRowInOut = arCurrencyRowSelected
                End With

                ' The source is resolved from the numeric id selected in CB_Country. TableCurrency
                ' is then reloaded so that the list grid reflects the import.
                ImportNetData(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oIcon.ImageList_connection, oConnection, oDataSetMain, _
                              Nothing, _
                              Get_SourceFromId(CInt(CB_Country.SelectedValue), oConnection, oDataSetMain), _
                              ArSourceToImport, _
                              Nothing, _
                              oRM.GetString("CurrencyManaged"), _
                              0, _
                              0)


                'Reload DGV_CurrencyList with new currency
                DGV_CurrencyList_Load()
                DGV_RowDefaultDeselect(DGV_CurrencyList)

                SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString("M_Ok")
                Cursor.Current = Cursors.Default
            Else
                oMsg.ShowDialog(sMsg, oRM.GetString("M_Information"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Drag Drop with the mouse"

    Private Sub DGV_CurrencyList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' HitTest gives row index -1 over headers and empty space, and no drag starts there.
            Dim hti As DataGridView.HitTestInfo = Me.DGV_CurrencyList.HitTest(e.X, e.Y)

            ' A drag starts only from a row that is already selected, so a first click on another
            ' row just selects it. The payload is an empty string because the drop handler reads
            ' the list grid's selection instead.
            If hti.RowIndex >= 0 AndAlso DGV_CurrencyList.Rows(hti.RowIndex).Selected = True Then

                'Make drop possible and make the drag
                'Drop possible
                DGV_CurrencyManaged.AllowDrop = True
                'Execute drag 
                DGV_CurrencyList.DoDragDrop(String.Empty, DragDropEffects.Copy)

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DGV_CurrencyManaged_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Any drag entering the managed grid is accepted as a copy, whatever data it carries.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub DGV_CurrencyManaged_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        ' The flag makes the next mouse move over the managed grid repeat the deselection done
        ' below.
        mouseClicked = True
        'To add to the DGV the currency selected in DGV_CurrencyList
        ImportCurrencyToCurrencyManaged()

        'to harmonize the color automatic
        DGV_RowDefaultDeselect(DGV_CurrencyList)

    End Sub

    'Check if there are dragdrop without the mouse button
    Private Sub DGV_CurrencyManaged_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If mouseClicked Then
            'to harmonize the color automatic
            DGV_RowDefaultDeselect(DGV_CurrencyList)
            mouseClicked = False
        End If

    End Sub

#End Region

#Region "Others functions and subs"

    'This routine is used to add a currency to the table TableCurrencyManaged
    Private Sub ImportCurrencyToCurrencyManaged()
        ' Adds or refreshes a managed currency for each selected list row. A code missing from
        ' TableCurrencyManaged is inserted and queued as Insert, and one already present gets its
        ' country and name updated and is queued as Update.
        Dim oCurrency As Currency

        Try
            Dim RowChanged As DataRow
            Dim idCy As String
            Dim bLineFind As Boolean

            'Get line selected
            Dim enumCurrencyList_Rows As IEnumerator = DGV_CurrencyList.SelectedRows.GetEnumerator
            Dim ArListIDCurrency As New ArrayList
            bLineFind = False

            While enumCurrencyList_Rows.MoveNext

                Dim dgvCurrencyList_Row As DataGridViewRow = CType(enumCurrencyList_Rows.Current, DataGridViewRow)

                ' Only three-character codes are kept, and each code once per call. Example:
                ' selecting EUR, USD, EUR and a row with an empty code handles EUR and USD once
                ' each.
                idCy = dgvCurrencyList_Row.Cells(DGV_CurrencyList_id_cn.Index).Value.ToString

                'Get only line who have a good number of letters and have not already been checked
                If idCy.Length = 3 AndAlso Not ArListIDCurrency.Contains(idCy) Then

                    'If one line selected have a good number of letters
                    bLineFind = True

                    'Add line in arraylist
                    ArListIDCurrency.Add(idCy)

                    'Search the line in the table Currency Managed
                    RowChanged = oDataSetMain.Tables("TableCurrencyManaged").Rows.Find(idCy)

                    'Get table Currency  table values
                    oCurrency.stIDCurrency = idCy
                    ' The Tag was filled by DGV_CurrencyList_CellValueNeeded with the row's id_cn.
                    oCurrency.stIDCountry = dgvCurrencyList_Row.Tag.ToString()
                    oCurrency.stCountry = dgvCurrencyList_Row.Cells(DGV_CurrencyList_f_c.Index).Value.ToString

                    'Get the new source the same if it is an update or an insert
                    If RowChanged IsNot Nothing AndAlso RowChanged("id_sd") IsNot DBNull.Value Then
                        ' A currency that is already managed keeps its current source in the
                        ' queued record; a new one gets 0.
                        oCurrency.iIDSource = CInt(RowChanged("id_sd"))
                    Else
                        oCurrency.iIDSource = 0
                    End If


                    'If no row is present for the currency so it is added
                    If RowChanged Is Nothing Then
                        'Add row in the table Currency managed 

                        oCurrency.UpdateKind = UpdateType.Insert

                        'Add in the table Currency Managed the new currency
                        RowChanged = oDataSetMain.Tables("TableCurrencyManaged").NewRow

                        RowChanged("id_cy") = oCurrency.stIDCurrency
                        RowChanged("id_cn") = oCurrency.stIDCountry
                        ' The new row goes to position 0, so the newest currency shows first.
                        ' AcceptChanges marks the table unchanged, and the combo gets the code at
                        ' position 0 too.
                        RowChanged("nm_en") = oCurrency.stCountry

                        'Insert row in the datagridview at the first line
                        oDataSetMain.Tables("TableCurrencyManaged").Rows.InsertAt(RowChanged, 0)

                        'We accept the commit of the table
                        oDataSetMain.Tables("TableCurrencyManaged").AcceptChanges()

                        'Insert in the combobox also
                        CB_Currency.Items.Insert(0, oCurrency.stIDCurrency)

                    Else

                        ' An existing row keeps its source; only its country id and name are
                        ' replaced from the list row.
                        oCurrency.UpdateKind = UpdateType.Update

                        RowChanged.BeginEdit()

                        RowChanged("id_cn") = oCurrency.stIDCountry
                        RowChanged("nm_en") = oCurrency.stCountry

                        RowChanged.EndEdit()
                        RowChanged.AcceptChanges()

                    End If

                    arPendingCurrencyUpdate.Add(oCurrency)


                End If
            End While


            ' The grid is rebuilt only when at least one row qualified. Inserting at position 0
            ' shifts every row, so the cell types are reapplied after the reset.
            If bLineFind Then

                'Populate the grid with line 
                DGV_CurrencyManaged.RowCount = 0
                DGV_CurrencyManaged.RowCount = oDataSetMain.Tables("TableCurrencyManaged").Rows.Count

                'To harmonize the color with the default theme
                DGV_RowDefaultDeselect(DGV_CurrencyManaged)

                DGV_CurrencyManaged_ChangeAllCellType()
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Removes the selected managed currencies that TableImportDataSP does not contain. Codes found
    ''' there are refused and listed, and the default currency is never removed. All removed codes
    ''' are queued together as a single Delete record.
    ''' </summary>
    Private Sub DGV_CurrencyManaged_DeleteRow()
        Dim bDeSelectCurrencyDefault As Boolean
        Dim currencydefaultselected As Boolean
        Dim enumCurrencyManagedListRows As IEnumerator
        Dim RowTable As DataRow
        Dim idCy As String
        Dim strNotErr As String
        Dim ssql As String
        Dim strErr As String
        Dim dgvCurrencyManagedRow As DataGridViewRow
        Dim rowDelete As DataRow
        Dim oCurrency As Currency

        Try
            currencydefaultselected = False
            bDeSelectCurrencyDefault = False
            strErr = String.Empty
            strNotErr = String.Empty

            enumCurrencyManagedListRows = DGV_CurrencyManaged.SelectedRows.GetEnumerator

            'Loads the currency with more precise data
            ssql = "SELECT " + _
                        "id_cy" + ", " + _
                        "f_c" + ", " + _
                        "id_s" + _
               " FROM " + "TableImportDataSP"
            ' TableImportData is loaded only for the lookup below and is removed again once every
            ' selected row has been checked.
            LoadTableBddInTableDts("TableImportData", ssql, oConnection, oDataSetMain, Nothing)

            'We define the dataset primary key
            Dim ArPkTable(0) As DataColumn
            ArPkTable(0) = oDataSetMain.Tables("TableImportData").Columns("id_cy")
            oDataSetMain.Tables("TableImportData").PrimaryKey = ArPkTable

            While enumCurrencyManagedListRows.MoveNext

                dgvCurrencyManagedRow = CType(enumCurrencyManagedListRows.Current, DataGridViewRow)

                idCy = dgvCurrencyManagedRow.Cells(DGV_CurrencyManaged_id_cn.Index).Value.ToString

                ' The comparison ignores case, so the default code is protected in any letter
                ' case.
                If String.Compare(idCy, cIDCurrencyDefault, True) <> 0 Then
                    RowTable = oDataSetMain.Tables("TableImportData").Rows.Find(idCy)

                    If RowTable Is Nothing Then

                        'We delete from the table the currency
                        If strErr = String.Empty Then
                            ' Example: removing USD and then GBP builds cBeginItem + USD +
                            ' cEndItem + cBeginItemAdditem + GBP + cEndItem.
                            strErr = cBeginItem + idCy + cEndItem
                        Else
                            strErr = strErr + cBeginItemAdditem + idCy + cEndItem
                        End If

                        'Remove from the combobox the currency
                        If String.Compare(idCy, CB_Currency.SelectedItem?.ToString, True) = 0 Then
                            ' When the removed code is the one chosen in CB_Currency, the combo is
                            ' set back to cIDCurrencyDefault after the grid is rebuilt.
                            bDeSelectCurrencyDefault = True
                        End If

                        CB_Currency.Items.Remove(idCy)

                        'Delete managed currency of the table and the datagrid view
                        rowDelete = oDataSetMain.Tables("TableCurrencyManaged").Rows.Find(idCy)
                        ' Delete followed by AcceptChanges takes the row out of the table
                        ' entirely, so the remaining rows close up and stay aligned with the grid
                        ' indexes.
                        rowDelete.Delete()
                        rowDelete.AcceptChanges()

                    Else
                        'Get a list currency which have a more accurate value of groups
                        strNotErr = strNotErr + idCy + SpaceEx(1)
                    End If
                Else
                    currencydefaultselected = True
                End If
            End While

            'Remove the table Import
            oDataSetMain.Tables.Remove("TableImportData")

            'Add currency to the array
            If strErr <> String.Empty Then

                ' The one Delete record carries the whole delimited list of removed codes in
                ' stIDCurrency, with empty country fields.
                oCurrency.stIDCurrency = strErr
                oCurrency.stIDCountry = String.Empty
                oCurrency.stCountry = String.Empty

                oCurrency.UpdateKind = UpdateType.Delete
                arPendingCurrencyUpdate.Add(oCurrency)

                ' The rebuild resets the grid rows, so the cell types are applied again
                ' afterwards.
                DGV_CurrencyManaged.RowCount = 0
                DGV_CurrencyManaged.RowCount = oDataSetMain.Tables("TableCurrencyManaged").Rows.Count

                'To harmonize the color with the default theme
                DGV_RowDefaultDeselect(DGV_CurrencyManaged)

                DGV_CurrencyManaged_ChangeAllCellType()

                If bDeSelectCurrencyDefault Then
                    CB_Currency.SelectedItem = cIDCurrencyDefault
                End If

            End If

            If currencydefaultselected Then
                oMsg.ShowDialog(oRM.GetString("mNoDeleteDefaultCurrency"), oRM.GetString("M_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'Display error
            If strNotErr <> String.Empty Then
                ' Refused codes are listed separated by single spaces, and the message asks the
                ' user to choose the default among the currencies that remain.
                oMsg.ShowDialog(oRM.GetString("mCurrencyAssociateCurrencyManagedCannotDelete") + Environment.NewLine + _
                                strNotErr + Environment.NewLine + Environment.NewLine + _
                                oRM.GetString("mSelectCurrencyDefaultInRemainder"), oRM.GetString("M_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "M_ErrorFatal", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "GesFineDGV"

    Private Sub DGV_CurrencyManaged_UserDeletingRow(ByVal sender As Object, ByVal e As DataGridViewRowCancelEventArgs)
        ' Row removal by the grid itself is always cancelled, because it would change only the
        ' grid and not the DataTable behind it.
        e.Cancel = True


        ' The grid raises this event for each selected row. DeleteRow is called only for the row
        ' that is the last entry of SelectedRows, so one key press runs it once, and it handles
        ' every selected row.
        If e.Row Is DGV_CurrencyManaged.SelectedRows(DGV_CurrencyManaged.SelectedRows.Count - 1) Then
            DGV_CurrencyManaged_DeleteRow()
        End If
    End Sub

#End Region
End Class
