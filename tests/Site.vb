Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Web

''' <summary>
''' Speaks HTTP to the site that test.sh serves (SITE_URL) as a browser would, keeping the session
''' cookie, and reaches the test database (DB_CONNECTION) to arrange and read rows.
''' </summary>
Public Class Site
    Public Shared ReadOnly BaseUrl As String = Environment.GetEnvironmentVariable("SITE_URL")
    Private ReadOnly Cookies As New CookieContainer

    ''' <summary>The last answer's body and the URL that gave it.</summary>
    Public Html As String, Url As String, Location As String

    Public Shared Function Db(ByVal Sql As String, ByVal ParamArray Values() As Object) As Object
        Using Con As New Npgsql.NpgsqlConnection(Environment.GetEnvironmentVariable("DB_CONNECTION"))
            Con.Open()
            Dim Cmd As New Npgsql.NpgsqlCommand(Sql, Con)
            For i As Integer = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("p" & i, Values(i))
            Next
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Send(ByVal Path As String, Optional ByVal Body As String = Nothing, Optional ByVal ContentType As String = "application/x-www-form-urlencoded", Optional ByVal Follow As Boolean = True) As String
        Dim Request As HttpWebRequest = WebRequest.Create(New Uri(New Uri(BaseUrl), Path))
        Request.CookieContainer = Cookies
        Request.AllowAutoRedirect = Follow
        If Body IsNot Nothing Then
            Request.Method = "POST"
            Request.ContentType = ContentType
            Dim Bytes As Byte() = Text.Encoding.UTF8.GetBytes(Body)
            Request.GetRequestStream().Write(Bytes, 0, Bytes.Length)
        End If
        Using Response As HttpWebResponse = Request.GetResponse(), Reader As New IO.StreamReader(Response.GetResponseStream())
            Url = Response.ResponseUri.PathAndQuery
            Location = Response.Headers("Location")
            Html = Reader.ReadToEnd()
        End Using
        Return Html
    End Function

    Public Sub SignIn(Optional ByVal UserCode As String = "NURSE1")
        Send("/Login.aspx?HoCode=H01&UserName=Nurse&UserCode=" & UserCode & "&ReturnUrl=%2F", Follow:=False)
    End Sub

    ''' <summary>Opens the patient menu for P1 / IP1 admitted and visited today; Query's pairs are added or replace these.</summary>
    Public Function Open(ByVal ParamArray Query() As String) As String
        Dim Values As New Dictionary(Of String, String) From {{"pt_no", "P1"}, {"IpNo", "IP1"}, {"AdmitDate", "01/12/2026"}, {"DoCode", "D1"},
            {"VisitDate", Date.Today.ToString("dd/MM/yyyy")}, {"IpcCurStatus", "ADM"}}
        For Each Pair As String In Query
            Values(Pair.Split("="c)(0)) = Pair.Substring(Pair.IndexOf("="c) + 1)
        Next
        Return Send("/NS/PatientMenu.aspx?" & String.Join("&", Values.Select(Function(v) v.Key & "=" & HttpUtility.UrlEncode(v.Value))))
    End Function

    ''' <summary>Posts the page back as __doPostBack(Target) does: the form's hidden fields, then the given name=value fields.</summary>
    Public Function PostBack(ByVal Target As String, ByVal ParamArray Fields() As String) As String
        Dim Form As New Dictionary(Of String, String)
        For Each Hidden As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>")
            Form(Regex.Match(Hidden.Value, "name=""([^""]*)""").Groups(1).Value) = HttpUtility.HtmlDecode(Regex.Match(Hidden.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        Form("__EVENTTARGET") = Target
        For Each Field As String In Fields
            Form(Field.Split("="c)(0)) = Field.Substring(Field.IndexOf("="c) + 1)
        Next
        Dim Action As String = HttpUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=""([^""]*)""").Groups(1).Value)
        Return Send(New Uri(New Uri(BaseUrl & Url), Action).PathAndQuery, String.Join("&", Form.Select(Function(f) f.Key & "=" & HttpUtility.UrlEncode(f.Value))))
    End Function

    ''' <summary>Calls the page method SetPreOPPostOP and returns its answer.</summary>
    Public Function SetPreOPPostOP(ByVal IpNo As String, ByVal SetType As String) As String
        Send("/NS/PatientMenu.aspx/SetPreOPPostOP", "{""IpNo"":""" & IpNo & """,""SetType"":""" & SetType & """}", "application/json; charset=utf-8")
        Return Regex.Match(Html, """d"":""([^""]*)""").Groups(1).Value
    End Function
End Class
