Imports Chilkat
Public Class DistributionClass
    Public Function calculatearr(ByVal urllist As StringArray, ByVal arrpos As Integer, ByVal totalconn As Integer) As StringArray
        Dim calcurllist As New StringArray
        Dim counter As Integer
        Dim maxval As Integer
        Try
            maxval = urllist.Count - 1
            calcurllist.Clear()
            calcurllist.Unique = True
            For counter = arrpos To maxval Step totalconn
                calcurllist.Append(urllist.GetString(counter))
            Next

        Catch ex As Exception
            calcurllist.Append("none")
        End Try
        Return calcurllist
    End Function
End Class
