' Stand-in for Chilkat's MailMan: only the MX lookup, handed to DnsClient. The environment variable
' VEC_DNS_SERVER (address or address:port) names the DNS server; unset, the machine's resolvers answer.
Imports DnsClient
Namespace Chilkat
    Public Class MailMan
        ''' <summary>Unlocks nothing: the stand-in has no unlock code.</summary>
        Public Function UnlockComponent(ByVal code As String) As Boolean
            Return False
        End Function

        ''' <summary>The mail-exchange host with the lowest preference for the address's domain, or Nothing.</summary>
        Public Function MxLookup(ByVal emailAddress As String) As String
            Try
                Dim domain As String = emailAddress.Substring(emailAddress.LastIndexOf("@") + 1)
                Dim client As LookupClient
                Dim server As String = Environment.GetEnvironmentVariable("VEC_DNS_SERVER")
                If String.IsNullOrEmpty(server) Then
                    client = New LookupClient()
                Else
                    Dim parts() As String = server.Split(":"c)
                    Dim port As Integer = If(parts.Length > 1, CInt(parts(1)), 53)
                    client = New LookupClient(New NameServer(System.Net.IPAddress.Parse(parts(0)), port))
                End If
                Dim best As Protocol.MxRecord = Nothing
                For Each mx As Protocol.MxRecord In client.Query(domain, QueryType.MX).Answers.MxRecords()
                    If best Is Nothing OrElse mx.Preference < best.Preference Then best = mx
                Next
                If best Is Nothing Then Return Nothing
                Return best.Exchange.Value.TrimEnd("."c)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
