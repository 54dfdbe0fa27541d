''' <summary>The page window's own buttons, the recorded pages preview, the entire view and the note images.</summary>
Public Class PageWindowTests

    <Fact>
    Public Sub BackAndForwardMoveBetweenTheListAndAnEntryAndCloseEndsTheWindow()
        ' Each step navigates by clicking, and the browser finishes a navigation only after the
        ' click returns, so every URL check comes after Pump rather than straight after the click.
        Dim main As frmMainMDI = OpenMain()
        Dim page As frmhtml = My.MyProject.Forms.frmhtml
        Try
            main.MvatScheduleA.PerformClick()
            Pump()
            Follow(page, "Books and periodicals")
            ' The URLs keep the path casing the program navigated with, "html" for entries and
            ' "HTML" for list pages, so these suffixes must match that casing exactly.
            Assert.EndsWith("/html/3Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)

            ' Back returns from the entry to the list it was followed from. The list is the first
            ' page in the history, so Back is then disabled.
            page.btnBack.PerformClick()
            Pump()
            Assert.EndsWith("/HTML/ScheduleAHome.html", page.WebBrowser.Url.AbsoluteUri)
            Assert.False(page.btnBack.Enabled)
            ' Forward redisplays the entry. It must show the entry's text again, not just restore
            ' the URL, and leave the window at the end of its history.
            page.btnforword.PerformClick()
            Pump()
            Assert.EndsWith("/html/3Schedule-A.html", page.WebBrowser.Url.AbsoluteUri)
            Assert.Contains("Printed books and periodicals.", Shown(page.WebBrowser))
            Assert.True(page.btnBack.Enabled)
            Assert.False(page.btnforword.Enabled)
        Finally
            ' Closing in Finally keeps a failed assertion from leaving the window open for later
            ' tests. The check after the block shows that the close button disposes the form.
            page.btnclose.PerformClick()
            main.Hide()
        End Try
        Assert.True(page.IsDisposed)
    End Sub

    <Fact>
    Public Sub RecordedPagesArePreviewedAndCleared()
        Dim main As frmMainMDI = OpenMain()
        Dim page As frmhtml = My.MyProject.Forms.frmhtml
        Try
            main.MvatScheduleA.PerformClick()
            Pump()
            ' Recording starts only after the list page has loaded, so the preview should hold the
            ' followed entry and not the list.
            page.btnrecord.PerformClick()
            Follow(page, "Books and periodicals")
            page.btnshow.PerformClick()
            Pump()
            Dim preview As frmHTMLPreview = My.MyProject.Forms.frmHTMLPreview
            Assert.EndsWith("/Stored/TempPrn$.html", preview.WebBrowser1.Url.AbsoluteUri)
            Assert.Contains("Schedule Entry No : A-2", Shown(preview.WebBrowser1))
            Assert.Contains("Printed books and periodicals.", Shown(preview.WebBrowser1))
            ' Text from the other Schedule A entry must be absent, which proves the list page was
            ' not recorded.
            Assert.DoesNotContain("Agricultural", Shown(preview.WebBrowser1))
            preview.Close()

            ' The clear button asks exactly this one question. Answering Yes must empty the
            ' recorded history and make recording available again.
            Assert.Equal({"Are you sure you want clear the Recorded Pages?"}, Answering(DialogResult.Yes, Sub() page.btnclear.PerformClick()))
            Assert.Equal(0, ViewHistory.Count)
            Assert.True(page.btnrecord.Enabled)
        Finally
            ' The recording flag is shared module state, so it is reset here to keep later tests
            ' from starting in recording mode.
            MdlMain.mbRecord = False
            page.Close()
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub PreviewSavesIntoTheOfferedStoredFolder()
        Dim main As frmMainMDI = OpenMain()
        Dim page As frmhtml = My.MyProject.Forms.frmhtml
        Dim saved As String = Path.Combine(Folder, "stored", "Recorded.html")
        ' The target is removed first so the first save creates the file rather than meeting an
        ' existing one.
        File.Delete(saved)
        Try
            main.MvatScheduleA.PerformClick()
            page.btnshow.PerformClick()
            Pump()
            ' This first save writes a new file, so the dialog raises no overwrite question.
            SavingAs("Recorded.html", Sub() My.MyProject.Forms.frmHTMLPreview.btnSave.PerformClick())
            My.MyProject.Forms.frmHTMLPreview.SaveFileDialog1.OverwritePrompt = False ' as if answered Yes
            SavingAs("Recorded.html", Sub() My.MyProject.Forms.frmHTMLPreview.btnSave.PerformClick()) ' onto the page it saved
            ' Both saves must copy the preview's temporary page byte for byte, including the
            ' second save onto the file it had already written.
            Assert.Equal(File.ReadAllText(Path.Combine(Folder, "Stored", "TempPrn$.html")), File.ReadAllText(saved))
        Finally
            File.Delete(saved)
            My.MyProject.Forms.frmHTMLPreview.Close()
            page.Close()
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub EntireViewWritesScheduleAAsOnePageAndShowsIt()
        Dim main As frmMainMDI = OpenMain()
        main.UtilitiesEntireView.PerformClick()
        Dim view As frmEntireView = My.MyProject.Forms.frmEntireView
        Try
            view.btnSchA.PerformClick()
            Pump()
            Assert.EndsWith("/html/PrintScheduleA.html", view.WebBrowser.Url.AbsoluteUri)
            Assert.Equal(main.ProgressBar1.Maximum, main.ProgressBar1.Value) ' the browser reports -1 once complete
            ' The page written to disk is checked directly, not only through the browser's
            ' plain-text rendering.
            Dim written As String = File.ReadAllText(Path.Combine(Folder, "html", "PrintScheduleA.html"))
            Dim rows As DataTable = Query("select Heading from Schedule where individual=false and scheduleType='A'")
            ' Without at least one row, the loop below would pass without checking anything.
            Assert.NotEmpty(rows.Rows)
            For Each r As DataRow In rows.Rows
                Assert.Contains(CStr(r("Heading")), written)
            Next
        Finally
            view.Close()
            main.Hide()
        End Try
    End Sub

    ''' <summary>The dialog keeps the name of the last save; Cancel after choosing another page must not copy it there.</summary>
    <Fact>
    Public Sub EntireViewSaveAnsweredCancelLeavesTheSavedFileUnchanged()
        Dim main As frmMainMDI = OpenMain()
        main.UtilitiesEntireView.PerformClick()
        Dim view As frmEntireView = My.MyProject.Forms.frmEntireView
        Dim saved As String = Path.Combine(Folder, "EntireViewB.html")
        File.Delete(saved)
        Try
            view.btnSchB.PerformClick()
            SavingAs(saved, Sub() view.toolsave.PerformClick())
            view.SaveFileDialog1.OverwritePrompt = False ' as if answered Yes
            ' The second save goes onto the existing file, so the dialog now remembers that name
            ' for the next save.
            SavingAs(saved, Sub() view.toolsave.PerformClick()) ' onto the page it saved
            Dim earlier As String = File.ReadAllText(saved)
            ' Switching to Schedule C changes the content a further save would write, so an
            ' unwanted copy would change the file.
            view.btnSchC.PerformClick()
            Answering(DialogResult.Cancel, Sub() view.toolsave.PerformClick())
            Assert.Equal(earlier, File.ReadAllText(saved))
        Finally
            File.Delete(saved)
            view.Close()
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub ReplaceNoteNumbersTheNoteImagesOnFromTheCountAndKeepsQuotes()
        MdlMain.notecnt = 2
        ' With the count at 2, the two note images become 3.jpg and 4.jpg in turn. The apostrophe
        ' in "it's" must survive the rewrite unchanged.
        Assert.Equal("a <IMG src='" & Folder & "/stored/3.jpg'> it's <IMG src='" & Folder & "/stored/4.jpg'>.",
                     MdlMain.replaceNote("a <IMG src='note.jpg'> it's <IMG src='note.jpg'>."))
        ' The counter advances once per image replaced, from 2 to 4.
        Assert.Equal(4, MdlMain.notecnt)
        ' Text with no note image comes back unchanged, and the counter does not move.
        Assert.Equal("no note", MdlMain.replaceNote("no note"))
    End Sub

    ''' <summary>Runs the action while a timer answers its save dialog as a user does: types the name and presses Save.</summary>
    Private Shared Sub SavingAs(ByVal name As String, ByVal action As Action)
        WhileTicking(Sub()
                         ' The list is copied before the loop because pressing Save closes the
                         ' dialog and changes the open forms while they are being walked.
                         For Each dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                             ' The file name box is taken to be the only drop-down combo box.
                             ' Single fails the test if there is none or more than one.
                             dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                             dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
                         Next
                     End Sub, action)
    End Sub

End Class
