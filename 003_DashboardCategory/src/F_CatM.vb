' Shows a dashboard widget that charts, as horizontal bars, up to eight of the most negative
' non-archived transactions and sub-transactions of one category, for a chosen holder, account and
' period. Three toolbar combos drive it. The account combo stores its choice per holder in an XML
' setting and redraws, while the year and month combos redraw with the account already stored. The
' parameterless Get_CategoryGraph fills the combos, restores the stored selection and then hands
' off to the two-argument overload, which queries the data, rebuilds the ZedGraph pane and resizes
' the host containers. The shared bGlobalInProgress flag silences the combo handlers while the
' code sets indexes itself, and bLoadingGesFine blocks them during loading.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports ZedGraph

''' <summary>
''' The form sits inside a dashboard container: each graph build sets its Parent's height from the
''' result and, when the Parent's own parent is a FlowLayoutPanel, asks a plugin routine to adjust
''' that panel.
''' </summary>
Public Class F_CatM

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "Handlers"

    ''' <summary>
    ''' Hooks the toolbar and graph events only while the form is not yet created, so a later call
    ''' adds no duplicate handlers.
    ''' </summary>
    Public Sub Handler_F_CatM()
        Try
            If Not Me.Created Then
                ' Account changes go through the handler that also records the choice per holder,
                ' while year and month changes only redraw with the account already recorded.
                AddHandler TSC_AccountCat.SelectedIndexChanged, AddressOf Get_CategoryGraph
                AddHandler TSC_YearCat.SelectedIndexChanged, AddressOf Get_CategoryGraphWithoutParameters
                AddHandler TSC_MonthCat.SelectedIndexChanged, AddressOf Get_CategoryGraphWithoutParameters
                ' Keeps the pane rectangle equal to the control size when the control resizes.
                AddHandler Graph_Cat.Resize, AddressOf Resize_Graph
                AddHandler Graph_Cat.ContextMenuBuilder, AddressOf Graph_ContextMenuBuilder
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Translate"

    Public Delegate Sub Translate_F_CatMDelegateHandler(ByVal oF_CatM As F_CatM)
    ''' <summary>
    ''' Delegate instance wrapping Translate_F_CatM; the Sub delegate signature drops the Boolean
    ''' result.
    ''' </summary>
    Public Translate_F_CatMDelegate As New Translate_F_CatMDelegateHandler(AddressOf Translate_F_CatM)
    ''' <summary>
    ''' Sets localised texts and tooltips on the given form from oRM. Any failure returns False
    ''' instead of raising, and texts set before the failure stay in place.
    ''' </summary>
    Public Function Translate_F_CatM(ByVal oF_CatM As F_CatM) As Boolean
        Try
            With oF_CatM
                'set text
                .L_Cat.Text = oRM.GetString("msgM")
                .TSL_Account.Text = oRM.GetString("msg_Title_EntityAccountHolder") & SpaceEx(1) & ":"
                .TSL_Period.Text = oRM.GetString("msgh")
                .TSC_YearCat.ToolTipText = oRM.GetString("msgA")
                .TSC_MonthCat.ToolTipText = oRM.GetString("msg_M")
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Presentation"

    Public Delegate Sub Presentation_F_CatMDelegateHandler(ByVal oF_CatM As F_CatM)
    ''' <summary>
    ''' Delegate instance wrapping Presentation_F_CatM; as with the translate delegate, the Boolean
    ''' result is dropped.
    ''' </summary>
    Public Presentation_F_CatMDelegate As New Presentation_F_CatMDelegateHandler(AddressOf Presentation_F_CatM)
    ''' <summary>
    ''' Applies the current font and colours to the given form and returns False on any exception. A
    ''' pane is restyled only when the form already has a handle and exactly one pane exists.
    ''' </summary>
    Public Function Presentation_F_CatM(ByVal oF_CatM As F_CatM) As Boolean
        Try
            'set font and background and fore color
            oF_CatM.Font = oFontMain
            Set_ScalePanel(oF_CatM, oF_CatM.Controls, Nothing)
            oF_CatM.L_Cat.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, Drawing.FontStyle.Bold))

            'color
            oF_CatM.Panel_Cat.BackColor = GesFineColor.ColorBackCategory
            oF_CatM.L_Cat.ForeColor = GesFineColor.ColorTextTitle
            oF_CatM.TSL_Account.ForeColor = GesFineColor.ColorTextControl
            oF_CatM.TSL_Period.ForeColor = GesFineColor.ColorTextControl

            'MasterPane
            'GraphPane
            If oF_CatM.IsHandleCreated Then
                ' The pane is created by the two-argument Get_CategoryGraph, which styles it
                ' itself, so this branch only re-applies the current colours and font sizes to the
                ' pane already on screen.
                If oF_CatM.Graph_Cat.MasterPane.PaneList.Count = 1 Then
                    Set_GraphPane(oF_CatM.Graph_Cat.MasterPane.PaneList(0))
                    oF_CatM.Graph_Cat.Invalidate()
                End If
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shared styling for a pane, used both by the presentation refresh and by every graph build,
    ''' so the look stays the same after either path. Axis label size is the main font height minus
    ''' 2, e.g. a font height of 15 gives size 13.
    ''' </summary>
    Private Sub Set_GraphPane(ByVal oGraphPane As GraphPane)
        Try
            With oGraphPane
                .Fill.Color = GesFineColor.ColorBack
                .Chart.Fill.Type = FillType.Solid
                .Chart.Fill.Color = GesFineColor.ColorBack
                .Chart.Border.Color = Color.Gray
                'Axis
                With .YAxis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = Color.Gray
                    .MinorTic.Color = Color.Gray
                End With
                With .Y2Axis
                    ' The right-hand axis carries the amount labels and takes the debit text
                    ' colour.
                    .Scale.FontSpec.FontColor = GesFineColor.ColorTextDebit
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .MajorGrid.Color = GesFineColor.ColorGraphGrid
                    .MajorTic.Color = Color.Gray
                    .MinorTic.Color = Color.Gray
                End With
                .XAxis.Scale.FontSpec.Size = oFontMain.Height - 2
            End With
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Graph"

    ''' <summary>
    ''' Resizes the single pane to fill the control.
    ''' </summary>
    Private Sub Resize_Graph(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' PaneList(0) throws on an empty list; the exception is caught and shown. Every graph
            ' build adds exactly one pane before this can matter.
            Dim oGraphPane As ZedGraph.GraphPane = Me.Graph_Cat.MasterPane.PaneList(0)
            Dim oRectProp As New Rectangle(0, 0, Me.Graph_Cat.Width, Me.Graph_Cat.Height)
            oGraphPane.Rect = oRectProp
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Graph_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As System.Windows.Forms.ContextMenuStrip, ByVal mousePt As System.Drawing.Point, ByVal state As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        ' Builds the graph's right-click menu from the shared graph-menu icons under the
        ' "Graph_Category" key.
        Graph_ContextMenu(menuStrip, oIcon.ImageList_graphmenu, "Graph_Category")
    End Sub

    ''' <summary>
    ''' Account combo handler: maps the selected index to an account id, records it for the current
    ''' holder and redraws. It does nothing during loading or while the code itself is changing
    ''' combo values.
    ''' </summary>
    Private Sub Get_CategoryGraph(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bLoadingGesFine = False AndAlso bGlobalInProgress = False Then
                ' The current holder id comes from a static function in the holder plugin DLL.
                Dim iIdHolderDefault As Integer = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, HOLDER_DLL), HOLDER_CLASS, HOLDER_SELECTED, Nothing)
                Dim iIdAccountDefault As Integer = 0
                ' Index 0 is the blank entry, 1 is "current holder" and 2 onward are the
                ' individual accounts, in the order the parameterless Get_CategoryGraph added
                ' them.
                Select Case Me.TSC_AccountCat.SelectedIndex
                    Case 1
                        ' -1 means every active account of the holder; the two-argument overload
                        ' turns it into an F_Active filter.
                        Set_IdAccountIdHolderToRegistry(iIdHolderDefault, -1)
                        Get_CategoryGraph(iIdHolderDefault, -1)
                    Case Is > 1
                        Dim oTree As System.Windows.Forms.TreeNodeCollection = CType(CType(GesFineBdd.BddMod.Get_Plugin("Account_Holder", True), PluginUIInterface.IPlugin).ReturnAllItems, System.Windows.Forms.TreeNodeCollection)
                        Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        ' The displayed name is encrypted with the same key pair used elsewhere
                        ' and then looked up to get the account id.
                        iIdAccountDefault = Get_IdAccountBdd(oEncryptData.EncryptData(Me.TSC_AccountCat.SelectedItem.ToString))
                        Set_IdAccountIdHolderToRegistry(iIdHolderDefault, iIdAccountDefault)
                        ' Reads the id back from the setting just written, so the graph uses
                        ' whatever the setting now holds for this holder.
                        Get_CategoryGraph(iIdHolderDefault, Get_IdAccountFromRegistry(iIdHolderDefault))
                    Case Else
                        ' Blank or no selection stores 0, which draws the empty, collapsed widget.
                        Set_IdAccountIdHolderToRegistry(iIdHolderDefault, 0)
                        Get_CategoryGraph(iIdHolderDefault, 0)
                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Parses the "CategoryGraph" setting, held as "holder;account" pairs joined by "|", and
    ''' returns the account of the first pair for this holder. Example: "3;12|5;-1" with holder 5
    ''' returns -1, and holder 7 returns 0.
    ''' </summary>
    Public Function Get_IdAccountFromRegistry(ByVal iIdHolderDefault As Integer) As Integer
        Try
            'read value from the registry
            Dim stValueSplit1 As String = GetXml_KeyString(XmlDocReference, "AccountHolderActive", "CategoryGraph")
            Dim stValueSplit2() As String = stValueSplit1.Split("|"c)
            Dim stValueSplit3() As String
            For I As Integer = 0 To stValueSplit2.Length - 1
                stValueSplit3 = stValueSplit2(I).Split(";"c)
                ' Split always yields at least one element, so reading index 0 ahead of the length
                ' check cannot fail; pairs with a non-integer account are skipped.
                If stValueSplit3(0) = iIdHolderDefault.ToString AndAlso _
                    stValueSplit3.Length = 2 AndAlso _
                    IsIntegerEx(stValueSplit3(1)) Then
                    Return CInt(stValueSplit3(1))
                End If
            Next
            ' 0 covers an empty setting and a holder with no valid pair, which the callers treat
            ' as "no account".
            Return 0
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the setting so this holder maps to iIdAccount and keeps other holders' pairs in
    ''' their order. Example: "3;12|5;7" with (5,-1) becomes "3;12|5;-1", and with (9,4) becomes
    ''' "3;12|5;7|9;4".
    ''' </summary>
    Private Sub Set_IdAccountIdHolderToRegistry(ByVal iIdHolder As Integer, ByVal iIdAccount As Integer)
        Try
            'read value from the registry
            Dim stValueSplit1 As String = GetXml_KeyString(XmlDocReference, "AccountHolderActive", "CategoryGraph")
            Dim stValueSplit2() As String = stValueSplit1.Split("|"c)
            Dim stValueSplit3() As String
            Dim bValueExist As Boolean = False
            Dim stValue As String = String.Empty
            'search if it exists already the value to change else if iIdaccountDefault is there it exist but not the same
            For I As Integer = 0 To stValueSplit2.Length - 1
                stValueSplit3 = stValueSplit2(I).Split(";"c)
                ' Entries that are not exactly two parts are dropped from the rewritten value.
                If stValueSplit3.Length = 2 Then
                    ' Every pair for this holder gets the new account, so duplicate pairs stay
                    ' duplicated, all with the same value.
                    If stValueSplit3(0) = iIdHolder.ToString Then    'iIdaccount exists and change it 
                        If stValue = String.Empty Then
                            stValue = stValueSplit3(0) & ";" & iIdAccount
                        Else
                            stValue = stValue & "|" & stValueSplit3(0) & ";" & iIdAccount
                        End If
                        bValueExist = True
                    Else 'add the existing value
                        If stValue = String.Empty Then
                            stValue = stValueSplit2(I)
                        Else
                            stValue = stValue & "|" & stValueSplit2(I)
                        End If
                    End If
                End If
            Next
            'the value does not exist
            If bValueExist = False Then
                ' No pair for this holder was found, so one is appended, or it becomes the whole
                ' value when nothing valid was kept.
                If stValue = String.Empty Then
                    stValue = iIdHolder & ";" & iIdAccount
                Else
                    stValue = stValue & "|" & iIdHolder & ";" & iIdAccount
                End If
            End If

            ' Writes the rebuilt string back to the same key and section it was read from.
            SetXml_KeyValue("AccountHolderActive", stValue, "CategoryGraph")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Year and month handler: redraws with the current holder and its recorded account, under the
    ''' same loading and in-progress guards as the account handler.
    ''' </summary>
    Private Sub Get_CategoryGraphWithoutParameters(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If bLoadingGesFine = False AndAlso bGlobalInProgress = False Then
                Dim iIdHolderDefault As Integer = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, HOLDER_DLL), HOLDER_CLASS, HOLDER_SELECTED, Nothing)
                Get_CategoryGraph(iIdHolderDefault, Get_IdAccountFromRegistry(iIdHolderDefault))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Full refresh: rebuilds the year, month and account combos, selects the recorded account
    ''' without firing the handlers, then draws. It skips the work while the form is disposing,
    ''' disposed or not yet created.
    ''' </summary>
    Private Sub Get_CategoryGraph()
        Try
            If Not Me.Disposing AndAlso _
                Not Me.IsDisposed AndAlso _
                Me.Created Then
                'default part
                'parameters
                Dim iI As Integer
                'year
                iI = Date.Today.Year
                Me.TSC_YearCat.Items.Clear()
                ' Adds the current year and the nine before it, newest first; the loop stops when
                ' iI reaches the current year minus 10.
                Do While iI <> Date.Today.Year - 10
                    Me.TSC_YearCat.Items.Add(iI)
                    iI -= 1
                Loop
                Set_ComboWidth(Me.TSC_YearCat.ComboBox, True)
                'month
                Me.TSC_MonthCat.Items.Clear()
                ' The empty first month item means the whole selected year.
                Me.TSC_MonthCat.Items.Add(String.Empty)     'for all year
                For iI = 1 To 12
                    Me.TSC_MonthCat.Items.Add(iI)
                Next
                Set_ComboWidth(Me.TSC_MonthCat.ComboBox, True)

                ' The flag makes the combo handlers ignore these programmatic index changes, so
                ' setting both combos does not trigger two redraws.
                bGlobalInProgress = True
                Me.TSC_YearCat.SelectedIndex = 0
                Me.TSC_MonthCat.SelectedIndex = 0
                bGlobalInProgress = False

                Dim oTree As System.Windows.Forms.TreeNodeCollection = CType(CType(GesFineBdd.BddMod.Get_Plugin("Account_Holder", True), PluginUIInterface.IPlugin).ReturnAllItems, System.Windows.Forms.TreeNodeCollection)

                'account holder and load graph
                Me.TSC_AccountCat.Items.Clear()
                Dim iIndex As Integer = -1
                Dim iIdHolderDefault As Integer = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, HOLDER_DLL), HOLDER_CLASS, HOLDER_SELECTED, Nothing)
                Dim iIdAccountDefault As Integer = Get_IdAccountFromRegistry(iIdHolderDefault)
                ' Account entries start at index 2 because the blank item and the "current holder"
                ' item come first.
                Dim I As Integer = 2
                'All income expenses and interest accounts
                Me.TSC_AccountCat.Items.Add(String.Empty)
                Me.TSC_AccountCat.Items.Add(oRM.GetString("msg_Current_Holder"))
                Dim oAccountHolderDefault As GesFineBdd.BddMod.AccountHolder
                For Each oXmlNodeHolder As System.Windows.Forms.TreeNode In oTree
                    For Each oXmlNodeAccount As System.Windows.Forms.TreeNode In oXmlNodeHolder.Nodes
                        ' Only checked account nodes whose Kind is not AccountHolder are listed.
                        ' The index of the one matching the recorded account is remembered for
                        ' selection.
                        oAccountHolderDefault = CType(oXmlNodeAccount.Tag, GesFineBdd.BddMod.AccountHolder)
                        'sub account not included
                        If oXmlNodeAccount.Checked AndAlso _
                            oAccountHolderDefault.Kind <> GesFineBdd.BddMod.AType.AccountHolder Then
                            Me.TSC_AccountCat.Items.Add(oAccountHolderDefault.stNameDecrypted)
                            If oAccountHolderDefault.iIdAccount = iIdAccountDefault Then
                                iIndex = I
                            End If
                            I += 1
                        End If
                    Next
                Next
                Set_ComboWidth(Me.TSC_AccountCat.ComboBox, True)
                ' A recorded -1 selects the "current holder" entry at index 1.
                If iIdAccountDefault = -1 Then
                    iIndex = 1
                End If
                bGlobalInProgress = True
                ' iIndex -1 leaves no account selected, when the recorded account is not in the
                ' list.
                Me.TSC_AccountCat.SelectedIndex = iIndex
                bGlobalInProgress = False
                ' An unlisted recorded account is drawn as 0, giving an empty graph, while the
                ' setting keeps its old value.
                If iIndex = -1 Then
                    iIdAccountDefault = 0
                End If
                Get_CategoryGraph(iIdHolderDefault, iIdAccountDefault)
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Delegate Sub Get_CategoryGraphDelegateHandler()
    ''' <summary>
    ''' Delegate instance bound by signature to the parameterless Get_CategoryGraph.
    ''' </summary>
    Public Get_CategoryGraphDelegate As New Get_CategoryGraphDelegateHandler(AddressOf Get_CategoryGraph)

    Public Delegate Sub Get_CategoryGraphWithoutParametersDelegateHandler(ByVal iIdHolderDefault As Integer, ByVal iIdAccountDefault As Integer)
    ''' <summary>
    ''' Despite its name, this instance binds by signature to the two-argument Get_CategoryGraph,
    ''' not to the event handler.
    ''' </summary>
    Public Get_CategoryGraphWithoutParametersDelegate As New Get_CategoryGraphWithoutParametersDelegateHandler(AddressOf Get_CategoryGraph)

    ''' <summary>
    ''' Draws the graph for the given holder and account from the current year and month combos. It
    ''' always replaces the pane list with one fresh pane, then either fills it and enlarges the
    ''' host or purges it and shrinks the host.
    ''' </summary>
    Private Sub Get_CategoryGraph(ByVal iIdHolderDefault As Integer, ByVal iIdAccountDefault As Integer)
        Try
            If Not Me.Disposing AndAlso _
                Not Me.IsDisposed AndAlso _
                Me.Created Then
                'default part
                'graph
                'MasterPane
                'set layout
                Me.Graph_Cat.MasterPane.PaneList.Clear()
                'GraphPane
                Dim oGraphPane As New GraphPane

                ' Replacing rather than reusing the pane keeps exactly one pane, which
                ' Resize_Graph and Presentation_F_CatM rely on.
                Me.Graph_Cat.MasterPane.PaneList.Add(oGraphPane)

                Dim oRectProp As New Rectangle(0, 0, Me.Graph_Cat.Width, Me.Graph_Cat.Height)
                oGraphPane.Rect = oRectProp

                'account -1 means only holder
                If (iIdAccountDefault > 0 OrElse _
                    iIdAccountDefault = -1) AndAlso _
                    Me.TSC_YearCat.SelectedIndex >= 0 Then

                    ' Data is read only for a real account id or -1 with a year selected. Account
                    ' 0 or no year goes straight to the empty branch.
                    Dim stDateStart As DateTime
                    Dim stDateEnd As DateTime
                    Dim iYear As Integer
                    ' Whole-year case; the end date is exclusive because the query uses "<".
                    If Me.TSC_MonthCat.SelectedItem.ToString = String.Empty Then
                        stDateStart = New DateTime(CInt(Me.TSC_YearCat.SelectedItem), 1, 1)
                        iYear = CInt(Me.TSC_YearCat.SelectedItem)
                        ' For an earlier year the range is Jan 1 to the next Jan 1. For the
                        ' current year it ends tomorrow, so today is included. For a later year
                        ' start equals end and nothing matches.
                        Select Case Date.Today.Year
                            Case Is > iYear
                                stDateEnd = New DateTime(iYear, 1, 1)
                                stDateEnd = stDateEnd.AddYears(1)
                            Case Is = iYear
                                stDateEnd = Date.Today.AddDays(1)
                            Case Is < iYear
                                stDateEnd = New DateTime(iYear, 1, 1)
                        End Select
                    Else
                        ' Single-month case: month 5 spans the 1st of month 5 up to the 1st of
                        ' month 6. If that end lies past today, it is cut to tomorrow.
                        stDateStart = New DateTime(CInt(Me.TSC_YearCat.SelectedItem), CInt(Me.TSC_MonthCat.SelectedItem), 1)
                        stDateEnd = stDateStart.AddMonths(1)
                        If stDateEnd > Date.Today Then
                            stDateEnd = Date.Today.AddDays(1)
                        End If
                    End If
                    ' Category id read from key "0" of the reference XML document; only this
                    ' category's rows are queried.
                    Dim iIdCategory As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "0", String.Empty)
                    Dim stCriteriaAccount As String = " AND F_Account=" & iIdAccountDefault
                    'if iIdAccount=-1 then display the entire from the holder
                    If iIdAccountDefault = -1 Then
                        ' For -1 the account filter becomes "active accounts", so the holder's
                        ' whole active set is included.
                        stCriteriaAccount = " AND F_Active=" & Get_BoolToSQL(True)
                    End If
                    'command
                    Dim stCommand As String = "SELECT * FROM T_Transaction " & _
                                "WHERE F_Category=" & iIdCategory & " " & _
                                "AND F_Value<0 " & _
                                "AND FC_Credit=-1 " & _
                                "AND F_Holder=" & iIdHolderDefault & _
                                stCriteriaAccount & " " & _
                                "AND F_DateOperation>='" & GesFineBdd.BddMod.FormatDate_DateToBdd(stDateStart) & "' " & _
                                "AND F_DateOperation<'" & GesFineBdd.BddMod.FormatDate_DateToBdd(stDateEnd) & "' " & _
                                "AND F_Archive =" & Get_BoolToSQL(False) & " " & _
                                "UNION " & _
                                "SELECT * FROM T_SubTransaction " & _
                                "WHERE F_Category=" & iIdCategory & " " & _
                                "AND F_Value<0 " & _
                                "AND FC_Credit=-1 " & _
                                "AND F_Holder=" & iIdHolderDefault & _
                                stCriteriaAccount & " " & _
                                "AND F_DateOperation>='" & GesFineBdd.BddMod.FormatDate_DateToBdd(stDateStart) & "' " & _
                                "AND F_DateOperation<'" & GesFineBdd.BddMod.FormatDate_DateToBdd(stDateEnd) & "' " & _
                                "AND F_Archive=" & Get_BoolToSQL(False) & " " & _
                                "ORDER BY F_Value;"
                    'load data in oDataSetMain
                    LoadTableBddInTableDts("T_CategoryGraph", stCommand, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                    ' Rows come sorted by F_Value ascending, so the first rows are the largest
                    ' outflows. The table is removed from the shared dataset after drawing, so the
                    ' next call loads it afresh under the same name.
                    If oDataSetMain.Tables("T_CategoryGraph").Rows.Count > 0 Then
                        Dim iR, iG, iB As Integer
                        'BackColor
                        Dim oColor As System.Drawing.Color
                        'Label
                        Dim oXvalues() As Double
                        Dim oYvalues() As Double
                        ' At most eight bars and their labels are shown.
                        Dim iXvaluesAxis As Integer = 8
                        Dim stXvaluesAxis(iXvaluesAxis - 1) As String
                        Dim stYvalues(iXvaluesAxis - 1) As String
                        Dim iCount As Integer = 0
                        Dim boSubCat As Boolean
                        Dim stCategory As String
                        Dim stSubCategory As String
                        Dim Rows As Data.DataRow
                        Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        For Each Rows In BddMod.oDataSetMain.Tables("T_CategoryGraph").Rows
                            ' Stops after eight rows, or at the first non-negative value, which
                            ' the query's F_Value<0 already excludes.
                            If iCount >= iXvaluesAxis OrElse _
                                CDec(Rows.Item("F_Value")) >= 0 Then Exit For

                            ' Fresh zeroed arrays for each row leave only position iCount
                            ' non-zero, so each AddBar curve draws a single bar at its own
                            ' position with its own colour.
                            ReDim oXvalues(iXvaluesAxis - 1)
                            ReDim oYvalues(iXvaluesAxis - 1)

                            oXvalues(iCount) = iCount
                            ' Stored as an absolute value so bars grow in the positive direction;
                            ' the sign returns in the amount label.
                            oYvalues(iCount) = Math.Abs(CDec(Rows.Item("F_Value")))

                            boSubCat = False
                            stCategory = String.Empty
                            stSubCategory = String.Empty
                            ' When the category column equals its "decrypted" column and is
                            ' non-zero, it is a built-in id and gets translated. Otherwise the
                            ' stored text is decrypted.
                            If CInt(Rows.Item("F_Category")) <> 0 AndAlso _
                                Rows.Item("F_Category").ToString = Rows.Item("CategoryDecrypted").ToString Then
                                stCategory = BddMod.Translate_Category(CInt(Rows.Item("F_Category")), False)
                            Else
                                ' A decryption failure for either category or sub-category
                                ' replaces the whole label with the anonymous-call message.
                                Try
                                    stCategory = oEncryptData.DecryptData(Rows.Item("CategoryDecrypted").ToString)
                                Catch ex As Exception
                                    boSubCat = True
                                End Try
                            End If
                            If CInt(Rows.Item("F_SubCategory")) <> 0 AndAlso _
                                Rows.Item("F_SubCategory").ToString = Rows.Item("SubCategoryDecrypted").ToString Then
                                stSubCategory = BddMod.Translate_Category(CInt(Rows.Item("F_SubCategory")), True)
                            Else
                                Try
                                    stSubCategory = oEncryptData.DecryptData(Rows.Item("SubCategoryDecrypted").ToString)
                                Catch ex As Exception
                                    boSubCat = True
                                End Try
                            End If
                            If boSubCat = False Then
                                stXvaluesAxis(iCount) = stCategory & BddMod.SpaceEx(1) & "+" & BddMod.SpaceEx(1) & stSubCategory
                            Else
                                stXvaluesAxis(iCount) = BddMod.oRM.GetString("msg_Call_Anonymi")
                            End If
                            ' Negates the absolute value again, so the right-hand label shows the
                            ' original negative amount.
                            stYvalues(iCount) = BddMod.FormatNumber_Transaction(-CDec(oYvalues(iCount)), 0, 0, False, False)

                            'graph
                            'color
                            If BddMod.slColorSubCat.ContainsKey(Rows.Item("SubCategoryDecrypted").ToString) Then
                                oColor = BddMod.slColorSubCat(Rows.Item("SubCategoryDecrypted").ToString)
                            Else
                                iR = oRandomColorCat.Next(200)
                                iG = oRandomColorCat.Next(200)
                                iB = oRandomColorCat.Next(200)
                                oColor = Color.FromArgb(iR, iG, iB)
                                BddMod.slColorSubCat.Add(Rows.Item("SubCategoryDecrypted").ToString, oColor)
                            End If

                            Dim oBarItem As BarItem = oGraphPane.AddBar(stXvaluesAxis(iCount), oYvalues, oXvalues, oColor)

                            iCount += 1
                        Next
                        With oGraphPane
                            ' Overlay bars based on the Y axis give horizontal bars, one per text
                            ' position.
                            .BarSettings.Type = BarType.SortedOverlay
                            .BarSettings.Base = BarBase.Y

                            .Legend.IsVisible = False
                            .Title.IsVisible = False
                            .Border.IsVisible = False
                            .Chart.Border.IsVisible = True
                            .IsFontsScaled = False

                            'Axis
                            With .YAxis
                                .Type = AxisType.Text
                                .MajorGrid.IsZeroLine = False
                                .MinorTic.IsOpposite = False
                                .MinorTic.IsInside = False
                                .MinorTic.IsOutside = False
                                .MajorTic.IsOpposite = False
                                .MajorTic.IsBetweenLabels = True
                                .MajorTic.IsOutside = True
                                .Scale.IsLabelsInside = True
                                ' Category labels go on the left axis; IsReverse puts position 0,
                                ' the largest outflow, at the top.
                                .Scale.TextLabels = stXvaluesAxis
                                .Scale.Align = AlignP.Inside
                                .Scale.FontSpec.StringAlignment = StringAlignment.Near
                                .Scale.IsReverse = True
                                .Scale.MajorStep = 1
                            End With
                            With .Y2Axis
                                .IsVisible = True
                                .Type = AxisType.Text
                                .MajorGrid.IsZeroLine = False
                                .MajorGrid.IsVisible = True
                                .MajorGrid.DashOn = 1
                                .MajorGrid.DashOff = 1
                                .MinorTic.IsOpposite = False
                                .MinorTic.IsInside = False
                                .MinorTic.IsOutside = False
                                .MajorTic.IsOpposite = False
                                .MajorTic.IsBetweenLabels = True
                                .MajorTic.IsOutside = True

                                ' Amount labels on the right axis line up with the bars through
                                ' the same positions and reversal.
                                .Scale.TextLabels = stYvalues

                                .Scale.IsLabelsInside = True
                                .Scale.Align = AlignP.Inside
                                .Scale.FontSpec.StringAlignment = StringAlignment.Far
                                .Scale.IsReverse = True
                                .Scale.MajorStep = 1
                            End With
                            With .XAxis
                                .MajorGrid.IsZeroLine = True
                                .MinorTic.IsOpposite = False
                                .MinorTic.IsInside = False
                                .MinorTic.IsOutside = False
                                .MajorTic.IsOpposite = False
                                .MajorTic.IsInside = False
                                .MajorTic.IsOutside = False
                                ' The value axis is hidden, because amounts are shown as text on
                                ' the right axis.
                                .Scale.IsVisible = False
                                .Scale.Format = "No-Display"
                                .Scale.Mag = 0
                            End With
                        End With

                        ' Styling is applied after the axis setup, so its colours and font sizes
                        ' are the final ones.
                        Set_GraphPane(oGraphPane)

                        ' Tags the control with the graph type for code that reads Graph_Cat.Tag.
                        Dim oTag As New GraphTag
                        oTag.oGraphType = GraphType.GraphCat
                        Me.Graph_Cat.Tag = oTag

                        ' With data the host is four default heights plus the toolbar; without
                        ' data, one height plus the toolbar.
                        Me.Parent.Height = PluginDashboardHeightDefaultScale * 4 + Me.Tool_Cat.Height
                        Me.Graph_Cat.AxisChange()
                        Me.Graph_Cat.Invalidate()
                    Else
                        Me.Parent.Height = PluginDashboardHeightDefaultScale + Me.Tool_Cat.Height
                        ' No rows: the pane is purged and the host collapses to its minimum
                        ' height.
                        Graph_PurgeGraph(oGraphPane)
                        Me.Graph_Cat.Invalidate()
                    End If
                    'release data
                    BddMod.oDataSetMain.Tables.Remove("T_CategoryGraph")
                Else
                    ' Nothing to query (account 0 or no year): collapses the same way as an empty
                    ' result.
                    Me.Parent.Height = PluginDashboardHeightDefaultScale + Me.Tool_Cat.Height
                    Graph_PurgeGraph(oGraphPane)
                    Me.Graph_Cat.Invalidate()
                End If

                'set height of the graph according to widget
                If TypeOf Me.Parent.Parent Is System.Windows.Forms.FlowLayoutPanel Then
                    ' Host height changed, so a static routine in the main executable is asked to
                    ' re-lay out the enclosing FlowLayoutPanel.
                    Run_SubStaticFromPlugin( _
                         System.IO.Path.Combine(oPlugin.Info.DirectoryPath, GFExeName) _
                        , GFForPluginClass _
                        , FC_DASHBOARD_AJUSTSIZE _
                        , New Object() {CType(Me.Parent.Parent, System.Windows.Forms.FlowLayoutPanel)})
                End If
            End If
        Catch ex As Exception
            ' Any failure is shown with its stack trace; unlike the parameterless refresh, no flag
            ' needs resetting here.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineMsg.message.Message_OnlyOk, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#End Region

End Class
