Public Class updateurlview
    ''' <summary>
    ''' Appends the URL to ListViewEx2 with a fixed "Successful" status. Unlike the address list, it
    ''' does no duplicate check.
    ''' </summary>
    Public Sub updateurl(ByVal urlname As String)
        Dim item As New ListViewItem()
        item.Text = urlname
        item.SubItems.Add("Successful")
        Form1.ListViewEx2.Items.Add(item)
    End Sub
End Class
