' Stand-in for the search engine that CRank asks for result pages; there is none on this machine.
' Usage: SearchEngine.exe PORT PAGELIST. It answers GET /search?q=..&num=..[&start=..] on every
' address of this machine at PORT, also in proxy form, so http_proxy can point at it. PAGELIST
' holds one page a line: address, title and text, tab-separated. The pages whose title or text
' contain each space-separated word of q, ignoring case, are counted in file order, and the num
' of them from start come back as "<p class=g><a href=ADDRESS>TITLE</a> TEXT" blocks in a UTF-8
' HTML page.
Module SearchEngine
    Sub Main(ByVal args() As String)
        Dim pages() As String = IO.File.ReadAllLines(args(1))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            If context.Request.Url.AbsolutePath <> "/search" Then
                context.Response.StatusCode = 404
                context.Response.Close()
                Continue Do
            End If
            Dim query = Web.HttpUtility.ParseQueryString(context.Request.Url.Query, Text.Encoding.UTF8)
            Dim q As String = query("q")
            Dim start As Integer = CInt(Val(query("start")))
            Dim num As Integer = CInt(Val(query("num")))
            Dim html As New Text.StringBuilder("<html><body>" & vbCrLf)
            Dim found As Integer = 0
            For Each page As String In pages
                Dim fields() As String = page.Split(ControlChars.Tab)
                If fields.Length = 3 AndAlso q.Split(" "c).All(Function(word) fields(1).IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0 _
                        OrElse fields(2).IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0) Then
                    If found >= start And found < start + num Then
                        html.Append("<p class=g><a href=" & fields(0) & ">" & fields(1) & "</a> " & fields(2) & vbCrLf)
                    End If
                    found += 1
                End If
            Next
            html.Append("</body></html>")
            Dim body() As Byte = Text.Encoding.UTF8.GetBytes(html.ToString())
            context.Response.ContentType = "text/html; charset=UTF-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub
End Module
