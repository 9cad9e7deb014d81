Imports Chilkat
Public Class CrawlUrl
    Public Property canceltask As Boolean = False
    Dim avoidpattern As New AvoidPattern
    Dim spider As New Spider
    Dim vecdata1 As TypeClass.vecdata
    Public Function crawl(ByVal urllist As String) As TypeClass.crawldata
        Dim finalemailid As String
        Dim returndata As New TypeClass.crawldata
        Dim counter As Integer
        Dim finalemaillist As New StringArray
        Dim seenemaillist As New StringArray
        seenemaillist.Unique = True
        spider.Initialize(urllist)
        Dim nextStatus As Boolean = spider.CrawlNext()
        If nextStatus = True Then
            Dim extractmail As New DetectExtractEmail
            Dim matchemaillist As System.Text.RegularExpressions.MatchCollection = extractmail.extractregularexpression(spider.LastHtml)
            For Each MyMatch As System.Text.RegularExpressions.Match In matchemaillist
                finalemailid = MyMatch.Value
                If Not seenemaillist.Contains(finalemailid) Then
                    seenemaillist.Append(finalemailid)
                    finalemailid = extractmail.emailvalidity(finalemailid, vecdata1.checkmx, vecdata1.check100)
                Else
                    finalemailid = "none"
                End If
                finalemailid &= "," & spider.LastUrl
                finalemaillist.Append(finalemailid)
            Next
            returndata.result = True
            returndata.emaillist = finalemaillist
            Dim finalurllist As New StringArray
            finalurllist.Unique = True
            For counter = 0 To spider.NumOutboundLinks - 1
                finalurllist.Append(spider.GetOutboundLink(counter))
            Next
            returndata.outboundlist = finalurllist
            finalurllist = New StringArray
            finalurllist.Unique = True
            Dim unspiderurl As Integer
            For unspiderurl = 0 To spider.NumUnspidered - 1
                finalurllist.Append(spider.GetUnspideredUrl(unspiderurl))
            Next
            returndata.unspideredlist = finalurllist
            returndata.lasturl = spider.LastUrl
        Else
            returndata.result = False
            returndata.lasturl = spider.LastUrl
        End If
        Return returndata
    End Function
    Public Sub setall(ByVal vecdata As TypeClass.vecdata)
        Dim avoidpatternarray As New StringArray
        Dim counter As Integer
        vecdata1 = vecdata
        avoidpatternarray = avoidpattern.getavoidpattern()

        spider.MaxResponseSize = vecdata1.responsesize * 1000
        spider.ReadTimeout = vecdata1.responsetime * 1000


        spider.MaxUrlLen = 250

        spider.FetchFromCache = vecdata1.usecache
        spider.UpdateCache = vecdata1.updatecache
        spider.CacheDir = Application.StartupPath & "\cache\"

        For counter = 0 To avoidpatternarray.Count - 1
            spider.AddAvoidOutboundLinkPattern(avoidpatternarray.GetString(counter))
        Next

        For counter = 0 To vecdata1.avoidpattern.Count - 1
            spider.AddAvoidOutboundLinkPattern(vecdata1.avoidpattern.GetString(counter))
        Next


        For counter = 0 To vecdata1.avoid.Count - 1
            spider.AddAvoidPattern(vecdata1.avoid.GetString(counter))
        Next

        For counter = 0 To vecdata1.musthavepattern.Count - 1
            spider.AddMustMatchPattern(vecdata1.musthavepattern.GetString(counter))
        Next

    End Sub
End Class
