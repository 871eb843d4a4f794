' Helpers several state and security reports ask for (021, 022, 023, 024, 025, 028, 029, 030, 038): the price
' choice combo, the sub-classification ids under a classification of a TreeView, and the calculation of a
' security transaction row.
Partial Public Module BddMod

    ''' <summary>
    ''' Fills oComboBox with the prices a report can use (index 0: the stored prices; index 1: the live online
    ''' prices) and selects iSelected (the first when out of range).
    ''' </summary>
    Public Sub Get_PriceOnlineCombo(ByVal oComboBox As ComboBox, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.Items.Clear()
            oComboBox.Items.Add(oRM.GetString("PriceOnline_Stored"))
            oComboBox.Items.Add(oRM.GetString("PriceOnline_Live"))
            oComboBox.SelectedIndex = If(iSelected >= 0 AndAlso iSelected < oComboBox.Items.Count, iSelected, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>The ids of the sub-classifications (nodes whose Tag is a Classification, not the core node of the not-classified, keyed by the negative id) of the classification iClassification in oTreeView, joined by commas.</summary>
    Public Function Get_ClassificationListIdSubClassFromClass(ByVal oTreeView As TreeView, ByVal iClassification As Integer) As String
        Dim oList As New List(Of String)
        If oTreeView IsNot Nothing Then Add_SubClassificationId(oTreeView.Nodes, iClassification, oList)
        Return String.Join(C_Comma, oList)
    End Function

    Private Sub Add_SubClassificationId(ByVal oNodes As TreeNodeCollection, ByVal iClassification As Integer, ByVal oList As List(Of String))
        For Each oNode As TreeNode In oNodes
            If TypeOf oNode.Tag Is Classification Then
                Dim oClassification As Classification = CType(oNode.Tag, Classification)
                If oClassification.iClassification = iClassification AndAlso oClassification.iSubClassification > 0 AndAlso Not oList.Contains(CStr(oClassification.iSubClassification)) Then
                    oList.Add(CStr(oClassification.iSubClassification))
                End If
            End If
            Add_SubClassificationId(oNode.Nodes, iClassification, oList)
        Next
    End Sub

    ''' <summary>
    ''' The amounts at dDate of security transaction rows oRow (a DataRow or an array of them, with the columns of
    ''' TransactionSecurityOrigin or of the positions SecurityTSBuild makes), in the slots its callers read (030, 029): dc2
    ''' the quantity held, dc4 its value, dc6 the unit cost (amount paid for the purchases over their quantity), dc8 the
    ''' price, dc10 the change of the price over a day and dc12 since the end of last year (else since the first price),
    ''' as fractions (0: no earlier price), dc11 and dc13 the same changes of the value held as amounts. Prices:
    ''' SecurityPrice on or before the day (none: the rows' last price).
    ''' </summary>
    Public Sub SecurityTSCalcul(ByVal oRow As Object, ByVal bMarket As Boolean, ByVal stTableMarket As String, ByVal dDate As Date,
                                ByRef dc1 As Decimal, ByRef dc2 As Decimal, ByRef dc3 As Decimal, ByRef dc4 As Decimal, ByRef dc5 As Decimal,
                                ByRef dc6 As Decimal, ByRef dc7 As Decimal, ByRef dc8 As Decimal, ByRef dc9 As Decimal, ByRef dc10 As Decimal,
                                ByRef dc11 As Decimal, ByRef dc12 As Decimal, ByRef dc13 As Decimal, ByRef dc14 As Decimal)
        Dim aoRows As DataRow() = If(TypeOf oRow Is DataRow, {CType(oRow, DataRow)}, CType(oRow, DataRow()))
        Dim dcNb As Decimal = 0D, dcBought As Decimal = 0D, dcCost As Decimal = 0D, dcLastPrice As Decimal = 0D, iIdSecurity As Integer = 0
        For Each oTS As DataRow In aoRows
            If FormatDate_BddToDate(oTS("DateDetachment").ToString).Date > dDate.Date Then Continue For
            Dim dcSign As Decimal = If(CInt(oTS("Status")) = TSStatus.Sell, -1D, 1D)
            dcNb += dcSign * CDec(oTS("NbSecurity"))
            ' A purchase's amount is stored negative (paid).
            If CInt(oTS("Status")) = TSStatus.Buy Then
                dcBought += CDec(oTS("NbSecurity"))
                dcCost += Math.Abs(CDec(oTS("Amount")))
            End If
            dcLastPrice = CDec(oTS("Value"))
            iIdSecurity = CInt(oTS("IdSecurityStock"))
        Next
        dc8 = Get_SecurityPriceAt(iIdSecurity, dDate, dcLastPrice)
        dc2 = dcNb
        dc4 = dcNb * dc8
        dc6 = If(dcBought = 0D, 0D, dcCost / dcBought)
        Dim dcPriceDay As Decimal = Get_SecurityPriceAt(iIdSecurity, dDate.AddDays(-1), 0D)
        Dim dcPriceYear As Decimal = Get_SecurityPriceAt(iIdSecurity, New Date(dDate.Year - 1, 12, 31), Get_SecurityPriceAt(iIdSecurity, Date.MaxValue, 0D, True))
        dc10 = If(dcPriceDay = 0D, 0D, dc8 / dcPriceDay - 1D)
        dc11 = If(dcPriceDay = 0D, 0D, dc4 - dcNb * dcPriceDay)
        dc12 = If(dcPriceYear = 0D, 0D, dc8 / dcPriceYear - 1D)
        dc13 = If(dcPriceYear = 0D, 0D, dc4 - dcNb * dcPriceYear)
    End Sub

End Module

Partial Public Module BddMod

    ''' <summary>
    ''' The securities whose ids are in stListId (a comma list as Get_SQLWhereFromDataTable gives it): those of the
    ''' nodes of oTreeView whose Tag is a SecurityStock, in the order of the tree, then the others from tblSecurity.
    ''' </summary>
    Public Function Get_SecurityStructureFromSecurityId(ByVal oTreeView As TreeView, ByVal stListId As String) As SecurityStock()
        Dim oIds As New HashSet(Of Integer)
        For Each stId As String In If(stListId, String.Empty).Split(","c)
            Dim iId As Integer
            If Integer.TryParse(stId.Trim.Trim("'"c), iId) Then oIds.Add(iId)
        Next
        Dim oList As New List(Of SecurityStock)
        If oTreeView IsNot Nothing Then Add_SecurityStock(oTreeView.Nodes, oIds, oList)
        For Each iId As Integer In oIds
            If Not oList.Exists(Function(o) o.iIdSecurity = iId) Then oList.Add(Get_SecurityOfTable(iId))
        Next
        Return oList.ToArray
    End Function

    ''' <summary>The security iIdSecurity as tblSecurity holds it: its code as its name (empty when it is not there).</summary>
    Private Function Get_SecurityOfTable(ByVal iIdSecurity As Integer) As SecurityStock
        Dim oSecurity As New SecurityStock With {.iIdSecurity = iIdSecurity, .stName = String.Empty, .stCurrency = String.Empty, .iDecimalMaxSecurity = 4, .iDecimalMaxPrice = 4, .iDecimalDisplayPrice = 2}
        Dim oParameters As New ParametersSQL
        oParameters.Add("@id", iIdSecurity, DbType.Int32)
        Dim oCode As Object = Nothing
        ExecuteSQLScalar("SELECT Code FROM tblSecurity WHERE SecurityID = @id", oConnection, oCode, False, oParameters)
        If oCode IsNot Nothing AndAlso Not IsDBNull(oCode) Then oSecurity.stName = oCode.ToString
        Return oSecurity
    End Function

    Private Sub Add_SecurityStock(ByVal oNodes As TreeNodeCollection, ByVal oIds As HashSet(Of Integer), ByVal oList As List(Of SecurityStock))
        For Each oNode As TreeNode In oNodes
            If TypeOf oNode.Tag Is SecurityStock Then
                Dim oSecurity As SecurityStock = CType(oNode.Tag, SecurityStock)
                If oIds.Contains(oSecurity.iIdSecurity) AndAlso Not oList.Exists(Function(o) o.iIdSecurity = oSecurity.iIdSecurity) Then oList.Add(oSecurity)
            End If
            Add_SecurityStock(oNode.Nodes, oIds, oList)
        Next
    End Sub

End Module
