Imports GesFineClass

' The classifications (domains) and their sub-classifications, kept in one table C_DtsClassification: a
' classification row has idClassification = its id and idSubClassification = 0; a sub-classification row has
' idSubClassification = its id and iClassication = the id of its classification. The views TBL_CLASS_NAME and
' TBL_SUBCLASS_NAME show the two kinds of rows as the classification panel (034) reads them.
Partial Public Module BddMod

    ''' <summary>The table of the classifications and sub-classifications (database and data set).</summary>
    Public Const C_DtsClassification As String = "T_Classification"

    ''' <summary>Put before a dialog button's text, leaving room for its image.</summary>
    Public Const C_addstring As String = "  "

    ''' <summary>The separators of the lists of ids that the plug-ins exchange; a classification's name may not hold them.</summary>
    Public Const C_Semicolon As String = ";"
    Public Const C_Comma As String = ","
    Public Const C_Pointcomma As String = "."
    Public Const C_Aroba As String = "@"
    Public Const C_Barvertical As String = "|"

    ''' <summary>The modes of the classification dialog (SelectClassification.F_Class).</summary>
    Public Enum ClassificationType
        ''' <summary>Add a classification.</summary>
        Classification
        ''' <summary>Rename a classification.</summary>
        SubClassification
        ''' <summary>Add a sub-classification to a classification.</summary>
        SubClassificationType
        ''' <summary>Rename a sub-classification.</summary>
        Classificationtype
    End Enum

    ''' <summary>The name of a classification row, decrypted.</summary>
    Private Function Get_ClassificationName(ByVal stNameCrypted As String) As String
        Return New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue)).DecryptData(stNameCrypted)
    End Function

    ''' <summary>
    ''' Fills oComboBox with the classifications (table stTable of oDataSetMain: value iClassification, text Name),
    ''' with an empty first choice (value 0) when bWithNone, and selects iClassification.
    ''' </summary>
    Public Sub Get_ClassificationCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bWithNone As Boolean, ByVal iClassification As Integer, ByRef bGlobalInProgress As Boolean)
        LoadTableBddInTableDts(stTable, "SELECT idClassification AS iClassification, strcrypted FROM " & C_DtsClassification & " WHERE idSubClassification = 0 ORDER BY idClassification", oConnection, oDataSetMain, Nothing)
        Fill_ClassificationCombo(oComboBox, oDataSetMain.Tables(stTable), "iClassification", bWithNone, iClassification, bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' Fills oComboBox with the sub-classifications of oClassification's classification (table stTable: value
    ''' iSubClassification, text Name) and selects oClassification's sub-classification.
    ''' </summary>
    Public Sub Get_SubClassificationCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oClassification As Classification, ByRef bGlobalInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Classification", oClassification.iClassification, DbType.Int32)
        LoadTableBddInTableDts(stTable, "SELECT idSubClassification AS iSubClassification, strcrypted FROM " & C_DtsClassification & " WHERE idSubClassification <> 0 AND iClassication = @Classification ORDER BY idSubClassification", oConnection, oDataSetMain, oParameters)
        Fill_ClassificationCombo(oComboBox, oDataSetMain.Tables(stTable), "iSubClassification", False, oClassification.iSubClassification, bGlobalInProgress)
    End Sub

    Private Sub Fill_ClassificationCombo(ByVal oComboBox As ComboBox, ByVal oTable As DataTable, ByVal stValue As String, ByVal bWithNone As Boolean, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        If Not oTable.Columns.Contains("Name") Then oTable.Columns.Add("Name", GetType(String))
        For Each oRow As DataRow In oTable.Rows
            oRow.Item("Name") = Get_ClassificationName(oRow.Item("strcrypted").ToString)
        Next
        If bWithNone Then
            Dim oRowNone As DataRow = oTable.NewRow()
            oRowNone.Item(stValue) = 0
            oRowNone.Item("strcrypted") = String.Empty
            oRowNone.Item("Name") = String.Empty
            oTable.Rows.InsertAt(oRowNone, 0)
        End If
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = stValue
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = -1
            For i As Integer = 0 To oTable.Rows.Count - 1
                If Convert.ToInt64(oTable.Rows(i).Item(stValue)) = iSelected Then
                    oComboBox.SelectedIndex = i
                    Exit For
                End If
            Next
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

End Module
