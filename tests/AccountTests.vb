' The membership and forms sign-in calls of Controllers/AccountMembershipService.cs and FormsAuthenticationService.cs,
' made as inside the site: with the site's own Web.config, on a database made from the site's own schema.
Public Class AccountTests

  ''' <summary>
  ''' Runs once, before the first test of the class. Each run gets a new randomly named folder, so
  ''' the database starts empty and creating the same user cannot fail as a duplicate.
  ''' </summary>
  Shared Sub New()
    Dim site As String = Path.Combine(SiteFixture.RepositoryRoot, "src")
    Dim data As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Directory.CreateDirectory(data)
    ' Runs the sqlite3 shell from PATH to build aspnetdb.sqlite from the site's schema script, and
    ' waits so the tables exist before any test.
    Process.Start("sqlite3", """" & Path.Combine(data, "aspnetdb.sqlite") & """ "".read '" & Path.Combine(site, "App_Data", "aspnetdb.sql") & "'""").WaitForExit()

    ' The hosting data that a site's domain carries under Mono; with the first, Mono reads the site's Web.config.
    AppDomain.CurrentDomain.SetData(".:!MonoAspNetHostedApp!:.", "yes")
    AppDomain.CurrentDomain.SetData(".appVPath", "/")
    AppDomain.CurrentDomain.SetData(".appPath", site & "/")
    AppDomain.CurrentDomain.SetData(".hostingVirtualPath", "/")
    AppDomain.CurrentDomain.SetData(".hostingInstallDir", Runtime.InteropServices.RuntimeEnvironment.GetRuntimeDirectory())
    ' Connection strings that use |DataDirectory| resolve to this folder, hence to the database
    ' just built.
    AppDomain.CurrentDomain.SetData("DataDirectory", data)
  End Sub

  <Fact>
  Public Sub CreatedUserSignsInWithItsPasswordUntilItIsChanged()
    Dim membership As New VMWorkshop.Web.Controllers.AccountMembershipService()
    ' Every password used here has at least ten characters, above this minimum of seven.
    Assert.Equal(7, membership.MinPasswordLength)
    Assert.Equal(Web.Security.MembershipCreateStatus.Success, membership.CreateUser("alice", "first#pass", "alice@example.com"))

    Assert.True(membership.ValidateUser("alice", "first#pass"))
    Assert.False(membership.ValidateUser("alice", "wrong#pass"))

    ' A wrong old password must leave the first password valid, which the next line relies on.
    Assert.False(membership.ChangePassword("alice", "wrong#pass", "second#pass"))
    Assert.True(membership.ChangePassword("alice", "first#pass", "second#pass"))
    Assert.True(membership.ValidateUser("alice", "second#pass"))
    Assert.False(membership.ValidateUser("alice", "first#pass"))
  End Sub

  <Fact>
  Public Sub SignInSetsTheFormsCookieAndSignOutClearsIt()
    Dim response As New Web.HttpResponse(New StringWriter())
    ' FormsAuthentication works through HttpContext.Current, so the test installs a context whose
    ' response it can inspect afterwards.
    Web.HttpContext.Current = New Web.HttpContext(New Web.HttpRequest("", "http://localhost/", ""), response)
    Dim forms As New VMWorkshop.Web.Controllers.FormsAuthenticationService()

    forms.SignIn("alice", False)
    Dim cookie As Web.HttpCookie = response.Cookies(Web.Security.FormsAuthentication.FormsCookieName)
    Assert.Equal("alice", Web.Security.FormsAuthentication.Decrypt(cookie.Value).Name)

    forms.SignOut()
    cookie = response.Cookies(Web.Security.FormsAuthentication.FormsCookieName)
    ' Signing out leaves the cookie empty with a past expiry, which tells a browser to drop it.
    Assert.Equal("", cookie.Value)
    Assert.True(cookie.Expires < Date.Now)
  End Sub

End Class
