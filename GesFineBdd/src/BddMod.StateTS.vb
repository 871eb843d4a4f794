' Members only 031_MainStateTS (securities transactions state report) asks for: the data kind and the grouping
' of its tree grid, the tag of a grid node, its three choice combos, and the columns of a grid not on screen.
Partial Public Module BddMod

    ''' <summary>The data kind the state report shows (index of TSCB_StateTSData).</summary>
    Public Enum StateTSData
        CashFlow = 0
        PaidGains
    End Enum

    ''' <summary>How the state report groups its rows (index of TSCB_StateTSGroup).</summary>
    Public Enum StateTSGroupingBy
        GroupByAccount = 0
        GroupBySecurity
        GroupBySecurityProperty
        GroupByAccountBySecurity
        GroupBySecurityByAccount
        GroupByAccountProperty
    End Enum

    ''' <summary>The tag of a node of the state report's tree grid: its account and its security.</summary>
    Public Structure TSStateTag
        Public strAccount As AccountHolder
        Public strSecurity As SecurityStock
    End Structure

    ''' <summary>Fills oComboBox with the data kinds of the state report (StateTSData order), bound by value; oSelected selected.</summary>
    Public Sub Get_StateTSDataCombo(ByVal oComboBox As ComboBox, ByVal stTitle As String, ByVal oSelected As StateTSData, ByRef bGlobalInProgress As Boolean)
        ' F_StateTS reads the kind from SelectedValue: the items are bound (value: StateTSData, text: its name).
        Dim oTable As New DataTable(stTitle)
        oTable.Columns.Add("Value", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        For Each oData As StateTSData In [Enum].GetValues(GetType(StateTSData))
            oTable.Rows.Add(CInt(oData), oRM.GetString("StateTSData_" & oData.ToString))
        Next
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "Value"
            oComboBox.DataSource = oTable
            oComboBox.SelectedValue = CInt(oSelected)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>Fills oComboBox with the periods of the state report (0: year, 1: month); iSelected selected.</summary>
    Public Sub Get_StateTSPeriodCombo(ByVal oComboBox As ComboBox, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        Fill_StateTSCombo(oComboBox, New String() {"Year", "Month"}, "StateTSPeriod_", iSelected, bGlobalInProgress)
    End Sub

    ''' <summary>Fills oComboBox with the groupings of the state report (StateTSGroupingBy order); iSelected selected.</summary>
    Public Sub Get_StateTSGroupingByCombo(ByVal oComboBox As ComboBox, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        Fill_StateTSCombo(oComboBox, [Enum].GetNames(GetType(StateTSGroupingBy)), "StateTSGroupingBy_", iSelected, bGlobalInProgress)
    End Sub

    Private Sub Fill_StateTSCombo(ByVal oComboBox As ComboBox, ByVal astNames() As String, ByVal stKeyPrefix As String, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.Items.Clear()
            For Each stName As String In astNames
                oComboBox.Items.Add(oRM.GetString(stKeyPrefix & stName))
            Next
            oComboBox.SelectedIndex = If(iSelected >= 0 AndAlso iSelected < oComboBox.Items.Count, iSelected, 0)
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' The columns a grid would have under a saved display setting (one text column per entry
    ''' display;order;width;...;frozen, separated by |), the setting applied: the columns of a grid not on screen.
    ''' </summary>
    Public Function DGV_Get_ColumnCollectionFromSetting(ByVal stSetting As String) As DataGridViewColumnCollection
        Dim oDGV As New DataGridView
        If Not String.IsNullOrEmpty(stSetting) Then
            For i As Integer = 0 To stSetting.Split("|"c).Length - 1
                oDGV.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Column" & i.ToString(Globalization.CultureInfo.InvariantCulture)})
            Next
            Dim bInProgress As Boolean
            DGV_Apply_DisplayColumn(oDGV.Columns, stSetting, bInProgress)
        End If
        Return oDGV.Columns
    End Function

End Module
