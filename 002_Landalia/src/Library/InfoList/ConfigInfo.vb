' Holds update-check state as plain get/set properties: the installed version, the latest version
' known, a flag saying an update is needed, and a path. No member compares the two versions or
' sets NeedUpdate. Whatever fills this object must keep the flag consistent with Version and
' LatestVersion.
Namespace Library.InfoList
    Public Class ConfigInfo
        Private _version As String
        Private _latestversion As String
        Private _needupdate As Boolean
        Private _path As String
        Public Property Path() As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                _path = value
            End Set
        End Property

        Public Property Version() As String
            Get
                Return _version
            End Get
            Set(ByVal value As String)
                _version = value
            End Set
        End Property
        Public Property LatestVersion() As String
            Get
                Return _latestversion
            End Get
            Set(ByVal value As String)
                _latestversion = value
            End Set
        End Property
        Public Property NeedUpdate() As Boolean
            Get
                Return _needupdate
            End Get
            Set(ByVal value As Boolean)
                _needupdate = value
            End Set
        End Property
    End Class
End Namespace
