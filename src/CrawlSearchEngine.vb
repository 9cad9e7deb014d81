Imports Chilkat
Public Class CrawlSearchEngine
    Public Property canceltask As Boolean = False
    Dim avoidpattern As New AvoidPattern
    Dim spider As New Spider
    Public Function crawl(ByVal urllist As String) As StringArray
        Dim counter As Integer
        Dim finalurllist As New StringArray
        spider.Initialize(urllist)
        Dim nextStatus As Boolean = spider.CrawlNext()
        If nextStatus = True Then
            For counter = 0 To spider.NumOutboundLinks - 1
                finalurllist.Append(spider.GetOutboundLink(counter))
            Next
        End If
        Return finalurllist
    End Function
    Public Sub New()
        Dim avoidpatternarray As New StringArray
        Dim counter As Integer
        avoidpatternarray = avoidpattern.getavoidpattern()
        For counter = 0 To avoidpatternarray.Count - 1
            spider.AddAvoidOutboundLinkPattern(avoidpatternarray.GetString(counter))
        Next
        spider.AddAvoidOutboundLinkPattern("*.youtube.*")
    End Sub
End Class
