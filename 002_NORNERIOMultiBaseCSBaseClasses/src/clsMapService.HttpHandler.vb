''' <summary>
''' Lets the ASP.NET host (MapService.ashx, run by xsp4) hand each request to ProcessRequest.
''' </summary>
Partial Public Class clsMapService
    Implements System.Web.IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements System.Web.IHttpHandler.IsReusable
        Get
            Return False
        End Get
    End Property

    Private Sub HttpHandler_ProcessRequest(context As System.Web.HttpContext) Implements System.Web.IHttpHandler.ProcessRequest
        ProcessRequest(context)
    End Sub

End Class
