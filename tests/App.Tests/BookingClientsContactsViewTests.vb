''' <summary>
''' Tests the BookingClientsContacts view page with two seeded rows, keys 11 and 12. The tests check
''' that the view shows only the keyed row, with its fields, checkbox and edit link, and that an
''' unknown key redirects to the list. They check that print mode drops every link and script, and
''' that removing the edit permission removes only the edit link.
''' </summary>
<Collection("site")>
Public Class BookingClientsContactsViewTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
        site.Reset()
        Dim insert = "INSERT INTO BookingClientsContacts (BookingClientID, BookingID, ApplicationID, CompanyID, ClientName, ClientPhone, CliendAddress, CreateDate, IsActive) VALUES (@p0, @p1, 3, 4, @p2, @p3, @p4, @p5, @p6)"
        ' The create date has a time, yet the page must show the date alone as 2024/03/15, even
        ' under the fixture's dot-separated locale.
        site.Sql(insert, 11, 501, "Amira Client", "0100-111", "Nile Street 5", "2024-03-15 08:30:00", 1)
        site.Sql(insert, 12, 502, "Omar Other", "0100-222", "Sea Road 9", "2023-07-01 00:00:00", 0)
    End Sub

    <Fact>
    Public Sub ShowsTheRowOfTheKey()
        Dim html = Site.NewBrowser().Body("BookingClientsContactsview.aspx?BookingClientID=11")
        For Each value In {"501", "Amira Client", "0100-111", "Nile Street 5", "2024/03/15"}
            Assert.Contains("<div>" & value & "</div>", html)
        Next
        Assert.DoesNotContain("Omar Other", html)
        ' IsActive 1 renders as a checked checkbox; row 12 has 0.
        Assert.Contains("<input type=""checkbox"" value=""1"" checked", html)
        Assert.Contains("href=""BookingClientsContactsedit.aspx?BookingClientID=11""", html)
    End Sub

    <Fact>
    Public Sub AKeyWithNoRowGoesToTheList()
        Dim response = Site.NewBrowser().GetAsync("BookingClientsContactsview.aspx?BookingClientID=99").Result
        Assert.EndsWith("/Admin/BookingClientsContactslist.aspx", response.RedirectOf())
    End Sub

    <Fact>
    Public Sub PrintingLeavesOutTheLinksAndTheScript()
        Dim browser = Site.NewBrowser()
        Dim screen = browser.Body("BookingClientsContactsview.aspx?BookingClientID=12")
        Assert.Contains("BookingClientsContacts_view.ValidateRequired", screen)
        Assert.Contains("export=print", screen)
        Dim print = browser.Body("BookingClientsContactsview.aspx?export=print&BookingClientID=12")
        Assert.Contains("Omar Other", print)
        Assert.DoesNotContain("<script", print)
        Assert.DoesNotContain("<a ", print)
    End Sub

    <Fact>
    Public Sub WithoutEditPermissionTheEditLinkIsGone()
        ' Clears only the AllowEdit bit from the table's permission mask, so the list, add and
        ' delete links must stay.
        Site.Sql("UPDATE UserLevelPermissions SET Permission = Permission & ~@p0 WHERE TableName = 'BookingClientsContacts'", AspNetMaker9_Travel_System_Centralized.cAdvancedSecurity.AllowEdit)
        Dim html = Site.NewBrowser().Body("BookingClientsContactsview.aspx?BookingClientID=11")
        Assert.DoesNotContain("BookingClientsContactsedit.aspx", html)
        Assert.Contains("href=""BookingClientsContactslist.aspx""", html)
        Assert.Contains("href=""BookingClientsContactsadd.aspx""", html)
        Assert.Contains("href=""BookingClientsContactsdelete.aspx?BookingClientID=11""", html)
    End Sub
End Class
