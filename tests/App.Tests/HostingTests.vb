''' <summary>
''' Checks that the database, the assembly and a resource file, reached through paths above the site
''' folder, each answer 404.
''' </summary>
<Collection("site")>
Public Class HostingTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    <Fact>
    Public Sub TheDatabaseAndTheAssemblyAreNotServed()
        Dim browser = Site.NewBrowser()
        For Each url In {"../App_Data/App.db", "../bin/App.dll", "../obj/PageMarkup.res"}
            Assert.Equal(HttpStatusCode.NotFound, browser.GetAsync(url).Result.StatusCode)
        Next
    End Sub
End Class
