' Holds the user's settings as plain properties: working directory, notification and archive
' switches, video output options such as 1080p and multipass, watermark settings, compression
' choices, and the capture input devices with their volume. Nothing here loads, saves or checks
' the values; the class only carries them between whatever reads and writes the settings. On a new
' instance every Boolean switch is False, every Integer is 0 and every String is Nothing. An
' unloaded object therefore means all features are off and no devices or paths are chosen.
Namespace Library.InfoList
    Public Class OptionsInfo
        Private _workingdirectory As String
        Private _emailnotification As Boolean
        Private _keepcopy As Boolean
        Private _enable1080p As Boolean
        ''' <summary>
        ''' WatermarkType and WatermarkDisplay are plain Integer codes. No setter limits them, so
        ''' any value a caller stores is returned unchanged.
        ''' </summary>
        Private _WatermarkType As Integer
        Private _watermarkpath As String
        Private _watermarkdisplay As Integer
        Private _enablemultipass As Boolean
        Private _enablepopupnotification As Boolean
        Private _enablevideoarchives As Boolean
        Private _EnableCheckUpdate As Boolean

        Private _youtubeexpress As Boolean
        ''' <summary>
        ''' The compression settings are stored as free strings rather than an enumeration, so a
        ''' misspelled name is kept as is.
        ''' </summary>
        Private _videocompression As String
        Private _audiocompression As String

        ''' <summary>
        ''' The field and its property keep the spelling Devide. Renaming either one breaks any code
        ''' bound to the property name.
        ''' </summary>
        Private _inputaudiodevide As String
        Private _inputvideodevice As String
        ''' <summary>
        ''' No clamping is applied, so negative or very large volumes pass through to whoever reads
        ''' InputAudioVolume.
        ''' </summary>
        Private _inputaudiovolume As Integer

        Public Property VideoCompression() As String
            Get
                Return _videocompression
            End Get
            Set(ByVal value As String)
                _videocompression = value
            End Set
        End Property

        Public Property AudioCompression() As String
            Get
                Return _audiocompression
            End Get
            Set(ByVal value As String)
                _audiocompression = value
            End Set
        End Property

        Public Property InputAudioDevide() As String
            Get
                Return _inputaudiodevide
            End Get
            Set(ByVal value As String)
                _inputaudiodevide = value
            End Set
        End Property
        Public Property InputVideoDevice() As String
            Get
                Return _inputvideodevice
            End Get
            Set(ByVal value As String)
                _inputvideodevice = value
            End Set
        End Property
        Public Property InputAudioVolume() As Integer
            Get
                Return _inputaudiovolume
            End Get
            Set(ByVal value As Integer)
                _inputaudiovolume = value
            End Set
        End Property


        Public Property YoutubeExpress() As Boolean
            Get
                Return _youtubeexpress
            End Get
            Set(ByVal value As Boolean)
                _youtubeexpress = value
            End Set
        End Property
        Public Property EnableVideoArchives() As Boolean
            Get
                Return _enablevideoarchives
            End Get
            Set(ByVal value As Boolean)
                _enablevideoarchives = value
            End Set
        End Property

        ''' <summary>
        ''' Like the other switches, this starts False, so update checks stay off until a caller
        ''' turns them on.
        ''' </summary>
        Public Property EnableCheckUpdate() As Boolean
            Get
                Return _EnableCheckUpdate
            End Get
            Set(ByVal value As Boolean)
                _EnableCheckUpdate = value
            End Set
        End Property
        Public Property EnablePopupNotification() As Boolean
            Get
                Return _enablepopupnotification
            End Get
            Set(ByVal value As Boolean)
                _enablepopupnotification = value
            End Set
        End Property
        Public Property EnableMultiPass() As Boolean
            Get
                Return _enablemultipass
            End Get
            Set(ByVal value As Boolean)
                _enablemultipass = value
            End Set
        End Property
        Public Property WatermarkDisplay() As Integer
            Get
                Return _watermarkdisplay
            End Get
            Set(ByVal value As Integer)
                _watermarkdisplay = value
            End Set
        End Property
        ''' <summary>
        ''' WatermarkPath is independent of WatermarkType; setting one does not clear or change the
        ''' other.
        ''' </summary>
        Public Property WatermarkPath() As String
            Get
                Return _watermarkpath
            End Get
            Set(ByVal value As String)
                _watermarkpath = value
            End Set
        End Property
        Public Property WatermarkType() As Integer
            Get
                Return _WatermarkType
            End Get
            Set(ByVal value As Integer)
                _WatermarkType = value
            End Set
        End Property
        Public Property Enable1080P() As Boolean
            Get
                Return _enable1080p
            End Get
            Set(ByVal value As Boolean)
                _enable1080p = value
            End Set
        End Property
        Public Property KeepCopy() As Boolean
            Get
                Return _keepcopy
            End Get
            Set(ByVal value As Boolean)
                _keepcopy = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as given, with no check that the directory exists or that the path ends with a
        ''' separator.
        ''' </summary>
        Public Property WorkingDirectory() As String
            Get
                Return _workingdirectory
            End Get
            Set(ByVal value As String)
                _workingdirectory = value
            End Set
        End Property
        Public Property EmailNotification() As Boolean
            Get
                Return _emailnotification
            End Get
            Set(ByVal value As Boolean)
                _emailnotification = value
            End Set
        End Property

    End Class
End Namespace
