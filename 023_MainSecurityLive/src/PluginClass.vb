' Hosts an F_SLive form inside this plugin, a Form itself, as a borderless child that fills it,
' and exposes it to a parent host through IPlugin. ReturnPlugin builds the child on its first call
' through OpenForm. OpenForm seeds and checks the column-display setting in the reference XML
' document, turns on a non-public property of the grid by reflection, and runs the form's handler,
' translation and presentation setup. Later load, reload and reset calls reach the form through
' Invoke with delegates the form exposes, but only while its handle exists and it is not being
' disposed. The classification id is saved and restored through a plugin parameter string that
' ReturnParametersSelected builds and ApplyParameters parses, both using the shared
' SecurityLiveSetting.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports GesFineBdd

Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    ''' <summary>
    ''' Embedded child form; it stays Nothing until OpenForm runs, which is why every member checks
    ''' it before use.
    ''' </summary>
    Private oLiveForm As F_SLive

#Region " IPlugin Interface"

    Private Sub OpenForm()
        Dim oTypeDocument As Type
        Dim oProperty As Reflection.PropertyInfo

        ' The path template is filled with the DLL name and the key name to test whether the
        ' column-display key already exists.
        Dim stPathXmlSearch As String = BddMod.Get_PathXmlSearch()

        ' Creating the key as empty on first use means the later GetXml_KeyString reads find a
        ' node; the check at the DGV_Ctrl step then replaces the empty value with the defaults.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, "Livestock_List_GesFine.DLL", "SLiveStock_List")) Is Nothing Then
            BddMod.SetXml_KeyValue("SLiveStock_List", String.Empty, "Livestock_List_GesFine.DLL")
        End If

        oLiveForm = New F_SLive()

        ' WinForms refuses to add a top-level Form to a Controls collection, so TopLevel must be
        ' False before Controls.Add; suspending layout keeps the docking from being laid out step
        ' by step.
        SuspendLayout()
        oLiveForm.TopLevel = False
        oLiveForm.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oLiveForm)
        oLiveForm.Dock = DockStyle.Fill
        ResumeLayout(False)

        oTypeDocument = oLiveForm.GetDataGrid().GetType()
        ' The property is looked up with NonPublic instance binding because it is not public on
        ' the grid's type; its name comes from GesFineMsg.
        oProperty = oTypeDocument.GetProperty(GesFineMsg.Sql_DoubleBuffered._T, (Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic))
        oProperty.SetValue(oLiveForm.GetDataGrid(), True, Nothing)


        ' Resets the grid columns to their default display and keeps the resulting default setting
        ' string, with the hidden index column's position passed in, so it can be written back
        ' below.
        ColumnDefault.SLive = BddMod.DGV_Reset_DisplayColumn(oLiveForm.GetDataGrid().Columns(), oLiveForm.GetHiddenIndexColumn().Index)

        ' If the stored setting does not match the current column count, for example after columns
        ' were added, it is overwritten with the defaults before being applied.
        If BddMod.DGV_Ctrl_DisplayColumn(oLiveForm.GetDataGrid().Columns.Count(), BddMod.GetXml_KeyString(BddMod.XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL")) = False Then
            BddMod.SetXml_KeyValue("SLiveStock_List", ColumnDefault.SLive, "Livestock_List_GesFine.DLL")
        End If

        BddMod.DGV_Apply_DisplayColumn(oLiveForm.GetDataGrid().Columns(), BddMod.GetXml_KeyString(BddMod.XmlDocReference, "SLiveStock_List", "Livestock_List_GesFine.DLL"), False)


        ' Handlers are attached first, then texts are translated, then presentation is applied;
        ' ReloadUserInterface repeats the last two in the same order.
        oLiveForm.Handler_F_SLive()
        oLiveForm.Translate_F_SLive(oLiveForm)
        oLiveForm.Presentation_F_SLive(oLiveForm)

        ' The help namespace is read from the XML key named by GesFineMsg, with an empty section
        ' name.
        oLiveForm.GetHelpProvider().HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, GesFineMsg.Sql_HelpNamespacePlugin._T, String.Empty)

        oLiveForm.Show()

        ' The plugin form itself is also made borderless and non-top-level so the parent host can
        ' embed the Form that ReturnPlugin returns.
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False

        Visible = True
    End Sub

#Region "Load Data"
    ''' <summary>
    ''' Load all data needed
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' Invoke needs a created handle and a live control, so calls made before OpenForm or
        ' during or after disposal do nothing.
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Parameters are reloaded before the main load so the main load sees them; Invoke
                ' runs both synchronously on the form's UI thread.
                oLiveForm.Invoke(oLiveForm.LoadParameterDelegate)
                ' The host passes a plain Integer, which is cast to BddMod.RefreshType before
                ' being handed to the main-load delegate.
                oLiveForm.Invoke(oLiveForm.LoadMainDelegate, New Object() {CType(oRefreshType, BddMod.RefreshType)})
            End If
        End If
    End Sub
    ''' <summary>
    ''' Load data to stay up to date for example
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Unlike LoadDataAll and LoadData2, this only refreshes the main data and leaves
                ' the loaded parameters as they are.
                oLiveForm.Invoke(oLiveForm.LoadMainDelegate, New Object() {CType(oRefreshType, BddMod.RefreshType)})
            End If
        End If
    End Sub
    ''' <summary>
    ''' Code after Param change
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Same sequence as LoadDataAll: parameters first, then the main load.
                oLiveForm.Invoke(oLiveForm.LoadParameterDelegate)
                oLiveForm.Invoke(oLiveForm.LoadMainDelegate, New Object() {CType(oRefreshType, BddMod.RefreshType)})
            End If
        End If
    End Sub
    ''' <summary>
    ''' Check if data valid before get it
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

    End Sub
#End Region

    ''' <summary>
    ''' Call from parent form if change language for example.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' The form is passed as the argument to its own translation and presentation
                ' delegates, as in OpenForm.
                oLiveForm.Invoke(oLiveForm.Translate_F_SLiveDelegate, New Object() {oLiveForm})
                oLiveForm.Invoke(oLiveForm.Presentation_F_SLiveDelegate, New Object() {oLiveForm})
            End If
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday

    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Runs the erase button's click handler as if it had been clicked, with Nothing
                ' for both sender and event arguments.
                oLiveForm.Invoke(oLiveForm.Btn_S_Live_Erase_ClickDelegate, New Object() {Nothing, Nothing})
            End If
        End If
    End Sub

#Region "Parameters"

    ''' <summary>
    ''' Apply parameters for plugin when it reopened
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Dim stTByPlugin() As String
        Dim stTSubParamByPlugin() As String
        Dim stTBddRelatedByPlugin() As String
        Dim stTParamByPlugin() As String
        Dim stTParamValue() As String

        Try
            If oLiveForm IsNot Nothing Then
                If oLiveForm.IsHandleCreated = True AndAlso _
                oLiveForm.Disposing = False AndAlso _
                oLiveForm.IsDisposed = False Then
                    If stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                        ' Expected layout: entries separated by ";", each
                        ' "<plugin>|…/<key>=<value>,<key>=<value>". For example "P|x/C=5", where P
                        ' is the text of Sql_PerformanceMonitorPlugin and C that of
                        ' Sql_Classification, sets iIdClassification to 5.
                        stTByPlugin = stParameters.Split(CChar(";"))
                        For Each stByPlugin As String In stTByPlugin
                            stTSubParamByPlugin = stByPlugin.Split(CChar("/"))
                            ' Split always returns at least one element, so index 0 exists even
                            ' when there is no "|".
                            stTBddRelatedByPlugin = stTSubParamByPlugin(0).Trim().Split(CChar("|"))

                            ' Entries for other plugins, and entries without a "/" part, are
                            ' skipped.
                            If stTBddRelatedByPlugin(0).Trim() = GesFineMsg.Sql_PerformanceMonitorPlugin._T AndAlso stTSubParamByPlugin.Length > 1 Then
                                stTParamByPlugin = stTSubParamByPlugin(1).Trim().Split(CChar(","))

                                For Each stParam As String In stTParamByPlugin
                                    stTParamValue = stParam.Split(CChar("="))

                                    ' Items without "=" are ignored; keys other than the
                                    ' classification pass through the Select without effect.
                                    If stTParamValue.Length > 1 Then
                                        ' The shared busy flag is raised only while a value is
                                        ' being assigned and is cleared again afterwards or in the
                                        ' Catch.
                                        SecurityLiveVariable.bGlobalInProgress = True
                                        Select Case stTParamValue(0).Trim()
                                            Case GesFineMsg.Sql_Classification._T
                                                ' A non-numeric value makes CInt throw; control then
                                                ' jumps to the Catch, and any classification items
                                                ' after it are not applied.
                                                SecurityLiveSetting.iIdClassification = CInt(stTParamValue(1).Trim())
                                        End Select
                                        SecurityLiveVariable.bGlobalInProgress = False
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            ' The busy flag is cleared first so a failed parse does not leave it stuck at True.
            SecurityLiveVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineMsg.Sql_PerformanceMonitorPlugin._T, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Get specific parameters when parent save parameters
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        ' Stays empty when the form is not available, so nothing is saved for this plugin.
        Dim stParameter As String = String.Empty

        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Written in the form ApplyParameters reads: "<plugin>/<classification>=<id>".
                stParameter = GesFineMsg.Sql_PerformanceMonitorPlugin._T & "/" & GesFineMsg.Sql_Classification._T & "=" & SecurityLiveSetting.iIdClassification
            End If
        End If

        Return stParameter
    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved

        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved

    End Sub

#End Region

#Region "Provide Data"
    ''' <summary>
    ''' Send Data Selected to parent form to be used by others forms for plugin
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Returns only the first selected row, or Nothing when no row is selected.
                If oLiveForm.GetDataGrid().SelectedRows.Count > 0 Then
                    Return oLiveForm.GetDataGrid().SelectedRows(0)
                End If
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Send Data Ticked selected to parent form to be used by others forms for plugin
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Returns the grid's row collection itself rather than a list of values.
                Return oLiveForm.GetDataGrid().Rows
            End If
        End If

        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If oLiveForm IsNot Nothing Then
            If oLiveForm.IsHandleCreated = True AndAlso _
            oLiveForm.Disposing = False AndAlso _
            oLiveForm.IsDisposed = False Then
                ' Hands the parent the grid control itself.
                Return oLiveForm.GetDataGrid()
            End If
        End If

        Return Nothing
    End Function
#End Region

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

#Region "Sub Main Plugin used for this form"
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin

    End Sub
#End Region

    ''' <summary>
    ''' Send Ranking to parent form
    ''' </summary>
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        ' Ranking and display name are both texts from GesFineMsg, one from the Sql_ group and one
        ' from the Sys_ group.
        Return GesFineMsg.Sql_SecurityLive._T
    End Function

    ''' <summary>
    ''' Display Name send to parent form
    ''' </summary>
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return GesFineMsg.Sys_SecurityLive._T
    End Function

    ''' <summary>
    ''' Define Multi Mode on Ticking of data
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    ''' <summary>
    ''' Apply Mode ticking getting from parent form
    ''' </summary>
    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

    End Sub

#Region "Open Window"
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        ' Table names are joined with ";", the same separator ApplyParameters uses between
        ' entries.
        Return GesFineMsg.Sql_ClientDetail._T & ";" & GesFineMsg.Sql_ReSalaryYear._T
    End Function

    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor

    End Sub


    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Always a single-element array holding 1.
        Return New Integer() {1}
    End Function

#End Region

    Public Function ReturnPlugin() As Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        ' The form is built only once, and later calls return the same host. If OpenForm throws
        ' after assigning oLiveForm, it is not rebuilt on the next call.
        If oLiveForm Is Nothing Then
            OpenForm()
        End If

        Return Me
    End Function

#End Region

End Class
