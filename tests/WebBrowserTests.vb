''' <summary>The page window: a section's pages shown in frmhtml, their links followed, Back.</summary>
Public Class WebBrowserTests

    <Fact>
    Public Sub ScheduleAFromTheMenuShowsItsListWithTheGoToListsFilled()
        Dim main As frmMainMDI = OpenMain()
        Dim page As frmhtml = My.MyProject.Forms.frmhtml
        Try
            ' Clicking the Schedule A menu item loads the schedule's home page into the default
            ' frmhtml instance, and Pump lets that load finish before the asserts.
            main.MvatScheduleA.PerformClick()
            Pump()
            Assert.EndsWith("/HTML/ScheduleAHome.html", page.WebBrowser.Url.AbsoluteUri)
            Assert.Contains("LIST OF GOODS FOR WHICH THE RATE OF TAX IS NIL%", Shown(page))
            ' The doubled quotes are VB's escape, so the expected text is SCHEDULE " A ".
            Assert.Contains("SCHEDULE "" A """, Shown(page))
            Assert.Equal(3, page.cbo1.Items.Count)
            Assert.Equal(3, page.cbo2.Items.Count)
        Finally
            page.Close()
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub ListPagesAndEntriesAreFollowedByTheirLinksAndBackReturns()
        Dim main As frmMainMDI = OpenMain()
        Dim page As frmhtml = My.MyProject.Forms.frmhtml
        Dim size As Integer = MdlMain.glPageSize
        ' With one entry per page, Schedule A's list splits into three pages, which the "Page 2 of
        ' 3" checks below rely on.
        MdlMain.glPageSize = 1
        Try
            main.MvatScheduleA.PerformClick()
            Pump()
            Assert.Contains("Agricultural implements worked by hand or animal", Shown(page))
            Follow(page, "2")
            Assert.Contains("Page 2 of 3", Shown(page))
            Assert.Contains("Books and periodicals", Shown(page))
            ' The first page's entry must be gone, so page 2 replaced the list rather than adding
            ' to it.
            Assert.DoesNotContain("Agricultural", Shown(page))

            Follow(page, "Books and periodicals")
            Assert.EndsWith("/html/3Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)
            Assert.Contains("Printed books and periodicals.", Shown(page))

            page.btnBack.PerformClick()
            Pump()
            Assert.EndsWith("/HTML/ScheduleAHome.html", page.WebBrowser.Url.AbsoluteUri)
            ' Back returns to the home page at the page last shown, page 2, not the first page.
            Assert.Contains("Page 2 of 3", Shown(page))
        Finally
            ' Restoring the saved size here keeps later tests on the original page size even when
            ' an assert fails.
            MdlMain.glPageSize = size
            page.Close()
            main.Hide()
        End Try
    End Sub

End Class
