Imports System.Net
Imports System.Text.RegularExpressions

' Internet access of the program: the connection check, the web client's settings and the text of a page.
Partial Public Module BddMod

    ''' <summary>
    ''' True when the internet may be used. bCheck: the network is checked (otherwise the connection is taken as
    ''' available). When it is not available, stMessage says so (stSubject names what needed it).
    ''' </summary>
    Public Function CheckInternetConnection(ByVal bCheck As Boolean, ByRef stMessage As String, Optional ByVal stSubject As String = "") As Boolean
        If Not bCheck Then Return True
        If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then Return True
        stMessage = If(oRM.GetString("InternetConnectionMissing"), "No internet connection.")
        If Not String.IsNullOrEmpty(stSubject) Then stMessage &= Environment.NewLine & stSubject
        Return False
    End Function

    ''' <summary>Gives a web client the system's proxy (with the user's credentials) and a browser's user agent.</summary>
    Public Sub Set_WebClientConfig(ByVal oWebClient As WebClient)
        If oWebClient Is Nothing Then Exit Sub
        Dim oProxy As IWebProxy = WebRequest.GetSystemWebProxy()
        If oProxy IsNot Nothing Then oProxy.Credentials = CredentialCache.DefaultCredentials
        oWebClient.Proxy = oProxy
        oWebClient.Encoding = System.Text.Encoding.UTF8
        oWebClient.Headers(HttpRequestHeader.UserAgent) = "Mozilla/5.0 (compatible; GesFine)"
    End Sub

    ''' <summary>The text of an HTML page: tags removed, entities decoded, white space reduced to single spaces.</summary>
    Public Function Get_HTMLToTextTab(ByVal stHTML As String) As String
        If String.IsNullOrEmpty(stHTML) Then Return String.Empty
        Dim stText As String = Regex.Replace(stHTML, "<(script|style)[^>]*>.*?</\1>", " ", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        stText = Regex.Replace(stText, "<[^>]*>", " ")
        stText = WebUtility.HtmlDecode(stText)
        Return Regex.Replace(stText, "\s+", " ").Trim()
    End Function

End Module
