' Gathers a media file's properties by running ffmpeg on it and scraping the text it prints. The
' constructor takes that text from GetOutput and fills each public field with its own regular
' expression inside its own Try, so one failed parse leaves the others intact. A regex that finds
' nothing gives an empty string, and "Not available" appears only when a step throws.
Imports System.Text.RegularExpressions

Class AddVideo

    Public name As String = ""
    Public duration As String = ""
    Public format As String = ""
    Public frame_size As String = ""
    Public fps As String = ""
    Public bitrate As String = ""
    Public audiosample As String = ""
    Public audiobit As String = ""


    Sub New(ByVal filePath As String)
        Try

            Dim output As String = GetOutput("ffmpeg.exe", filePath)

            ' An empty result means the process did not start; the outer Catch then leaves every
            ' field, name included, empty.
            If output = "" Then
                Throw New Exception("Cannot find ffmpeg")
            End If


            Dim splitword As String
            If output.Contains("Invalid data found when processing input") OrElse output.Contains("could not find codec parameters") Then

                splitword = "not found"
                Try

                Catch ex As Exception


                End Try

            End If

            name = System.IO.Path.GetFileName(filePath)


            Try
                Dim tempsr = output
                ' Cutting at the first "Video:" keeps earlier text from matching the size pattern;
                ' without that marker the whole output is searched.
                If tempsr.Contains("Video:") Then
                    tempsr = tempsr.Substring(tempsr.IndexOf("Video:"))
                End If
                frame_size = Regex.Match(tempsr, "\d+x\d+", RegexOptions.Singleline).Groups(0).Value



            Catch ex As Exception
                frame_size = "Not available"
            End Try

            Try

                duration = Regex.Match(output, "(?:Duration\:)(.*?)(?:,)", RegexOptions.Singleline).Groups(1).Value.Trim
                ' For "Duration: 00:01:23.45," this keeps "00:01:23"; a value shorter than eight
                ' characters makes Remove throw, giving "Not available".
                duration = duration.Remove(8)
            Catch ex As Exception
                duration = "Not available"
            End Try

            Try
                ' From "Video: h264 (High), yuv420p," the part before the first comma gives "H264
                ' (HIGH)".
                format = Regex.Match(output, "(?:Video\:)(.*?,.*?)(?:,)", RegexOptions.Singleline).Groups(1).Value.Trim.Split(",")(0).ToUpper
            Catch ex As Exception
                format = "Not available"
            End Try

            Try
                ' The first number before "tbr" is used, e.g. "29.97 tbr" gives "29.97".
                fps = Regex.Match(output, "([0-9  \.]+)(tbr)", RegexOptions.Singleline).Groups(1).Value.Trim
            Catch ex As Exception
                fps = "Not available"
            End Try

            Try
                bitrate = Regex.Match(output, "(?:bitrate\:)(.*?)(?:kb/s)", RegexOptions.Singleline).Groups(1).Value.Trim
            Catch ex As Exception
                bitrate = "Not available"
            End Try

            Try

                Dim tempsr = output
                If tempsr.Contains("Audio:") Then
                    tempsr = tempsr.Substring(tempsr.IndexOf("Audio:"))
                End If
                audiosample = Regex.Match(tempsr, "([0-9  \.]+)(Hz)", RegexOptions.Singleline).Groups(1).Value.Trim

            Catch ex As Exception
                audiosample = "Not available"
            End Try

            Try
                Dim tempsr = output
                If tempsr.Contains("Audio:") Then
                    tempsr = tempsr.Substring(tempsr.IndexOf("Audio:"))
                End If
                ' The first "kb/s" figure after "Audio:" is used, e.g. "128 kb/s" gives "128".
                audiobit = Regex.Match(tempsr, "([0-9  \.]+)(kb/s)", RegexOptions.Singleline).Groups(1).Value.Trim

            Catch ex As Exception
                audiobit = "Not available"
            End Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs the executable with "-i" and the quoted path and returns what it writes to standard
    ''' error, where ffmpeg prints stream details; any exception returns an empty string.
    ''' </summary>
    Private Function GetOutput(ByVal ffmpeg_path As String, ByVal video_file As String) As String

        Try
            Dim si As New ProcessStartInfo
            si.FileName = ffmpeg_path
            si.Arguments = "-i " & Chr(34) & video_file & Chr(34)
            si.RedirectStandardError = True
            si.UseShellExecute = False
            si.CreateNoWindow = True
            si.WindowStyle = ProcessWindowStyle.Hidden
            Using ffmpeg As Process = System.Diagnostics.Process.Start(si)
                Return ffmpeg.StandardError.ReadToEnd
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
