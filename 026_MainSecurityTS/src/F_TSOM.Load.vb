' The members of F_TSOM that its other parts call and no file writes (LoadMain_F_TSOM, LoadParameter_F_TSOM,
' EnableMultiSecurity_F_TSOM), and the setup PluginClass calls (Handler_F_TSOM, Translate_F_TSOM,
' Presentation_F_TSOM), whose files F_TSOM.vb and F_TSOM.TranslatePresentation.vb stay out of the build: they use controls under names
' that InitializeComponent does not create. The toolbar opens the buy/sell dialog and Edit / Delete (F_TSOM.EditDelete).
Partial Public Class F_TSOM

    Friend Const stTableTSO As String = "TransactionSecurityOrigin"

    ''' <summary>Loads the security transactions of the accounts of the ticked holder into the main grid.</summary>
    Public Sub LoadMain_F_TSOM()
        Try
            If oConnection Is Nothing OrElse DataGrid_TypeDuree Is Nothing Then Exit Sub
            Dim oParameters As New ParametersSQL
            oParameters.Add("@holder", Get_IdHolderChecked(), DbType.Int32)
            LoadTableBddInTableDts(stTableTSO, "SELECT * FROM TransactionSecurityOrigin WHERE IdAccount IN (SELECT id_account FROM TA_account WHERE id_holder = @holder) ORDER BY DateDetachment, Id", oConnection, oDataSetMain, oParameters)
            With oDataSetMain.Tables(stTableTSO)
                .PrimaryKey = New DataColumn() {.Columns("Id")}
            End With
            DataGrid_TypeDuree.DataSource = oDataSetMain.Tables(stTableTSO)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Text, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Sub LoadParameter_F_TSOM()
    End Sub

    Public Sub EnableMultiSecurity_F_TSOM()
        SecurityTSSetting.EnableMultiSecurity = Not SecurityTSSetting.EnableMultiSecurity
        LoadMain_F_TSOM()
    End Sub

    ''' <summary>Wires the toolbar: add a buy or sell, modify (Edit, also on a double click) or delete the selected transaction, refresh.</summary>
    Public Sub Handler_F_TSOM()
        If Created Then Exit Sub
        AddHandler ToolStripButton_Ajouter.Click, Sub() OpenBuySell()
        AddHandler ToolStripButton_Modifier.Click, Sub() Edit()
        AddHandler DataGrid_TypeDuree.CellDoubleClick, Sub() Edit()
        AddHandler ToolStripButton_Supprim.Click, Sub() Delete()
        AddHandler ToolStripButton_Rafraichir.Click, Sub() LoadMain_F_TSOM()
    End Sub

    Public Sub Translate_F_TSOM(ByVal oF_TSOM As F_TSOM)
        ToolStripButton_Ajouter.ToolTipText = oRM.GetString("RM_Word_Add_TSO")
        ToolStripButton_Modifier.ToolTipText = oRM.GetString("RM_Word_Modify_TSO")
    End Sub

    Public Sub Presentation_F_TSOM(ByVal oF_TSOM As F_TSOM)
        DataGrid_TypeDuree.ReadOnly = True
    End Sub

    ''' <summary>Opens the buy/sell dialog for a new transaction.</summary>
    Private Sub OpenBuySell()
        Dim oTSO As New TransactionSecurityOrigin
        Dim oDialog As New F_TSOBuySell With {.eFormType = FormType.FTAdd, .oHandleParent = Handle}
        oDialog.Add(oTSO)
        LoadMain_F_TSOM()
    End Sub

End Class
