' Menu and toolbar click handlers for the main MDI window. Many of them reuse the single frmhtml
' child: they set FileName to a content name, pass either the clicked item's Tag through mnuName
' or a choice through Circulars.CircularWise, call frmhtml_Load themselves, and then Show the
' form. Other handlers open utility forms, either as maximized MDI children or as owned or modal
' windows, or start the help file. Some first check that a web address responds before showing the
' update dialog or opening the page in the browser. The exit item lowers the Login_User count in
' User_Details through the shared connection con and then ends the process.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class frmMainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Notification menu item comes through here. The content name is always
    ''' NotificationHome, and the clicked item's Tag is what tells the views apart.
    ''' </summary>
    Private Sub NotificationAllDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationAllDefault.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "NotificationHome"
        ' Tag is read late-bound from the Object sender. Because the other Notification handlers
        ' forward their own sender, the value comes from the item actually clicked, not from
        ' NotificationAllDefault.
        frmhtml.mnuName = sender.Tag
        ' WinForms raises Load only before a form is first displayed. Calling the routine directly
        ' makes it run again on later clicks, when frmhtml may already be open. The properties
        ' above are set first so that they are in place when it runs.
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub NotificationActWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationActWise.Click
        ' Forwards sender unchanged, so that item's own Tag reaches mnuName. The six handlers
        ' below do the same.
        NotificationAllDefault_Click(sender, e)
    End Sub
    Private Sub NotificationRuleWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationRuleWise.Click
        NotificationAllDefault_Click(sender, e)
    End Sub
    Private Sub NotificationCircularWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationCircularWise.Click
        NotificationAllDefault_Click(sender, e)
    End Sub
    Private Sub NotificationScheduleWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationScheduleWise.Click
        NotificationAllDefault_Click(sender, e)
    End Sub
    Private Sub NotificationListWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationListWise.Click
        NotificationAllDefault_Click(sender, e)
    End Sub
    Private Sub NotificationDDQWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationDDQWise.Click
        NotificationAllDefault_Click(sender, e)
    End Sub
    Private Sub NotificationFormWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationFormWise.Click
        NotificationAllDefault_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The eight Circular handlers differ only in the CircularWiseDataType value. They pass the
    ''' view through the shared Circulars.CircularWise rather than through mnuName, which they leave
    ''' unchanged.
    ''' </summary>
    Private Sub CircularAllDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularAllDefault.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        ' Must be assigned before frmhtml_Load is called so the load sees the chosen grouping. For
        ' example, the Act item stores CircularAct and the List item stores CircularmyList.
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularAll
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularActWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularActWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularAct
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularRuleWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularRuleWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularRule
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularNotificationWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularNotificationWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularNotification
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularScheduleWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularScheduleWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularSchedule
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularListWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularListWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularmyList
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularDDQWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularDDQWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularDDQ
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    Private Sub CircularFormWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircularFormWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Circulars"
        Circulars.CircularWise = Circulars.CircularWiseDataType.CircularForm
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    ''' <summary>
    ''' One handler for twenty Rule Forms items. Each item's Tag goes to mnuName, and the content
    ''' name is vFormsHome for all of them.
    ''' </summary>
    Private Sub RuleFormsAllDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RuleFormsAllDefault.Click, RuleFormsAcknowledgement.Click, RuleFormsMenuItemAgent.Click, RuleFormsAppeal.Click, RuleFormsApplications.Click, RuleFormsAssessmentOrder.Click, RuleFormsCancellationOfRegistration.Click, RuleFormsDeclarations.Click, RuleFormsIntimation.Click, RuleFormsLetterOfAuthority.Click, RuleFormsLuxuryTax.Click, RuleFormsMiscellaneous.Click, RuleFormsNotice.Click, RuleFormsOrder.Click, RuleFormsRegistration.Click, RuleFormsReturns.Click, RuleFormsReturnComposition.Click, RuleFormsStayOrder.Click, RuleFormsTaxClearance.Click, RuleFormsTDS.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "vFormsHome"
        frmhtml.mnuName = sender.Tag
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub
    ''' <summary>
    ''' Sets no mnuName, so the shared frmhtml keeps whatever value an earlier handler left there.
    ''' </summary>
    Private Sub NotificationForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationForms.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "VFormsN"
        frmhtml.frmhtml_Load(sender, e)

        frmhtml.Show()
    End Sub

    ''' <summary>
    ''' Shared by six Miscellaneous Forms items. As with the Rule Forms, only the Tag separates
    ''' them, and all load VFormsP.
    ''' </summary>
    Private Sub MiscFormsAllDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MiscFormsAllDefault.Click, MiscFormsCSTForms.Click, MiscFormsPTForms.Click, MiscFormsApplications.Click, MiscFormsOtherMISCForm.Click, MiscFormsLuxuryTax.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "VFormsP"
        frmhtml.mnuName = sender.Tag
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    Private Sub menuIntCirculars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuIntCirculars.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "InternalCirc"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    Private Sub AlphabeticalIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlphabeticalIndex.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Alphabetical"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    ''' <summary>
    ''' frmEntireView has no load call here. A second click only shows or activates the instance
    ''' that already exists.
    ''' </summary>
    Private Sub UtilitiesEntireView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UtilitiesEntireView.Click
        frmEntireView.MdiParent = Me
        frmEntireView.WindowState = FormWindowState.Maximized
        frmEntireView.Show()
    End Sub

    Private Sub Lists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lists.Click

        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "PrintableList"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    Private Sub DDQs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDQs.Click

        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "DDQs"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    ''' <summary>
    ''' Runs only after the user answers Yes. It decrements the Login_User value stored in
    ''' User_Details and then ends the program with End.
    ''' </summary>
    Private Sub ExitToolStrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStrip.Click
        Try
            ' Question and YesNo are style flags added together, so the box shows the question
            ' icon with Yes and No buttons.
            If MsgBox("Do you want to close the Application?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Exit") = MsgBoxResult.Yes Then
                ' OleDbConnection accepts a new ConnectionString only while it is closed, so it is
                ' closed before My.Settings.con is assigned.
                If con.State = ConnectionState.Open Then con.Close()
                con.ConnectionString = My.Settings.con
                If con.State = ConnectionState.Open Then con.Close()
                con.Open()
                ' Reads the whole table, but only the first row's Login_User is used.
                Dim daaa As New OleDbDataAdapter("select * from User_Details", con)
                Dim dsc As New DataSet()
                daaa.Fill(dsc, "U")
                ' With an empty table nothing is written, but End still runs and the program
                ' closes.
                If dsc.Tables("U").Rows.Count > 0 Then
                    LoginUser = dsc.Tables("U").Rows(0)("Login_User").ToString()
                    ' Val parses the leading number of the text. For example, "3" gives 3 and the
                    ' new value is 2. Empty or non-numeric text gives 0, so -1 would be stored.
                    LoginUser = Val(LoginUser) - 1
                    If con.State = ConnectionState.Open Then con.Close()
                    con.Open()
                    ' The statement has no WHERE clause, so every row of User_Details receives the
                    ' decremented value.
                    Dim cmd As New OleDbCommand("update User_Details set Login_User=?", con)
                    cmd.Parameters.AddWithValue("@Login_User", Val(LoginUser))
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    con.Close()
                End If
                End
            End If
        Catch ex As Exception
            ' Any failure in the query or update lands here. End is then skipped and the
            ' application stays open.
            MessageBox.Show("Error on ClosebyMenu:" & ex.Message, "MVAT Viewer", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Toolbar twin of menuIntCirculars_Click. The Tool handlers below mirror their menu items the
    ''' same way, so a change to one content name needs the same change in its twin.
    ''' </summary>
    Private Sub toolIntCircular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolIntCirculars.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "InternalCirc"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    ''' <summary>
    ''' Same content as NotificationForms_Click and, like it, leaves mnuName unchanged.
    ''' </summary>
    Private Sub ToolNotiForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolNotiForms.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "VFormsN"
        frmhtml.frmhtml_Load(sender, e)

        frmhtml.Show()
    End Sub

    Private Sub ToolLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolLists.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "PrintableList"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    Private Sub ToolDDQs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolDDQs.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "DDQs"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    Private Sub ToolAlphaindex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolAlphaindex.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Alphabetical"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()
    End Sub

    Private Sub Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help.Click
        ' A bare file name, so Process.Start resolves it against the current working directory.
        ' The shell opens it with the program associated with .chm files. A missing file raises an
        ' exception that nothing here catches.
        System.Diagnostics.Process.Start("VATViewerHelp.chm")

    End Sub

    Private Sub AboutUs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutUs.Click

        ' Passing Me makes the main window the owner, so the About form stays in front of it
        ' without being an MDI child or modal.
        frmAbout.Show(Me)
    End Sub

    Private Sub UtilitiesViewExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UtilitiesViewExplorer.Click
        ' Opens as a maximized MDI child like the content views, but with no load call before
        ' Show.
        frmExplorer.MdiParent = Me

        frmExplorer.WindowState = FormWindowState.Maximized
        frmExplorer.Show()
    End Sub

    Private Sub UtilitiesUserInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UtilitiesUserInformation.Click
        ' Unlike the other MDI children, this one is not maximized and keeps its designed size.
        frmParam.MdiParent = Me
        frmParam.Show()
    End Sub

    Private Sub MvatSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvatSchedule.Click

    End Sub

    Private Sub MenuStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip.ItemClicked


    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' Starts iexplore.exe by name rather than the default browser. Any failure, such as
            ' the executable not being found, is swallowed without a message.
            System.Diagnostics.Process.Start("iexplore.exe", "www.publisher.example")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            ' Same pattern as LinkLabel1 with a different address, and failures are ignored the
            ' same way.
            System.Diagnostics.Process.Start("iexplore.exe", "old.publisher.example")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UtilitiesRegisterSoftware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub UtilitiesExportLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub frmMainMDI_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

    End Sub

    Private Sub frmMainMDI_Deactivate(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CheckUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdatesToolStripMenuItem.Click
        ' Opens the update form modeless and owned by the main window, with none of the
        ' reachability check the other update items perform.
        frmCheckUpdates.Show(Me)
    End Sub

    Private Sub AboutUsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutUsToolStripMenuItem.Click
        ' Only enables Timer1 on the frmMegaSearch default instance. Nothing here shows a form.
        frmMegaSearch.Timer1.Enabled = True
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

    End Sub

    ''' <summary>
    ''' Closing through this form's own Close lets the normal closing events run. That differs from
    ''' the exit menu item, which ends the process with End.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        ' Closes the main window, so frmMainMDI_FormClosing asks, lowers Login_User and ends.
        Me.Close()
    End Sub

    Private Sub CheckUpdatesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdatesToolStripMenuItem1.Click
        Try


            ' HttpWebRequest.Create is declared to return WebRequest. The assignment to
            ' HttpWebRequest relies on an implicit narrowing conversion.
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.publisher.example")
            ' With redirects off, a 3xx reply comes back as the response instead of being
            ' followed, so it counts as reachable and the dialog opens.
            request.AllowAutoRedirect = False
            ' Error statuses such as 404 and network failures make GetResponse throw a
            ' WebException, so they reach the Catch block and show the same message. The call
            ' blocks the UI thread for up to the default timeout of 100 seconds.
            Dim response As System.Net.HttpWebResponse = request.GetResponse()

            If response.StatusCode() = Net.HttpStatusCode.NotFound Then
                MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The update dialog is modal and the response stays open until the dialog is
                ' dismissed and the next line closes it.
                frmCheckUpdates.ShowDialog()
            End If
            response.Close()
        Catch ex As Exception
            MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub


    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        System.Diagnostics.Process.Start("VATViewerHelp.chm")
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    Private Sub CloseMeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseMeToolStripMenuItem.Click
        ' Same exit path as ToolStripButton3: FormClosing lowers the login count.
        Me.Close()
    End Sub

    Private Sub MinimiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimiseToolStripMenuItem.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub HelpToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem2.Click
        System.Diagnostics.Process.Start("VATViewerHelp.chm")
    End Sub

    ''' <summary>
    ''' Same reachability check and dialog as CheckUpdatesToolStripMenuItem1_Click, wired to a third
    ''' menu item.
    ''' </summary>
    Private Sub CheckUpdatesToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUpdatesToolStripMenuItem2.Click
        Try

            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.publisher.example")
            request.AllowAutoRedirect = False
            Dim response As System.Net.HttpWebResponse = request.GetResponse()

            If response.StatusCode() = Net.HttpStatusCode.NotFound Then
                MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                frmCheckUpdates.ShowDialog()
            End If
            response.Close()
        Catch ex As Exception
            MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub SoftwareDetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoftwareDetailsToolStripMenuItem.Click
        ' Form2 opens modal, so the main window is blocked until it closes.
        Form2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checks that the site answers first and only then hands the same address to the shell, which
    ''' opens it in the default browser.
    ''' </summary>
    Private Sub WwwsteasycomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WwwsteasycomToolStripMenuItem.Click
        Try
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.publisher.example")
            request.AllowAutoRedirect = False
            Dim response As System.Net.HttpWebResponse = request.GetResponse()

            If response.StatusCode() = Net.HttpStatusCode.NotFound Then
                MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Process.Start with an http address uses shell execution, so the system's default
                ' browser handles it.
                System.Diagnostics.Process.Start("http://www.publisher.example")

            End If
            response.Close()
        Catch ex As Exception
            MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Same check-then-open sequence as the previous handler, aimed at the licensing address.
    ''' </summary>
    Private Sub WwwsteasylicenseinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WwwsteasylicenseinToolStripMenuItem.Click
        Try
            Dim request As System.Net.HttpWebRequest = System.Net.HttpWebRequest.Create("http://www.licensing.example")
            request.AllowAutoRedirect = False
            Dim response As System.Net.HttpWebResponse = request.GetResponse()

            If response.StatusCode() = Net.HttpStatusCode.NotFound Then
                MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                System.Diagnostics.Process.Start("http://www.licensing.example")
            End If
            response.Close()
        Catch ex As Exception
            MessageBox.Show("Internet Connection have problem." & vbCrLf & "Webite cannot loading...", "Check Internet", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


End Class
