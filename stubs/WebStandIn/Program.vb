' Stand-in for the web and the search engines: listens on 127.0.0.1 at the port given on the command
' line and answers as an HTTP proxy does, by the host of the requested URL, from the folder sites/HOST/.
' A GET of /search?q=WORDS on any host answers with a result page that links every stand-in page
' whose text holds all the words.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module Program
    Sub Main(ByVal args() As String)
        Dim sites As String = If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sites"))
        Start(CInt(args(0)), sites)
        Console.WriteLine("Answering on 127.0.0.1:" & args(0) & " from " & sites)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Starts listening and answering in the background; Stop the returned listener to end.</summary>
    Public Function Start(ByVal port As Integer, ByVal sites As String) As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim acceptor As New Threading.Thread(
            Sub()
                Try
                    Do
                        Dim client As TcpClient = listener.AcceptTcpClient()
                        ' A connection the client drops ends only its own answer.
                        Threading.ThreadPool.QueueUserWorkItem(
                            Sub()
                                Try
                                    Answer(client, sites)
                                Catch ex As Exception
                                End Try
                            End Sub)
                    Loop
                Catch ex As SocketException
                End Try
            End Sub)
        acceptor.IsBackground = True
        acceptor.Start()
        Return listener
    End Function

    Private Sub Answer(ByVal client As TcpClient, ByVal sites As String)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New IO.StreamReader(stream, Encoding.ASCII)
            Dim requestline() As String = reader.ReadLine().Split(" "c)
            Dim host As String = ""
            Dim header As String = reader.ReadLine()
            Do While Not String.IsNullOrEmpty(header)
                If header.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = header.Substring(5).Trim()
                header = reader.ReadLine()
            Loop
            Dim url As Uri = If(requestline(1).Contains("://"), New Uri(requestline(1)), New Uri("http://" & host & requestline(1)))
            Dim status As String = "200 OK"
            Dim body As String
            Dim query As String = Web.HttpUtility.ParseQueryString(url.Query)("q")
            If url.AbsolutePath = "/search" AndAlso query IsNot Nothing Then
                body = ResultPage(query, sites)
            Else
                Dim file As String = IO.Path.Combine(sites, url.Host, Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
                If IO.Directory.Exists(file) Then file = IO.Path.Combine(file, "index.html")
                If IO.File.Exists(file) Then
                    body = IO.File.ReadAllText(file)
                Else
                    status = "404 Not Found"
                    body = "<html><body>Not found</body></html>"
                End If
            End If
            Dim content() As Byte = Encoding.UTF8.GetBytes(body)
            Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf &
                "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            stream.Write(head, 0, head.Length)
            stream.Write(content, 0, content.Length)
        End Using
    End Sub

    ''' <summary>Links every page under sites whose text holds every word of the query.</summary>
    Private Function ResultPage(ByVal query As String, ByVal sites As String) As String
        Dim words() As String = query.Split(New Char() {" "c, "+"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim page As New StringBuilder("<html><body><h1>Results</h1>" & vbLf)
        For Each file As String In IO.Directory.GetFiles(sites, "*", IO.SearchOption.AllDirectories)
            Dim text As String = IO.File.ReadAllText(file)
            If words.All(Function(w) text.IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0) Then
                Dim link As String = "http://" & file.Substring(sites.Length).TrimStart(IO.Path.DirectorySeparatorChar).Replace(IO.Path.DirectorySeparatorChar, "/"c)
                page.Append("<p><a href=""" & link & """>" & link & "</a></p>" & vbLf)
            End If
        Next
        Return page.Append("</body></html>").ToString()
    End Function
End Module
