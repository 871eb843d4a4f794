' The loans (036_SelectLoan lists and edits them, 019_MainLoan computes their schedule).
Partial Public Module BddMod

    ''' <summary>
    ''' When a loan's instalment is paid: the value is the DueDate that Pmt / IPmt / PPmt take (0 end of the month,
    ''' 1 beginning of the month). The parts name each kind two ways.
    ''' </summary>
    Public Enum LnInstalmentType
        Ordinary_due_Annuity = 0
        ConstantInstalment = Ordinary_due_Annuity
        Immediate_Annuity = 1
        BeginingMonth = Immediate_Annuity
    End Enum

    ''' <summary>A loan (table T_Loan), its name and notes crypted with its holder's key.</summary>
    Public Structure Loan
        Public iIdLoan As Integer
        Public iIdHolder As Integer
        Public stNameCrypted As String
        Public stNameDecrypted As String
        Public stNotesCrypted As String
        Public iNPer As Integer
        Public dcPV As Decimal
        Public dcAnnualRate As Decimal
        Public dcInitialCharges As Decimal
        Public dcMonthCharges As Decimal
        Public dFirstMonth As Date
        Public iRedemptionFrom As Integer
        Public iKindInstalment As Integer
    End Structure

    ''' <summary>
    ''' Fills the combo with the kinds of instalment (value the kind, text its name) through the table stTable of
    ''' oDataSetMain, the kind eSelected chosen; bInProgress is raised meanwhile.
    ''' </summary>
    Public Sub Get_LoanKindInstalmentCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal eSelected As LnInstalmentType, ByRef bInProgress As Boolean)
        bInProgress = True
        Try
            Dim oTable As DataTable
            If oDataSetMain.Tables.Contains(stTable) Then
                oTable = oDataSetMain.Tables(stTable)
                oTable.Clear()
            Else
                oTable = oDataSetMain.Tables.Add(stTable)
                oTable.Columns.Add("Id", GetType(Integer))
                oTable.Columns.Add("Name", GetType(String))
            End If
            oTable.Rows.Add(CInt(LnInstalmentType.Ordinary_due_Annuity), oRM.GetString("Ordinary_due_Annuity"))
            oTable.Rows.Add(CInt(LnInstalmentType.Immediate_Annuity), oRM.GetString("Immediate_Annuity"))
            oComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            oComboBox.DataSource = oTable
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "Id"
            oComboBox.SelectedValue = CInt(eSelected)
        Finally
            bInProgress = False
        End Try
    End Sub

End Module
