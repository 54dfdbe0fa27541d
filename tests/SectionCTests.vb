''' <summary>Circulars, internal circulars, rule, notification and misc forms, run from their menus.</summary>
Public Class SectionCTests
    Inherits PageWindowTest

    <Fact>
    Public Sub CircularsPageToAnAmendedCircularItsEarlierOneAndBack()
        ' With one circular per page there are three pages, and the amended circular is on page 3.
        ' Its link to the earlier circular opens the original, and Back must return to 2Circulars.
        MdlMain.glPageSize = 1
        main.CircularAllDefault.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/CircularHome.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Page 1 of 3", Shown(page))
        Assert.Contains("Circular 3T of 2006", Shown(page))
        Follow(page, "3")
        Follow(page, "Circular 1T of 2006 (Addendum)")
        Assert.EndsWith("/html/2Circulars.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Agents must register separately.", Shown(page))
        Follow(page, "Circular 1T of 2006")
        Assert.Contains("Guidelines on the registration of dealers.", Shown(page))
        page.btnBack.PerformClick()
        Pump()
        Assert.EndsWith("/html/2Circulars.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    <Fact>
    Public Sub EachCircularWiseItemListsTheCircularsOfItsFlag()
        ' Each item is paired with a flag prefix. "Act", for example, builds both the column
        ' condition Actwise=1 and the heading text "Act wise".
        For Each w In {(main.CircularActWise, "Act"), (main.CircularRuleWise, "Rule"), (main.CircularNotificationWise, "Notification"), (main.CircularScheduleWise, "Schedule"),
                       (main.CircularListWise, "List"), (main.CircularDDQWise, "DDQ"), (main.CircularFormWise, "Form")}
            w.Item1.PerformClick()
            Pump()
            Assert.Contains(w.Item2 & " wise", Shown(page))
            ' The ids linked from the list must equal, in ascending order, the current circulars
            ' with that flag set.
            Assert.Equal(Latest("Circular", w.Item2 & "wise=1"), Ids(page, "Circulars.html"))
        Next
    End Sub

    <Fact>
    Public Sub GoToListsInStepOpenTheChosenCircular()
        main.CircularAllDefault.PerformClick()
        Pump()
        ' "1=1" makes Latest return every current circular, so cbo2 must hold one item per
        ' circular.
        Assert.Equal(Latest("Circular", "1=1").Count, page.cbo2.Items.Count)
        page.cbo2.SelectedIndex = 2
        Assert.Equal(2, page.cbo1.SelectedIndex)
        page.btnGo.PerformClick()
        Pump()
        Assert.EndsWith("/html/2Circulars.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    <Fact>
    Public Sub InternalCircularsFromTheToolbarToARevisionThenGoFromThere()
        MdlMain.glPageSize = 1
        main.toolIntCirculars.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/InternalCircularHome.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Page 1 of 2", Shown(page))
        Follow(page, "Internal Circular 2 of 2006 (Revised)")
        ' The revision opens its own detail page and must link back to the unrevised circular by
        ' that circular's title.
        Assert.EndsWith("/html/3InternalCircularHome.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Officers shall record every visit in the register.", Shown(page))
        Assert.Contains("Internal Circular 2 of 2006", Links(page).Select(Function(b) b.Text))
        ' The detail page's go-to lists still open the chosen circular.
        page.cbo1.SelectedIndex = 0
        page.btnGo.PerformClick()
        Pump()
        Assert.EndsWith("/html/1InternalCircularHome.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    <Fact>
    Public Sub RuleFormsPageToARevisedFormWithItsEarlierOne()
        MdlMain.glPageSize = 1
        main.RuleFormsAllDefault.PerformClick()
        Pump()
        ' With a page size of 1, the page count and the cbo2 item count must both equal the number
        ' of current rule forms.
        Dim forms As Integer = Latest("vForm", "FormType='R'").Count
        Assert.Contains("Page 1 of " & forms, Shown(page))
        Assert.Equal(forms, page.cbo2.Items.Count)
        Follow(page, "2")
        Assert.Contains("Return of turnover", Shown(page))
        Follow(page, "1")
        Follow(page, "Application for registration (revised)")
        Assert.EndsWith("/html/2vForms.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Form 101 - Application for registration", Links(page).Select(Function(b) b.Text))
    End Sub

    <Fact>
    Public Sub EachRuleFormsAndMiscFormsItemListsItsSubjectsForms()
        ' The rule-form and misc-form items run in one loop. A name starting with "Misc" switches
        ' the expected FormType from R to P and the detail page to VFormsP.html.
        For Each item In main.RuleFormsToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)().Concat(main.MiscFormsToolStripMenuItem.DropDownItems.OfType(Of ToolStripMenuItem)())
            Dim misc As Boolean = item.Name.StartsWith("Misc")
            item.PerformClick()
            Pump()
            ' Only All / Default lists every form; each subject item (StayOrder too) lists its own.
            Dim subject As String = If(item.Name.EndsWith("AllDefault"), "", " and subject like '" & CStr(item.Tag) & "'")
            ' For a subject item the Tag is used as the LIKE pattern; for example, a Tag of X adds
            ' " and subject like 'X'" to the condition.
            Dim forms As List(Of Long) = Latest("vForm", "FormType='" & If(misc, "P", "R") & "'" & subject)
            Assert.NotEmpty(forms)
            Assert.Equal(forms, Ids(page, If(misc, "VFormsP.html", "vForms.html")))
        Next
    End Sub

    <Fact>
    Public Sub EditableFormLinkOpensTheFormFileAndStaysOnTheList()
        ' Every ActualForm named in vForm must exist under Reports before any link is tried.
        For Each row As DataRow In Query("select distinct ActualForm from vForm where ActualForm <> ''").Rows
            Assert.True(File.Exists(Path.Combine(Folder, "Reports", CStr(row(0)))), CStr(row(0)))
        Next
        main.RuleFormsTaxClearance.PerformClick()
        Pump()
        ' The file is found; with no program registered for it Mono then refuses ("Access denied").
        Dim boxes As List(Of String) = Answering(DialogResult.OK, Sub() Follow(page, "Form 401"))
        ' Only the not-found message is ruled out; other boxes that opening the file raises are
        ' allowed.
        Assert.DoesNotContain("Error:Cannot find the specified file", boxes)
        Pump()
        Assert.EndsWith("/HTML/vFormsHome.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    <Fact>
    Public Sub NotificationFormsToARevisedFormThenGo()
        main.ToolNotiForms.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/vFormsNHome.html", page.WebBrowser.Url.AbsoluteUri)
        ' The notification forms list must link exactly the current forms of type N.
        Assert.Equal(Latest("vForm", "FormType='N'"), Ids(page, "vFormsN.html"))
        Follow(page, "Certificate under Notification 1 (revised)")
        Assert.Contains("Revised certificate for the exemption in Notification 1.", Shown(page))
        Assert.Contains("Form N-1 - Certificate under Notification 1", Links(page).Select(Function(b) b.Text))
        ' Here cbo1 drives cbo2, the reverse of GoTo_, and index 1 must open 11vFormsN.
        page.cbo1.SelectedIndex = 1
        Assert.Equal(1, page.cbo2.SelectedIndex)
        page.btnGo.PerformClick()
        Pump()
        Assert.EndsWith("/html/11vFormsN.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    <Fact>
    Public Sub MiscFormsToARevisedFormAndBackToTheList()
        main.MiscFormsCSTForms.PerformClick()
        Pump()
        Assert.Contains("CST Forms wise", Shown(page))
        Follow(page, "Declaration for inter-State purchase (revised)")
        ' The revised misc form opens its VFormsP detail page and links to its earlier form by
        ' title. Back must then return to the misc forms home page.
        Assert.EndsWith("/html/13VFormsP.html", page.WebBrowser.Url.AbsoluteUri)
        Assert.Contains("Form C - Declaration for inter-State purchase", Links(page).Select(Function(b) b.Text))
        page.btnBack.PerformClick()
        Pump()
        Assert.EndsWith("/HTML/VFormsPHome.html", page.WebBrowser.Url.AbsoluteUri)
    End Sub

    ''' <summary>The ids of a table's rows that no later row of the same pid replaces, in id order.</summary>
    Private Shared Function Latest(ByVal table As String, ByVal where As String) As List(Of Long)
        ' A row counts as current when no row with the same pid has a greater gid. The where
        ' argument is inserted as it stands, so callers pass a whole condition such as "1=1" or
        ' "FormType='R'".
        Return Query("select id from " & table & " m where " & where & " and not exists (select 1 from " & table & " n where n.pid=m.pid and n.gid>m.gid) order by id").Rows.Cast(Of DataRow)().Select(Function(r) CLng(r(0))).ToList()
    End Function

    ''' <summary>The ids of the page's links to this detail page, in id order.</summary>
    Private Shared Function Ids(ByVal page As frmhtml, ByVal detail As String) As List(Of Long)
        ' Link Tags hold targets. Only those containing "/detail?id=" count, and the id is the
        ' text after the first "=": ".../vForms.html?id=12" gives 12. Distinct makes a form linked
        ' twice count once.
        Return Links(page).Select(Function(b) CStr(b.Tag)).Where(Function(t) t.Contains("/" & detail & "?id=")).Select(Function(t) CLng(t.Substring(t.IndexOf("=") + 1))).Distinct().OrderBy(Function(i) i).ToList()
    End Function

End Class
