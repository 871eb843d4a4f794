' Declares the members through which callers drive a plugin that supplies a Windows Forms form.
' Callers use it to load, reset and reload data, exchange parameter strings, read the plugin's
' items and controls, and open further forms. The interface holds no state and enforces no call
' order, so any sequencing is left to implementations.
Imports System.Windows.Forms

Public Interface IPlugin

    Function ReturnPlugin() As Form
    Sub LoadDataAll(ByVal oRefreshType As Integer)
    Sub LoadData1(ByVal oRefreshType As Integer)
    Sub LoadData2(ByVal oRefreshType As Integer)
    Sub LoadDataNo(ByVal oRefreshType As Integer)
    Sub ReloadUserInterface()
    Sub ReloadDateToday()
    Sub ResetData()
    Sub ApplyParameters(ByVal stParameters As String)
    Function ReturnParametersSelected() As String
    ''' <summary>
    ''' This getter and DefineParametersSaved below key saved parameter strings by the same integer
    ''' sub-plugin index.
    ''' </summary>
    Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String
    Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String)
    Function ReturnRanking() As String
    Function ReturnSelectedItem() As Object
    ''' <summary>
    ''' The ByRef string lets an implementation pass a second result back to the caller alongside
    ''' the returned object.
    ''' </summary>
    Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object
    Function ReturnAllItems() As Object
    Function ReturnControlOfItems() As Object
    Function ReturnNamesOfFormsDependingHolder() As String
    Function ReturnIndexAndDisplayNamesOfSubPlugin() As String
    Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer)
    Function ReturnTablesBddAssociated() As String
    Function ReturnPluginSelectToShow() As String
    Function ReturnMultiModeTicking() As Boolean
    Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object)
    Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object
    Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object
    Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object
    Sub ChangeCursor(ByVal bExistCursor As Boolean)
    ''' <summary>
    ''' A caller that omits the arguments passes iCase 0 and Arg Nothing, so implementations must
    ''' accept a Nothing array.
    ''' </summary>
    Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg As Object() = Nothing) As Object
    Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object
    Function ReturnIndexOfColumnsCollectionToApply() As Integer()

End Interface
