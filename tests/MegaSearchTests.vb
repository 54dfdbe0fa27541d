''' <summary>
''' The three searches of the mega search form, run from its buttons behind the licence check. A
''' page link is followed as a user clicks it, or by calling what frmhtml's Navigated routing calls
''' for it.
''' </summary>
Public Class MegaSearchTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so these fields are read afresh before every test
    ''' and Dispose restores them after it; f is the default search form, shared by all tests unless
    ''' one disposes it.
    ''' </summary>
    Private ReadOnly main As frmMainMDI = OpenMain()
    Private ReadOnly f As frmMegaSearch = My.MyProject.Forms.frmMegaSearch
    ''' <summary>
    ''' Field initializers run before the constructor body, so pageSize holds the value from before
    ''' it is set to 1.
    ''' </summary>
    Private ReadOnly pageSize As Integer = MdlMain.glPageSize
    Private ReadOnly saved As String = GetFromReg("PageSize")

    Public Sub New()
        ' A page size of 1 puts each of two matches on its own page, which lets the tests follow a
        ' pg=2 link.
        MdlMain.glPageSize = 1
    End Sub

    ''' <summary>Leaves the main window as it opened: the search form its only child.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        MdlMain.glPageSize = pageSize
        My.MyProject.Forms.frmhtml.Close()
        ' Once a test has disposed the search form, reading the default instance builds a new one,
        ' which is made a child of the main window and shown again.
        If f.IsDisposed Then
            My.MyProject.Forms.frmMegaSearch.MdiParent = main
            My.MyProject.Forms.frmMegaSearch.Show()
        End If
        ' The registry value is put back as well, in case a test stored another page size.
        SaveToReg("PageSize", saved)
    End Sub

    Private Shared Function Page(ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(Folder, "HTML", name))
    End Function

    ''' <summary>
    ''' Only fills in the form. FindStringExact gives -1 for a name not in the list, which leaves no
    ''' item selected, and the field is left as it was when Nothing is passed.
    ''' </summary>
    Private Sub Search(ByVal text As String, Optional ByVal field As String = Nothing, Optional ByVal section As String = "Schedule-A")
        f.SearchIN.SelectedIndex = f.SearchIN.FindStringExact(section)
        If field IsNot Nothing Then f.SearchField.SelectedIndex = f.SearchField.FindStringExact(field)
        f.strQ.Text = text
    End Sub

    <Fact>
    Public Sub SpecificSearchListsTheMatchingScheduleRowsAndPages()
        Search("agricultural")
        ' No message box may appear, and the two matches of the search word fill two pages.
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdSearch.PerformClick()))
        Assert.Equal(2, MdlMain.rsMegaSearch.RecordCount)
        Assert.True(My.MyProject.Forms.frmhtml.Visible)
        Dim first As String = Page("MegaList.html")
        Assert.Contains("MegaList.html?pg=2&searchtype=schedulea", first)
        Assert.DoesNotContain("hand or animal", first)
        ' Page 2 of the list must hold the second match, which is absent from page 1.
        f.MegaSearchList(2, "schedulea", False, 1) ' frmhtml's route for that link
        Assert.Contains("Agricultural implements worked by hand or animal", Page("MegaList.html"))
    End Sub

    <Fact>
    Public Sub InternalCircularPageLinksReachTheirRenderer()
        Search("visits", section:="Internal Circular")
        f.cmdSearch.PerformClick()
        Assert.Contains("MegaList.html?pg=2&searchtype=InternalCirculars", Page("MegaList.html"))
        ' The circular list is rebuilt for page 2, which must hold the revised entry.
        f.MegaSearchList(2, "InternalCirculars", False, 1)
        Assert.Contains("(revised)", Page("MegaList.html"))
    End Sub

    <Fact>
    Public Sub SmartSearchCountsEachSectionAndPagesASection()
        f.strKeyWord.Text = "agricultural"
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdKeyWordSearch.PerformClick())) ' no error box
        Assert.Equal(2, MdlMain.rsScheduleA.RecordCount)
        ' The section link carries the section's count, which must equal the two rows of the
        ' Schedule A recordset.
        Assert.Contains("searchlist.html?id=1&searchtype=ScheduleA> Schedule A - 2", Page("SearchList.html"))
        f.SearchList(1, "ScheduleA", "", False, 1) ' the section link's route
        Assert.Contains("Searchlist.html?pg=2&searchtype=schedulea", Page("SearchList.html"))
        ' With a page size of 1 the section list has a second page, reached with the lowercase
        ' search type its link carries.
        f.SearchList(2, "schedulea", "", False, 1)
        Assert.Contains("hand or animal", Page("SearchList.html"))
    End Sub

    <Fact>
    Public Sub TwoSpecificSearchesInARowInTheSameSectionBothListTheirRows()
        For Each word In {"agricultural", "books"}
            Search(word)
            Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdSearch.PerformClick()))
            ' Compared ignoring case, because the word is typed in lower case.
            Assert.Contains(word, Page("MegaList.html"), StringComparison.OrdinalIgnoreCase)
        Next
    End Sub

    <Fact>
    Public Sub TextThatIsNoDateInADateFieldMatchesNothingAndTheNextSearchRuns()
        ' Text that is no date in the Dated field of Circulars must give the empty list without a
        ' message box, and the following search must still find its two rows.
        Search("sample", "Dated", "Circulars")
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdSearch.PerformClick()))
        Assert.Contains("No MATCHING RECORDS FOUND", Page("MegaList.html"))
        Search("agricultural")
        f.cmdSearch.PerformClick()
        Assert.Equal(2, MdlMain.rsMegaSearch.RecordCount)
    End Sub

    <Fact>
    Public Sub DdqSearchesListTheMatchingDdqsAndTheirLinksOpenThem()
        Search("Publishers", section:="DDQs")
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdSearch.PerformClick()))
        ' Pump lets the browser finish its posted navigation, so the list's links exist before
        ' Follow looks for one.
        Pump()
        Follow(My.MyProject.Forms.frmhtml, "Sample Publishers Ltd")
        Assert.Contains("Printed books fall in entry A-2", Shown(My.MyProject.Forms.frmhtml))
        f.strKeyWord.Text = "ddq"
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdKeyWordSearch.PerformClick()))
        Pump()
        ' The DDQ section link opens its list of three, whose entry link opens the DDQ naming the
        ' publisher.
        Follow(My.MyProject.Forms.frmhtml, "DDQs - 3")
        Follow(My.MyProject.Forms.frmhtml, "Rate of tax on printed books")
        Assert.Contains("Sample Publishers Ltd", Shown(My.MyProject.Forms.frmhtml))
    End Sub

    <Fact>
    Public Sub SmartSearchTotalsEverySectionItLists()
        f.strKeyWord.Text = "visits"
        f.cmdKeyWordSearch.PerformClick()
        ' Adds up the count after " - " in each section link; with sections of 2 and 1, the page
        ' must read Total Records Found - <font>3<.
        Dim listed As Integer = Text.RegularExpressions.Regex.Matches(Page("SearchList.html"), " - (\d+)</a>").Cast(Of Text.RegularExpressions.Match)().Sum(Function(m) CInt(m.Groups(1).Value))
        Assert.Contains("Internal Circulars - ", Page("SearchList.html"))
        Assert.Contains("Total Records Found - <font>" & listed & "<", Page("SearchList.html"))
    End Sub

    <Fact>
    Public Sub ADateKeywordListsTheRowsOfThatDate()
        f.strKeyWord.Text = "04/01/2006"
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdKeyWordSearch.PerformClick()))
        Assert.Equal(2, MdlMain.rsNotifications.RecordCount) ' N-1 as amended and N-4, both from 1-4-2006
    End Sub

    <Fact>
    Public Sub AlphabeticalSearchListsTheMatchingIndexRowsAndPages()
        f.Heading.Text = "agricultural"
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdAlphaSearch.PerformClick()))
        Assert.Equal(2, MdlMain.rsAlphaSearch.RecordCount)
        Dim first As String = Page("AlphaSearchList.html")
        Assert.Contains("AlphaSearchList.html?pg=2&searchtype=alphabetical", first)
        ' Page 1 holds only the first of the two matches, so the other heading must be absent
        ' until page 2 is built.
        Assert.DoesNotContain("and parts", first)
        f.AlphaSearchList(2, False, 1) ' frmhtml's route for that link
        Assert.Contains("Agricultural implements and parts", Page("AlphaSearchList.html"))
        f.Heading.Text = "no such commodity"
        f.cmdAlphaSearch.PerformClick()
        Assert.Contains("No MATCHING RECORDS FOUND", Page("AlphaSearchList.html"))
        f.Heading.Text = "goldsmith's" ' a quote typed is a plain value, not SQL
        Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdAlphaSearch.PerformClick()))
        Assert.Equal(1, MdlMain.rsAlphaSearch.RecordCount)
    End Sub

    <Fact>
    Public Sub ExactAndStartsWithMatchFewerRowsThanContains()
        Const text As String = "implements worked by hand"
        ' Each pair is the mode passed as the last argument and the row count it must give for the
        ' same text: the two rows containing it under mode 1, and none under 2 or 3.
        For Each c In {(1, 2), (2, 0), (3, 0)}
            Search(text, "Commodity")
            f.MegaSearchList(1, "", True, c.Item1)
            Assert.Equal(c.Item2, MdlMain.rsMegaSearch.RecordCount)
        Next
        ' With the full heading text, the box's Exact Match must find the one row.
        Search("Agricultural implements worked by hand", "Commodity")
        f.cboMatch.SelectedIndex = 1 ' Exact Match
        f.cmdSearch.PerformClick()
        Assert.Equal(1, MdlMain.rsMegaSearch.RecordCount)
        f.Heading.Text = "Agricultural implements"
        f.AlphaSearchList(1, True, 3)
        Assert.Equal(2, MdlMain.rsAlphaSearch.RecordCount)
        f.AlphaSearchList(1, True, 2)
        Assert.Equal(1, MdlMain.rsAlphaSearch.RecordCount)
    End Sub

    <Fact>
    Public Sub AnEmptySearchTextIsRefused()
        f.strKeyWord.Text = "  "
        f.strQ.Text = ""
        f.Heading.Text = ""
        ' The recordsets are cleared first, so the Null checks below show that none of the refused
        ' searches built one.
        MdlMain.rsScheduleA = Nothing
        MdlMain.rsMegaSearch = Nothing
        MdlMain.rsAlphaSearch = Nothing
        Dim texts As List(Of String) = Answering(DialogResult.OK, Sub()
                                                                      f.cmdKeyWordSearch.PerformClick()
                                                                      f.cmdSearch.PerformClick()
                                                                      f.cmdAlphaSearch.PerformClick()
                                                                      f.strQ.Text = "agricultural" ' and no section chosen
                                                                      f.cmdSearch.PerformClick()
                                                                  End Sub)
        ' One box for each of the four refused clicks, the last asking for a section.
        Assert.Equal(4, texts.Count)
        Assert.Equal("Please Select the search section", texts(3))
        Assert.Null(MdlMain.rsScheduleA)
        Assert.Null(MdlMain.rsMegaSearch)
        Assert.Null(MdlMain.rsAlphaSearch)
    End Sub

    <Fact>
    Public Sub APageSizeTypedInTheBoxPagesTheSearchAndIsUserInformations()
        ' Each pair is the page size typed and whether the two matches must spread over two pages;
        ' the size typed last, 1, is what User Information then shows.
        For Each c In {("2", False), ("1", True)}
            f.Paging.Text = c.Item1
            Search("agricultural")
            f.cmdSearch.PerformClick()
            Pump()
            Assert.Equal(c.Item2, Shown(My.MyProject.Forms.frmhtml).Contains("Page 1 of 2"))
        Next
        main.UtilitiesUserInformation.PerformClick()
        Dim param As frmParam = main.MdiChildren.OfType(Of frmParam)().Single()
        Assert.Equal("1", param.txtPageSize.Text)
        param.Close()
    End Sub

    <Fact>
    Public Sub ASearchYearKeepsTheEntriesInForceInThatYear()
        f.Heading.Text = "Agricultural implements"
        ' Each pair is a year index and whether the and-parts entry must be listed; either way,
        ' one row matches.
        For Each c In {(0, False), (1, True)}
            f.YearID.SelectedIndex = c.Item1
            Assert.Empty(Answering(DialogResult.OK, Sub() f.cmdAlphaSearch.PerformClick()))
            Assert.Equal(1, MdlMain.rsAlphaSearch.RecordCount)
            Assert.Equal(c.Item2, Page("AlphaSearchList.html").Contains("and parts"))
        Next
        f.Heading.Text = ""
        f.cmdAlphaSearch.PerformClick() ' the year alone: all but the two ended 31/03/2006
        Assert.Equal(6, MdlMain.rsAlphaSearch.RecordCount)
        ' The year is cleared again because the default search form outlives this test, and a kept
        ' year would filter the next test's searches.
        f.YearID.SelectedIndex = -1

        Search("agricultural", section:="Notifications") ' Specific Search, every field, 2005-06
        f.YID.SelectedIndex = 0
        f.cmdSearch.PerformClick()
        Assert.Equal(1, MdlMain.rsMegaSearch.RecordCount)
    End Sub

    <Fact>
    Public Sub ButtonsOpenEntireViewAndExplorerAndCloseTheForm()
        f.cmdEntireView.PerformClick()
        Assert.True(My.MyProject.Forms.frmEntireView.Visible)
        f.cmdExplorer.PerformClick()
        Assert.True(My.MyProject.Forms.frmExplorer.Visible)
        Assert.NotEmpty(My.MyProject.Forms.frmExplorer.tvSections.Nodes)
        My.MyProject.Forms.frmEntireView.Close()
        My.MyProject.Forms.frmExplorer.Close()
        f.Button1.PerformClick() ' Dispose opens it again
        Assert.True(f.IsDisposed)
    End Sub

End Class
