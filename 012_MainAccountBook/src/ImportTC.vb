Imports System.Globalization
Imports System.Text.RegularExpressions

' The readers of the bank files in OFX and QIF (F.ABM.ImportTCFile: the other formats are read as plain lines).
' Each turns the transactions of the file into lines of the import format (fields joined by the format's field
' separator, in the order: date, amount, payee, number, memo), which ImportTCFormatted then reads like a text file.

''' <summary>Reads an OFX file (its STMTTRN blocks: DTPOSTED, TRNAMT, NAME, CHECKNUM, MEMO).</summary>
Public NotInheritable Class ImportTCOfx

    ''' <summary>The transactions of the OFX file stFile as lines of the format oFormat. dDefault is left as it is (no statement date is read).</summary>
    Public Shared Function toArraylistFromFile(ByVal stFile As String, ByVal oFormat As GesFineBdd.BddMod.FormatImport, ByRef dDefault As Decimal) As ArrayList
        Dim oLines As New ArrayList
        Dim stText As String = IO.File.ReadAllText(stFile, Text.Encoding.Default)
        For Each oBlock As Match In Regex.Matches(stText, "<STMTTRN>(.*?)(</STMTTRN>|(?=<STMTTRN>)|(?=</BANKTRANLIST>))", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim stBlock As String = oBlock.Groups(1).Value
            Dim stDate As String = Get_Tag(stBlock, "DTPOSTED")
            Dim dDate As Date
            If stDate.Length < 8 OrElse Not Date.TryParseExact(stDate.Substring(0, 8), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, dDate) Then Continue For
            oLines.Add(ImportTCQif.Get_Line(oFormat, dDate, Get_Tag(stBlock, "TRNAMT"), Get_Tag(stBlock, "NAME"), Get_Tag(stBlock, "CHECKNUM"), Get_Tag(stBlock, "MEMO")))
        Next
        Return oLines
    End Function

    ''' <summary>The value of the OFX tag stTag in stBlock (SGML: up to the next tag or line end).</summary>
    Private Shared Function Get_Tag(ByVal stBlock As String, ByVal stTag As String) As String
        Dim oMatch As Match = Regex.Match(stBlock, "<" & stTag & ">([^<\r\n]*)", RegexOptions.IgnoreCase)
        Return If(oMatch.Success, oMatch.Groups(1).Value.Trim, String.Empty)
    End Function

End Class

''' <summary>Reads a QIF file (records ended by ^: D date, T amount, P payee, N number, M memo).</summary>
Public NotInheritable Class ImportTCQif

    ''' <summary>The transactions of the QIF file stFile as lines of the format oFormat.</summary>
    Public Shared Function toArraylistFromFile(ByVal stFile As String, ByVal oFormat As GesFineBdd.BddMod.FormatImport) As ArrayList
        Dim oLines As New ArrayList
        Dim oRecord As New Dictionary(Of Char, String)
        For Each stRaw As String In IO.File.ReadAllLines(stFile, Text.Encoding.Default)
            Dim stLine As String = stRaw.TrimEnd
            If stLine = String.Empty OrElse stLine.StartsWith("!", StringComparison.Ordinal) Then Continue For
            If stLine.StartsWith("^", StringComparison.Ordinal) Then
                Dim dDate As Date
                Dim stDate As String = If(oRecord.ContainsKey("D"c), oRecord("D"c).Replace("'", "/"), String.Empty)
                If Date.TryParse(stDate, CultureInfo.CurrentCulture, DateTimeStyles.None, dDate) OrElse Date.TryParse(stDate, CultureInfo.InvariantCulture, DateTimeStyles.None, dDate) Then
                    oLines.Add(Get_Line(oFormat, dDate, Get_Field(oRecord, "T"c), Get_Field(oRecord, "P"c), Get_Field(oRecord, "N"c), Get_Field(oRecord, "M"c)))
                End If
                oRecord.Clear()
            Else
                oRecord(Char.ToUpperInvariant(stLine(0))) = stLine.Substring(1).Trim
            End If
        Next
        Return oLines
    End Function

    Private Shared Function Get_Field(ByVal oRecord As Dictionary(Of Char, String), ByVal cKey As Char) As String
        Return If(oRecord.ContainsKey(cKey), oRecord(cKey), String.Empty)
    End Function

    ''' <summary>A line of the import format: date, amount (invariant), payee, number, memo joined by the format's field separator.</summary>
    Friend Shared Function Get_Line(ByVal oFormat As GesFineBdd.BddMod.FormatImport, ByVal dDate As Date, ByVal stAmount As String, ByVal stPayee As String, ByVal stNumber As String, ByVal stMemo As String) As String
        Dim dcAmount As Decimal
        Decimal.TryParse(stAmount.Replace(",", String.Empty).Trim, NumberStyles.Number, CultureInfo.InvariantCulture, dcAmount)
        Dim stSeparator As String = GesFineBdd.BddMod.ImportFormatFieldSeparator(oFormat.oFieldSeparator)
        Return String.Join(stSeparator, New String() {dDate.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), dcAmount.ToString(CultureInfo.InvariantCulture), stPayee.Replace(stSeparator, " "), stNumber.Replace(stSeparator, " "), stMemo.Replace(stSeparator, " ")})
    End Function

End Class
