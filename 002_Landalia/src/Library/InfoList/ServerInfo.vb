Namespace Library.InfoList
    ''' <summary>
    ''' After the parameterless constructor, all Guid properties are Guid.Empty, ModDate is
    ''' DateTime.MinValue, ServerType is 0 and the strings are Nothing.
    ''' </summary>
    Partial Public Class ServerInfo
        ''' <summary>
        ''' _serverguid is written in two ways: by the ServerGuid setter and directly by the
        ''' (String, Guid) constructor. Both store the value unchanged, so a record ends up the same
        ''' whichever path filled it.
        ''' </summary>
        Private _serverguid As Guid
        ''' <summary>
        ''' _password and _username hold whatever text is assigned, with no trimming or encoding. A
        ''' record built by any of the three constructors leaves both at Nothing.
        ''' </summary>
        Private _password As String
        Private _servername As String
        ''' <summary>
        ''' _servertype is a plain Int32 with no list of allowed values in this class, so any number
        ''' is accepted, including negative ones. Because 0 is both the default and an assignable
        ''' value, it cannot mark "not set".
        ''' </summary>
        Private _servertype As Int32
        Private _username As String
        ''' <summary>
        ''' _SelectedTwitterServer is a Guid kept apart from _serverguid. Assigning ServerGuid does
        ''' not touch it, so the two can hold different values at the same time.
        ''' </summary>
        Private _SelectedTwitterServer As Guid
        ''' <summary>
        ''' _autoarchive starts False, and none of the constructors here change it. A new record
        ''' reports AutoArchive as off until the setter is called.
        ''' </summary>
        Private _autoarchive As Boolean
        Private _moddate As Date
        Private _appname As String
        ''' <summary>
        ''' _appid and _appname are independent fields, and nothing here keeps them consistent.
        ''' Setting APPID leaves APPName as it was, and the reverse.
        ''' </summary>
        Private _appid As Guid
        ''' <summary>
        ''' _link is plain text with no format check. It is not tied to ServerName or ServerGuid.
        ''' </summary>
        Private _link As String
        ''' <summary>
        ''' Object-initializer syntax such as New ServerInfo With {.ServerName = "a"} runs this
        ''' empty constructor first and then the named property setters, in the order written.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' This overload leaves ServerGuid as Guid.Empty.
        ''' </summary>
        Public Sub New(ByVal servername_ As String, ByVal servertype_ As Int32)
            ' Overload choice follows the static type of the second argument. New ServerInfo("a",
            ' 3) picks this Int32 overload and stores 3 in ServerType, while New ServerInfo("a",
            ' Guid.NewGuid()) picks the Guid overload. The values here go through the property
            ' setters, which store them unchanged.
            Me.ServerName = servername_
            Me.ServerType = servertype_
        End Sub
        ''' <summary>
        ''' This overload leaves ServerType at 0.
        ''' </summary>
        Public Sub New(ByVal servername As String, ByVal serverguid As Guid)
            ' This overload writes the backing fields directly rather than calling the setters.
            ' With the current plain setters the outcome is the same, but any logic later placed
            ' in the ServerName or ServerGuid setters would not run for records built through this
            ' constructor.
            Me._servername = servername
            Me._serverguid = serverguid
        End Sub

        ''' <summary>
        ''' Reads and writes _appname with no conversion. An empty string and Nothing are each
        ''' stored and returned as given.
        ''' </summary>
        Public Property APPName() As String
            Get
                Return Me._appname
            End Get
            Set(ByVal value As String)
                Me._appname = value
            End Set
        End Property

        ''' <summary>
        ''' The setter keeps the DateTimeKind that the caller's value carries, so local and UTC
        ''' times are stored as passed. Comparing two ModDate values of different kinds compares
        ''' only their ticks.
        ''' </summary>
        Public Property ModDate() As DateTime
            Get
                Return Me._moddate
            End Get
            Set(ByVal value As DateTime)
                Me._moddate = value
            End Set
        End Property

        ''' <summary>
        ''' Link is free text. Nothing here checks that it forms a valid URI, so parsing, for
        ''' example with Uri.TryCreate, is left to whoever reads it.
        ''' </summary>
        Public Property Link() As String
            Get
                Return Me._link
            End Get
            Set(ByVal value As String)
                Me._link = value
            End Set
        End Property

        ''' <summary>
        ''' APPID is a Guid, so = compares the 128-bit value rather than object identity. Two
        ''' records given the same id compare equal on this property.
        ''' </summary>
        Public Property APPID() As Guid
            Get
                Return Me._appid
            End Get
            Set(ByVal value As Guid)
                Me._appid = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Boolean with no third state. False means both "turned off" and "never assigned".
        ''' </summary>
        Public Property AutoArchive() As Boolean
            Get
                Return Me._autoarchive
            End Get
            Set(ByVal value As Boolean)
                Me._autoarchive = value
            End Set
        End Property
        ''' <summary>
        ''' A record that never had this set reads Guid.Empty, the same value a caller gets by
        ''' assigning Guid.Empty on purpose. The two cases cannot be told apart from this property.
        ''' </summary>
        Public Property SelectedTwitterServer() As Guid
            Get
                Return Me._SelectedTwitterServer
            End Get
            Set(ByVal value As Guid)
                Me._SelectedTwitterServer = value
            End Set
        End Property
        ''' <summary>
        ''' The (String, Guid) constructor is the other way this value gets set. The (String, Int32)
        ''' overload and the parameterless one leave it as Guid.Empty.
        ''' </summary>
        Public Property ServerGuid() As Guid
            Get
                Return Me._serverguid
            End Get
            Set(ByVal value As Guid)
                Me._serverguid = value
            End Set
        End Property
        ''' <summary>
        ''' UserName is stored alone. It is not derived from ServerName or checked against it.
        ''' </summary>
        Public Property UserName() As String
            Get
                Return Me._username
            End Get
            Set(ByVal value As String)
                Me._username = value
            End Set
        End Property
        ''' <summary>
        ''' The getter returns exactly the stored text, with no masking or transformation.
        ''' </summary>
        Public Property Password() As String
            Get
                Return Me._password
            End Get
            Set(ByVal value As String)
                Me._password = value
            End Set
        End Property
        ''' <summary>
        ''' Both constructors that take arguments store their first argument here, even when it is
        ''' Nothing or an empty string.
        ''' </summary>
        Public Property ServerName() As String
            Get
                Return Me._servername
            End Get
            Set(ByVal value As String)
                Me._servername = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is accepted. Only the (String, Int32) constructor and this setter change the
        ''' stored value.
        ''' </summary>
        Public Property ServerType() As Int32
            Get
                Return Me._servertype
            End Get
            Set(ByVal value As Int32)
                Me._servertype = value
            End Set
        End Property
    End Class
    Public Class UpdateEventInfo
        ''' <summary>
        ''' UpdateEventInfo is a record of three independent strings. The file name, its path and
        ''' the event text are never combined here, so building a full path is left to the caller,
        ''' for example with System.IO.Path.Combine. Equals is not overridden, so two instances
        ''' holding identical text are still unequal.
        ''' </summary>
        Private _filename As String
        Private _filepath As String
        Private _updateevent As String
        Public Sub New()
            ' MyBase.New() calls Object's constructor, which Visual Basic would also call if this
            ' line were absent. This constructor therefore behaves like an empty one.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' UpdateEvent holds free text, and no fixed set of values is defined in this class.
        ''' </summary>
        Public Property UpdateEvent() As String
            Get
                Return Me._updateevent
            End Get
            Set(ByVal value As String)
                Me._updateevent = value
            End Set
        End Property
        ''' <summary>
        ''' FilePath and FileName are accepted exactly as given. A trailing separator on the path or
        ''' a leading one on the name is kept, and no normalisation is done.
        ''' </summary>
        Public Property FilePath() As String
            Get
                Return Me._filepath
            End Get
            Set(ByVal value As String)
                Me._filepath = value
            End Set
        End Property
        ''' <summary>
        ''' FileName here and Filename in UpdateFileListInfo are different properties on unrelated
        ''' classes. Values have to be copied across by assignment.
        ''' </summary>
        Public Property FileName() As String
            Get
                Return Me._filename
            End Get
            Set(ByVal value As String)
                Me._filename = value
            End Set
        End Property
    End Class
    Public Class FFMPEGInfo
        ''' <summary>
        ''' _path and _arguments are held as separate strings. Nothing here quotes the arguments or
        ''' joins them to the path, so spaces inside either value stay exactly as the caller wrote
        ''' them.
        ''' </summary>
        Private _path As String
        Private _arguments As String
        ''' <summary>
        ''' These are Windows Forms controls, so they may only be updated from the thread that
        ''' created them. This record neither creates nor disposes them; it only holds the
        ''' references.
        ''' </summary>
        Private _progressbar As ProgressBar
        ''' <summary>
        ''' _status is the second control reference beside _progressbar, and the same thread rule
        ''' applies to it.
        ''' </summary>
        Private _status As Label
        Public Sub New()
            MyBase.New()
        End Sub
   
        ''' <summary>
        ''' Stores the text as given. No check is made that a file exists at this location or that
        ''' the path is absolute.
        ''' </summary>
        Public Property Path() As String
            Get
                Return Me._path
            End Get
            Set(ByVal value As String)
                Me._path = value
            End Set
        End Property
        ''' <summary>
        ''' Arguments is one string rather than a list, so any splitting into separate arguments
        ''' happens outside this record.
        ''' </summary>
        Public Property Arguments() As String
            Get
                Return Me._arguments
            End Get
            Set(ByVal value As String)
                Me._arguments = value
            End Set
        End Property
        ''' <summary>
        ''' Returns the same Label object that was assigned, not a copy. Setting its Text through
        ''' this reference changes the label on the form that owns it.
        ''' </summary>
        Public Property Status() As Label
            Get
                Return Me._status
            End Get
            Set(ByVal value As Label)
                Me._status = value
            End Set
        End Property
        ''' <summary>
        ''' Like Status, this property holds only a reference. Setting it to Nothing clears this
        ''' record's link and leaves the control itself on its form.
        ''' </summary>
        Public Property ProgressBar() As ProgressBar
            Get
                Return Me._progressbar
            End Get
            Set(ByVal value As ProgressBar)
                Me._progressbar = value
            End Set
        End Property
    End Class
    Public Class Archive_MyProfileInfo
        ''' <summary>
        ''' Archive_MyProfileInfo is a flat record of account and billing values, and each setter
        ''' stores its value unchanged. Formats such as expiry digits, postal code layout or phone
        ''' punctuation are whatever the caller supplies.
        ''' </summary>
        Private _UserId As Int32
        ''' <summary>
        ''' The card number is held as text, so spaces, dashes and leading zeros in the caller's
        ''' input are kept.
        ''' </summary>
        Private _CreditCardNumber As String
        Private _CreditCardName As String
        ''' <summary>
        ''' Expiry month and year are separate Int32 fields with no range checks. A month of 13, a
        ''' month of 0 or a two-digit year are all stored as given.
        ''' </summary>
        Private _CreditCardExpirationMonth As Int32
        Private _CreditCardExpirationYear As Int32
        ''' <summary>
        ''' Held as Int32, so leading zeros are not kept. A code entered as "012" is stored as 12
        ''' and turns back into the text "12".
        ''' </summary>
        Private _CreditCardCSV As Int32
        ''' <summary>
        ''' _EnableAutoRenew starts False, so a new profile reports auto-renew as off.
        ''' </summary>
        Private _EnableAutoRenew As Boolean
        Private _AccountExpirationDate As Date
        Private _BillingPostalCode As String
        Private _BillingEmailAddress As String
        Private _BillingStreet As String
        Private _BillingCity As String
        Private _BillingProvince As String
        Private _BillingCountry As String
        Private _BillingPhoneNumber As String
        ''' <summary>
        ''' _AccountType and _CreditCardType are Int32 codes whose meanings are not defined in this
        ''' class. 0 is both their default and a value that can be stored.
        ''' </summary>
        Private _AccountType As Int32
        Private _CreditCardType As Int32
        Private _BillingName As String
        ''' <summary>
        ''' _moddate is DateTime.MinValue until ModDate is assigned.
        ''' </summary>
        Private _moddate As DateTime
        Public Sub New()
           MyBase.New()
        End Sub

        ''' <summary>
        ''' The setter keeps the DateTimeKind of the value passed in, with no conversion to local
        ''' time or UTC.
        ''' </summary>
        Public Property ModDate() As DateTime
            Get
                Return Me._moddate
            End Get
            Set(ByVal value As DateTime)
                Me._moddate = value
            End Set
        End Property
        ''' <summary>
        ''' BillingName and CreditCardName are separate fields. Filling one does not fill the other,
        ''' so a copy between them is the caller's choice.
        ''' </summary>
        Public Property BillingName() As String
            Get
                Return Me._BillingName
            End Get
            Set(ByVal value As String)
                Me._BillingName = value
            End Set
        End Property
        ''' <summary>
        ''' UserId is a plain Int32. A profile that was never given one reads 0.
        ''' </summary>
        Public Property UserId() As Int32
            Get
                Return Me._UserId
            End Get
            Set(ByVal value As Int32)
                Me._UserId = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is stored. A code that no other part of the program recognises is still
        ''' accepted here.
        ''' </summary>
        Public Property CreditCardType() As Int32
            Get
                Return Me._CreditCardType
            End Get
            Set(ByVal value As Int32)
                Me._CreditCardType = value
            End Set
        End Property
        ''' <summary>
        ''' The getter returns the full stored text. This class has no shortened or masked form of
        ''' the number.
        ''' </summary>
        Public Property CreditCardNumber() As String
            Get
                Return Me._CreditCardNumber
            End Get
            Set(ByVal value As String)
                Me._CreditCardNumber = value
            End Set
        End Property
        ''' <summary>
        ''' CreditCardName is free text, and it is not compared with BillingName or any other field.
        ''' </summary>
        Public Property CreditCardName() As String
            Get
                Return Me._CreditCardName
            End Get
            Set(ByVal value As String)
                Me._CreditCardName = value
            End Set
        End Property
        ''' <summary>
        ''' For a card expiring in March 2027, a caller may store 3 with 2027 or 3 with 27. The
        ''' class accepts both and cannot tell which convention was used.
        ''' </summary>
        Public Property CreditCardExpirationMonth() As Int32
            Get
                Return Me._CreditCardExpirationMonth
            End Get
            Set(ByVal value As Int32)
                Me._CreditCardExpirationMonth = value
            End Set
        End Property
        ''' <summary>
        ''' The year is a plain Int32, so comparing it with DateTime.Now.Year only works when the
        ''' full four-digit year was stored.
        ''' </summary>
        Public Property CreditCardExpirationYear() As Int32
            Get
                Return Me._CreditCardExpirationYear
            End Get
            Set(ByVal value As Int32)
                Me._CreditCardExpirationYear = value
            End Set
        End Property
        ''' <summary>
        ''' ToString gives no padding. ToString("000") turns a stored 12 back into "012" for a
        ''' caller that needs three digits.
        ''' </summary>
        Public Property CreditCardCSV() As Int32
            Get
                Return Me._CreditCardCSV
            End Get
            Set(ByVal value As Int32)
                Me._CreditCardCSV = value
            End Set
        End Property
        ''' <summary>
        ''' Plain Boolean. It is not linked to AccountExpirationDate, so setting it does not change
        ''' the expiry.
        ''' </summary>
        Public Property EnableAutoRenew() As Boolean
            Get
                Return Me._EnableAutoRenew
            End Get
            Set(ByVal value As Boolean)
                Me._EnableAutoRenew = value
            End Set
        End Property
        ''' <summary>
        ''' Until assigned, this reads DateTime.MinValue.
        ''' </summary>
        Public Property AccountExpirationDate() As Date
            Get
                Return Me._AccountExpirationDate
            End Get
            Set(ByVal value As Date)
                Me._AccountExpirationDate = value
            End Set
        End Property
        ''' <summary>
        ''' The postal code is text, so codes with letters or an inner space are kept as entered.
        ''' </summary>
        Public Property BillingPostalCode() As String
            Get
                Return Me._BillingPostalCode
            End Get
            Set(ByVal value As String)
                Me._BillingPostalCode = value
            End Set
        End Property
        ''' <summary>
        ''' No format check is made on the address, and any text, including an empty string, is
        ''' stored.
        ''' </summary>
        Public Property BillingEmailAddress() As String
            Get
                Return Me._BillingEmailAddress
            End Get
            Set(ByVal value As String)
                Me._BillingEmailAddress = value
            End Set
        End Property
        ''' <summary>
        ''' The billing address has a single street line plus city, province and country.
        ''' BeanStreamRequestInfo has matching ord properties, but no method here copies values
        ''' between the two records.
        ''' </summary>
        Public Property BillingStreet() As String
            Get
                Return Me._BillingStreet
            End Get
            Set(ByVal value As String)
                Me._BillingStreet = value
            End Set
        End Property
        Public Property BillingCity() As String
            Get
                Return Me._BillingCity
            End Get
            Set(ByVal value As String)
                Me._BillingCity = value
            End Set
        End Property
        Public Property BillingProvince() As String
            Get
                Return Me._BillingProvince
            End Get
            Set(ByVal value As String)
                Me._BillingProvince = value
            End Set
        End Property
        Public Property BillingCountry() As String
            Get
                Return Me._BillingCountry
            End Get
            Set(ByVal value As String)
                Me._BillingCountry = value
            End Set
        End Property
        ''' <summary>
        ''' The phone number is text, so the caller's punctuation and leading zeros are kept.
        ''' </summary>
        Public Property BillingPhoneNumber() As String
            Get
                Return Me._BillingPhoneNumber
            End Get
            Set(ByVal value As String)
                Me._BillingPhoneNumber = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is accepted. The meaning of each value is not defined in this class.
        ''' </summary>
        Public Property AccountType() As Int32
            Get
                Return Me._AccountType
            End Get
            Set(ByVal value As Int32)
                Me._AccountType = value
            End Set
        End Property

    End Class
    Public Class CountryInfo
        ''' <summary>
        ''' CountryInfo is a pair of strings set together by the constructor. Nothing checks that
        ''' the code matches the name or has a fixed length.
        ''' </summary>
        Private _country As String
        Private _countrycode As String
        ''' <summary>
        ''' The parameterless constructor leaves both Country and CountryCode as Nothing. It suits
        ''' object initializers or later assignment.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Both parameters are String, so swapped arguments still compile. New
        ''' CountryInfo("Canada", "CA") stores Canada in Country and CA in CountryCode.
        ''' </summary>
        Public Sub New(ByVal country As String, ByVal code As String)
            ' The code is assigned before the name, but both are plain field writes, so the order
            ' has no effect on the result.
            Me._countrycode = code
            Me._country = country
        End Sub
        ''' <summary>
        ''' Returns the stored name unchanged. CountryInfo does not override Equals, so two records
        ''' with the same name are not equal as objects.
        ''' </summary>
        Public Property Country() As String
            Get
                Return Me._country
            End Get
            Set(ByVal value As String)
                Me._country = value
            End Set
        End Property
        ''' <summary>
        ''' The code is free text, so its case and length are whatever the caller stored.
        ''' </summary>
        Public Property CountryCode() As String
            Get
                Return Me._countrycode
            End Get
            Set(ByVal value As String)
                Me._countrycode = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' This name matches System.Globalization.RegionInfo. A file that imports both namespaces must
    ''' qualify whichever one it means.
    ''' </summary>
    Public Class RegionInfo
        ''' <summary>
        ''' RegionInfo mirrors CountryInfo: two free-text strings with no link to a country record
        ''' and no validation of the code.
        ''' </summary>
        Private _region As String
        Private _regioncode As String
        ''' <summary>
        ''' The parameterless constructor leaves Region and RegionCode as Nothing.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Arguments are the region name first, then the code, the same order as CountryInfo.
        ''' </summary>
        Public Sub New(ByVal Region As String, ByVal code As String)
            ' The code is written before the name. Since these are independent field writes, the
            ' order does not matter.
            Me._regioncode = code
            Me._region = Region
        End Sub
        ''' <summary>
        ''' Returns the stored region text unchanged.
        ''' </summary>
        Public Property Region() As String
            Get
                Return Me._region
            End Get
            Set(ByVal value As String)
                Me._region = value
            End Set
        End Property
        ''' <summary>
        ''' The code is not checked against Region or any list of valid codes.
        ''' </summary>
        Public Property RegionCode() As String
            Get
                Return Me._regioncode
            End Get
            Set(ByVal value As String)
                Me._regioncode = value
            End Set
        End Property
    End Class
    Public Class UpdateFileListInfo
        ''' <summary>
        ''' UpdateFileListInfo shares FilePath, Filename and UpdateEvent with UpdateEventInfo, but
        ''' it is a separate class. An instance of one cannot be passed where the other is expected,
        ''' and copying needs field-by-field assignment.
        ''' </summary>
        Private _Filename As String
        Private _FilePath As String
        Private _UpdateEvent As String
        Private _updatetitle As String
        ''' <summary>
        ''' _updatenumber is text, so ordering records by UpdateNumber compares characters. "10"
        ''' sorts before "9" unless the values are parsed to numbers first.
        ''' </summary>
        Private _updatenumber As String
        ''' <summary>
        ''' The parameterless constructor leaves all five strings as Nothing.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Stores the text unchanged. It is not parsed or checked for digits.
        ''' </summary>
        Public Property UpdateNumber() As String
            Get
                Return Me._updatenumber
            End Get
            Set(ByVal value As String)
                Me._updatenumber = value
            End Set
        End Property

        ''' <summary>
        ''' UpdateTitle is independent of UpdateNumber and of the file fields.
        ''' </summary>
        Public Property UpdateTitle() As String
            Get
                Return Me._updatetitle
            End Get
            Set(ByVal value As String)
                Me._updatetitle = value
            End Set
        End Property

        ''' <summary>
        ''' The name is stored as given. No extension or path check is made.
        ''' </summary>
        Public Property Filename() As String
            Get
                Return Me._Filename
            End Get
            Set(ByVal value As String)
                Me._Filename = value
            End Set
        End Property

        ''' <summary>
        ''' FilePath is not combined with Filename inside this class.
        ''' </summary>
        Public Property FilePath() As String
            Get
                Return Me._FilePath
            End Get
            Set(ByVal value As String)
                Me._FilePath = value
            End Set
        End Property
        ''' <summary>
        ''' UpdateEvent is free text with no fixed set of values defined here.
        ''' </summary>
        Public Property UpdateEvent() As String
            Get
                Return Me._UpdateEvent
            End Get
            Set(ByVal value As String)
                Me._UpdateEvent = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' qaid and Guidid are two independent ids. A new instance has 0 and Guid.Empty until they are
    ''' assigned.
    ''' </summary>
    Public Class QAInfo


        ''' <summary>
        ''' ModuleId, PortalId and UserId are Int32 keys held side by side, with no relation between
        ''' them enforced here. A record that was never filled reads 0 for all three.
        ''' </summary>
        Private _ModuleId As Int32
        Private _PortalId As Int32
        Private _UserId As Int32
        Private _qaid As Int32
        Private _Question As String
        ''' <summary>
        ''' _DateQuestionAdded and _DateVideoAdded are separate. Until DateVideoAdded is assigned it
        ''' reads DateTime.MinValue, so comparing it with a real DateQuestionAdded reports the video
        ''' date as the earlier one.
        ''' </summary>
        Private _DateQuestionAdded As DateTime
        Private _DateVideoAdded As DateTime
        ''' <summary>
        ''' _OrderBy is an Int32 the caller sets. The class does no sorting itself.
        ''' </summary>
        Private _OrderBy As Int32
        ''' <summary>
        ''' _viewed changes only through its setter. Nothing in this class increments it.
        ''' </summary>
        Private _viewed As Int32
        Private _Guidid As Guid
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Plain Int32 with no range check. Negative values are stored as given.
        ''' </summary>
        Public Property ModuleId() As Int32
            Get
                Return Me._ModuleId
            End Get
            Set(ByVal value As Int32)
                Me._ModuleId = value
            End Set
        End Property
        Public Property PortalId() As Int32
            Get
                Return Me._PortalId
            End Get
            Set(ByVal value As Int32)
                Me._PortalId = value
            End Set
        End Property
        ''' <summary>
        ''' Viewed is set from outside like every other property here. Two readers that each add 1
        ''' and write back can lose one of the updates if they run at the same time.
        ''' </summary>
        Public Property Viewed() As Int32
            Get
                Return Me._viewed
            End Get
            Set(ByVal value As Int32)
                Me._viewed = value
            End Set
        End Property
        Public Property UserId() As Int32
            Get
                Return Me._UserId
            End Get
            Set(ByVal value As Int32)
                Me._UserId = value
            End Set
        End Property
        ''' <summary>
        ''' qaid keeps the lowercase spelling of its field. Visual Basic names are case-insensitive,
        ''' so QAID in calling code resolves to this property.
        ''' </summary>
        Public Property qaid() As Int32
            Get
                Return Me._qaid
            End Get
            Set(ByVal value As Int32)
                Me._qaid = value
            End Set
        End Property
        Public Property Question() As String
            Get
                Return Me._Question
            End Get
            Set(ByVal value As String)
                Me._Question = value
            End Set
        End Property
        ''' <summary>
        ''' The setter keeps the DateTimeKind of the value passed in.
        ''' </summary>
        Public Property DateQuestionAdded() As DateTime
            Get
                Return Me._DateQuestionAdded
            End Get
            Set(ByVal value As DateTime)
                Me._DateQuestionAdded = value
            End Set
        End Property
        Public Property DateVideoAdded() As DateTime
            Get
                Return Me._DateVideoAdded
            End Get
            Set(ByVal value As DateTime)
                Me._DateVideoAdded = value
            End Set
        End Property
        ''' <summary>
        ''' OrderBy holds a number only. Applying it to a collection is left to whoever sorts the
        ''' records.
        ''' </summary>
        Public Property OrderBy() As Int32
            Get
                Return Me._OrderBy
            End Get
            Set(ByVal value As Int32)
                Me._OrderBy = value
            End Set
        End Property
        ''' <summary>
        ''' Guidid is a Guid, while the question number in qaid is an Int32. The two hold different
        ''' ids and are set separately.
        ''' </summary>
        Public Property Guidid() As Guid
            Get
                Return Me._Guidid
            End Get
            Set(ByVal value As Guid)
                Me._Guidid = value
            End Set
        End Property
    End Class
    Public Class VideoInfo

        ''' <summary>
        ''' The input and output videos each have a name and a path field, kept apart so that the
        ''' caller decides how to join them.
        ''' </summary>
        Private _InputVideoName As String
        Private _InputVideoPath As String
        Private _OutputVideoName As String
        Private _OutputVideoPath As String
        Private _ServerGuidList As String
        ''' <summary>
        ''' _Status is an Int32 code whose values are not defined in this class. 0 is its default.
        ''' </summary>
        Private _Status As Int32
        Private _VideoGuidID As String
        Private _dateadded As DateTime
        Private _videotitle As String
        Private _videodescription As String
        Private _videokeywords As String
        Private _username As String
        Private _userid As Int32
        ''' <summary>
        ''' _videourl is free text, and nothing checks it as a URI.
        ''' </summary>
        Private _videourl As String

        ''' <summary>
        ''' _duration, _videostart, _videoend and _videobitrate are Int32, and their units are not
        ''' stated in this class. Nothing checks that VideoStart is below VideoEnd or that either
        ''' lies within Duration.
        ''' </summary>
        Private _duration As Int32
        ''' <summary>
        ''' _framesize and _framerate are text, so a value such as a width-by-height pair or a
        ''' fractional rate is kept exactly as written.
        ''' </summary>
        Private _framesize As String
        Private _framerate As String
        Private _videostart As Int32
        Private _videoend As Int32
        Private _videobitrate As Int32
        Private _videoformat As String
        ''' <summary>
        ''' The embed code is stored as given, with no escaping applied here.
        ''' </summary>
        Private _videoembedcode As String
        Private _errormessage As String
        ''' <summary>
        ''' Image is IDisposable, and this record never disposes it. Whoever assigns the image stays
        ''' responsible for releasing it.
        ''' </summary>
        Private _previewimage As Image
        ''' <summary>
        ''' The explicit False matches the default, so a new VideoInfo reports no upload success
        ''' until this is set.
        ''' </summary>
        Private _uploadsuccess As Boolean = False
        ''' <summary>
        ''' The body only calls Object's constructor. The _uploadsuccess initializer runs before it,
        ''' so UploadSuccess is False when the constructor returns.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A Boolean cannot record "not yet attempted". False covers both that case and an attempt
        ''' that did not succeed.
        ''' </summary>
        Public Property UploadSuccess() As Boolean
            Get
                Return Me._uploadsuccess
            End Get
            Set(ByVal value As Boolean)
                Me._uploadsuccess = value
            End Set
        End Property

        ''' <summary>
        ''' ErrorMessage is independent of UploadSuccess. Setting a message does not clear the flag,
        ''' so a True flag can sit beside leftover text from an earlier attempt.
        ''' </summary>
        Public Property ErrorMessage() As String
            Get
                Return Me._errormessage
            End Get
            Set(ByVal value As String)
                Me._errormessage = value
            End Set
        End Property

        ''' <summary>
        ''' The stored reference is returned. Two records given the same Image share it, so
        ''' disposing it through one leaves the other holding a disposed image.
        ''' </summary>
        Public Property PreviewImage() As Image
            Get
                Return Me._previewimage
            End Get
            Set(ByVal value As Image)
                Me._previewimage = value
            End Set
        End Property
        
        ''' <summary>
        ''' VideoEmbedCode is stored as given, with no encoding applied.
        ''' </summary>
        Public Property VideoEmbedCode() As String
            Get
                Return Me._videoembedcode
            End Get
            Set(ByVal value As String)
                Me._videoembedcode = value
            End Set
        End Property
        ''' <summary>
        ''' VideoFormat is free text. It is not compared with the extension of InputVideoName or
        ''' OutputVideoName.
        ''' </summary>
        Public Property VideoFormat() As String
            Get
                Return Me._videoformat
            End Get
            Set(ByVal value As String)
                Me._videoformat = value
            End Set
        End Property
        ''' <summary>
        ''' VideoBitRate is an Int32, so fractional rates cannot be held.
        ''' </summary>
        Public Property VideoBitRate() As Int32
            Get
                Return Me._videobitrate
            End Get
            Set(ByVal value As Int32)
                Me._videobitrate = value
            End Set
        End Property
        ''' <summary>
        ''' With VideoStart 10 and VideoEnd 5, both values are kept as given. Any check that the
        ''' range is sensible must happen before they are assigned.
        ''' </summary>
        Public Property VideoStart() As Int32
            Get
                Return Me._videostart
            End Get
            Set(ByVal value As Int32)
                Me._videostart = value
            End Set
        End Property
        ''' <summary>
        ''' 0 is the default, so a record that never set VideoEnd reads an end of 0.
        ''' </summary>
        Public Property VideoEnd() As Int32
            Get
                Return Me._videoend
            End Get
            Set(ByVal value As Int32)
                Me._videoend = value
            End Set
        End Property
        ''' <summary>
        ''' FrameRate is text and is not parsed here.
        ''' </summary>
        Public Property FrameRate() As String
            Get
                Return Me._framerate
            End Get
            Set(ByVal value As String)
                Me._framerate = value
            End Set
        End Property
        Public Property FrameSize() As String
            Get
                Return Me._framesize
            End Get
            Set(ByVal value As String)
                Me._framesize = value
            End Set
        End Property
        ''' <summary>
        ''' Duration is a whole-number Int32, so any fractional part must be rounded or dropped by
        ''' the caller before it is assigned.
        ''' </summary>
        Public Property Duration() As Int32
            Get
                Return Me._duration
            End Get
            Set(ByVal value As Int32)
                Me._duration = value
            End Set
        End Property
        ''' <summary>
        ''' VideoURL is not checked against VideoEmbedCode or any other field.
        ''' </summary>
        Public Property VideoURL() As String
            Get
                Return Me._videourl
            End Get
            Set(ByVal value As String)
                Me._videourl = value
            End Set
        End Property
        ''' <summary>
        ''' UserID and UserName are stored separately, and neither is looked up from the other.
        ''' </summary>
        Public Property UserID() As Int32
            Get
                Return Me._userid
            End Get
            Set(ByVal value As Int32)
                Me._userid = value
            End Set
        End Property
        Public Property UserName() As String
            Get
                Return Me._username
            End Get
            Set(ByVal value As String)
                Me._username = value
            End Set
        End Property
        ''' <summary>
        ''' The name is stored without a path. InputVideoPath holds the location separately.
        ''' </summary>
        Public Property InputVideoName() As String
            Get
                Return Me._InputVideoName
            End Get
            Set(ByVal value As String)
                Me._InputVideoName = value
            End Set
        End Property
        Public Property InputVideoPath() As String
            Get
                Return Me._InputVideoPath
            End Get
            Set(ByVal value As String)
                Me._InputVideoPath = value
            End Set
        End Property
        ''' <summary>
        ''' OutputVideoName and OutputVideoPath are independent of the input pair. Setting one pair
        ''' leaves the other unchanged.
        ''' </summary>
        Public Property OutputVideoName() As String
            Get
                Return Me._OutputVideoName
            End Get
            Set(ByVal value As String)
                Me._OutputVideoName = value
            End Set
        End Property
        Public Property OutputVideoPath() As String
            Get
                Return Me._OutputVideoPath
            End Get
            Set(ByVal value As String)
                Me._OutputVideoPath = value
            End Set
        End Property
        ''' <summary>
        ''' All server ids are packed into a single string. This class defines no separator and does
        ''' no splitting.
        ''' </summary>
        Public Property ServerGuidList() As String
            Get
                Return Me._ServerGuidList
            End Get
            Set(ByVal value As String)
                Me._ServerGuidList = value
            End Set
        End Property
        ''' <summary>
        ''' Status is a plain Int32, and the class defines no named values for it.
        ''' </summary>
        Public Property Status() As Int32
            Get
                Return Me._Status
            End Get
            Set(ByVal value As Int32)
                Me._Status = value
            End Set
        End Property
        ''' <summary>
        ''' The id is held as text, while ServerInfo and MyVideoInfo use Guid. Matching against
        ''' those needs Guid parsing or ToString.
        ''' </summary>
        Public Property VideoGuidID() As String
            Get
                Return Me._VideoGuidID
            End Get
            Set(ByVal value As String)
                Me._VideoGuidID = value
            End Set
        End Property
        ''' <summary>
        ''' DateAdded reads DateTime.MinValue until assigned. Ordering by it therefore puts unset
        ''' records first.
        ''' </summary>
        Public Property DateAdded() As DateTime
            Get
                Return Me._dateadded
            End Get
            Set(ByVal value As DateTime)
                Me._dateadded = value
            End Set
        End Property


        ''' <summary>
        ''' Title, description and keywords are free text. Keywords is a single string, and no
        ''' separator is defined in this class.
        ''' </summary>
        Public Property VideoTitle() As String
            Get
                Return Me._videotitle
            End Get
            Set(ByVal value As String)
                Me._videotitle = value
            End Set
        End Property
        Public Property VideoDescription() As String
            Get
                Return Me._videodescription
            End Get
            Set(ByVal value As String)
                Me._videodescription = value
            End Set
        End Property
        Public Property VideoKeywords() As String
            Get
                Return Me._videokeywords
            End Get
            Set(ByVal value As String)
                Me._videokeywords = value
            End Set
        End Property

    End Class

    Public Class UserInfo
        ''' <summary>
        ''' _vigleousername backs the LandaliaUserName property. Because the field name and the
        ''' property name differ, a search for one will not find the other.
        ''' </summary>
        Private _vigleousername As String
        ''' <summary>
        ''' _password holds text exactly as assigned, with no transformation in this class.
        ''' </summary>
        Private _password As String
        Private _userid As Int32
        Private _firstname As String
        Private _lastname As String
        Private _email As String
        ''' <summary>
        ''' _Displayname is stored on its own and is not built from _firstname and _lastname.
        ''' </summary>
        Private _Displayname As String
        Private _username As String
        ''' <summary>
        ''' _FacebookAccount starts False, so a new UserInfo reports that flag as off.
        ''' </summary>
        Private _FacebookAccount As Boolean

        ''' <summary>
        ''' The empty constructor leaves all strings as Nothing, UserID as 0 and FacebookAccount as
        ''' False.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' No format check is made on the address.
        ''' </summary>
        Public Property Email() As String
            Get
                Return Me._email
            End Get
            Set(ByVal value As String)
                Me._email = value
            End Set
        End Property

        ''' <summary>
        ''' LastName is independent of FirstName and Displayname.
        ''' </summary>
        Public Property LastName() As String
            Get
                Return Me._lastname
            End Get
            Set(ByVal value As String)
                Me._lastname = value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return Me._firstname
            End Get
            Set(ByVal value As String)
                Me._firstname = value
            End Set
        End Property

        ''' <summary>
        ''' This is spelled Displayname, while Earnings_ProfileInfo uses DisplayName. Visual Basic
        ''' ignores the case difference in code, but the two are still different properties on
        ''' different classes.
        ''' </summary>
        Public Property Displayname() As String
            Get
                Return Me._Displayname
            End Get
            Set(ByVal value As String)
                Me._Displayname = value
            End Set
        End Property

        ''' <summary>
        ''' Stored separately from UserName, so setting one leaves the other unchanged.
        ''' </summary>
        Public Property LandaliaUserName() As String
            Get
                Return Me._vigleousername
            End Get
            Set(ByVal value As String)
                Me._vigleousername = value
            End Set
        End Property

        ''' <summary>
        ''' UserName and LandaliaUserName are stored separately, so code copying a user has to set
        ''' both.
        ''' </summary>
        Public Property UserName() As String
            Get
                Return Me._username
            End Get
            Set(ByVal value As String)
                Me._username = value
            End Set
        End Property

        Public Property Password() As String
            Get
                Return Me._password
            End Get
            Set(ByVal value As String)
                Me._password = value
            End Set
        End Property

        ''' <summary>
        ''' UserID is a plain Int32. A record that was never filled reads 0.
        ''' </summary>
        Public Property UserID() As Int32
            Get
                Return Me._userid
            End Get
            Set(ByVal value As Int32)
                Me._userid = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Boolean with no third state, so "unknown" reads as False.
        ''' </summary>
        Public Property FacebookAccount() As Boolean
            Get
                Return Me._FacebookAccount
            End Get
            Set(ByVal value As Boolean)
                Me._FacebookAccount = value
            End Set
        End Property

    End Class
    Public Class VideoLogInfo
        ''' <summary>
        ''' VideoLogInfo holds its ids as text. The server id, the video id and the send date are
        ''' all Strings, unlike the Guid and DateTime types used for similar values in other records
        ''' here.
        ''' </summary>
        Private _serverguid As String
        Private _videotitle As String
        Private _videodescription As String
        Private _videokeywords As String
        Private _videourl As String
        Private _videoguidid As String
        Private _servername As String
        ''' <summary>
        ''' _datesent holds whatever text the caller stores, in any date format.
        ''' </summary>
        Private _datesent As String
        Private _userid As Int32
        ''' <summary>
        ''' _type and _status are Int32 codes with no meanings defined in this class. Both start at
        ''' 0.
        ''' </summary>
        Private _type As Int32
        Private _status As Int32
        ''' <summary>
        ''' _message is free text. It is not linked to _status.
        ''' </summary>
        Private _message As String
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Message is stored unchanged. Setting it does not alter Status.
        ''' </summary>
        Public Property Message() As String
            Get
                Return Me._message
            End Get
            Set(ByVal value As String)
                Me._message = value
            End Set
        End Property

        ''' <summary>
        ''' Status is a plain Int32, and no named values are declared for it here.
        ''' </summary>
        Public Property Status() As Int32
            Get
                Return Me._status
            End Get
            Set(ByVal value As Int32)
                Me._status = value
            End Set
        End Property

        ''' <summary>
        ''' Type is a plain Int32, independent of Status.
        ''' </summary>
        Public Property Type() As Int32
            Get
                Return Me._type
            End Get
            Set(ByVal value As Int32)
                Me._type = value
            End Set
        End Property
        ''' <summary>
        ''' ServerGuid is a String here but a Guid in ServerInfo, so matching the two needs a
        ''' conversion.
        ''' </summary>
        Public Property ServerGuid() As String
            Get
                Return Me._serverguid
            End Get
            Set(ByVal value As String)
                Me._serverguid = value
            End Set
        End Property
     
        ''' <summary>
        ''' VideoTitle, VideoDescription, VideoKeywords, VideoURL and VideoGuidID share names and
        ''' the String type with VideoInfo, so values can be copied across one to one. No method
        ''' here does that copying.
        ''' </summary>
        Public Property VideoTitle() As String
            Get
                Return Me._videotitle
            End Get
            Set(ByVal value As String)
                Me._videotitle = value
            End Set
        End Property
        Public Property VideoDescription() As String
            Get
                Return Me._videodescription
            End Get
            Set(ByVal value As String)
                Me._videodescription = value
            End Set
        End Property
        Public Property VideoKeywords() As String
            Get
                Return Me._videokeywords
            End Get
            Set(ByVal value As String)
                Me._videokeywords = value
            End Set
        End Property
         
        Public Property VideoURL() As String
            Get
                Return Me._videourl
            End Get
            Set(ByVal value As String)
                Me._videourl = value
            End Set
        End Property
        ''' <summary>
        ''' The video id is text, so it can be compared directly with VideoInfo.VideoGuidID. String
        ''' comparison is case-sensitive by default, so upper-case and lower-case forms of the same
        ''' Guid differ.
        ''' </summary>
        Public Property VideoGuidID() As String
            Get
                Return Me._videoguidid
            End Get
            Set(ByVal value As String)
                Me._videoguidid = value
            End Set
        End Property
        ''' <summary>
        ''' ServerName is stored separately from ServerGuid. Nothing checks that the two refer to
        ''' the same ServerInfo.
        ''' </summary>
        Public Property ServerName() As String
            Get
                Return Me._servername
            End Get
            Set(ByVal value As String)
                Me._servername = value
            End Set
        End Property
        ''' <summary>
        ''' DateSent is text, so nothing here checks it as a date, and sorting on it orders by
        ''' characters, not by time.
        ''' </summary>
        Public Property DateSent() As String
            Get
                Return Me._datesent
            End Get
            Set(ByVal value As String)
                Me._datesent = value
            End Set
        End Property
        ''' <summary>
        ''' UserID is a plain Int32 with no lookup.
        ''' </summary>
        Public Property UserID() As Int32
            Get
                Return Me._userid
            End Get
            Set(ByVal value As Int32)
                Me._userid = value
            End Set
        End Property
    End Class

    Public Class FeedBackInfo
        ''' <summary>
        ''' FeedBackInfo holds three plain fields. _type is an Int32 whose values are not defined
        ''' here, and _question holds the text.
        ''' </summary>
        Private _userid As Int32
        Private _type As Int32
        Private _question As String
        Public Sub New()
            ' The constructor only calls Object's constructor. All three fields stay at their
            ' defaults.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' UserID is a plain Int32. It reads 0 until assigned.
        ''' </summary>
        Public Property UserID() As Int32
            Get
                Return Me._userid
            End Get
            Set(ByVal value As Int32)
                Me._userid = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is accepted for Type.
        ''' </summary>
        Public Property Type() As Int32
            Get
                Return Me._type
            End Get
            Set(ByVal value As Int32)
                Me._type = value
            End Set
        End Property
        ''' <summary>
        ''' Question is stored unchanged. Nothing and empty text are both accepted.
        ''' </summary>
        Public Property Question() As String
            Get
                Return Me._question
            End Get
            Set(ByVal value As String)
                Me._question = value
            End Set
        End Property
    End Class

    Public Class BeanStreamRequestInfo
        ''' <summary>
        ''' Every new request starts with these two values. Callers only need to set requestType or
        ''' trnType to use something else.
        ''' </summary>
        Private _requestType As String = "BACKEND"
        Private _trnType As String = "P"
        ''' <summary>
        ''' _trnOrderNumber is text, so an order number with letters or leading zeros is kept.
        ''' </summary>
        Private _trnOrderNumber As String
        ''' <summary>
        ''' _trnAmount is assigned only inside the trnAmount setter, which rounds it. No other line
        ''' in this class writes it, so it stays 0 until that setter runs.
        ''' </summary>
        Private _trnAmount As Decimal
        Private _trnCardOwner As String
        ''' <summary>
        ''' The card number is text, so spaces and leading zeros the caller includes are kept.
        ''' </summary>
        Private _trnCardNumber As String
        ''' <summary>
        ''' Expiry month and year are text here but Int32 in Archive_MyProfileInfo. When copying
        ''' between them, the caller decides the text form, for example "3" or "03".
        ''' </summary>
        Private _trnExpMonth As String
        Private _trnExpYear As String

        ''' <summary>
        ''' The ord fields hold the order's name, address and contact text. There is a single
        ''' address line, and none of these values is checked.
        ''' </summary>
        Private _ordName As String
        Private _ordAddress1 As String
        Private _ordCity As String
        Private _ordProvince As String
        Private _ordCountry As String
        Private _ordPostalCode As String
        Private _ordPhoneNumber As String
        Private _ordEmailAddress As String

        ''' <summary>
        ''' _username, _password and _userid are stored separately from the card and order fields.
        ''' Nothing here links them.
        ''' </summary>
        Private _username As String
        Private _password As String
        Private _userid As Int32
        ''' <summary>
        ''' Price (Double) and trnAmount (Decimal) are separate fields. Setting one never updates
        ''' the other.
        ''' </summary>
        Private _price As Double
        ''' <summary>
        ''' _couponcode is free text. Nothing in this class changes Price or trnAmount because of
        ''' it.
        ''' </summary>
        Private _couponcode As String
        ''' <summary>
        ''' The code is held as text here, so leading zeros are kept, unlike the Int32 CreditCardCSV
        ''' in Archive_MyProfileInfo.
        ''' </summary>
        Private _csv As String
        ''' <summary>
        ''' The field initializers run before this body, so requestType and trnType already hold
        ''' their starting values when the constructor returns.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' CSV is stored as text without a length check. "012" comes back as "012".
        ''' </summary>
        Public Property CSV() As String
            Get
                Return Me._csv
            End Get
            Set(ByVal value As String)
                Me._csv = value
            End Set
        End Property
        ''' <summary>
        ''' This property is spelled Username, while the other records in this namespace use
        ''' UserName. Visual Basic treats both spellings as the same name in calling code.
        ''' </summary>
        Public Property Username() As String
            Get
                Return Me._username
            End Get
            Set(ByVal value As String)
                Me._username = value
            End Set
        End Property
        Public Property Password() As String
            Get
                Return Me._password
            End Get
            Set(ByVal value As String)
                Me._password = value
            End Set
        End Property
        Public Property UserID() As Int32
            Get
                Return Me._userid
            End Get
            Set(ByVal value As Int32)
                Me._userid = value
            End Set
        End Property

        ''' <summary>
        ''' Price is a Double, so most two-decimal values are held approximately. In Double
        ''' arithmetic, 0.1 + 0.2 is 0.30000000000000004. trnAmount is the Decimal value that gets
        ''' rounded to cents.
        ''' </summary>
        Public Property Price() As Double
            Get
                Return Me._price
            End Get
            Set(ByVal value As Double)
                Me._price = value
            End Set
        End Property
        ''' <summary>
        ''' CouponCode is stored unchanged, and no lookup or validation is done here.
        ''' </summary>
        Public Property CouponCode() As String
            Get
                Return Me._couponcode
            End Get
            Set(ByVal value As String)
                Me._couponcode = value
            End Set
        End Property
        ''' <summary>
        ''' Replacing the starting value is a plain assignment. Nothing here restricts requestType
        ''' to a set of values.
        ''' </summary>
        Public Property requestType() As String
            Get
                Return Me._requestType
            End Get
            Set(ByVal value As String)
                Me._requestType = value
            End Set
        End Property

        ''' <summary>
        ''' Any text is accepted, including Nothing, which replaces the starting value.
        ''' </summary>
        Public Property trnType() As String
            Get
                Return Me._trnType
            End Get
            Set(ByVal value As String)
                Me._trnType = value
            End Set
        End Property
        Public Property trnOrderNumber() As String
            Get
                Return Me._trnOrderNumber
            End Get
            Set(ByVal value As String)
                Me._trnOrderNumber = value
            End Set
        End Property
        ''' <summary>
        ''' The getter returns the rounded amount, not the value that was assigned, so reading it
        ''' back after setting 19.999 gives 20.00.
        ''' </summary>
        Public Property trnAmount() As Decimal
            Get
                ' This returns the rounded Decimal held in _trnAmount. A record whose setter never
                ' ran reads 0.
                Return Me._trnAmount
            End Get
            Set(ByVal value As Decimal)
                ' The String from FormatPriceForBeanStream is converted back to Decimal on this
                ' assignment, so the stored amount is rounded to two decimals. For example, 12.345
                ' becomes "12.35" and is stored as 12.35.
                value = FormatPriceForBeanStream(value)
                ' Only the rounded value is stored. The unrounded input is not kept anywhere in
                ' the record.
                Me._trnAmount = value
            End Set
        End Property
        ''' <summary>
        ''' The card owner is stored as given. It is not compared with ordName.
        ''' </summary>
        Public Property trnCardOwner() As String
            Get
                Return Me._trnCardOwner
            End Get
            Set(ByVal value As String)
                Me._trnCardOwner = value
            End Set
        End Property
        Public Property trnCardNumber() As String
            Get
                Return Me._trnCardNumber
            End Get
            Set(ByVal value As String)
                Me._trnCardNumber = value
            End Set
        End Property
        ''' <summary>
        ''' The month is text, so "3" and "03" are stored and returned as different strings.
        ''' </summary>
        Public Property trnExpMonth() As String
            Get
                Return Me._trnExpMonth
            End Get
            Set(ByVal value As String)
                Me._trnExpMonth = value
            End Set
        End Property
        Public Property trnExpYear() As String
            Get
                Return Me._trnExpYear
            End Get
            Set(ByVal value As String)
                Me._trnExpYear = value
            End Set
        End Property

        ''' <summary>
        ''' ordName is free text and independent of trnCardOwner.
        ''' </summary>
        Public Property ordName() As String
            Get
                Return Me._ordName
            End Get
            Set(ByVal value As String)
                Me._ordName = value
            End Set
        End Property
        ''' <summary>
        ''' There is only one address line. Any second line has to be folded into this text by the
        ''' caller.
        ''' </summary>
        Public Property ordAddress1() As String
            Get
                Return Me._ordAddress1
            End Get
            Set(ByVal value As String)
                Me._ordAddress1 = value
            End Set
        End Property
        Public Property ordCity() As String
            Get
                Return Me._ordCity
            End Get
            Set(ByVal value As String)
                Me._ordCity = value
            End Set
        End Property
        Public Property ordProvince() As String
            Get
                Return Me._ordProvince
            End Get
            Set(ByVal value As String)
                Me._ordProvince = value
            End Set
        End Property
        Public Property ordCountry() As String
            Get
                Return Me._ordCountry
            End Get
            Set(ByVal value As String)
                Me._ordCountry = value
            End Set
        End Property
        ''' <summary>
        ''' The postal code is text, so letters and spaces are kept.
        ''' </summary>
        Public Property ordPostalCode() As String
            Get
                Return Me._ordPostalCode
            End Get
            Set(ByVal value As String)
                Me._ordPostalCode = value
            End Set
        End Property
        Public Property ordPhoneNumber() As String
            Get
                Return Me._ordPhoneNumber
            End Get
            Set(ByVal value As String)
                Me._ordPhoneNumber = value
            End Set
        End Property
        ''' <summary>
        ''' No format check is made on the address.
        ''' </summary>
        Public Property ordEmailAddress() As String
            Get
                Return Me._ordEmailAddress
            End Get
            Set(ByVal value As String)
                Me._ordEmailAddress = value
            End Set
        End Property

        ''' <summary>
        ''' Turns a price into text with exactly two decimals, a point separator and no grouping.
        ''' For example, 1234.567 becomes "1234.57". The result does not depend on the machine's
        ''' regional settings.
        ''' </summary>
        Private Function FormatPriceForBeanStream(ByVal price As Decimal) As String
            ' The initial 0 becomes the text "0" and is replaced by the formatted price before it
            ' is returned. The only caller in this class is the trnAmount setter.
            Dim newprice As String = 0
            ' CInt turns this text into the digit count 2 used below.
            Dim ValueDecimals As String = "2"
            Dim fInfo As System.Globalization.NumberFormatInfo
            Dim CInfo As System.Globalization.CultureInfo
            ' Passing False ignores the user's Control Panel overrides for en-US. Because this is
            ' a new instance, its NumberFormat can be written, so the changes below affect only
            ' this call.
            CInfo = New System.Globalization.CultureInfo("en-US", False)
            ' fInfo refers to CInfo's own NumberFormat object, not a copy. The assignments below
            ' therefore change the rules that the ToString call then uses.
            fInfo = CInfo.NumberFormat
            ' Setting the point explicitly keeps the output separator fixed no matter what the
            ' culture data holds.
            fInfo.NumberDecimalSeparator = "."
            ' An empty group separator keeps thousands unseparated, so 1234.5 formats as "1234.50"
            ' rather than "1,234.50".
            fInfo.NumberGroupSeparator = ""
            ' The "N" format takes its digit count from NumberDecimalDigits. With 2, a value of 7
            ' formats as "7.00" and 0.005 as "0.01".
            fInfo.NumberDecimalDigits = CInt(ValueDecimals)
            ' Negative amounts use the en-US leading minus sign, so -5 gives "-5.00".
            newprice = price.ToString("N", fInfo)
            ' The formatted text goes back to the trnAmount setter, which assigns it to a Decimal.
            Return newprice
        End Function

    End Class

    ''' <summary>
    ''' Every field stays at its default until the caller fills it. A numeric field that was never
    ''' set reads 0, which cannot be told apart from a returned 0.
    ''' </summary>
    Public Class BeanStreamResponseInfo
        ''' <summary>
        ''' _trnApproved, _trnId and _messageId are Int32, while _trnAmount and _trnDate are text
        ''' kept in whatever form the caller assigns. The class parses nothing itself.
        ''' </summary>
        Private _trnApproved As Int32
        Private _trnId As Int32
        Private _messageId As Int32
        ''' <summary>
        ''' _messageText is independent of _messageId. Setting one does not change the other.
        ''' </summary>
        Private _messageText As String
        Private _trnOrderNumber As String
        ''' <summary>
        ''' _authCode, _errorType and _errorFields are free text. _errorFields is one string, and no
        ''' separator is defined here.
        ''' </summary>
        Private _authCode As String
        Private _errorType As String
        Private _errorFields As String
        Private _responseType As String
        Private _trnAmount As String
        Private _trnDate As String
        ''' <summary>
        ''' The five avs fields are Int32 values whose meanings are not defined in this class. They
        ''' are independent of _avsMessage.
        ''' </summary>
        Private _avsProcessed As Int32
        Private _avsId As Int32
        Private _avsResult As Int32
        Private _avsAddrMatch As Int32
        Private _avsPostalMatch As Int32
        Private _avsMessage As String
        ''' <summary>
        ''' _cardType is text here, while Archive_MyProfileInfo stores a card type as an Int32.
        ''' Matching the two needs a conversion.
        ''' </summary>
        Private _cardType As String
        Private _trnType As String
        Private _paymentMethod As String
        ''' <summary>
        ''' ref1 to ref5 are five free-text slots with no meaning assigned here. The properties
        ''' below appear out of numeric order, but declaration order has no effect on how they are
        ''' read or set.
        ''' </summary>
        Private _ref1 As String
        Private _ref2 As String
        Private _ref3 As String
        Private _ref4 As String
        Private _ref5 As String
        ''' <summary>
        ''' The body only calls Object's constructor. No field receives a starting value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' ref2 is stored unchanged and is independent of the other ref slots.
        ''' </summary>
        Public Property ref2() As String
            Get
                Return Me._ref2
            End Get
            Set(ByVal value As String)
                Me._ref2 = value
            End Set
        End Property

        Public Property ref3() As String
            Get
                Return Me._ref3
            End Get
            Set(ByVal value As String)
                Me._ref3 = value
            End Set
        End Property

        Public Property ref4() As String
            Get
                Return Me._ref4
            End Get
            Set(ByVal value As String)
                Me._ref4 = value
            End Set
        End Property

        Public Property ref5() As String
            Get
                Return Me._ref5
            End Get
            Set(ByVal value As String)
                Me._ref5 = value
            End Set
        End Property

        ''' <summary>
        ''' ref1 follows the same rule as ref2 to ref5: the text is stored as given and read back
        ''' unchanged.
        ''' </summary>
        Public Property ref1() As String
            Get
                Return Me._ref1
            End Get
            Set(ByVal value As String)
                Me._ref1 = value
            End Set
        End Property

        ''' <summary>
        ''' paymentMethod is free text, and no set of values is declared here.
        ''' </summary>
        Public Property paymentMethod() As String
            Get
                Return Me._paymentMethod
            End Get
            Set(ByVal value As String)
                Me._paymentMethod = value
            End Set
        End Property

        ''' <summary>
        ''' This is separate from the request's trnType. A response does not pick up the request's
        ''' starting value, so it reads Nothing until filled.
        ''' </summary>
        Public Property trnType() As String
            Get
                Return Me._trnType
            End Get
            Set(ByVal value As String)
                Me._trnType = value
            End Set
        End Property

        ''' <summary>
        ''' cardType is stored as text, so no numeric code is implied.
        ''' </summary>
        Public Property cardType() As String
            Get
                Return Me._cardType
            End Get
            Set(ByVal value As String)
                Me._cardType = value
            End Set
        End Property
        Public Property avsMessage() As String
            Get
                Return Me._avsMessage
            End Get
            Set(ByVal value As String)
                Me._avsMessage = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is accepted. 0 is both the default and a value that can be assigned.
        ''' </summary>
        Public Property avsPostalMatch() As Int32
            Get
                Return Me._avsPostalMatch
            End Get
            Set(ByVal value As Int32)
                Me._avsPostalMatch = value
            End Set
        End Property
        Public Property avsAddrMatch() As Int32
            Get
                Return Me._avsAddrMatch
            End Get
            Set(ByVal value As Int32)
                Me._avsAddrMatch = value
            End Set
        End Property
        Public Property avsResult() As Int32
            Get
                Return Me._avsResult
            End Get
            Set(ByVal value As Int32)
                Me._avsResult = value
            End Set
        End Property
        Public Property avsId() As Int32
            Get
                Return Me._avsId
            End Get
            Set(ByVal value As Int32)
                Me._avsId = value
            End Set
        End Property
        Public Property avsProcessed() As Int32
            Get
                Return Me._avsProcessed
            End Get
            Set(ByVal value As Int32)
                Me._avsProcessed = value
            End Set
        End Property
        ''' <summary>
        ''' trnDate is text, so sorting on it orders by characters, not by time.
        ''' </summary>
        Public Property trnDate() As String
            Get
                Return Me._trnDate
            End Get
            Set(ByVal value As String)
                Me._trnDate = value
            End Set
        End Property
        ''' <summary>
        ''' The amount is text here, while the request record holds it as a Decimal. Comparing the
        ''' two needs a conversion.
        ''' </summary>
        Public Property trnAmount() As String
            Get
                Return Me._trnAmount
            End Get
            Set(ByVal value As String)
                Me._trnAmount = value
            End Set
        End Property
        ''' <summary>
        ''' responseType is free text. Nothing checks it against errorType.
        ''' </summary>
        Public Property responseType() As String
            Get
                Return Me._responseType
            End Get
            Set(ByVal value As String)
                Me._responseType = value
            End Set
        End Property
        ''' <summary>
        ''' errorFields is one string. The class does not split it into separate field names.
        ''' </summary>
        Public Property errorFields() As String
            Get
                Return Me._errorFields
            End Get
            Set(ByVal value As String)
                Me._errorFields = value
            End Set
        End Property
        Public Property errorType() As String
            Get
                Return Me._errorType
            End Get
            Set(ByVal value As String)
                Me._errorType = value
            End Set
        End Property

        Public Property authCode() As String
            Get
                Return Me._authCode
            End Get
            Set(ByVal value As String)
                Me._authCode = value
            End Set
        End Property
        ''' <summary>
        ''' Both the request and the response hold the order number as text, so the two can be
        ''' compared as strings. String.Equals is case-sensitive, so "A1" and "a1" differ.
        ''' </summary>
        Public Property trnOrderNumber() As String
            Get
                Return Me._trnOrderNumber
            End Get
            Set(ByVal value As String)
                Me._trnOrderNumber = value
            End Set
        End Property
        Public Property messageText() As String
            Get
                Return Me._messageText
            End Get
            Set(ByVal value As String)
                Me._messageText = value
            End Set
        End Property

        ''' <summary>
        ''' trnApproved is a plain Int32. Its meaning for 0 versus other values is not defined in
        ''' this class.
        ''' </summary>
        Public Property trnApproved() As Int32
            Get
                Return Me._trnApproved
            End Get
            Set(ByVal value As Int32)
                Me._trnApproved = value
            End Set
        End Property
        ''' <summary>
        ''' trnId is an Int32, so an id longer than Int32 allows cannot be assigned to it.
        ''' </summary>
        Public Property trnId() As Int32
            Get
                Return Me._trnId
            End Get
            Set(ByVal value As Int32)
                Me._trnId = value
            End Set
        End Property
        ''' <summary>
        ''' messageId is independent of messageText.
        ''' </summary>
        Public Property messageId() As Int32
            Get
                Return Me._messageId
            End Get
            Set(ByVal value As Int32)
                Me._messageId = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' A new ResultInfo has Result False, Code 0 and all strings Nothing until the caller fills
    ''' them in.
    ''' </summary>
    Public Class ResultInfo
        ''' <summary>
        ''' Message and ErrorMessage are separate fields. Setting Result changes neither, so an old
        ''' message can remain beside a new Result.
        ''' </summary>
        Private _message As String
        Private _result As Boolean
        ''' <summary>
        ''' _code is an Int32 whose values are not defined in this class.
        ''' </summary>
        Private _code As Int32
        Private _url As String
        Private _embedcode As String
        Private _videotitle As String
        ''' <summary>
        ''' _oldvideopath is text. No file operation is done with it here.
        ''' </summary>
        Private _oldvideopath As String
        Private _errormessage As String
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' ErrorMessage is independent of Result and Code.
        ''' </summary>
        Public Property ErrorMessage() As String
            Get
                Return Me._errormessage
            End Get
            Set(ByVal value As String)
                Me._errormessage = value
            End Set
        End Property
        ''' <summary>
        ''' OldVideoPath is stored as given, with no existence check.
        ''' </summary>
        Public Property OldVideoPath() As String
            Get
                Return Me._oldvideopath
            End Get
            Set(ByVal value As String)
                Me._oldvideopath = value
            End Set
        End Property
        ''' <summary>
        ''' URL is free text, not checked as a URI.
        ''' </summary>
        Public Property URL() As String
            Get
                Return Me._url
            End Get
            Set(ByVal value As String)
                Me._url = value
            End Set
        End Property
        ''' <summary>
        ''' EmbedCode is stored unchanged, with no escaping.
        ''' </summary>
        Public Property EmbedCode() As String
            Get
                Return Me._embedcode
            End Get
            Set(ByVal value As String)
                Me._embedcode = value
            End Set
        End Property
        Public Property VideoTitle() As String
            Get
                Return Me._videotitle
            End Get
            Set(ByVal value As String)
                Me._videotitle = value
            End Set
        End Property
        Public Property Message() As String
            Get
                Return Me._message
            End Get
            Set(ByVal value As String)
                Me._message = value
            End Set
        End Property

        ''' <summary>
        ''' Result is a plain Boolean. It is not derived from Code or ErrorMessage.
        ''' </summary>
        Public Property Result() As Boolean
            Get
                Return Me._result
            End Get
            Set(ByVal value As Boolean)
                Me._result = value
            End Set
        End Property

        ''' <summary>
        ''' Any Int32 is accepted, and 0 cannot be told apart from "not set".
        ''' </summary>
        Public Property Code() As Int32
            Get
                Return Me._code
            End Get
            Set(ByVal value As Int32)
                Me._code = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Result starts False, and ModDate starts at DateTime.MinValue until assigned.
    ''' </summary>
    Public Class Earnings_ProfileInfo
        ''' <summary>
        ''' _UserID is a plain Int32. It reads 0 until assigned.
        ''' </summary>
        Private _UserID As Int32
        Private _PayPalEmail As String
        ''' <summary>
        ''' _PaiementMethod is an Int32 code whose values are not defined in this class. The field
        ''' and property keep this spelling.
        ''' </summary>
        Private _PaiementMethod As Int32
        ''' <summary>
        ''' _ReferralCode is free text with no format check.
        ''' </summary>
        Private _ReferralCode As String
        Private _DisplayName As String
        Private _result As Boolean
        Private _moddate As DateTime
        Public Sub New()
          
        End Sub

        ''' <summary>
        ''' The setter keeps the DateTimeKind of the value passed in.
        ''' </summary>
        Public Property ModDate() As DateTime
            Get
                Return Me._moddate
            End Get
            Set(ByVal value As DateTime)
                Me._moddate = value
            End Set
        End Property
        Public Property UserID() As Int32
            Get
                Return Me._UserID
            End Get
            Set(ByVal value As Int32)
                Me._UserID = value
            End Set
        End Property
        ''' <summary>
        ''' PayPalEmail is stored as given. No format check is made.
        ''' </summary>
        Public Property PayPalEmail() As String
            Get
                Return Me._PayPalEmail
            End Get
            Set(ByVal value As String)
                Me._PayPalEmail = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is accepted, and 0 is also the default.
        ''' </summary>
        Public Property PaiementMethod() As Int32
            Get
                Return Me._PaiementMethod
            End Get
            Set(ByVal value As Int32)
                Me._PaiementMethod = value
            End Set
        End Property
        Public Property ReferralCode() As String
            Get
                Return Me._ReferralCode
            End Get
            Set(ByVal value As String)
                Me._ReferralCode = value
            End Set
        End Property
        Public Property DisplayName() As String
            Get
                Return Me._DisplayName
            End Get
            Set(ByVal value As String)
                Me._DisplayName = value
            End Set
        End Property
        ''' <summary>
        ''' Result is independent of every other field here.
        ''' </summary>
        Public Property Result() As Boolean
            Get
                Return Me._result
            End Get
            Set(ByVal value As Boolean)
                Me._result = value
            End Set
        End Property

    End Class
    Public Class Earnings_ByMonthInfo
        ''' <summary>
        ''' Earnings_ByMonthInfo has one user id, month and year as the caller fills them.
        ''' CurrentMonth and CurrentYear are plain Int32 with no range check, so 0 and 13 are both
        ''' accepted.
        ''' </summary>
        Private _UserID As Int32
        Private _CurrentMonth As Int32
        Private _CurrentYear As Int32
        ''' <summary>
        ''' _Ammount keeps this spelling in both the field and the property.
        ''' </summary>
        Private _Ammount As Int32
        Public Sub New()
        End Sub
        Public Property UserID() As Int32
            Get
                Return Me._UserID
            End Get
            Set(ByVal value As Int32)
                Me._UserID = value
            End Set
        End Property
        ''' <summary>
        ''' New DateTime(CurrentYear, CurrentMonth, 1) throws ArgumentOutOfRangeException when the
        ''' month is 0 or 13, which this setter does not prevent.
        ''' </summary>
        Public Property CurrentMonth() As Int32
            Get
                Return Me._CurrentMonth
            End Get
            Set(ByVal value As Int32)
                Me._CurrentMonth = value
            End Set
        End Property
        ''' <summary>
        ''' The year is stored as given. A two-digit value is not expanded.
        ''' </summary>
        Public Property CurrentYear() As Int32
            Get
                Return Me._CurrentYear
            End Get
            Set(ByVal value As Int32)
                Me._CurrentYear = value
            End Set
        End Property
        ''' <summary>
        ''' Held as Int32, so only whole numbers can be stored.
        ''' </summary>
        Public Property Ammount() As Int32
            Get
                Return Me._Ammount
            End Get
            Set(ByVal value As Int32)
                Me._Ammount = value
            End Set
        End Property
    End Class

    Public Class NotificationInfo
        ''' <summary>
        ''' NotificationInfo holds a user id, a text video id, a title and a description.
        ''' VideoGuidID is text here, as in VideoInfo and VideoLogInfo.
        ''' </summary>
        Private _userid As Int32
        Private _videoguidid As String
        Private _title As String
        Private _description As String
        ''' <summary>
        ''' The empty constructor leaves the strings as Nothing and UserID as 0.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' UserID is a plain Int32 with no lookup.
        ''' </summary>
        Public Property UserID() As Int32
            Get
                Return Me._userid
            End Get
            Set(ByVal value As Int32)
                Me._userid = value
            End Set
        End Property
        ''' <summary>
        ''' The id is text, so it is compared with other records' text ids directly, without Guid
        ''' parsing.
        ''' </summary>
        Public Property VideoGuidID() As String
            Get
                Return Me._videoguidid
            End Get
            Set(ByVal value As String)
                Me._videoguidid = value
            End Set
        End Property
        Public Property Title() As String
            Get
                Return Me._title
            End Get
            Set(ByVal value As String)
                Me._title = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return Me._description
            End Get
            Set(ByVal value As String)
                Me._description = value
            End Set
        End Property
      
    End Class
    ''' <summary>
    ''' FileSize is text, so any arithmetic or sorting by size needs a conversion first.
    ''' </summary>
    Public Class MyVideoInfo
        ''' <summary>
        ''' _added reads DateTime.MinValue until assigned.
        ''' </summary>
        Private _added As DateTime
        Private _description As String
        Private _filename As String
        Private _keywords As String
        ''' <summary>
        ''' _sendto is a single string. The class defines no separator for several recipients.
        ''' </summary>
        Private _sendto As String
        Private _title As String
        ''' <summary>
        ''' _tokenid and _vtiid are Guids that start as Guid.Empty. They are set separately and
        ''' nothing links them.
        ''' </summary>
        Private _tokenid As Guid
        Private _vtiid As Guid
        ''' <summary>
        ''' _vtitask is an Int32 whose values are not defined in this class.
        ''' </summary>
        Private _vtitask As Int32
        ''' <summary>
        ''' _imagepath and _filepath are plain text, and no check is made that the files exist.
        ''' </summary>
        Private _imagepath As String
        Private _filepath As String
        Private _filesize As String
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Added keeps the DateTimeKind of the value passed in.
        ''' </summary>
        Public Property Added() As DateTime
            Get
                Return Me._added
            End Get
            Set(ByVal value As DateTime)
                Me._added = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return Me._description
            End Get
            Set(ByVal value As String)
                Me._description = value
            End Set
        End Property
        Public Property FileName() As String
            Get
                Return Me._filename
            End Get
            Set(ByVal value As String)
                Me._filename = value
            End Set
        End Property
        Public Property Keywords() As String
            Get
                Return Me._keywords
            End Get
            Set(ByVal value As String)
                Me._keywords = value
            End Set
        End Property
        ''' <summary>
        ''' SendTo is stored as given. It is not split or validated.
        ''' </summary>
        Public Property SendTo() As String
            Get
                Return Me._sendto
            End Get
            Set(ByVal value As String)
                Me._sendto = value
            End Set
        End Property
        Public Property Title() As String
            Get
                Return Me._title
            End Get
            Set(ByVal value As String)
                Me._title = value
            End Set
        End Property
        ''' <summary>
        ''' TokenID is a Guid, so = compares the value. Guid.Empty is what an unset record reads.
        ''' </summary>
        Public Property TokenID() As Guid
            Get
                Return Me._tokenid
            End Get
            Set(ByVal value As Guid)
                Me._tokenid = value
            End Set
        End Property
        Public Property VTIID() As Guid
            Get
                Return Me._vtiid
            End Get
            Set(ByVal value As Guid)
                Me._vtiid = value
            End Set
        End Property
        ''' <summary>
        ''' Any Int32 is accepted for VTITask.
        ''' </summary>
        Public Property VTITask() As Int32
            Get
                Return Me._vtitask
            End Get
            Set(ByVal value As Int32)
                Me._vtitask = value
            End Set
        End Property
        Public Property ImagePath() As String
            Get
                Return Me._imagepath
            End Get
            Set(ByVal value As String)
                Me._imagepath = value
            End Set
        End Property
        Public Property FilePath() As String
            Get
                Return Me._filepath
            End Get
            Set(ByVal value As String)
                Me._filepath = value
            End Set
        End Property
        ''' <summary>
        ''' Comparing sizes needs a conversion first, for example Long.Parse, because the value is
        ''' stored as text.
        ''' </summary>
        Public Property FileSize() As String
            Get
                Return Me._filesize
            End Get
            Set(ByVal value As String)
                Me._filesize = value
            End Set
        End Property
    End Class

    Public Class TaskServiceInfo
        ''' <summary>
        ''' _username, _task, _title, _description and _keywords are free text stored unchanged.
        ''' </summary>
        Private _username As String
        Private _task As String
        ''' <summary>
        ''' _taskid is a Guid and starts as Guid.Empty.
        ''' </summary>
        Private _taskid As Guid
        Private _CurrentTaskID As String
        ''' <summary>
        ''' _datetorun reads DateTime.MinValue until assigned. A check such as DateToRun &lt;=
        ''' DateTime.Now is therefore True for a record that never had its date set.
        ''' </summary>
        Private _datetorun As DateTime
        Private _title As String
        Private _description As String
        Private _keywords As String
        ''' <summary>
        ''' The empty constructor leaves every field at its default.
        ''' </summary>
        Public Sub New()

        End Sub
        Public Property UserName() As String
            Get
                Return Me._username
            End Get
            Set(ByVal value As String)
                Me._username = value
            End Set
        End Property
        ''' <summary>
        ''' Task is free text with no fixed values defined here.
        ''' </summary>
        Public Property Task() As String
            Get
                Return Me._task
            End Get
            Set(ByVal value As String)
                Me._task = value
            End Set
        End Property
        ''' <summary>
        ''' TaskID is compared by value as a Guid. It is unrelated to the text in CurrentTaskID.
        ''' </summary>
        Public Property TaskID() As Guid
            Get
                Return Me._taskid
            End Get
            Set(ByVal value As Guid)
                Me._taskid = value
            End Set
        End Property
        ''' <summary>
        ''' CurrentTaskID is text and independent of the Guid TaskID. Setting one does not change
        ''' the other.
        ''' </summary>
        Public Property CurrentTaskID() As String
            Get
                Return Me._CurrentTaskID
            End Get
            Set(ByVal value As String)
                Me._CurrentTaskID = value
            End Set
        End Property
        ''' <summary>
        ''' The setter keeps the DateTimeKind of the value passed in. Comparing a UTC value with
        ''' local time compares raw ticks.
        ''' </summary>
        Public Property DateToRun() As DateTime
            Get
                Return Me._datetorun
            End Get
            Set(ByVal value As DateTime)
                Me._datetorun = value
            End Set
        End Property

        Public Property Title() As String
            Get
                Return Me._title
            End Get
            Set(ByVal value As String)
                Me._title = value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return Me._description
            End Get
            Set(ByVal value As String)
                Me._description = value
            End Set
        End Property
        ''' <summary>
        ''' Keywords is one string, and no separator is defined in this class.
        ''' </summary>
        Public Property Keywords() As String
            Get
                Return Me._keywords
            End Get
            Set(ByVal value As String)
                Me._keywords = value
            End Set
        End Property
    End Class
    Public Class TrayInfo
        ''' <summary>
        ''' _text, _key and _videoid are strings. _date backs DateAdded, even though the field and
        ''' property names differ.
        ''' </summary>
        Private _text As String
        Private _key As String
        ''' <summary>
        ''' _date reads DateTime.MinValue until DateAdded is assigned.
        ''' </summary>
        Private _date As DateTime
        Private _videoid As String
        ''' <summary>
        ''' The empty constructor leaves the strings as Nothing.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' VideoID is text, like the video ids in VideoInfo and NotificationInfo.
        ''' </summary>
        Public Property VideoID() As String
            Get
                Return Me._videoid
            End Get
            Set(ByVal value As String)
                Me._videoid = value
            End Set
        End Property
        Public Property Text() As String
            Get
                Return Me._text
            End Get
            Set(ByVal value As String)
                Me._text = value
            End Set
        End Property
        ''' <summary>
        ''' Nothing here makes Key unique. TrayInfo does not override Equals, so two records with
        ''' the same Key are still different objects.
        ''' </summary>
        Public Property Key() As String
            Get
                Return Me._key
            End Get
            Set(ByVal value As String)
                Me._key = value
            End Set
        End Property
        ''' <summary>
        ''' Reads and writes _date. The setter keeps the DateTimeKind of the value passed in.
        ''' </summary>
        Public Property DateAdded() As DateTime
            Get
                Return Me._date
            End Get
            Set(ByVal value As DateTime)
                Me._date = value
            End Set
        End Property
       
    End Class
End Namespace
