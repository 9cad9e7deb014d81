Module CheckLicense
    Public Function checklicense() As Boolean
        Try
            Return EncryptionClass.Decrypt(My.Settings.FullVersionSerial, "collector")
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
