''' <summary>
''' Drives the client list through Browser, which keeps one session across its requests, and checks
''' the returned HTML against the Client table queried directly. The session is the shared state
''' under test: a RecPerPage, start or order request changes what later requests without parameters
''' show, so the order of requests within each test matters. Expected record ranges come from Total,
''' and row order is read from the mailto links RenderRow writes.
''' </summary>
Public Class ClientlistTests

    Private ReadOnly Browser As New Site()

    ''' <summary>
    ''' Read once for the class; the empty-table test puts its rows back in Finally so this count
    ''' stays right for the other tests.
    ''' </summary>
    Private Shared ReadOnly Total As Integer = CInt(Site.Sql("SELECT COUNT(*) FROM Client"))

    ''' <summary>The clients' mail addresses in the order the list shows them.</summary>
    Private Shared Function Mails(ByVal html As String) As String()
        ' One capture per client with a mail; an empty ClientMail gets no href, so such a row
        ' would be missing from this array.
        Return Regex.Matches(html, "href=""mailto:([^""]+)""").Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Private Shared Function Records(ByVal first As Integer, ByVal last As Integer) As String
        ' Built from the phrases Record, To and Of; for example, start 3 with page size 2 of 7
        ' clients gives Records&nbsp;3&nbsp;to&nbsp;4&nbsp;of&nbsp;7.
        Return "Records&nbsp;" & first & "&nbsp;to&nbsp;" & last & "&nbsp;of&nbsp;" & Total
    End Function

    <Fact>
    Public Sub ListShowsTheClientsUnderTheMasterPage()
        Dim html As String = Browser.GetPage("/Admin/Clientlist.aspx")
        Assert.Equal(Site.Sql("SELECT ClientMail FROM Client ORDER BY ClientID").Split(vbLf), Mails(html))
        Assert.Contains(Records(1, Total), html)
        Assert.Contains("<ul class=""ewMenu"">", html)
        ' The page script from the site's string resource, around the line the page class writes.
        Assert.Contains("var Client_list = new ew_Page(""Client_list"");", html)
        Assert.Contains("Client_list.ValidateRequired = true; // uses JavaScript validation" & vbCrLf & "//-->" & vbLf & "</script>", html)
    End Sub

    <Fact>
    Public Sub StartAndPagenoPickThePageAndTheEndsDisableTheirButtons()
        ' RecPerPage stores a page size of 2 in the session and resets start to 1, so the later
        ' requests here page by 2 without asking.
        Dim html As String = Browser.GetPage("/Admin/Clientlist.aspx?RecPerPage=2")
        Assert.Contains(Records(1, 2), html)
        Assert.Contains("firstdisab.gif", html)
        Assert.Contains("prevdisab.gif", html)
        Assert.Contains("href=""Clientlist.aspx?start=3""><img src=""aspximages/next.gif""", html)

        html = Browser.GetPage("/Admin/Clientlist.aspx?start=3")
        Assert.Contains(Records(3, 4), html)
        Assert.Contains("href=""Clientlist.aspx?start=1""><img src=""aspximages/prev.gif""", html)
        Assert.Contains("href=""Clientlist.aspx?start=5""><img src=""aspximages/next.gif""", html)

        ' Start of the last page of 2; with 7 clients, (6 \ 2) * 2 + 1 = 7, and pageno (7 + 1) \ 2
        ' = 4 gives (4 - 1) * 2 + 1 = 7 as well.
        Dim lastStart As Integer = ((Total - 1) \ 2) * 2 + 1
        html = Browser.GetPage("/Admin/Clientlist.aspx?pageno=" & (Total + 1) \ 2)
        Assert.Contains(Records(lastStart, Total), html)
        Assert.Contains("nextdisab.gif", html)
        Assert.Contains("lastdisab.gif", html)

        ' Out of range: brought back to the last page; the session keeps the page.
        Assert.Contains(Records(lastStart, Total), Browser.GetPage("/Admin/Clientlist.aspx?start=999"))
        ' With no start or pageno, SetUpStartRec takes the start the previous request stored, here
        ' lastStart.
        Assert.Contains(Records(lastStart, Total), Browser.GetPage("/Admin/Clientlist.aspx"))
    End Sub

    <Fact>
    Public Sub PageSizeIsKeptInTheSessionAndZeroShowsAllRecords()
        Browser.GetPage("/Admin/Clientlist.aspx?RecPerPage=2")
        Assert.Equal(2, Mails(Browser.GetPage("/Admin/Clientlist.aspx")).Length)
        ' A page size of 0 is stored like any other and replaces the 2 kept in the session.
        Dim html As String = Browser.GetPage("/Admin/Clientlist.aspx?RecPerPage=0")
        Assert.Equal(Total, Mails(html).Length)
        Assert.Contains(Records(1, Total), html)
    End Sub

    <Fact>
    Public Sub OrderSortsOnTheColumnAndAskedAgainTurnsRound()
        Dim ascending As String() = Site.Sql("SELECT ClientMail FROM Client ORDER BY ClientName").Split(vbLf)
        ' The session holds no sort yet, so this gives ClientName ASC; the same order again finds
        ' ClientName ASC stored and gives DESC.
        Dim html As String = Browser.GetPage("/Admin/Clientlist.aspx?order=ClientName")
        Assert.Equal(ascending, Mails(html))
        Assert.Contains("<td>Client Name</td><td style=""width: 10px;""><img src=""aspximages/sortup.gif""", html)

        html = Browser.GetPage("/Admin/Clientlist.aspx?order=ClientName")
        Assert.Equal(ascending.Reverse(), Mails(html))
        Assert.Contains("sortdown.gif", html)
        ' Without an order parameter, the DESC kept in the session still applies.
        Assert.Equal(ascending.Reverse(), Mails(Browser.GetPage("/Admin/Clientlist.aspx")))
    End Sub

    <Fact>
    Public Sub PrinterFriendlyViewShowsAllRecordsWithoutPagerScriptsOrMenu()
        Dim html As String = Browser.GetPage("/Admin/Clientlist.aspx?RecPerPage=2")
        ' The print link is added only while no export is asked for, so it shows here and not on
        ' the print view.
        Assert.Contains("href=""Clientlist.aspx?export=print""", html)
        html = Browser.GetPage("/Admin/Clientlist.aspx?export=print")
        Assert.Equal(Total, Mails(html).Length)
        Assert.DoesNotContain("ewpagerform", html)
        Assert.DoesNotContain("<script", html)
        Assert.DoesNotContain("ewMenu", html)
        Assert.DoesNotContain("Printer Friendly", html)
    End Sub

    <Fact>
    Public Sub EmptyTableSaysThereIsNoRecord()
        ' Keeps a copy before emptying the table so that Finally can restore the rows even when an
        ' assertion fails.
        Site.Sql("CREATE TABLE ClientSaved AS SELECT * FROM Client; DELETE FROM Client;")
        Try
            Dim html As String = Browser.GetPage("/Admin/Clientlist.aspx")
            Assert.Contains("No records found", html)
            Assert.DoesNotContain("<thead>", html)
        Finally
            Site.Sql("INSERT INTO Client SELECT * FROM ClientSaved; DROP TABLE ClientSaved;")
        End Try
    End Sub

End Class
