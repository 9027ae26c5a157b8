' Stores video records in one XML file, named "Video" under the settings config path, with each
' record a child of the root holding one element per VideoInfo field. Each VideoLibrary method
' loads the file fresh into a Chilkat.Xml tree, and no state is kept between calls. Most methods
' walk the root's children in document order and match a record by the text of its VideoGuidID
' child. Methods that write move back to the root before saving the whole file again. AddVideo
' always appends, UpdateVideo inserts or rewrites through SaveVideo, the Get methods rebuild
' VideoInfo objects with defaults for missing elements, and DeleteVideo removes one record.
Namespace VideoLibrary
    Public Class VideoLibrary
        ''' <summary>
        ''' Passes everything to SaveVideo, so a record with a matching VideoGuidID is rewritten and
        ''' an unknown one is appended. Unlike AddVideo there is no Try here, so exceptions from
        ''' loading or saving reach the caller.
        ''' </summary>
        Public Sub UpdateVideo(ByVal VideoInfo As Library.InfoList.VideoInfo)
            SaveVideo(VideoInfo)
        End Sub

        ''' <summary>
        ''' Appends a new Video record without looking for an existing VideoGuidID, so calling this
        ''' twice with the same guid leaves two records. The lookups in GetVideo, UpdateStatus,
        ''' UpdateVideoURL and DeleteVideo then act only on the first of them. All exceptions are
        ''' logged and swallowed, so the caller gets no sign of failure.
        ''' </summary>
        Public Sub AddVideo(ByVal VideoInfo As Library.InfoList.VideoInfo)
            Try
                Dim _general = New Library.General
                Dim videorootXML As Chilkat.Xml
                Dim _sett As New Library.Software.Settings
                ' The file name is joined straight onto GetConfigPath with no separator added, so
                ' any path separator has to come from GetConfigPath itself. Every method in this
                ' class builds the same path this way.
                Dim VideoPath As String = _sett.GetConfigPath() & "Video"
                Dim videoEntry As Chilkat.Xml
                videorootXML = New Chilkat.Xml
                videorootXML.LoadXmlFile(VideoPath)
                ' NewChild is called on the freshly loaded object, which still points at the root,
                ' so the record becomes the last child of the root. It is then filled through
                ' NewChild2 in a fixed field order, the same order SaveVideo uses when it appends.
                videoEntry = videorootXML.NewChild("Video", "")
                videoEntry.NewChild2("DateAdded", VideoInfo.DateAdded)
                ' Duration, FrameRate, FrameSize, UserID, UserName and VideoStart are written
                ' through SaveString. GetVideo and GetVideoList read these same six fields back
                ' through GetString, so the two calls have to stay paired for the values to
                ' survive a round trip.
                videoEntry.NewChild2("Duration", _general.SaveString(VideoInfo.Duration))
                videoEntry.NewChild2("FrameRate", _general.SaveString(VideoInfo.FrameRate))
                videoEntry.NewChild2("FrameSize", _general.SaveString(VideoInfo.FrameSize))
                videoEntry.NewChild2("InputVideoName", VideoInfo.InputVideoName)
                videoEntry.NewChild2("InputVideoPath", VideoInfo.InputVideoPath)
                videoEntry.NewChild2("OutputVideoName", VideoInfo.OutputVideoName)
                videoEntry.NewChild2("OutputVideoPath", VideoInfo.OutputVideoPath)
                videoEntry.NewChild2("ServerGuidList", VideoInfo.ServerGuidList)
                videoEntry.NewChild2("Status", VideoInfo.Status)
                videoEntry.NewChild2("UserID", _general.SaveString(VideoInfo.UserID))
                videoEntry.NewChild2("UserName", _general.SaveString(VideoInfo.UserName))
                videoEntry.NewChild2("VideoDescription", VideoInfo.VideoDescription)
                videoEntry.NewChild2("VideoGuidID", VideoInfo.VideoGuidID)
                videoEntry.NewChild2("VideoKeywords", VideoInfo.VideoKeywords)
                videoEntry.NewChild2("VideoStart", _general.SaveString(VideoInfo.VideoStart))
                videoEntry.NewChild2("VideoTitle", VideoInfo.VideoTitle)
                videoEntry.NewChild2("VideoURL", VideoInfo.VideoURL)
                videoEntry.NewChild2("VideoBitRate", VideoInfo.VideoBitRate)
                videoEntry.NewChild2("VideoFormat", VideoInfo.VideoFormat)
                ' The object was never moved off the root in this method, so this leaves the
                ' current node unchanged before the save.
                videorootXML.GetRoot2()
                ' A failed save is reported only through the library's error text in the log. The
                ' caller is not told, and the new record is lost.
                If videorootXML.SaveXml(VideoPath) = False Then
                    Library.General.LogError(videorootXML.LastErrorText, Library.General.LogFrom.LandaliaLibrary)
                End If
            Catch exception As Exception
                ' Logs any exception from loading, building or saving, then returns normally.
                Library.General.LogError(exception.ToString, Library.General.LogFrom.LandaliaLibrary)
            End Try
        End Sub

        ''' <summary>
        ''' Finds the first record whose VideoGuidID equals videoinfo.VideoGuidID and sets its
        ''' ErrorMessage and Status elements, creating either one if absent. If no record matches,
        ''' nothing is written. Other fields stay untouched, so this is cheaper than UpdateVideo
        ''' when only the state of a job changes.
        ''' </summary>
        Public Sub UpdateStatus(ByVal videoinfo As Library.InfoList.VideoInfo)
            Dim _sett As New Library.Software.Settings
            Dim VideoPath As String = _sett.GetConfigPath() & "Video"
            Dim rootXML As New Chilkat.Xml
            Dim videonode As Chilkat.Xml
            rootXML.LoadXmlFile(VideoPath)
            ' Moves the object's cursor onto the first child of the root. From here on, rootXML
            ' stands for the current record rather than the document.
            rootXML.FirstChild2()
            ' NextSibling returns Nothing after the last child, which ends the walk.
            Do Until rootXML Is Nothing
                ' The walk stops at the first child with no VideoGuidID element, so records after
                ' such a child are never examined. For example, with children A, B, X (no guid)
                ' and C, a request for C matches nothing.
                If rootXML.HasChildWithTag("VideoGuidID") = False Then Exit Do
                videonode = rootXML.GetChildWithTag("VideoGuidID")
                ' The match compares the element text with the guid string exactly and is
                ' case-sensitive. The first match wins, and the loop exits after saving.
                If videonode.Content = videoinfo.VideoGuidID Then
                    ' ErrorMessage is written only by this method and is not read back by GetVideo
                    ' or GetVideoList.
                    videonode = rootXML.GetChildWithTag("ErrorMessage")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("ErrorMessage", videoinfo.ErrorMessage)
                    Else
                        videonode.Content = videoinfo.ErrorMessage
                    End If

                    videonode = rootXML.GetChildWithTag("Status")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("Status", videoinfo.Status)
                    Else
                        videonode.Content = videoinfo.Status
                    End If
                    ' The cursor is returned to the root so that SaveXml writes the whole document
                    ' rather than just the current record.
                    rootXML.GetRoot2()
                    rootXML.SaveXml(VideoPath)
                    Exit Do
                End If
                ' Advancing replaces rootXML with the sibling node, so after the first step the
                ' variable no longer refers to the root. This is why GetRoot2 is needed before
                ' each save.
                rootXML = rootXML.NextSibling
            Loop
        End Sub

        ''' <summary>
        ''' Same search as UpdateStatus, but only the VideoURL element is set or created on the
        ''' first matching record. The file is left unchanged when no record matches.
        ''' </summary>
        Public Sub UpdateVideoURL(ByVal videoinfo As Library.InfoList.VideoInfo)
            Dim _sett As New Library.Software.Settings
            Dim VideoPath As String = _sett.GetConfigPath() & "Video"
            Dim rootXML As New Chilkat.Xml
            Dim videonode As Chilkat.Xml
            rootXML.LoadXmlFile(VideoPath)
            rootXML.FirstChild2()
            Do Until rootXML Is Nothing
                If rootXML.HasChildWithTag("VideoGuidID") = False Then Exit Do
                videonode = rootXML.GetChildWithTag("VideoGuidID")
                If videonode.Content = videoinfo.VideoGuidID Then
                    videonode = rootXML.GetChildWithTag("VideoURL")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoURL", videoinfo.VideoURL)
                    Else
                        videonode.Content = videoinfo.VideoURL
                    End If

                    ' The cursor goes back to the root before the save so that the full document
                    ' is written.
                    rootXML.GetRoot2()
                    rootXML.SaveXml(VideoPath)
                    Exit Do
                End If
                rootXML = rootXML.NextSibling
            Loop
        End Sub

        ''' <summary>
        ''' Performs an insert-or-update for UpdateVideo. The first record whose VideoGuidID matches
        ''' has every field overwritten, and a missing element is added as a new child. If the walk
        ''' finds no match, the file is loaded again and a complete record is appended. ErrorMessage
        ''' is not part of the field set, so any value stored by UpdateStatus survives an update.
        ''' </summary>
        Private Sub SaveVideo(ByVal videoinfo As Library.InfoList.VideoInfo)
            Dim _general = New Library.General
            Dim _sett As New Library.Software.Settings
            Dim VideoPath As String = _sett.GetConfigPath() & "Video"
            Dim rootXML As New Chilkat.Xml
            Dim videonode As Chilkat.Xml
            rootXML.LoadXmlFile(VideoPath)
            rootXML.FirstChild2()
            ' Tells the code after the loop whether an existing record was rewritten or a new one
            ' must be appended.
            Dim founded As Boolean = False
            Do Until rootXML Is Nothing
                If rootXML.HasChildWithTag("VideoGuidID") = False Then Exit Do
                videonode = rootXML.GetChildWithTag("VideoGuidID")
                ' Once this branch runs, each field is handled the same way. An existing element
                ' gets new content, and a missing one is added, so older records with fewer
                ' elements are completed on update.
                If videonode.Content = videoinfo.VideoGuidID Then
                    founded = True
                    videonode.Content = videoinfo.VideoGuidID
                    videonode = rootXML.GetChildWithTag("DateAdded")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("DateAdded", videoinfo.DateAdded)
                    Else
                        videonode.Content = videoinfo.DateAdded
                    End If

                    videonode = rootXML.GetChildWithTag("Duration")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("Duration", _general.SaveString(videoinfo.Duration))
                    Else
                        videonode.Content = _general.SaveString(videoinfo.Duration)
                    End If

                    videonode = rootXML.GetChildWithTag("FrameRate")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("FrameRate", _general.SaveString(videoinfo.FrameRate))
                    Else
                        videonode.Content = _general.SaveString(videoinfo.FrameRate)
                    End If

                    videonode = rootXML.GetChildWithTag("FrameSize")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("FrameSize", _general.SaveString(videoinfo.FrameSize))
                    Else
                        videonode.Content = _general.SaveString(videoinfo.FrameSize)
                    End If

                    videonode = rootXML.GetChildWithTag("InputVideoName")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("InputVideoName", videoinfo.InputVideoName)
                    Else
                        videonode.Content = videoinfo.InputVideoName
                    End If

                    videonode = rootXML.GetChildWithTag("InputVideoPath")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("InputVideoPath", videoinfo.InputVideoPath)
                    Else
                        videonode.Content = videoinfo.InputVideoPath
                    End If

                    videonode = rootXML.GetChildWithTag("OutputVideoName")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("OutputVideoName", videoinfo.OutputVideoName)
                    Else
                        videonode.Content = videoinfo.OutputVideoName
                    End If

                    videonode = rootXML.GetChildWithTag("OutputVideoPath")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("OutputVideoPath", videoinfo.OutputVideoPath)
                    Else
                        videonode.Content = videoinfo.OutputVideoPath
                    End If

                    videonode = rootXML.GetChildWithTag("ServerGuidList")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("ServerGuidList", videoinfo.ServerGuidList)
                    Else
                        videonode.Content = videoinfo.ServerGuidList
                    End If

                    videonode = rootXML.GetChildWithTag("Status")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("Status", videoinfo.Status)
                    Else
                        videonode.Content = videoinfo.Status
                    End If

                    videonode = rootXML.GetChildWithTag("UserID")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("UserID", _general.SaveString(videoinfo.UserID))
                    Else
                        videonode.Content = _general.SaveString(videoinfo.UserID)
                    End If

                    videonode = rootXML.GetChildWithTag("UserName")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("UserName", _general.SaveString(videoinfo.UserName))
                    Else
                        videonode.Content = _general.SaveString(videoinfo.UserName)
                    End If

                    videonode = rootXML.GetChildWithTag("VideoDescription")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoDescription", videoinfo.VideoDescription)
                    Else
                        videonode.Content = videoinfo.VideoDescription
                    End If

                    videonode = rootXML.GetChildWithTag("VideoGuidID")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoGuidID", videoinfo.VideoGuidID)
                    Else
                        videonode.Content = videoinfo.VideoGuidID
                    End If

                    videonode = rootXML.GetChildWithTag("VideoKeywords")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoKeywords", videoinfo.VideoKeywords)
                    Else
                        videonode.Content = videoinfo.VideoKeywords
                    End If

                    videonode = rootXML.GetChildWithTag("VideoStart")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoStart", _general.SaveString(videoinfo.VideoStart))
                    Else
                        videonode.Content = _general.SaveString(videoinfo.VideoStart)
                    End If

                    videonode = rootXML.GetChildWithTag("VideoTitle")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoTitle", videoinfo.VideoTitle)
                    Else
                        videonode.Content = videoinfo.VideoTitle
                    End If

                    videonode = rootXML.GetChildWithTag("VideoURL")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoURL", videoinfo.VideoURL)
                    Else
                        videonode.Content = videoinfo.VideoURL
                    End If

                    videonode = rootXML.GetChildWithTag("VideoBitRate")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoBitRate", videoinfo.VideoBitRate)
                    Else
                        videonode.Content = videoinfo.VideoBitRate
                    End If

                    videonode = rootXML.GetChildWithTag("VideoFormat")
                    If videonode Is Nothing Then
                        rootXML.NewChild2("VideoFormat", videoinfo.VideoFormat)
                    Else
                        videonode.Content = videoinfo.VideoFormat
                    End If

                    ' Back at the root, the whole document is saved before the loop exits. The
                    ' founded flag then skips the append branch.
                    rootXML.GetRoot2()
                    rootXML.SaveXml(VideoPath)
                    Exit Do
                End If
                ' Reaching Nothing here, or stopping at a child without VideoGuidID, leaves
                ' founded False and leads to an append.
                rootXML = rootXML.NextSibling
            Loop
            ' The append uses a fresh load of the file. Nothing was saved during the unsuccessful
            ' walk, so the content is the same as what was searched.
            If founded = False Then
                Dim videorootXML As New Chilkat.Xml
                videorootXML.LoadXmlFile(VideoPath)
                Dim videoEntry As Chilkat.Xml
                ' The new record becomes the last child of the root and is written with the same
                ' elements and order as AddVideo. Because of the append, a later search finds it
                ' only if no earlier child lacks VideoGuidID.
                videoEntry = videorootXML.NewChild("Video", "")
                videoEntry.NewChild2("DateAdded", videoinfo.DateAdded)
                videoEntry.NewChild2("Duration", _general.SaveString(videoinfo.Duration))
                videoEntry.NewChild2("FrameRate", _general.SaveString(videoinfo.FrameRate))
                videoEntry.NewChild2("FrameSize", _general.SaveString(videoinfo.FrameSize))
                videoEntry.NewChild2("InputVideoName", videoinfo.InputVideoName)
                videoEntry.NewChild2("InputVideoPath", videoinfo.InputVideoPath)
                videoEntry.NewChild2("OutputVideoName", videoinfo.OutputVideoName)
                videoEntry.NewChild2("OutputVideoPath", videoinfo.OutputVideoPath)
                videoEntry.NewChild2("ServerGuidList", videoinfo.ServerGuidList)
                videoEntry.NewChild2("Status", videoinfo.Status)
                videoEntry.NewChild2("UserID", _general.SaveString(videoinfo.UserID))
                videoEntry.NewChild2("UserName", _general.SaveString(videoinfo.UserName))
                videoEntry.NewChild2("VideoDescription", videoinfo.VideoDescription)
                videoEntry.NewChild2("VideoGuidID", videoinfo.VideoGuidID)
                videoEntry.NewChild2("VideoKeywords", videoinfo.VideoKeywords)
                videoEntry.NewChild2("VideoStart", _general.SaveString(videoinfo.VideoStart))
                videoEntry.NewChild2("VideoTitle", videoinfo.VideoTitle)
                videoEntry.NewChild2("VideoURL", videoinfo.VideoURL)
                videoEntry.NewChild2("VideoBitRate", videoinfo.VideoBitRate)
                videoEntry.NewChild2("VideoFormat", videoinfo.VideoFormat)
                videorootXML.GetRoot2()
                videorootXML.SaveXml(VideoPath)
            End If

        End Sub

        ''' <summary>
        ''' Returns the first record whose VideoGuidID equals videoguid, converted to a VideoInfo.
        ''' If nothing matches, including when the walk stops early at a child without VideoGuidID,
        ''' the result is a new VideoInfo that has not been filled in.
        ''' </summary>
        Public Function GetVideo(ByVal videoguid As String) As Library.InfoList.VideoInfo
            Dim videoinfo As New Library.InfoList.VideoInfo
            ' In VB, comparing a String with Nothing using = also matches an empty string. Null,
            ' empty and the all-zeros guid text all return the unfilled object without opening the
            ' file.
            If videoguid = Nothing Then
                Return videoinfo
            ElseIf videoguid = "00000000-0000-0000-0000-000000000000" Then
                Return videoinfo
            End If

            Dim _sett As New Library.Software.Settings
            Dim VideoPath As String = _sett.GetConfigPath() & "Video"
            Dim rootXML As New Chilkat.Xml
            rootXML.LoadXmlFile(VideoPath)
            rootXML.FirstChild2()
            Dim videonode As Chilkat.Xml
            Dim _general = New Library.General
            ' Uses the same walk and stop rule as UpdateStatus. Only the first matching record is
            ' read, and the loop exits after it.
            Do Until rootXML Is Nothing
                videonode = New Chilkat.Xml
                If rootXML.HasChildWithTag("VideoGuidID") = False Then Exit Do
                videonode = rootXML.GetChildWithTag("VideoGuidID")
                If videonode.Content = videoguid Then
                    videoinfo.VideoGuidID = videonode.Content

                    videonode = rootXML.GetChildWithTag("DateAdded")
                    If videonode Is Nothing Then
                        ' A record without DateAdded gets a date fifty years before the current
                        ' time. This keeps such records distinguishable from real additions and
                        ' sorts them before them.
                        videoinfo.DateAdded = Now.AddYears(-50)
                    Else
                        ' The element text is assigned directly, so it must be convertible to the
                        ' type of DateAdded. A value that cannot be converted throws, and nothing
                        ' here catches it.
                        videoinfo.DateAdded = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("OutputVideoName")
                    If videonode Is Nothing = False Then
                        videoinfo.OutputVideoName = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("OutputVideoPath")
                    If videonode Is Nothing = False Then
                        videoinfo.OutputVideoPath = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("Duration")
                    If videonode Is Nothing Then
                        ' Duration, FrameRate and FrameSize fall back to 0 when their element is
                        ' absent. Otherwise the text goes through GetString, mirroring the
                        ' SaveString used on write.
                        videoinfo.Duration = 0
                    Else
                        videoinfo.Duration = _general.GetString(videonode.Content)
                    End If

                    videonode = rootXML.GetChildWithTag("FrameRate")
                    If videonode Is Nothing Then
                        videoinfo.FrameRate = 0
                    Else
                        videoinfo.FrameRate = _general.GetString(videonode.Content)
                    End If

                    videonode = rootXML.GetChildWithTag("FrameSize")
                    If videonode Is Nothing Then
                        videoinfo.FrameSize = 0
                    Else
                        videoinfo.FrameSize = _general.GetString(videonode.Content)
                    End If

                    videonode = rootXML.GetChildWithTag("InputVideoPath")
                    If videonode Is Nothing = False Then
                        videoinfo.InputVideoPath = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("ServerGuidList")
                    If videonode Is Nothing = False Then
                        videoinfo.ServerGuidList = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("Status")
                    If videonode Is Nothing = False Then
                        videoinfo.Status = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("UserID")
                    If videonode Is Nothing Then
                        ' A record without UserID gets -1.
                        videoinfo.UserID = -1
                    Else
                        videoinfo.UserID = _general.GetString(videonode.Content)
                    End If

                    videonode = rootXML.GetChildWithTag("UserName")
                    ' The remaining text fields are assigned only when their element exists.
                    ' Otherwise they keep whatever value a new VideoInfo starts with.
                    If videonode Is Nothing = False Then
                        videoinfo.UserName = _general.GetString(videonode.Content)
                    End If

                    videonode = rootXML.GetChildWithTag("VideoDescription")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoDescription = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("VideoGuidID")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoGuidID = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("VideoKeywords")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoKeywords = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("VideoStart")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoStart = _general.GetString(videonode.Content)
                    End If

                    videonode = rootXML.GetChildWithTag("VideoTitle")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoTitle = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("VideoURL")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoURL = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("VideoBitRate")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoBitRate = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("VideoFormat")
                    If videonode Is Nothing = False Then
                        videoinfo.VideoFormat = videonode.Content
                    End If

                    videonode = rootXML.GetChildWithTag("InputVideoPath")
                    If videonode Is Nothing = False Then
                        videoinfo.InputVideoPath = videonode.Content
                    End If
                    Exit Do
                End If
                rootXML = rootXML.NextSibling
            Loop
            ' Reached either after a match, with the filled object, or after the walk ends, with
            ' the unfilled one.
            Return videoinfo
        End Function

        ''' <summary>
        ''' Builds one VideoInfo per record in document order, applying the same defaults as
        ''' GetVideo. An empty root gives an empty list.
        ''' </summary>
        Public Function GetVideoList() As List(Of Library.InfoList.VideoInfo)
            Dim listvi As New List(Of Library.InfoList.VideoInfo)
            Dim _sett As New Library.Software.Settings
            Dim VideoPath As String = _sett.GetConfigPath() & "Video"
            Dim rootXML As New Chilkat.Xml
            rootXML.LoadXmlFile(VideoPath)
            rootXML.FirstChild2()
            Dim videonode As Chilkat.Xml
            Dim _general = New Library.General

            ' For example, with children A, B, X (no VideoGuidID) and C, the list holds A and B
            ' only. C is never reached.
            Do Until rootXML Is Nothing
                videonode = New Chilkat.Xml
                ' The guid check comes before the VideoInfo is created, so the child that stops
                ' the walk never adds a partial entry.
                If rootXML.HasChildWithTag("VideoGuidID") = False Then Exit Do
                Dim videoinfo As New Library.InfoList.VideoInfo
                videonode = rootXML.GetChildWithTag("VideoGuidID")
                videoinfo.VideoGuidID = videonode.Content

                videonode = rootXML.GetChildWithTag("DateAdded")
                If videonode Is Nothing Then
                    ' As in GetVideo, a missing DateAdded becomes fifty years before now, and
                    ' missing numeric fields become 0.
                    videoinfo.DateAdded = Now.AddYears(-50)
                Else
                    videoinfo.DateAdded = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("Duration")
                If videonode Is Nothing Then
                    videoinfo.Duration = 0
                Else
                    videoinfo.Duration = _general.GetString(videonode.Content)
                End If

                videonode = rootXML.GetChildWithTag("FrameRate")
                If videonode Is Nothing Then
                    videoinfo.FrameRate = 0
                Else
                    videoinfo.FrameRate = _general.GetString(videonode.Content)
                End If

                videonode = rootXML.GetChildWithTag("FrameSize")
                If videonode Is Nothing Then
                    videoinfo.FrameSize = 0
                Else
                    videoinfo.FrameSize = _general.GetString(videonode.Content)
                End If

                videonode = rootXML.GetChildWithTag("InputVideoPath")
                If videonode Is Nothing = False Then
                    videoinfo.InputVideoPath = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("ServerGuidList")
                If videonode Is Nothing = False Then
                    videoinfo.ServerGuidList = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("Status")
                If videonode Is Nothing = False Then
                    videoinfo.Status = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("UserID")
                If videonode Is Nothing Then
                    ' A missing UserID is reported as -1, the same as in GetVideo.
                    videoinfo.UserID = -1
                Else
                    videoinfo.UserID = _general.GetString(videonode.Content)
                End If

                videonode = rootXML.GetChildWithTag("UserName")
                If videonode Is Nothing = False Then
                    videoinfo.UserName = _general.GetString(videonode.Content)
                End If

                videonode = rootXML.GetChildWithTag("VideoDescription")
                If videonode Is Nothing = False Then
                    videoinfo.VideoDescription = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("VideoGuidID")
                If videonode Is Nothing = False Then
                    videoinfo.VideoGuidID = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("VideoKeywords")
                If videonode Is Nothing = False Then
                    videoinfo.VideoKeywords = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("VideoStart")
                If videonode Is Nothing = False Then
                    videoinfo.VideoStart = _general.GetString(videonode.Content)
                End If

                videonode = rootXML.GetChildWithTag("VideoTitle")
                If videonode Is Nothing = False Then
                    videoinfo.VideoTitle = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("VideoURL")
                If videonode Is Nothing = False Then
                    videoinfo.VideoURL = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("OutputVideoName")
                If videonode Is Nothing = False Then
                    videoinfo.OutputVideoName = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("OutputVideoPath")
                If videonode Is Nothing = False Then
                    videoinfo.OutputVideoPath = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("VideoBitRate")
                If videonode Is Nothing = False Then
                    videoinfo.VideoBitRate = videonode.Content
                End If

                videonode = rootXML.GetChildWithTag("VideoFormat")
                If videonode Is Nothing = False Then
                    videoinfo.VideoFormat = videonode.Content
                End If

                ' Records with duplicate guids, for example from repeated AddVideo calls, each
                ' appear as their own entry.
                listvi.Add(videoinfo)
                rootXML = rootXML.NextSibling
            Loop
            Return listvi
        End Function

        ''' <summary>
        ''' Removes the first entry whose VideoGuidID equals VideoGuid. When nothing matches, the
        ''' file is left unchanged.
        ''' </summary>
        Public Sub DeleteVideo(ByVal VideoGuid As String)
            ' No Try here, so load or save exceptions reach the caller.
            Dim _sett As New Library.Software.Settings
            Dim VideoPath As String = _sett.GetConfigPath() & "Video"
            Dim rootXML As New Chilkat.Xml
            rootXML.LoadXmlFile(VideoPath)
            rootXML.FirstChild2()
            ' The search starts from the first child, where FirstChild2 left the cursor, and
            ' returns the matching record node as a separate object. Nothing means no record
            ' matched.
            Dim videonode As Chilkat.Xml = rootXML.FindNextRecord("VideoGuidID", VideoGuid)
            If videonode Is Nothing Then Exit Sub
            ' The cursor goes back to the root before the record is detached, so the following
            ' save writes the whole document without that record.
            rootXML.GetRoot2()
            ' Detaches the found record from the same tree that rootXML points into. This is why
            ' saving through rootXML leaves it out.
            videonode.RemoveFromTree()
            rootXML.SaveXml(VideoPath)
        End Sub

    End Class

    Public Class VideoFunction
        Private Function GetVideoPath() As String
            Return ""
        End Function
    End Class

End Namespace
