Imports ZedGraph
Imports GesFineBdd.BddMod

' Members of BudgetProvisionForm that its own files call (AddressOf) and no other file holds.
Partial Public Class BudgetProvisionForm

    ''' <summary>ResetData (Btn_BP_Erase_ClickDelegate): shows the selected budget provision again from the data.</summary>
    Private Sub OnEraseClick(ByVal sender As Object, ByVal e As EventArgs)
        BPSetting.bNeedUpdateModBPGrid = True
        BPSetting.bNeedUpdateModBPGraph = True
        LoadMain(RefreshType.All)
    End Sub

    ''' <summary>The tooltip of a graph point (ChartControl.PointValueEvent): the curve's name and the point's value.</summary>
    Private Function FormatPointValue(ByVal sender As ZedGraphControl, ByVal pane As GraphPane, ByVal curve As CurveItem, ByVal iPt As Integer) As String
        Return curve.Label.Text & ": " & FormatNumber_Transaction(CDec(curve.Points(iPt).Y), BPSetting.A_NbDecimalMax, BPSetting.A_NbDecimalDisplay, True, False)
    End Function

End Class
