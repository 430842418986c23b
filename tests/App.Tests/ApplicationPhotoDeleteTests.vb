''' <summary>
''' Tests the ApplicationPhoto delete page against three seeded rows with IDs 1 to 3, whose names
''' end in their ID. The tests check that a GET lists only the chosen rows, with a hidden key_m for
''' each and the Delete button. A post deletes exactly those rows and redirects to the list, and an
''' unknown key redirects without deleting. When the database refuses one of the deletes, no row is
''' removed and the error shows above the rows.
''' </summary>
<Collection("site")>
Public Class ApplicationPhotoDeleteTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
        site.Reset()
        For id As Integer = 1 To 3
            ' @p0 is used twice, so each row's Sort equals its ID.
            site.Sql("INSERT INTO ApplicationPhoto (ID, ApplicationID, Name_AR, Name_EN, Sort, Show) VALUES (@p0, 9, @p1, @p2, @p0, 1)", id, "Arabic" & id, "English" & id)
        Next
    End Sub

    Private Function Names() As Object
        ' Returns the English names joined by commas in ID order, for example
        ' "English1,English2,English3".
        Return Site.Sql("SELECT group_concat(Name_EN) FROM (SELECT Name_EN FROM ApplicationPhoto ORDER BY ID)")
    End Function

    ' Posts the delete form with these keys.
    Private Shared Function PostDelete(ByVal browser As HttpClient, ByVal ParamArray keys() As String) As HttpResponseMessage
        ' The form repeats key_m once for each key and adds a_delete=D, which the page takes as
        ' the confirmed delete.
        Dim fields = keys.Select(Function(key) New KeyValuePair(Of String, String)("key_m", key)).Append(New KeyValuePair(Of String, String)("a_delete", "D"))
        Return browser.PostAsync("ApplicationPhotodelete.aspx", New FormUrlEncodedContent(fields)).Result
    End Function

    <Fact>
    Public Sub ShowsTheSelectedRowsWithTheirKeysAndTheDeleteButton()
        Dim html = Site.NewBrowser().Body("ApplicationPhotodelete.aspx?key_m=1&key_m=3")
        Assert.Contains("English1", html)
        Assert.Contains("Arabic3", html)
        Assert.DoesNotContain("English2", html)
        Assert.Contains("<input type=""hidden"" name=""key_m"" id=""key_m"" value=""1"" />", html)
        Assert.Contains("<input type=""hidden"" name=""key_m"" id=""key_m"" value=""3"" />", html)
        Assert.Contains("<input type=""submit"" name=""Action"" id=""Action"" value=""Delete"" />", html)
    End Sub

    <Fact>
    Public Sub PostingTheKeysDeletesExactlyThoseRows()
        Dim response = PostDelete(Site.NewBrowser(), "1", "3")
        Assert.EndsWith("/Admin/ApplicationPhotolist.aspx", response.RedirectOf())
        Assert.Equal("English2", Names())
    End Sub

    <Fact>
    Public Sub AKeyWithNoRowGoesToTheListAndDeletesNothing()
        Dim browser = Site.NewBrowser()
        Assert.EndsWith("/Admin/ApplicationPhotolist.aspx", browser.GetAsync("ApplicationPhotodelete.aspx?key_m=99").Result.RedirectOf())
        Assert.EndsWith("/Admin/ApplicationPhotolist.aspx", PostDelete(browser, "99").RedirectOf())
        Assert.Equal("English1,English2,English3", Names())
    End Sub

    <Fact>
    Public Sub ADatabaseErrorDeletesNoneAndShowsTheMessageAboveTheRows()
        ' The trigger aborts any delete of row 3; because row 1 also survives, the page must
        ' delete the chosen rows all or nothing.
        Site.Sql("CREATE TRIGGER KeepThree BEFORE DELETE ON ApplicationPhoto WHEN OLD.ID = 3 BEGIN SELECT RAISE(ABORT, 'row 3 is kept'); END")
        Dim response = PostDelete(Site.NewBrowser(), "1", "3")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Dim html = response.Content.ReadAsStringAsync().Result
        ' The message must appear at or after the start of the page, and before the first row's
        ' name.
        Assert.InRange(html.IndexOf("row 3 is kept"), 0, html.IndexOf("English1"))
        Assert.Contains("English3", html)
        Assert.Equal("English1,English2,English3", Names())
    End Sub
End Class
