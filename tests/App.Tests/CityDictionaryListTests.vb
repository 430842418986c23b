''' <summary>
''' Tests the CityDictionary list page with seeded rows named City01 upward. The tests check paging
''' at 20 rows per page, and that the page position, page size and sort are kept in the session.
''' They also check sorting both ways, the empty-table message, and refusal without list permission.
''' In print mode every row is listed, without the pager or scripts.
''' </summary>
<Collection("site")>
Public Class CityDictionaryListTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
        site.Reset()
    End Sub

    ' Rows City01 ... CityNN, in key order.
    Private Sub AddRows(ByVal count As Integer)
        For id As Integer = 1 To count
            ' Zero-padded names make text order match key order, so a sort by name can be checked
            ' against key order.
            Site.Sql("INSERT INTO CityDictionary (CityID, LanguageID, Name, Summary, Details, UserID_Add, Date_Add) VALUES (@p0, 1, @p1, 'summary', 'details', 1, '2024-05-06 00:00:00')", id, "City" & id.ToString("00"))
        Next
    End Sub

    ' The names of the listed rows, in the order shown.
    Private Shared Function Shown(ByVal html As String) As String()
        ' Only a name that fills a whole div counts, so names inside links or other markup are not
        ' picked up.
        Return Regex.Matches(html, "<div>(City\d\d)</div>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Private Shared Function Cities(ByVal first As Integer, ByVal last As Integer) As String()
        Return Enumerable.Range(first, last - first + 1).Select(Function(i) "City" & i.ToString("00")).ToArray()
    End Function

    <Fact>
    Public Sub ListsAFewRowsOnOnePage()
        AddRows(3)
        Dim html = Site.NewBrowser().Body("CityDictionarylist.aspx")
        Assert.Equal(Cities(1, 3), Shown(html))
        Assert.Contains("Records&nbsp;1&nbsp;to&nbsp;3&nbsp;of&nbsp;3", html)
        Assert.Contains("<div>2024/05/06</div>", html)
        Assert.Contains("href=""CityDictionaryview.aspx?CityID=2&amp;LanguageID=1""", html)
    End Sub

    <Fact>
    Public Sub MovesBetweenPages()
        AddRows(45)
        Dim browser = Site.NewBrowser()
        Assert.Equal(Cities(1, 20), Shown(browser.Body("CityDictionarylist.aspx")))
        ' start=41 is the last page, holding only records 41 to 45; Next and Last show their
        ' disabled images, and Previous goes to 21.
        Dim last = browser.Body("CityDictionarylist.aspx?start=41")
        Assert.Equal(Cities(41, 45), Shown(last))
        Assert.Contains("nextdisab.gif", last)
        Assert.Contains("lastdisab.gif", last)
        Assert.Contains("href=""CityDictionarylist.aspx?start=21""", last)
        Assert.Equal(Cities(21, 40), Shown(browser.Body("CityDictionarylist.aspx?pageno=2")))
        ' Without parameters the page returns to the position kept in the session, here page 2
        ' from pageno=2.
        Assert.Equal(Cities(21, 40), Shown(browser.Body("CityDictionarylist.aspx")))
    End Sub

    <Fact>
    Public Sub ThePageSizeStaysForTheSession()
        AddRows(45)
        Dim browser = Site.NewBrowser()
        browser.Body("CityDictionarylist.aspx?start=21")
        ' A page size of 50 shows all 45 rows from the first, though the session was at start 21.
        Assert.Equal(Cities(1, 45), Shown(browser.Body("CityDictionarylist.aspx?RecPerPage=50")))
        Dim again = browser.Body("CityDictionarylist.aspx")
        Assert.Equal(Cities(1, 45), Shown(again))
        Assert.Contains("<option value=""50"" selected=""selected"">", again)
    End Sub

    <Fact>
    Public Sub SortsByAColumnBothWays()
        AddRows(3)
        Dim browser = Site.NewBrowser()
        Dim descending = browser.Body("CityDictionarylist.aspx?order=zName&ordertype=DESC")
        Assert.Equal({"City03", "City02", "City01"}, Shown(descending))
        Assert.Contains("sortdown.gif", descending)
        ' The sort link for the descending column asks for ascending next.
        Assert.Contains("ew_Sort(event,'CityDictionarylist.aspx?order=zName&ordertype=ASC',1);", descending)
        ' The sort is kept in the session, so a plain request stays descending.
        Assert.Equal({"City03", "City02", "City01"}, Shown(browser.Body("CityDictionarylist.aspx")))
        Assert.Equal(Cities(1, 3), Shown(browser.Body("CityDictionarylist.aspx?order=zName&ordertype=ASC")))
        ' Summary has no sort link.
        Assert.DoesNotContain("ew_Sort(event,'CityDictionarylist.aspx?order=Summary", descending)
    End Sub

    <Fact>
    Public Sub AnEmptyTableSaysNoRecord()
        Dim html = Site.NewBrowser().Body("CityDictionarylist.aspx")
        Assert.Contains("No records found", html)
        Assert.Empty(Shown(html))
    End Sub

    <Fact>
    Public Sub WithoutListPermissionTheListSaysNoPermission()
        AddRows(3)
        ' Clears only the AllowList bit for this table.
        Site.Sql("UPDATE UserLevelPermissions SET Permission = Permission & ~@p0 WHERE TableName = 'CityDictionary'", AspNetMaker9_Travel_System_Centralized.cAdvancedSecurity.AllowList)
        Dim html = Site.NewBrowser().Body("CityDictionarylist.aspx")
        Assert.Contains("You do not have permission to access this page", html)
        Assert.Empty(Shown(html))
    End Sub

    <Fact>
    Public Sub PrintingShowsEveryRowAndNoPager()
        AddRows(45)
        Dim html = Site.NewBrowser().Body("CityDictionarylist.aspx?export=print")
        Assert.Equal(Cities(1, 45), Shown(html))
        Assert.DoesNotContain("ewPager", html)
        Assert.DoesNotContain("<script", html)
    End Sub
End Class
