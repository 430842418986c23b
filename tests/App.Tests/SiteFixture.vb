<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the site with ./start on free loopback ports, against a database of its own in a
''' temporary folder, and stops it when the tests are done.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public ReadOnly BaseUrl As String
    Private ReadOnly DataDir As String = Path.Combine(Path.GetTempPath(), "app-tests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Server As Process

    Public Sub New()
        Dim root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(root.FullName, "start"))
            root = root.Parent
        Loop
        Dim port = FreePort()
        BaseUrl = "http://127.0.0.1:" & port & "/Admin/"
        Dim info As New ProcessStartInfo("bash", """" & Path.Combine(root.FullName, "start") & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("PORT") = port.ToString()
        info.EnvironmentVariables("FCGI_PORT") = FreePort().ToString()
        info.EnvironmentVariables("APP_DATA") = DataDir
        ' A locale whose date separator is a dot: the pages' dates must not follow it.
        info.EnvironmentVariables("LC_ALL") = "de_DE.UTF-8"
        Server = Process.Start(info)
        Using client As New HttpClient()
            For i As Integer = 1 To 300
                Try
                    If client.GetAsync(BaseUrl & "CityDictionarylist.aspx").Result.StatusCode = HttpStatusCode.OK Then Return
                Catch ex As AggregateException
                End Try
                Threading.Thread.Sleep(500)
            Next
        End Using
        Dispose()
        Throw New TimeoutException("The site did not start.")
    End Sub

    Private Shared Function FreePort() As Integer
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim port = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        Return port
    End Function

    ' Runs SQL with parameters @p0, @p1, ... on the site's database and returns the first value.
    Public Function Sql(ByVal text As String, ByVal ParamArray values() As Object) As Object
        Using conn = DbProviderFactories.GetFactory("Mono.Data.Sqlite").CreateConnection()
            conn.ConnectionString = "Data Source=" & Path.Combine(DataDir, "App.db")
            conn.Open()
            Using cmd = conn.CreateCommand()
                cmd.CommandText = text
                For i As Integer = 0 To values.Length - 1
                    Dim param = cmd.CreateParameter()
                    param.ParameterName = "@p" & i
                    param.Value = values(i)
                    cmd.Parameters.Add(param)
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' Empties the tables and gives the anonymous user level every permission again, as the
    ' schema does.
    Public Sub Reset()
        Sql("DROP TRIGGER IF EXISTS KeepThree; DELETE FROM ApplicationPhoto; DELETE FROM BookingClientsContacts; DELETE FROM CityDictionary; UPDATE UserLevelPermissions SET Permission = 31")
    End Sub

    ' A browser of its own: its own session cookie, and redirects are not followed.
    Public Function NewBrowser() As HttpClient
        Return New HttpClient(New HttpClientHandler() With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(BaseUrl)}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Server.HasExited Then
            Process.Start("kill", "-TERM " & Server.Id).WaitForExit()
            Server.WaitForExit(30000)
        End If
        If Directory.Exists(DataDir) Then Directory.Delete(DataDir, True)
    End Sub
End Class

<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class

Public Module Http
    <Runtime.CompilerServices.Extension>
    Public Function Body(ByVal client As HttpClient, ByVal url As String) As String
        Dim response = client.GetAsync(url).Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    ' The page answers with a redirect; returns where it points.
    <Runtime.CompilerServices.Extension>
    Public Function RedirectOf(ByVal response As HttpResponseMessage) As String
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Return response.Headers.Location.ToString()
    End Function
End Module
