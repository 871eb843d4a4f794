' Members only the classification state report (028_MainStateClassif) asks for.
Partial Public Module BddMod

    ''' <summary>The amount a classification state report shows (stored as an integer in the settings).</summary>
    Public Enum StateCDataType
        None = 0
        Montant_de_reference = 1
        Montant_Marche_autre_devise = 2
        Montant_Net_autre_devise = 3
        Montant_Vente_en_Devise_de_Reference = 4
        Desinvestissement_en_Devise_de_reference = 5
    End Enum

    ''' <summary>The date mode the drill-down hands to the portfolio indicator.</summary>
    Public Enum EnumCBDateTo
        Auto = 0
        Live = 1
    End Enum

    ''' <summary>The report's own XML section (settings) and name in its messages.</summary>
    Public Const S_PluginName As String = "MainStateClassif"
    ''' <summary>The XML keys of the two classifications.</summary>
    Public Const S_StateC_Classif1 As String = "Classif1"
    Public Const S_StateC_Classif2 As String = "Classif2"
    ''' <summary>The XML key (empty section) of the reference price list.</summary>
    Public Const S_CloudId As String = "CloudId"

    ''' <summary>The account plug-in and its class of shared settings (number of decimals).</summary>
    Public Const S_PluginNameControl As String = "SelectAccount"
    Public Const S_PluginNameControlStaticClass As String = "SetGetSetting"
    ''' <summary>The member of the account plug-in's settings class giving the reference price index.</summary>
    Public Const BtnRefPrice As String = "BtnRefPrice"
    ''' <summary>The classification plug-in (034: its TreeView holds each classification keyed by its id, its sub-classifications keyed by theirs, as Create_Chart reads them) and a class of shared members.</summary>
    Public Const S_PluginNameStateC As String = "SelectClassification"
    Public Const S_PluginNameStateCStaticClass As String = "SecuritySetting"
    ''' <summary>The main plug-in the chart drills down to.</summary>
    Public Const S_PortfolioIndicatorMainPlugin As String = "MainStatePortfolio"

    ''' <summary>The data set tables of the calculation: the securities' values and their classification rows.</summary>
    Public Const S_TBL_Calculate As String = "TBL_Calculate"
    Public Const S_TableEx As String = "_Ex"
    Public Const S_TableEx2 As String = "_2"
    Public Const S_TBL_Calculate_cs_classifsecurityvalue As String = "cs_classifsecurityvalue"
    Public Const S_TBL_Calculate_cs_classifsecurityvalue_B As String = "cs_classifsecurityvalue_B"
    ''' <summary>The columns: the filter on a classification value ends with its "=" (the code appends the id).</summary>
    Public Const S_CSRef_cs_securityvalue_idsecurity As String = "idsecurity"
    Public Const S_CSRef_cs_classifsecurityvalue_idsecurity As String = "idsecurity"
    Public Const S_CSRef_cs_classifsecurityvalue_idclassif As String = "idclassif"
    Public Const S_CSRef_cs_classifsecurityvalue_idvaluevalue As String = "idvaluevalue="

    ''' <summary>The pieces the report's SQL is built from.</summary>
    Public Const S_WhereQuery As String = " AND "
    Public Const S_InQuery As String = " IN "
    Public Const S_EqualCaracter As String = "="
    Public Const S_ApostropheCaracter As String = "'"
    Public Const S_PtCaracter As String = "."
    Public Const S_ParentheseOpenCaracter As String = "("
    Public Const S_ParentheseCloseCaracter As String = ")"

    ''' <summary>The pieces of the parameters the chart hands to the portfolio indicator on a drill-down.</summary>
    Public Const S_RootXMLNode As String = "CBDateTo="
    Public Const S_CBLevelSubSubClassifyXMLNode As String = ";SubClassify="
    Public Const S_ClassificationXMLNode As String = ";Classification="
    Public Const S_CheckStateXMLNode As String = ";CheckState="
    Public Const S_CPIndicator_idgadget As String = ";idgadget="
    Public Const S_CPIndicator_CBDatefrom As String = ";CBDatefrom="
    Public Const S_CPIndicator_CheckState As String = "1"
    Public Const S_CPIndicator_SubClassifyDrop As String = ""

    ''' <summary>
    ''' Fills oComboBox with the amounts a classification state report can show (value: StateCDataType, text: stTitle
    ''' then the amount's name) and selects iSelected.
    ''' </summary>
    Public Sub Get_StateCKindDataCombo(ByVal oComboBox As ComboBox, ByVal stTitle As String, ByVal iSelected As Integer, ByRef bGlobalInProgress As Boolean)
        Dim oTable As New DataTable(stTitle)
        oTable.Columns.Add("Value", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        For Each oType As StateCDataType In [Enum].GetValues(GetType(StateCDataType))
            If oType = StateCDataType.None Then Continue For
            oTable.Rows.Add(CInt(oType), String.Concat(stTitle, " ", oRM.GetString("StateCDataType_" & oType.ToString)))
        Next
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "Value"
            oComboBox.DataSource = oTable
            oComboBox.SelectedValue = iSelected
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

End Module
