' Loads the securities of one list from the manager form's tree into an in-memory table, then
' filters and sorts them into a second table that feeds the grid. LoadSecurityInGrid remembers
' which securities were checked and refreshes the Security and SecuritySearch tables from the
' database. It then rebuilds or empties the SecurityList table, fills it from the tree node tags,
' restores the checks and hands off to ReLoadGridWithFilterAndSort. That method turns the filter
' controls and the sort glyph into a DataTable.Select call and copies the result into the
' SecuritySort table. It then sizes the grid to that table, updates the status bar and fires
' plugin hooks. Both methods share oDataSetMain and the bOnlySortData flag.
Imports SelectSecurity.SecuritySetting

Imports System.IO
Imports System.Data.SQLite
Imports System.Text

Imports GesFineClass
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg

Imports PluginUIInterface

Partial Public Class F_SBoard

#Region "Inherits"

  Inherits System.Windows.Forms.Form

#End Region

#Region "Variables"


  ''' <summary>
  ''' Gives the list id whose text form is the key of the tree node holding this list's securities;
  ''' it must be set before LoadSecurityInGrid runs.
  ''' </summary>
  Private pSubContainer As SecurityList
  ''' <summary>
  ''' Owner form whose TV_SecurityList tree is the source of the rows; LoadSecurityInGrid reads the
  ''' tree, not the database, for the list content.
  ''' </summary>
  Private pMan As F_SM

#End Region

#Region "Subroutines & Functions"



  ''' <summary>
  ''' stClassSubClassDefault is used twice: it is passed to Load_SecurityClassSubClass and it is
  ''' also spliced into the search query text.
  ''' </summary>
  Private Sub LoadSecurityInGrid(ByVal stClassSubClassDefault As String)

    ' Any exception, including a bad tree tag or a duplicate id, ends the load and is shown in a
    ' dialog instead of being rethrown.
    Try

      ' Skips all work when the form is closing, so a late call does not touch disposed controls.
      If Not Disposing AndAlso Not IsDisposed Then

        ' ------------------------------------------------------------------------------------------------------------------------------------------
        ' RUN PLUGIN
        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, _oResources.Value.stI_PluginName), _
                               _oResources.Value.stI_FormName, _
                               _oResources.Value.stI_SubRun, _
                               oRM.GetString("stI_SecurityLoadGridBeforeAll"), True)
        ' ------------------------------------------------------------------------------------------------------------------------------------------

        '       The table SecurityList is already fetch in F_SM

        ' Where clause if select data row
        Dim stWhere As String = String.Empty
        ' Captures the current check marks before the table is cleared, so they can be reapplied
        ' to the fresh rows further down.
        If oDataSetMain.Tables(_oResources.Value.stT_SecurityList) IsNot Nothing Then

          ' The Boolean is concatenated as text, so the filter reads like "<IsSelected>=True" and
          ' returns only the checked rows.
          Dim aoRowTemp() As DataRow = oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Select(_oResources.Value.stF_IsSelected & "=" & True)
          ' The returned filter text is stored with a trailing space and reused unchanged against
          ' the rebuilt table; with no checked rows it stays empty and no restore happens.
          If aoRowTemp.Length > 0 Then stWhere = Get_SQLWhereFromDataRow(_oResources.Value.stF_IdSecurity, aoRowTemp, False) & " "

        End If

        ' ------------------------------------------------------------------------------------------------------------------------------------------

        ' Table Security by Sub Container
        Load_SecurityClassSubClass(_oResources.Value.stT_Security, stClassSubClassDefault)

        ' ------------------------------------------------------------------------------------------------------------------------------------------

        ' Fetch table
        Dim stQuery As String = _oResources.Value.stT_SearchSecurity & stClassSubClassDefault & ")"
        ' The query is the resource text followed by the class/subclass value and a closing
        ' parenthesis, so the resource text is expected to leave that parenthesis open. The result
        ' fills the SecuritySearch table that the date filter reads later.
        LoadTableBddInTableDts(_oResources.Value.stT_SecuritySearch, stQuery, oConnection, oDataSetMain, Nothing)

        ' Remove old table
        If oDataSetMain.Tables(_oResources.Value.stT_SecurityList) Is Nothing Then

          ' ------------------------------------------------------------------------------------------------------------------------------------------

          oDataSetMain.Tables.Add(_oResources.Value.stT_SecurityList)

          ' ------------------------------------------------------------------------------------------------------------------------------------------

          ' Add column
          Dim stListColumn As String = _oResources.Value.stLC_EntireList
          Dim oColumn As DataColumn
          Dim i As Integer
          ' Each comma-separated name in the resource becomes one column, in order. A name that
          ' matches no Case below keeps the DataColumn default type, String.
          Dim astListColumn() As String = stListColumn.Split(",")
          For i = 0 To astListColumn.Length - 1

            oColumn = New DataColumn
            oColumn.ColumnName = astListColumn(i)

            Select Case astListColumn(i)

              ' Ids, decimal counts, source ids and the enum codes are stored as Long. The Integer
              ' and CInt values assigned later are widened by the DataRow.
              Case _oResources.Value.stF_IdSecurity, _oResources.Value.stF_DecimalMaxSecurity, _
              _oResources.Value.stF_DecimalMaxPrice, _oResources.Value.stF_DecimalDisplayed, _
              _oResources.Value.stF_NbYearPrice, _oResources.Value.stF_Nature, _oResources.Value.stF_Kind, _
              _oResources.Value.stF_Indice, _oResources.Value.stF_SourcePriceClosing, _
              _oResources.Value.stF_SourcePriceLive, _
              _oResources.Value.stF_SourceIndiceLive, _oResources.Value.stF_SourceIndiceComposition, _
              _oResources.Value.stF_SourceISIN

                oColumn.DataType = GetType(Long)

                ' ------------------------------------------------------------------------------------------------------------------------------------------

              Case _oResources.Value.stF_RatioDownload

                ' The download ratio is the only Decimal column.
                oColumn.DataType = GetType(Decimal)

                ' ------------------------------------------------------------------------------------------------------------------------------------------


              Case _oResources.Value.stF_ISIN, _oResources.Value.stF_Currency, _oResources.Value.stF_Name, _
              _oResources.Value.stF_CodeSourcePriceClosing, _
              _oResources.Value.stF_CodeSourcePriceLive, _
              _oResources.Value.stF_CodeSourceIndiceLive, _
              _oResources.Value.stF_IssuerList, _
              _oResources.Value.stF_Note

                oColumn.DataType = GetType(String)

                ' ------------------------------------------------------------------------------------------------------------------------------------------

              Case _oResources.Value.stF_RatioDownloadDivision

                ' The ratio-division flag is the only Boolean among the listed columns; the
                ' selection flag is added separately below.
                oColumn.DataType = GetType(Boolean)

                ' ------------------------------------------------------------------------------------------------------------------------------------------

            End Select
            ' Columns are added in resource order, so the grid's column positions depend on that
            ' resource string.
            oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Columns.Add(oColumn)

          Next

          ' ------------------------------------------------------------------------------------------------------------------------------------------

          ' Add Column for checkbox (at end)
          Dim oColumnIsSeelcted As New DataColumn
          ' The checkbox column is created after the loop so it is always the last column of the
          ' table.
          With oColumnIsSeelcted
            .ColumnName = _oResources.Value.stF_IsSelected
            .ReadOnly = False
            .DataType = GetType(Boolean)
            ' Null is refused and the default is False, so rows created from the tree, which never
            ' set this column, start unchecked.
            .AllowDBNull = False
            .DefaultValue = False
          End With
          ' The primary key on the id column means two tree nodes with the same security id make
          ' Rows.Add throw, which the outer Catch reports.
          oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Columns.Add(oColumnIsSeelcted)

          ' ------------------------------------------------------------------------------------------------------------------------------------------

          ' Add primary key
          oDataSetMain.Tables(_oResources.Value.stT_SecurityList).PrimaryKey = _
          New DataColumn() {oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Columns(_oResources.Value.stF_IdSecurity)}

        Else
          ' On later loads the schema and primary key are kept and only the rows are removed.
          oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Clear()

        End If

        ' ------------------------------------------------------------------------------------------------------------------------------------------
        ' Add Row from Tree to Table and merge
        ' Remove DataRow from F_Board
        ' ------------------------------------------------------------------------------------------------------------------------------------------


        If pMan.TV_SecurityList.Nodes(pSubContainer.iIdList.ToString) IsNot Nothing Then

          Dim _oCurrentSecurityStock As SecurityStock
          Dim _oNewRow As System.Data.DataRow

          ' Nodes(key) looks up the child by node name. If the list node is missing, the table
          ' stays empty and the grid shows no rows.
          For Each oNoteTemp As TreeNode In pMan.TV_SecurityList.Nodes(pSubContainer.iIdList.ToString).Nodes

            ' Every child's Tag must hold a SecurityStock; any other object makes CType throw and
            ' ends the load through the Catch.
            _oCurrentSecurityStock = CType(oNoteTemp.Tag, SecurityStock)

            _oNewRow = oDataSetMain.Tables(_oResources.Value.stT_SecurityList).NewRow

            With _oNewRow

              .Item(_oResources.Value.stF_IdSecurity) = _oCurrentSecurityStock.iIdSecurity
              .Item(_oResources.Value.stF_ISIN) = _oCurrentSecurityStock.stISIN
              .Item(_oResources.Value.stF_Currency) = _oCurrentSecurityStock.stCurrency
              .Item(_oResources.Value.stF_Name) = _oCurrentSecurityStock.stName
              .Item(_oResources.Value.stF_DecimalMaxSecurity) = _oCurrentSecurityStock.iDecimalMaxSecurity
              .Item(_oResources.Value.stF_DecimalMaxPrice) = _oCurrentSecurityStock.iDecimalMaxPrice
              .Item(_oResources.Value.stF_DecimalDisplayed) = _oCurrentSecurityStock.iDecimalDisplayPrice
              .Item(_oResources.Value.stF_NbYearPrice) = _oCurrentSecurityStock.iNbYearPrice
              ' Nature and kind are enums; they are stored as their integer codes so the combo
              ' filters can compare numbers.
              .Item(_oResources.Value.stF_Nature) = CInt(_oCurrentSecurityStock.oNature)
              .Item(_oResources.Value.stF_Kind) = CInt(_oCurrentSecurityStock.oKind)
              .Item(_oResources.Value.stF_Indice) = _oCurrentSecurityStock.iIndiceListe
              .Item(_oResources.Value.stF_SourcePriceClosing) = _oCurrentSecurityStock.iSourcePriceClosing
              .Item(_oResources.Value.stF_SourcePriceLive) = _oCurrentSecurityStock.iSourcePriceLive
              .Item(_oResources.Value.stF_SourceIndiceLive) = _oCurrentSecurityStock.iSourceIndiceLive
              .Item(_oResources.Value.stF_SourceIndiceComposition) = _oCurrentSecurityStock.iSourceIndiceComposition
              .Item(_oResources.Value.stF_SourceISIN) = _oCurrentSecurityStock.iSourceISIN
              .Item(_oResources.Value.stF_CodeSourcePriceClosing) = _oCurrentSecurityStock.stCodeSourcePriceClosing
              .Item(_oResources.Value.stF_CodeSourcePriceLive) = _oCurrentSecurityStock.stCodeSourcePriceLive
              .Item(_oResources.Value.stF_CodeSourceIndiceLive) = _oCurrentSecurityStock.stCodeSourceIndiceLive
              .Item(_oResources.Value.stF_RatioDownloadDivision) = _oCurrentSecurityStock.bRatioDownloadDivision
              .Item(_oResources.Value.stF_RatioDownload) = _oCurrentSecurityStock.dcRatioDownload
              .Item(_oResources.Value.stF_IssuerList) = _oCurrentSecurityStock.stIssuer
              .Item(_oResources.Value.stF_Note) = _oCurrentSecurityStock.stNotes

            End With

            ' Add row
            oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Rows.Add(_oNewRow)

          Next

          ' Marks every imported row as Unchanged, so the table starts with no pending edits.
          oDataSetMain.Tables(_oResources.Value.stT_SecurityList).AcceptChanges()

        End If

        ' Restaure selection
        If stWhere <> String.Empty Then

          ' The stored filter is applied to the new rows; ids that are no longer in the list
          ' simply match nothing, and the rest get their check back.
          Dim aoRowTemp() As DataRow = oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Select(stWhere)
          For Each oDrTemp As DataRow In aoRowTemp
            oDrTemp.Item(_oResources.Value.stF_IsSelected) = True
          Next

        End If

        ' Always ends with a filter and sort pass, so the grid reflects the new rows under the
        ' current controls.
        ReLoadGridWithFilterAndSort()

      End If

    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "LoadSecurityInGrid", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try

  End Sub

  ''' <summary>
  ''' The filter text is built as a chain of " AND ..." fragments appended to a fixed base
  ''' condition. It is applied to SecurityList with a sort string, and the rows are copied into
  ''' SecuritySort. The same before-all plugin hook as LoadSecurityInGrid runs first, so a full load
  ''' fires it twice.
  ''' </summary>
  Private Sub ReLoadGridWithFilterAndSort()

    Try

      ' ------------------------------------------------------------------------------------------------------------------------------------------------
      ' RUN PLUGIN
      Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, _oResources.Value.stI_PluginName), _
                             _oResources.Value.stI_FormName, _
                             _oResources.Value.stI_SubRun, _
                             oRM.GetString("stI_SecurityLoadGridBeforeAll"), True)
      ' ------------------------------------------------------------------------------------------------------------------------------------------------

      ' Verify is there is no filter selection or combo with ALL
      If TB_Filter.Text.ToString = String.Empty AndAlso _
         CInt(CB_DateDownload.SelectedValue) <= 0 AndAlso _
         CB_Origin.SelectedIndex <= 0 AndAlso _
         (TB_Name.Text = String.Empty AndAlso _
         (CInt(CB_Nature.SelectedValue) <= 0 AndAlso CInt(CB_Kind.SelectedValue) <= 0 AndAlso CInt(CB_Indice.SelectedValue) = 0)) _
      Then
        ' The filter icon is hidden only when every listed control is at its empty or "all" value;
        ' any other setting shows it.
        PB_FilterActive.Visible = False
      Else
        PB_FilterActive.Visible = True
      End If

      ' ------------------------------------------------------------------------------------------------------------------------------------------------

      Dim stWhere As String = String.Empty

      ' origin
      Select Case CB_Origin.SelectedIndex

        ' Index 0 adds no origin condition. For example, index 1 appends " AND <IsTeldaza>=True"
        ' and index 2 the same with False.
        Case 1
          ' Standard
          stWhere &= " AND " & _oResources.Value.stF_IsTeldaza & "=" & True

        Case 2
          ' Custom
          stWhere &= " AND " & _oResources.Value.stF_IsTeldaza & "=" & False

      End Select

      ' nature or kind
      If CInt(CB_Nature.SelectedValue) > 0 OrElse CInt(CB_Nature.SelectedValue) = -1 Then
        ' Positive codes and -1 are matched by equality, -2 asks for a missing nature, and 0 or
        ' any other negative value adds no condition.
        stWhere &= " AND " & _oResources.Value.stF_Nature & "=" & CInt(CB_Nature.SelectedValue)
      ElseIf CInt(CB_Nature.SelectedValue) = -2 Then
        stWhere &= " AND " & _oResources.Value.stF_Nature & " IS NULL "
      End If

      ' kind
      If CInt(CB_Kind.SelectedValue) > 0 Then
        ' Kind accepts only positive codes or -2; unlike nature, -1 adds no condition here.
        stWhere &= " AND " & _oResources.Value.stF_Kind & "=" & CInt(CB_Kind.SelectedValue)
      ElseIf CInt(CB_Kind.SelectedValue) = -2 Then
        stWhere &= " AND " & _oResources.Value.stF_Kind & " IS NULL "
      End If

      ' indice
      If CB_Indice.SelectedIndex > 0 Then

        ' Looks up, in the Security table loaded by LoadSecurityInGrid, the securities that carry
        ' the chosen indice, and turns their ids into a filter.
        Dim aoRow() As DataRow = oDataSetMain.Tables(_oResources.Value.stT_Security).Select(_oResources.Value.stF_Indice & "=" & CInt(CB_Indice.SelectedValue))
        If aoRow.Length > 0 Then
          stWhere &= " AND " & Get_SQLWhereFromDataRow(_oResources.Value.stF_IdSecurity, aoRow, False) & " "
        Else
          ' The id column is the primary key and cannot be null, so "IS NULL" matches nothing and
          ' an indice with no members empties the grid.
          stWhere &= " AND " & _oResources.Value.stF_IdSecurity & " IS NULL "
        End If

      End If

      ' date last download
      If CB_DateDownload.SelectedIndex > 0 Then

        Dim stStringDate As String = String.Empty

        ' Select date
        Select Case CInt(CB_DateDownload.SelectedValue)

          ' date
          Case 1, 2

            ' Options 1 and 2 share the same search condition; they differ only in how an empty
            ' result is handled below.
            stStringDate = _oResources.Value.stF_IdSecurity & " IS NULL OR " & _oResources.Value.stF_DateDownloadStart & "<" & _oResources.Value.stF_DateDownloadEnd

          Case 3 ' After today

            ' Dates are compared as quoted text in the format FormatDate_DateToBdd returns for
            ' today.
            stStringDate = _oResources.Value.stF_DateDownloadEnd & ">'" & FormatDate_DateToBdd(DateTime.Today()) & "'"

          Case 4 ' Before today

            ' Securities with no id in the search table or a download end before today are kept.
            stStringDate = _oResources.Value.stF_IdSecurity & " IS NULL OR " & _oResources.Value.stF_DateDownloadEnd & "<'" & FormatDate_DateToBdd(DateTime.Today) & "'"

        End Select

        ' Select data with date
        Dim aoRowDateDownload() As DataRow = oDataSetMain.Tables(_oResources.Value.stT_SecuritySearch).Select(stStringDate)

        Select Case CInt(CB_DateDownload.SelectedValue)

          ' For option 1 an empty match adds nothing, so the date filter is dropped instead of
          ' emptying the grid.
          Case 1 ' id nothing in minute table (= no close & open)

            ' No close & open Date
            If aoRowDateDownload.Length > 0 Then
              stWhere &= " AND " & Get_SQLWhereFromDataRow(_oResources.Value.stF_IdSecurity, aoRowDateDownload, False) & " "
            End If

          ' For options 2 to 4 an empty match appends the always-false "IS NULL" test on the key,
          ' so the grid ends up empty.
          Case 2, 3, 4

            If aoRowDateDownload.Length > 0 Then
              stWhere &= " AND " & Get_SQLWhereFromDataRow(_oResources.Value.stF_IdSecurity, aoRowDateDownload, False) & " "
            Else
              stWhere &= " AND " & _oResources.Value.stF_IdSecurity & " IS NULL "
            End If

          ' Any other value adds no date condition.
          Case Else


        End Select

      End If

      ' Operator Comparisaon
      If CB_Operator1.SelectedItem.ToString <> String.Empty Then

        ' Index 0, or any index outside 1 to 3, compares on the number of price years.
        Dim stTargetColumn As String = _oResources.Value.stF_NbYearPrice

        Select Case CB_TargetColumn.SelectedIndex
          Case 1 : stTargetColumn = _oResources.Value.stF_DecimalMaxSecurity
          Case 2 : stTargetColumn = _oResources.Value.stF_DecimalMaxPrice
          Case 3 : stTargetColumn = _oResources.Value.stF_DecimalDisplayed
        End Select

        ' The comparison text comes from Get_OperatorCondition, using both operator/value pairs
        ' and the chosen column, and is appended like every other fragment.
        stWhere &= " AND " & Get_OperatorCondition(CB_Operator1.SelectedItem.ToString, NUD_Value1.Value, CB_Operator2.SelectedItem.ToString, NUD_Value2.Value, stTargetColumn, False)

      End If

      ' Name text

      Dim stNameFilter As String = TB_Name.Text
      ' The text is escaped for LIKE first and for quotes second, then searched as a substring in
      ' five columns. For example, "abc" gives "<ISIN> LIKE '%abc%' OR ..." for each column.
      If stNameFilter <> String.Empty Then

        ' Select data
        Dim aoRowNameFilter() As DataRow = oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Select( _
        _oResources.Value.stF_ISIN & " LIKE '%" & SQLQuoteSecure(SQLLikeSecure(TB_Name.Text)) & "%' OR " & _
        _oResources.Value.stF_Currency & " LIKE '%" & SQLQuoteSecure(SQLLikeSecure(TB_Name.Text)) & "%' OR " & _
        _oResources.Value.stF_Name & " LIKE '%" & SQLQuoteSecure(SQLLikeSecure(TB_Name.Text)) & "%' OR " & _
        _oResources.Value.stF_CodeSourcePriceLive & " LIKE '%" & SQLQuoteSecure(SQLLikeSecure(TB_Name.Text)) & "%' OR " & _
        _oResources.Value.stF_CodeSourcePriceClosing & " LIKE '%" & SQLQuoteSecure(SQLLikeSecure(TB_Name.Text)) & "%'")

        ' Get WHERE clause for id list
        Dim stIdList As String = Get_SQLWhereFromDataRow(_oResources.Value.stF_IdSecurity, aoRowNameFilter, False)
        ' Matching rows are reduced to an id filter so the name search combines with the other
        ' fragments through AND.
        If stIdList <> String.Empty Then
          stWhere &= " AND " & stIdList & " "
        Else
          stWhere = " AND " & _oResources.Value.stF_IdSecurity & " IS NULL "
        End If

      End If

      ' ------------------------------------------------------------------------------------------------------------------------------------------------

      ' Sort
      Dim oColumnSort As DataGridViewColumn = DGV_Get_ColumnWithGlyph(DGV_Security)

      Dim stSortGlyph As String
      ' The sort follows the column that shows a header glyph. With no glyph, or an unlisted
      ' column, the order is name ascending, then ISIN ascending.
      If oColumnSort IsNot Nothing Then

        Select Case oColumnSort.Name

          Case Col_IdSecurity.Name
            If Col_IdSecurity.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
              stSortGlyph = _oResources.Value.stF_IdSecurity & " ASC"
            Else
              stSortGlyph = _oResources.Value.stF_IdSecurity & " DESC"
            End If

          Case Col_Name.Name
            If Col_Name.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
              ' ISIN stays ascending as a tie-breaker in both name directions.
              stSortGlyph = _oResources.Value.stF_Name & " ASC, " & _oResources.Value.stF_ISIN & " ASC"
            Else
              stSortGlyph = _oResources.Value.stF_Name & " DESC, " & _oResources.Value.stF_ISIN & " ASC"
            End If

          Case Col_ISIN.Name
            If Col_ISIN.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
              stSortGlyph = _oResources.Value.stF_ISIN & " ASC"
            Else
              stSortGlyph = _oResources.Value.stF_ISIN & " DESC"
            End If

          Case Col_Currency.Name
            If Col_Currency.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
              stSortGlyph = _oResources.Value.stF_Currency & " ASC"
            Else
              stSortGlyph = _oResources.Value.stF_Currency & " DESC"
            End If

          Case Col_Issuer.Name
            If Col_Issuer.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
              stSortGlyph = _oResources.Value.stF_IssuerList & " ASC"
            Else
              stSortGlyph = _oResources.Value.stF_IssuerList & " DESC"
            End If

          Case Col_Note.Name
            If Col_Note.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
              stSortGlyph = _oResources.Value.stF_Note & " ASC"
            Else
              stSortGlyph = _oResources.Value.stF_Note & " DESC"
            End If

          Case Else
            stSortGlyph = _oResources.Value.stF_Name & " ASC, " & _oResources.Value.stF_ISIN & " ASC"


        End Select

      Else
        stSortGlyph = _oResources.Value.stF_Name & " ASC, " & _oResources.Value.stF_ISIN & " ASC"

      End If
      ' Each fragment starts with " AND ", so the whole string can be appended after the base
      ' condition. The sort string is passed as the second argument of Select.
      Dim oaDataRowSort() As DataRow = oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Select(_oResources.Value.stF_IdSecurity & " IS NULL OR " & _oResources.Value.stF_DateDownloadStart & "<" & _oResources.Value.stF_DateDownloadEnd & stWhere, stSortGlyph)

      ' ------------------------------------------------------------------------------------------------------------------------------------------------

      ' Select Different Table
      If oDataSetMain.Tables(_oResources.Value.stT_SecuritySort) Is Nothing Then
        ' Clone copies the columns and key but no rows, so SecuritySort is created once with the
        ' same schema and only cleared on later calls.
        Dim otRow As DataTable = oDataSetMain.Tables(_oResources.Value.stT_SecurityList).Clone
        otRow.TableName = _oResources.Value.stT_SecuritySort
        oDataSetMain.Tables.Add(otRow)
      Else
        oDataSetMain.Tables(_oResources.Value.stT_SecuritySort).Clear()
      End If

      ' ImportRow copies each row's values into the sort table in the sorted order returned by
      ' Select.
      For Each oRowTemp As DataRow In oaDataRowSort
        oDataSetMain.Tables(_oResources.Value.stT_SecuritySort).ImportRow(oRowTemp)
      Next

      ' Leaves the copied rows Unchanged, like the source table.
      oDataSetMain.Tables(_oResources.Value.stT_SecuritySort).AcceptChanges()

      ' ------------------------------------------------
      ' UI 

      If bOnlySortData = False Then

        ' The count is set to zero first so the grid drops all existing rows before taking the new
        ' count. An error while setting the new count is ignored.
        DGV_Security.RowCount = 0

        Try
          DGV_Security.RowCount = oDataSetMain.Tables(_oResources.Value.stT_SecuritySort).Rows.Count
        Catch ex As Exception
        End Try

        ' Clears the selection the grid gives its first visible cell after a reload, so no row
        ' looks selected.
        If DGV_Security.FirstDisplayedCell IsNot Nothing Then
          DGV_Security.FirstDisplayedCell.Selected = False
        End If

      Else
        ' When only the sort changed, the row count is the same, so a repaint is enough to show
        ' the new order.
        DGV_Security.Invalidate()

      End If

      ' The flag is reset on the success path so the next call does a full resize unless it is set
      ' again.
      bOnlySortData = False

      ' Update status bar
      TSSL_Count.Text = String.Format(oRM.GetString("stI_SecurityCountResult"), DGV_Security.RowCount)

      ' ------------------------------------------------------------------------------------------------------------------------------------------------
      ' RUN PLUGIN
      Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, _oResources.Value.stI_PluginName), _
                             _oResources.Value.stI_FormName, _
                             "stI_SecurityFilterDone", _
                             True)
      ' ------------------------------------------------------------------------------------------------------------------------------------------------

    Catch ex As Exception
      ' On failure the shared in-progress flag is cleared before the error dialog; bOnlySortData
      ' is not reset on this path.
      bGlobalInProgress = False
      oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "LoadSecurityInGrid", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try

  End Sub

#End Region

End Class
