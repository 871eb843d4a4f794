Imports GesFineClass

' Members used by the category plug-in (033_SelectCategory): the modes of its dialogs, the rows of the
' tables Category and SubCategory that its dialogs add, the combos of its dialogs, the settings (table and
' column names, SQL beginnings) that its dialog reads with GetXml_KeyString, and the names of the built-in
' categories (also read by 003_DashboardCategory).
Partial Public Module BddMod

    ''' <summary>The modes of the category dialog (SelectCategory.CategorySelectForm).</summary>
    Public Enum CategoryType
        ''' <summary>Add a category.</summary>
        cPlanCategory
        ''' <summary>Add a sub-category.</summary>
        cSubCategoryRawMaterial
        ''' <summary>Rename a category.</summary>
        cSubCategory
        ''' <summary>Rename a sub-category or move it to another category.</summary>
        cProjectSubCategory
    End Enum

    ''' <summary>What the pick-a-sub-category dialog lists: the sub-categories of one category, or those of every category of its kind.</summary>
    Public Enum CategoryDisplayType
        SelectSub
        Category
    End Enum

    ''' <summary>Put before a button's text: the mnemonic of its first letter.</summary>
    Public Const shortkey As String = "&"

    ''' <summary>The image of a new sub-category node and of a new category node (the keys LoadSelectCategory gives them).</summary>
    Public Const Category_insert_Treenode As String = "TreeNode_Closed.png"
    Public Const Category_insert_Treenode_Main As String = "TreeNode_Expand.png"

    ''' <summary>
    ''' The settings that the category dialog reads (GetXml_KeyString without section): the tables and columns
    ''' that it updates and the beginnings of its SQL (the id and "';" follow).
    ''' </summary>
    Private ReadOnly CategorySettingDefault As String(,) = {
        {"table_category", "Category"},
        {"table_subcategory", "SubCategory"},
        {"field_namecrypted", "Category"},
        {"field_category_id", "iCategory"},
        {"field_subcategory_id", "iSubCategory"},
        {"field_order", "iOrder"},
        {"field_id", "iGesFine"},
        {"category", "SELECT *, Type_Credit_Debit AS SCKind FROM Category WHERE iCategory = '"},
        {"subcategory", "SELECT *, Type_Credit_Debit AS SCKind FROM SubCategory WHERE iSubCategory = '"},
        {"getcategory", "SELECT * FROM Category WHERE Type_Credit_Debit = '"},
        {"getsubcategory", "SELECT * FROM SubCategory WHERE iCategory = '"},
        {"mncategorygetcredit", "CategoryCombo"}}

    ''' <summary>Writes the settings of the category dialog that are not there yet.</summary>
    Public Sub SetXml_CategoryDefault()
        For i As Integer = 0 To CategorySettingDefault.GetUpperBound(0)
            If GetXml_KeyString(XmlDocReference, CategorySettingDefault(i, 0), String.Empty) = String.Empty Then
                SetXml_KeyValue(CategorySettingDefault(i, 0), CategorySettingDefault(i, 1), String.Empty)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The name of a built-in category (bSubCategory False) or sub-category (True) of number iGesFine: the text
    ''' "Category_n" / "SubCategory_n", else the number.
    ''' </summary>
    Public Function Translate_Category(ByVal iGesFine As Integer, ByVal bSubCategory As Boolean) As String
        Dim stName As String = oRM.GetString(If(bSubCategory, "SubCategory_", "Category_") & iGesFine.ToString(Globalization.CultureInfo.InvariantCulture))
        If String.IsNullOrEmpty(stName) Then Return iGesFine.ToString(Globalization.CultureInfo.InvariantCulture)
        Return stName
    End Function

    ''' <summary>The key pair that the names of categories are crypted with.</summary>
    Private Function New_CategoryEncrypt() As EncryptData
        Return New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
    End Function

    ''' <summary>The name shown for a row of Category or SubCategory: its built-in name (iGesFine) or its decrypted name.</summary>
    Private Function Get_CategoryName(ByVal oRow As DataRow) As String
        Dim iGesFine As Integer = CInt(oRow.Item("iGesFine"))
        If iGesFine <> 0 AndAlso iGesFine.ToString = oRow.Item("Category").ToString Then
            Return Translate_Category(iGesFine, oRow.Table.Columns.Contains("iSubCategory"))
        End If
        Return New_CategoryEncrypt().DecryptData(oRow.Item("Category").ToString)
    End Function

    ''' <summary>
    ''' Adds a category of the kind bKind (False expense, True income) named stName: its row in Category and its
    ''' node under the root of its kind in oTreeView. Returns its id (0 when it could not be saved) and its
    ''' crypted name in stNameCrypted.
    ''' </summary>
    Public Function Add_Category(ByVal oTreeView As TreeView, ByVal stName As String, ByVal bKind As Boolean, ByRef stNameCrypted As String) As Integer
        stNameCrypted = New_CategoryEncrypt().EncryptData(stName)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Kind", If(bKind, 1, 0), DbType.Int32)
        oParameters.Add("@Name", stNameCrypted)
        If Not ExecuteSQLNonQuery("INSERT INTO Category (Kind, Type_Credit_Debit, Category, iGesFine, iOrder) VALUES (@Kind, @Kind, @Name, 0, (SELECT COUNT(*) + 1 FROM Category WHERE Type_Credit_Debit = @Kind));",
                                  oConnection, True, True, True, oParameters) Then
            Return 0
        End If
        Dim iId As Integer = Get_IdMaxTableNoInDataset("iCategory", Nothing, Nothing, "Category")

        Dim oCategory As New Category
        oCategory.iLevel = 1
        oCategory.Kind = bKind
        oCategory.stNameCrypted = stNameCrypted
        oCategory.iCategory = iId
        Dim oNode As TreeNode = oTreeView.Nodes(bKind.ToString).Nodes.Add(iId.ToString, stName, Category_insert_Treenode_Main)
        oNode.Tag = oCategory
        oNode.ForeColor = If(bKind, GesFineColor.ColorTextCredit, GesFineColor.ColorTextDebit)
        Return iId
    End Function

    ''' <summary>
    ''' Adds a sub-category named stName to the category iCategory of the kind bKind: its row in SubCategory and
    ''' its node (ticked, as every sub-category after a load) in oTreeView. Returns its id (0 when it could not be
    ''' saved) and its crypted name in stNameCrypted.
    ''' </summary>
    Public Function Add_SubCategory(ByVal oTreeView As TreeView, ByVal stName As String, ByVal iCategory As Integer, ByVal bKind As Boolean, ByRef bGlobalInProgress As Boolean, ByRef stNameCrypted As String) As Integer
        stNameCrypted = New_CategoryEncrypt().EncryptData(stName)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Category", iCategory, DbType.Int32)
        oParameters.Add("@Kind", If(bKind, 1, 0), DbType.Int32)
        oParameters.Add("@Name", stNameCrypted)
        If Not ExecuteSQLNonQuery("INSERT INTO SubCategory (iCategory, Kind, Type_Credit_Debit, Category, iGesFine, SubCategory, iGesFine2, iOrder) VALUES (@Category, @Kind, @Kind, @Name, 0, @Name, 0, (SELECT COUNT(*) + 1 FROM SubCategory WHERE iCategory = @Category));",
                                  oConnection, True, True, True, oParameters) Then
            Return 0
        End If
        Dim iId As Integer = Get_IdMaxTableNoInDataset("iSubCategory", Nothing, Nothing, "SubCategory")

        Dim oNodeCategory As TreeNode = oTreeView.Nodes(bKind.ToString).Nodes(iCategory.ToString)
        If oNodeCategory IsNot Nothing Then
            Dim oCategory As New Category
            oCategory.iLevel = 2
            oCategory.Kind = bKind
            oCategory.stNameCrypted = stNameCrypted
            oCategory.iCategory = iCategory
            oCategory.iSubCategory = iId
            Dim oNode As TreeNode = oNodeCategory.Nodes.Add(iId.ToString, stName, Category_insert_Treenode)
            oNode.Tag = oCategory
            oNode.ForeColor = If(bKind, GesFineColor.ColorTextCredit, GesFineColor.ColorTextDebit)
            bGlobalInProgress = True
            oNode.Checked = True
            bGlobalInProgress = False
        End If
        Return iId
    End Function

    ''' <summary>
    ''' Fills oComboBox with the categories of the kind bKind (table stTable of oDataSetMain: value iCategory, text
    ''' Name) and selects iCategory. bGlobalInProgress is raised meanwhile so that the combo's handlers wait.
    ''' </summary>
    Public Sub Get_CategoryCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal bKind As Boolean, ByVal iCategory As Integer, ByRef bGlobalInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@Kind", If(bKind, 1, 0), DbType.Int32)
        LoadTableBddInTableDts(stTable, "SELECT iCategory, Category, iGesFine FROM Category WHERE Type_Credit_Debit = @Kind ORDER BY iOrder, iCategory", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If Not oTable.Columns.Contains("Name") Then oTable.Columns.Add("Name", GetType(String))
        For Each oRow As DataRow In oTable.Rows
            oRow.Item("Name") = Get_CategoryName(oRow)
        Next
        Set_ComboTable(oComboBox, oTable, "Name", "iCategory", iCategory, bGlobalInProgress)
    End Sub

    ''' <summary>Fills oComboBox with the two choices of CategoryDisplayType (table stTable) and selects eDisplay.</summary>
    Public Sub Get_SubCategoryDisplayCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal eDisplay As CategoryDisplayType, ByRef bGlobalInProgress As Boolean)
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As DataTable = oDataSetMain.Tables.Add(stTable)
        oTable.Columns.Add("Value", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        oTable.Rows.Add(CInt(CategoryDisplayType.SelectSub), oRM.GetString("CategoryDisplay_SelectSub"))
        oTable.Rows.Add(CInt(CategoryDisplayType.Category), oRM.GetString("CategoryDisplay_Category"))
        Set_ComboTable(oComboBox, oTable, "Name", "Value", eDisplay, bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' Fills oComboBox (table stTable: value iSubCategory, text Name) with the sub-categories of oCategory's
    ''' category (SelectSub) or of every category of its kind, named "category - sub-category" (Category), and
    ''' selects oCategory's sub-category.
    ''' </summary>
    Public Sub Get_SubCategoryCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal eDisplay As CategoryDisplayType, ByVal oCategory As Category, ByRef bGlobalInProgress As Boolean)
        Dim oParameters As New ParametersSQL
        Dim stSQL As String = "SELECT s.iSubCategory, s.iCategory, s.Category, s.iGesFine, c.Category AS ParentName, c.iGesFine AS ParentGesFine FROM SubCategory s INNER JOIN Category c ON c.iCategory = s.iCategory"
        If eDisplay = CategoryDisplayType.SelectSub Then
            stSQL &= " WHERE s.iCategory = @Category"
            oParameters.Add("@Category", oCategory.iCategory, DbType.Int32)
        Else
            stSQL &= " WHERE c.Type_Credit_Debit = @Kind"
            oParameters.Add("@Kind", If(oCategory.Kind, 1, 0), DbType.Int32)
        End If
        LoadTableBddInTableDts(stTable, stSQL & " ORDER BY c.iOrder, c.iCategory, s.iOrder, s.iSubCategory", oConnection, oDataSetMain, oParameters)
        Dim oTable As DataTable = oDataSetMain.Tables(stTable)
        If Not oTable.Columns.Contains("Name") Then oTable.Columns.Add("Name", GetType(String))
        For Each oRow As DataRow In oTable.Rows
            Dim stName As String = Get_CategoryName(oRow)
            If eDisplay = CategoryDisplayType.Category Then
                Dim iParent As Integer = CInt(oRow.Item("ParentGesFine"))
                Dim stParent As String = If(iParent <> 0 AndAlso iParent.ToString = oRow.Item("ParentName").ToString,
                                            Translate_Category(iParent, False), New_CategoryEncrypt().DecryptData(oRow.Item("ParentName").ToString))
                stName = stParent & " - " & stName
            End If
            oRow.Item("Name") = stName
        Next
        Set_ComboTable(oComboBox, oTable, "Name", "iSubCategory", oCategory.iSubCategory, bGlobalInProgress)
    End Sub

    ''' <summary>Binds oComboBox to oTable and selects the row whose value is oValue (none when absent).</summary>
    Private Sub Set_ComboTable(ByVal oComboBox As ComboBox, ByVal oTable As DataTable, ByVal stDisplay As String, ByVal stValue As String, ByVal oValue As Object, ByRef bGlobalInProgress As Boolean)
        bGlobalInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = stDisplay
            oComboBox.ValueMember = stValue
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = -1
            For i As Integer = 0 To oTable.Rows.Count - 1
                If Convert.ToInt64(oTable.Rows(i).Item(stValue)) = Convert.ToInt64(oValue) Then
                    oComboBox.SelectedIndex = i
                    Exit For
                End If
            Next
        Finally
            bGlobalInProgress = False
        End Try
    End Sub

End Module
