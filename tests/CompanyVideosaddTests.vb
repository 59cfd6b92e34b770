''' <summary>
''' Tests the admin page that adds CompanyVideos rows by driving it over HTTP with a Site client and
''' checking the database directly through Site.Sql. Post builds the add form with fixed company,
''' type and language ids and a caller-chosen URL and sort. One test checks the form's lookup
''' options, one checks that valid posts store rows exactly as entered, and one checks that invalid
''' posts are refused. The valid-post test tags its rows with a unique URL and deletes them in
''' Finally. The refusal test compares row counts taken before and after.
''' </summary>
Public Class CompanyVideosaddTests

    ''' <summary>
    ''' xUnit creates a new class instance per test, so each test gets its own Site and its own
    ''' cookie session.
    ''' </summary>
    Private ReadOnly Browser As New Site()

    Private Shared Function Count() As Integer
        Return CInt(Site.Sql("SELECT COUNT(*) FROM CompanyVideos"))
    End Function

    Private Function Post(ByVal url As String, ByVal sort As String, Optional ByVal show As Boolean = False) As HttpResponseMessage
        Dim fields As New Dictionary(Of String, String) From {
            {"a_add", "A"}, {"x_CompanyID", "2"}, {"x_TypeID", "1"}, {"x_LanguageID", "3"}, {"x_VideoURL", url}, {"x_Sort", sort}}
        ' The field is left out entirely when show is False, which is how the second row in the
        ' valid-post test gets Show 0.
        If show Then fields.Add("x_Show", "1")
        Return Browser.PostForm("/Admin/CompanyVideosadd.aspx", fields)
    End Function

    <Fact>
    Public Sub FormListsTheLookupRowsAsOptions()
        Dim html As String = Browser.GetPage("/Admin/CompanyVideosadd.aspx")
        For Each lookup As String In {"CompanyID, CompanyName FROM Company", "TypeID, TypeName FROM VideoType", "LanguageID, LanguageName FROM Language"}
            ' Each output line is "id|name", so cells(0) is the option value and cells(1) its
            ' text.
            For Each row As String In Site.Sql("SELECT " & lookup).Split(vbLf)
                Dim cells As String() = row.Split("|"c)
                Assert.Matches("<option value=""" & cells(0) & """>\s*" & cells(1) & "\s*</option>", html)
            Next
        Next
        Assert.Contains("var CompanyVideos_add = new ew_Page(""CompanyVideos_add"");", html)
        Assert.Contains("<form name=""fCompanyVideosadd""", html)
    End Sub

    <Fact>
    Public Sub ValidPostsAddTheRowsAsEnteredAndSaySoOnce()
        ' The unique URL lets the WHERE clauses match only this test's rows.
        Dim url As String = "https://test.example.com/" & Guid.NewGuid().ToString("N") & ".mp4"
        Try
            Dim response As HttpResponseMessage = Post(url, "7", show:=True)
            Assert.Equal(HttpStatusCode.OK, response.StatusCode)
            Assert.Contains("<p class=""ewMessage"">Add succeeded</p>", response.Content.ReadAsStringAsync().Result)
            ' A fresh GET shows no message, so the success message appears only once.
            Assert.DoesNotContain("ewMessage", Browser.GetPage("/Admin/CompanyVideosadd.aspx"))
            Post(url, "-3")
            ' ORDER BY VideoID puts the rows in insertion order: sort 7 with Show 1, then sort -3
            ' with Show 0.
            Assert.Equal("2|1|3|" & url & "|7|1" & vbLf & "2|1|3|" & url & "|-3|0",
                         Site.Sql("SELECT CompanyID, TypeID, LanguageID, VideoURL, Sort, Show FROM CompanyVideos WHERE VideoURL = '" & url & "' ORDER BY VideoID"))
        Finally
            Site.Sql("DELETE FROM CompanyVideos WHERE VideoURL = '" & url & "'")
        End Try
    End Sub

    <Fact>
    Public Sub EmptyRequiredFieldAndNonIntegerSortAreRefusedAndAddNothing()
        Dim before As Integer = Count()
        Dim html As String = Post("", "5").Content.ReadAsStringAsync().Result
        Assert.Contains("<p class=""ewMessage"">Please enter required field - Video URL</p>", html)
        ' The refused form still shows the posted language id 3 as selected.
        Assert.Matches("<option value=""3"" selected=""selected"">\s*German", html)

        html = Post("https://test.example.com/abc.mp4", "abc").Content.ReadAsStringAsync().Result
        Assert.Contains("<p class=""ewMessage"">Incorrect integer - Sort</p>", html)
        ' The rejected sort text is written back into its input box.
        Assert.Contains("id=""x_Sort"" size=""30"" value=""abc""", html)
        Assert.Equal(before, Count())
    End Sub

End Class
