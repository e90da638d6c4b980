' Stand-in for the larger program's sign-in: it stores the query string's user in the session,
' checks no password, and sends the user to the insurance home page.
Namespace ASP
Public Class signin_aspx
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        For Each sKey As String In New String() {"HoCode", "UserCode", "UserName"}
            Session(sKey) = Request.QueryString(sKey)
        Next
        Response.Redirect("~/Insurance/InsServiceHome.aspx", False)
    End Sub
End Class
End Namespace
