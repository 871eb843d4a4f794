' Turns the rows of one account-book table into a labelled plain-text export and appends it to a
' caller-supplied StringBuilder. Each row's key is used to fetch the matching transaction row,
' plus related label, reference, comment and split rows from the shared BddMod data set. Category
' names come from a TreeView supplied by a plugin. Each transaction becomes a block of "label
' value" lines, and the blocks are sorted into three buckets by transaction type. The buckets are
' merged only after every row succeeds, so any unhandled error leaves the result untouched.
Imports PluginUIInterface
Imports GesFineBdd
Imports GesFineClass
Imports GesFineIcon
Imports GesFineMsg
Imports System.Text
Partial Public Class F_ABM
        Inherits Form

        ''' <summary>
        ''' Delegate signatures taking the form instance or reload flags, so methods with these
        ''' shapes can be passed or invoked through a delegate.
        ''' </summary>
        Public Delegate Sub Presentation_F_ABMDelegateHandler(ByVal oF_ABM As F_ABM)
        Public Delegate Sub Translate_F_ABMDelegateHandler(ByVal oF_ABM As F_ABM)
        Public Delegate Sub AccountBookSearchDelegateHandler(ByVal bReLoadData As Boolean)
        Public Delegate Sub AccountBookSearchEraseDelegateHandler(ByVal bReLoadData As Boolean, ByVal bEraseBeforeNavigation As Boolean)

        Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As BddMod.RefreshType)
        Public Delegate Sub LoadParameterDelegateHandler()
        Public Delegate Sub EnableMultiAccountDelegateHandler()

        ''' <summary>
        ''' Walks the stTable rows in the requested direction and builds one text block per
        ''' transaction. Blocks are grouped into payment, credit/debit and collection buckets, and
        ''' the buckets are appended to sbResult in that fixed order.
        ''' </summary>
        Private Sub ExportAccountBookToText(ByVal stTable As String, ByVal bAscending As Boolean, ByVal oFormat As BddMod.FormatImport, ByRef sbResult As StringBuilder)
            Try
                ' Every ExportFormat call below receives oFormat with its text separator already
                ' emptied.
                oFormat.stTextSeparator = String.Empty

                Dim sbCollection As New StringBuilder
                Dim sbCreditDebit As New StringBuilder
                Dim sbPayment As New StringBuilder

                ' For three rows, ascending walks 0 to 2 with step 1, and descending walks 2 to 0
                ' with step -1. For an empty table, the bounds become 0 to -1 or -1 to 0, so
                ' neither loop runs.
                Dim iStart, iEnd, iStep As Integer
                If bAscending Then
                    iStart = 0
                    iEnd = BddMod.oDataSetMain.Tables(stTable).Rows.Count - 1
                    iStep = 1
                Else
                    iStart = BddMod.oDataSetMain.Tables(stTable).Rows.Count - 1
                    iEnd = 0
                    iStep = -1
                End If

                ' If the plugin is not found, the method returns before anything is appended. If
                ' the casts to IPlugin or TreeView fail, the outer handler catches the error.
                Dim oPlugin As Object = BddMod.Get_Plugin(My.Resources.Resource.String122, True)
                If oPlugin Is Nothing Then Exit Sub
                Dim oCatTree As TreeView = DirectCast(DirectCast(oPlugin, IPlugin).ReturnControlOfItems, TreeView)

                Dim stLine As String, i As Integer
                For i = iStart To iEnd Step iStep
                    stLine = String.Empty

                    ' Finds the transaction by primary key, using the key column of the current
                    ' row. If Find returns Nothing, the next line throws, and the outer handler
                    ' aborts the whole export.
                    Dim drTransaction As DataRow = BddMod.oDataSetMain.Tables(My.Resources.Resource.String109).Rows.Find(CInt(BddMod.oDataSetMain.Tables(stTable).Rows(i)(My.Resources.Resource.String123)))

                    Dim decAmount As Decimal = CDec(drTransaction(My.Resources.Resource.String32))

                    Dim bPositive As Boolean
                    ' Zero counts as positive. The sign only chooses which column sorts the split
                    ' rows further down.
                    Select Case decAmount
                        Case Is < 0 : bPositive = False
                        Case Is >= 0 : bPositive = True
                    End Select

                    ' A new decryptor is built for each row, because its second id is derived from
                    ' this transaction's own column value.
                    Dim oEncrypt As New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(CInt(drTransaction(My.Resources.Resource.String124)), Integer.MaxValue))

                    stLine += My.Resources.Resource.String125 + BddMod.ExportFormatDate(CDate(drTransaction(My.Resources.Resource.String80)), oFormat, False, False) + System.Environment.NewLine
                    stLine += My.Resources.Resource.String126 + BddMod.ExportFormatNumber(decAmount, oFormat, False) + System.Environment.NewLine

                    ' A non-empty label on the transaction is only a trigger. The exported text
                    ' comes from the matching row in the label/comment table, keyed by transaction
                    ' id, and nothing is written if that row is missing.
                    Dim stLabel As String = drTransaction(CStr(My.Resources.Resource.String49)).ToString
                    If stLabel <> String.Empty Then
                        Dim stId As String = drTransaction(My.Resources.Resource.String123).ToString
                        Dim drLabel As DataRow = BddMod.oDataSetMain.Tables(My.Resources.Resource.String108).Rows.Find(stId)
                        If drLabel IsNot Nothing Then
                            stLine += My.Resources.Resource.String129 + BddMod.ExportFormatText(drLabel(My.Resources.Resource.String49).ToString, oFormat) + System.Environment.NewLine
                        End If
                    End If

                    Dim stReferenceId As String = drTransaction(My.Resources.Resource.String50).ToString
                    If stReferenceId <> String.Empty Then
                        Dim drReference As DataRow = BddMod.oDataSetMain.Tables(My.Resources.Resource.String107).Rows.Find(stReferenceId)
                        If drReference IsNot Nothing Then
                            stLine += My.Resources.Resource.String130 + BddMod.ExportFormatText(drReference(My.Resources.Resource.String131).ToString, oFormat) + System.Environment.NewLine
                        End If
                    End If

                    Dim stComment As String = drTransaction(My.Resources.Resource.String51).ToString
                    If stComment <> String.Empty Then
                        ' Uses the same table and key as the label lookup, passing the raw key
                        ' object instead of its string form.
                        Dim drComment As DataRow = BddMod.oDataSetMain.Tables(My.Resources.Resource.String108).Rows.Find(drTransaction(My.Resources.Resource.String123))
                        If drComment IsNot Nothing Then
                            ' Embedded line breaks are replaced with a resource string, so a
                            ' multi-line comment stays on a single output line.
                            stLine += My.Resources.Resource.String132 + BddMod.ExportFormatText(drComment(My.Resources.Resource.String51).ToString.Replace(Environment.NewLine, My.Resources.Resource.String8), oFormat) + System.Environment.NewLine
                        End If
                    End If

                    ' Any failure here silently skips the rest of the category output for this
                    ' row, for example a node lookup that returns Nothing. Lines already added to
                    ' stLine are kept, and the export continues with the dates.
                    Try
                        Dim iSubCategory As Integer = CInt(drTransaction(My.Resources.Resource.String133))
                        ' A positive sub-category means a single category/sub-category line. Zero
                        ' or a negative value means the amount is split across rows of the split
                        ' table.
                        If iSubCategory > 0 Then
                            Dim stCategory As String = BddMod.Get_CatNodeFromID(oCatTree, False, CInt(drTransaction(My.Resources.Resource.String60)), 0).Text
                            Dim stSubCategory As String = BddMod.Get_CatNodeFromID(oCatTree, True, CInt(drTransaction(My.Resources.Resource.String60)), CInt(drTransaction(My.Resources.Resource.String133))).Text
                            If stCategory <> String.Empty AndAlso stSubCategory <> String.Empty Then
                                stLine += My.Resources.Resource.String134 + BddMod.ExportFormatText(stCategory, oFormat) + My.Resources.Resource.String1 + BddMod.ExportFormatText(stSubCategory, oFormat) + System.Environment.NewLine
                            End If
                        Else
                            Dim stSortColumn As String
                            If bPositive Then
                                stSortColumn = My.Resources.Resource.String135
                            Else
                                stSortColumn = My.Resources.Resource.String136
                            End If

                            ' The filter is a resource prefix followed by the transaction id.
                            ' Sorting uses one column for non-negative amounts and another for
                            ' negative ones.
                            Dim drSplits As DataRow() = BddMod.oDataSetMain.Tables(My.Resources.Resource.String137).Select(My.Resources.Resource.String138 & drTransaction(My.Resources.Resource.String123).ToString, stSortColumn)
                            For Each drSplit As DataRow In drSplits
                                Dim stSplitCategory As String = BddMod.Get_CatNodeFromID(oCatTree, False, CInt(drSplit(My.Resources.Resource.String60)), 0).Text
                                Dim stSplitSubCategory As String = BddMod.Get_CatNodeFromID(oCatTree, True, CInt(drSplit(My.Resources.Resource.String60)), CInt(drSplit(My.Resources.Resource.String133))).Text
                                ' A split whose category or sub-category text is empty is skipped
                                ' entirely, including its comment and amount lines.
                                If stSplitCategory <> String.Empty AndAlso stSplitSubCategory <> String.Empty Then
                                    stLine += My.Resources.Resource.String115 + BddMod.ExportFormatText(stSplitCategory, oFormat) + My.Resources.Resource.String1 + BddMod.ExportFormatText(stSplitSubCategory, oFormat) + System.Environment.NewLine
                                    If drSplit(My.Resources.Resource.String51) IsNot DBNull.Value Then
                                        stLine += My.Resources.Resource.String139 + BddMod.ExportFormatText(drSplit(My.Resources.Resource.String51).ToString, oFormat) + System.Environment.NewLine
                                    End If

                                    stLine += My.Resources.Resource.String140 + BddMod.ExportFormatNumber(CDec(drSplit(My.Resources.Resource.String32)), oFormat, False) + System.Environment.NewLine
                                End If
                            Next
                        End If
                    Catch ex As Exception

                    End Try

                    ' This date is always written, so the column must hold a value that CDate
                    ' accepts. Otherwise the outer handler aborts the export.
                    stLine += My.Resources.Resource.String141 + BddMod.ExportFormatDate(CDate(drTransaction(My.Resources.Resource.String142)), oFormat, False, False) + System.Environment.NewLine
                    ' The second date is optional and is written only when the column is not
                    ' DBNull.
                    If drTransaction(My.Resources.Resource.String143) IsNot DBNull.Value Then stLine += My.Resources.Resource.String144 + BddMod.ExportFormatDate(CDate(drTransaction(My.Resources.Resource.String143)), oFormat, False, False) + System.Environment.NewLine

                    ' Both encrypted fields are decrypted with this row's decryptor. If decryption
                    ' fails, that field is simply omitted from the block.
                    Dim stCrypted1 As String = drTransaction(My.Resources.Resource.String145).ToString
                    If stCrypted1 <> String.Empty Then
                        Try
                            stLine += My.Resources.Resource.String146 + BddMod.ExportFormatText(oEncrypt.DecryptData(stCrypted1), oFormat) + System.Environment.NewLine
                        Catch ex2 As Exception

                        End Try
                    End If

                    Dim stCrypted2 As String = drTransaction(My.Resources.Resource.String57).ToString
                    If stCrypted2 <> String.Empty Then
                        Try
                            stLine += My.Resources.Resource.String147 + BddMod.ExportFormatText(oEncrypt.DecryptData(stCrypted2), oFormat) + System.Environment.NewLine
                        Catch ex2 As Exception

                        End Try

                    End If

                    Dim stNote As String = drTransaction(My.Resources.Resource.String148).ToString
                    If stNote <> String.Empty Then
                        stLine += My.Resources.Resource.String149 + BddMod.ExportFormatText(stNote, oFormat) + System.Environment.NewLine
                    End If

                    ' The marker text is built from the whole row by BddMod. An empty result adds
                    ' no line.
                    Dim stMarker As String = BddMod.ExportFormatMarker(oFormat, drTransaction)
                    If stMarker <> String.Empty Then
                        stLine += My.Resources.Resource.String150 + BddMod.ExportFormatText(stMarker, oFormat) + System.Environment.NewLine
                    End If

                    ' The stored type chooses the bucket. A type matching none of the cases is
                    ' built but never kept, so that transaction is missing from the output.
                    Dim oType As BddMod.TCType = CType(drTransaction(My.Resources.Resource.String59), BddMod.TCType)

                    Select Case oType
                        Case BddMod.TCType.DebitCard, BddMod.TCType.ElectronicPayment, BddMod.TCType.Transfer, BddMod.TCType.Plugin, BddMod.TCType.Cheque
                            ' Debit-card and plugin transactions get one extra line before the
                            ' closing line that every bucketed block ends with.
                            If oType = BddMod.TCType.DebitCard OrElse oType = BddMod.TCType.Plugin Then stLine += My.Resources.Resource.String151 + System.Environment.NewLine
                            stLine += My.Resources.Resource.String152 + System.Environment.NewLine

                            ' The first block in each bucket is prefixed with that bucket's
                            ' heading. A bucket with no rows therefore has no heading.
                            If sbPayment.Length = 0 Then
                                stLine = My.Resources.Resource.String153 + System.Environment.NewLine + stLine
                            End If
                            sbPayment.Append(stLine)

                        ' Credit and debit blocks close with the same line as the other buckets
                        ' but have their own heading.
                        Case BddMod.TCType.Credit, BddMod.TCType.Debit

                            stLine += My.Resources.Resource.String152 + System.Environment.NewLine

                            If sbCreditDebit.Length = 0 Then
                                stLine = My.Resources.Resource.String154 + System.Environment.NewLine + stLine
                            End If
                            sbCreditDebit.Append(stLine)

                        ' Collection, variable and monthly types share the third bucket.
                        Case BddMod.TCType.Collection, BddMod.TCType.Variable, BddMod.TCType.Montly
                            stLine += My.Resources.Resource.String152 + System.Environment.NewLine
                            If sbCollection.Length = 0 Then
                                stLine = My.Resources.Resource.String155 + System.Environment.NewLine + stLine
                            End If

                            sbCollection.Append(stLine)
                    End Select
                Next

                ' Bucket order is fixed whatever the row direction. The direction only orders
                ' blocks within each bucket. For example, a descending export still lists all
                ' payments before any collection.
                If sbPayment.Length > 0 Then sbResult.Append(sbPayment)
                If sbCreditDebit.Length > 0 Then sbResult.Append(sbCreditDebit)
                If sbCollection.Length > 0 Then sbResult.Append(sbCollection)
            Catch ex As Exception
                ' Because the buckets are appended only after the loop, an exception anywhere in
                ' the loop leaves sbResult as it was. The error text and stack trace are then
                ' shown to the user.
                BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, My.Resources.Resource.String11, MessageBoxButtons.OK, MessageBoxIcon.None)
            End Try
        End Sub
    End Class
