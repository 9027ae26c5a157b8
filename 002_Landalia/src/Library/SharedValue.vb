' Keeps process-wide state in Shared fields that any part of the program reads and writes
' directly, with no locking. The state covers the user's details, the current server and video
' status, and CustomVersion, which selects the build's behaviour here and in CustomLandalia.
Imports System.Web.HttpUtility

Namespace Library
    Public Class SharedValue
        Public Shared VTITask As Integer
        ''' <summary>
        ''' UserID starts at -1 rather than 0, so a check for an assigned user can compare against
        ''' -1.
        ''' </summary>
        Public Shared UserID As Integer = -1
        Public Shared VideoStatus As Integer
        Public Shared ServerType As Integer
        Public Shared ServerGUID As Guid
        Public Shared YoutubeURL As String
        Public Shared listofwebsite As String
        Public Shared _error As String

        Private Shared _ProVersion As Boolean = False
        Public Shared LandaliaUserName As String = "none"
        Private Shared _PoweredBy As String = " Powered by http://www.videoshare.example"
        Public Shared DisplayName As String

        Public Shared Password As String
        Public Shared CustomVersion As Integer = 1000
        Public Shared UserCancel As Boolean = True

        ''' <summary>
        ''' Returns the private flag only for CustomVersion 1000. Every other build gets False,
        ''' whatever the flag holds.
        ''' </summary>
        Public Shared Function ProVersion() As Boolean
            Select Case CustomVersion
                Case 1000
                    Return _ProVersion
                Case Else
                    Return False
            End Select
        End Function

        Public Shared Function PoweredBy() As String
            Select Case CustomVersion
                Case 1000
                    Return _PoweredBy
                Case Else
                    Return _PoweredBy
            End Select
        End Function

    End Class
End Namespace
