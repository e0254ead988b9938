''' <summary>
''' Stand-in for the hospital system's sign-in, which is not part of this page: it puts the hospital code
''' (query string HoCode, else HO1) into the session and returns to the Cleaning Requisition page.
''' </summary>
Public Class SignInStandIn
    Implements System.Web.IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements System.Web.IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As System.Web.HttpContext) Implements System.Web.IHttpHandler.ProcessRequest
        context.Session("HoCode") = If(context.Request.QueryString("HoCode"), "HO1")
        context.Response.Redirect("~/HK/CleaningRequisition.aspx")
    End Sub
End Class
