Namespace Library
''' <summary>
''' Partner sites (DotNetNuke portals running the Landalia module), looked up on the bridge.
''' </summary>
Public Class APP

    ''' <summary>
    ''' Makes one GET call to the bridge and walks the returned APP elements into a list. Any
    ''' failure is logged, and the list gathered so far is still returned.
    ''' </summary>
    Public Function GetAPPListByDomainName(ByVal domainname As String) As List(Of InfoList.Landalia_APPInfo)
        Dim listapp As New List(Of InfoList.Landalia_APPInfo)
        Try
            Dim myHttp As New Chilkat.Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            ' The domain name is URL-encoded because it is caller input. The API key and method
            ' name are inserted as they are.
            Dim url As String = LandaliaFunction.BridgeSSLURL & String.Format("?apikey={0}&method={1}&domainname={2}", LandaliaFunction.APIKEYBridge, "getapplistbydomainname", myHttp.UrlEncode(domainname))
            Dim strxml As String = myHttp.QuickGetStr(url)
            ' The result is checked before the XML is parsed, so an error response is logged
            ' rather than read as data.
            Dim result As InfoList.ResultInfo = LandaliaFunction.ReadResult(strxml)
            If result.Result Then
                Dim xml As New Chilkat.Xml
                xml.LoadXml(strxml)
                ' If APPList is absent, the second GetChildWithTag is called on Nothing. That
                ' throws, so the catch block runs and an empty list is returned.
                Dim xmlapp As Chilkat.Xml = xml.GetChildWithTag("APPList").GetChildWithTag("APP")
                While Not xmlapp Is Nothing
                    listapp.Add(ReadAPP(xmlapp))
                    ' NextSibling follows every sibling, not only APP tags, until it returns
                    ' Nothing.
                    xmlapp = xmlapp.NextSibling
                End While
            Else
                Library.General.LogError(result.Message, General.LogFrom.LandaliaLibrary)
            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)
        End Try
        ' If ReadAPP throws partway through, the apps added before it stay in the returned list.
        Return listapp
    End Function

    ''' <summary>
    ''' On any failure this returns a new, unfilled Landalia_APPInfo rather than Nothing, so callers
    ''' cannot tell failure by a null check.
    ''' </summary>
    Public Function GetAPPPublic(ByVal appid As Guid) As InfoList.Landalia_APPInfo
        Dim app As New InfoList.Landalia_APPInfo
        Try
            Dim myHttp As New Chilkat.Http
            myHttp.UnlockComponent(UnlockCode.GetHTTPUnlockCode())
            ' Guid.ToString uses the default hyphenated "D" format.
            Dim url As String = LandaliaFunction.BridgeSSLURL & String.Format("?apikey={0}&method={1}&appid={2}", LandaliaFunction.APIKEYBridge, "getapppublic", appid.ToString)
            Dim strxml As String = myHttp.QuickGetStr(url)
            Dim result As InfoList.ResultInfo = LandaliaFunction.ReadResult(strxml)
            If result.Result Then
                Dim xml As New Chilkat.Xml
                xml.LoadXml(strxml)
                app = ReadAPP(xml.GetChildWithTag("APP"))
            Else
                Library.General.LogError(result.Message, General.LogFrom.LandaliaLibrary)
            End If
        Catch ex As Exception
            Library.General.LogError(ex.ToString(), General.LogFrom.LandaliaLibrary)
        End Try
        Return app
    End Function

    ''' <summary>
    ''' New Guid throws when APPID is missing or malformed. The caller's Catch then logs the error.
    ''' </summary>
    Private Function ReadAPP(ByVal xmlapp As Chilkat.Xml) As InfoList.Landalia_APPInfo
        Dim app As New InfoList.Landalia_APPInfo
        app.APPID = New Guid(xmlapp.GetChildContent("APPID"))
        app.APPName = xmlapp.GetChildContent("APPName")
        app.APPType = xmlapp.GetChildContent("APPType")
        app.APPDescription = xmlapp.GetChildContent("APPDescription")
        app.APPLogoURL = xmlapp.GetChildContent("APPLogoURL")
        app.AuthentificationURL = xmlapp.GetChildContent("AuthentificationURL")
        app.PortalID = xmlapp.GetChildContent("PortalID")
        app.ModuleID = xmlapp.GetChildContent("ModuleID")
        app.UserID = xmlapp.GetChildContent("UserID")
        app.DomainName = xmlapp.GetChildContent("DomainName")
        Return app
    End Function
End Class
End Namespace
