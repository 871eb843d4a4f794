' Exposes an event-and-note dashboard to a host through the PluginUIInterface.IPlugin contract,
' acting as a thin adapter over the form held in oF_ENM. Each member that touches that form first
' checks that it exists, has a window handle and is neither being nor already disposed; if not, it
' does nothing or returns Nothing. Refresh and interface-reload requests are run on the form's
' thread with Invoke, which calls the note pad and event loaders or the translation and
' presentation delegates synchronously. Item queries return the grid DGV_EV itself or its row
' collections, and OpenForm1 opens an F_Ev dialog to add or modify one EventNotification. Many
' other contract members are empty or return Nothing, an empty string or False.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Hands the host this instance itself as the form to display.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function


    Public Sub LoadDataAll(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' The handle check matters because Control.Invoke throws when the control has no window
        ' handle. Each Invoke blocks until its delegate finishes, so the note pad is fully loaded
        ' before the events start loading. oRefreshType is ignored here and in LoadData1 and
        ' LoadData2.
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            oF_ENM.Invoke(oF_ENM.Load_NotePadDelegate)
            oF_ENM.Invoke(oF_ENM.Load_EventDelegate)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes only the note pad, the first of the two loaders used by LoadDataAll.
    ''' </summary>
    Public Sub LoadData1(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            oF_ENM.Invoke(oF_ENM.Load_NotePadDelegate)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes only the events, the second of the two loaders used by LoadDataAll.
    ''' </summary>
    Public Sub LoadData2(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            oF_ENM.Invoke(oF_ENM.Load_EventDelegate)
        End If
    End Sub

    ''' <summary>
    ''' Accepted as a refresh request but does no work.
    ''' </summary>
    Public Sub LoadDataNo(oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        ' Runs translation and then presentation, each given the form itself as its single
        ' argument and each finishing before the next starts.
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            oF_ENM.Invoke(oF_ENM.Translate_F_ENMDelegate, {oF_ENM})
            oF_ENM.Invoke(oF_ENM.Presentation_F_ENMDelegate, {oF_ENM})
        End If
    End Sub


    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData

    End Sub

    Public Sub ApplyParameters(stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters

    End Sub

    ''' <summary>
    ''' The parameter members below keep no state, so anything passed to ApplyParameters or
    ''' DefineParametersSaved is discarded.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(iIndexOfSubPlugin As Integer, stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved

    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        ' Returns the grid's live SelectedRows collection rather than a snapshot, or Nothing when
        ' the form is unavailable.
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            Return oF_ENM.DGV_EV.SelectedRows
        End If
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            ' Returns the grid's live Rows collection.
            Return oF_ENM.DGV_EV.Rows
        End If
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            Return oF_ENM.DGV_EV
        End If
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        ' The descriptive strings reported to the host come from f.ao lookups keyed by fixed
        ' integers.
        Return f.ao(877435538)
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin

    End Sub

   
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return f.ao(877435545)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return f.ao(877435625)
    End Function

    ''' <summary>
    ''' Reports that multi-mode ticking is not supported, which matches the empty
    ''' ApplyMultiModeTicking.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(oMultiOrSingleMode As Integer, oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return f.ao(877435644)
    End Function

    Public Function OpenForm1(oOpeningType As Object, oHandleParent As System.IntPtr, Arg As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try
            ' A new F_Ev is built on every call, given the opening type and the parent handle.
            Dim oF_Ev As New F_Ev
            oF_Ev.eFormType = oOpeningType
            oF_Ev.oHandleParent = oHandleParent
            Dim oEvCurrent As EventNotification = New EventNotification
            ' Only a one-element Arg is used. Its element replaces the blank EventNotification,
            ' and only the Add and Modify form types open the dialog. For any other Arg length or
            ' form type, the blank or passed object is returned without any dialog being shown.
            If Arg.Length = 1 Then
                oEvCurrent = Arg(0)
                Select Case oF_Ev.eFormType
                    Case FormType.Add
                        oF_Ev.Add(oEvCurrent)
                    Case FormType.Modify
                        oF_Ev.Modify(oEvCurrent)
                End Select
            End If
            Return oEvCurrent
        Catch ex As Exception
            ' On any exception, the message and stack trace are shown and Nothing is returned, so
            ' callers must handle a Nothing result.
            oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, f.ao(877435428), MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function OpenForm2(oOpeningType As Object, oHandleParent As System.IntPtr, Arg As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(oOpeningType As Object, oHandleParent As System.IntPtr, Arg As Object()) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        If Not oF_ENM Is Nothing AndAlso oF_ENM.IsHandleCreated AndAlso Not oF_ENM.Disposing AndAlso Not oF_ENM.IsDisposed Then
            ' Cursor is an ambient property, so giving the note pad an explicit Default cursor
            ' stops it from taking on the panel's NoMove2D cursor if it sits inside that panel.
            ' The else branch resets only the panel.
            If bExistCursor = True Then
                oF_ENM.Split_EventNote.Panel1.Cursor = System.Windows.Forms.Cursors.NoMove2D
                oF_ENM.RTB_NotePad.Cursor = System.Windows.Forms.Cursors.Default
            Else
                oF_ENM.Split_EventNote.Panel1.Cursor = System.Windows.Forms.Cursors.Default
            End If
        End If
    End Sub

    Public Function ReturnValue(Optional iCase As Integer = 0, Optional Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function
End Class
