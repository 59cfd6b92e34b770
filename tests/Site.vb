' The tests change the database while a test runs, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The started site (SITE_URL) and its database file (SITE_DB), as test.sh hands them on.</summary>
Public Class Site

    Public Shared ReadOnly Url As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")

    Public Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("SITE_DB"), "../src/App_Data/Travel.db")

    ''' <summary>A client of its own, so that each test starts with a session of its own.</summary>
    Public ReadOnly Http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})

    Public Function GetPage(ByVal path As String) As String
        Dim response As HttpResponseMessage = Http.GetAsync(Url & path).Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Return response.Content.ReadAsStringAsync().Result
    End Function

    Public Function PostForm(ByVal path As String, ByVal fields As Dictionary(Of String, String)) As HttpResponseMessage
        Return Http.PostAsync(Url & path, New FormUrlEncodedContent(fields)).Result
    End Function

    ''' <summary>Runs SQL on the site's database with the sqlite3 command; its output, a line a row.</summary>
    Public Shared Function Sql(ByVal statement As String) As String
        Dim start As New ProcessStartInfo("sqlite3") With {.RedirectStandardOutput = True}
        start.ArgumentList.Add(Db)
        start.ArgumentList.Add(statement)
        Using p As Process = Process.Start(start)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
            Return output.Trim()
        End Using
    End Function

End Class
