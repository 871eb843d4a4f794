Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Uses the New_Database, dialog and lookup helpers of SelectCategoryTests.
''' </summary>
Public Class SelectClassificationTests

    ''' <summary>The classification panel as the main window hosts it, its data loaded.</summary>
    Private Shared Function New_Panel(ByVal oHost As Form, ByRef oPanel As SelectClassification.F_ClassM) As SelectClassification.PluginClass
        ' Hosted as the category panel is: docked in a shown 300 by 500 host, then loaded with no
        ' dialog.
        Dim oPlugin As New SelectClassification.PluginClass
        oHost.Size = New Size(300, 500)
        oHost.Controls.Add(oPlugin)
        oPlugin.Dock = DockStyle.Fill
        oHost.Show()
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
        ' The panel is the plug-in's first child control; the cast throws if it is another type.
        oPanel = CType(oPlugin.Controls(0), SelectClassification.F_ClassM)
        Return oPlugin
    End Function

    ''' <summary>Opens the panel's dialog by the tool strip button stButton on the selected node and types stName in it.</summary>
    Private Shared Sub Run_Dialog(ByVal oPanel As SelectClassification.F_ClassM, ByVal stButton As String, ByVal stName As String, ByVal astMessages As List(Of String))
        ' The buttons are on the tool strip GetUpdateButton returns; the dialog is F_Class, its
        ' name box TB_Classification.
        SelectCategoryTests.Run_WithDialog(Of SelectClassification.F_Class)(
            Sub() oPanel.GetUpdateButton().Items(stButton).PerformClick(),
            Sub(oDialog)
                SelectCategoryTests.Find(Of TextBox)(oDialog, "TB_Classification").Text = stName
                SelectCategoryTests.Find(Of Button)(oDialog, "OK").PerformClick()
            End Sub, astMessages)
    End Sub

    <Fact>
    Public Sub AddClassificationAndSubClassification_FromThePanel_AreSavedAndReadBack()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPanel As SelectClassification.F_ClassM = Nothing
            Dim oPlugin As SelectClassification.PluginClass = New_Panel(oHost, oPanel)
            Dim oTree As TreeView = CType(oPlugin.ReturnControlOfItems(), TreeView)
            Dim astMessages As New List(Of String)
            ' A domain added with no node selected, then a sub-domain added on the panel's
            ' selection after that add.
            Run_Dialog(oPanel, "Btn_Class_Add", "Equities", astMessages)
            Run_Dialog(oPanel, "Btn_Class_SubAdd", "Europe", astMessages)
            Assert.Empty(astMessages)

            Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
            ' Exactly one root node, the domain.
            Dim oDomain As TreeNode = Assert.Single(oTree.Nodes.Cast(Of TreeNode))
            Assert.Equal("Equities", oDomain.Text)
            ' The core node of the domain comes first, then its sub-domain.
            Assert.Equal({oRM.GetString("Class_CoreNode"), "Europe"}, oDomain.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub AddClassification_WithANameAlreadyUsed_IsRefusedByTheDuplicateCheck()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPanel As SelectClassification.F_ClassM = Nothing
            Dim oPlugin As SelectClassification.PluginClass = New_Panel(oHost, oPanel)
            Dim astMessages As New List(Of String)
            Run_Dialog(oPanel, "Btn_Class_Add", "Bonds", astMessages)
            ' A second add with the same name in upper case and with a trailing space, which the
            ' test expects the duplicate check to refuse.
            SelectCategoryTests.Run_WithDialog(Of SelectClassification.F_Class)(
                Sub() oPanel.GetUpdateButton().Items("Btn_Class_Add").PerformClick(),
                Sub(oDialog)
                    SelectCategoryTests.Find(Of TextBox)(oDialog, "TB_Classification").Text = "BONDS "
                    ' Focus moves from the name box to Cancel as a user's move would; the message
                    ' is expected from that move, before Cancel closes the dialog.
                    SelectCategoryTests.Find(Of TextBox)(oDialog, "TB_Classification").Select()
                    SelectCategoryTests.Find(Of Button)(oDialog, "Cancel").Select()
                    SelectCategoryTests.Find(Of Button)(oDialog, "Cancel").PerformClick()
                End Sub, astMessages)

            ' The only message is the resource msg_ClassificationExist.
            Assert.Equal(oRM.GetString("msg_ClassificationExist"), Assert.Single(astMessages))
            ' Still one classification row, the first "Bonds".
            Assert.Equal(1, Get_NbRecordTableNoInDataset(Nothing, Nothing, C_DtsClassification))
        End Using
    End Sub

End Class
