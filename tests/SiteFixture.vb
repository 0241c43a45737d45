' Starts the site with the start command (start.sh) on a port of its own, and stops it after the tests.
Public Class SiteFixture
  Implements IDisposable

  ''' <summary>
  ''' The port is fixed, so it must be free when the tests start.
  ''' </summary>
  Public Const Port As Integer = 8090
  Public Shared ReadOnly BaseUrl As String = "http://127.0.0.1:" & Port & "/"

  Private ReadOnly _site As Process

  Public Shared ReadOnly Property RepositoryRoot() As String
    Get
      Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
      ' Walks up from the test binaries' folder to the first one holding start.sh. TrimEnd matters
      ' because GetDirectoryName of a path ending in a slash returns that same folder, so the loop
      ' would never move.
      Do Until File.Exists(Path.Combine(folder, "start.sh"))
        folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
      Loop
      Return folder
    End Get
  End Property

  Public Sub New()
    Dim start As New ProcessStartInfo("bash", "start.sh")
    ' Must be False for EnvironmentVariables, here PORT, to reach the started process.
    start.UseShellExecute = False
    start.WorkingDirectory = RepositoryRoot
    start.EnvironmentVariables("PORT") = Port.ToString()
    _site = Process.Start(start)
    ' Polls once a second for up to five minutes. The filter below swallows a WebException only
    ' while time remains and the process still runs; otherwise the exception escapes and the
    ' fixture fails.
    Dim deadline As Date = Date.Now.AddMinutes(5)
    Do
      Threading.Thread.Sleep(1000)
      Try
        GetPage("Products/List")
        Exit Do
      Catch ex As WebException When Date.Now < deadline AndAlso Not _site.HasExited
      End Try
    Loop
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' Sends SIGTERM to the process that was started, then waits for it to exit.
    Process.Start("kill", "-TERM " & _site.Id).WaitForExit()
    _site.WaitForExit()
  End Sub

  Public Shared Function GetPage(ByVal path As String, Optional ByVal accept As String = Nothing) As String
    Using client As New WebClient
      If accept IsNot Nothing Then client.Headers(HttpRequestHeader.Accept) = accept
      Return client.DownloadString(BaseUrl & path)
    End Using
  End Function

  Public Shared Function PostForm(ByVal path As String, ByVal fields As Specialized.NameValueCollection, Optional ByVal accept As String = Nothing) As String
    Using client As New WebClient
      If accept IsNot Nothing Then client.Headers(HttpRequestHeader.Accept) = accept
      ' UploadValues posts the fields form-encoded and returns raw bytes, decoded here as UTF-8.
      Return Text.Encoding.UTF8.GetString(client.UploadValues(BaseUrl & path, fields))
    End Using
  End Function

  ' Posts arguments as JSON, as a page method wants them, and answers the JSON that comes back.
  Public Shared Function PostJson(ByVal path As String, ByVal arguments As Object) As Object
    Using client As New WebClient
      client.Headers(HttpRequestHeader.ContentType) = "application/json; charset=utf-8"
      Return ReadJson(client.UploadString(BaseUrl & path, New JavaScriptSerializer().Serialize(arguments)))
    End Using
  End Function

  Public Shared Function ReadJson(ByVal json As String) As Object
    ' Objects come back as Dictionary(Of String, Object) and arrays as Object(), which callers
    ' index directly.
    Return New JavaScriptSerializer().DeserializeObject(json)
  End Function
End Class

''' <summary>
''' xUnit creates one SiteFixture before the first test of any class marked Collection("Site") and
''' disposes it after the last, so the site starts once.
''' </summary>
<CollectionDefinition("Site")>
Public Class SiteCollection
  Implements ICollectionFixture(Of SiteFixture)
End Class
