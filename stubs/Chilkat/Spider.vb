' Stand-in for Chilkat's Spider: crawls one site a page at a time over HTTP with .NET's own client,
' which follows the machine's proxy setting (http_proxy).
Imports System.Text.RegularExpressions
Namespace Chilkat
    Public Class Spider
        Private site As String
        Private unspidered As New List(Of String)
        Private spidered As New List(Of String)
        Private outbound As New List(Of String)
        Private avoidpatterns As New List(Of String)
        Private avoidoutboundpatterns As New List(Of String)
        Private mustmatchpatterns As New List(Of String)

        Public Property LastUrl As String
        Public Property LastHtml As String
        Public Property MaxUrlLen As Integer
        ''' <summary>Bytes; a larger response fails the fetch. 0 means no limit.</summary>
        Public Property MaxResponseSize As Integer
        ''' <summary>Milliseconds; a slower response fails the fetch. 0 means no limit.</summary>
        Public Property ReadTimeout As Integer
        Public Property CacheDir As String
        Public Property FetchFromCache As Boolean
        Public Property UpdateCache As Boolean

        Public Sub Initialize(ByVal url As String)
            site = New Uri(url).Host
            unspidered.Clear()
            unspidered.Add(url)
            outbound.Clear()
        End Sub

        Public Sub AddAvoidPattern(ByVal pattern As String)
            avoidpatterns.Add(pattern)
        End Sub

        Public Sub AddAvoidOutboundLinkPattern(ByVal pattern As String)
            avoidoutboundpatterns.Add(pattern)
        End Sub

        Public Sub AddMustMatchPattern(ByVal pattern As String)
            mustmatchpatterns.Add(pattern)
        End Sub

        Public ReadOnly Property NumUnspidered As Integer
            Get
                Return unspidered.Count
            End Get
        End Property

        Public Function GetUnspideredUrl(ByVal index As Integer) As String
            Return unspidered(index)
        End Function

        Public ReadOnly Property NumOutboundLinks As Integer
            Get
                Return outbound.Count
            End Get
        End Property

        Public Function GetOutboundLink(ByVal index As Integer) As String
            Return outbound(index)
        End Function

        ''' <summary>Fetches the next unspidered URL and sorts its links; False when none is left or the fetch fails.</summary>
        Public Function CrawlNext() As Boolean
            If unspidered.Count = 0 Then Return False
            LastUrl = unspidered(0)
            unspidered.RemoveAt(0)
            spidered.Add(LastUrl)
            Try
                LastHtml = Fetch(LastUrl)
            Catch ex As Exception
                LastHtml = ""
                Return False
            End Try
            Dim page As New Uri(LastUrl)
            For Each href As Match In Regex.Matches(LastHtml, "<a\s[^>]*href\s*=\s*[""']?([^""'\s>]+)", RegexOptions.IgnoreCase)
                Dim link As Uri = Nothing
                If Not Uri.TryCreate(page, System.Net.WebUtility.HtmlDecode(href.Groups(1).Value), link) Then Continue For
                If link.Scheme <> "http" AndAlso link.Scheme <> "https" Then Continue For
                Dim url As String = link.GetLeftPart(UriPartial.Query)
                If String.Equals(link.Host, site, StringComparison.OrdinalIgnoreCase) Then
                    If spidered.Contains(url) OrElse unspidered.Contains(url) Then Continue For
                    If MaxUrlLen > 0 AndAlso url.Length > MaxUrlLen Then Continue For
                    If Matches(url, avoidpatterns) Then Continue For
                    If mustmatchpatterns.Count > 0 AndAlso Not Matches(url, mustmatchpatterns) Then Continue For
                    unspidered.Add(url)
                ElseIf Not outbound.Contains(url) AndAlso Not Matches(url, avoidoutboundpatterns) Then
                    outbound.Add(url)
                End If
            Next
            Return True
        End Function

        ''' <summary>Wildcard patterns: * stands for any text, compared without regard to case.</summary>
        Private Shared Function Matches(ByVal url As String, ByVal patterns As List(Of String)) As Boolean
            For Each pattern As String In patterns
                If Regex.IsMatch(url, "^" & Regex.Escape(pattern).Replace("\*", ".*") & "$", RegexOptions.IgnoreCase Or RegexOptions.Singleline) Then Return True
            Next
            Return False
        End Function

        Private Function Fetch(ByVal url As String) As String
            Dim cachefile As String = Nothing
            If Not String.IsNullOrEmpty(CacheDir) Then
                Dim hash() As Byte = System.Security.Cryptography.SHA1.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(url))
                cachefile = CacheDir & BitConverter.ToString(hash).Replace("-", "") & ".html"
                If FetchFromCache AndAlso IO.File.Exists(cachefile) Then Return IO.File.ReadAllText(cachefile)
            End If
            Dim request As System.Net.HttpWebRequest = System.Net.WebRequest.Create(url)
            If ReadTimeout > 0 Then
                request.Timeout = ReadTimeout
                request.ReadWriteTimeout = ReadTimeout
            End If
            Dim body As New IO.MemoryStream
            Using response As System.Net.WebResponse = request.GetResponse(), stream As IO.Stream = response.GetResponseStream()
                Dim buffer(8191) As Byte
                Dim read As Integer = stream.Read(buffer, 0, buffer.Length)
                Do While read > 0
                    body.Write(buffer, 0, read)
                    If MaxResponseSize > 0 AndAlso body.Length > MaxResponseSize Then Throw New System.Net.WebException("Response larger than MaxResponseSize")
                    read = stream.Read(buffer, 0, buffer.Length)
                Loop
            End Using
            Dim html As String = System.Text.Encoding.UTF8.GetString(body.ToArray())
            If UpdateCache AndAlso cachefile IsNot Nothing Then
                IO.Directory.CreateDirectory(CacheDir)
                IO.File.WriteAllText(cachefile, html)
            End If
            Return html
        End Function
    End Class
End Namespace
