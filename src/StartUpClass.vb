Public Class StartUpClass
    ''' <summary>
    ''' This field lives on the instance, so a second call keeps the earlier values for any keys the
    ''' later file leaves out.
    ''' </summary>
    Private vecdata1 As TypeClass.vecdata
    Public Function returnstartup(ByVal configfilename As String) As TypeClass.vecdata
        Dim configlines() As String = System.IO.File.ReadAllLines(configfilename)
        For Each line As String In configlines
            Dim linesplit() As String = line.Split(":")
            ' Lines without a colon are skipped, unknown keys are ignored, and a repeated key
            ' overwrites the earlier value.
            If linesplit.Length > 1 Then
                Dim s1 As String = linesplit(0)
                Dim s2 As String = linesplit(1)
                Select Case s1
                    Case "mode"
                        ' The text is converted to the Integer or Boolean field type implicitly.
                        ' Text that cannot convert throws, and the exception leaves this method.
                        vecdata1.operatemode = s2
                    Case "filename"
                        ' Replace removes every "filename:" in the line, not only the leading key.
                        vecdata1.filename = line.Replace("filename:", "")
                    Case "checkmx"
                        vecdata1.checkmx = s2
                    Case "check100"
                        vecdata1.check100 = s2
                    Case "usecache"
                        vecdata1.usecache = s2
                    Case "updatecache"
                        vecdata1.updatecache = s2
                    Case "responsesize"
                        vecdata1.responsesize = s2
                    Case "responsetime"
                        vecdata1.responsetime = s2
                    Case "waittime"
                        vecdata1.waittime = s2
                    Case "weburl"
                        vecdata1.weburl = line.Replace("weburl:", "")
                    Case "keyword"
                        vecdata1.keyword = line.Replace("keyword:", "")
                    Case "wholedirectory"
                        vecdata1.wholedir = s2
                    Case "outbound"
                        vecdata1.outbound = s2
                    Case "fullversionser"
                        vecdata1.fullversionser = line.Replace("fullversionser:", "")
                        ' Reading this key also stores the serial in user settings and saves it at
                        ' once.
                        My.Settings.FullVersionSerial = vecdata1.fullversionser
                        My.Settings.Save()
                    Case "avoidpattern"
                        Dim avoided As New Chilkat.StringArray
                        avoided.Unique = True
                        avoided.Trim = True
                        ' Splits on semicolons, trims each part and drops repeats, so "a; b;a"
                        ' yields a and b. The text is already cut at the next colon by the earlier
                        ' Split.
                        avoided.SplitAndAppend(s2, ";")
                        ' The "avoidpattern" key fills avoid, and the "outboundpattern" key fills
                        ' avoidpattern.
                        vecdata1.avoid = avoided
                    Case "outboundpattern"
                        Dim avoidoutboundpattern As New Chilkat.StringArray
                        avoidoutboundpattern.Unique = True
                        avoidoutboundpattern.Trim = True
                        avoidoutboundpattern.SplitAndAppend(s2, ";")
                        vecdata1.avoidpattern = avoidoutboundpattern
                    Case "mustpattern"
                        Dim mustpattern As New Chilkat.StringArray
                        mustpattern.Unique = True
                        mustpattern.Trim = True
                        mustpattern.SplitAndAppend(s2, ";")
                        vecdata1.musthavepattern = mustpattern
                End Select
            End If
        Next
        Return vecdata1
    End Function
End Class
