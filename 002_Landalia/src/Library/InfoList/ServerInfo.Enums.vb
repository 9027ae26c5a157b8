Namespace Library.InfoList
    Partial Public Class ServerInfo
        ''' <summary>
        ''' Server-type codes (ServerInfo.ServerType). sDotnetnuke is the partner site, sCustomCode
        ''' "Email Video" and sCustomCode + 1 "Get Embed Code".
        ''' </summary>
        Public Enum eServerType
            sYoutube = 1001
            sFacebook = 1002
            sVimeo = 1003
            sViddler = 1005
            sTwitter = 1007
            sBlipTV = 1009
            sDotnetnuke = 2000
            sDailymotion = 1006
            sCustomCode = 3000
        End Enum
    End Class

    ''' <summary>
    ''' The status LandaliaFunction.SaveURL sends with a video address.
    ''' </summary>
    Public Enum VideoTransactionType
        Upload = 1
    End Enum
End Namespace
