' Stand-in for the video pages whose URLs the stand-in sites hand back (dai.ly, www.viddler.com, blip.tv and the
' archive's www.videoportal.example): a page for each stored upload, built from its record.

Public Class Pages
    <Site("dai.ly", "www.viddler.com", "blip.tv", "www.videoportal.example")>
    Public Shared Function Answer(ByVal req As Request) As Response
        Dim url As String = "http://" & req.Host & req.Path & If(req.RawQuery.Length > 0, "?" & req.RawQuery, "")
        Dim video As Dictionary(Of String, String) = Store.FindRecord("uploads", "page", url)
        If video Is Nothing Then Return Response.Html("<html><body><h1>Video not found</h1></body></html>", 404)
        Dim title As String = System.Security.SecurityElement.Escape(If(video.ContainsKey("title"), video("title"), video("id")))
        Dim description As String = System.Security.SecurityElement.Escape(If(video.ContainsKey("description"), video("description"), ""))
        Return Response.Html("<html><head><title>" & title & "</title></head><body><h1>" & title & "</h1><p>" & description & "</p><p>" &
                             System.Security.SecurityElement.Escape(IO.Path.GetFileName(video("file"))) & ", " & video("size") & " bytes</p></body></html>")
    End Function
End Class
