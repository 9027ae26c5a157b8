Namespace Library.InfoList
    Partial Public Class ServerInfo
        ''' <summary>
        ''' Server-type codes. The names are older than the sites they now stand for: each value is
        ''' the code whose picture sits at the index LoadServers' GetImage gives for that name
        ''' (1001 Youtube, 1002 Facebook, 1003 Vimeo, 1005 Viddler, 1007 Twitter, 1009 Blip.tv,
        ''' 2000 partner site, 1006 Dailymotion). sCustomCode is "Email Video" and sCustomCode + 1
        ''' "Get Embed Code".
        ''' </summary>
        Public Enum eServerType
            sDailymotion = 1001
            sYoutube = 1002
            sVimeo = 1003
            sGoogleVideo = 1005
            sYahoo = 1007
            sMyspaceVideo = 1009
            sFTP = 2000
            sFacebook = 1006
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
