Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports Xunit

' Serves a copy of src/ with its own menu rights through start.sh, on port 8190.
Public Class SiteFixture
    Implements IDisposable
    ''' <summary>
    ''' Each fixture gets its own temporary site folder, which is later read for ErrorLog.txt.
    ''' </summary>
    Public ReadOnly Site As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly Server As Process

    Public Sub New()
        Dim sRoot As String = AppContext.BaseDirectory
        ' Walks up from the test binaries until a folder holds start.sh; TrimEnd makes
        ' GetDirectoryName drop one level.
        Do Until File.Exists(Path.Combine(sRoot, "start.sh"))
            sRoot = Path.GetDirectoryName(sRoot.TrimEnd("/"c))
        Loop
        FileIO.FileSystem.CopyDirectory(Path.Combine(sRoot, "src"), Site)
        ' Replaces the copied menu file. User 1 has two matching rows, user 2 has an apostrophe
        ' and a URL with a query, user 3 has RightType V, and user 4 has no MenuUrl.
        File.WriteAllText(Path.Combine(Site, "App_Data", "UserMenu.xml"), "<UserMenus>" &
            "<UserMenu HoCode='H' UserCode='1' UserName='ann' Module='IN' RightType='E' MenuType='TM' MenuUrl='First.aspx'/>" &
            "<UserMenu HoCode='H' UserCode='1' UserName='ann' Module='IN' RightType='E' MenuType='TM' MenuUrl='Second.aspx'/>" &
            "<UserMenu HoCode='H' UserCode='2' UserName=""O'Neil"" Module='IN' RightType='E' MenuType='TM' MenuUrl='List.aspx?Open=1'/>" &
            "<UserMenu HoCode='H' UserCode='3' UserName='bob' Module='IN' RightType='V' MenuType='TM' MenuUrl='First.aspx'/>" &
            "<UserMenu HoCode='H' UserCode='4' UserName='eve' Module='IN' RightType='E' MenuType='TM'/></UserMenus>")
        ' start.sh reads the copied site folder and the port from SITE and PORT.
        Dim info As New ProcessStartInfo("sh", Path.Combine(sRoot, "start.sh"))
        info.Environment("SITE") = Site
        info.Environment("PORT") = "8190"
        Server = Process.Start(info)
        ' Polls once a second, up to 240 times, until a sign-in returns 200. Connection failures
        ' surface as AggregateException and are ignored while the server starts.
        For i As Integer = 1 To 240
            Try
                If Open("0", "nobody").StatusCode = HttpStatusCode.OK Then Exit For
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(1000)
        Next
    End Sub

    ' Signs in through the stand-in, then opens the home page without following its redirect.
    Public Function Open(sUserCode As String, sUserName As String) As HttpResponseMessage
        ' A new cookie container per call keeps the session cookie from SignIn for the second
        ' request. Redirects stay unfollowed so Location can be checked.
        Dim client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = False})
        client.BaseAddress = New Uri("http://127.0.0.1:8190")
        ' Only the user name is escaped, for names such as O'Neil. Wait makes the session exist
        ' before the home page is requested.
        client.GetAsync("/SignIn.aspx?HoCode=H&UserCode=" & sUserCode & "&UserName=" & Uri.EscapeDataString(sUserName)).Wait()
        Return client.GetAsync("/Insurance/InsServiceHome.aspx").Result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kills the whole process tree, since sh starts the server as a child, and waits before
        ' deleting its files.
        Server.Kill(True)
        Server.WaitForExit()
        Directory.Delete(Site, True)
    End Sub
End Class

Public Class SiteTests
    Implements IClassFixture(Of SiteFixture)
    Private ReadOnly Fixture As SiteFixture

    Public Sub New(fixture As SiteFixture)
        Me.Fixture = fixture
    End Sub

    <Fact>
    Public Sub UserWithTwoMenusIsSentToTheFirst()
        ' The first of user 1's two rows wins, under /Insurance/ with ?Module=IN appended.
        Assert.Equal("/Insurance/First.aspx?Module=IN", Fixture.Open("1", "ann").Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub MenuUrlWithQueryStringGetsAmpersand()
        ' List.aspx?Open=1 already has a query, so Module is joined with &.
        Assert.Equal("/Insurance/List.aspx?Open=1&Module=IN", Fixture.Open("2", "O'Neil").Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub UserWithOtherRightTypeSeesThePage()
        Dim response As HttpResponseMessage = Fixture.Open("3", "bob")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("id=""form1""", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub MenuWithoutUrlIsLoggedAndThePageOpens()
        ' A row without MenuUrl still yields the page, and the failure is logged in the site
        ' copy's App_Data.
        Assert.Equal(HttpStatusCode.OK, Fixture.Open("4", "eve").StatusCode)
        Assert.Contains("Method : CheckPageRights", File.ReadAllText(Path.Combine(Fixture.Site, "App_Data", "ErrorLog.txt")))
    End Sub
End Class
