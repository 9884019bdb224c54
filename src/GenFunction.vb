Public Class GenFunction

    ''' <summary>
    ''' Sends a request whose session holds no signed-in user to the sign-in page.
    ''' </summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UserName") Is Nothing Then
            context.Response.Redirect("~/Login.aspx")
        End If
    End Sub

End Class
