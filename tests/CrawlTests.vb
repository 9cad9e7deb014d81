Imports ValidEmailCollectorSearch

''' <summary>Modes 1 to 4 and Stop, against stubs/WebStandIn through .NET's proxy setting.</summary>
Public Class CrawlTests
    Implements IDisposable
    Private Const Patterns As String = "outboundpattern:" & vbLf & "mustpattern:" & vbLf & "responsesize:500" & vbLf & "responsetime:10" & vbLf

    Private ReadOnly web As Net.Sockets.TcpListener = StartWebStandIn()

    Public Sub Dispose() Implements IDisposable.Dispose
        web.Stop()
    End Sub

    Private Function Urls(ByVal form As Form1) As String()
        Return form.ListViewEx2.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub SearchUrlCrawlsThePageOrTheWholeSite()
        Dim form As Form1 = RunTask(NewForm(), "mode:1" & vbLf & "weburl:http://www.alpha.test/" & vbLf & "wholedirectory:False" & vbLf & "avoidpattern:" & vbLf & Patterns)
        Assert.Equal({"info@alpha.test", "sales@alpha.test"}, Addresses(form))
        Assert.Equal({"http://www.alpha.test/"}, Urls(form))
        Assert.EndsWith("1 pages crawled." & vbCrLf, form.Status.Text)
        form = RunTask(NewForm(), "mode:1" & vbLf & "weburl:http://www.alpha.test/" & vbLf & "wholedirectory:True" & vbLf & "outbound:False" & vbLf & "avoidpattern:" & vbLf & Patterns)
        Assert.Equal({"info@alpha.test", "sales@alpha.test", "secret@alpha.test", "support@alpha.test"}, Addresses(form))
        Assert.Equal("http://www.alpha.test/about.html", form.ListViewEx1.FindItemWithText("support@alpha.test").SubItems(5).Text)
        Assert.Equal(100, form.ProgressBarItem1.Value)
    End Sub

    <Fact>
    Public Sub AvoidPatternKeepsAPageOut()
        Dim form As Form1 = RunTask(NewForm(), "mode:1" & vbLf & "weburl:http://www.alpha.test/" & vbLf & "wholedirectory:True" & vbLf & "avoidpattern:*PRIVATE*" & vbLf & Patterns)
        Assert.Equal({"http://www.alpha.test/", "http://www.alpha.test/about.html"}, Urls(form))
    End Sub

    <Fact>
    Public Sub SearchUrlListCrawlsEveryLinkOfTheFile()
        Dim list As String = TempFile("urls.txt", "http://www.alpha.test/about.html" & vbLf & "https://www.bravo.test/" & vbLf & "see www.charlie.test too")
        Dim links As Chilkat.StringArray = New DetectExtractEmail().extractlinks(list)
        Assert.Equal({"http://www.alpha.test/about.html", "https://www.bravo.test", "http://www.charlie.test"}, Enumerable.Range(0, links.Count).Select(Function(i) links.GetString(i)))
        Dim form As Form1 = RunTask(NewForm(), "mode:2" & vbLf & "filename:" & list & vbLf & "avoidpattern:" & vbLf & Patterns)
        Assert.Equal({"office@charlie.test", "support@alpha.test"}, Addresses(form))
        Assert.EndsWith("2 pages crawled." & vbCrLf, form.Status.Text)
    End Sub

    <Fact>
    Public Sub SearchWebCrawlsTheResultSites()
        Dim form As Form1 = RunTask(NewForm(), "mode:3" & vbLf & "keyword:widgets" & vbLf & "avoidpattern:" & vbLf & Patterns)
        Assert.Equal({"info@alpha.test", "office@charlie.test", "sales@alpha.test"}, Addresses(form))
        Assert.Contains("2 Links gathered from search engine.", form.Status.Text)
    End Sub

    <Fact>
    Public Sub ContinuousSearchGoesFromSiteToSite()
        Dim form As Form1 = RunTask(NewForm(), "mode:4" & vbLf & "weburl:http://www.alpha.test/" & vbLf & "avoidpattern:" & vbLf & Patterns)
        Assert.Contains("hello@bravo.test", Addresses(form))
        Assert.Contains("office@charlie.test", Addresses(form))
        Assert.Equal(5, form.ListViewEx2.Items.Count)
    End Sub

    <Fact>
    Public Sub StopEndsTheCrawlBeforeItsListIsDone()
        Dim form As Form1 = NewForm()
        form.runtask(TempFile("task.txt", "mode:4" & vbLf & "weburl:http://www.alpha.test/" & vbLf & "waittime:2" & vbLf & "avoidpattern:" & vbLf & Patterns))
        WaitUntil(Function() form.ListViewEx2.Items.Count > 0)
        Click(form.ButtonStop)
        WaitUntil(Function() Not form.ButtonStop.Enabled)
        Assert.Equal(1, form.ListViewEx2.Items.Count)
        Assert.True(form.ButtonSaveCsv.Enabled)
    End Sub
End Class
