Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Besides its tests, the class holds the shared helpers New_Database, Run_WithDialog and Find that
''' the classification and holder tests call.
''' </summary>
Public Class SelectCategoryTests

    ''' <summary>A new database (the program's schema) as oConnection, and fresh settings.</summary>
    Friend Shared Sub New_Database()
        ' A Guid in "N" format (32 hex digits, no hyphens) gives each call its own file in the
        ' temp folder, so no test sees another's rows.
        Dim stFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "GesFineTest_" & Guid.NewGuid.ToString("N") & ".db")
        ' oConnection is the shared connection the program's data code uses, so the plug-ins work
        ' on this new file.
        oConnection = New System.Data.SQLite.SQLiteConnection(Get_ConnectionString(stFile))
        ' Builds the program's schema in the new file; the test stops here if that fails.
        Assert.True(ExecuteBuildDataBase(String.Empty, oConnection))
        ' Replaces the settings document with an empty GesFine root, dropping keys a previous test
        ' wrote.
        XmlDocReference.LoadXml("<?xml version=""1.0"" encoding=""utf-8""?><GesFine />")
    End Sub

    ''' <summary>
    ''' Runs oAction while a timer answers the dialogs it opens: oDialog gets the first form of type T; any other
    ''' dialog (a message) is closed and its texts kept in astMessages. The answers run after the timer's turn
    ''' (BeginInvoke), since a timer does not tick again while its own handler waits in a dialog. Nothing waits for a
    ''' user: after 10 s every dialog still open is closed (the test then fails on what was not done).
    ''' </summary>
    Friend Shared Sub Run_WithDialog(Of T As Form)(ByVal oAction As Action, ByVal oDialog As Action(Of T), ByVal astMessages As List(Of String))
        ' Forms already answered or closed, so a dialog is handled once although it stays open
        ' over several ticks.
        Dim oDone As New HashSet(Of Form)
        Dim iTicks As Integer = 0
        ' With 200 ms ticks, the count passes 50 on the 51st tick, about 10 s after the start.
        Using oTimer As New Timer With {.Interval = 200}
            ' The timer ticks inside the message loop of the dialog oAction opened, since
            ' ShowDialog does not return until the dialog closes.
            AddHandler oTimer.Tick, Sub()
                                        iTicks += 1
                                        ' A copy of the open forms, because closing a form while
                                        ' enumerating Application.OpenForms would change the
                                        ' collection.
                                        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            ' Past the limit each modal form is closed, answered
                                            ' before or not, ahead of the checks below.
                                            If iTicks > 50 AndAlso oForm.Modal Then oForm.Close()
                                            ' The host window is not modal and is skipped, as are
                                            ' hidden forms and forms handled before.
                                            If Not oForm.Modal OrElse Not oForm.Visible OrElse oDone.Contains(oForm) Then Continue For
                                            oDone.Add(oForm)
                                            ' The posted lambdas capture this local.
                                            Dim oOpen As Form = oForm
                                            If TypeOf oOpen Is T Then
                                                ' Posted to the dialog, so the tick handler returns
                                                ' before the answer runs and opens or closes further
                                                ' forms.
                                                oOpen.BeginInvoke(Sub() oDialog(CType(oOpen, T)))
                                            Else
                                                ' Only label texts are kept, at any depth, joined
                                                ' with " | "; a message with one label gives its
                                                ' text alone, as the empty-name test compares.
                                                astMessages.Add(String.Join(" | ", oOpen.Controls.Cast(Of Control).SelectMany(Function(c) Get_Texts(c))))
                                                oOpen.BeginInvoke(Sub() oOpen.Close())
                                            End If
                                        Next
                                    End Sub
            ' Started before oAction, because oAction does not return while a dialog it opened is
            ' open; the Using disposes the timer once it returns.
            oTimer.Start()
            oAction()
        End Using
    End Sub

    ''' <summary>
    ''' Depth-first: a label's text comes before those of its children.
    ''' </summary>
    Private Shared Function Get_Texts(ByVal oControl As Control) As IEnumerable(Of String)
        Dim oTexts As New List(Of String)
        If TypeOf oControl Is Label Then oTexts.Add(oControl.Text)
        For Each oChild As Control In oControl.Controls
            oTexts.AddRange(Get_Texts(oChild))
        Next
        Return oTexts
    End Function

    ''' <summary>
    ''' Searches all children and takes the first match; no match throws IndexOutOfRangeException.
    ''' </summary>
    Friend Shared Function Find(Of TControl As Control)(ByVal oForm As Form, ByVal stName As String) As TControl
        Return CType(oForm.Controls.Find(stName, True)(0), TControl)
    End Function

    ''' <summary>The category panel as the main window hosts it, its data loaded.</summary>
    Private Shared Function New_Panel(ByVal oHost As Form, ByRef oPanel As SelectCategory.SelectCategoryForm) As SelectCategory.PluginClass
        Dim oPlugin As New SelectCategory.PluginClass
        oHost.Size = New Size(300, 500)
        ' The plug-in itself is docked in the host, and the host is shown so the panel has handles
        ' before the load.
        oHost.Controls.Add(oPlugin)
        oPlugin.Dock = DockStyle.Fill
        oHost.Show()
        Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
        ' The panel is the plug-in's first child control; the cast throws if it is another type.
        oPanel = CType(oPlugin.Controls(0), SelectCategory.SelectCategoryForm)
        Return oPlugin
    End Function

    <Fact>
    Public Sub AddCategory_FromThePanel_IsSavedAndShownUnderItsKind()
        New_Database()
        Using oHost As New Form
            Dim oPanel As SelectCategory.SelectCategoryForm = Nothing
            Dim oPlugin As SelectCategory.PluginClass = New_Panel(oHost, oPanel)
            Dim oTree As TreeView = CType(oPlugin.ReturnControlOfItems(), TreeView)
            ' The two roots are looked up by their names, "True" and "False"; the new category
            ' goes under the selected root.
            oTree.SelectedNode = oTree.Nodes(Boolean.TrueString)
            Dim astMessages As New List(Of String)

            ' Add opens CategorySelectForm; the answer types the name and presses OK.
            Run_WithDialog(Of SelectCategory.CategorySelectForm)(
                Sub() oPanel.GetCategoryToolStrip().Items("Btn_Cat_Add").PerformClick(),
                Sub(oDialog)
                    Find(Of TextBox)(oDialog, "TB_Category").Text = "Salary"
                    Find(Of Button)(oDialog, "OK").PerformClick()
                End Sub, astMessages)

            Assert.Empty(astMessages)
            ' Assert.Single fails unless the True root has exactly one child.
            Dim oNode As TreeNode = Assert.Single(oTree.Nodes(Boolean.TrueString).Nodes.Cast(Of TreeNode))
            Assert.Equal("Salary", oNode.Text)
            ' Read back from the database: the panel loads it again under the income root.
            Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
            Assert.Equal("Salary", Assert.Single(oTree.Nodes(Boolean.TrueString).Nodes.Cast(Of TreeNode)).Text)
            ' Nothing went under the False root.
            Assert.Empty(oTree.Nodes(Boolean.FalseString).Nodes)
        End Using
    End Sub

    <Fact>
    Public Sub AddCategory_WithAnEmptyName_GivesTheProgramsMessageAndSavesNothing()
        New_Database()
        Using oHost As New Form
            Dim oPanel As SelectCategory.SelectCategoryForm = Nothing
            Dim oPlugin As SelectCategory.PluginClass = New_Panel(oHost, oPanel)
            Dim oTree As TreeView = CType(oPlugin.ReturnControlOfItems(), TreeView)
            oTree.SelectedNode = oTree.Nodes(Boolean.FalseString)
            Dim astMessages As New List(Of String)

            Run_WithDialog(Of SelectCategory.CategorySelectForm)(
                Sub() oPanel.GetCategoryToolStrip().Items("Btn_Cat_Add").PerformClick(),
                Sub(oDialog)
                    ' A name of spaces only.
                    Find(Of TextBox)(oDialog, "TB_Category").Text = "   "
                    Find(Of Button)(oDialog, "OK").PerformClick()
                    ' Closed after OK in case the dialog stays open after refusing the name, so
                    ' the test does not wait for the 10 s limit.
                    oDialog.Close()
                End Sub, astMessages)

            ' The refusal is the only dialog besides the category form, and its label text is the
            ' resource msgGesFine00015.
            Assert.Equal(oRM.GetString("msgGesFine00015"), Assert.Single(astMessages))
            ' No row was written to the Category table.
            Assert.Equal(0, Get_NbRecordTableNoInDataset(Nothing, Nothing, "Category"))
        End Using
    End Sub


    <Fact>
    Public Sub SelectedItem_WithNoNodeSelected_IsNothing()
        New_Database()
        Using oHost As New Form
            Dim oPanel As SelectCategory.SelectCategoryForm = Nothing
            Dim oPlugin As SelectCategory.PluginClass = New_Panel(oHost, oPanel)
            CType(oPlugin.ReturnControlOfItems(), TreeView).SelectedNode = Nothing

            Assert.Null(oPlugin.ReturnSelectedItem())
        End Using
    End Sub

    ''' <summary>Opens the panel's dialog by the tool strip button stButton on the selected node and types stName in it.</summary>
    Private Shared Sub Run_Dialog(ByVal oPanel As SelectCategory.SelectCategoryForm, ByVal stButton As String, ByVal stName As String, ByVal astMessages As List(Of String))
        Run_WithDialog(Of SelectCategory.CategorySelectForm)(
            Sub() oPanel.GetCategoryToolStrip().Items(stButton).PerformClick(),
            Sub(oDialog)
                Find(Of TextBox)(oDialog, "TB_Category").Text = stName
                Find(Of Button)(oDialog, "OK").PerformClick()
            End Sub, astMessages)
    End Sub

    <Fact>
    Public Sub AddSubCategory_ThenRenameAndUntick_AreSavedAndReported()
        New_Database()
        Using oHost As New Form
            Dim oPanel As SelectCategory.SelectCategoryForm = Nothing
            Dim oPlugin As SelectCategory.PluginClass = New_Panel(oHost, oPanel)
            Dim oTree As TreeView = CType(oPlugin.ReturnControlOfItems(), TreeView)
            Dim astMessages As New List(Of String)
            ' Food goes under the False root; Bread and Milk are added on whatever node the panel
            ' has selected after that add.
            oTree.SelectedNode = oTree.Nodes(Boolean.FalseString)
            Run_Dialog(oPanel, "Btn_Cat_Add", "Food", astMessages)
            Run_Dialog(oPanel, "Btn_Cat_SubAdd", "Bread", astMessages)
            Run_Dialog(oPanel, "Btn_Cat_SubAdd", "Milk", astMessages)
            ' The category itself, the only child of the False root, is selected for the rename.
            oTree.SelectedNode = oTree.Nodes(Boolean.FalseString).Nodes(0)
            Run_Dialog(oPanel, "Btn_Cat_Modify", "Groceries", astMessages)
            Assert.Empty(astMessages)

            ' Reloaded, so what follows is read back from the database.
            Assert.Empty(RunClosingDialogs(Sub() oPlugin.LoadDataAll(0)))
            Dim oCategory As TreeNode = Assert.Single(oTree.Nodes(Boolean.FalseString).Nodes.Cast(Of TreeNode))
            Assert.Equal("Groceries", oCategory.Text)
            ' Sorted by text, so the test does not depend on the order the load gives.
            Assert.Equal({"Bread", "Milk"}, oCategory.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t).ToArray())

            ' Unticking Milk leaves Bread alone in the filter handed to the other plug-ins.
            Assert.Empty(RunClosingDialogs(Sub() oCategory.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Milk").Checked = False))
            Dim stChecked As String = Nothing
            ' The ticked sub-categories come back as a Category array; Bread is still ticked from
            ' the load.
            Dim aoChecked As Category() = CType(oPlugin.ReturnCheckedItem(stChecked), Category())
            Dim oBread As Category = Assert.Single(aoChecked)
            ' Compared by iSubCategory with the Category in the Tag of Bread's node.
            Assert.Equal(CType(oCategory.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Bread").Tag, Category).iSubCategory, oBread.iSubCategory)
        End Using
    End Sub

End Class
