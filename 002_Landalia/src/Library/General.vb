' Helpers shared by the Landalia desktop and service code: progress-list icon updates, event-log
' writing, URL opening, file-size, phone and time formatting, Rijndael string encryption, icon
' lists and combo-box selection. UpdateTaskList and UpdateTaskListCancelAction share the step
' counter Landalia2.TaskListCount, so each finished step needs one UpdateTaskList call, in order.
' The icon indexes those two methods set are positions in GetProgressImageList. SaveString and
' GetString must keep the same unlock, algorithm and passphrase steps, or stored text stops
' decoding.
Imports System.IO
Imports System.Windows.Forms
Imports System
Imports System.Diagnostics
Imports System.Web.UI.WebControls
Imports Landalia.Library.Services
Imports LandaliaLibrary.Classes
Imports LandaliaLibrary.DataAccess
Imports SL = LandaliaLibrary.Classes.SharedFunction
Imports System.Linq
Imports LandaliaLibrary
Namespace Library
Public Class General
    ''' <summary>
    ''' Binds the Windows winmm PlaySound export; SND_FILENAME is the flag that tells it the first
    ''' argument is a file path.
    ''' </summary>
    Private Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal lpszSoundName As String, ByVal hModule As Int32, ByVal dwFlags As Int32) As Int32
    Const SND_FILENAME As Integer = &H20000
    ''' <summary>
    ''' Marks the row at the counter as done (icon 2, the check mark) and the next row as working,
    ''' or done if its second column already reads "Finished", then advances the counter. With the
    ''' counter at 0, row 0 gets the check, row 1 gets the working icon, and the counter becomes 1.
    ''' </summary>
    Public Shared Sub UpdateTaskList(ByVal progresslistview As System.Windows.Forms.ListView)
        Try
            For Each item As System.Windows.Forms.ListViewItem In progresslistview.Items
                If item.Index = Landalia2.TaskListCount Then
                    item.ImageIndex = 2
                    item.EnsureVisible()
                    progresslistview.Refresh()
                End If
                If item.Index = Landalia2.TaskListCount + 1 Then
                    If progresslistview.Items(item.Index).SubItems(1).Text = "Finished" Then
                        item.ImageIndex = 2
                    Else
                        item.ImageIndex = ImageType.Working
                    End If
                    item.EnsureVisible()
                    progresslistview.Refresh()
                    ' Rows after the next one are left untouched.
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
        ' Sits outside the Try, so the counter advances even when updating a row throws.
        Landalia2.TaskListCount += 1
    End Sub
    ''' <summary>
    ''' Gives every row at or past the counter icon 3, the orange cross, marking the steps not
    ''' reached as cancelled. The counter is not changed.
    ''' </summary>
    Public Shared Sub UpdateTaskListCancelAction(ByVal progresslistview As System.Windows.Forms.ListView)
        Try
            For Each item As System.Windows.Forms.ListViewItem In progresslistview.Items
                If item.Index >= Landalia2.TaskListCount Then
                    item.ImageIndex = 3
                End If
                item.EnsureVisible()
                progresslistview.Refresh()
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Function GetVersion(ByVal version As String) As String
        Return version.Split("."c)(0) & "." & version.Split("."c)(1)
    End Function
    ''' <summary>
    ''' Server types not listed here give an empty prefix.
    ''' </summary>
    Public Function GetPresetText(ByVal ServerType As Integer, Optional ByVal APPName As String = "") As String
        Dim presettext As String = ""
        Select Case ServerType
            Case InfoList.ServerInfo.eServerType.sYoutube
                presettext = "Youtube - "
            Case InfoList.ServerInfo.eServerType.sFacebook
                presettext = "Facebook - "
            Case InfoList.ServerInfo.eServerType.sVimeo
                presettext = "Vimeo - "
            Case InfoList.ServerInfo.eServerType.sViddler
                presettext = "Viddler - "
            Case InfoList.ServerInfo.eServerType.sTwitter
                presettext = "Twitter - "
            Case InfoList.ServerInfo.eServerType.sBlipTV
                presettext = "Blip.TV - "
            Case InfoList.ServerInfo.eServerType.sDotnetnuke
                ' In VB, comparing a string to Nothing is also true for "", so the default APPName
                ' yields "|".
                If APPName = Nothing Then
                    presettext = "|"
                Else
                    presettext = APPName & " - "
                End If
        End Select
        Return presettext
    End Function
    ''' <summary>
    ''' Each member name, through ToString, becomes the event-log source name in the Application
    ''' log.
    ''' </summary>
    Public Enum LogFrom
        LandaliaVideoServices = 0
        LandaliaTaskServices = 1
        LandaliaLibrary = 2
    End Enum
    ''' <summary>
    ''' Registers the source on first use. Creating a source normally needs administrator rights;
    ''' that failure, or any other, is swallowed.
    ''' </summary>
    Public Shared Sub LogInfo(ByVal sMessage As String, ByVal from As LogFrom)
        Try
            If EventLog.SourceExists(from.ToString) = False Then
                EventLog.CreateEventSource(from.ToString, "Application")
            End If
            EventLog.WriteEntry(from.ToString, sMessage, EventLogEntryType.Information)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sends the message to Landalia and writes it to the event log as an error. Each step is in
    ''' its own Try, so a failure is swallowed and does not reach the caller.
    ''' </summary>
    Public Shared Sub LogError(ByVal sMessage As String, ByVal from As LogFrom)
        Try
            LandaliaFunction.SendErrorToLandalia(sMessage)
            If EventLog.SourceExists(from.ToString) = False Then
                EventLog.CreateEventSource(from.ToString, "Application")
            End If
            EventLog.WriteEntry(from.ToString, sMessage, EventLogEntryType.Error)
        Catch ex As Exception

        End Try
        ' This send runs in its own Try after the event-log block, whatever that block did.
        Try
            LandaliaFunction.SendErrorToLandalia(sMessage)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens a web address in the browser. Where starting the address fails, as under Mono, it is
    ''' handed to xdg-open.
    ''' </summary>
    Public Shared Sub OpenURL(ByVal url As String)
        Try
            Process.Start(url)
        Catch ex As System.ComponentModel.Win32Exception
            Process.Start(New ProcessStartInfo("xdg-open", url) With {.UseShellExecute = False})
        End Try
    End Sub
    Public Shared Sub LogWarning(ByVal sMessage As String, ByVal from As LogFrom)
        Try
            If EventLog.SourceExists(from.ToString) = False Then
                EventLog.CreateEventSource(from.ToString, "Application")
            End If
            EventLog.WriteEntry(from.ToString, sMessage, EventLogEntryType.Warning)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Worked cases: 300 gives "300 B"; 700 gives "1 KB"; 2048 gives "2 KB"; 3145728 gives "3 MB"
    ''' with enablemb, otherwise "3,072 KB (3 MB)". Grouping and rounding follow FormatNumber and
    ''' the current culture.
    ''' </summary>
    Public Function CalculFileSize(ByVal size As Integer, ByVal enablemb As Boolean) As String
        Dim preview As String = 0
        If size < 1024 Then
            If size < 500 Then
                preview = FormatNumber(size, 0) & " B"
            Else
                preview = 1 & " KB"
            End If
        Else
            If (size / 1024) < 1024 Then
                preview = FormatNumber((size / 1024), 0) & " KB"
            Else
                ' preview is a String, so 3072 is stored as text and converted back to a number by
                ' the division below.
                preview = size / 1024
                If enablemb Then
                    preview = FormatNumber(preview / 1024, 0) & " MB"
                Else
                    preview = FormatNumber((size / 1024), 0) & " KB" & " (" & FormatNumber(preview / 1024, 0) & " MB" & ")"
                End If
            End If
        End If
        Return preview
    End Function
    ''' <summary>
    ''' Builds AppPath\ServerGUID\stremailguid, creating either folder if it is missing. The result
    ''' has no trailing separator.
    ''' </summary>
    Public Function GetFilePathName(ByVal stremailguid As String) As String
        With New Landalia.Library.Software.Settings
            If Not Directory.Exists(.GetAPPPath & "\" & SharedValue.ServerGUID.ToString) Then
                Directory.CreateDirectory(.GetAPPPath & "\" & SharedValue.ServerGUID.ToString)
            End If
            If Not Directory.Exists(.GetAPPPath & "\" & SharedValue.ServerGUID.ToString & "\" & stremailguid) Then
                Directory.CreateDirectory(.GetAPPPath & "\" & SharedValue.ServerGUID.ToString & "\" & stremailguid)
            End If
            Return .GetAPPPath & "\" & SharedValue.ServerGUID.ToString & "\" & stremailguid
        End With
    End Function
    ''' <summary>
    ''' Blank names are skipped. The name is appended with no separator, so it must start with one
    ''' to point inside the folder. GetFilePathName also creates the folders as a side effect.
    ''' </summary>
    Private Sub DeleteFileSub(ByVal strFileName As String, ByVal stremailguid As String)
        Dim fiOldFile As FileInfo
        If strFileName.Trim.Length > 0 Then
            fiOldFile = New FileInfo(Me.GetFilePathName(stremailguid) & strFileName)
            If fiOldFile.Exists Then
                fiOldFile.Delete()
            End If
        End If
    End Sub

    ''' <summary>
    ''' GetString reverses this only when it uses the same algorithm and passphrase. On failure an
    ''' empty string is returned.
    ''' </summary>
    Public Function SaveString(ByVal text As String) As String
        Try
            Dim crypt As New Chilkat.Crypt
            ' The component is unlocked before any other call is made, and GetString repeats the
            ' same setup.
            crypt.UnlockComponent(UnlockCode.GetCUnclockCode)
            crypt.SetAlgorithmRijndael()
            crypt.SetSecretKeyViaPassPhrase(UnlockCode.GetSUnclockCode)
            ' The ciphertext is Base64-encoded so that it can be stored as plain text.
            Return crypt.EncodeBase64(crypt.EncryptStr(text))
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' An image's index is its position in this list, so any ImageIndex that callers set depends on
    ''' this order. The 28-pixel resources are scaled to 25 by 25, and 32-bit depth keeps their
    ''' transparency.
    ''' </summary>
    Public Function GetImageList() As ImageList
        Dim newimagelist As New ImageList
        newimagelist.ImageSize = New Size(25, 25)
        newimagelist.ColorDepth = ColorDepth.Depth32Bit
        newimagelist.Images.Add(My.Resources.Youtube_28)
        newimagelist.Images.Add(My.Resources.Facebook_28)
        newimagelist.Images.Add(My.Resources.Vimeo_28)
        newimagelist.Images.Add(My.Resources.Viddler_28)
        newimagelist.Images.Add(My.Resources.Twitter_28)
        newimagelist.Images.Add(My.Resources.Blip_TV_28)
        newimagelist.Images.Add(My.Resources.Dotnetnuke_28)
        newimagelist.Images.Add(My.Resources.None_28)
        newimagelist.Images.Add(My.Resources.DailyMotion_28)
        newimagelist.Images.Add(My.Resources.Email_28)
        newimagelist.Images.Add(My.Resources.Landalia_28)
        Return newimagelist
    End Function
    ''' <summary>
    ''' Index 0 is blank, 1 the arrow, 2 the check mark and 3 the cross. UpdateTaskList uses 2 and
    ''' UpdateTaskListCancelAction uses 3.
    ''' </summary>
    Public Function GetProgressImageList() As ImageList
        Dim newimagelist As New ImageList
        newimagelist.ImageSize = New Size(25, 25)
        newimagelist.ColorDepth = ColorDepth.Depth32Bit
        newimagelist.Images.Add(My.Resources._blank_25)
        newimagelist.Images.Add(My.Resources._25_Arrow_Right)
        newimagelist.Images.Add(My.Resources.orange_check_mark)
        newimagelist.Images.Add(My.Resources._25px_Orange_x)
        Return newimagelist
    End Function
    Public Function GetString(ByVal text As String) As String
        Try
            Dim unlock As New UnlockCode
            Dim crypt As New Chilkat.Crypt
            crypt.UnlockComponent(UnlockCode.GetCUnclockCode)
            crypt.SetAlgorithmRijndael()
            crypt.SetSecretKeyViaPassPhrase(UnlockCode.GetSUnclockCode)
            ' Text that is corrupt or was made with another key reads as an empty string.
            Return crypt.DecryptStr(crypt.DecodeBase64(text))
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Shared Sub SelectCountry(ByVal country As String, ByVal txtcountry As ComboBox)
        Dim index As Integer = 0
        Dim Canadaindex As Integer = 0
        Dim found As Boolean = False
        ' The items must be ListItem, or the cast throws.
        For Each item As ListItem In txtcountry.Items
            ' Remembers the "CA" row, but only if the loop reaches it before a match. When there
            ' is no match and no "CA" row, the fallback index stays 0.
            If item.Value = "CA" Then
                Canadaindex = index
            End If
            If country = item.Value Then
                found = True
                Exit For
            End If
            index += 1
        Next
        If found Then
            txtcountry.SelectedIndex = index
        Else
            txtcountry.SelectedIndex = Canadaindex
        End If
    End Sub
    ''' <summary>
    ''' Selects the first row whose Value equals region. With no match, the first row is selected,
    ''' and an empty list is left alone.
    ''' </summary>
    Public Shared Sub SelectRegion(ByVal region As String, ByVal txtregion As ComboBox)
        Dim index As Integer = 0
        Dim found As Boolean = False
        For Each item As ListItem In txtregion.Items
            If region = item.Value Then
                found = True
                Exit For
            End If
            index += 1
        Next
        If found Then
            txtregion.SelectedIndex = index
        Else
            If txtregion.Items.Count > 0 Then
                txtregion.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' "1234567890" becomes "(123) 456-7890"; input of any other length returns "".
    ''' </summary>
    Public Function ViewPhoneNumber(ByVal number As String) As String
        Dim phonenumber As String = ""
        If number.Length = 10 Then
            phonenumber = "(" & number(0) & number(1) & number(2) & ") " & number(3) & number(4) & number(5) & "-" & number(6) & number(7) & number(8) & number(9)
        End If
        Return phonenumber
    End Function
    ''' <summary>
    ''' "hh:mm:ss". For 3723456 ms, GetHour gives "01", GetMin "02" and GetSec "03", so the result
    ''' is "01:02:03". Hours are not wrapped at 24.
    ''' </summary>
    Public Function MiliSecondsToTime(ByVal Milliseconds As Integer) As String
        Dim timeformat As String = "00:00:00"
        Try
            timeformat = GetHour(Milliseconds) & ":" & GetMin(Milliseconds) & ":" & GetSec(Milliseconds)
        Catch ex As Exception
        End Try
        Return timeformat
    End Function
    Private Function GetSec(ByVal Milliseconds As Integer) As String
        Dim secondstring As String = ""
        Try
            ' The remainder by 60000 leaves the milliseconds within the current minute; 123456
            ' leaves 3456, which becomes 3.456.
            secondstring = ((Milliseconds Mod 3600000) Mod 60000) / 1000

            ' The Double becomes text in the current culture, so a comma decimal separator is
            ' turned into a dot before cutting at the dot, which truncates rather than rounds.
            secondstring = secondstring.Replace(",", ".")
            secondstring = secondstring.Split("."c)(0)
            ' The string is converted to a number for this test; a part below zero becomes "00".
            ' One digit gets a leading zero, and more than two digits are cut to the first two
            ' characters.
            If secondstring < 0 Then
                secondstring = "00"
            End If
            If secondstring.Length = 1 Then
                secondstring = "0" & secondstring
            End If
            If secondstring.Length > 2 Then
                secondstring = secondstring.Remove(2)
            End If
        Catch ex As Exception
        End Try
        Return secondstring
    End Function
    Private Function GetMin(ByVal Milliseconds As Integer) As String
        Dim minutestring As String = ""
        Try

            ' The remainder by 3600000 keeps the milliseconds within the current hour; 123456 /
            ' 60000 is 2.0576, which becomes "02".
            minutestring = (Milliseconds Mod 3600000) / 60000
            minutestring = minutestring.Replace(",", ".")
            minutestring = minutestring.Split("."c)(0)
            If minutestring < 0 Then
                minutestring = "00"
            End If
            If minutestring.Length = 1 Then
                minutestring = "0" & minutestring
            End If
            If minutestring.Length > 2 Then
                minutestring = minutestring.Remove(2)
            End If
        Catch ex As Exception
        End Try
        Return minutestring
    End Function
    Private Function GetHour(ByVal Milliseconds As Integer) As String
        Dim hourstring As String = ""
        Try
            ' Dividing by a Double gives a fraction, such as 1.5 for 5400000, and cutting it at
            ' the dot leaves whole hours: "01".
            hourstring = Milliseconds / 3600000.0
            hourstring = hourstring.Replace(",", ".")
            hourstring = hourstring.Split("."c)(0)
            If hourstring < 0 Then
                hourstring = "00"
            End If
            If hourstring.Length = 1 Then
                hourstring = "0" & hourstring
            End If
            If hourstring.Length > 2 Then
                hourstring = hourstring.Remove(2)
            End If
        Catch ex As Exception
        End Try
        Return hourstring
    End Function
End Class
End Namespace
