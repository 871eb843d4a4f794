' Stand-in for the outside quote servers (currency rates, security prices, live prices) that GesFine's imports
' download from, which cannot be had here. A tiny HTTP server on 127.0.0.1 (port: first argument, default 8642):
'     mono out/QuoteServer.exe 8642
' A GET (query string) or POST (form body) with code (one or several codes joined by ","), from and to (dates
' yyyy-MM-dd; from defaults to to, to to today) is answered with a CSV text, a header row and one row a code and
' a day: Code;Date;Value. The value is computed from what is asked: 1 + (sum of the code's characters mod 97) / 100
' + the day of the month / 10000, four decimals (USD on 2026-12-10: 1.421). A GesFine source (T_Source) points at
' it by its URL and a format (T_Format) describes its columns.
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Net
Imports System.Text

Public Module QuoteServer

    Public Sub Main(ByVal args As String())
        Dim iPort As Integer = If(args.Length > 0, CInt(args(0)), 8642)
        Start(iPort)
        Console.WriteLine("Quote server on http://127.0.0.1:" & iPort & "/ (Enter to stop)")
        Console.ReadLine()
    End Sub

    ''' <summary>Starts the server on 127.0.0.1:iPort; it answers on a background thread until the listener is stopped.</summary>
    Public Function Start(ByVal iPort As Integer) As HttpListener
        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & iPort & "/")
        oListener.Start()
        Dim oThread As New Threading.Thread(Sub() Serve(oListener)) With {.IsBackground = True}
        oThread.Start()
        Return oListener
    End Function

    Private Sub Serve(ByVal oListener As HttpListener)
        While oListener.IsListening
            Dim oContext As HttpListenerContext
            Try
                oContext = oListener.GetContext()
            Catch
                Return
            End Try
            Dim oQuery As NameValueCollection = oContext.Request.QueryString
            If oContext.Request.HttpMethod = "POST" Then
                Using oReader As New IO.StreamReader(oContext.Request.InputStream)
                    oQuery = New NameValueCollection
                    For Each stPair As String In oReader.ReadToEnd().Split("&"c)
                        Dim astPair As String() = stPair.Split("="c)
                        If astPair.Length = 2 Then oQuery(Uri.UnescapeDataString(astPair(0))) = Uri.UnescapeDataString(astPair(1).Replace("+", " "))
                    Next
                End Using
            End If
            Dim abAnswer As Byte() = Encoding.UTF8.GetBytes(Answer(oQuery))
            oContext.Response.ContentType = "text/csv; charset=utf-8"
            oContext.Response.OutputStream.Write(abAnswer, 0, abAnswer.Length)
            oContext.Response.Close()
        End While
    End Sub

    ''' <summary>The CSV answer to a request (see the top of the file).</summary>
    Public Function Answer(ByVal oQuery As NameValueCollection) As String
        Dim dTo As Date = If(String.IsNullOrEmpty(oQuery("to")), Date.Today, Date.ParseExact(oQuery("to"), "yyyy-MM-dd", CultureInfo.InvariantCulture))
        Dim dFrom As Date = If(String.IsNullOrEmpty(oQuery("from")), dTo, Date.ParseExact(oQuery("from"), "yyyy-MM-dd", CultureInfo.InvariantCulture))
        Dim oText As New StringBuilder("Code;Date;Value" & vbCrLf)
        For Each stCode As String In If(oQuery("code"), String.Empty).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim iSum As Integer = 0
            For Each c As Char In stCode.Trim
                iSum += AscW(c)
            Next
            Dim dDay As Date = dFrom
            While dDay <= dTo
                Dim dcValue As Decimal = 1D + (iSum Mod 97) / 100D + dDay.Day / 10000D
                oText.Append(stCode.Trim & ";" & dDay.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & ";" & dcValue.ToString("0.0000", CultureInfo.InvariantCulture) & vbCrLf)
                dDay = dDay.AddDays(1)
            End While
        Next
        Return oText.ToString
    End Function

End Module
