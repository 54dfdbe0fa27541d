''' <summary>The main window's own jobs: its menus, its closing and its Exit.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub PageSizeSavedInUserInformationPagesTheNextList()
        Dim main As frmMainMDI = OpenMain()
        Dim saved As String = GetFromReg("PageSize"), size As Integer = glPageSize
        Try
            main.UtilitiesUserInformation.PerformClick()
            Dim param As frmParam = main.MdiChildren.OfType(Of frmParam)().Single()
            param.txtPageSize.Text = "1"
            param.btnSave.PerformClick()
            Assert.Equal("1", GetFromReg("PageSize"))

            main.MvatScheduleA.PerformClick()
            Dim page As String = File.ReadAllText(Path.Combine(Folder, "HTML", "ScheduleAHome.html"))
            Assert.Contains("ScheduleAHome.html?pg=2&", page)
            Assert.Single(page.Split({"href=Schedule-A.html?id="}, StringSplitOptions.None).Skip(1))
        Finally
            SaveToReg("PageSize", saved)
            glPageSize = size
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub HelpMenuAndToolbarAboutUsOpenTheAboutWindow()
        Dim main As frmMainMDI = OpenMain()
        Try
            main.AboutUs.PerformClick()
            Assert.Contains(main.OwnedForms, Function(f) TypeOf f Is frmAbout AndAlso f.Visible)
            main.OwnedForms.Single().Close()
            main.AboutUsToolStripMenuItem.PerformClick()
            ' The About window opens on the tick of the timer the click enables.
            For i As Integer = 1 To 20
                Threading.Thread.Sleep(10)
                Pump()
            Next
            Assert.Contains(main.OwnedForms, Function(f) TypeOf f Is frmAbout AndAlso f.Visible)
        Finally
            For Each f As Form In main.OwnedForms
                f.Close()
            Next
            main.Hide()
        End Try
    End Sub

    ''' <summary>Help (F1) asks the shell for the help file as the toolbar's Help does: both fail alike where no viewer is.</summary>
    <Fact>
    Public Sub HelpAsksForTheHelpFileAsTheToolbarsHelpDoes()
        Dim main As frmMainMDI = OpenMain()
        Try
            Dim opened = Function(item As ToolStripItem) Record.Exception(Sub() item.PerformClick())?.Message
            Assert.Equal(opened(main.HelpToolStripMenuItem1), opened(main.Help))
        Finally
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateCheckWithoutAConnectionSaysSoInsteadOfOpeningTheWindow()
        Dim main As frmMainMDI = OpenMain()
        Try
            Dim boxes As List(Of String) = Answering(DialogResult.OK, Sub() main.CheckUpdatesToolStripMenuItem1.PerformClick())
            Assert.Single(boxes)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) TypeOf f Is frmCheckUpdates)
        Finally
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingAnsweredNoKeepsTheWindow()
        Dim main As frmMainMDI = OpenMain()
        Try
            Assert.Single(Answering(DialogResult.No, Sub() main.Close()))
            Assert.False(main.IsDisposed)
            Assert.True(main.Visible)
        Finally
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub ExitLowersLoginUserAndEndsTheProgram()
        LowersLoginUserAndEnds(NameOf(ExitLowersLoginUserAndEndsTheProgram), Sub(main) main.ExitToolStrip.PerformClick())
    End Sub

    ''' <summary>The toolbar's Close closes the window, whose closing asks, lowers the count and ends.</summary>
    <Fact>
    Public Sub ToolbarCloseLowersLoginUserAndEndsTheProgram()
        LowersLoginUserAndEnds(NameOf(ToolbarCloseLowersLoginUserAndEndsTheProgram), Sub(main) main.ToolStripButton3.PerformClick())
    End Sub

    ''' <summary>
    ''' Exit and the window's closing end the process with End, so the click runs in a child process:
    ''' the calling test, run by the same runner with EXIT_CHILD set. The parent then reads the count
    ''' the child left.
    ''' </summary>
    Private Sub LowersLoginUserAndEnds(ByVal test As String, ByVal click As Action(Of frmMainMDI))
        If Environment.GetEnvironmentVariable("EXIT_CHILD") = "1" Then
            Dim main As frmMainMDI = OpenMain()
            Answering(DialogResult.Yes, Sub() click(main))
            Return
        End If
        FreshDatabase()
        Execute("insert into User_Details (Login_User) values (3)")
        Try
            Dim psi As New ProcessStartInfo("mono", "xunit.console.exe ViewerVAT.Tests.dll -noappdomain -method " & GetType(MainWindowTests).FullName & "." & test) With {
                .UseShellExecute = False, .WorkingDirectory = Folder, .RedirectStandardOutput = True}
            psi.EnvironmentVariables("EXIT_CHILD") = "1"
            Dim output As New Text.StringBuilder()
            Using p As Process = Process.Start(psi)
                AddHandler p.OutputDataReceived, Sub(s, e) output.AppendLine(e.Data)
                p.BeginOutputReadLine()
                Dim ended As Boolean = p.WaitForExit(60000)
                If Not ended Then p.Kill()
                Assert.True(ended)
            End Using
            ' The runner prints its summary only if the test returned; End stops it first.
            Assert.DoesNotContain("Total:", output.ToString())
            Assert.Equal(2L, CLng(Query("select Login_User from User_Details").Rows(0)(0)))
        Finally
            Execute("delete from User_Details")
        End Try
    End Sub

End Class
