' Returns fixed unlock strings, one per function, for components used elsewhere in the program.
' Each value is a literal, so changing one means editing and rebuilding this file.
Namespace Library
    Public Class UnlockCode
        Public Shared Function GetIMAPUnlockCode() As String
            Return "IMAP_UNLOCK_CODE_PLACEHOLDER"
        End Function

        Public Shared Function GetEmailUnlockCode() As String
            Return "EMAIL_UNLOCK_CODE_PLACEHOLDER"
        End Function
        Public Shared Function GetContainerUnlockCode() As String
            Return "ZIP_UNLOCK_CODE_PLACEHOLDER"
        End Function
        ''' <summary>
        ''' Unlike the others, this is an instance method, so callers need a New UnlockCode to reach
        ''' it.
        ''' </summary>
        Public Function GetFTP2UnlockCode() As String
            Return "FTP_UNLOCK_CODE_PLACEHOLDER"
        End Function
        Public Shared Function GetCUnclockCode() As String
            Return "CRYPT_UNLOCK_CODE_PLACEHOLDER"
        End Function

        Public Shared Function GetSUnclockCode() As String
            Return "S_UNLOCK_CODE_PLACEHOLDER"
        End Function
        Public Shared Function GetHTTPUnlockCode() As String
            Return "HTTP_UNLOCK_CODE_PLACEHOLDER"
        End Function
    End Class
End Namespace
