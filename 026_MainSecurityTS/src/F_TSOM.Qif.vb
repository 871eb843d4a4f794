' The QIF writer that Export (F_TSOM.ImportExport) calls as qq(table, format, builder) and no file writes. It reads the
' columns that ExportSecurityTS (F_TSOM.ExportText) reads from the same table.
Partial Public Class F_TSOM

    ''' <summary>Appends the rows of stTable to oBuilder as QIF investment records (D date, Y security, I price, Q quantity, ^).</summary>
    Private Sub qq(ByVal stTable As String, ByVal oFormat As BddMod.FormatImport, ByVal oBuilder As System.Text.StringBuilder)
        oBuilder.AppendLine("!Type:Invst")
        For Each oRow As DataRow In oDataSetMain.Tables(stTable).Rows
            If oRow("DateTransaction") IsNot DBNull.Value Then oBuilder.AppendLine("D" & CDate(oRow("DateTransaction")).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture))
            oBuilder.AppendLine("Y" & oRow("Label").ToString)
            oBuilder.AppendLine("I" & Convert.ToString(oRow("PrixNetPH"), Globalization.CultureInfo.InvariantCulture))
            oBuilder.AppendLine("Q" & Convert.ToString(oRow("QuantiteSignPH"), Globalization.CultureInfo.InvariantCulture))
            oBuilder.AppendLine("^")
        Next
    End Sub

End Class
