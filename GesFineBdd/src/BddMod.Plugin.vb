Imports System.IO
Imports System.Reflection
Imports Microsoft.VisualBasic.CompilerServices

' The plug-in registry of GesFine. Each plug-in is a DLL of the run folder holding one class that implements
' PluginUIInterface.IPlugin; the plug-in table C_TABLE_PLUGIN (in oDataSetMain) lists them, one row per
' plug-in, its key being the DLL's name (MainAccountBook, SelectAccount, ...). The main window is reached
' through the main program's class ForPlugin (GFExeName), as the plug-ins reach it.
Partial Public Module BddMod

    ''' <summary>The main program, whose class ForPlugin serves the plug-ins.</summary>
    Public Const GFExeName As String = "GesFine.exe"
    Public Const GFForPluginClass As String = "GesFine.ForPlugin"

    ''' <summary>The plug-in table and its columns.</summary>
    Public Const C_TABLE_PLUGIN As String = "Plugin"
    ''' <summary>The key of the plug-in (its DLL's name): what Get_Plugin and Select_PluginMain are given.</summary>
    Public Const C_COLUMN_PLUGIN_MENU_0 As String = "Name"
    ''' <summary>1 when the plug-in is listed in the main menu (F_Selector).</summary>
    Public Const C_COLUMN_PLUGIN_MAINMENU_0 As String = "MainMenu"
    ''' <summary>Its place in the menu: "group|text key;...;name|text key".</summary>
    Public Const C_COLUMN_PLUGIN_MENU_1 As String = "Menu"
    ''' <summary>The text key of its name.</summary>
    Public Const C_COLUMN_PLUGIN_NAME_RM_1 As String = "NameRM"
    ''' <summary>Its kind (GesFineClass.eGesFineClass.ePluginType).</summary>
    Public Const C_COLUMN_PLUGIN_TYPE As String = "Type"
    ''' <summary>Its DLL, its class, and the plug-in object once made (RowPlugin).</summary>
    Public Const C_COLUMN_PLUGIN_PATH As String = "Path"
    Public Const C_COLUMN_PLUGIN_CLASS As String = "Class"
    Public Const C_COLUMN_PLUGIN_OBJECT As String = "RowPlugin"
    ''' <summary>For a dashboard tile: its column in the dashboard (from the settings).</summary>
    Public Const C_COLUMN_PLUGIN_DASHBOARD As String = "Dashboard"
    Public Const C_ORDER_ASC As String = "ASC"
    Public Const sTablePlugin As String = C_TABLE_PLUGIN

    ''' <summary>Other names under which the parts ask for a plug-in (name -> plug-in key). A part adds its line.</summary>
    Public ReadOnly PluginKeyAliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"AccountHolder", "SelectAccount"}, {"Account_Holder", "SelectAccount"},
        {"Account", "SelectAccount"}, {"F_Account", "SelectAccount"}, {"PluginAccount", "SelectAccount"}, {"PlugIn_Account_Data", "SelectAccount"}, {"TV_ACCOUNT_ASSOCIATED", "SelectAccount"}, {"AccountList", "SelectAccount"},
        {"Holder", "SelectHolder"},
        {"Category", "SelectCategory"}, {"PlugIn_CatMng", "SelectCategory"}, {"CH", "SelectCategory"},
        {"LoanPlugin", "SelectLoan"}, {"PluginSecurity", "SelectSecurity"}, {"PlugIn_SecuritySelect_Name", "SelectSecurity"}, {"Marker", "SelectMarker"}, {"ThirdParty", "SelectThirdParty"}, {"316", "MainAddressBook"}, {"NM_FORM_ADDRESS", "MainAddressBook"}, {"c_ModName_PluginIdentity", "MainAddressBook"},
        {"MATURITY", "MainBillBook"}, {"BR_1", "SelectAccount"},
        {"Livestock_List_GesFine", "MainSecurityLive"}, {"Treeview_WatchMarket_GesFine", "SelectSecurity"}, {"Treeview_SubClassToDisplayAll_GesFine", "SelectClassification"}, {"AddSecurityStock", "SelectSecurity"}, {"categorization", "SelectSecurity"}, {"AddAccountHolderMainAccount", "SelectAccount"}, {"portfolio", "SelectAccount"}
    }

    ''' <summary>The key of the plug-in shown in the main window.</summary>
    Public stPluginMainSelected As String = String.Empty

    ''' <summary>The folder of the program and its plug-ins (where this library was loaded from, also when the runtime works on a shadow copy).</summary>
    Public Function Get_PathRunFolder() As String
        Return Path.GetDirectoryName(New Uri(GetType(BddMod).Assembly.CodeBase).LocalPath)
    End Function

#Region "Plug-in table"

    ''' <summary>
    ''' Fills the plug-in table from the plug-in DLLs of stFolder (the run folder when empty): one row per class
    ''' implementing IPlugin. Rows already there keep their plug-in object.
    ''' </summary>
    Public Sub Load_PluginTable(Optional ByVal stFolder As String = "")
        If stFolder = String.Empty Then stFolder = Get_PathRunFolder()
        SyncLock oLock_T_Plugin
            Dim oTable As DataTable = Get_PluginTable()
            For Each stFile As String In Directory.GetFiles(stFolder, "*.dll")
                Dim oAssembly As Assembly = Get_PluginAssembly(stFile)
                If oAssembly Is Nothing Then Continue For
                For Each oType As Type In Get_Types(oAssembly)
                    If oType.IsClass AndAlso Not oType.IsAbstract AndAlso GetType(PluginUIInterface.IPlugin).IsAssignableFrom(oType) Then
                        Dim stName As String = oAssembly.GetName.Name
                        If oTable.Rows.Find(stName) IsNot Nothing Then Exit For
                        Dim eType As GesFineClass.eGesFineClass.ePluginType = Get_PluginType(stName)
                        oTable.Rows.Add(stName, If(eType = GesFineClass.eGesFineClass.ePluginType.Main, 1, 0), Get_PluginMenu(stName, eType), stName, CInt(eType), stFile, oType.FullName, Nothing, 0)
                        Exit For
                    End If
                Next
            Next
        End SyncLock
    End Sub

    ''' <summary>The plug-in table of oDataSetMain, created when missing.</summary>
    Public Function Get_PluginTable() As DataTable
        SyncLock oLock_T_Plugin
            If oDataSetMain.Tables.Contains(C_TABLE_PLUGIN) Then Return oDataSetMain.Tables(C_TABLE_PLUGIN)
            Dim oTable As New DataTable(C_TABLE_PLUGIN)
            oTable.Columns.Add(C_COLUMN_PLUGIN_MENU_0, GetType(String))
            oTable.Columns.Add(C_COLUMN_PLUGIN_MAINMENU_0, GetType(Integer))
            oTable.Columns.Add(C_COLUMN_PLUGIN_MENU_1, GetType(String))
            oTable.Columns.Add(C_COLUMN_PLUGIN_NAME_RM_1, GetType(String))
            oTable.Columns.Add(C_COLUMN_PLUGIN_TYPE, GetType(Integer))
            oTable.Columns.Add(C_COLUMN_PLUGIN_PATH, GetType(String))
            oTable.Columns.Add(C_COLUMN_PLUGIN_CLASS, GetType(String))
            oTable.Columns.Add(C_COLUMN_PLUGIN_OBJECT, GetType(Object))
            oTable.Columns.Add(C_COLUMN_PLUGIN_DASHBOARD, GetType(Integer))
            oTable.PrimaryKey = New DataColumn() {oTable.Columns(C_COLUMN_PLUGIN_MENU_0)}
            oTable.CaseSensitive = False
            oDataSetMain.Tables.Add(oTable)
            Return oTable
        End SyncLock
    End Function

    ''' <summary>The kind of a plug-in from its name: Main..., Select..., Dashboard...; the others are tools.</summary>
    Private Function Get_PluginType(ByVal stName As String) As GesFineClass.eGesFineClass.ePluginType
        If stName.StartsWith("Main", StringComparison.OrdinalIgnoreCase) Then Return GesFineClass.eGesFineClass.ePluginType.Main
        If stName.StartsWith("Select", StringComparison.OrdinalIgnoreCase) Then Return GesFineClass.eGesFineClass.ePluginType.Select
        If stName.StartsWith("Dashboard", StringComparison.OrdinalIgnoreCase) Then Return GesFineClass.eGesFineClass.ePluginType.DashBoard
        Return GesFineClass.eGesFineClass.ePluginType.Tool
    End Function

    ''' <summary>The menu place of a main plug-in: its group (the word after "Main": Account, Security, State...) then itself.</summary>
    Private Function Get_PluginMenu(ByVal stName As String, ByVal eType As GesFineClass.eGesFineClass.ePluginType) As String
        If eType <> GesFineClass.eGesFineClass.ePluginType.Main Then Return stName & "|" & stName
        Dim oMatch As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(stName, "^Main([A-Z][a-z]*)")
        Dim stGroup As String = If(oMatch.Success, oMatch.Groups(1).Value, stName)
        Return stGroup & "|PluginGroup_" & stGroup & ";" & stName & "|" & stName
    End Function

    ''' <summary>The assembly of a DLL when it is a plug-in's (it references PluginUIInterface, or GesFineBdd, whose DashboardTilePlugin the tiles' classes inherit), otherwise Nothing.</summary>
    Private Function Get_PluginAssembly(ByVal stFile As String) As Assembly
        Try
            Dim oName As AssemblyName = AssemblyName.GetAssemblyName(stFile)
            Dim oAssembly As Assembly = Get_AssemblyLoaded(oName.Name)
            If oAssembly Is Nothing Then oAssembly = Assembly.LoadFrom(stFile)
            For Each oReference As AssemblyName In oAssembly.GetReferencedAssemblies()
                If oReference.Name = "PluginUIInterface" OrElse oReference.Name = GetType(BddMod).Assembly.GetName.Name Then Return oAssembly
            Next
        Catch ex As Exception
            ' Not a .NET assembly, or one that cannot load here: not a plug-in.
        End Try
        Return Nothing
    End Function

    Private Function Get_Types(ByVal oAssembly As Assembly) As Type()
        Try
            Return oAssembly.GetTypes()
        Catch ex As ReflectionTypeLoadException
            Return Array.FindAll(ex.Types, Function(t) t IsNot Nothing)
        End Try
    End Function

    Private Function Get_AssemblyLoaded(ByVal stName As String) As Assembly
        For Each oAssembly As Assembly In AppDomain.CurrentDomain.GetAssemblies()
            If String.Equals(oAssembly.GetName.Name, stName, StringComparison.OrdinalIgnoreCase) Then Return oAssembly
        Next
        Return Nothing
    End Function

    ''' <summary>The row of a plug-in from its key, its DLL (a name or a path, with or without .dll) or one of its other names (PluginKeyAliases, its class); Nothing when none.</summary>
    Public Function Get_PluginRow(ByVal stKey As String) As DataRow
        If String.IsNullOrEmpty(stKey) Then Return Nothing
        SyncLock oLock_T_Plugin
            Dim oTable As DataTable = Get_PluginTable()
            If oTable.Rows.Count = 0 Then Load_PluginTable()
            stKey = stKey.Split("|"c)(0)
            stKey = stKey.Substring(stKey.LastIndexOfAny(New Char() {"/"c, "\"c}) + 1)
            If stKey.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) Then stKey = Path.GetFileNameWithoutExtension(stKey)
            Dim stAlias As String = Nothing
            If PluginKeyAliases.TryGetValue(stKey, stAlias) Then stKey = stAlias
            Dim oRow As DataRow = oTable.Rows.Find(stKey)
            If oRow IsNot Nothing Then Return oRow
            For Each oRow In oTable.Rows
                Dim stClass As String = oRow(C_COLUMN_PLUGIN_CLASS).ToString
                If String.Equals(stClass, stKey, StringComparison.OrdinalIgnoreCase) OrElse stKey.StartsWith(oRow(C_COLUMN_PLUGIN_MENU_0).ToString & ".", StringComparison.OrdinalIgnoreCase) Then Return oRow
            Next
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>
    ''' The plug-in object of a key (see Get_PluginRow), made once and kept in its row when bCreate; Nothing
    ''' when no plug-in has that key, or when it is not made yet and bCreate is False.
    ''' </summary>
    Public Function Get_Plugin(ByVal stKey As String, Optional ByVal bCreate As Boolean = True) As PluginUIInterface.IPlugin
        Dim oRow As DataRow = Get_PluginRow(stKey)
        If oRow Is Nothing Then Return Nothing
        SyncLock oLock_T_Plugin
            If IsDBNull(oRow(C_COLUMN_PLUGIN_OBJECT)) OrElse oRow(C_COLUMN_PLUGIN_OBJECT) Is Nothing Then
                If Not bCreate Then Return Nothing
                Dim oAssembly As Assembly = Get_AssemblyLoaded(oRow(C_COLUMN_PLUGIN_MENU_0).ToString)
                If oAssembly Is Nothing Then oAssembly = Assembly.LoadFrom(oRow(C_COLUMN_PLUGIN_PATH).ToString)
                oRow(C_COLUMN_PLUGIN_OBJECT) = Activator.CreateInstance(oAssembly.GetType(oRow(C_COLUMN_PLUGIN_CLASS).ToString, True))
            End If
            Return CType(oRow(C_COLUMN_PLUGIN_OBJECT), PluginUIInterface.IPlugin)
        End SyncLock
    End Function

    ''' <summary>The name of a plug-in as shown (its text, else its key).</summary>
    Public Function Get_PluginNameDisplay(ByVal stKey As String) As String
        Dim oRow As DataRow = Get_PluginRow(stKey)
        Dim stRM As String = If(oRow Is Nothing, stKey, oRow(C_COLUMN_PLUGIN_NAME_RM_1).ToString)
        Dim stText As String = oRM.GetString(stRM)
        Return If(String.IsNullOrEmpty(stText), stRM, stText)
    End Function

    ''' <summary>The parameters of what a plug-in shows now (its selection), to come back to it.</summary>
    Public Function Get_PluginMainParameters(ByVal stKey As String) As String
        Dim oPluginMain As PluginUIInterface.IPlugin = Get_Plugin(stKey, False)
        If oPluginMain Is Nothing Then Return String.Empty
        Return oPluginMain.ReturnParametersSelected()
    End Function

#End Region

#Region "Main window"

    ''' <summary>
    ''' Shows the plug-in stKey in the main window's plug-in panel, with stParameters when given: the plug-in that
    ''' leaves keeps its parameters (bSaveParametersByLeaving), the history gets the new one and the select panel
    ''' the select plug-ins that it asks for (the tool bar's path, F_Main.Build_Selector, reads the plug-in table under
    ''' hidden names, so it is not called here).
    ''' </summary>
    Public Sub Select_PluginMain(ByVal stKey As String, Optional ByVal bSaveParametersByLeaving As Boolean = True, Optional ByVal stParameters As String = Nothing)
        Dim oPluginMain As PluginUIInterface.IPlugin = Get_Plugin(stKey, True)
        If oPluginMain Is Nothing Then Return
        Dim stName As String = Get_PluginRow(stKey)(C_COLUMN_PLUGIN_MENU_0).ToString

        If bSaveParametersByLeaving AndAlso stPluginMainSelected <> String.Empty Then Run_Host("F_Main_HistoryUpdate", stPluginMainSelected, True)

        Dim oPanel As Panel = TryCast(Run_Host("F_Main_Panel_MainPlugin_Return"), Panel)
        Dim oForm As Form = oPluginMain.ReturnPlugin()
        If oPanel IsNot Nothing AndAlso oForm IsNot Nothing Then
            oPanel.SuspendLayout()
            For Each oControl As Control In oPanel.Controls
                If oControl IsNot oForm Then oControl.Hide()
            Next
            If oForm.Parent IsNot oPanel Then
                oForm.TopLevel = False
                oForm.FormBorderStyle = FormBorderStyle.None
                oForm.Dock = DockStyle.Fill
                oPanel.Controls.Add(oForm)
            End If
            oForm.Show()
            oForm.BringToFront()
            oPanel.ResumeLayout()
        End If
        stPluginMainSelected = stName
        If stParameters IsNot Nothing Then oPluginMain.ApplyParameters(stParameters)

        Show_PluginSelect(oPluginMain.ReturnPluginSelectToShow())
        Run_Host("F_Main_HistoryUpdate", stName, False)
        Run_Host("F_Main_TSStatusLoad", stName)
    End Sub

    ''' <summary>Shows in the select panel of the main window the select plug-ins listed in stList ("key;key").</summary>
    Public Sub Show_PluginSelect(ByVal stList As String)
        Dim oTLP As TableLayoutPanel = TryCast(Run_Host("F_Main_TLP_Select_Return"), TableLayoutPanel)
        If oTLP Is Nothing Then Return
        oTLP.SuspendLayout()
        For Each oControl As Control In oTLP.Controls
            oControl.Hide()
        Next
        Dim iRow As Integer = 0
        For Each stKey As String In If(stList, String.Empty).Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim oSelect As PluginUIInterface.IPlugin = Get_Plugin(stKey.Trim, True)
            If oSelect Is Nothing Then Continue For
            Dim oForm As Form = oSelect.ReturnPlugin()
            If oForm Is Nothing Then Continue For
            If oForm.Parent IsNot oTLP Then
                oForm.TopLevel = False
                oForm.FormBorderStyle = FormBorderStyle.None
                oForm.Dock = DockStyle.Fill
                oTLP.Controls.Add(oForm)
            End If
            If oTLP.RowCount < iRow + 1 Then oTLP.RowCount = iRow + 1
            oTLP.SetRow(oForm, iRow)
            oForm.Show()
            iRow += 1
        Next
        oTLP.Visible = iRow > 0
        oTLP.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Asks every plug-in made so far to load its data again (LoadDataAll), except stExcept and the select
    ''' plug-ins: they are the filters of the others, and keep what the user ticked.
    ''' </summary>
    Public Sub Update_PluginData(Optional ByVal oRefreshType As RefreshType = RefreshType.All, Optional ByVal stExcept As String = "")
        For Each oPluginItem As PluginUIInterface.IPlugin In Get_PluginsCreated(stExcept, False)
            oPluginItem.LoadDataAll(CInt(oRefreshType))
        Next
    End Sub

    ''' <summary>Forgets every plug-in object (after a change of database or holder): they are made again when asked.</summary>
    Public Sub Update_PluginReset()
        SyncLock oLock_T_Plugin
            For Each oRow As DataRow In Get_PluginTable().Rows
                oRow(C_COLUMN_PLUGIN_OBJECT) = DBNull.Value
            Next
        End SyncLock
        stPluginMainSelected = String.Empty
    End Sub

    ''' <summary>
    ''' After a change of the database tables stTables (";"-separated) by the plug-in that made it: every other
    ''' plug-in made so far that uses one of them (ReturnTablesBddAssociated) loads its data again.
    ''' </summary>
    Public Sub Update_PluginTables(ByVal stTables As String, Optional ByVal bReload As Boolean = True, Optional ByVal oMode As MultiOrSingleMode = MultiOrSingleMode.Single)
        Dim astTables As String() = If(stTables, String.Empty).Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
        For Each oPluginItem As PluginUIInterface.IPlugin In Get_PluginsCreated(String.Empty)
            Dim stUsed As String = oPluginItem.ReturnTablesBddAssociated()
            If String.IsNullOrEmpty(stUsed) Then Continue For
            For Each stTable As String In astTables
                If Ctrl_IfListsJoined(stTable, stUsed, ";") Then
                    If bReload Then oPluginItem.LoadDataAll(CInt(RefreshType.All))
                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>A plug-in has finished loading its data: the status bar shows its state.</summary>
    Public Sub Update_PluginDone(ByVal stKey As String)
        Run_Host("F_Main_TSStatusLoad", stKey)
    End Sub

    ''' <summary>Opens (bExpand) or closes the select panel of the main window.</summary>
    Public Sub Expand_PluginSelect(ByVal stKey As String, ByVal bExpand As Boolean)
        Dim oSplit As SplitContainer = TryCast(Run_Host("F_Main_Split_SelectMain_Return"), SplitContainer)
        If oSplit IsNot Nothing Then oSplit.Panel1Collapsed = Not bExpand
    End Sub

    ''' <summary>Gives a select plug-in's split panel its colour.</summary>
    Public Sub Color_PluginSelect(ByVal oSplit As SplitContainer, ByVal oColor As Color)
        oSplit.BackColor = oColor
        oSplit.Panel1.BackColor = oColor
    End Sub

    Private Function Get_PluginsCreated(ByVal stExcept As String, Optional ByVal bWithSelect As Boolean = True) As List(Of PluginUIInterface.IPlugin)
        Dim oList As New List(Of PluginUIInterface.IPlugin)
        SyncLock oLock_T_Plugin
            For Each oRow As DataRow In Get_PluginTable().Rows
                If IsDBNull(oRow(C_COLUMN_PLUGIN_OBJECT)) OrElse oRow(C_COLUMN_PLUGIN_OBJECT) Is Nothing Then Continue For
                If Not bWithSelect AndAlso CInt(oRow(C_COLUMN_PLUGIN_TYPE)) = GesFineClass.eGesFineClass.ePluginType.Select Then Continue For
                If String.Equals(oRow(C_COLUMN_PLUGIN_MENU_0).ToString, stExcept, StringComparison.OrdinalIgnoreCase) Then Continue For
                oList.Add(CType(oRow(C_COLUMN_PLUGIN_OBJECT), PluginUIInterface.IPlugin))
            Next
        End SyncLock
        Return oList
    End Function

    ''' <summary>Calls a member of the main program's ForPlugin; Nothing when no main program runs.</summary>
    Private Function Run_Host(ByVal stMethod As String, ParamArray aoArgs() As Object) As Object
        Dim oHost As Assembly = Get_AssemblyLoaded(Path.GetFileNameWithoutExtension(GFExeName))
        If oHost Is Nothing Then Return Nothing
        Dim oType As Type = oHost.GetType(GFForPluginClass)
        If oType Is Nothing Then Return Nothing
        Return NewLateBinding.LateCall(Nothing, oType, stMethod, aoArgs, Nothing, Nothing, Nothing, False)
    End Function

#End Region

#Region "Static members of the plug-ins"

    ''' <summary>Calls the shared Sub stMethod of the class stClass of the DLL stPath (or of any loaded plug-in class of that name).</summary>
    Public Sub Run_SubStaticFromPlugin(ByVal stPath As String, ByVal stClass As String, ByVal stMethod As String, ParamArray aoArgs() As Object)
        Run_StaticFromPlugin(stPath, stClass, stMethod, aoArgs)
    End Sub

    ''' <summary>The result of the shared Function stMethod of the class stClass of the DLL stPath (see Run_SubStaticFromPlugin).</summary>
    Public Function Run_FunctionStaticFromPlugin(ByVal stPath As String, ByVal stClass As String, ByVal stMethod As String, ParamArray aoArgs() As Object) As Object
        Return Run_StaticFromPlugin(stPath, stClass, stMethod, aoArgs)
    End Function

    ''' <summary>A plug-in that is not installed (no such DLL, class or member) is not called: the result is Nothing.</summary>
    Private Function Run_StaticFromPlugin(ByVal stPath As String, ByVal stClass As String, ByVal stMethod As String, ByVal aoArgs() As Object) As Object
        Dim oType As Type = Get_TypeFromPlugin(stPath, stClass)
        If oType Is Nothing OrElse oType.GetMember(stMethod, BindingFlags.Public Or BindingFlags.Static Or BindingFlags.IgnoreCase).Length = 0 Then Return Nothing
        Return NewLateBinding.LateCall(Nothing, oType, stMethod, If(aoArgs, New Object() {}), Nothing, Nothing, Nothing, False)
    End Function

    ''' <summary>A class by its full or short name, in the DLL stPath (tried also with .dll and .exe), else in the loaded assemblies and the run folder's plug-ins.</summary>
    Public Function Get_TypeFromPlugin(ByVal stPath As String, ByVal stClass As String) As Type
        Dim oAssemblies As New List(Of Assembly)
        Dim stName As String = Path.GetFileName(If(stPath, String.Empty))
        For Each stFile As String In New String() {stPath, stPath & ".dll", stPath & ".exe"}
            If Not String.IsNullOrEmpty(stPath) AndAlso File.Exists(stFile) Then
                Dim oAssembly As Assembly = Get_AssemblyLoaded(AssemblyName.GetAssemblyName(stFile).Name)
                oAssemblies.Add(If(oAssembly, Assembly.LoadFrom(stFile)))
                Exit For
            End If
        Next
        If oAssemblies.Count = 0 Then
            Get_PluginTable()
            If Get_PluginTable().Rows.Count = 0 Then Load_PluginTable()
            oAssemblies.AddRange(AppDomain.CurrentDomain.GetAssemblies())
        End If
        For Each oAssembly As Assembly In oAssemblies
            Dim oType As Type = oAssembly.GetType(stClass, False, True)
            If oType IsNot Nothing Then Return oType
        Next
        For Each oAssembly As Assembly In oAssemblies
            If oAssembly.IsDynamic Then Continue For
            For Each oType As Type In Get_Types(oAssembly)
                If String.Equals(oType.Name, stClass, StringComparison.OrdinalIgnoreCase) OrElse oType.FullName.EndsWith("." & stClass, StringComparison.OrdinalIgnoreCase) Then Return oType
            Next
        Next
        Return Nothing
    End Function

#End Region

End Module
