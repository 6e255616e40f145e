Imports System.Web

''' <summary>
''' Stand-in for the larger program's sign-in page, which is not part of this project. Served at
''' ~/Login.aspx, it puts HoCode, UserCode and UserName from its query into the session and
''' returns to ReturnUrl. It checks no password.
''' </summary>
Public Class SignInStub
    Implements IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal Context As HttpContext) Implements IHttpHandler.ProcessRequest
        For Each Key As String In {"HoCode", "UserCode", "UserName"}
            Context.Session(Key) = Context.Request.QueryString(Key)
        Next
        Context.Response.Redirect(Context.Request.QueryString("ReturnUrl"), False)
    End Sub
End Class
