' Wraps a LoanSelectForm as a borderless, docked child inside this plugin form and forwards the
' host's IPlugin calls to it. The constructor builds, sets up and shows the child form once. After
' that, most members first check that the child exists, has a window handle and is not being
' disposed before they touch it. Refresh and interface reloads run the child's delegates on its UI
' thread through Invoke. ApplyParameters, ReturnSelectedItem and ReturnCheckedItem read or set
' check states in the TV_Loan tree, whose node tags are cast to Loan. Many interface members are
' empty or return fixed values.
Imports System.Data.OleDb
Imports System.Environment
Imports GesFineClass.GesFineClass
Imports PluginUIInterface
Imports GesFineBdd.BddMod

Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    ''' <summary>
    ''' The embedded selection form, created once in InitializePlugin; every later member reaches
    ''' the tree, labels and split panel through it.
    ''' </summary>
    Private frmLoanSelect As LoanSelectForm

    Public Sub New()
        MyBase.New()

        ' Runs in the constructor, so the child form already exists before the host can call any
        ' interface member.
        InitializePlugin()

    End Sub

    Private Sub InitializePlugin()

        ' TopLevel must be False before the form is added to Controls, because WinForms refuses to
        ' add a top-level form as a child control.
        frmLoanSelect = New LoanSelectForm()
        ' SuspendLayout and ResumeLayout(False) group the add and the docking into one layout
        ' change, without forcing an immediate layout pass.
        SuspendLayout()
        frmLoanSelect.TopLevel = False
        frmLoanSelect.FormBorderStyle = FormBorderStyle.None

        Me.Controls.Add(frmLoanSelect)
        frmLoanSelect.Dock = DockStyle.Fill

        ResumeLayout(False)

        ' Handlers, translation and presentation are applied before Show, so the form is first
        ' displayed already set up; ReloadUserInterface repeats the last two later.
        frmLoanSelect.Handler_F_LnM()
        frmLoanSelect.Translate_F_LnM(frmLoanSelect)
        frmLoanSelect.Presentation_F_LnM(frmLoanSelect)

        ' The help file path is read from XmlDocReference under a fixed key, with String.Empty
        ' passed as the third argument.
        frmLoanSelect.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "ftxtStandard_SelectLoan_3fa38e21-b016-4ae5-8076-5ea75b23154a", String.Empty)

        frmLoanSelect.Show()

        ' The plugin form is also made borderless and non-top-level so the host can embed it as a
        ' control; Visible is set last.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

    'Interface de form
    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin
        ' Returns this form, which holds the docked selection form, for the host to embed.
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll

        ' Invoke throws when no handle exists yet or the control is disposed, so the guard skips
        ' the reload instead. Invoke also blocks the caller until LoadSelectLoanDelegate has
        ' finished on the UI thread.
        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            frmLoanSelect.Invoke(frmLoanSelect.LoadSelectLoanDelegate)
        End If
    End Sub

    ''' <summary>
    ''' Does the same reload as LoadDataAll; oRefreshType is ignored here and in LoadData2.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1

        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            frmLoanSelect.Invoke(frmLoanSelect.LoadSelectLoanDelegate)
        End If

    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2

        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            frmLoanSelect.Invoke(frmLoanSelect.LoadSelectLoanDelegate)
        End If

    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo

    End Sub

    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then

            ' Both calls are marshalled in turn and each receives the child form as its argument,
            ' so presentation is applied after the new texts.
            frmLoanSelect.Invoke(frmLoanSelect.Translate_F_LnMDelegate, frmLoanSelect)
            frmLoanSelect.Invoke(frmLoanSelect.Presentation_F_LnMDelegate, frmLoanSelect)
        End If
    End Sub

    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday


    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData

    End Sub

    ''' <summary>
    ''' Expects text of the form "prefix/list|flag": for "x/12|Checked", tbstDataAll(1) is
    ''' "12|Checked" and tbstDisplayData is {"12", "Checked"}. The prefix is ignored, and input with
    ''' no "/" or no "|" leaves the tree unchanged.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
        Dim oItem As GesFineBdd.BddMod.Loan
        Dim oTreeNode As TreeNode

        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            ' In Visual Basic a Nothing string compares equal to an empty string, so either test
            ' alone already covers both cases.
            If stParameters = Nothing OrElse stParameters = String.Empty Then Exit Sub
            Dim stString As String
            stString = stParameters
            Dim tbstDataAll() As String = stString.Split("/"c)
            If tbstDataAll.Length > 1 Then
                Dim stDisplayData As String = tbstDataAll(1)
                Dim tbstDisplayData() As String = stDisplayData.Split("|"c)
                If tbstDisplayData.Length > 1 Then
                    oItem = Nothing
                    ' Only top-level nodes of TV_Loan are visited; child nodes keep their current
                    ' state.
                    For Each oTreeNode In frmLoanSelect.TV_Loan.Nodes

                        ' CType throws InvalidCastException if a node's Tag holds another type.
                        oItem = CType(oTreeNode.Tag, GesFineBdd.BddMod.Loan)
                        Dim bJoined As Boolean = GesFineBdd.BddMod.Ctrl_IfListsJoined(oItem.iIdLoan.ToString, tbstDisplayData(0), String.Empty)
                        ' The second clause equals "not joined and flag is Unchecked". So with
                        ' "12|Checked" the nodes joined to 12 are checked and all others
                        ' unchecked, and with "12|Unchecked" this is reversed. Any other flag text
                        ' leaves every node unchecked.
                        If (bJoined AndAlso tbstDisplayData(1) = "Checked") OrElse Not (bJoined OrElse tbstDisplayData(1) <> "Unchecked") Then

                            If oTreeNode.Checked = False Then
                                oTreeNode.Checked = True
                            End If
                            ' Every node that ends up checked is scrolled into view in turn, so
                            ' the last one visited stays visible.
                            oTreeNode.EnsureVisible()
                        Else
                            If oTreeNode.Checked Then
                                oTreeNode.Checked = False
                            End If
                        End If

                    Next oTreeNode
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' This and ReturnParametersSaved always give an empty string, so the host gets no saved
    ''' selection to restore.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected

        Return String.Empty

    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved

        Return String.Empty

    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved

    End Sub

    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Dim oItem As GesFineBdd.BddMod.Loan
        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed AndAlso frmLoanSelect.TV_Loan.SelectedNode IsNot Nothing Then
            ' Throws if the selected node's Tag is not a Loan.
            oItem = CType(frmLoanSelect.TV_Loan.SelectedNode.Tag, GesFineBdd.BddMod.Loan)
            Return oItem
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The ByRef text is cleared first, so it stays empty when the child form is unavailable.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem

        stReturnDataInLevelChecked = String.Empty
        Dim oItem As GesFineBdd.BddMod.Loan


        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then

            oItem = CType(GesFineBdd.BddMod.Get_TagCheckedFromTreeview(frmLoanSelect.TV_Loan), GesFineBdd.BddMod.Loan)

            ' A loan id above zero counts as a checked item: id 7 gives "7#Checked" and returns
            ' that Loan. An id of zero or less gives "Unchecked" and Nothing.
            If oItem.iIdLoan > 0 Then
                stReturnDataInLevelChecked = CStr(oItem.iIdLoan) & "#" & "Checked"
                Return oItem
            Else
                stReturnDataInLevelChecked = "Unchecked"
                Return Nothing
            End If
        Else
            Return Nothing
        End If

    End Function

    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            ' Returns the tree's live node collection, so later changes to the tree are seen
            ' through it.
            Return frmLoanSelect.TV_Loan.Nodes
        End If
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            Return frmLoanSelect.TV_Loan
        End If
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        ' The returned name matches the F_LnM suffix used by the child form's handler, translation
        ' and presentation methods.
        Return "F_LnM"
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin

        Return String.Empty

    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin

    End Sub

    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking

        Return "PlugSelect"

    End Function

    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow

        Return String.Empty

    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking

        Return False

    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements IPlugin.ApplyMultiModeTicking

    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated

        Return "ftxtBddLoan"

    End Function

    ''' <summary>
    ''' oOpeningType is converted to eFormType. Only Add and Modify open anything, and both receive
    ''' the selection form. Other values just create the form and return. Errors are shown in a
    ''' dialog with the stack trace instead of being raised, and the result is always Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm1

        Try

            Dim frm As New LoanForm() With {
                .eFormType = oOpeningType,
                .oHandleParent = oHandleParent
            }

            Select Case frm.eFormType
                Case FormType.Add
                    frm.Add(frmLoanSelect)
                Case FormType.Modify
                    frm.Modify(frmLoanSelect)
            End Select

            Return Nothing


        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error Lo Open Form1", MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try


    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm2

        Return Nothing

    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm3


        Return Nothing

    End Function

    ''' <summary>
    ''' True shows a hand cursor over both labels and the left split panel; False restores the
    ''' default cursor on the same three controls.
    ''' </summary>
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor

        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then

            If bExistCursor Then
                frmLoanSelect.L_Ln.Cursor = Cursors.Hand
                frmLoanSelect.L_Check.Cursor = Cursors.Hand
                frmLoanSelect.Split_SelectLoan.Panel1.Cursor = Cursors.Hand
            Else
                frmLoanSelect.L_Ln.Cursor = Cursors.Default
                frmLoanSelect.L_Check.Cursor = Cursors.Default
                frmLoanSelect.Split_SelectLoan.Panel1.Cursor = Cursors.Default
            End If
        End If


    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg As Object() = Nothing) As Object Implements IPlugin.ReturnValue

        Return Nothing

    End Function

    ''' <summary>
    ''' Refits L_Check to its text. The width limit is Panel1 width minus L_Ln width minus L_Ln X;
    ''' for example, 300 - 80 - 10 = 210. iCase is ignored and the result is always Nothing.
    ''' </summary>
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl

        If frmLoanSelect IsNot Nothing AndAlso frmLoanSelect.IsHandleCreated AndAlso Not frmLoanSelect.Disposing AndAlso Not frmLoanSelect.IsDisposed Then
            Call Set_SizeControlFromText(frmLoanSelect.L_Check, frmLoanSelect.L_Check.Text, True, True, (frmLoanSelect.Split_SelectLoan.Panel1.Width - frmLoanSelect.L_Ln.Width) - frmLoanSelect.L_Ln.Location.X)
        End If
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' The host receives Nothing here, not an empty array.
        Return Nothing
    End Function

End Class
