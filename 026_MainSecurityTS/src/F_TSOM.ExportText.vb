' Builds text exports of the rows of one table in the shared BddMod.oDataSetMain dataset and
' appends them to a StringBuilder supplied by the caller. One overload writes one delimited line
' per data row; the columns and their order come from the rows of a second item table. The other
' overload writes each data row as a block of lines, with each field on its own line behind a
' fixed run of spaces. Both overloads turn status, side and category codes into English labels and
' pass every value through BddMod's ExportFormatText, ExportFormatNumber or ExportFormatDate.
' Exceptions are caught and shown in a dialog through BddMod.oMsg, so they never reach the caller.
Option Explicit On
Option Infer Off
Imports GesFineBdd

Partial Public Class F_TSOM
    Inherits Form

    ''' <summary>
    ''' Delegate types for the form's parameterless, refresh-type, form, and boolean-flag callbacks;
    ''' only their signatures are declared here.
    ''' </summary>
    Public Delegate Sub EnableMultiSecurityDelegateHandler()
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As BddMod.RefreshType)
    Public Delegate Sub LoadParameterDelegateHandler()
    Public Delegate Sub Presentation_F_TSOMDelegateHandler(ByVal oF_TSOM As F_TSOM)
    Public Delegate Sub SecurityTSSearchDelegateHandler(ByVal bReLoadData As Boolean)
    Public Delegate Sub SecurityTSSearchEraseDelegateHandler(ByVal bReLoadData As Boolean, ByVal bEraseBeforeNavigation As Boolean)
    Public Delegate Sub Translate_F_TSOMDelegateHandler(ByVal oF_TSOM As F_TSOM)

    ''' <summary>
    ''' Writes one line per row of stTable and one field per row of stTableItem, so every line has
    ''' as many fields as the item table has rows, in the same order. Each field is followed by
    ''' stSeparator, and the trailing one is then removed. Output is appended directly to oBuilder,
    ''' so if an exception is raised, the lines and any partial line written so far stay in the
    ''' builder.
    ''' </summary>
    Private Sub ExportSecurityTS(ByVal stTable As String, ByVal stTableItem As String, ByVal oFormat As BddMod.FormatImport, ByVal stSeparator As String, ByRef oBuilder As System.Text.StringBuilder)
        Try
            Dim iItem As Integer
            Dim stValue As String
            ' The formatted empty value is computed once and reused for every null cell, so empty
            ' fields get the same quoting or padding that ExportFormatText applies to real text.
            Dim stEmpty As String = BddMod.ExportFormatText(String.Empty, oFormat)
            For Each oRow As DataRow In BddMod.oDataSetMain.Tables(stTable).Rows
                For Each oItem As DataRow In BddMod.oDataSetMain.Tables(stTableItem).Rows
                    stValue = String.Empty
                    ' The item row's Category decides which column of the data row this field
                    ' shows. A value that matches no case falls to Case Else and produces a
                    ' formatted empty field, so the column count still holds.
                    iItem = CInt(oItem.Item("Category").ToString)
                    Select Case iItem
                        Case BddMod.enumSecurityTsCdcItem.Label
                            If oRow.Item("Label") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatText(oRow.Item("Label").ToString, oFormat)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.Code
                            stValue = BddMod.ExportFormatText(oRow.Item("Code").ToString, oFormat)
                        Case BddMod.enumSecurityTsCdcItem.Category
                            ' A category value outside these three cases leaves stValue as a raw
                            ' empty string rather than stEmpty. The same applies to the Status and
                            ' Side selections below.
                            Select Case CInt(oRow.Item("Category"))
                                Case BddMod.enumSecurityTsCategory.Investment
                                    stValue = BddMod.ExportFormatText("Placement", oFormat)
                                Case BddMod.enumSecurityTsCategory.Opcvm
                                    stValue = BddMod.ExportFormatText("Opcvm", oFormat)
                                Case BddMod.enumSecurityTsCategory.Monetary
                                    stValue = BddMod.ExportFormatText("Monetary", oFormat)
                            End Select
                        Case BddMod.enumSecurityTsCdcItem.Status
                            Select Case CType(CInt(oRow.Item("Status")), BddMod.TSStatus)
                                Case BddMod.TSStatus.Sign
                                    stValue = BddMod.ExportFormatText("Signed", oFormat)
                                Case BddMod.TSStatus.Complete
                                    stValue = BddMod.ExportFormatText("Complete", oFormat)
                                Case BddMod.TSStatus.Open
                                    stValue = BddMod.ExportFormatText("Open", oFormat)
                                Case BddMod.TSStatus.SalePending
                                    stValue = BddMod.ExportFormatText("Sale pending", oFormat)
                                Case BddMod.TSStatus.PendingValidation
                                    stValue = BddMod.ExportFormatText("Pending validation", oFormat)
                                Case BddMod.TSStatus.Sale
                                    stValue = BddMod.ExportFormatText("Sold", oFormat)
                                Case BddMod.TSStatus.Close
                                    stValue = BddMod.ExportFormatText("Closed", oFormat)
                                Case BddMod.TSStatus.NonComplete
                                    stValue = BddMod.ExportFormatText("Not complete", oFormat)
                                Case BddMod.TSStatus.Canceled
                                    stValue = BddMod.ExportFormatText("Canceled", oFormat)
                            End Select
                        Case BddMod.enumSecurityTsCdcItem.Side
                            Select Case CInt(oRow.Item("Side"))
                                Case BddMod.TSSide.Buy
                                    stValue = BddMod.ExportFormatText("Buy", oFormat)
                                Case BddMod.TSSide.Sell
                                    stValue = BddMod.ExportFormatText("Sell", oFormat)
                            End Select
                        Case BddMod.enumSecurityTsCdcItem.TransactionDate
                            ' Every row gets a transaction date. The fourth ExportFormatDate flag
                            ' is False only for PendingValidation rows and True for every other
                            ' status.
                            If CInt(oRow.Item("Status")) <> BddMod.TSStatus.PendingValidation Then
                                stValue = BddMod.ExportFormatDate(CDate(oRow.Item("DateTransaction")), oFormat, True, True)
                            Else
                                stValue = BddMod.ExportFormatDate(CDate(oRow.Item("DateTransaction")), oFormat, True, False)
                            End If
                        Case BddMod.enumSecurityTsCdcItem.NominalPH
                            If oRow.Item("QuantiteSignPH") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatNumber(CDec(oRow.Item("QuantiteSignPH")), oFormat, True)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.PriceUnitPH
                            If oRow.Item("PrixNetPH") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatNumber(CDec(oRow.Item("PrixNetPH")), oFormat, True)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.NetInterest
                            If oRow.Item("CouponNetPH") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatNumber(CDec(oRow.Item("CouponNetPH")), oFormat, True)
                            Else
                                ' A null net interest is exported as a formatted zero, not as an
                                ' empty field as the other nullable numbers are.
                                stValue = BddMod.ExportFormatNumber(0D, oFormat, True)
                            End If
                        Case BddMod.enumSecurityTsCdcItem.InterestRate
                            If oRow.Item("TauxPH") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatNumber(CDec(oRow.Item("TauxPH")), oFormat, True)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.AccruedInterest
                            If oRow.Item("CouponUniPH") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatNumber(CDec(oRow.Item("CouponUniPH")), oFormat, True)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.DateSignature
                            If oRow.Item("DateSign") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatDate(CDate(oRow.Item("DateSign")), oFormat, True, False)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.InterestDate
                            If oRow.Item("DateCoupon") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatDate(CDate(oRow.Item("DateCoupon")), oFormat, True, False)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.MaturityDate
                            If oRow.Item("Echeance") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatDate(CDate(oRow.Item("Echeance")), oFormat, True, False)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.ShareHolder
                            ' ClientShare is converted with CBool and turned into its SQL boolean
                            ' text by Get_BoolToSQL. A null here makes CBool throw, which ends the
                            ' export in the Catch block.
                            stValue = BddMod.ExportFormatText(BddMod.Get_BoolToSQL(CBool(oRow.Item("ClientShare"))), oFormat)
                        Case BddMod.enumSecurityTsCdcItem.ContinuousNumbering
                            If oRow.Item("NumContinu") IsNot System.DBNull.Value Then
                                ' The displayed text is taken from the ListValue row whose key is
                                ' IdNumContinu. Rows.Find needs ListValue to have a primary key
                                ' and returns Nothing when no row matches. Line breaks in the
                                ' value are replaced by a space so that the field stays on its
                                ' line.
                                Dim oListRow As DataRow = BddMod.oDataSetMain.Tables("ListValue").Rows.Find(CInt(oRow.Item("IdNumContinu")))
                                stValue = BddMod.ExportFormatText(oListRow.Item("NumContinu").ToString.Replace(Environment.NewLine, Space(1)), oFormat)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.Porfolio
                            If oRow.Item("IdPorfolio") IsNot System.DBNull.Value Then
                                stValue = BddMod.ExportFormatText(oRow.Item("IdPorfolio").ToString, oFormat)
                            Else
                                stValue = stEmpty
                            End If
                        Case BddMod.enumSecurityTsCdcItem.Blank
                            stValue = BddMod.ExportFormatText(String.Empty, oFormat)
                        Case Else
                            stValue = BddMod.ExportFormatText(String.Empty, oFormat)
                    End Select
                    ' The separator is appended after every field, including the last one.
                    oBuilder.Append(stValue) : oBuilder.Append(stSeparator)
                Next
                ' Drops the last character of the builder. This removes the trailing separator
                ' only when stSeparator is exactly one character long.
                oBuilder.Remove(oBuilder.Length - 1, 1)
                oBuilder.AppendLine()
            Next
        Catch ex As Exception
            ' Both the message and the stack trace are shown. Rows that come after the failing row
            ' are not exported.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Writes each row of stTable as a block of lines. Each field is on its own line and starts
    ''' with a fixed number of spaces or a literal "[[" / "[[]]" marker. Optional fields are skipped
    ''' entirely when null, so blocks can have different line counts. Blocks are collected in a
    ''' local builder and added to oBuilder only at the end, so an exception leaves oBuilder
    ''' unchanged.
    ''' </summary>
    Private Sub ExportSecurityTS(ByVal stTable As String, ByVal oFormat As BddMod.FormatImport, ByRef oBuilder As System.Text.StringBuilder)
        Try
            Dim oKind As BddMod.TSKind
            Dim oStatus As BddMod.TSStatus
            Dim oText As System.Text.StringBuilder
            Dim stLine As String
            ' The text separator is cleared before any formatting, so the text values in these
            ' blocks are formatted with an empty text separator.
            oFormat.stTextSeparator = String.Empty
            oText = New System.Text.StringBuilder
            For Each oRow As DataRow In BddMod.oDataSetMain.Tables(stTable).Rows
                stLine = String.Empty
                oStatus = CType(CInt(oRow.Item("Status")), BddMod.TSStatus)
                If oStatus <> BddMod.TSStatus.PendingValidation Then
                    ' As in the delimited export, only PendingValidation rows pass False as the
                    ' last date flag. This export passes False as the third flag, where the
                    ' delimited export passes True.
                    stLine = Space(3) & BddMod.ExportFormatDate(CDate(oRow.Item("DateTransaction")), oFormat, False, True) & Environment.NewLine
                Else
                    stLine = Space(3) & BddMod.ExportFormatDate(CDate(oRow.Item("DateTransaction")), oFormat, False, False) & Environment.NewLine
                End If
                If oRow.Item("CouponNetPH") IsNot System.DBNull.Value Then
                    ' The coupon is written as an absolute value, and a null coupon is written as
                    ' zero. Every block therefore has a second line.
                    stLine &= Space(8) & BddMod.ExportFormatNumber(Math.Abs(CDec(oRow.Item("CouponNetPH"))), oFormat, False) & Environment.NewLine
                Else : stLine &= Space(8) & BddMod.ExportFormatNumber(0D, oFormat, False) & Environment.NewLine
                End If
                Select Case oStatus
                    ' Status lines start with the literal marker "[[]]" instead of spaces. A
                    ' status outside these cases adds no line.
                    Case BddMod.TSStatus.Sign : stLine &= "[[]]" & BddMod.ExportFormatText("Signed", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Complete : stLine &= "[[]]" & BddMod.ExportFormatText("Complete", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Open : stLine &= "[[]]" & BddMod.ExportFormatText("Open", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.SalePending : stLine &= "[[]]" & BddMod.ExportFormatText("Sale pending", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.PendingValidation : stLine &= "[[]]" & BddMod.ExportFormatText("Pending validation", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Sale : stLine &= "[[]]" & BddMod.ExportFormatText("Sold", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Close : stLine &= "[[]]" & BddMod.ExportFormatText("Closed", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.NonComplete : stLine &= "[[]]" & BddMod.ExportFormatText("Not complete", oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Canceled : stLine &= "[[]]" & BddMod.ExportFormatText("Canceled", oFormat) & Environment.NewLine
                End Select
                stLine &= Space(6) & BddMod.ExportFormatText(oRow.Item("Code").ToString, oFormat) & Environment.NewLine
                If oRow.Item("PrixNetPH") IsNot System.DBNull.Value Then
                    stLine &= Space(4) & BddMod.ExportFormatNumber(CDec(oRow.Item("PrixNetPH")), oFormat, False) & Environment.NewLine
                End If
                If oRow.Item("QuantiteSignPH") IsNot System.DBNull.Value Then
                    stLine &= Space(5) & BddMod.ExportFormatNumber(CDec(oRow.Item("QuantiteSignPH")), oFormat, False) & Environment.NewLine
                End If
                If oRow.Item("NumContinu") IsNot System.DBNull.Value Then
                    Dim oListRow As DataRow = BddMod.oDataSetMain.Tables("ListValue").Rows.Find(CInt(oRow.Item("IdNumContinu")))
                    ' The continuous-numbering line starts with "[[", and its text is looked up in
                    ' ListValue by IdNumContinu, as in the delimited export.
                    stLine &= "[[" & BddMod.ExportFormatText(oListRow.Item("NumContinu").ToString.Replace(Environment.NewLine, Space(1)), oFormat) & Environment.NewLine
                End If
                ' Here Category is read as a TSKind, whereas the delimited export reads it as
                ' enumSecurityTsCategory. Both map the three kinds to the labels Placement, Opcvm
                ' and Monetary.
                oKind = CType(CInt(oRow.Item("Category")), BddMod.TSKind)
                Select Case oStatus
                    ' PendingValidation, Open and SalePending rows get no computed amount line.
                    ' All other statuses go on to the kind-specific calculation below.
                    Case BddMod.TSStatus.PendingValidation, BddMod.TSStatus.Open, BddMod.TSStatus.SalePending
                    Case Else
                        Select Case oKind
                            Case BddMod.TSKind.Investment
                                ' An Investment amount is computed only when coupon, quantity and
                                ' price are all present. Otherwise the line is left out.
                                If oRow.Item("CouponNetPH") IsNot System.DBNull.Value AndAlso oRow.Item("QuantiteSignPH") IsNot System.DBNull.Value AndAlso oRow.Item("PrixNetPH") IsNot System.DBNull.Value Then
                                    Select Case oStatus
                                        Case BddMod.TSStatus.Sign, BddMod.TSStatus.Canceled
                                            ' Example: coupon -1050, quantity 10 and price 100
                                            ' give |−1050| − 10×100 = 50.
                                            stLine &= Space(8) & BddMod.ExportFormatNumber(Math.Abs(CDec(oRow.Item("CouponNetPH"))) - (CDec(oRow.Item("QuantiteSignPH")) * CDec(oRow.Item("PrixNetPH"))), oFormat, False) & Environment.NewLine
                                        Case BddMod.TSStatus.Complete
                                            ' With the same values, a Complete row gives 10×100 −
                                            ' (−1050) = 2050. The coupon is used here with its
                                            ' sign, not as an absolute value.
                                            stLine &= Space(8) & BddMod.ExportFormatNumber((CDec(oRow.Item("QuantiteSignPH")) * CDec(oRow.Item("PrixNetPH"))) - CDec(oRow.Item("CouponNetPH")), oFormat, False) & Environment.NewLine
                                        Case BddMod.TSStatus.NonComplete
                                            ' Example: quantity 10, price 100, rate 2 and coupon
                                            ' 1050 give 10×(100−2) − 1050 = −70.
                                            stLine &= Space(8) & BddMod.ExportFormatNumber((CDec(oRow.Item("QuantiteSignPH")) * (CDec(oRow.Item("PrixNetPH")) - CDec(oRow.Item("TauxPH")))) - CDec(oRow.Item("CouponNetPH")), oFormat, False) & Environment.NewLine
                                    End Select
                                End If
                            Case BddMod.TSKind.Redeem
                                If oRow.Item("CouponNetPH") IsNot System.DBNull.Value AndAlso oRow.Item("QuantiteSignPH") IsNot System.DBNull.Value AndAlso oRow.Item("PrixNetPH") IsNot System.DBNull.Value AndAlso oRow.Item("TauxPH") IsNot System.DBNull.Value Then
                                    ' A null accrued amount counts as zero in the Redeem formulas.
                                    Dim AccuredUNI As Decimal = 0D : If oRow.Item("CouponUniPH") IsNot System.DBNull.Value Then AccuredUNI = CDec(oRow.Item("CouponUniPH"))
                                    Select Case oStatus
                                        Case BddMod.TSStatus.Sign
                                            ' Example: coupon 1000, quantity 10, rate 95, price
                                            ' 100 and accrued 5 give 1000 − (10×95×100/100 + 5) =
                                            ' 45. Unlike the other numbers in this block, the
                                            ' Redeem amounts pass True as the third
                                            ' ExportFormatNumber argument.
                                            stLine &= Space(8) & BddMod.ExportFormatNumber((Math.Abs(CDec(oRow.Item("CouponNetPH"))) - (((CDec(oRow.Item("QuantiteSignPH")) * CDec(oRow.Item("TauxPH")) * CDec(oRow.Item("PrixNetPH"))) / 100) + AccuredUNI)), oFormat, True) & Environment.NewLine
                                        Case BddMod.TSStatus.Complete
                                            ' With the same values, a Complete row gives 955 −
                                            ' 1000 = −45. The coupon is used with its sign.
                                            stLine &= Space(8) & BddMod.ExportFormatNumber((((CDec(oRow.Item("QuantiteSignPH")) * CDec(oRow.Item("TauxPH")) * CDec(oRow.Item("PrixNetPH"))) / 100) + AccuredUNI) - CDec(oRow.Item("CouponNetPH")), oFormat, True) & Environment.NewLine
                                    End Select
                                End If
                        End Select
                End Select
                Select Case oStatus
                    ' The status picks a pair of Translate_Category codes, and their results are
                    ' joined with a hyphen. Open, SalePending and statuses not listed add no line.
                    Case BddMod.TSStatus.Sign, BddMod.TSStatus.Canceled : stLine &= Space(12) & BddMod.ExportFormatText(BddMod.Translate_Category(1, False) & "-" & BddMod.Translate_Category(1, True), oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Complete, BddMod.TSStatus.NonComplete : stLine &= Space(12) & BddMod.ExportFormatText(BddMod.Translate_Category(2, False) & "-" & BddMod.Translate_Category(2, True), oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.PendingValidation, BddMod.TSStatus.Close : stLine &= Space(12) & BddMod.ExportFormatText(BddMod.Translate_Category(2, False) & "-" & BddMod.Translate_Category(5, True), oFormat) & Environment.NewLine
                    Case BddMod.TSStatus.Sale : stLine &= Space(12) & BddMod.ExportFormatText(BddMod.Translate_Category(1, False) & "-" & BddMod.Translate_Category(7, True), oFormat) & Environment.NewLine
                End Select
                Select Case oKind
                    Case BddMod.TSKind.Investment : stLine &= Space(7) & BddMod.ExportFormatText("Placement", oFormat) & Environment.NewLine
                    Case BddMod.TSKind.Redeem : stLine &= Space(7) & BddMod.ExportFormatText("Opcvm", oFormat) & Environment.NewLine
                    Case BddMod.TSKind.Bonus : stLine &= Space(7) & BddMod.ExportFormatText("Monetary", oFormat) & Environment.NewLine
                End Select
                ' Side is compared with the literal values 1 and 2. Any other value adds no line.
                Select Case CInt(oRow.Item("Side"))
                    Case 1 : stLine &= Space(36) & BddMod.ExportFormatText("Buy", oFormat) & Environment.NewLine
                    Case 2 : stLine &= Space(36) & BddMod.ExportFormatText("Sell", oFormat) & Environment.NewLine
                End Select
                If oRow.Item("Label") IsNot System.DBNull.Value Then
                    stLine &= Space(32) & BddMod.ExportFormatText(oRow.Item("Label").ToString, oFormat) & Environment.NewLine
                End If
                If oRow.Item("TauxPH") IsNot System.DBNull.Value Then
                    stLine &= Space(36) & BddMod.ExportFormatNumber(CDec(oRow.Item("TauxPH")), oFormat, False) & Environment.NewLine
                End If
                If oRow.Item("CouponUniPH") IsNot System.DBNull.Value Then
                    stLine &= Space(36) & BddMod.ExportFormatNumber(CDec(oRow.Item("CouponUniPH")), oFormat, False) & Environment.NewLine
                End If
                If oRow.Item("DateSign") IsNot System.DBNull.Value Then
                    stLine &= Space(36) & BddMod.ExportFormatDate(CDate(oRow.Item("DateSign")), oFormat, False, False) & Environment.NewLine
                End If
                If oRow.Item("DateCoupon") IsNot System.DBNull.Value Then
                    stLine &= Space(36) & BddMod.ExportFormatDate(CDate(oRow.Item("DateCoupon")), oFormat, False, False) & Environment.NewLine
                End If
                If oRow.Item("Echeance") IsNot System.DBNull.Value Then
                    stLine &= Space(36) & BddMod.ExportFormatDate(CDate(oRow.Item("Echeance")), oFormat, False, False) & Environment.NewLine 'Maturity
                End If
                ' The client-share flag is exported only for Complete rows, whereas the delimited
                ' export writes it for every row.
                If oStatus = BddMod.TSStatus.Complete Then
                    stLine &= Space(36) & BddMod.ExportFormatText(BddMod.Get_BoolToSQL(CBool(oRow.Item("ClientShare"))), oFormat) & Environment.NewLine
                End If
                If oRow.Item("IdPorfolio") IsNot System.DBNull.Value Then
                    stLine &= Space(34) & BddMod.ExportFormatText(oRow.Item("IdPorfolio").ToString, oFormat) & Environment.NewLine
                End If
                ' Every block ends with a line made only of spaces.
                stLine &= Space(28) & Environment.NewLine
                ' Only the first block is preceded by an extra line of 24 spaces, because oText is
                ' empty only before the first append.
                If oText.Length = 0 Then stLine = Space(24) & Environment.NewLine & stLine
                oText.Append(stLine)
            Next
            ' When stTable has no rows, nothing is appended to oBuilder.
            If oText.Length > 0 Then oBuilder.Append(oText)
        Catch ex As Exception
            ' When this Catch block runs, the blocks collected in oText are discarded, because
            ' they are appended to oBuilder only after the loop ends.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
