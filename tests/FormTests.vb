Imports ValidEmailCollectorSearch

''' <summary>The start, the address list, the MX check, the exports, the task file and the licence.</summary>
Public Class FormTests
    <Fact>
    Public Sub StartInModeFiveExtractsEachAddressOnce()
        Dim mails As String = TempFile("mails.txt", "Mail ann@alpha.test or bob@beta.test." & vbLf & "Again ann@alpha.test, carl.d@gamma.test")
        Dim form As Form1 = RunTask(NewForm(), "mode:5" & vbLf & "filename:" & mails & vbLf & "checkmx:False")
        Assert.StartsWith("Starting - Extract Emails From File", form.Status.Text)
        Assert.Equal({"ann@alpha.test", "bob@beta.test", "carl.d@gamma.test"}, Addresses(form))
        Assert.All(form.ListViewEx1.Items.Cast(Of ListViewItem)(), Sub(i) Assert.Equal("From File", i.SubItems(5).Text))
        Assert.Equal(100, form.ProgressBarItem1.Value)
        Assert.True(form.ButtonSaveText.Enabled)
    End Sub

    <Fact>
    Public Sub ExtractEmailFindsEachAddressOnceInTextOrFile()
        Dim text As String = "ann@alpha.test, Bob.B@beta.test; ann@alpha.test and not@home"
        Dim extract As New DetectExtractEmail
        For Each found As Chilkat.StringArray In {extract.extractemail(text, False), extract.extractemail(TempFile("text.txt", text), True)}
            Assert.Equal({"ann@alpha.test", "Bob.B@beta.test"}, Enumerable.Range(0, found.Count).Select(Function(i) found.GetString(i)))
        Next
    End Sub

    <Fact>
    Public Sub UpdateListViewAddsOnlyNewWellFormedRows()
        Dim form As Form1 = NewForm()
        Dim update As New UpdateListViewClass
        update.updatelistview("none,http://a.test/")
        update.updatelistview("ann@alpha.test,mail.alpha.test,Not Determined,From File")
        update.updatelistview("ann@alpha.test,Unknown,Invalid,From File")
        update.updatelistview("bob@beta.test,Unknown,Not Determined,From File")
        update.updatelistview("cid@gamma.test,mail.gamma.test,Invalid,From File")
        update.updatelistview("no-at-sign,x,y,z")
        update.updatelistview("dan@delta.test,too few")
        Dim rows = form.ListViewEx1.Items.Cast(Of ListViewItem)().ToArray()
        Assert.Equal({"ann@alpha.test", "bob@beta.test", "cid@gamma.test"}, rows.Select(Function(r) r.Text))
        Assert.Equal({"ann@alpha.test", "ann", "Yes", "mail.alpha.test", "Not Determined", "From File", "alpha.test", "Not Filtered"},
                     rows(0).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
        Assert.Equal({"Unknown", "Invalid"}, {rows(1).SubItems(3).Text, rows(1).SubItems(4).Text})
        Assert.Equal({Drawing.Color.Red, Drawing.Color.Red}, {rows(1).BackColor, rows(2).BackColor})
        Assert.NotEqual(Drawing.Color.Red, rows(0).BackColor)
    End Sub

    <Fact>
    Public Sub MxCheckAsksTheDnsServerOfTheSetting()
        Dim port As Integer = New Random().Next(20000, 40000)
        Dim dns As Process = Process.Start(New ProcessStartInfo("dnsmasq", "--no-daemon --port=" & port &
            " --listen-address=127.0.0.1 --bind-interfaces --no-resolv --no-hosts --pid-file= --local=/test/" &
            " --mx-host=example.test,backup.example.test,20 --mx-host=example.test,mail.example.test,10") With {.UseShellExecute = False})
        Try
            Threading.Thread.Sleep(500)
            Environment.SetEnvironmentVariable("VEC_DNS_SERVER", "127.0.0.1:" & port)
            Dim extract As New DetectExtractEmail
            Assert.Equal("ann@example.test,mail.example.test,Not Available", extract.emailvalidity("ann@example.test", True, True))
            Assert.Equal("bob@nomx.test,Unknown,Not Determined", extract.emailvalidity("bob@nomx.test", True, False))
            Assert.Equal("bob@nomx.test,Unknown,Invalid", extract.emailvalidity("bob@nomx.test", True, True))
            Assert.Equal("bob@nomx.test,Not Determined,Not Determined", extract.emailvalidity("bob@nomx.test", False, False))
        Finally
            Environment.SetEnvironmentVariable("VEC_DNS_SERVER", Nothing)
            dns.Kill()
        End Try
    End Sub

    ''' <summary>Clicks a save button and answers the save dialog with the path.</summary>
    Private Sub Save(ByVal button As Button, ByVal path As String)
        Dim answer As New Timer With {.Interval = 300}
        AddHandler answer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                Dim controls As New List(Of Control)
                Dim pending As New Queue(Of Control)({dialog})
                Do While pending.Count > 0
                    Dim c As Control = pending.Dequeue()
                    controls.Add(c)
                    For Each child As Control In c.Controls
                        pending.Enqueue(child)
                    Next
                Loop
                Dim name = controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                Dim ok = controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Save")
                If name IsNot Nothing AndAlso ok IsNot Nothing Then
                    answer.Stop()
                    name.Text = path
                    ok.PerformClick()
                End If
            End Sub
        answer.Start()
        IO.File.Delete(path)
        Click(button)
        answer.Dispose()
        Assert.True(IO.File.Exists(path))
    End Sub

    <Fact>
    Public Sub ExportsWriteTheChosenRows()
        Dim form As Form1 = NewForm()
        Dim update As New UpdateListViewClass
        update.updatelistview("ann@alpha.test,mail.alpha.test,Not Determined,http://www.alpha.test/")
        update.updatelistview("bob@beta.test,Unknown,Invalid,From File")
        update.updatelistview("cid@gamma.test,Not Determined,Not Determined,From File")
        form.ListViewEx1.Items(2).SubItems(7).Text = "Skipped"
        form.enableall()
        Dim folder As String = IO.Path.GetDirectoryName(TempFile("x", ""))
        form.ComboBoxFilter.SelectedIndex = 0
        Save(form.ButtonSaveText, IO.Path.Combine(folder, "all.txt"))
        Assert.Equal("ann@alpha.test" & vbCrLf & "bob@beta.test" & vbCrLf & "cid@gamma.test" & vbCrLf, IO.File.ReadAllText(IO.Path.Combine(folder, "all.txt")))
        Save(form.ButtonSaveCsv, IO.Path.Combine(folder, "all.csv"))
        Dim csv() As String = IO.File.ReadAllLines(IO.Path.Combine(folder, "all.csv"))
        Assert.Equal("Email ID,Probable Name,Syntax Valid,MX Valid,100% Verification,Source,Domain", csv(0))
        Assert.Equal("bob@beta.test,bob,Yes,Unknown,Invalid,From File,beta.test", csv(2))
        Assert.Equal(4, csv.Length)
        Save(form.ButtonSaveExcel, IO.Path.Combine(folder, "all.xls"))
        Using stream As New IO.FileStream(IO.Path.Combine(folder, "all.xls"), IO.FileMode.Open)
            Dim sheet = New NPOI.HSSF.UserModel.HSSFWorkbook(stream).GetSheet("VEC Data1")
            Assert.Equal("MX Valid", sheet.GetRow(0).GetCell(3).StringCellValue)
            Assert.Equal("cid@gamma.test", sheet.GetRow(3).GetCell(0).StringCellValue)
        End Using
        form.ComboBoxFilter.SelectedIndex = 2
        Save(form.ButtonSaveCsv, IO.Path.Combine(folder, "skipped.csv"))
        Assert.Equal({"cid@gamma.test,cid,Yes,Not Determined,Not Determined,From File,gamma.test"}, IO.File.ReadAllLines(IO.Path.Combine(folder, "skipped.csv")).Skip(1))
    End Sub

    <Fact>
    Public Sub StartUpReadsEveryKeyOfTheTaskFile()
        Dim vecdata As TypeClass.vecdata = New StartUpClass().returnstartup(TempFile("keys.txt", String.Join(vbLf,
            "mode:2", "filename:C:\lists\urls.txt", "checkmx:True", "check100:False", "usecache:True", "updatecache:False",
            "responsesize:300", "responsetime:20", "waittime:3", "weburl:http://www.alpha.test/a?b=1", "keyword:blue widgets",
            "wholedirectory:True", "outbound:False", "avoidpattern:*private*; *.bak*;*private*", "outboundpattern:", "mustpattern:*alpha*",
            "no colon here", "unknown:1", "fullversionser:SERIAL-1")))
        Assert.Equal(2, vecdata.operatemode)
        Assert.Equal("C:\lists\urls.txt", vecdata.filename)
        Assert.Equal({True, False, True, False, True, False}, {vecdata.checkmx, vecdata.check100, vecdata.usecache, vecdata.updatecache, vecdata.wholedir, vecdata.outbound})
        Assert.Equal({300, 20, 3}, {vecdata.responsesize, vecdata.responsetime, vecdata.waittime})
        Assert.Equal("http://www.alpha.test/a?b=1", vecdata.weburl)
        Assert.Equal("blue widgets", vecdata.keyword)
        Assert.Equal({"*private*", "*.bak*"}, Enumerable.Range(0, vecdata.avoid.Count).Select(Function(i) vecdata.avoid.GetString(i)))
        Assert.Equal(0, vecdata.avoidpattern.Count)
        Assert.Equal("*alpha*", vecdata.musthavepattern.GetString(0))
        Assert.Equal("SERIAL-1", ValidEmailCollectorSearch.My.MySettings.Default.FullVersionSerial)
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesSerialsItDoesNotKnow()
        For Each serial As String In {"", "not a serial", Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("ABCDEFGHIJKLMNOP"))}
            ValidEmailCollectorSearch.My.MySettings.Default.FullVersionSerial = serial
            Assert.False(CheckLicense.checklicense())
        Next
    End Sub

    <Fact>
    Public Sub SearchEngineBuildsResultPageUrls()
        Dim engine As New SearchEngine
        Dim google As Chilkat.StringArray = engine.getgooglelink(0, 250, "blue widgets")
        Assert.Equal(3, google.Count)
        Assert.Equal("http://www.google.com/search?q=blue+widgets&num=100&hl=en&lr=&ie=UTF-8&oe=UTF-8&as_qdr=all&start=200&sa=N", google.GetString(2))
        Dim bing As Chilkat.StringArray = engine.getbinglink(0, 30, "blue widgets")
        Assert.Equal({"http://www.bing.com/search?q=blue+widgets&first=0&FORM=PERE1", "http://www.bing.com/search?q=blue+widgets&first=20&FORM=PERE3"}, {bing.GetString(0), bing.GetString(2)})
        Assert.Equal(0, engine.getgooglelink(100, 100, "x").Count)
        Dim names As New Chilkat.StringArray
        names.Append("Bing,0,30")
        names.Append("Google,0,200")
        ' getlink reads Engine.xml from Application.StartupPath, which here is the test host's folder:
        ' the shipped file is put there for this call.
        Dim enginexml As String = IO.Path.Combine(Application.StartupPath, "Engine.xml")
        Dim placed As Boolean = Not IO.File.Exists(enginexml)
        If placed Then IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Engine.xml"), enginexml)
        Dim links As Chilkat.StringArray
        Try
            links = engine.getlink(names, "blue widgets")
        Finally
            If placed Then IO.File.Delete(enginexml)
        End Try
        Assert.Equal(5, links.Count)
        Assert.Equal("http://www.bing.com/search?q=blue+widgets&first=21&FORM=PERE3", links.GetString(2))
        Assert.Equal("http://www.google.com/search?q=blue+widgets&num=100&hl=en&lr=&ie=UTF-8&oe=UTF-8&as_qdr=all&start=101&sa=N", links.GetString(4))
    End Sub
End Class
