Imports System.Collections
Imports System.Globalization

' The import of a file of security transactions that F_TSOM.ImportExport's Import calls (BddMod.ImportTSOQif,
' BddMod.ImportTSOFormatted) and no file writes. A line holds the fields of TransactionSecurityOriginImportText in
' its order, split by the format's field separator; F_TSOImport.Open reads the lines kept under the keys 1 to Count.
Partial Public Module BddMod

    ''' <summary>Reads a QIF investment file (records ended by ^: D date, N action, Y security, I price, Q quantity, T amount, M memo).</summary>
    Public NotInheritable Class ImportTSOQif

        ''' <summary>The transactions of the QIF file stFile as lines of the format oFormat.</summary>
        Public Shared Function toArraylistFromFile(ByVal stFile As String, ByVal oFormat As FormatImport) As ArrayList
            Dim oLines As New ArrayList
            Dim oRecord As New Dictionary(Of Char, String)
            Dim stSeparator As String = ImportFormatFieldSeparator(oFormat.oFieldSeparator)
            For Each stRaw As String In IO.File.ReadAllLines(stFile, Text.Encoding.Default)
                Dim stLine As String = stRaw.Trim
                If stLine = String.Empty OrElse stLine.StartsWith("!", StringComparison.Ordinal) Then Continue For
                If stLine.StartsWith("^", StringComparison.Ordinal) Then
                    Dim F = Function(c As Char) If(oRecord.ContainsKey(c), oRecord(c).Replace(stSeparator, " "), String.Empty)
                    ' stIdImport, stSecurity, stISIN, stType, stStatus, stPayment, stNote, dDate
                    oLines.Add(String.Join(stSeparator, New String() {String.Empty, F("Y"c), String.Empty, F("N"c), String.Empty, String.Empty, F("M"c), F("D"c).Replace("'", "/"),
                        String.Empty, String.Empty, String.Empty, F("Q"c), F("I"c), F("T"c)}))
                    oRecord.Clear()
                Else
                    oRecord(Char.ToUpperInvariant(stLine(0))) = stLine.Substring(1).Trim
                End If
            Next
            Return oLines
        End Function

    End Class

    ''' <summary>Reads oLines into slTransactions (keys 1 to Count); iCount counts the lines that could not be read. bClearAllTable is True when a line was read or refused.</summary>
    Public Sub ImportTSOFormatted(ByVal oOwner As Object, ByVal oStatus As Object, ByVal stName As String, ByVal oCulture As CultureInfo, ByVal oConnectionBdd As Object, ByVal oDataSet As DataSet, ByVal eOrigin As ImportOriginType, ByVal oFormat As FormatImport, ByVal oLines As ArrayList, ByVal stProgress As String, ByVal slTransactions As SortedList, ByRef iCount As Integer, ByRef bShowError As Boolean, ByRef bClearAllTable As Boolean)
        Dim stSeparator As String = ImportFormatFieldSeparator(oFormat.oFieldSeparator)
        Dim oFields() As Reflection.FieldInfo = GetType(TransactionSecurityOriginImportText).GetFields()
        Dim iLine As Integer = 0
        For Each oLine As Object In oLines
            iLine += 1
            If oFormat.bStartRow AndAlso iLine = 1 Then Continue For
            Dim stLine As String = If(oLine, String.Empty).ToString
            If stLine.Trim = String.Empty Then Continue For
            Dim astFields() As String = stLine.Split(New String() {stSeparator}, StringSplitOptions.None)
            Dim oTSI As Object = New TransactionSecurityOriginImportText
            Try
                For i As Integer = 0 To Math.Min(astFields.Length, oFields.Length) - 1
                    Dim stField As String = astFields(i).Trim
                    If Not String.IsNullOrEmpty(oFormat.stTextSeparator) Then stField = stField.Trim(oFormat.stTextSeparator.ToCharArray())
                    If stField = String.Empty Then Continue For
                    If oFields(i).FieldType Is GetType(Decimal) Then stField = stField.Replace(",", ".")
                    oFields(i).SetValue(oTSI, Convert.ChangeType(stField, oFields(i).FieldType, If(oFields(i).FieldType Is GetType(Decimal), CultureInfo.InvariantCulture, oCulture)))
                Next
                slTransactions.Add(slTransactions.Count + 1, CType(oTSI, TransactionSecurityOriginImportText))
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException
                iCount += 1
            End Try
        Next
        bShowError = iCount > 0
        bClearAllTable = slTransactions.Count > 0 OrElse iCount > 0
    End Sub

End Module
