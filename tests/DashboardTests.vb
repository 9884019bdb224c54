Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Requests the dashboard from the site as start.sh serves it, on 127.0.0.1:$PORT (default 8080).
''' </summary>
Public Class DashboardTests

    Private Shared ReadOnly Site As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")

    ''' <summary>
    ''' Sends a GET, or an urlencoded POST whose body is form when form is given, and shares cookies
    ''' so the session cookie carries across calls; the caller closes the response.
    ''' </summary>
    Private Shared Function Send(ByVal cookies As CookieContainer, ByVal path As String, Optional ByVal form As String = Nothing) As HttpWebResponse
        Dim request As HttpWebRequest = WebRequest.Create(Site & path)
        ' Redirects are not followed, so tests can see a 302 status and its Location header.
        request.AllowAutoRedirect = False
        request.CookieContainer = cookies
        If form IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using writer As New StreamWriter(request.GetRequestStream())
                writer.Write(form)
            End Using
        End If
        Return request.GetResponse()
    End Function

    ''' <summary>
    ''' Checks for status 200 and that the master placed content in both regions: the charset meta,
    ''' title and style inside head, and the dashbord div inside a form.
    ''' </summary>
    Private Shared Function ReadDashboard(ByVal response As HttpWebResponse) As String
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Dim page As String = New StreamReader(response.GetResponseStream()).ReadToEnd()
        response.Close()
        Assert.Matches("(?s)<head>\s*<meta charset=""utf-8"" />.*<title>In-Patient Dashboard</title>.*</style>\s*</head>", page)
        Assert.Matches("(?s)<form [^>]*>.*<div id=""dashbord"">.*</form>", page)
        Return page
    End Function

    ''' <summary>
    ''' Nothing sends a GET and "__VIEWSTATE=" sends a postback; both use a fresh cookie container,
    ''' so there is no session and the request must redirect to the sign-in page.
    ''' </summary>
    <Theory>
    <InlineData(Nothing)>
    <InlineData("__VIEWSTATE=")>
    Public Sub SignedOutRequestGoesToSignIn(ByVal form As String)
        Using response As HttpWebResponse = Send(New CookieContainer(), "/IP/DashboardIP.aspx", form)
            Assert.Equal(HttpStatusCode.Found, response.StatusCode)
            Assert.EndsWith("/Login.aspx", response.Headers("Location"))
        End Using
    End Sub

    <Fact>
    Public Sub SignedInUserSeesTheDashboardAndItsPostback()
        Dim cookies As New CookieContainer()
        ' The sign-in stub stores alice in the session; its redirect is closed unread, and the
        ' container keeps the session cookie.
        Send(cookies, "/Login.aspx?UserName=alice").Close()
        Dim page As String = ReadDashboard(Send(cookies, "/IP/DashboardIP.aspx"))
        ' Each hidden input (such as __VIEWSTATE) becomes name=escaped value; joined with "&",
        ' these form a postback body that must render the dashboard again.
        Dim fields = From field As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]*)"" id=""[^""]*"" value=""([^""]*)""")
                     Select field.Groups(1).Value & "=" & Uri.EscapeDataString(field.Groups(2).Value)
        ReadDashboard(Send(cookies, "/IP/DashboardIP.aspx", String.Join("&", fields)))
    End Sub

End Class
