''' <summary>
''' Tests cPrevNextPager on its own, without the site, for 45 records at 20 per page: the first,
''' middle and short last page. It checks the current page, page count, record range, and each
''' button's start and enabled state.
''' </summary>
Public Class PagerTests
    <Fact>
    Public Sub PagerOnFirstMiddleAndShortLastPage()
        Dim first As New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(1, 20, 45)
        Assert.Equal({1, 3, 1, 20, 45}, {first.CurrentPage, first.PageCount, first.FromIndex, first.ToIndex, first.RecordCount})
        Assert.False(first.FirstButton.Enabled)
        Assert.False(first.PrevButton.Enabled)
        Assert.True(first.NextButton.Enabled)
        Assert.Equal(21, first.NextButton.Start)
        Assert.True(first.LastButton.Enabled)
        Assert.Equal(41, first.LastButton.Start)

        Dim middle As New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(21, 20, 45)
        Assert.Equal({2, 3, 21, 40}, {middle.CurrentPage, middle.PageCount, middle.FromIndex, middle.ToIndex})
        Assert.True(middle.FirstButton.Enabled)
        Assert.Equal(1, middle.FirstButton.Start)
        Assert.True(middle.PrevButton.Enabled)
        Assert.Equal(1, middle.PrevButton.Start)
        Assert.True(middle.NextButton.Enabled)
        Assert.Equal(41, middle.NextButton.Start)
        Assert.True(middle.LastButton.Enabled)

        ' Start 41 gives CurrentPage 40 \ 20 + 1 = 3 and ToIndex Min(60, 45) = 45; Previous starts
        ' at 41 - 20 = 21.
        Dim last As New AspNetMaker9_Travel_System_Centralized.cPrevNextPager(41, 20, 45)
        Assert.Equal({3, 3, 41, 45}, {last.CurrentPage, last.PageCount, last.FromIndex, last.ToIndex})
        Assert.True(last.PrevButton.Enabled)
        Assert.Equal(21, last.PrevButton.Start)
        Assert.False(last.NextButton.Enabled)
        Assert.False(last.LastButton.Enabled)
    End Sub
End Class
