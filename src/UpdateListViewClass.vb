Public Class UpdateListViewClass

    ''' <summary>
    ''' Expects s as "address,mxresult,fullresult,source", and a first field of "none" means nothing
    ''' to add. A row is added only when no listed address equals it whole (not as a prefix). Too few
    ''' fields, or an address without "@", throws inside the Try, and the empty Catch drops that
    ''' input without adding a row.
    ''' </summary>
    Public Sub updatelistview(ByVal s As String)
        Try
            Dim emaillistarray() As String = s.Split(",")
            s = emaillistarray(0)
            If s = "none" Then
                Exit Sub
            End If
            If Form1.ListViewEx1.Items.Count = 0 OrElse Form1.ListViewEx1.FindItemWithText(emaillistarray(0), False, 0, False) Is Nothing Then
                Dim item As New ListViewItem()
                item.Text = s
                ' The second column is the text before the first "@". The domain column added
                ' further down is the text between the first and second "@".
                item.SubItems.Add(s.Split("@")(0))
                item.SubItems.Add("Yes")
                Dim mxvalid As String = emaillistarray(1)
                Dim hundredvalid As String = emaillistarray(2)
                If mxvalid = "Unknown" Then
                    item.SubItems.Add("Unknown")
                    item.SubItems.Add("Invalid")
                    item.BackColor = Color.Red
                Else
                    item.SubItems.Add(mxvalid)
                    If hundredvalid = "Invalid" Then
                        item.SubItems.Add("Invalid")
                        item.BackColor = Color.Red
                    Else
                        item.SubItems.Add(hundredvalid)
                    End If
                End If
                Dim source As String = emaillistarray(3)
                item.SubItems.Add(source)
                item.SubItems.Add(s.Split("@")(1))
                ' Every new row starts as "Not Filtered". The exports select only rows whose
                ' column 7 reads "Filtered" or "Skipped".
                item.SubItems.Add("Not Filtered")
                Form1.ListViewEx1.Items.Add(item)
                item.EnsureVisible()
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
