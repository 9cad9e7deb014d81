Imports DevComponents.DotNetBar
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.ComponentModel
Imports Chilkat
Public Class DetectExtractEmail
    Public Property aborttask As Boolean = False
    Dim checkvalidity As New CheckValidity
    Dim updatelistview As New UpdateListViewClass
    Dim miscclass As New MiscClass
    Private WithEvents worker As New BackgroundWorker
    Public Function extractemail(ByVal stringtext As String, ByVal filemode As Boolean) As StringArray
        Dim emaillistarray As New StringArray
        emaillistarray.Unique = True
        Dim emailcollection As MatchCollection
        Dim emailregex As Regex
        Dim returntext As String
        If filemode = True Then
            returntext = File.ReadAllText(stringtext)
        Else
            returntext = stringtext
        End If
        emailregex = New Regex("\b[\d!#$%&'*+./=?_`a-z{|}~^-]+@[\d.a-z-]+\.[a-z]{2,6}\b", RegexOptions.IgnoreCase)
        emailcollection = emailregex.Matches(returntext)
        For Each emaillistitem As Match In emailcollection
            emaillistarray.Append(emaillistitem.Value)
        Next
        Return emaillistarray
    End Function
    Public Sub starttask(ByVal vecdata As TypeClass.vecdata)
        worker.WorkerReportsProgress = True
        worker.WorkerSupportsCancellation = True
        worker.RunWorkerAsync(vecdata)
    End Sub

    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles worker.DoWork
        Dim bw As BackgroundWorker = CType(sender, BackgroundWorker)
        If bw.CancellationPending = True Then
            e.Cancel = True
            Me.worker.CancelAsync()
        End If
        Dim vecdata As TypeClass.vecdata = CType(e.Argument, TypeClass.vecdata)
        Dim emaillistarray As New StringArray
        emaillistarray.Unique = True
        Dim textfromfile As String = File.ReadAllText(vecdata.filename)
        Dim matchemaillist As MatchCollection = extractregularexpression(textfromfile)
        Dim emailidtoadd As String
        Dim matchcount As Integer = matchemaillist.Count
        Dim num As Integer = 0
        For Each MyMatch As Match In matchemaillist
            If aborttask = True Then
                GoTo abortpoint
            Else
                num = num + 1
                emailidtoadd = MyMatch.Value
                If Not emaillistarray.Contains(emailidtoadd) Then
                    emaillistarray.Append(emailidtoadd)
                    emailidtoadd = emailvalidity(emailidtoadd, vecdata.checkmx, vecdata.check100)
                Else
                    emailidtoadd = "none"
                End If
                emailidtoadd = emailidtoadd & ",From File"
                ' progressbar update
                worker.ReportProgress(CInt(num / matchcount * 100), emailidtoadd)

            End If
        Next
abortpoint:
        e.Result = "done"
    End Sub

    Private Sub worker_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles worker.ProgressChanged
        Form1.ProgressBarItem1.Value = e.ProgressPercentage
        updatelistview.updatelistview(e.UserState)
    End Sub


    Private Sub worker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        Form1.enableall()
        miscclass.updatestatus("Task has been cancelled.", Form1.Status)
    End Sub

    Public Function extractregularexpression(ByVal htmltext As String) As MatchCollection
        Dim emailregex As New Regex("\b[\d._a-z-]+@[\d.a-z-]+\.[a-z]{2,6}", RegexOptions.IgnoreCase)
        Dim emailcollection As MatchCollection = emailregex.Matches(htmltext)

        Return emailcollection
    End Function
    Public Function emailvalidity(ByVal emailtoadd As String, ByVal checkmx As Boolean, ByVal check100 As Boolean) As String
        Dim validitymx As String
        Dim validity100 As String
        If checkmx = True Then
            validitymx = checkvalidity.checkmx(emailtoadd)
        Else
            validitymx = "Not Determined"
            validity100 = "Not Determined"
        End If

        If check100 = True Then
            If validitymx <> "Unknown" Then
                validity100 = checkvalidity.check100(emailtoadd)
            Else
                validity100 = "Invalid"
            End If
        Else
            validity100 = "Not Determined"
        End If

        emailtoadd = emailtoadd & "," & validitymx & "," & validity100
        Return emailtoadd
    End Function
    Public Function extractlinks(ByVal filename As String) As StringArray
        Dim finalstringarray As New StringArray
        finalstringarray.Unique = True
        Dim s As String = File.ReadAllText(filename)
        Try
            Dim MyMatch As Match
            Dim linkregex As New Regex("(?:\b(?:(?:http|https)://|www\.)[\d.a-z-]+\.[a-z]{2,6}(?:/[!$'()*+,._a-z-]+){0,9}(?:/[!$'()*+,._a-z-]+)?(?:\?[!$&'()*+,.=_a-z-]*)?)+", RegexOptions.IgnoreCase)
            MyMatch = linkregex.Match(s)
            Do While MyMatch.Success
                If MyMatch.Value.Contains("://") Then
                    finalstringarray.Append(MyMatch.Value)
                Else
                    finalstringarray.Append("http://" & MyMatch.Value)
                End If
                MyMatch = MyMatch.NextMatch()
            Loop
        Catch ex As ArgumentException
        End Try
        Return finalstringarray
    End Function
End Class
