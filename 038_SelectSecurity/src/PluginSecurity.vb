' Exposes a security-selection tree form to a host through the IPlugin contract, marshalling all
' work onto that form's UI thread with Invoke and the delegates the form provides. Each host call
' that touches the form first checks that xFormContent exists, has a window handle and is not
' being disposed. ApplyParameters reads a slash-separated parameter string into a single or multi
' mode plus list and security filters. It ticks tree nodes to match while the shared
' bGlobalInProgress flag is raised, then saves the checked list and refreshes the plugin tables.
' ReturnCheckedItem turns the current ticks into an array of stocks and a compact text summary,
' and SecuritySetting and SecurityVariable hold the shared state both paths read.
Option Strict On

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineFont
Imports GesFineBdd.GesFineColor
Imports GesFineBdd.GesFineReg
Imports System.ComponentModel
Imports GesFineClass.BufferedTreeView

''' <summary>
''' ReturnPlugin hands back this instance as the Form, so the class serves as both the host-facing
''' adapter and the window, while the tree and labels it drives belong to xFormContent.
''' </summary>
Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    Public Sub New()
        MyBase.New()

        'The InitializeComponent() call is required for Windows Forms designer support.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Each method below does nothing, or returns Nothing, while this is Nothing, has no window
    ''' handle, or is disposing or disposed, because Control.Invoke needs a live handle.
    ''' </summary>
    Private xFormContent As F_SM

    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' Invoke runs the delegate synchronously on the form's thread, so the host call
                ' blocks until the reload ends; the four values are matched by position to the
                ' delegate's parameters, and oRefreshType is not used.
                xFormContent.Invoke(xFormContent.LoadSelectSecurityDelegate, New Object() {False, False, Nothing, False})
            End If
        End If
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' The portfolio reload runs first, then the label update, so the label reflects
                ' the freshly loaded data.
                xFormContent.Invoke(xFormContent.LoadSelectPortfolioDelegate, New Object() {False})
                xFormContent.Invoke(xFormContent.SelectSecurityUpdateLabelDelegate)
            End If
        End If
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' Same pattern as LoadData1, with the alert reload in place of the portfolio
                ' reload, followed by the label refresh.
                xFormContent.Invoke(xFormContent.LoadSelectSecurityAlertDelegate, New Object() {False})
                xFormContent.Invoke(xFormContent.SelectSecurityUpdateLabelDelegate)
            End If
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' Translation runs before presentation; both delegates receive the form itself as
                ' their argument.
                xFormContent.Invoke(xFormContent.Translate_F_SMDelegate, New Object() {xFormContent})
                xFormContent.Invoke(xFormContent.Presentation_F_SMDelegate, New Object() {xFormContent})
            End If
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' Takes no arguments; the host's reset is delegated entirely to the form's
                ' all-check routine.
                xFormContent.Invoke(xFormContent.SelectSecurityAllCheckDelegate)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expected shape is "A|Mode/ListIds|ListOp:SecIds|SecOp"; with only the part before "/", just
    ''' the tick mode is applied, and the tree is reworked only when both the ":" and the second "|"
    ''' are present.
    ''' </summary>
    Public Sub ApplyParameters(stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters

        Try

            If xFormContent IsNot Nothing Then
                ' In Visual Basic a string compared with Nothing is compared as an empty string,
                ' so a Nothing or empty parameter skips all work.
                If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty Then

                    Dim stSplit() As String = stParameters.Split("/"c)

                    'Récupération de stSplitSlash = 0 --------------------------------------From-------------------------------------------
                    Dim stSplitSlash As String = stSplit(0).Trim

                    ' Index 0 of this split is ignored; only the optional mode after "|" matters.
                    Dim stSplitSlash0() As String = stSplitSlash.Split("|"c)

                    Dim oMultiOrSingleMode As MultiOrSingleMode
                    ' OrElse short-circuits, so index 1 is read only when a "|" exists; "A" and
                    ' "A|" followed by stSingle give Single, and any other second value gives
                    ' Multi.
                    If stSplitSlash0.Length = 1 OrElse stSplitSlash0(1) = stSingle Then
                        oMultiOrSingleMode = MultiOrSingleMode.Single
                    Else
                        oMultiOrSingleMode = MultiOrSingleMode.Multi
                    End If

                    'On met à jour la sélection par défaut
                    xFormContent.Invoke(xFormContent.SelectSecurityModeTickingDelegate, New Object() {oMultiOrSingleMode, True})

                    'stSplit.Length = 2
                    If stSplit.Length > 1 Then

                        'Récupération Key ---------------------------------------From-------------------------------------------
                        Dim stSplitKey As String = stSplit(1)

                        ' Index 0 is the list filter and index 1 the security filter.
                        Dim stSplitKey0() As String = stSplitKey.Split(":"c)

                        ' Index 1 of this array is read in the list comparison without a length
                        ' check, so a list filter lacking "|" raises an exception that the Catch
                        ' turns into a message dialog.
                        Dim stSplitKey0_0() As String = stSplitKey0(0).Split("|"c)

                        'stSplitKey.Length = 2
                        If stSplitKey0.Length > 1 Then

                            'Récupération des ID ------------------------------From------------------------------------------------------------------
                            Dim stSplitKeyId() As String = stSplitKey0(1).Split("|"c)

                            'stSplitKeyId.Length = 2
                            If stSplitKeyId.Length > 1 Then

                                ' Reused across iterations of both loops and overwritten from each
                                ' node's Tag.
                                Dim oSecurityList As SecurityList = Nothing
                                Dim oSecurityStock As SecurityStock = Nothing

                                ' Shared module flag that stays True only while nodes are ticked
                                ' here; it is cleared after the loop and again in the Catch, so an
                                ' exception cannot leave it raised.
                                bGlobalInProgress = True

                                ' Top-level nodes are expected to carry a SecurityList in Tag;
                                ' DirectCast throws on any other type.
                                For Each tnFound As TreeNode In xFormContent.TreeViewSecurity.Nodes

                                    'Récupération de la structure
                                    oSecurityList = DirectCast(tnFound.Tag, SecurityList)

                                    ' And binds tighter than OrElse, so a list is selected when it
                                    ' is joined and the operator is lsValueINList, or not joined
                                    ' and the operator is lsValueNOTINList; an operator equal to
                                    ' neither deselects every list.
                                    Dim bListJoined As Boolean = Ctrl_IfListsJoined(oSecurityList.iIdList.ToString, stSplitKey0_0(0), String.Empty)

                                    'La structure de la catégorie est sélectionnée
                                    If bListJoined = True AndAlso stSplitKey0_0(1) = lsValueINList OrElse bListJoined = False AndAlso stSplitKey0_0(1) = lsValueNOTINList Then

                                        'Select
                                        If tnFound.Checked = False Then tnFound.Checked = True

                                        ' Multi mode expands the list so its ticked stocks are
                                        ' visible; Single mode keeps it collapsed.
                                        If oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                                            tnFound.Expand()
                                        Else
                                            tnFound.Collapse()
                                        End If

                                        ' The selection colour marks chosen lists; deselected
                                        ' lists get ColorText back below.
                                        tnFound.ForeColor = ColorTextSelect

                                        ' Only children of selected lists are visited; stocks
                                        ' under deselected lists keep whatever tick they already
                                        ' had.
                                        For Each tnFoundStock As TreeNode In tnFound.Nodes

                                            oSecurityStock = DirectCast(tnFoundStock.Tag, SecurityStock)

                                            ' The same IN/NOT IN rule as for lists, applied to the
                                            ' security id with the second filter.
                                            Dim bStockJoined As Boolean = Ctrl_IfListsJoined(oSecurityStock.iIdSecurity.ToString, stSplitKeyId(0), String.Empty)

                                            'La structure de la catégorie est sélectionnée
                                            If bStockJoined = True AndAlso stSplitKeyId(1) = lsValueINList OrElse bStockJoined = False AndAlso stSplitKeyId(1) = lsValueNOTINList Then
                                                If tnFoundStock.Checked = False Then tnFoundStock.Checked = True

                                                If oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                                                    ' In Multi mode each matching stock is scrolled into
                                                    ' view and made the selected node, so the last match
                                                    ' in tree order ends up selected.
                                                    tnFoundStock.EnsureVisible()
                                                    xFormContent.TreeViewSecurity.SelectedNode = tnFoundStock
                                                End If
                                            Else
                                                If tnFoundStock.Checked = True Then tnFoundStock.Checked = False
                                            End If

                                        Next 'Capture tous les fils

                                        'La structure de la catégorie est sélectionnée
                                    Else
                                        ' A deselected list is unticked and collapsed but its
                                        ' children are left untouched.
                                        If tnFound.Checked = True Then tnFound.Checked = False
                                        tnFound.Collapse()

                                        tnFound.ForeColor = ColorText
                                    End If

                                Next 'Capture tous les parents

                                ' Cleared before the label update and save, so those steps run
                                ' with the flag down.
                                bGlobalInProgress = False

                                ' The label is refreshed after all ticks are set so it counts the
                                ' final state.
                                xFormContent.Invoke(xFormContent.SelectSecurityUpdateLabelDelegate)

                                'On sauv le résultat
                                Dim oSecurityListCheck As SecurityList = Get_SecurityListCheck(xFormContent.TreeViewSecurity, String.Empty)

                                ' Reads the shared setting, not the oMultiOrSingleMode parsed
                                ' above, to decide which key the checked list ids are saved under.
                                If SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.Multi Then
                                    SetXml_KeyValue(stMultiOrSingleSelect, oSecurityListCheck.iIdList, stCatRoot_SecuritySetting)

                                    ' Multi mode also passes the id of the unique checked security
                                    ' as the last argument; the single-mode call below passes 0
                                    ' and different flags.
                                    xFormContent.Invoke(xFormContent.TVSecuritySetCheckedDefaultDelegate, New Object() {xFormContent.TreeViewSecurity, oSecurityListCheck, False, False, True, Get_SecurityCheckUnique(xFormContent.TreeViewSecurity, oSecurityListCheck.iIdList).iIdSecurity})
                                Else
                                    SetXml_KeyValue(stMultiOrSingleTicking, oSecurityListCheck.iIdList, stCatRoot_SecuritySetting)

                                    xFormContent.Invoke(xFormContent.TVSecuritySetCheckedDefaultDelegate, New Object() {xFormContent.TreeViewSecurity, oSecurityListCheck, False, True, False, 0})
                                End If

                                ' Refreshes the plugin tables for the security selector using the
                                ' shared mode.
                                Update_PluginTables(stSelectSecurity, True, SecuritySetting.oMultiOrSingleMode)

                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Lowers the flag on failure so a half-finished pass does not leave it set.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(iIndexOfSubPlugin As Integer, stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub

    ''' <summary>
    ''' The selected node's Tag is cast to SecurityStock, so a child node must be selected; parent
    ''' nodes carry SecurityList tags.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False AndAlso xFormContent.TreeViewSecurity.SelectedNode IsNot Nothing Then
                Return DirectCast(xFormContent.TreeViewSecurity.SelectedNode.Tag, SecurityStock)
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Sets stReturnDataInLevelChecked to a summary of the ticks; returns an array of checked
    ''' stocks, Nothing if none are checked, or Nothing when the form is unusable.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        stReturnDataInLevelChecked = String.Empty

        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                Dim oSecurityStock() As SecurityStock = Nothing
                Dim stbSuperiorToHalf As New Text.StringBuilder
                Dim stbInferiorToHalf As New Text.StringBuilder

                ' Starts at -1 so the first increment gives index 0, and ReDim Preserve grows the
                ' array by one slot for each checked stock.
                Dim lCheckedExisting As Integer = -1
                Dim lCheckedInf As Integer
                Dim lCheckedSup As Integer
                ' Stays stKeyCheckStatusNone if no parent is checked; otherwise each checked
                ' parent overwrites it, so only the last checked parent's name reaches the
                ' summary, while ids and counts accumulate across all checked parents.
                Dim stRootToShow As String = stKeyCheckStatusNone


                For Each tnFound As TreeNode In xFormContent.TreeViewSecurity.Nodes
                    If tnFound.Checked = True Then
                        stRootToShow = tnFound.Name & stStart

                        For Each tnFoundStock As TreeNode In tnFound.Nodes
                            If tnFoundStock.Checked = True Then
                                lCheckedExisting += 1
                                ReDim Preserve oSecurityStock(lCheckedExisting)

                                oSecurityStock(lCheckedExisting) = DirectCast(tnFoundStock.Tag, SecurityStock)

                                ' Each id is prefixed with stEnd; Substring(1) later drops the
                                ' first character of the joined text.
                                stbSuperiorToHalf.Append(stEnd & DirectCast(tnFoundStock.Tag, SecurityStock).iIdSecurity.ToString)

                                lCheckedSup += 1
                            Else
                                stbInferiorToHalf.Append(stEnd & DirectCast(tnFoundStock.Tag, SecurityStock).iIdSecurity.ToString)

                                lCheckedInf += 1
                            End If
                        Next 'Capture tous les fils
                    End If
                Next 'Capture tous les parents

                'Rédaction de la variable stReturnDataInLevelChecked
                If lCheckedSup + lCheckedInf > 0 Then
                    ' Visual Basic's / is floating-point division. With 2 unticked out of 10, 20 <
                    ' 25 lists the two unticked ids with stInferiorToHalfSelect; with 3 of 10, 30
                    ' lists the seven ticked ids with stSuperiorToHalfSelect.
                    If lCheckedInf / (lCheckedSup + lCheckedInf) * 100 < 25 Then
                        If lCheckedInf > 0 Then
                            stReturnDataInLevelChecked = stRootToShow & stbInferiorToHalf.ToString.Substring(1) & stInferiorToHalfSelect
                        Else
                            ' Reached when every visited child is ticked (0 percent unticked).
                            stReturnDataInLevelChecked = stRootToShow & stEverythingNone
                        End If
                    Else
                        If lCheckedSup > 0 Then
                            stReturnDataInLevelChecked = stRootToShow & stbSuperiorToHalf.ToString.Substring(1) & stSuperiorToHalfSelect
                        Else
                            ' Reached when every visited child is unticked, since 100 percent
                            ' fails the under-25 test.
                            stReturnDataInLevelChecked = stRootToShow & stEverythingAll
                        End If
                    End If
                Else
                    ' With no checked parent, or checked parents without children, the summary is
                    ' the root text followed by stEverythingAll.
                    stReturnDataInLevelChecked = stRootToShow & stEverythingAll
                End If

                Return oSecurityStock
            End If
        End If

        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' Returns the live node collection of the tree, not a copy.
                Return xFormContent.TreeViewSecurity.Nodes
            End If
        End If

        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                Return xFormContent.TreeViewSecurity
            End If
        End If

        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return stRanking_Security
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return stSelectSecurityShow
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return True
    End Function

    Public Sub ApplyMultiModeTicking(oMultiOrSingleMode As Integer, oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                ' CBool turns a Nothing parameter into False and throws for values it cannot
                ' convert; the integer mode is passed through unchanged.
                xFormContent.Invoke(xFormContent.SelectSecurityModeTickingDelegate, New Object() {oMultiOrSingleMode, CBool(oParameter)})
            End If
        End If
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return stSecurity
    End Function

    ''' <summary>
    ''' When the F_S_IN_BUILD symbol is not defined the conditional block is compiled out and the
    ''' method only returns Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try

#If F_S_IN_BUILD Then ' F_S is left out of the build (README, "Parts and files not in the build")
            Dim oF_S As New F_S

            oF_S.eFormType = CType(oOpeningType, FormType)
            oF_S.oHandleParent = oHandleParent

            Select Case oF_S.eFormType
                Case FormType.Add
                    oF_S.Add(xFormContent)

                ' Modify and Copy need Arg with exactly three entries, in the order stock, item
                ' and integer; other lengths open nothing, and a Nothing Arg throws into the
                ' Catch.
                Case FormType.Modify, FormType.Copy
                    'L'ID de la séquence est bien passée par l'intermédiaire de Arg()
                    If Arg.Length = 3 Then
                        oF_S.ModifyCopy(xFormContent, DirectCast(Arg(0), SecurityStock), CType(Arg(1), SItem), CInt(Arg(2)))
                    End If
            End Select
#End If

            Return Nothing

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Try
            Return Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function OpenForm3(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    ''' <summary>
    ''' Switches three controls together between the hand and default cursor.
    ''' </summary>
    Public Sub ChangeCursor(bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                If bExistCursor = True Then
                    xFormContent.LblSecurity.Cursor = Cursors.Hand
                    xFormContent.LblTitreSelect.Cursor = Cursors.Hand
                    xFormContent.SplitContainer1.Panel1.Cursor = Cursors.Hand
                Else
                    xFormContent.LblSecurity.Cursor = Cursors.Default
                    xFormContent.LblTitreSelect.Cursor = Cursors.Default
                    xFormContent.SplitContainer1.Panel1.Cursor = Cursors.Default
                End If
            End If
        End If
    End Sub

    Public Function ReturnValue(Optional iCase As Integer = 0, Optional Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    ''' <summary>
    ''' Always returns Nothing; its only effect is resizing LblTitreSelect to its text within the
    ''' room left of LblSecurity.
    ''' </summary>
    Public Function ReturnControl(Optional iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl

        'On redimentionnne les boutons
        If xFormContent IsNot Nothing Then
            If xFormContent.IsHandleCreated = True AndAlso xFormContent.Disposing = False AndAlso xFormContent.IsDisposed = False Then
                'On traite la position et la taille des boutons
                Set_SizeControlFromText(xFormContent.LblTitreSelect, xFormContent.LblTitreSelect.Text, True, True, (xFormContent.SplitContainer1.Panel1.Width - xFormContent.LblSecurity.Width) - xFormContent.LblSecurity.Location.X)
            End If
        End If

        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Returns a one-element array holding index 1.
        Return {1}
    End Function

End Class

''' <summary>
''' Shared properties hold one value for the whole process; the mode starts as Single and
''' bOnlySortData as False, and eInCheck starts at the enum's zero value.
''' </summary>
Public Class SecuritySetting

    Private Shared _MultiOrSingleMode As MultiOrSingleMode = MultiOrSingleMode.Single
    Public Shared Property oMultiOrSingleMode As MultiOrSingleMode
        Get
            Return _MultiOrSingleMode
        End Get
        Set(value As MultiOrSingleMode)
            _MultiOrSingleMode = value
        End Set
    End Property

    Private Shared _eInCheck As CheckStatus
    Public Shared Property eInCheck As CheckStatus
        Get
            Return _eInCheck
        End Get
        Set(value As CheckStatus)
            _eInCheck = value
        End Set
    End Property
    Private Shared _bOnlySortData As Boolean = False
    Public Shared Property bOnlySortData As Boolean
        Get
            Return _bOnlySortData
        End Get
        Set(value As Boolean)
            _bOnlySortData = value
        End Set
    End Property
End Class


Public Module SecurityVariable

    ''' <summary>
    ''' Process-wide flags; ApplyParameters raises bGlobalInProgress while it ticks nodes.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False
    Public bThreadLiveInProgress As Boolean = False

    ''' <summary>
    ''' Numbering starts at 1, so an unassigned InputType variable holds 0, which matches no member.
    ''' </summary>
    Enum InputType
        Classification = 1
        DecimalNumber = 2
        NbYear = 3
        ClosingPrice = 4
        LivePrice = 5
    End Enum

    ''' <summary>
    ''' Cases are tested in order: values up to 5 turn green (0,128,0), values above 10 red, and the
    ''' rest, e.g. 7, dark orange, each with the matching tooltip text from oRM.
    ''' </summary>
    Public Sub ColorNbYearPreservationPrice(oNUD As NumericUpDown, oTooltip As ToolTip)
        Try
            Select Case oNUD.Value
                Case Is <= 5
                    oNUD.ForeColor = Color.FromArgb(0, 128, 0)
                    oTooltip.SetToolTip(oNUD, oRM.GetString(stElevePreservationPriceFor1Year))

                Case Is > 10
                    oNUD.ForeColor = Color.Red
                    oTooltip.SetToolTip(oNUD, oRM.GetString(stVeryElevePreservationPriceFor1Year))

                Case Else
                    oNUD.ForeColor = Color.DarkOrange
                    oTooltip.SetToolTip(oNUD, oRM.GetString(stCorrectPreservationPriceFor1Year))
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, stCatRoot_SecuritySetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


End Module
