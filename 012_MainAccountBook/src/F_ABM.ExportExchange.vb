' Builds a text export of account-book operations by collecting rows from two listing tables into
' one cloned table, turning each row into a block of labelled lines, and wrapping those blocks in
' a header and footer template filled by String.Format. Rows of stTableFirst are added in reverse,
' then rows of stTableNext in order, so the first and last rows of the combined table give the
' period start, period end and closing amount. Account details come from the single account
' checked in a plugin, with IBAN and BIC decrypted first. The finished text is appended to the
' caller's StringBuilder, and any exception is shown in a dialog instead of being raised.
Imports System.Security.Cryptography
Imports System.Text
Imports System.Diagnostics
Imports System.Globalization
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass


Partial Public Class F_ABM
    ''' <summary>
    ''' Both table names must be in oDataSetMain, and their rows must hold a key column that the
    ''' main table's primary key can find. If an exception is thrown anywhere, nothing is appended
    ''' to sbExport.
    ''' </summary>
    Private Sub BuildExchangeExport(ByVal stTableFirst As String, ByVal stTableNext As String, ByVal fiFormat As FormatImport, ByRef sbExport As StringBuilder)
        Try
            ' The separator is cleared before any field is formatted, so every later ExportFormat
            ' call in this run sees an empty text separator.
            fiFormat.stTextSeparator = String.Empty

            ' Clone copies only the schema and constraints, not the rows, so dt2Export starts
            ' empty and is filled by the two loops below.
            Dim dt2Export As DataTable = oDataSetMain.Tables(g.ap(2123065978)).Clone()
            dt2Export.TableName = g.ap(2123050321)

            Dim rCurrent As DataRow
            ' The loop runs backwards: with three rows it imports indices 2, 1, 0. Each key is
            ' cast to Integer and looked up with Rows.Find, which needs a primary key on the main
            ' table.
            For i As Integer = oDataSetMain.Tables(stTableFirst).Rows.Count - 1 To 0 Step -1
                dt2Export.ImportRow(oDataSetMain.Tables(g.ap(2123065978)).Rows.Find(CInt(oDataSetMain.Tables(stTableFirst).Rows(i).Item(g.ap(2123057927)))))
            Next
            For i As Integer = 0 To oDataSetMain.Tables(stTableNext).Rows.Count - 1
                dt2Export.ImportRow(oDataSetMain.Tables(g.ap(2123065978)).Rows.Find(CInt(oDataSetMain.Tables(stTableNext).Rows(i).Item(g.ap(2123057927)))))
            Next

            ' ImportRow keeps each source row's state, and AcceptChanges resets all imported rows
            ' to Unchanged.
            dt2Export.AcceptChanges()

            Dim stFirstDate As String = String.Empty

            Dim enFinDate As String = String.Empty


            Dim enAmount As String = String.Empty
            ' On an empty table these three values stay empty strings and are passed to the
            ' template as they are.
            If dt2Export.Rows.Count > 0 Then
                stFirstDate = CType(dt2Export.Rows(0).Item(g.ap(2123056663)), DateTime).ToString(g.ap(2123050350))

                ' Adding one day and then taking away one second turns a date at midnight into
                ' 23:59:59 of the same day, so the period ends at the close of the last row's
                ' date.
                enFinDate = CType(dt2Export.Rows(dt2Export.Rows.Count - 1).Item(g.ap(2123056640)), DateTime).AddDays(1).AddSeconds(-1).ToString(g.ap(2123050350))

                ' The invariant culture always uses a dot as the decimal separator, whatever the
                ' user's locale, for example 1234.5.
                enAmount = CType(dt2Export.Rows(dt2Export.Rows.Count - 1).Item(g.ap(2123057436)), Decimal).ToString(CultureInfo.InvariantCulture)
            End If

            Dim stIBAN As String
            Dim stBIC As String

            Dim aahAccount As BddMod.AccountHolder = Nothing

            ' The account is taken only when exactly one checked item comes back. For Nothing,
            ' zero or several items, aahAccount stays Nothing.
            Dim aahAccounts() As BddMod.AccountHolder = Get_Plugin(g.ap(2123067340), True).ReturnCheckedItem(Nothing)

            If aahAccounts IsNot Nothing AndAlso aahAccounts.Length = 1 Then
                aahAccount = aahAccounts(0)
            End If

            ' This decryptor is built from two ids that both use argument 0. The per-row decryptor
            ' below uses a row value for its second id instead.
            Dim oEncrypter As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))

            ' A decryption failure leaves the IBAN empty instead of stopping the export. The BIC
            ' below is handled the same way.
            If aahAccount.stIBANCrypted <> String.Empty Then
                Try
                    stIBAN = oEncrypter.DecryptData(aahAccount.stIBANCrypted)
                Catch ex As Exception
                    stIBAN = String.Empty
                End Try
            Else
                stIBAN = String.Empty
            End If

            If aahAccount.stBICCrypted <> String.Empty Then
                Try
                    stBIC = oEncrypter.DecryptData(aahAccount.stBICCrypted)
                Catch ex As Exception
                    stBIC = String.Empty
                End Try
            Else
                stBIC = String.Empty
            End If
            Dim stRows As String = String.Empty
            Dim blIsCredit As Boolean
            Dim stOk As String

            For Each rCurrent In dt2Export.Rows
                stOk = String.Empty

                Dim decAmount As Decimal = CDec(rCurrent.Item(g.ap(2123057428)))

                ' Zero counts as a credit. For example, -12.50 gives False and 0 gives True. The
                ' result is used later for the category and subcategory lines.
                Select Case decAmount
                    Case Is < 0
                        blIsCredit = False
                    Case Is >= 0
                        blIsCredit = True
                End Select

                ' Each row gets its own decryptor whose second id comes from that row's column, so
                ' the two encrypted fields decrypted further down use a row-specific key.
                Dim oCrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(rCurrent.Item(g.ap(2123055439))), Integer.MaxValue))

                ' Every block starts with a line break and a fixed opening line, so blocks can be
                ' joined without adding separators.
                stOk = Environment.NewLine & g.ap(2123050357)

                Dim stType As String = String.Empty

                Dim tcOpeType As TCType = CInt(rCurrent.Item(g.ap(2123056422)))

                ' CheckW and CheckWPostAcc share one label, and so do DirW and DirWPostAcc. Any
                ' type not listed leaves stType empty, and the type line is still written with
                ' only its label.
                Select Case tcOpeType
                    Case TCType.CheckW
                        stType = g.ap(2123050373)
                    Case TCType.CardW
                        stType = g.ap(2123050399)
                    Case TCType.TransW
                        stType = g.ap(2123050409)
                    Case TCType.IntW
                        stType = g.ap(2123050405)
                    Case TCType.DirW
                        stType = g.ap(2123050419)
                    Case TCType.TransfertTo
                        stType = g.ap(2123050444)
                    Case TCType.TransfertFrom
                        stType = g.ap(2123050457)
                    Case TCType.TransfertOut
                        stType = g.ap(2123050451)
                    Case TCType.CheckWPostAcc
                        stType = g.ap(2123050373)
                    Case TCType.DirWPostAcc
                        stType = g.ap(2123050419)
                End Select

                stOk &= Environment.NewLine & g.ap(2123050467) & stType
                stOk &= Environment.NewLine & g.ap(2123050483) & ExportFormatDate(CDate(rCurrent.Item(g.ap(2123056640))), fiFormat, False, False)

                ' Optional fields such as this date are written only when the column is not
                ' DBNull, so a missing value leaves out the whole line.
                If (rCurrent.Item(g.ap(2123056663)) Is DBNull.Value) = False Then stOk &= Environment.NewLine & g.ap(2123049474) & ExportFormatDate(CDate(rCurrent.Item(g.ap(2123056663))), fiFormat, False, False)

                ' The amount keeps its sign, so debits go out as negative numbers.
                stOk &= Environment.NewLine & g.ap(2123049491) & ExportFormatNumber(decAmount, fiFormat, False)

                If (rCurrent.Item(g.ap(2123062543)) Is DBNull.Value) = False Then stOk &= Environment.NewLine & g.ap(2123049504) & ExportFormatText(rCurrent.Item(g.ap(2123055369)).ToString(), fiFormat)

                ' The third-party line is written only when the key is not empty and Rows.Find
                ' returns a row. A key that is not found leaves out the line without any error.
                Dim Call2Third As String = rCurrent.Item(g.ap(2123056212)).ToString
                If Call2Third <> String.Empty Then
                    Dim rThird As DataRow = oDataSetMain.Tables(g.ap(2123056168)).Rows.Find(Call2Third)
                    If Not rThird Is Nothing Then stOk &= Environment.NewLine & g.ap(2123049534) & ExportFormatText(rThird.Item(g.ap(2123062803)).ToString(), fiFormat)
                End If

                Dim CallFromAccBook As String = rCurrent.Item(g.ap(2123055369)).ToString
                If CallFromAccBook <> String.Empty Then
                    Dim rAccBook2Reason As DataRow = oDataSetMain.Tables(g.ap(2123056224)).Rows.Find(rCurrent.Item(g.ap(2123057927)))
                    If Not rAccBook2Reason Is Nothing Then stOk &= Environment.NewLine & g.ap(2123049549) & ExportFormatText(rAccBook2Reason.Item(g.ap(2123055369)).ToString.Replace(Environment.NewLine, g.ap(2123050329)), fiFormat)
                End If

                Dim CallToAccBook As String = rCurrent.Item(g.ap(2123055599)).ToString
                If CallToAccBook <> String.Empty Then
                    Dim stTarget As String = rCurrent.Item(g.ap(2123057927)).ToString
                    Dim rAccBook2Target As DataRow = oDataSetMain.Tables(g.ap(2123056224)).Rows.Find(stTarget)
                    If Not rAccBook2Target Is Nothing Then
                        ' TransW and TransfertFrom use one label for the linked value, and every
                        ' other operation type uses the other label.
                        If tcOpeType = TCType.TransW OrElse tcOpeType = TCType.TransfertFrom Then
                            stOk &= Environment.NewLine & g.ap(2123049560) & ExportFormatText(rAccBook2Target.Item(g.ap(2123055599)).ToString, fiFormat)
                        Else
                            stOk &= Environment.NewLine & g.ap(2123049579) & ExportFormatText(rAccBook2Target.Item(g.ap(2123055599)).ToString, fiFormat)
                        End If
                    End If
                End If

                If (rCurrent.Item(g.ap(2123063046)) Is DBNull.Value) = False Then stOk &= Environment.NewLine & g.ap(2123049592) & ExportFormatDate(CDate(rCurrent.Item(g.ap(2123063046))), fiFormat, False, False)

                ' If decryption throws, the exception is swallowed and this line is left out of
                ' the block. The field decrypted further down is handled the same way.
                Dim stGin As String = rCurrent(g.ap(2123055609)).ToString
                If stGin <> String.Empty Then
                    Try
                        stOk &= Environment.NewLine & g.ap(2123049610) & ExportFormatText(oCrypt.DecryptData(stGin), fiFormat)
                    Catch ex As Exception
                    End Try
                End If

                ' Category and subcategory text depend on blIsCredit. An empty result from either
                ' helper leaves out its line.
                Dim stMajorCat As String = ExportFormatCat(fiFormat, rCurrent, blIsCredit)
                If stMajorCat <> String.Empty Then stOk &= Environment.NewLine & g.ap(2123049624) & stMajorCat

                Dim stSubCat As String = ExportFormatSubCat(fiFormat, rCurrent, blIsCredit)
                If stSubCat <> String.Empty Then stOk &= Environment.NewLine & g.ap(2123049641) & stSubCat

                Dim stChty As String = rCurrent(g.ap(2123055413)).ToString
                If stChty <> String.Empty Then
                    Try
                        stOk &= Environment.NewLine & g.ap(2123049659) & ExportFormatText(oCrypt.DecryptData(stChty), fiFormat)
                    Catch ex As Exception
                    End Try
                End If

                Dim stMarker As String = ExportFormatMarker(fiFormat, rCurrent)
                If stMarker <> String.Empty Then stOk &= Environment.NewLine & g.ap(2123049675) & ExportFormatText(stMarker, fiFormat)

                ' Each block ends with a fixed closing line. Blocks are joined in dt2Export order,
                ' which is the reversed first table followed by the second.
                stRows &= stOk & Environment.NewLine & g.ap(2123049693)
            Next

            ' The template strings are joined with line breaks, with one blank line after the
            ' ninth. stRows follows the last header string directly because each block already
            ' begins with a line break.
            Dim stExportExp As String = g.ap(2123049708) & Environment.NewLine &
                                              g.ap(2123049712) & Environment.NewLine &
                                              g.ap(2123049733) & Environment.NewLine &
                                              g.ap(2123049751) & Environment.NewLine &
                                              g.ap(2123049787) & Environment.NewLine &
                                              g.ap(2123049804) & Environment.NewLine &
                                              g.ap(2123049822) & Environment.NewLine &
                                              g.ap(2123049831) & Environment.NewLine &
                                              g.ap(2123049869) & Environment.NewLine & Environment.NewLine &
                                              g.ap(2123049875) & Environment.NewLine &
                                              g.ap(2123049903) & Environment.NewLine &
                                              g.ap(2123049908) & Environment.NewLine &
                                              g.ap(2123049922) & Environment.NewLine &
                                              g.ap(2123049939) & Environment.NewLine &
                                              g.ap(2123049953) & Environment.NewLine &
                                              g.ap(2123049972) & Environment.NewLine &
                                              g.ap(2123048964) & Environment.NewLine &
                                              g.ap(2123049000) & Environment.NewLine &
                                              g.ap(2123049020) & Environment.NewLine &
                                              g.ap(2123049037) & Environment.NewLine &
                                              g.ap(2123049045) & Environment.NewLine &
                                              g.ap(2123049080) & Environment.NewLine &
                                              g.ap(2123049098) & Environment.NewLine &
                                              g.ap(2123049922) & Environment.NewLine &
                                              g.ap(2123049939) & Environment.NewLine &
                                              g.ap(2123049953) & Environment.NewLine &
                                              g.ap(2123049972) & Environment.NewLine &
                                              g.ap(2123049114) & Environment.NewLine &
                                              g.ap(2123049131) & Environment.NewLine &
                                              g.ap(2123049149) & Environment.NewLine &
                                              g.ap(2123049152) & Environment.NewLine &
                                              g.ap(2123049170) & Environment.NewLine &
                                              g.ap(2123049188) & Environment.NewLine &
                                              g.ap(2123049228) & Environment.NewLine &
                                              g.ap(2123049234) & Environment.NewLine &
                                              g.ap(2123049273) & Environment.NewLine &
                                              g.ap(2123049290) & stRows &
                                              Environment.NewLine & g.ap(2123049309) & Environment.NewLine &
                                              g.ap(2123049315) & Environment.NewLine &
                                              g.ap(2123049333) & Environment.NewLine &
                                              g.ap(2123049351) & Environment.NewLine &
                                              g.ap(2123049385) & Environment.NewLine &
                                              g.ap(2123049402) & Environment.NewLine &
                                              g.ap(2123049333) & Environment.NewLine &
                                              g.ap(2123049351) & Environment.NewLine &
                                              g.ap(2123049421) & Environment.NewLine &
                                              g.ap(2123049439) & Environment.NewLine &
                                              g.ap(2123049455) & Environment.NewLine &
                                              g.ap(2123049456) & Environment.NewLine &
                                              g.ap(2123048454)

            ' Arguments map to format items in order: {0} default encoding body name, {1} its code
            ' page, {2} the current time in the same format as the period dates, {3} the
            ' upper-cased three-letter UI language code, {4} currency, {5} BIC, {6} IBAN, {7}
            ' period start, {8} period end and {9} closing amount.
            Dim st2Export As String = String.Format(stExportExp, Encoding.Default.BodyName, Encoding.Default.CodePage, Now.ToString(g.ap(2123050350)), Threading.Thread.CurrentThread.CurrentUICulture.ThreeLetterISOLanguageName.ToUpper, aahAccount.stCurrency, stBIC, stIBAN, stFirstDate, enFinDate, enAmount)

            sbExport.Append(st2Export)
        Catch ex As Exception
            ' The dialog shows both the message and the stack trace. The caller gets no failure
            ' signal other than sbExport being left unchanged.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
