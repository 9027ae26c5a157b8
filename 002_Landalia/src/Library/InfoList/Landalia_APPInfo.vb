' Carries the description of one registered application as plain properties with no validation:
' its identifiers (APPID, ModuleID, PortalID, UserID), name, type code, description, logo URL,
' domain and the URL used for authentication. A new instance holds 0 in the Integer fields,
' Guid.Empty in APPID and Nothing in every String until a caller assigns them.
Namespace Library.InfoList
    Public Class Landalia_APPInfo


        Private _AuthentificationURL As String
        Private _ModuleID As Integer
        Private _PortalID As Integer
        Private _APPID As Guid
        Private _UserID As Integer
        Private _APPName As String
        Private _APPType As Integer
        Private _APPDescription As String
        Private _APPLogoURL As String
        Private _DomainName As String
        Public Property DomainName() As String
            Get
                Return _DomainName
            End Get
            Set(ByVal Value As String)
                _DomainName = Value
            End Set
        End Property

        Public Property AuthentificationURL() As String
            Get
                Return _AuthentificationURL
            End Get
            Set(ByVal Value As String)
                ' Visual Basic names are case-insensitive, so the lowercase value here is the same
                ' as the Value parameter, as in the setters below.
                _AuthentificationURL = value
            End Set
        End Property
        Public Property ModuleID() As Integer
            Get
                Return _ModuleID
            End Get
            Set(ByVal Value As Integer)
                _ModuleID = value
            End Set
        End Property
        Public Property PortalID() As Integer
            Get
                Return _PortalID
            End Get
            Set(ByVal Value As Integer)
                _PortalID = value
            End Set
        End Property
        ''' <summary>
        ''' Stays Guid.Empty until assigned, so comparing with Guid.Empty tells whether an
        ''' application identity has been set.
        ''' </summary>
        Public Property APPID() As Guid
            Get
                Return _APPID
            End Get
            Set(ByVal Value As Guid)
                _APPID = value
            End Set
        End Property
        Public Property UserID() As Integer
            Get
                Return _UserID
            End Get
            Set(ByVal Value As Integer)
                _UserID = value
            End Set
        End Property
        Public Property APPName() As String
            Get
                Return _APPName
            End Get
            Set(ByVal Value As String)
                _APPName = value
            End Set
        End Property
        ''' <summary>
        ''' An Integer code with no range check. The meaning of each value is not fixed in this
        ''' class.
        ''' </summary>
        Public Property APPType() As Integer
            Get
                Return _APPType
            End Get
            Set(ByVal Value As Integer)
                _APPType = value
            End Set
        End Property
        Public Property APPDescription() As String
            Get
                Return _APPDescription
            End Get
            Set(ByVal Value As String)
                _APPDescription = value
            End Set
        End Property
        Public Property APPLogoURL() As String
            Get
                Return _APPLogoURL
            End Get
            Set(ByVal Value As String)
                _APPLogoURL = value
            End Set
        End Property


    End Class

End Namespace
