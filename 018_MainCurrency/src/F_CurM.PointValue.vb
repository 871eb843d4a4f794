Imports GesFineBdd

Partial Class F_CurM

    ''' <summary>
    ''' Tooltip of a point when point values are shown (IsShowPointValues): its rate and its date.
    ''' </summary>
    Private Function Graph_S_Currency_PointValueEvent(ByVal sender As ZedGraph.ZedGraphControl, ByVal pane As ZedGraph.GraphPane, ByVal curve As ZedGraph.CurveItem, ByVal iPt As Integer) As String
        ' An index out of range throws; the catch then answers an empty string instead of letting
        ' the exception leave the graph's event.
        Try
            Dim oPoint As ZedGraph.PointPair = curve.Points(iPt)
            ' X holds an OLE Automation date, shown in the short format; the rate's decimals come
            ' from NbDecimalDigitSignificant, bounded by the PrecisionValue key.
            Return BddMod.oRM.GetString("PT_Rate") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & BddMod.FormatNumber_DigitDisplay(CDec(oPoint.Y), BddMod.NbDecimalDigitSignificant(CDec(oPoint.Y), BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, "PrecisionValue", String.Empty))) & BddMod.SpaceEx(2) & BddMod.oRM.GetString("DG_Date") & BddMod.SpaceEx(1) & ":" & BddMod.SpaceEx(1) & Date.FromOADate(oPoint.X).ToShortDateString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Class
