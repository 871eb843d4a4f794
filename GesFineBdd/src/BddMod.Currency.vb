Imports System.Data.SQLite
Imports System.Net

' The currencies the user manages (F_Cur, 010: table TableCurrencyManaged) and the import of a source's data from
' the internet (F_Cur 010, 038).
Partial Public Module BddMod

    ''' <summary>
    ''' Fills oComboBox with the codes of the managed currencies (TableCurrencyManaged) and selects stSelected (else
    ''' the first one). bEmpty puts an empty entry first. bInProgress is raised meanwhile.
    ''' </summary>
    Public Sub Get_CurrencyCombo(ByVal oComboBox As ComboBox, ByVal bEmpty As Boolean, ByVal stSelected As String, ByRef bInProgress As Boolean)
        Dim oDataSet As New DataSet
        LoadTableBddInTableDts("TableCurrencyManaged", "SELECT id_cy FROM TableCurrencyManaged ORDER BY id_cy;", oConnection, oDataSet)
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.Items.Clear()
            If bEmpty Then oComboBox.Items.Add(String.Empty)
            For Each oRow As DataRow In oDataSet.Tables("TableCurrencyManaged").Rows
                oComboBox.Items.Add(oRow("id_cy").ToString())
            Next
            Dim iIndex As Integer = If(String.IsNullOrEmpty(stSelected), -1, oComboBox.FindStringExact(stSelected))
            If iIndex < 0 AndAlso oComboBox.Items.Count > 0 Then iIndex = 0
            oComboBox.SelectedIndex = iIndex
        Finally
            bInProgress = bBefore
        End Try
    End Sub

    ''' <summary>
    ''' Imports the data of oSource from the internet for each request of arRequests: the source's address is read for
    ''' each reference code (its parameters of type Code/ISIN take the code, DateBegin/DateEnd the request's dates) and
    ''' the values of the source's elements are taken from the page (Ligne: the line numbered stValue; Balise: the
    ''' text of the tags stValue; BaliseAttribut: "tag@attribute"). oListResult receives, per code, the values found
    ''' (a SortedList of String arrays). The status strip shows the connection while it runs.
    ''' </summary>
    Public Sub ImportNetData(ByVal oForm As Form, ByVal oStrip As StatusStrip, ByVal oImageList As ImageList, ByVal oConnectionBdd As SQLiteConnection,
                             ByVal oDataSet As DataSet, ByVal oDataRow As DataRow, ByVal oSource As Source, ByVal arRequests() As SourceDataToImport,
                             ByRef oListResult As Object, ByVal stTitle As String, ByVal iProgress As Integer, ByVal iProgressMax As Integer)
        If oSource.iIdSource <= 0 OrElse String.IsNullOrEmpty(oSource.stURL) OrElse arRequests Is Nothing Then Exit Sub
        Dim oResult As New SortedList
        If oStrip IsNot Nothing Then LogNetONOFF(oStrip, oImageList, True, ImportType.Online)
        Try
            Using oWebClient As New WebClient
                Set_WebClientConfig(oWebClient)
                If oSource.iEncoding > 0 Then oWebClient.Encoding = System.Text.Encoding.GetEncoding(oSource.iEncoding)
                If Not String.IsNullOrEmpty(oSource.stCookiesString) Then oWebClient.Headers(HttpRequestHeader.Cookie) = oSource.stCookiesString
                If oSource.oSourceIdentification = SourceIdentification.Login AndAlso Not String.IsNullOrEmpty(oSource.stLogin) Then
                    oWebClient.Credentials = New NetworkCredential(oSource.stLogin, oSource.stPassword)
                End If
                For Each oRequest As SourceDataToImport In arRequests
                    If oRequest.slListCodeReference Is Nothing Then Continue For
                    For Each stCode As String In oRequest.slListCodeReference.Keys
                        Dim stAddress As String = Get_SourceAddress(oSource, stCode, oRequest)
                        Dim stPage As String
                        If oSource.oSourceMethod = SourceMethod.Post Then
                            oWebClient.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                            stPage = oWebClient.UploadString(oSource.stURL, Get_SourceParameters(oSource, stCode, oRequest))
                        Else
                            stPage = oWebClient.DownloadString(stAddress)
                        End If
                        If Not oResult.ContainsKey(stCode) Then oResult.Add(stCode, Get_SourceElementValues(oSource, stPage))
                    Next
                Next
            End Using
        Finally
            If oStrip IsNot Nothing Then LogNetONOFF(oStrip, oImageList, False, ImportType.Online)
        End Try
        oListResult = oResult
    End Sub

    ' The parameters string of the source with the request's values put in: {n} is parameter n of the source.
    Private Function Get_SourceParameters(ByVal oSource As Source, ByVal stCode As String, ByVal oRequest As SourceDataToImport) As String
        Dim stParameters As String = If(oSource.stParametersString, String.Empty)
        If oSource.strListOfParameters Is Nothing Then Return stParameters
        For Each oParameter As SourceParameter In oSource.strListOfParameters
            Dim stValue As String = String.Empty
            Select Case oParameter.oParameter
                Case SourceParameterType.Code, SourceParameterType.ISIN : stValue = stCode
                Case SourceParameterType.DateBegin : stValue = oRequest.dDateLast.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                Case SourceParameterType.DateEnd : stValue = oRequest.dDateEnd.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            End Select
            stParameters = stParameters.Replace("{" & oParameter.iIndex & "}", Uri.EscapeDataString(stValue))
        Next
        Return stParameters
    End Function

    Private Function Get_SourceAddress(ByVal oSource As Source, ByVal stCode As String, ByVal oRequest As SourceDataToImport) As String
        Dim stParameters As String = Get_SourceParameters(oSource, stCode, oRequest)
        If stParameters = String.Empty Then Return oSource.stURL
        Return oSource.stURL & If(oSource.stURL.Contains("?"), "&", "?") & stParameters.TrimStart("?"c, "&"c)
    End Function

    ' The values of the source's elements read from a page, in the elements' order.
    Private Function Get_SourceElementValues(ByVal oSource As Source, ByVal stPage As String) As String()
        If oSource.strListOfElements Is Nothing Then Return New String() {stPage}
        Dim oValues As New List(Of String)
        Dim stLines() As String = stPage.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
        For Each oElement As SourceElement In oSource.strListOfElements
            Dim stValue As String = If(oElement.stValue, String.Empty)
            Select Case oElement.oElementNavigation
                Case SourceElementNavigation.Ligne
                    Dim iLine As Integer
                    oValues.Add(If(Integer.TryParse(stValue, iLine) AndAlso iLine >= 1 AndAlso iLine <= stLines.Length, stLines(iLine - 1), String.Empty))
                Case SourceElementNavigation.Balise
                    For Each oMatch As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(stPage, "<" & Text.RegularExpressions.Regex.Escape(stValue) & "\b[^>]*>(.*?)</" & Text.RegularExpressions.Regex.Escape(stValue) & ">", Text.RegularExpressions.RegexOptions.IgnoreCase Or Text.RegularExpressions.RegexOptions.Singleline)
                        oValues.Add(Get_HTMLToTextTab(oMatch.Groups(1).Value))
                    Next
                Case SourceElementNavigation.BaliseAttribut
                    Dim stParts() As String = stValue.Split("@"c)
                    If stParts.Length = 2 Then
                        For Each oMatch As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(stPage, "<" & Text.RegularExpressions.Regex.Escape(stParts(0)) & "\b[^>]*\b" & Text.RegularExpressions.Regex.Escape(stParts(1)) & "\s*=\s*[""']([^""']*)[""']", Text.RegularExpressions.RegexOptions.IgnoreCase)
                            oValues.Add(WebUtility.HtmlDecode(oMatch.Groups(1).Value))
                        Next
                    End If
                Case Else
                    oValues.Add(stPage)
            End Select
        Next
        Return oValues.ToArray()
    End Function

End Module
