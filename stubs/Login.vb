' Stand-in for the sign-in page of the larger program, which is not here: /Login.aspx puts the
' user named by the UserName value of the request into the session and goes on to the dashboard.
Namespace ASP

    Public Class login_aspx
        Inherits System.Web.UI.Page
        Implements System.Web.SessionState.IRequiresSessionState

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Dim userName As String = Request("UserName")
            If String.IsNullOrEmpty(userName) Then
                Response.Write("No user name given: nobody is signed in.")
            Else
                Session("UserName") = userName
                Response.Redirect("~/IP/DashboardIP.aspx")
            End If
        End Sub

    End Class

End Namespace
