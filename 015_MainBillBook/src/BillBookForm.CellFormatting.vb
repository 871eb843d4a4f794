' Supplies the text and icons of the bill book grid's cells from the rows of oDataSetMain, stores
' a ticked or cleared check box back to memory and to SQLite, and colours the amount column.
' FormatCellValue and ToggleCheckboxValue take DataGridViewCellValueEventArgs, so the grid reads
' and writes values through them rather than holding its own data. A grid row index is used
' directly as a row position in TABLE_TC, so the grid's rows must stay in the same order as that
' table. The value and colour handlers do nothing while BillBookVariable.bGlobalInProgress is
' True.
Imports System.Data.SQLite
Imports GesFineClass.GFTreeView
Imports PluginUIInterface
Imports GesFineBdd.BddMod

Partial Public Class BillBookForm
    Inherits System.Windows.Forms.Form

#Region "Form events"


#Region "CellEvent"
    ''' <summary>
    ''' Fills e.Value for one cell by choosing a column branch and reading the TABLE_TC row at the
    ''' same index; a column that matches no branch leaves e.Value untouched.
    ''' </summary>
    Private Sub FormatCellValue(sender As Object, e As DataGridViewCellValueEventArgs)

        Try
            ' Skips the cell while a global operation runs, when TABLE_TC is absent, or when the
            ' row index is past the end of the table; the cell then keeps whatever value the grid
            ' already had.
            If BillBookVariable.bGlobalInProgress = False AndAlso oDataSetMain.Tables(TABLE_TC) IsNot Nothing AndAlso e.RowIndex < oDataSetMain.Tables(TABLE_TC).Rows.Count Then

                Dim vrRowView As DataRow
                ' The row is taken by position, not by key, so this only shows the right bill
                ' while the grid and the table share row order.
                vrRowView = oDataSetMain.Tables(TABLE_TC).Rows(e.RowIndex)

                ' The Case values are computed at run time and tested in order, so if two getters
                ' ever returned the same column index, only the first branch would run.
                Select Case e.ColumnIndex
                    Case GetLinkTypeColumn().Index             'link
                        Dim oImgOk As System.Drawing.Image, oImgKo As System.Drawing.Image
                        ' Picks a pair of images, normal and "out", from the link type; a null
                        ' link type or any type other than TCP or Schedule gets the "no link"
                        ' pair.
                        If vrRowView.Item(FIELD_TC_Link_TypeOf) IsNot DBNull.Value Then
                            Select Case CType(vrRowView.Item(FIELD_TC_Link_TypeOf), TCLinkType)
                                Case TCLinkType.TCP
                                    oImgOk = oIcon.ImageList_item.Images(GC_IMG_LINK_TCP)
                                    oImgKo = oIcon.ImageList_item.Images(GC_IMG_LINK_TCP_OUT)
                                Case TCLinkType.Schedule
                                    oImgOk = oIcon.ImageList_item.Images(GC_IMG_LINK_SCHEDULE)
                                    oImgKo = oIcon.ImageList_item.Images(GC_IMG_LINK_SCHEDULE_OUT)
                                Case Else
                                    oImgOk = oIcon.ImageList_item.Images(GC_IMG_LINK_NO)
                                    oImgKo = oIcon.ImageList_item.Images(GC_IMG_LINK_NO_OUT)
                            End Select
                        Else
                            oImgOk = oIcon.ImageList_item.Images(GC_IMG_LINK_NO)
                            oImgKo = oIcon.ImageList_item.Images(GC_IMG_LINK_NO_OUT)
                        End If

                        ' The "out" image is shown once the confirmed date is today or earlier; a
                        ' null or future confirmed date keeps the normal image.
                        If vrRowView.Item(FIELD_TC_Date_Confirmed) IsNot DBNull.Value Then
                            If CDate(vrRowView.Item(FIELD_TC_Date_Confirmed)) <= Today Then
                                e.Value = oImgKo
                            Else
                                e.Value = oImgOk
                            End If
                        Else
                            e.Value = oImgOk
                        End If

                    Case GetMarkerColumn().Index                    'category
                        Dim stColorCat As String = String.Empty
                        ' stColorCat is passed in so the call can fill it; a non-empty colour key
                        ' selects an image from the marker list, otherwise a generic marker is
                        ' shown, and an empty result means no marker icon.
                        Dim stImageIndex As String = Get_stMarkerFromTC(vrRowView.Item(FIELD_TC_ID), TCorTCPorTSO.TC, stColorCat)
                        If stImageIndex <> String.Empty Then
                            If stColorCat <> String.Empty Then
                                e.Value = oIcon.ImageList_mrk.Images.Item(stColorCat)
                            Else
                                e.Value = oIcon.ImageList_item.Images(GC_IMG_MARKER)
                            End If
                        Else
                            e.Value = oIcon.ImageList_item.Images(GC_IMG_SUB_NO_SUBCAT)
                        End If

                    Case GetKindTcColumn().Index                           'kind transaction
                        'ajout du type si virement ou prêt
                        Dim oTCType As TCType = vrRowView.Item(FIELD_TC_Type)
                        ' Only transfers and lending can get the estimated prefix, and only when
                        ' an account ID is present; a null account ID turns into an empty string
                        ' through ToString, so it falls to the plain label.
                        If oTCType = TCType.TotransferDebit OrElse _
                           oTCType = TCType.Lending OrElse _
                           oTCType = TCType.TransferCredit Then
                            If vrRowView.Item(FIELD_TC_AccountID).ToString <> String.Empty Then
                                'il y a un compte lié (cas si BdCp en prêt ou virement)
                                e.Value = oRM.GetString(RM_STR_ESTIMATED) & SpaceEx(1) & Get_KindTransaction(oTCType)
                            Else
                                e.Value = Get_KindTransaction(oTCType)
                            End If
                        Else
                            e.Value = Get_KindTransaction(oTCType)
                        End If

                    Case GetNbColumn().Index                              'frequency
                        ' No confirmed date means the bill has no schedule; a confirmed date of
                        ' today or earlier means it has ended.
                        If vrRowView.Item(FIELD_TC_Date_Confirmed) IsNot DBNull.Value Then
                            If CDate(vrRowView.Item(FIELD_TC_Date_Confirmed)) <= Today Then
                                e.Value = oRM.GetString(RM_STR_ENDED)
                            Else
                                ' Nb_Left is counted from the row date to the confirmed date with
                                ' Today as reference; Nb_Tot counts from the row date to Today,
                                ' using the day before the row date as reference.
                                Dim Nb_Left As Integer = Get_TCPNbFromDateRefToDateEnd(vrRowView.Item(FIELD_TC_Date), vrRowView.Item(FIELD_TC_Date_Confirmed), Today, vrRowView.Item(FIELD_TC_Period_Type))
                                Dim Nb_Tot As Integer = Get_TCPNbFromDateRefToDateEnd(vrRowView.Item(FIELD_TC_Date), Today, CDate(vrRowView.Item(FIELD_TC_Date)).AddDays(-1), vrRowView.Item(FIELD_TC_Period_Type))
                                Dim oNbConfirmed As Object = Nothing
                                Dim Nb_Confirmed As Integer = 0
                                Dim Amount_Confirmed As Decimal = 0
                                ' Counts scheduled TCP rows for this bill whose range starts at
                                ' Nb_Tot and ends at Nb_Left + Nb_Tot; with Nb_Tot = 3 and Nb_Left
                                ' = 5 it matches From = 3 and To = 8.
                                oNbConfirmed = oDataSetMain.Tables(TABLE_TCP).Compute(COUNT & BRACKET_OPEN & FIELD_TC_ID & BRACKET_CLOSE, FIELD_TC_ID & EGAL & CInt(vrRowView.Item(FIELD_TC_ID)) & AND_ & FIELD_TC_Schedule_From & EGAL & Nb_Tot & AND_ & FIELD_TC_Schedule_To & EGAL & Nb_Left + Nb_Tot)
                                ' Both Compute results are checked for DBNull so that an empty
                                ' match leaves the count and the sum at zero.
                                If oNbConfirmed IsNot DBNull.Value Then
                                    Nb_Confirmed = CInt(oNbConfirmed)
                                    Dim oAmount_Confirmed = oDataSetMain.Tables(TABLE_TCP).Compute(SUM & BRACKET_OPEN & FIELD_TC_Amount & BRACKET_CLOSE, FIELD_TC_ID & EGAL & CInt(vrRowView.Item(FIELD_TC_ID)) & AND_ & FIELD_TC_Schedule_From & EGAL & Nb_Tot & AND_ & FIELD_TC_Schedule_To & EGAL & Nb_Left + Nb_Tot)
                                    If oAmount_Confirmed IsNot DBNull.Value Then Amount_Confirmed = CDec(oAmount_Confirmed)
                                End If
                                ' Remaining total = unconfirmed count times the row amount plus
                                ' the confirmed sum; with Nb_Left 5, Nb_Confirmed 2, amount -50
                                ' and confirmed sum -90 this is 3 × -50 - 90 = -240.
                                e.Value = Nb_Left.ToString & SpaceEx(1) & oRM.GetString(RM_STR_TRANSACTIONS) & SpaceEx(1) & FormatNumber_Transaction(((Nb_Left - Nb_Confirmed) * CDec(vrRowView.Item(FIELD_TC_Amount))) + Amount_Confirmed, BillBookSetting.A_NbDecimalMax, BillBookSetting.A_NbDecimalDisplay, bEndZero:=True, bHTML:=False)
                            End If
                        Else
                            e.Value = oRM.GetString(RM_STR_Scheduler_no)
                        End If

                    Case GetOmitTransactionColumn().Index                            'omit transaction
                        e.Value = Get_YesOrNo(vrRowView.Item(FIELD_TC_OmitTransaction))

                    Case GetNoteColumn().Index
                        ' Shows the note icon only for a non-null, non-empty note.
                        If vrRowView.Item(FIELD_TC_Note) IsNot DBNull.Value AndAlso vrRowView.Item(FIELD_TC_Note).ToString <> String.Empty Then
                            e.Value = oIcon.ImageList_item.Images(GC_IMG_FILTER_DEF)
                        Else
                            e.Value = oIcon.ImageList_item.Images(GC_IMG_SUB_NO_SUBCAT)
                        End If

                    Case GetBudgetColumn().Index    'budget planning
                        ' Rows.Find searches TABLE_CAT's primary key; any category found there
                        ' gets the budget icon.
                        Dim rowcat As DataRow = oDataSetMain.Tables(TABLE_CAT).Rows.Find(CInt(vrRowView.Item(FIELD_TC_CategoryID)))
                        If rowcat IsNot Nothing Then
                            e.Value = oIcon.ImageList_item.Images(GC_IMG_BUD)
                        Else
                            e.Value = oIcon.ImageList_item.Images(GC_IMG_SUB_NO_SUBCAT)
                        End If

                    Case GetLinkColumn().Index                              'link
                        ' The link icon is built from the account data for the other-currency ID
                        ' and the link ID as text.
                        If vrRowView.Item(FIELD_TC_LinkID) IsNot DBNull.Value AndAlso vrRowView.Item(FIELD_TC_LinkID).ToString <> String.Empty Then
                            Dim oAccountData As AccountHolder = Get_AccountData(vrRowView.Item(FIELD_TC_Account_OtherECurrencyID))
                            e.Value = Get_IconLink(oAccountData, vrRowView.Item(FIELD_TC_LinkID).ToString, True)
                        Else
                            e.Value = oIcon.ImageList_item.Images(GC_IMG_SUB_NO_SUBCAT)
                        End If

                    Case GetDateColumn().Index                                'date
                        ' Uses the short date pattern of the current culture, which
                        ' ToggleCheckboxValue later parses back with CDate.
                        e.Value = (CDate(vrRowView.Item(FIELD_TC_Date))).ToShortDateString

                    Case GetDateConfirmedColumn().Index                                         'date confirmed
                        ' A null confirmed date leaves the cell empty.
                        If vrRowView.Item(FIELD_TC_Date_Confirmed) IsNot DBNull.Value Then
                            e.Value = (CDate(vrRowView.Item(FIELD_TC_Date_Confirmed))).ToShortDateString
                        End If
                    Case GetDateDispoColumn().Index                                                         'date dispo
                        If vrRowView.Item(FIELD_TC_Date_Dispo) IsNot DBNull.Value Then
                            Dim d_Dispo As Date = vrRowView.Item(FIELD_TC_Date_Dispo)
                            ' A null availability date or one equal to Date.MaxValue.Date shows
                            ' nothing.
                            If d_Dispo <> Date.MaxValue.Date Then
                                Dim d_Planned As Date = vrRowView.Item(FIELD_TC_Date)
                                ' For a planned date still in the future, the estimated prefix
                                ' appears only when an import date exists on or after the planned
                                ' date.
                                If Today < d_Planned Then
                                    'pas encore confirmé
                                    If vrRowView.Item(FIELD_TC_Date_Imported) IsNot DBNull.Value AndAlso CDate(vrRowView.Item(FIELD_TC_Date_Imported)) >= d_Planned Then
                                        'importé
                                        e.Value = oRM.GetString(RM_STR_ESTIMATED) & SpaceEx(1) & CDate(vrRowView.Item(FIELD_TC_Date_Dispo)).ToShortDateString
                                    Else
                                        'pas encore importé
                                        e.Value = CDate(vrRowView.Item(FIELD_TC_Date_Dispo)).ToShortDateString
                                    End If
                                Else
                                    'date importé
                                    Dim d_dateimported As Date
                                    ' A missing import date counts as Today, so a past or current
                                    ' planned date without an import is shown as a plain date.
                                    If vrRowView.Item(FIELD_TC_Date_Imported) IsNot DBNull.Value Then
                                        d_dateimported = vrRowView.Item(FIELD_TC_Date_Imported)
                                    Else
                                        d_dateimported = Today
                                    End If
                                    ' An import date still in the future marks the availability
                                    ' date as estimated.
                                    If Today >= d_dateimported Then
                                        'confirmé
                                        e.Value = CDate(vrRowView.Item(FIELD_TC_Date_Dispo)).ToShortDateString
                                    Else
                                        'pas encore importé
                                        e.Value = oRM.GetString(RM_STR_ESTIMATED) & SpaceEx(1) & CDate(vrRowView.Item(FIELD_TC_Date_Dispo)).ToShortDateString
                                    End If
                                End If
                            End If
                        End If

                    Case GetPeriodicityColumn().Index                                        'periodicity
                        ' The period type is turned into its label by Get_KindTransactionPeriodic.
                        e.Value = Get_KindTransactionPeriodic(vrRowView.Item(FIELD_TC_Period_Type))

                    Case GetPaymentModeColumn().Index                                        'mode of payment
                        If vrRowView.Item(FIELD_TC_PaymentByID) IsNot DBNull.Value Then
                            ' An unknown or null payment mode ID leaves the cell empty.
                            Dim rowmodepayment As DataRow = oDataSetMain.Tables(TABLE_PAYMENTBY).Rows.Find(CInt(vrRowView.Item(FIELD_TC_PaymentByID)))
                            If rowmodepayment IsNot Nothing Then
                                e.Value = rowmodepayment.Item(FIELD_PAYBY_name).ToString
                            End If
                        End If

                    Case GetCategoryColumn().Index                                'Category
                        ' The category path comes from the main plugin's tree view; without that
                        ' plugin the cell stays empty.
                        Dim oPlugIn As Object = Get_Plugin(FORM_MAIN_IDENTIFIER, False)
                        If oPlugIn IsNot Nothing Then
                            Dim tvItems As TreeView = DirectCast(oPlugIn, IPlugin).ReturnControlOfItems
                            ' A positive category ID shows "parent separator child", both nodes
                            ' looked up with the travel split ID.
                            If CInt(vrRowView.Item(FIELD_TC_CategoryID)) > 0 Then
                                e.Value = Get_CatNodeFromID(tvItems, False, vrRowView.Item(FIELD_TC_SplitID_Travel), ParentType.notdefined).Text & SpaceEx(1) & GC_TREE_SEPARATOR & SpaceEx(1) & Get_CatNodeFromID(tvItems, True, vrRowView.Item(FIELD_TC_SplitID_Travel), vrRowView.Item(FIELD_TC_CategoryID)).Text
                            Else
                                ' A zero or negative category ID with a zero type and a zero
                                ' amount leaves the cell empty; otherwise the split rows in
                                ' TABLE_TCS decide the text.
                                If CInt(vrRowView.Item(FIELD_TC_Type)) <> 0 OrElse CDec(vrRowView.Item(FIELD_TC_Amount)) <> 0 Then
                                    Dim dtr() As DataRow
                                    dtr = oDataSetMain.Tables(TABLE_TCS).Select(FIELD_TC_ID & EGAL & CInt(vrRowView.Item(FIELD_TC_ID)))
                                    ' More than one split row shows the split label; a single
                                    ' split row with a note shows its category path, a link mark
                                    ' and the note; any other case shows the unknown label.
                                    If dtr.Length > 1 Then
                                        e.Value = oRM.GetString(RM_STR_SPLITTED)
                                    Else
                                        If dtr.Length = 1 AndAlso dtr(0).Item(FIELD_TC_Note) IsNot DBNull.Value Then
                                            e.Value = Get_CatNodeFromID(tvItems, False, dtr(0).Item(FIELD_TC_SplitID), ParentType.notdefined).Text & SpaceEx(1) & GC_TREE_SEPARATOR & SpaceEx(1) & Get_CatNodeFromID(tvItems, True, dtr(0).Item(FIELD_TC_SplitID), dtr(0).Item(FIELD_TC_CategoryID)).Text & SpaceEx(2) & GC_LINK_ITEM & SpaceEx(2) & dtr(0).Item(FIELD_TC_Note).ToString
                                        Else
                                            e.Value = oRM.GetString(RM_STR_UNKNOWN)
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    Case GetAmountColumn().Index                                             'amount
                        ' The amount uses the configured maximum and displayed decimal counts with
                        ' trailing zeros kept.
                        e.Value = FormatNumber_Transaction(vrRowView.Item(FIELD_TC_Amount), BillBookSetting.A_NbDecimalMax, BillBookSetting.A_NbDecimalDisplay, bEndZero:=True, bHTML:=False)

                    Case GetCheckColumn().Index        'check
                        ' The raw Done value is passed through so the check box cell can show it.
                        e.Value = vrRowView.Item(FIELD_TC_Done)
                    Case GetIdColumn().Index        'ID
                        e.Value = CInt(vrRowView.Item(FIELD_TC_ID))
                End Select
            End If

        Catch ex As Exception
            ' Any failure while building a value is shown in a dialog with its stack trace instead
            ' of reaching the grid.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, FORM_TITLE_BBM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Stores a check box change for one bill in both in-memory tables, writes it to the database
    ''' and notifies the plugins.
    ''' </summary>
    Private Sub ToggleCheckboxValue(sender As Object, e As DataGridViewCellValueEventArgs)

        Try
            ' Reacts only to the check column on real rows; other columns are ignored.
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = GetCheckColumn().Index Then
                Dim bDoIt As Boolean = False
                Dim bNewValue As Boolean = CBool(e.Value)
                ' The bill ID is read back from the grid's ID cell, which FormatCellValue fills
                ' from FIELD_TC_ID.
                Dim iTC As Integer = CInt(GetMainGrid().Rows(e.RowIndex).Cells(GetIdColumn().Index).Value)
                If bNewValue Then
                    'validation d'un élément
                    If GetMainGrid().Rows(e.RowIndex).Cells(GetDateConfirmedColumn().Index).Value Is Nothing OrElse CDate(GetMainGrid().Rows(e.RowIndex).Cells(GetDateConfirmedColumn().Index).Value) > Today Then
                        If oMsg.ShowDialog(oRM.GetString(RM_STR_SETDONE), oRM.GetString(RM_STR_DA_SETDONE), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then bDoIt = True
                    Else
                        bDoIt = True
                    End If
                Else
                    bDoIt = True
                End If
                If bDoIt Then
                    ' The row must exist in TABLE_TCtemp; if it does not, neither table nor the
                    ' database is changed.
                    Dim dr As DataRow = oDataSetMain.Tables(TABLE_TCtemp).Rows.Find(iTC)
                    If dr IsNot Nothing Then
                        dr.BeginEdit()
                        dr.Item(FIELD_TC_Done) = bNewValue
                        dr.EndEdit()
                        ' AcceptChanges clears the row's modified state, so the dataset does not
                        ' treat this edit as pending; the database is written by the SQL below.
                        dr.AcceptChanges()
                        ' The same ID is then looked up in TABLE_TC, and that row is expected to
                        ' exist there as well.
                        dr = oDataSetMain.Tables(TABLE_TC).Rows.Find(iTC)
                        dr.BeginEdit()
                        dr.Item(FIELD_TC_Done) = bNewValue
                        dr.EndEdit()
                        dr.AcceptChanges()
                        ' The statement is built from the shared SQL fragments, with the ID and
                        ' the boolean converted by Get_BoolToSQL.
                        Dim stSql As String = INSERT_OR_REPLACE_INTO & TABLE_TC & VALUESCOLBEGIN & FIELD_TC_Done & VALSEP & DoubleQuotes & Get_BoolToSQL(bNewValue) & DoubleQuotes & VALSEP _
                                               & FIELD_TC_ID & EGAL & iTC & VALUESCOLEND
                        ExecuteSQLNonQuery(stSql, oConnection, True, True, True, Nothing, String.Empty)

                        ' Tells the plugins under the bill book title that a done state changed.
                        Update_PluginDone(FORM_TITLE_BBM)
                    End If
                End If
            End If
        Catch ex As Exception
            ' A failed lookup, parse or SQL call is shown in a dialog, and any changes already
            ' made before it stay in place.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, FORM_TITLE_BBM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the foreground colour to amount cells only, through DGVFormatting_CellForecolor.
    ''' </summary>
    Private Sub FormatCellColor(sender As Object, e As DataGridViewCellFormattingEventArgs)

        ' Uses the same global-progress gate as FormatCellValue, so no colour is set during a
        ' global operation.
        If BillBookVariable.bGlobalInProgress = False Then
            Select Case e.ColumnIndex
                Case GetAmountColumn().Index
                    DGVFormatting_CellForecolor(e)
            End Select
        End If

    End Sub

#End Region

#End Region
End Class
