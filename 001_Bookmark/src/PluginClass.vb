' Embeds a bookmark form inside a borderless, non-top-level plugin form and exposes it to a host
' application through the IPlugin interface. On construction it writes default Bookmark settings
' into the shared XML configuration if they are missing. It then docks a BookmarkForm as a child
' control and runs its handler, translation and presentation setup in that order. The host later
' calls the refresh members, which marshal work onto the form's UI thread through delegates, and
' the query members, which read the form's TV_B tree. Most other interface members do nothing and
' return Nothing or an empty string.
Imports System
Imports PluginUIInterface
Imports System.Windows.Forms
Imports System.ComponentModel
Imports GesFineClass.ClassMod
Imports GesFineBdd.BddMod
Imports GesFineIcon
Imports GesFineMsg.MsgBoxMod
Imports GesFineBdd.My.Resources

Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements PluginUIInterface.IPlugin

    ''' <summary>
    ''' Never assigned in this class, so the Dispose check below leaves it alone unless a designer
    ''' adds components.
    ''' </summary>
    Private components As System.ComponentModel.Container = Nothing
    ''' <summary>
    ''' Created once in InitializeComponent; every member that touches it tests for Nothing first,
    ''' so the host may call them before construction finishes or after a failure.
    ''' </summary>
    Private oF_BM As BookmarkForm

    ''' <summary>
    ''' InitializeComponent adds DisplayBookmarkPanel (True) and DelayBeforeLoad (150) under
    ''' Bookmark only when their XML nodes are absent, so saved user values are kept. The child
    ''' form's TopLevel must be False before it is added to Controls, because WinForms rejects a
    ''' top-level form as a child control.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub 'New

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The docked bookmark form sits in Controls, so MyBase.Dispose releases it along with this
        ' form.
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub 'Dispose

    Private Sub InitializeComponent()
        Dim stPath As String

        stPath = GesFineBdd.BddMod.Get_PathXmlSearch
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stPath, "Bookmark", "DisplayBookmarkPanel")) Is Nothing _
        Then GesFineBdd.BddMod.SetXml_KeyValue("DisplayBookmarkPanel", True, "Bookmark")
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stPath, "Bookmark", "DelayBeforeLoad")) Is Nothing _
        Then GesFineBdd.BddMod.SetXml_KeyValue("DelayBeforeLoad", 150, "Bookmark")

        oF_BM = New BookmarkForm

        Me.SuspendLayout()
        oF_BM.TopLevel = False
        oF_BM.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oF_BM)
        oF_BM.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        oF_BM.Handler_F_BM
        oF_BM.Translate_F_BM(oF_BM)
        oF_BM.Presentation_F_BM(oF_BM)
        oF_BM.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "HelpChmFile", String.Empty)
        oF_BM.Show()

        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' The host receives this container form, with the bookmark form already docked inside it.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        Return Me
    End Function

    ''' <summary>
    ''' Invoke throws when the target has no window handle, so the reload is skipped silently until
    ''' the handle exists. Invoke runs LoadBookmarkDelegate synchronously on the form's thread. The
    ''' refresh type is ignored.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If Not oF_BM Is Nothing Then If oF_BM.IsHandleCreated Then oF_BM.Invoke(oF_BM.LoadBookmarkDelegate)
    End Sub 'LoadDataAll

    ''' <summary>
    ''' Same synchronous reload as LoadDataAll, whatever the refresh type.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Not oF_BM Is Nothing Then If oF_BM.IsHandleCreated Then oF_BM.Invoke(oF_BM.LoadBookmarkDelegate)
    End Sub 'LoadData1 

    ''' <summary>
    ''' Same synchronous reload as LoadDataAll, whatever the refresh type.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not oF_BM Is Nothing Then If oF_BM.IsHandleCreated Then oF_BM.Invoke(oF_BM.LoadBookmarkDelegate)
    End Sub 'LoadData2
    ''' <summary>
    ''' This refresh request leaves the bookmarks untouched.
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub 'LoadDataNo
    ''' <summary>
    ''' Re-applies translation and then presentation, in the same order as at construction, passing
    ''' the form itself as the single argument each delegate expects.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Not oF_BM Is Nothing Then If oF_BM.IsHandleCreated Then oF_BM.Invoke(oF_BM.Translate_F_BMDelegate, New System.Object() {oF_BM})
        If Not oF_BM Is Nothing Then If oF_BM.IsHandleCreated Then oF_BM.Invoke(oF_BM.Presentation_F_BMDelegate, New System.Object() {oF_BM})
    End Sub 'ReloadUserInterface

    ''' <summary>
    ''' No date-dependent data here, so today's date change, reset and parameter application are all
    ''' no-ops.
    ''' </summary>
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
    End Sub 'ResetData

    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
    End Sub 'ApplyParameters

    ''' <summary>
    ''' Selection parameters are not supported, so the host always gets an empty string.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Return String.Empty
    End Function 'ReturnParametersSelected

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function 'ReturnParametersSaved

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub 'DefineParametersSaved

    ''' <summary>
    ''' Requires a selected node whose Tag holds a Bookmark or Nothing; any other Tag type makes
    ''' CType throw.
    ''' </summary>
    Public Function ReturnSelectedItem() As System.Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If Not oF_BM Is Nothing Then
            Return CType(oF_BM.TV_B.SelectedNode.Tag, GesFineBdd.BddMod.Bookmark)
        Else : Return Nothing
        End If
    End Function 'ReturnSelectedItem

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As System.Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function 'ReturnCheckedItem

    ''' <summary>
    ''' Hands back the tree's own node collection, so changes made through it show in the tree.
    ''' </summary>
    Public Function ReturnAllItems() As System.Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Not oF_BM Is Nothing Then
            Return oF_BM.TV_B.Nodes
        Else
            Return Nothing
        End If
    End Function 'ReturnAllItems

    ''' <summary>
    ''' Exposes the TreeView itself so the host can work with the bookmark items directly.
    ''' </summary>
    Public Function ReturnControlOfItems() As System.Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Not oF_BM Is Nothing Then
            Return oF_BM.TV_B
        Else
            Return Nothing
        End If
    End Function 'ReturnControlOfItems

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function 'ReturnNamesOfFormsDependingHolder

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function 'ReturnIndexAndDisplayNamesOfSubPlugin

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub 'SelectSubMainPlugin 
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return String.Empty
    End Function
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return String.Empty
    End Function 'ReturnPluginSelectToShow

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function 'ReturnMultiModeTicking

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub 'ApplyMultiModeTicking

    ''' <summary>
    ''' Tells the host that this plugin depends on the bookmark table named by BookmarkField.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return GesFineBdd.BddMod.BookmarkField
    End Function 'ReturnTablesBddAssociated


    ''' <summary>
    ''' No secondary forms are offered; OpenForm1 to OpenForm3 all return Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As System.Object) As System.Object Implements IPlugin.OpenForm1
        Return Nothing
    End Function 'OpenForm1

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As System.Object) As System.Object Implements IPlugin.OpenForm2
        Return Nothing
    End Function 'OpenForm2

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As System.Object) As System.Object Implements IPlugin.OpenForm3
        Return Nothing
    End Function 'OpenForm3


    ''' <summary>
    ''' Cursor changes from the host are ignored.
    ''' </summary>
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
    End Sub 'ChangeCursor
    ''' <summary>
    ''' Retourne la valeur indiquee par l'indicateur 
    ''' </summary>
    ''' <param name="iCase">Indicateur du choix utilise</param>
    ''' <param name="Arg">Tableau de valeur</param>
    ''' <returns>Value defini dans le/les dependant(s) sous programme(s)</returns>
    ''' <remarks>l'usage est defini par le developeur du plugin</remarks>
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As System.Object = Nothing) As System.Object Implements PluginUIInterface.IPlugin.ReturnValue
        ' No value cases are defined, so every iCase returns Nothing.
        Return Nothing
    End Function 'ReturnValue
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As System.Object Implements IPlugin.ReturnControl
        ' No control cases are defined, so every iCase returns Nothing.
        Return Nothing
    End Function
    ''' <summary>
    ''' Return the index of column usable by user for the export 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>The return value could be null or nothing or an empty array. In this case, all columns are exported</remarks>
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function 'ReturnIndexOfColumnsCollectionToApply
End Class 'PluginClass
