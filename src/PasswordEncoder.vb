Public Class PasswordEncoder
    Private Shared wrapper As Simple3Des = New Simple3Des("YOUR_ENCRYPTION_KEY")
    Public Shared Function Encode(ByVal password As String) As String
        Return wrapper.EncryptData(password)
    End Function
    Public Shared Function Decode(ByVal encoded_password As String) As String
        Try
            Return wrapper.DecryptData(encoded_password)
        Catch ex As Exception
            ' no-need to show the error msg.
        End Try
        Return "" ' when error, return empty string.
    End Function
End Class
