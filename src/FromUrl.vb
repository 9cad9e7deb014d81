Imports System.ComponentModel
Imports Chilkat
''' <summary>
''' Crawls a list of URLs for addresses on a BackgroundWorker, one page at a time through one
''' CrawlUrl. With vecdata.wholedir the pages left on the same site join the list, and with
''' vecdata.outbound the links to other sites; no URL is crawled twice.
''' </summary>
Public Class FromUrl
    ''' <summary>
    ''' Read before each page. Shared, so that Form1's Stop also reaches the FromUrl that
    ''' GetLinksFromEngine creates.
    ''' </summary>
    Public Shared Property aborttask As Boolean = False
    Dim updatelistview As New UpdateListViewClass
    Dim updateurlview As New updateurlview
    Dim miscclass As New MiscClass
    Dim pagescrawled As Integer = 0
    Private WithEvents worker As New BackgroundWorker

    Public Sub crawlfromsearchengine(ByVal vecdata As TypeClass.vecdata, ByVal urllist As StringArray)
        worker.WorkerReportsProgress = True
        worker.RunWorkerAsync(New Object() {vecdata, urllist})
    End Sub

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles worker.DoWork
        Dim vecdata As TypeClass.vecdata = e.Argument(0)
        Dim urllist As StringArray = e.Argument(1)
        Dim crawllist As New StringArray
        crawllist.Unique = True
        Dim counter As Integer
        For counter = 0 To urllist.Count - 1
            crawllist.Append(urllist.GetString(counter))
        Next
        Dim crawlurl As New CrawlUrl
        crawlurl.setall(vecdata)
        Dim num As Integer = 0
        Do While num < crawllist.Count AndAlso aborttask = False
            Dim crawldata As TypeClass.crawldata = crawlurl.crawl(crawllist.GetString(num))
            num = num + 1
            If crawldata.result = True Then
                pagescrawled = pagescrawled + 1
                If vecdata.wholedir = True Then
                    For counter = 0 To crawldata.unspideredlist.Count - 1
                        crawllist.Append(crawldata.unspideredlist.GetString(counter))
                    Next
                End If
                If vecdata.outbound = True Then
                    For counter = 0 To crawldata.outboundlist.Count - 1
                        crawllist.Append(crawldata.outboundlist.GetString(counter))
                    Next
                End If
            End If
            worker.ReportProgress(CInt(num / crawllist.Count * 100), crawldata)
            If num < crawllist.Count Then
                System.Threading.Thread.Sleep(vecdata.waittime * 1000)
            End If
        Loop
    End Sub

    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles worker.ProgressChanged
        Dim crawldata As TypeClass.crawldata = e.UserState
        Form1.ProgressBarItem1.Value = e.ProgressPercentage
        If crawldata.result = True Then
            Dim counter As Integer
            For counter = 0 To crawldata.emaillist.Count - 1
                updatelistview.updatelistview(crawldata.emaillist.GetString(counter))
            Next
            updateurlview.updateurl(crawldata.lasturl)
        End If
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        Form1.enableall()
        miscclass.updatestatus(CStr(pagescrawled) & " pages crawled.", Form1.Status)
    End Sub
End Class
