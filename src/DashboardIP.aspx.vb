' Code-behind for the dashboard page that declares the dashbord div and checks the session when
' the page loads.
Imports System.Web

Imports System.Web.SessionState
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Public Class IP_DashboardIP

    Inherits System.Web.UI.Page
    Protected WithEvents dashbord As System.Web.UI.HtmlControls.HtmlGenericControl
    Dim objGenFun As New GenFunction


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            objGenFun.CheckSession()
        End If
        ' Runs on every request, postbacks included.
        objGenFun.CheckSession()

    End Sub

End Class
