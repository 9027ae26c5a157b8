' Carries the fields of one record used across portal, module, user, question, video and archive
' lookups: integer identifiers, Guid keys, URLs, dates, an e-mail address and names. Every
' property reads and writes its backing field directly with no checks, so the object does not make
' related fields agree, such as ModuleId matching ModuleName. Unassigned members hold their type
' defaults: 0 for Integer, Guid.Empty for Guid, Nothing for String and the minimum Date value for
' Date. A reader can only tell that a member is unset by comparing it with that default.
Namespace Library.InfoList
    Public Class TXTInfo
        Private _ModuleId As Integer
        Private _PortalId As Integer
        Private _UserId As Integer
        Private _MyID As Integer
        Private _P As String
        Private _U As String
        Private _Email As String
        Private _MainURL As String
        ''' <summary>
        ''' SecretID, TokenID, Guidid and ArchiveServer are all Guids with no generation logic here.
        ''' They stay Guid.Empty until assigned from outside.
        ''' </summary>
        Private _SecretID As Guid
        Private _AuthentificationURL As String
        Private _TokenID As Guid
        ''' <summary>
        ''' RequestedDate, DateQuestionAdded and DateVideoAdded are independent of each other, and
        ''' none is filled in when an object is created.
        ''' </summary>
        Private _requesteddate As Date
        Private _qaid As Integer
        Private _Question As String

        Private _DateQuestionAdded As Date
        Private _DateVideoAdded As Date
        ''' <summary>
        ''' An Integer with no range limit. How records are ordered by it is left to the code that
        ''' sorts them.
        ''' </summary>
        Private _OrderBy As Integer
        Private _Guidid As Guid

        Private _FullUrl As String
        Private _TabName As String
        Private _version As String

        Private _technologyUsed As String
        Private _modulename As String
        Private _archiveserver As Guid

        Public Property ArchiveServer() As Guid
            Get
                Return _archiveserver
            End Get
            Set(ByVal Value As Guid)
                _archiveserver = Value
            End Set
        End Property
        Public Property ModuleName() As String
            Get
                Return _modulename
            End Get
            Set(ByVal Value As String)
                _modulename = Value
            End Set
        End Property

        ''' <summary>
        ''' TechnologyUsed is a String rather than the eServerType used by CustomLandalia, so no
        ''' conversion happens when it is set.
        ''' </summary>
        Public Property TechnologyUsed() As String
            Get
                Return _technologyUsed
            End Get
            Set(ByVal Value As String)
                _technologyUsed = Value
            End Set
        End Property
        ''' <summary>
        ''' Version is held as a String, so comparisons on it are textual unless the caller parses
        ''' it.
        ''' </summary>
        Public Property Version() As String
            Get
                Return _version
            End Get
            Set(ByVal Value As String)
                _version = Value
            End Set
        End Property

        Public Property TabName() As String
            Get
                Return _TabName
            End Get
            Set(ByVal Value As String)
                _TabName = Value
            End Set
        End Property

        Public Property FullUrl() As String
            Get
                Return _FullUrl
            End Get
            Set(ByVal Value As String)
                _FullUrl = Value
            End Set
        End Property

        ''' <summary>
        ''' The property keeps the lowercase name qaid, and code that binds to it by name through
        ''' reflection or data binding must use that exact name.
        ''' </summary>
        Public Property qaid() As Integer
            Get
                Return _qaid
            End Get
            Set(ByVal Value As Integer)
                _qaid = Value
            End Set
        End Property
        Public Property Question() As String
            Get
                Return _Question
            End Get
            Set(ByVal Value As String)
                _Question = Value
            End Set
        End Property

        Public Property DateQuestionAdded() As Date
            Get
                Return _DateQuestionAdded
            End Get
            Set(ByVal Value As Date)
                _DateQuestionAdded = Value
            End Set
        End Property
        Public Property DateVideoAdded() As Date
            Get
                Return _DateVideoAdded
            End Get
            Set(ByVal Value As Date)
                _DateVideoAdded = Value
            End Set
        End Property

        Public Property OrderBy() As Integer
            Get
                Return _OrderBy
            End Get
            Set(ByVal Value As Integer)
                _OrderBy = Value
            End Set
        End Property
        Public Property Guidid() As Guid
            Get
                Return _Guidid
            End Get
            Set(ByVal Value As Guid)
                _Guidid = Value
            End Set
        End Property


        Public Property ModuleId() As Integer
            Get
                Return _ModuleId
            End Get
            Set(ByVal Value As Integer)
                _ModuleId = Value
            End Set
        End Property

        Public Property TokenID() As Guid
            Get
                Return _TokenID
            End Get
            Set(ByVal Value As Guid)
                _TokenID = Value
            End Set
        End Property
        Public Property RequestedDate() As Date
            Get
                Return _requesteddate
            End Get
            Set(ByVal Value As Date)
                _requesteddate = Value
            End Set
        End Property

        Public Property PortalId() As Integer
            Get
                Return _PortalId
            End Get
            Set(ByVal Value As Integer)
                _PortalId = Value
            End Set
        End Property
        Public Property UserId() As Integer
            Get
                Return _UserId
            End Get
            Set(ByVal Value As Integer)
                _UserId = Value
            End Set
        End Property
        ''' <summary>
        ''' P and U are plain String properties like the rest, with no transformation on get or set.
        ''' </summary>
        Public Property P() As String
            Get
                Return _P
            End Get
            Set(ByVal Value As String)
                _P = Value
            End Set
        End Property
        Public Property U() As String
            Get
                Return _U
            End Get
            Set(ByVal Value As String)
                _U = Value
            End Set
        End Property
        Public Property Email() As String
            Get
                Return _Email
            End Get
            Set(ByVal Value As String)
                _Email = Value
            End Set
        End Property
        Public Property MainURL() As String
            Get
                Return _MainURL
            End Get
            Set(ByVal Value As String)
                _MainURL = Value
            End Set
        End Property
        Public Property SecretID() As Guid
            Get
                Return _SecretID
            End Get
            Set(ByVal Value As Guid)
                _SecretID = Value
            End Set
        End Property
        ''' <summary>
        ''' The spelling Authentification matches the same property on Landalia_APPInfo, so values
        ''' can be copied between the two by name.
        ''' </summary>
        Public Property AuthentificationURL() As String
            Get
                Return _AuthentificationURL
            End Get
            Set(ByVal Value As String)
                _AuthentificationURL = Value
            End Set
        End Property

    End Class
End Namespace
