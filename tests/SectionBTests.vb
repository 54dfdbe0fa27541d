''' <summary>Acts, Rules, the alphabetical index and Notifications, run from their menus as a user runs them.</summary>
Public Class SectionBTests
    Inherits PageWindowTest

    ''' <summary>
    ''' The list must carry the SubHeading of every latest non-individual section. With a page size
    ''' of 2 it has two pages, with Incidence of tax on the second. The amended Definitions page,
    ''' 3Acts, links to the original 2Acts, and Back returns to 3Acts.
    ''' </summary>
    <Fact>
    Public Sub ActsSectionWiseListsEachSectionPagesAndOpensASectionWithItsOtherVersion()
        main.ActsSectionWise.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/ActsHome.html", page.WebBrowser.Url.AbsoluteUri)
        For Each r As DataRow In Latest("Acts").Rows
            Assert.Contains(CStr(r("SubHeading")), Shown(page))
        Next
        ' cbo2 must hold one item per row that Latest returns for Acts.
        Assert.Equal(Latest("Acts").Rows.Count, page.cbo2.Items.Count)

        MdlMain.glPageSize = 2
        main.ActsSectionWise.PerformClick()
        Pump()
        Follow(page, "2")
        Assert.Contains("Page 2 of 2", Shown(page))
        Assert.Contains("Incidence of tax", Shown(page))
        Follow(page, "1")
        Follow(page, "Definitions (as amended)")
        Assert.EndsWith("/html/3Acts.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("includes an agent", Shown(page))
        Follow(page, "2 - Preliminary")
        Assert.EndsWith("/html/2Acts.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Original text of the section.", Shown(page))
        page.btnBack.PerformClick()
        Pump()
        Assert.EndsWith("/html/3Acts.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    ''' <summary>Both alphabetical menus order the page and the go-to lists by heading; the lists stay in step and Go opens the choice.</summary>
    <Fact>
    Public Sub ActsAndRulesAlphabeticalOrderByHeadingAndGoOpensTheChosenEntry()
        ' Rules is opened section-wise first, and the alphabetical menu then replaces that list.
        ' "Periodical returns" must come before "Short title", and go-to index 0, the first
        ' heading, opens 3Rules.
        main.RulesSectionWise.PerformClick()
        Pump()
        main.RulesAlphabetical.PerformClick()
        Pump()
        Dim text As String = Shown(page)
        Assert.True(text.IndexOf("Periodical returns") < text.IndexOf("Short title"))
        page.cbo2.SelectedIndex = 0
        Assert.Equal(0, page.cbo1.SelectedIndex)
        page.btnGo.PerformClick()
        Pump()
        Assert.EndsWith("/html/3Rules.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("within thirty days", Shown(page))

        main.ActsAlphabetical.PerformClick()
        Pump()
        text = Shown(page)
        Assert.True(text.IndexOf("Incidence of tax") < text.IndexOf("Short title"))
        ' In the Acts alphabetical order, the third go-to item is expected to be 1Acts.
        page.cbo2.SelectedIndex = 2
        page.btnGo.PerformClick()
        Pump()
        Assert.EndsWith("/html/1Acts.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    <Fact>
    Public Sub RulesSectionWiseListsEachRulePagesAndOpensARuleThenBack()
        ' A page size of 2 splits the rules over two pages. The text of page 2 and page 1 is
        ' joined so that every latest rule's SubHeading can be found on one page or the other.
        MdlMain.glPageSize = 2
        main.RulesSectionWise.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/RulesHome.html", page.WebBrowser.Url.AbsoluteUri)
        Follow(page, "2")
        Dim shownRows As String = Shown(page)
        Follow(page, "1")
        shownRows &= Shown(page)
        For Each r As DataRow In Latest("Rules").Rows
            Assert.Contains(CStr(r("SubHeading")), shownRows)
        Next
        Follow(page, "Application for registration (as amended)")
        Assert.EndsWith("/html/3Rules.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("2 - Registration", Shown(page))
        ' The rule was opened from the list, so Back must return to RulesHome.html.
        page.btnBack.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/RulesHome.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    ''' <summary>A letter link is routed by WebBrowser_Navigated to that letter's page; its notification link opens the notification.</summary>
    <Fact>
    Public Sub AlphabeticalIndexLetterLinkShowsThatLetterAndLeadsToTheNotification()
        ' With a page size of 2 the index spans four pages. Following a letter must show only that
        ' letter's headings, and the first cbo1 item then becomes a notice instead of an entry.
        MdlMain.glPageSize = 2
        main.AlphabeticalIndex.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/AlphabeticalHome.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Page 1 of 4", Shown(page))
        Assert.Contains("Agricultural implements", Shown(page))

        Follow(page, "B")
        Assert.Contains("Bicycles", Shown(page))
        Assert.Contains("Books", Shown(page))
        Assert.DoesNotContain("Agricultural", Shown(page))
        Assert.Contains("This function is not available in alphabetical index", page.cbo1.Items(0).ToString())
        ' Z has no headings, so the list Answering returns must be empty and the B headings must
        ' leave the page. B is followed again so that its N-3 link is on the page.
        Assert.Empty(Answering(DialogResult.OK, Sub() Follow(page, "Z"))) ' a letter with no headings
        Assert.DoesNotContain("Bicycles", Shown(page))
        Follow(page, "B")

        Follow(page, "N-3")
        Assert.EndsWith("/html/4Notifications.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Lists of exempted institutions", Shown(page))

        main.ToolAlphaindex.PerformClick()
        Pump()
        ' The toolbar button must start the index again at page 1 of 4.
        Assert.Contains("Page 1 of 4", Shown(page))
    End Sub

    <Fact>
    Public Sub NotificationsAllListsEachNotificationPagesAndOpensOneWithItsOtherPeriod()
        main.NotificationAllDefault.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/NotificationHome.html", page.WebBrowser.Url.AbsoluteUri)
        For Each r As DataRow In Latest("Notifications").Rows
            Assert.Contains(CStr(r("Heading")), Shown(page))
        Next
        Assert.Equal(Latest("Notifications").Rows.Count, page.cbo2.Items.Count)

        ' With a page size of 3 the notifications span two pages, and Section 41(1) is on the
        ' second.
        MdlMain.glPageSize = 3
        main.NotificationAllDefault.PerformClick()
        Pump()
        Follow(page, "2")
        Assert.Contains("Page 2 of 2", Shown(page))
        Follow(page, "Section 41(1)")
        Assert.EndsWith("/html/2Notifications.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Parts sold separately are included.", Shown(page))
        ' The other-period links are buttons in a FlowLayoutPanel placed inside the browser
        ' control. Exactly one panel is expected, and its first button must lead to
        ' 1Notifications.
        page.WebBrowser.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)().First().PerformClick()
        Pump()
        Assert.EndsWith("/html/1Notifications.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Original notification.", Shown(page))
        page.btnBack.PerformClick()
        Pump()
        Assert.EndsWith("/html/2Notifications.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    ''' <summary>Each -wise menu item's Tag picks the notifications flagged for it.</summary>
    <Fact>
    Public Sub NotificationWiseMenusListTheNotificationsFlaggedForThem()
        ' Each menu item is paired with the Notifications flag column it must filter on. The
        ' expected rows are those with the flag set to 1 among the highest id of each pid.
        For Each m As KeyValuePair(Of ToolStripMenuItem, String) In New Dictionary(Of ToolStripMenuItem, String) From {
                {main.NotificationActWise, "Actwise"}, {main.NotificationRuleWise, "Rulewise"}, {main.NotificationCircularWise, "Circularwise"},
                {main.NotificationScheduleWise, "Schedulewise"}, {main.NotificationListWise, "Listwise"}, {main.NotificationDDQWise, "DDQwise"},
                {main.NotificationFormWise, "Formwise"}}
            m.Key.PerformClick()
            Pump()
            Dim flagged As DataTable = Query("select Heading from Notifications where " & m.Value & "=1 and id in (select max(id) from Notifications group by pid)")
            Assert.NotEqual(0, flagged.Rows.Count)
            ' The total must be followed by whitespace, so an expected count of 3 cannot match a
            ' shown total of 31.
            Assert.Matches("Total Entries\s+" & flagged.Rows.Count & "\s", Shown(page))
            For Each r As DataRow In flagged.Rows
                Assert.Contains(CStr(r("Heading")), Shown(page))
            Next
        Next
    End Sub

    ''' <summary>The latest row of each PID, as the section lists show them.</summary>
    Private Shared Function Latest(ByVal table As String) As DataTable
        ' For Notifications every row takes part in finding the highest id of each pid. For other
        ' tables only individual=0 rows take part; for example, "Acts" gives the highest id per
        ' pid among its non-individual rows.
        Return Query("select * from " & table & " where id in (select max(id) from " & table & If(table = "Notifications", "", " where individual=0") & " group by pid)")
    End Function

End Class
