''' <summary>
''' The main window. Started with a task file as its first argument, it reads the file with
''' StartUpClass, writes the mode to Status and starts that mode; the save controls stay disabled
''' until the task calls enableall.
''' </summary>
Public Class Form1
    Dim detectextract As New DetectExtractEmail
    Dim getlinks As New GetLinksFromEngine
    Dim saveemail As New SaveEmailClass
    Dim miscclass As New MiscClass

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBoxFilter.SelectedIndex = 0
        If My.Application.CommandLineArgs.Count > 0 Then
            runtask(My.Application.CommandLineArgs(0))
        End If
    End Sub

    Public Sub runtask(ByVal taskfile As String)
        Dim startup As New StartUpClass
        Dim vecdata As TypeClass.vecdata = startup.returnstartup(taskfile)
        miscclass.updatestatusmode(vecdata.operatemode, Status)
        setsavecontrols(False)
        FromUrl.aborttask = False
        Select Case vecdata.operatemode
            Case 1, 4
                If vecdata.operatemode = 4 Then
                    vecdata.wholedir = True
                    vecdata.outbound = True
                End If
                Dim urllist As New Chilkat.StringArray
                urllist.Append(vecdata.weburl)
                Dim fromurl As New FromUrl
                fromurl.crawlfromsearchengine(vecdata, urllist)
            Case 2
                Dim fromurl As New FromUrl
                fromurl.crawlfromsearchengine(vecdata, detectextract.extractlinks(vecdata.filename))
            Case 3
                Dim searchengine As New SearchEngine
                Dim links As Chilkat.StringArray = searchengine.getgooglelink(0, 100, vecdata.keyword)
                Dim binglinks As Chilkat.StringArray = searchengine.getbinglink(0, 100, vecdata.keyword)
                Dim counter As Integer
                For counter = 0 To binglinks.Count - 1
                    links.Append(binglinks.GetString(counter))
                Next
                getlinks.crawlsearchengine(links, vecdata)
            Case 5
                detectextract.starttask(vecdata)
            Case Else
                enableall()
        End Select
    End Sub

    Public Sub enableall()
        setsavecontrols(True)
    End Sub

    Private Sub setsavecontrols(ByVal enable As Boolean)
        ComboBoxFilter.Enabled = enable
        ButtonSaveText.Enabled = enable
        ButtonSaveCsv.Enabled = enable
        ButtonSaveExcel.Enabled = enable
        ButtonStop.Enabled = Not enable
    End Sub

    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        detectextract.aborttask = True
        getlinks.aborttask = True
        FromUrl.aborttask = True
    End Sub

    Private Sub ButtonSaveText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveText.Click
        saveemail.saveastext(ComboBoxFilter.Text)
    End Sub

    Private Sub ButtonSaveCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveCsv.Click
        saveemail.saveascsv(ComboBoxFilter.Text)
    End Sub

    Private Sub ButtonSaveExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveExcel.Click
        saveemail.saveasexcel(ComboBoxFilter.Text)
    End Sub
End Class
