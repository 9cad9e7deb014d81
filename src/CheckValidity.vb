Imports DevComponents.DotNetBar
Imports Chilkat
Public Class CheckValidity
    Dim mailman As New MailMan
    Public Function checkmx(ByVal emailid As String) As String
        Dim result As String = mailman.MxLookup(emailid)
        If IsNothing(result) Then
            result = "Unknown"
        End If
        Return result
    End Function

    Public Function check100(ByVal emailid As String) As String
        Return "Not Available"
    End Function

    Public Sub New()
        mailman.UnlockComponent("CHILKAT_UNLOCK_CODE")
    End Sub
End Class
