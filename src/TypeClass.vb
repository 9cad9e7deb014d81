Public Class TypeClass
    ''' <summary>
    ''' These Structures are value types, so copying one copies its scalar fields but shares the
    ''' same StringArray objects.
    ''' </summary>
    Public Structure crawldata
        Dim result As Boolean
        Dim outboundlist As Chilkat.StringArray
        Dim unspideredlist As Chilkat.StringArray
        Dim emaillist As Chilkat.StringArray
        Dim lasturl As String
    End Structure

    ''' <summary>
    ''' Here weburl is a StringArray, while vecdata.weburl below is a single string.
    ''' </summary>
    Public Structure crawltask
        Dim initializeurl As String
        Dim weburl As Chilkat.StringArray
        Dim avoid As Chilkat.StringArray
        Dim avoidpattern As Chilkat.StringArray
        Dim musthavepattern As Chilkat.StringArray
        Dim responsesize As Integer
        Dim responsetime As Integer
        Dim checkmx As Boolean
        Dim check100 As Boolean
    End Structure
    ''' <summary>
    ''' Filled by StartUpClass.returnstartup. The three StringArray fields stay Nothing unless the
    ''' configuration has the matching pattern lines.
    ''' </summary>
    Public Structure vecdata
        Dim operatemode As Integer
        Dim filename As String
        Dim checkmx As Boolean
        Dim check100 As Boolean
        Dim usecache As Boolean
        Dim updatecache As Boolean
        Dim responsesize As Integer
        Dim responsetime As Integer
        Dim waittime As Integer
        Dim weburl As String
        Dim keyword As String
        Dim wholedir As Boolean
        Dim outbound As Boolean
        Dim avoid As Chilkat.StringArray
        Dim avoidpattern As Chilkat.StringArray
        Dim musthavepattern As Chilkat.StringArray
        Dim fullversionser As String
    End Structure
End Class
