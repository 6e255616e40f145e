Imports System.Web

''' <summary>General helpers shared by the application's pages.</summary>
Public Class GenFunction

    ''' <summary>Appends a dated entry with the message, any further details and the exception to the log file named by the LogFile setting.</summary>
    Public Sub AddToLogFile(ByVal Message As String, ByVal Ex As Exception, ByVal ParamArray Details() As String)
        Dim Entry As New System.Text.StringBuilder
        Entry.AppendLine(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss") & " " & Message)
        For Each Detail As String In Details
            If Not String.IsNullOrEmpty(Detail) Then Entry.AppendLine(Detail)
        Next
        If Ex IsNot Nothing Then Entry.AppendLine(Ex.ToString)
        Dim LogFile As String = System.Web.Hosting.HostingEnvironment.MapPath(System.Configuration.ConfigurationManager.AppSettings("LogFile"))
        System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(LogFile))
        SyncLock GetType(GenFunction)
            System.IO.File.AppendAllText(LogFile, Entry.ToString)
        End SyncLock
    End Sub

    Public Function GetDateString(ByVal Value As Date, ByVal Format As String) As String
        Return Value.ToString(Format, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Sends a request with no signed-in user to the sign-in page, which returns to the current URL.</summary>
    Public Sub CheckSession()
        Dim Context As HttpContext = HttpContext.Current
        If String.IsNullOrEmpty(Context.Session("UserCode")) Then
            Context.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(Context.Request.RawUrl))
        End If
    End Sub

    ''' <summary>Registers a client script block on the page, wrapped in $(document).ready when addScriptTag is set.</summary>
    Public Sub RunScript(ByVal Page As Page, ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then Script = "$(document).ready(function() {   " & Script & "});"
        ScriptManager.RegisterClientScriptBlock(Page, Page.GetType, DateTime.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub

End Class
