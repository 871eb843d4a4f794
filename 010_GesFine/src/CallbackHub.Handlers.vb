Imports System.IO
Imports GesFineBdd

' The routines CallbackHub's delegates run (closing, holder change, the language and currency of the
' plug-ins) and the lookups of the open windows and of the files beside the database.
Partial Public Module CallbackHub

    ''' <summary>
    ''' Puts the main window back to its state before any plug-in was shown (run when it closes and before
    ''' another database or holder is opened): the other windows are closed, the plug-in forms leave the
    ''' main window, every plug-in is forgotten and the history is emptied.
    ''' </summary>
    Private Sub InitFromInit()
        InitFromSpash()
        For Each oForm As Form In GetAllFormOpen()
            If oForm IsNot SharedContext.MainForm AndAlso Not TypeOf oForm Is GesFine.F_Login Then oForm.Close()
        Next
        If SharedContext.MainForm IsNot Nothing Then
            With SharedContext.MainForm
                For Each oPanel As Control In New Control() {.ContentPanel, .SelectLayoutPanel}
                    For Each oControl As Control In New ArrayList(oPanel.Controls)
                        If TypeOf oControl Is Form Then oPanel.Controls.Remove(oControl)
                    Next
                Next
            End With
        End If
        BddMod.Update_PluginReset()
        ItemRegistry.Items.Clear()
        ItemRegistry.HistoryCurrent = String.Empty
    End Sub

    ''' <summary>Closes the windows that belong to the holder shown (each plug-in names them: ReturnNamesOfFormsDependingHolder).</summary>
    Private Sub InitFromSpash()
        Dim oNames As New List(Of String)
        SyncLock BddMod.oLock_T_Plugin
            For Each oRow As DataRow In BddMod.Get_PluginTable().Rows
                Dim oPlugin As PluginUIInterface.IPlugin = TryCast(If(IsDBNull(oRow(BddMod.C_COLUMN_PLUGIN_OBJECT)), Nothing, oRow(BddMod.C_COLUMN_PLUGIN_OBJECT)), PluginUIInterface.IPlugin)
                If oPlugin IsNot Nothing Then oNames.AddRange(If(oPlugin.ReturnNamesOfFormsDependingHolder(), String.Empty).Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries))
            Next
        End SyncLock
        For Each oForm As Form In GetAllFormOpen()
            If oNames.Contains(oForm.Name) Then oForm.Close()
        Next
    End Sub

    ''' <summary>The language (culture name) and the default currency the plug-ins work in.</summary>
    Private Sub LoadReportFromAssay(ByRef pFileName As String, ByRef pReportType As String, ByVal pSilent As Boolean)
        pFileName = Threading.Thread.CurrentThread.CurrentUICulture.Name
        pReportType = ItemRegistry.Get_CurrencyDefault()
    End Sub

#Region "Open windows"

    ''' <summary>Every window of the program that is open.</summary>
    Public Function GetAllFormOpen() As Form()
        Dim oForms As New List(Of Form)
        For Each oForm As Form In Application.OpenForms
            oForms.Add(oForm)
        Next
        Return oForms.ToArray()
    End Function

    ''' <summary>The handle of the open window named stFormName; IntPtr.Zero when none is open.</summary>
    Public Function Ctrl_IfFormOpen(ByVal stFormName As String) As IntPtr
        For Each oForm As Form In GetAllFormOpen()
            If oForm.Name = stFormName AndAlso Not oForm.IsDisposed Then Return oForm.Handle
        Next
        Return IntPtr.Zero
    End Function

    ''' <summary>The open window of a handle; Nothing when none.</summary>
    Public Function Ctrl_IfFormOpen(ByVal oHandle As IntPtr) As Form
        Return TryCast(Control.FromHandle(oHandle), Form)
    End Function

    Public Function GetHandleForm(ByVal stFormName As String) As IntPtr
        Return Ctrl_IfFormOpen(stFormName)
    End Function

    Public Function GetFormFromHwnd(ByVal oHandle As IntPtr) As Form
        Return Ctrl_IfFormOpen(oHandle)
    End Function

    ''' <summary>Keeps a window inside the screen it is on.</summary>
    Public Sub AdjustForm(ByVal oForm As Form)
        Dim oArea As Rectangle = Screen.FromControl(oForm).WorkingArea
        oForm.Width = Math.Min(oForm.Width, oArea.Width)
        oForm.Height = Math.Min(oForm.Height, oArea.Height)
        oForm.Left = Math.Max(oArea.Left, Math.Min(oForm.Left, oArea.Right - oForm.Width))
        oForm.Top = Math.Max(oArea.Top, Math.Min(oForm.Top, oArea.Bottom - oForm.Height))
    End Sub

    ''' <summary>A window may not grow beyond the screen it is on.</summary>
    Public Sub SetSetupMaxWindowSize(ByVal oForm As Form)
        oForm.MaximumSize = Screen.FromControl(oForm).WorkingArea.Size
    End Sub

    ''' <summary>The help file of the program (beside it).</summary>
    Public Function GetHelpNamespace() As String
        Return Path.Combine(Application.StartupPath, "GesFine.chm")
    End Function

#End Region

#Region "Files beside the database"

    ''' <summary>
    ''' The stamps of the backups of the database in a folder: for each file named like the database with
    ''' "_" and a stamp before its extension (GesFine_20240131.db), the stamp.
    ''' </summary>
    Public Function GetFileArrayList(ByVal stFolder As String) As ArrayList
        Dim oStamps As New ArrayList
        If Not Directory.Exists(stFolder) Then Return oStamps
        Dim stBase As String = Path.GetFileNameWithoutExtension(BddMod.NomFicDb) & "_"
        Dim stExtension As String = Path.GetExtension(BddMod.NomFicDb)
        For Each stFile As String In Directory.GetFiles(stFolder, stBase & "*" & stExtension)
            Dim stName As String = Path.GetFileName(stFile)
            oStamps.Add(stName.Substring(stBase.Length, stName.Length - stBase.Length - stExtension.Length))
        Next
        oStamps.Sort()
        Return oStamps
    End Function

    ''' <summary>The numbers (stamps) of the backup files of a folder (GetFileArrayList).</summary>
    Public Function GetBackupFileNumbers(ByVal stFolder As String) As ArrayList
        Return GetFileArrayList(stFolder)
    End Function

    ''' <summary>The colours of F_Color (its keys) and the member of GesFineColor each one sets, as F_Color.Load_Data pairs them.</summary>
    Private ReadOnly ColorKeyMembers As New Dictionary(Of String, String) From {
        {"c_No Use 1 Title", "ColorTextTitle"}, {"c_No Use 21 Separator - Empty Row", "ColorBackDark"}, {"c_No Use 2 Title Selected", "ColorTextTitleSelect"},
        {"c_No Use 3 Line", "ColorText"}, {"c_No Use 20 Line Readonly", "ColorBack"}, {"c_No Use 4 Line Selected", "ColorTextSelect"},
        {"c_No Use 5 Line Debit", "ColorTextDebit"}, {"c_No Use 6 Line Credit", "ColorTextCredit"}, {"c_No Use 7 Line Negative", "ColorTextValue"},
        {"c_No Use 8 Group Negative Selected", "ColorTextValueDark"}, {"c_No Use 9 Line Zero", "ColorTextZero"}, {"c_No Use 10 Line Alert", "ColorTextAlert"},
        {"c_No Use 11 Line Control", "ColorTextControl"}, {"c_No Use 12 Link", "ColorLink"}, {"c_No Use 13 Link Visited", "ColorLinkVisited"},
        {"c_No Use 14 Link Active", "ColorLinkActive"}, {"c_No Use 22 Holder Header", "ColorBackHolder"}, {"c_No Use 23 Account Header", "ColorBackAccount"},
        {"c_No Use 24 ThirdParty Header", "ColorBackThirdParty"}, {"c_No Use 25 Categorie Header", "ColorBackCategory"}, {"c_No Use 26 Marker Header", "ColorBackMarker"},
        {"c_No Use 27 Security Header", "ColorBackSecurity"}, {"c_No Use 28 Classification Header", "ColorBackClassification"}, {"c_No Use 29 Currency Header", "ColorBackCurrency"},
        {"c_No Use 30 Loan Header", "ColorBackLoan"}, {"c_No Use 31 Alert Header", "ColorBackAlert"}, {"c_No Use 32 EventNote Header", "ColorBackEventNote"},
        {"c_No Use 33 Bookmark Header", "ColorBackBookmark"}, {"c_No Use 34 Flash Header", "ColorBackFlash"}, {"c_No Use 35 RowAlter", "ColorBackAlterRow"},
        {"c_No Use 36 DGV Readonly", "ColorBackRowReadOnly"}, {"c_No Use 37 DGV Write", "ColorBackRowWrite"}, {"c_No Use 38 ReadOnly 2", "ColorBackReadOnly2"},
        {"c_No Use 39 ReadOnly 3", "ColorBackReadOnly3"}, {"c_No Use 40 ReadOnly 4", "ColorBackReadOnly4"}, {"c_No Use 50 Graph Reticule", "ColorGraphReticule"},
        {"c_No Use 51 Graph Reticule Text", "ColorGraphTextReticule"}, {"c_No Use 55 Graph Back", "ColorGraphBack"}, {"c_No Use 56 Graph Text", "ColorGraphText"},
        {"c_No Use 57 Graph Back Chart", "ColorGraphBackChart"}, {"c_No Use 58 Graph Axis", "ColorGraphAxis"}, {"c_No Use 59 Graph Grid", "ColorGraphGrid"},
        {"c_No Use 60 Graph Line Value", "ColorGraphLineValue"}, {"c_No Use 61 Graph Line Select", "ColorGraphLineSelect"}, {"c_No Use 62 Graph Line Indicator 1", "ColorGraphIndicator1"},
        {"c_No Use 63 Graph Line Indicator 2", "ColorGraphIndicator2"}, {"c_No Use 64 Graph Line Indicator 3", "ColorGraphIndicator3"}, {"c_No Use 65 Graph Line Indicator 4", "ColorGraphIndicator4"},
        {"c_No Use 66 Graph Line Indicator 5", "ColorGraphIndicator5"}, {"c_No Use 67 Graph Line Indicator 6", "ColorGraphIndicator6"}, {"c_No Use 68 Graph Line Indicator Signal", "ColorGraphIndicatorSignal"},
        {"c_No Use 69 Graph Line Indicator Main", "ColorGraphIndicatorMain"}, {"c_No Use 70 Graph Bar Debit", "ColorGraphBarDebit1"}, {"c_No Use 71 Graph Bar Debit 2", "ColorGraphBarDebit2"},
        {"c_No Use 72 Graph Bar Credit 1", "ColorGraphBarCredit1"}, {"c_No Use 73 Graph Bar Credit 2", "ColorGraphBarCredit2"}, {"c_No Use 74 Graph Bar Balance 1", "ColorGraphBarBalance1"},
        {"c_No Use 75 Graph Bar Balance 2", "ColorGraphBarBalance2"}
    }

    ''' <summary>Writes F_Color's list of colours (key -> ARGB value) to an XML file.</summary>
    Public Sub SerializeSortedList(ByVal stPathFile As String, ByVal oSortedList As SortedList)
        Dim oRoot As New XElement("Colors")
        For Each oEntry As DictionaryEntry In oSortedList
            Dim iArgb As Integer = If(TypeOf oEntry.Value Is Color, CType(oEntry.Value, Color).ToArgb(), CInt(oEntry.Value))
            oRoot.Add(New XElement("Color", New XAttribute("Key", oEntry.Key.ToString), New XAttribute("Argb", iArgb)))
        Next
        oRoot.Save(stPathFile)
    End Sub

    ''' <summary>
    ''' Reads a colour file written by SerializeSortedList: the colours are given to the program (the GesFineColor
    ''' member of each key) when bApply, otherwise added to oSortedList as ARGB values. A missing file changes nothing.
    ''' </summary>
    Public Sub SerializeSortedList(ByVal stPathFile As String, ByVal bApply As Boolean, ByVal oSortedList As SortedList)
        If Not File.Exists(stPathFile) Then Return
        For Each oElement As XElement In XElement.Load(stPathFile).Elements("Color")
            Dim stKey As String = oElement.Attribute("Key").Value
            Dim iArgb As Integer = CInt(oElement.Attribute("Argb").Value)
            If bApply Then
                Dim stMember As String = Nothing
                If ColorKeyMembers.TryGetValue(stKey, stMember) Then GetType(GesFineColor).GetField(stMember).SetValue(Nothing, Color.FromArgb(iArgb))
            ElseIf oSortedList IsNot Nothing Then
                oSortedList(stKey) = iArgb
            End If
        Next
    End Sub

#End Region

#Region "Tables read at login"

    ''' <summary>The tables of the chronology of codes and of analyses, and of the future expenses and incomes, when the database has them.</summary>
    Public Sub Set_CodeChronTable()
        Load_TableIfInDatabase("CodeChron")
    End Sub

    Public Sub Set_AnalysisChronologyTable()
        Load_TableIfInDatabase("AnalChron")
    End Sub

    Public Sub Set_FutureExpenseIncome()
        Load_TableIfInDatabase("FutureExpenseIncome")
    End Sub

    Private Sub Load_TableIfInDatabase(ByVal stTable As String)
        Dim oParameters As New ParametersSQL
        oParameters.Add("@name", stTable)
        BddMod.LoadTableBddInTableDts("TablesFound", "SELECT name FROM sqlite_master WHERE type='table' AND name=@name", BddMod.oConnection, BddMod.oDataSetMain, oParameters)
        If BddMod.oDataSetMain.Tables("TablesFound").Rows.Count > 0 Then BddMod.LoadTableBddInTableDts(stTable, "SELECT * FROM [" & stTable & "]", BddMod.oConnection, BddMod.oDataSetMain, Nothing)
        BddMod.oDataSetMain.Tables.Remove("TablesFound")
    End Sub

#End Region

End Module
