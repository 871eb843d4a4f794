' Members of BddMod first needed by 027_MainStateAccount (account state report): amounts in the tree grid coloured
' by their sign, the error box, and the narrow or wide display choice.

Partial Public Module BddMod

    ''' <summary>Writes the amount dcValue (iNbDecimalMax digits) in the cell iColumn of the tree grid node oNode, in the colour of its sign.</summary>
    Public Sub TGV_CellForecolor(ByVal oNode As AdvancedDataGridView.TreeGridNode, ByVal iColumn As Integer, ByVal dcValue As Decimal, ByVal iNbDecimalMax As Integer)
        If oNode Is Nothing OrElse iColumn < 0 OrElse iColumn >= oNode.Cells.Count Then Return
        oNode.Cells(iColumn).Value = FormatNumber_Transaction(dcValue, iNbDecimalMax, iNbDecimalMax, True, False)
        oNode.Cells(iColumn).Style.ForeColor = Get_AmountColor(dcValue)
    End Sub

    ''' <summary>Shows the error ex (message and stack) in the error box, titled stTitle.</summary>
    Public Sub Show_ErrorMessage(ByVal ex As Exception, ByVal stTitle As String)
        oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

    ''' <summary>Fills oComboBox with the display kinds (0 narrow, 1 wide) and selects iIndex.</summary>
    Public Sub Get_DisplayKindCombo(ByVal oComboBox As ComboBox, ByVal iIndex As Integer, ByRef bInProgress As Boolean)
        bInProgress = True
        Try
            oComboBox.Items.Clear()
            oComboBox.Items.Add(oRM.GetString("DisplayKind_Narrow"))
            oComboBox.Items.Add(oRM.GetString("DisplayKind_Wide"))
            oComboBox.SelectedIndex = If(iIndex >= 0 AndAlso iIndex < oComboBox.Items.Count, iIndex, 0)
        Finally
            bInProgress = False
        End Try
    End Sub

End Module
