Imports System.Web

''' <summary>
''' Stand-in for the larger program's sign-in page, which is not part of this project. Served at
''' ~/Login.aspx, it puts HoCode, UserCode and UserName from its query into the session and
''' returns to ReturnUrl. Without a UserCode in its query it answers a plain form asking for them,
''' which submits back to itself with the ReturnUrl kept. It checks no password.
''' </summary>
Public Class SignInStub
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal Context As HttpContext) Implements IHttpHandler.ProcessRequest
        If String.IsNullOrEmpty(Context.Request.QueryString("UserCode")) Then
            Context.Response.ContentType = "text/html"
            Context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""get"" action=""Login.aspx"">" &
                "<p>Hospital <input type=""text"" name=""HoCode""></p><p>User code <input type=""text"" name=""UserCode""></p>" &
                "<p>User name <input type=""text"" name=""UserName""></p><input type=""hidden"" name=""ReturnUrl"" value=""" &
                HttpUtility.HtmlAttributeEncode(Context.Request.QueryString("ReturnUrl")) & """><p><input type=""submit"" value=""Sign in""></p></form></body></html>")
            Return
        End If
        For Each Key As String In {"HoCode", "UserCode", "UserName"}
            Context.Session(Key) = Context.Request.QueryString(Key)
        Next
        Context.Response.Redirect(Context.Request.QueryString("ReturnUrl"), False)
    End Sub
End Class
