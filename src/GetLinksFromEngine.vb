Imports Chilkat
''' <summary>
''' Splits a list of search queries into five shares and runs each share on its own
''' BackgroundWorker. Each worker sends every query through CrawlSearchEngine.crawl and merges the
''' returned links into one shared array that drops duplicates. A sixth worker waits until all five
''' are idle, and its completion handler hands the array to FromUrl and logs the link count. The
''' link array, the abort flag and the stored vecdata are shared across these threads.
''' </summary>
Public Class GetLinksFromEngine
    ''' <summary>
    ''' Filled by all five workers and never cleared, so calling crawlsearchengine again on the same
    ''' instance adds to the earlier links.
    ''' </summary>
    Dim alluniquelinks As New Chilkat.StringArray

    Dim WithEvents worker1 As New System.ComponentModel.BackgroundWorker
    Dim WithEvents worker2 As New System.ComponentModel.BackgroundWorker
    Dim WithEvents worker3 As New System.ComponentModel.BackgroundWorker
    Dim WithEvents worker4 As New System.ComponentModel.BackgroundWorker
    Dim WithEvents worker5 As New System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Exists only to wait for the five query workers, so the hand-off to FromUrl happens once,
    ''' after every share is done.
    ''' </summary>
    Dim WithEvents waitingworker As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Every worker checks this before each query, so setting it True stops a worker once its
    ''' current crawl call returns; the links gathered so far are still passed on.
    ''' </summary>
    Public aborttask As Boolean = False
    Private vecdata1 As TypeClass.vecdata
    Public Sub New()
        worker1.WorkerReportsProgress = True
        worker1.WorkerSupportsCancellation = True

        worker2.WorkerReportsProgress = True
        worker2.WorkerSupportsCancellation = True

        worker3.WorkerReportsProgress = True
        worker3.WorkerSupportsCancellation = True


        worker4.WorkerReportsProgress = True
        worker4.WorkerSupportsCancellation = True

        worker5.WorkerReportsProgress = True
        worker5.WorkerSupportsCancellation = True

        waitingworker.WorkerSupportsCancellation = True
        waitingworker.WorkerReportsProgress = True

        ' With Unique set, Append skips strings already present: if worker1 adds "a" and "b" and
        ' worker3 adds "b", the array holds two links.
        alluniquelinks.Unique = True

    End Sub


    ''' <summary>
    ''' Must not be called while any worker is still busy, because RunWorkerAsync on a busy
    ''' BackgroundWorker throws InvalidOperationException.
    ''' </summary>
    Public Sub crawlsearchengine(ByVal searchurllist As StringArray, ByVal vecdata As TypeClass.vecdata)
        vecdata1 = vecdata
        Dim urlshare1, urlshare2, urlshare3, urlshare4, urlshare5 As Chilkat.StringArray

        Dim distribution As New DistributionClass

        ' Index k out of 5 picks the k-th share of searchurllist for worker k+1.
        urlshare1 = distribution.calculatearr(searchurllist, 0, 5)
        urlshare2 = distribution.calculatearr(searchurllist, 1, 5)
        urlshare3 = distribution.calculatearr(searchurllist, 2, 5)
        urlshare4 = distribution.calculatearr(searchurllist, 3, 5)
        urlshare5 = distribution.calculatearr(searchurllist, 4, 5)

        worker1.RunWorkerAsync(urlshare1)
        worker2.RunWorkerAsync(urlshare2)
        worker3.RunWorkerAsync(urlshare3)
        worker4.RunWorkerAsync(urlshare4)
        worker5.RunWorkerAsync(urlshare5)

        ' Started last so every query worker is already busy; started earlier, it could see a
        ' worker that has not started yet as finished.
        waitingworker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on a pool thread and crawls each query of its share in order. The same body is repeated
    ''' in worker2_DoWork to worker5_DoWork.
    ''' </summary>
    Private Sub worker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker1.DoWork
        Dim searchcrawler As CrawlSearchEngine
        Dim bw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' Cancellation is read only here, before the first query; stopping partway through a share
        ' goes through aborttask.
        If bw.CancellationPending Then
            e.Cancel = True
            bw.CancelAsync()
        End If

        Dim urlshare As Chilkat.StringArray = CType(e.Argument, Chilkat.StringArray)
        Dim foundlinks As Chilkat.StringArray
        Dim i As Integer
        searchcrawler = New CrawlSearchEngine

        ' An empty share (Count 0) skips the loop, and the worker finishes at once.
        For i = 0 To urlshare.Count - 1
            If aborttask Then
                Exit For
            End If
            foundlinks = searchcrawler.crawl(urlshare.GetString(i))
            ' The lock stops two workers from appending at the same time. It is taken per query,
            ' so the crawl calls themselves still run in parallel.
            SyncLock alluniquelinks
                Dim j As Integer
                For j = 0 To foundlinks.Count - 1
                    alluniquelinks.Append(foundlinks.GetString(j))
                Next
            End SyncLock

        Next
        e.Result = "Done"
    End Sub

    ''' <summary>
    ''' Same body as worker1_DoWork, run on worker2's share.
    ''' </summary>
    Private Sub worker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker2.DoWork
        Dim searchcrawler As CrawlSearchEngine
        Dim bw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        If bw.CancellationPending Then
            e.Cancel = True
            bw.CancelAsync()
        End If

        Dim urlshare As Chilkat.StringArray = CType(e.Argument, Chilkat.StringArray)
        Dim foundlinks As Chilkat.StringArray
        Dim i As Integer
        searchcrawler = New CrawlSearchEngine

        For i = 0 To urlshare.Count - 1
            If aborttask Then
                Exit For
            End If
            foundlinks = searchcrawler.crawl(urlshare.GetString(i))
            SyncLock alluniquelinks
                Dim j As Integer
                For j = 0 To foundlinks.Count - 1
                    alluniquelinks.Append(foundlinks.GetString(j))
                Next
            End SyncLock

        Next
        e.Result = "Done"
    End Sub

    ''' <summary>
    ''' Same body as worker1_DoWork, run on worker3's share.
    ''' </summary>
    Private Sub worker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker3.DoWork
        Dim searchcrawler As CrawlSearchEngine
        Dim bw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        If bw.CancellationPending Then
            e.Cancel = True
            bw.CancelAsync()
        End If

        Dim urlshare As Chilkat.StringArray = CType(e.Argument, Chilkat.StringArray)
        Dim foundlinks As Chilkat.StringArray
        Dim i As Integer
        searchcrawler = New CrawlSearchEngine

        For i = 0 To urlshare.Count - 1
            If aborttask Then
                Exit For
            End If
            foundlinks = searchcrawler.crawl(urlshare.GetString(i))
            SyncLock alluniquelinks
                Dim j As Integer
                For j = 0 To foundlinks.Count - 1
                    alluniquelinks.Append(foundlinks.GetString(j))
                Next
            End SyncLock

        Next
        e.Result = "Done"
    End Sub

    ''' <summary>
    ''' Same body as worker1_DoWork, run on worker4's share.
    ''' </summary>
    Private Sub worker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker4.DoWork
        Dim searchcrawler As CrawlSearchEngine
        Dim bw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        If bw.CancellationPending Then
            e.Cancel = True
            bw.CancelAsync()
        End If

        Dim urlshare As Chilkat.StringArray = CType(e.Argument, Chilkat.StringArray)
        Dim foundlinks As Chilkat.StringArray
        Dim i As Integer
        searchcrawler = New CrawlSearchEngine

        For i = 0 To urlshare.Count - 1
            If aborttask Then
                Exit For
            End If
            foundlinks = searchcrawler.crawl(urlshare.GetString(i))
            SyncLock alluniquelinks
                Dim j As Integer
                For j = 0 To foundlinks.Count - 1
                    alluniquelinks.Append(foundlinks.GetString(j))
                Next
            End SyncLock

        Next
        e.Result = "Done"
    End Sub
    ''' <summary>
    ''' Same body as worker1_DoWork, run on worker5's share.
    ''' </summary>
    Private Sub worker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles worker5.DoWork
        Dim searchcrawler As CrawlSearchEngine
        Dim bw As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        If bw.CancellationPending Then
            e.Cancel = True
            bw.CancelAsync()
        End If

        Dim urlshare As Chilkat.StringArray = CType(e.Argument, Chilkat.StringArray)
        Dim foundlinks As Chilkat.StringArray
        Dim i As Integer
        searchcrawler = New CrawlSearchEngine

        For i = 0 To urlshare.Count - 1
            If aborttask Then
                Exit For
            End If
            foundlinks = searchcrawler.crawl(urlshare.GetString(i))
            SyncLock alluniquelinks
                Dim j As Integer
                For j = 0 To foundlinks.Count - 1
                    alluniquelinks.Append(foundlinks.GetString(j))
                Next
            End SyncLock

        Next
        e.Result = "Done"
    End Sub

    ''' <summary>
    ''' Spins without sleeping until each worker in turn is not busy, which keeps one thread fully
    ''' occupied. Checking the workers in order is enough, because all five must finish before this
    ''' returns.
    ''' </summary>
    Private Sub waitingworker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles waitingworker.DoWork
        Do
        Loop Until worker1.IsBusy = False
        Do
        Loop Until worker2.IsBusy = False
        Do
        Loop Until worker3.IsBusy = False

        Do
        Loop Until worker4.IsBusy = False

        Do
        Loop Until worker5.IsBusy = False
        e.Result = "Done"


    End Sub

    ''' <summary>
    ''' Raised on the thread that called RunWorkerAsync, so it can update Form1.Status when
    ''' crawlsearchengine was called from the UI thread.
    ''' </summary>
    Private Sub waitingworker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles waitingworker.RunWorkerCompleted
        Dim fromurl As New FromUrl
        fromurl.crawlfromsearchengine(vecdata1, alluniquelinks)
        Dim miscclass As New MiscClass
        ' Written only after crawlfromsearchengine returns.
        miscclass.updatestatus(CStr(alluniquelinks.Count) & " Links gathered from search engine.", Form1.Status)

    End Sub
End Class
