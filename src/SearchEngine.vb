Public Class SearchEngine
    ''' <summary>
    ''' Builds one result-page URL per 100 results, from startind up to but not including endind.
    ''' For 0 and 250, start takes 0, 100 and 200, giving three URLs. It returns an empty array when
    ''' endind is not above startind. Only spaces in the key are encoded.
    ''' </summary>
    Public Function getgooglelink(ByVal startind As Integer, ByVal endind As Integer, ByVal searchkey As String) As Chilkat.StringArray
        Dim alllinkarray As New Chilkat.StringArray
        searchkey = searchkey.Replace(" ", "+")
        Dim searchurl As String = "http://www.google.com/search?q=[car]&num=100&hl=en&lr=&ie=UTF-8&oe=UTF-8&as_qdr=all&start=[start]&sa=N"
        For j As Integer = startind To endind - 1 Step 100
            Dim pageurl As String = searchurl.Replace("[car]", searchkey)
            pageurl = pageurl.Replace("[start]", j)
            alllinkarray.Append(pageurl)
        Next
        Return alllinkarray
    End Function
    ''' <summary>
    ''' Each entry reads "name,first,last". The engine's url template and step come from the
    ''' Engine.xml record whose name child matches. Non-numeric first, last or step text throws
    ''' during conversion.
    ''' </summary>
    Public Function getlink(ByVal enginenames As Chilkat.StringArray, ByVal searchkey As String) As Chilkat.StringArray
        Dim alllinkarray As New Chilkat.StringArray
        searchkey = searchkey.Replace(" ", "+")
        Dim xmlengine As New Chilkat.Xml()
        xmlengine.LoadXmlFile(Application.StartupPath & "\Engine.xml")
        xmlengine.FirstChild2()
        For i As Integer = 0 To enginenames.Count - 1
            Dim enginename As String = enginenames.GetString(i)
            Dim searchengine As String = enginename.Split(",")(0)
            Dim first As Integer = enginename.Split(",")(1)
            Dim last As Integer = enginename.Split(",")(2)
            Dim xmlresult As Chilkat.Xml = xmlengine.FindNextRecord("name", searchengine)
            Dim searchurl As String = xmlresult.GetChildContent("url")
            Dim stepsize As Integer = xmlresult.GetChildContent("step")
            ' [start] receives j+1 and [ind] receives CInt(j/10)+1. With 0, 30 and a step of 10, j
            ' takes 0, 10 and 20, giving start 1, 11, 21 and ind 1, 2, 3. CInt rounds halves to
            ' even, so j=15 gives ind 3.
            For j As Integer = first To last - 1 Step stepsize
                Dim pageurl As String = searchurl.Replace("[car]", searchkey)
                pageurl = pageurl.Replace("[start]", j + 1)
                pageurl = pageurl.Replace("[ind]", CInt(j / 10) + 1)
                alllinkarray.Append(pageurl)
            Next
        Next
        Return alllinkarray
    End Function
    ''' <summary>
    ''' Builds one URL per 10 results. For 0 and 30, first takes 0, 10 and 20, and FORM ends PERE1,
    ''' PERE2 and PERE3. As in getlink, CInt rounds halves to even, so a start of 5 gives PERE1.
    ''' </summary>
    Public Function getbinglink(ByVal startind As Integer, ByVal endind As Integer, ByVal searchkey As String) As Chilkat.StringArray
        Dim alllinkarray As New Chilkat.StringArray
        searchkey = searchkey.Replace(" ", "+")
        Dim searchurl As String = "http://www.bing.com/search?q=[car]&first=[start]&FORM=PERE[ind]"
        For j As Integer = startind To endind - 1 Step 10
            Dim pageurl As String = searchurl.Replace("[car]", searchkey)
            pageurl = pageurl.Replace("[start]", j)
            pageurl = pageurl.Replace("[ind]", CInt(j / 10) + 1)
            alllinkarray.Append(pageurl)
        Next
        Return alllinkarray
    End Function
End Class
