' Looks up the session user's menu entry on each load and redirects to its URL, with the module
' added as a query parameter.
Imports System.Data
Public Class Insurance_InsServiceHome
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    Protected WithEvents form1 As System.Web.UI.HtmlControls.HtmlForm
    ''' <summary>
    ''' Used only to log exceptions from the rights check.
    ''' </summary>
    Dim _genfun As New GenFunction
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CheckPageRights()
    End Sub
    Private Sub CheckPageRights()
        Try
            Dim dtMenuRights As DataTable
            Dim objMenuBLL As New Cylaza.Mediware.CAS.Domain.MenuBLL
            Dim sQueryStr As String = ""

            ' Only the first returned row is used.
            dtMenuRights = objMenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "IN", "E", "TM")
            If dtMenuRights.Rows.Count > 0 Then
                If dtMenuRights.Rows.Count > 0 Then
                    sQueryStr = dtMenuRights.Rows(0).Item("MenuUrl")

                    ' Chooses the separator, so "a.aspx?x=1" becomes "a.aspx?x=1&Module=M" and
                    ' "a.aspx" becomes "a.aspx?Module=M".
                    If sQueryStr.Contains("?") Then
                        sQueryStr = sQueryStr & "&Module=" & dtMenuRights.Rows(0).Item("Module")
                    Else
                        sQueryStr = sQueryStr & "?Module=" & dtMenuRights.Rows(0).Item("Module")
                    End If
                    ' Passing False avoids a thread abort inside this Try, and CompleteRequest
                    ' below skips the rest of the pipeline.
                    Response.Redirect(sQueryStr, False)
                Else
                    Response.Redirect("InsServiceHome.aspx", False)
                End If
            End If
            ' Also runs when no rows come back, which ends the request with no redirect.
            Context.ApplicationInstance.CompleteRequest()
        Catch ex As Exception
            ' The error is logged with the method name and raw URL, and is not rethrown.
            _genfun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
End Class
