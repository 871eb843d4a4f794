Imports PluginUIInterface
Imports GesFineBdd.BddMod

''' <summary>
''' The plug-in object the host loads for the security state report: a borderless, non-top-level form that
''' hosts one F_StateS and forwards the IPlugin calls to it (as the other state reports do).
''' </summary>
Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements IPlugin

    ''' <summary>
    ''' The single hosted report. It stays Nothing until ReturnPlugin first builds it, and every
    ''' forwarding method checks it before use.
    ''' </summary>
    Private oF_StateS As F_StateS

    ''' <summary>Builds the child form once: handlers, texts and presentation, then shows it inside this container.</summary>
    Private Sub Initialise_PluginFormChild()
        ' Layout is suspended while the child is added and docked, so the container lays out only
        ' once, at ResumeLayout.
        oF_StateS = New F_StateS
        Me.SuspendLayout()
        ' A form must stop being top-level and lose its border before it can be added to another
        ' control's Controls collection. WinForms refuses to add a top-level form as a child.
        oF_StateS.TopLevel = False
        oF_StateS.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oF_StateS)
        oF_StateS.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        ' Handlers are wired and texts and presentation applied before Show. These are direct
        ' calls because this runs on the thread that creates the form; later refreshes go through
        ' Invoke.
        oF_StateS.Handler_F_StateS()
        oF_StateS.Translate_F_StateSDelegate(oF_StateS)
        oF_StateS.Presentation_F_StateSDelegate(oF_StateS)
        oF_StateS.Show()

        ' The container gets the same treatment as the child, so the host can embed it as a plain
        ' borderless panel with no taskbar entry.
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub

    ''' <summary>True when the child form can be called (created and not disposed).</summary>
    Private Function Is_FormAlive() As Boolean
        ' Invoke needs a created window handle. The handle exists only after Show, and calls made
        ' before ReturnPlugin or after disposal are skipped here rather than failing.
        Return oF_StateS IsNot Nothing AndAlso oF_StateS.IsHandleCreated AndAlso Not oF_StateS.Disposing AndAlso Not oF_StateS.IsDisposed
    End Function

    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin
        ' The child is created lazily and only once, so repeated calls return the same container.
        If oF_StateS Is Nothing Then Initialise_PluginFormChild()
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll
        If Is_FormAlive() Then
            ' Invoke waits for the delegate to finish, so parameters are always reloaded before
            ' the main load starts.
            oF_StateS.Invoke(oF_StateS.LoadParameterDelegate)
            ' The host's integer is cast to RefreshType without a range check, so any integer
            ' value passes through.
            oF_StateS.Invoke(oF_StateS.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1
        ' LoadData1 and LoadData2 both reload the main view only and keep the current parameters,
        ' unlike LoadDataAll.
        If Is_FormAlive() Then oF_StateS.Invoke(oF_StateS.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2
        If Is_FormAlive() Then oF_StateS.Invoke(oF_StateS.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        If Is_FormAlive() Then
            oF_StateS.Invoke(oF_StateS.Translate_F_StateSDelegate, oF_StateS)
            oF_StateS.Invoke(oF_StateS.Presentation_F_StateSDelegate, oF_StateS)
        End If
    End Sub

    ''' <summary>
    ''' Resets the report's reference date picker to today.
    ''' </summary>
    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        If Is_FormAlive() Then oF_StateS.oDTP_DateReference.Value = Date.Today
    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData
    End Sub

    ''' <summary>
    ''' The parameter, ranking and item methods below return empty values, so the host neither saves
    ''' nor restores this report's state.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
    End Sub

    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved
    End Sub

    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        Return String.Empty
    End Function

    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        Return String.Empty
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
    End Sub

    ''' <summary>
    ''' None of the three extra dialogs exists for this report; each returns Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm1
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor
        ' Shows the wait cursor on the report while the host signals work in progress, and
        ' restores the default cursor afterwards.
        If oF_StateS IsNot Nothing Then oF_StateS.Cursor = If(bExistCursor, Cursors.WaitCursor, Cursors.Default)
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg As Object() = Nothing) As Object Implements IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function

End Class
