''' <summary>
''' Schedules B to E, DDQs and the printable lists, run from their menus and toolbar buttons as a
''' user runs them: list page, go-to lists with Go, detail page with its other periods, page links.
''' </summary>
Public Class SectionATests
    Inherits PageWindowTest

    <Theory>
    <InlineData("B")>
    <InlineData("C")>
    <InlineData("D")>
    <InlineData("E")>
    Public Sub ScheduleFromItsMenuListsItsEntriesAndGoShowsOneWithItsOtherPeriods(ByVal x As String)
        ' The letter's position in "BCDE" picks the menu item; for example, "D" gives index 2,
        ' which is MvatScheduleD.
        Dim item As ToolStripItem = {main.MvatScheduleB, main.MvatScheduleC, main.MvatScheduleD, main.MvatScheduleE}("BCDE".IndexOf(x))
        ' For each PID, only the row with the highest GID among that PID's rows is kept. The
        ' result is one current version per entry, in PID order, which is the list the page should
        ' show.
        Dim rows As DataTable = Query("SELECT ID, PID, Heading FROM Schedule m WHERE ScheduleType='" & x & "' AND Individual=0 AND GID=(SELECT max(GID) FROM Schedule b WHERE b.PID=m.PID) ORDER BY PID")
        item.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/Schedule" & x & "Home.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.All(rows.Rows.Cast(Of DataRow)(), Sub(r) Assert.Contains(CStr(r("Heading")), Shown(page)))
        ' The first go-to list holds exactly one item per current entry.
        Assert.Equal(rows.Rows.Count, page.cbo1.Items.Count)

        ' The last entry is an amended one: Go shows it, and its earlier period links to the original.
        Dim last As DataRow = rows.Rows(rows.Rows.Count - 1)
        GoTo_(page, rows.Rows.Count - 1)
        Assert.EndsWith("/html/" & CStr(last("ID")) & "Schedule-" & x & ".html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains(CStr(last("Heading")), Shown(page))
        Assert.Contains("Other Details", Shown(page))
        ' The other row with the same PID is the earlier version. Rows(0) fails the test if no
        ' such row exists.
        Dim original As DataRow = Query("SELECT ID, Heading FROM Schedule WHERE PID=" & CStr(last("PID")) & " AND ID<>" & CStr(last("ID"))).Rows(0)
        ' Every link except the one to the earlier period starts with "Show ", so exactly one
        ' caption must remain.
        Follow(page, Links(page).Select(Function(b) b.Text).Single(Function(t) Not t.StartsWith("Show ")))
        Assert.EndsWith("/html/" & CStr(original("ID")) & "Schedule-" & x & ".html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains(CStr(original("Heading")), Shown(page))

        ' With one entry per page, page N shows row N-1. The footer then reads "Page 2 of"
        ' followed by the entry count.
        MdlMain.glPageSize = 1
        item.PerformClick()
        Pump()
        Follow(page, "2")
        Assert.Contains("Page 2 of " & rows.Rows.Count, Shown(page))
        Assert.Contains(CStr(rows.Rows(1)("Heading")), Shown(page))
    End Sub

    <Fact>
    Public Sub ScheduleAGoShowsAnAmendedEntryWithItsEarlierPeriodAndForwardReturns()
        main.MvatScheduleA.PerformClick()
        Pump()
        GoTo_(page, 0)
        ' Index 0 is the amended entry 2, and its earlier-period link leads to entry 1.
        Assert.EndsWith("/html/2Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Equal(main.ProgressBar1.Maximum, main.ProgressBar1.Value) ' the browser reports -1 once complete
        Assert.Contains("Other Details", Shown(page))
        Follow(page, Links(page).Select(Function(b) b.Text).Single(Function(t) Not t.StartsWith("Show ")))
        Assert.EndsWith("/html/1Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Agricultural implements worked by hand or by animal.", Shown(page))

        ' Back and then Forward retrace the followed link. Forward ends disabled because entry 1
        ' is the last page in the history.
        page.btnBack.PerformClick()
        Pump()
        Assert.EndsWith("/html/2Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)
        page.btnforword.PerformClick()
        Pump()
        Assert.EndsWith("/html/1Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.False(page.btnforword.Enabled)
    End Sub

    <Fact>
    Public Sub DDQsFromMenuAndToolbarListTheOrdersAndGoShowsAReviewWithItsEarlierOrder()
        main.ToolDDQs.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/DDQHome.html", page.WebBrowser.Url.AbsoluteUri)
        main.DDQs.PerformClick()
        Pump()
        Assert.Contains("Rate of tax on printed books", Shown(page))
        Assert.Contains("Rate of tax on cotton fabrics (review)", Shown(page))
        ' The browser joins displayed lines with CrLf, so this checks that no line ends with the
        ' bare title. The unreviewed order appears only as its review.
        Assert.DoesNotContain("Rate of tax on cotton fabrics" & vbCrLf, Shown(page))
        ' Only two orders are listed because the review stands in for the order it replaces.
        Assert.Equal(2, page.cbo1.Items.Count)
        Assert.Equal("Rate of tax on cotton fabrics (review)", page.cbo2.GetItemText(page.cbo2.Items(1)))

        GoTo_(page, 1)
        Assert.EndsWith("/html/3DDQs.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("The earlier order is confirmed.", Shown(page))
        Assert.Contains(" - Till Date", Shown(page))
        ' Both the "Show " links and the link to entry C-1 are excluded, which leaves only the
        ' link to the earlier order.
        Follow(page, Links(page).Select(Function(b) b.Text).Single(Function(t) Not t.StartsWith("Show ") AndAlso Not t.StartsWith("C-1")))
        Assert.EndsWith("/html/2DDQs.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Cotton fabrics fall in entry C-1 at 4 per cent.", Shown(page))
        ' The schedule link in the earlier order leads to Schedule C entry 8.
        Follow(page, "C-1-Cotton fabrics")
        Assert.EndsWith("/html/8Schedule-C.html", page.WebBrowser.Url.AbsoluteUri)

        MdlMain.glPageSize = 1
        main.DDQs.PerformClick()
        Pump()
        Follow(page, "2")
        Assert.Contains("Page 2 of 2", Shown(page))
    End Sub

    <Fact>
    Public Sub PrintableListsFromToolbarAndMenuListTheListsAndGoShowsOne()
        Dim rows As DataTable = Query("SELECT ShortNo, Heading FROM List ORDER BY PID")
        main.Lists.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/PrintableListHome.html", page.WebBrowser.Url.AbsoluteUri)
        ' The page size is set after the home page has loaded but before the list is built from
        ' the toolbar, so the list splits into one entry per page.
        MdlMain.glPageSize = 1
        main.ToolLists.PerformClick()
        Pump()
        Assert.Contains(CStr(rows.Rows(0)("Heading")), Shown(page))
        Follow(page, "2")
        Assert.Contains("Page 2 of 2", Shown(page))
        Assert.Contains(CStr(rows.Rows(1)("Heading")), Shown(page))
        ' The go-to list must hold the short numbers in the same PID order as the query.
        Assert.Equal(rows.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ShortNo"))), page.cbo1.Items.Cast(Of Object)().Select(Function(o) page.cbo1.GetItemText(o)))

        GoTo_(page, 1)
        Assert.EndsWith("/html/2PrintableList.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("2. Sample Bicycle Works.", Shown(page))
    End Sub

    ''' <summary>Chooses an entry in the second go-to list, checks the first follows it, and clicks Go.</summary>
    Private Shared Sub GoTo_(ByVal page As frmhtml, ByVal index As Integer)
        page.cbo2.SelectedIndex = index
        ' Choosing in the second list must move the first list to the same index before Go is
        ' pressed.
        Assert.Equal(index, page.cbo1.SelectedIndex)
        page.btnGo.PerformClick()
        ' Go only starts the navigation, and it completes during Pump.
        Pump()
    End Sub

End Class
