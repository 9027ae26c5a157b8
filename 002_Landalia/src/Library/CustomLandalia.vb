' Supplies the UI text and choices that differ by build, each keyed on SharedValue.CustomVersion:
' the upload targets shown in a combo box, the window title, the welcome texts, which login dialog
' opens and whether the build counts as branded. Every member is Shared and reads only that one
' field, so setting CustomVersion before the forms call these members changes what they get. With
' the default of 1000, the Facebook login dialog opens and IsLandaliaBranded returns True.
Imports System.Web.HttpUtility
Imports System.Windows.Forms
Imports Facebook
Imports System.Web.UI.WebControls

Namespace Library
    Public Class CustomLandalia


        ''' <summary>
        ''' Appends seven ListItem entries whose Value carries a server type from
        ''' InfoList.ServerInfo.eServerType as a string, then selects index 1, which is Facebook.
        ''' The list is not cleared first, so a second call leaves duplicate entries. Both branches
        ''' add the same entries in the same order, so any index that other code relies on holds for
        ''' every CustomVersion.
        ''' </summary>
        Public Shared Sub GetServerList(ByVal technolist As ComboBox)
            Select Case SharedValue.CustomVersion
                Case 1000
                    'landalia
                    technolist.Items.Add(New ListItem("Youtube", InfoList.ServerInfo.eServerType.sYoutube))
                    technolist.Items.Add(New ListItem("Facebook", InfoList.ServerInfo.eServerType.sFacebook))
                    technolist.Items.Add(New ListItem("Vimeo", InfoList.ServerInfo.eServerType.sVimeo))
                    technolist.Items.Add(New ListItem("Viddler", InfoList.ServerInfo.eServerType.sViddler))
                    technolist.Items.Add(New ListItem("Dailymotion", InfoList.ServerInfo.eServerType.sDailymotion))
                    technolist.Items.Add(New ListItem("Blip.tv", InfoList.ServerInfo.eServerType.sBlipTV))
                    technolist.Items.Add(New ListItem("Search for other available websites", InfoList.ServerInfo.eServerType.sDotnetnuke))
                    technolist.SelectedIndex = 1
                Case Else
                    technolist.Items.Add(New ListItem("Youtube", InfoList.ServerInfo.eServerType.sYoutube))
                    technolist.Items.Add(New ListItem("Facebook", InfoList.ServerInfo.eServerType.sFacebook))
                    technolist.Items.Add(New ListItem("Vimeo", InfoList.ServerInfo.eServerType.sVimeo))
                    technolist.Items.Add(New ListItem("Viddler", InfoList.ServerInfo.eServerType.sViddler))
                    technolist.Items.Add(New ListItem("Dailymotion", InfoList.ServerInfo.eServerType.sDailymotion))
                    technolist.Items.Add(New ListItem("Blip.tv", InfoList.ServerInfo.eServerType.sBlipTV))
                    technolist.Items.Add(New ListItem("Search for other available websites", InfoList.ServerInfo.eServerType.sDotnetnuke))
                    technolist.SelectedIndex = 1
            End Select
        End Sub
        ''' <summary>
        ''' Declared with no return type, so callers receive the title as Object. The version text
        ''' comes from the running assembly's version, passed through General.GetVersion.
        ''' </summary>
        Public Shared Function GetMainFormTitle()
            Select Case SharedValue.CustomVersion
                Case Else
                    Return "Landalia " & General.GetVersion(My.Application.Info.Version.ToString) & " for Windows"
            End Select
        End Function
        Public Shared Function GetLandaliaText() As String
            Select Case SharedValue.CustomVersion
                Case Else
                    Return "Welcome to Landalia!"
            End Select
        End Function
        Public Shared Function GetWelcomText() As String
            Select Case SharedValue.CustomVersion
                Case Else
                    Return "Landalia is an application that helps you share your videos on different social sharing video sites easily.  You should start by adding your YouTube, Dailymotion, Facebook, Viddler, Vimeo or Blip.tv account"
            End Select
        End Function

        ''' <summary>
        ''' Shows the chosen login form modally and disposes it once ShowDialog returns. Only
        ''' CustomVersion 1001 gets the Login form; every other value gets LoginFacebook.
        ''' </summary>
        Public Shared Sub ShowLogin()
            Select Case SharedValue.CustomVersion
                Case 1001
                    Dim form As New Login
                    form.ShowDialog()
                    form.Dispose()
                Case Else
                    Dim form As New LoginFacebook
                    form.ShowDialog()
                    form.Dispose()
            End Select

        End Sub

        Public Shared Function IsLandaliaBranded() As Boolean
            If SharedValue.CustomVersion = 1000 Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class
End Namespace
