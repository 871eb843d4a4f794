Imports Microsoft.Win32

' The history of the plug-ins shown in the main window (Items: one {key, parameters} a visit, the newest
' first, shown in the tool bar's combo) and the currencies of the session.
Partial Public NotInheritable Class ItemRegistry

    ''' <summary>The key of the plug-in shown now ("key|tab").</summary>
    Public Shared HistoryCurrent As String = String.Empty
    ''' <summary>True while the user steps through the history (the visit is not added again).</summary>
    Public Shared HistoryEnabled As Boolean = False
    ''' <summary>The position in Items of the plug-in shown now.</summary>
    Public Shared HistoryTopItemIndex As Integer = 0

    Public Shared ReadOnly Property HistoryGetIndex As Integer
        Get
            Return HistoryTopItemIndex
        End Get
    End Property

    ''' <summary>The user steps through the history (True) or not.</summary>
    Public Shared Sub SetHistoryState(ByVal bEnabled As Boolean)
        HistoryEnabled = bEnabled
    End Sub

    ''' <summary>The history now stands at the position iIndex.</summary>
    Public Shared Sub SetHistoryState(ByVal iIndex As Integer)
        HistoryTopItemIndex = iIndex
    End Sub

    Public Shared Function GetCurrentItem() As String
        Return HistoryCurrent
    End Function

    Public Shared Function l_Enter() As String
        Return HistoryCurrent
    End Function

    Private Shared _activeTab As String = String.Empty
    Private Shared _currencyDefault As String = String.Empty

    ''' <summary>The plug-in the main window opens on (a bookmark's, else the home page).</summary>
    Public Shared Sub ChangeActiveTab(ByVal stKeyPlugin As String)
        _activeTab = stKeyPlugin
    End Sub

    Public Shared Function Get_MainPluginSelected() As String
        Return _activeTab
    End Function

    ''' <summary>The default currency of the database (ISO code).</summary>
    Public Shared Sub ChangeDefaultCurrency(ByVal stCurrency As String)
        _currencyDefault = stCurrency
    End Sub

    Public Shared Function Get_CurrencyDefault() As String
        Return _currencyDefault
    End Function

    ''' <summary>The currency of this computer's user, kept in the registry key of the program.</summary>
    Public Shared Function GetComputerCurrency() As String
        Return GesFineBdd.BddMod.GetReg_KeyString("Currency", String.Empty)
    End Function

    Public Shared Sub SetComputerCurrency(ByVal stCurrency As String)
        GesFineBdd.BddMod.SetReg_KeyString("Currency", stCurrency)
    End Sub

End Class
