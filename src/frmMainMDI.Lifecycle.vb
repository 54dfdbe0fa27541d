' Drives the main MDI window's lifetime: on load it fills the date label, links the toolbar
' drop-downs to the menus and opens the search child, and on closing it asks for confirmation,
' lowers the Login_User counter in User_Details through the shared connection con, and ends the
' process. ResizeControl scales a control tree from a 1920 by 1080 design size to the primary
' screen. The menu click handlers here reuse the one frmhtml child, setting its FileName and, for
' acts and rules, an ordering flag before rerunning its load routine and showing it.
Imports System.Threading
Imports System.Data.OleDb

Partial Public Class frmMainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Answering No cancels the close; answering Yes updates the counter and then calls End, which
    ''' stops the process outright, so nothing after this handler runs. Only
    ''' TypeInitializationException is caught, and it falls back to Application.Exit.
    ''' </summary>
    Private Sub frmMainMDI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If MessageBox.Show("Do you want to close the Application?", "Exit", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                ' The connection is closed before ConnectionString is assigned, because
                ' OleDbConnection refuses a new connection string while it is open.
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.ConnectionString = My.Settings.con
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Open()
                Dim da As New OleDbDataAdapter("select * from User_Details", con)
                Dim dt As New DataSet
                da.Fill(dt, "U")
                ' Only the first row's value is read, and the update below has no WHERE clause, so
                ' every row gets it. Example: Login_User "3" goes through Val to 3, minus 1 gives
                ' 2, which is written back.
                If dt.Tables("U").Rows.Count > 0 Then
                    LoginUser = dt.Tables("U").Rows(0).Item("Login_User").ToString
                    LoginUser = Val(LoginUser) - 1
                    If con.State = ConnectionState.Open Then
                        con.Close()
                    End If
                    con.Open()
                    ' OleDb binds ? placeholders by position, so the parameter name passed to
                    ' AddWithValue is not used for matching.
                    Dim cmd1 As New OleDbCommand("update User_Details set Login_User=?", con)
                    cmd1.Parameters.AddWithValue("@Login_User", LoginUser)
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                    con.Close()
                End If

                ' Each comparison yields a Boolean that is compared with True, and Or evaluates
                ' all three. For Task Manager, Windows shutdown or an unspecified reason, the
                ' table is read again and the value, already lowered above, is written back
                ' unchanged, with no second decrement.
                If e.CloseReason = CloseReason.TaskManagerClosing = True Or e.CloseReason = CloseReason.WindowsShutDown = True Or e.CloseReason = CloseReason.None = True Then
                    If con.State = ConnectionState.Open Then
                        con.Close()
                    End If
                    con.ConnectionString = My.Settings.con
                    If con.State = ConnectionState.Open Then
                        con.Close()
                    End If
                    con.Open()
                    Dim da1 As New OleDbDataAdapter("select * from User_Details", con)
                    Dim dt1 As New DataSet
                    da1.Fill(dt1, "U")
                    If dt1.Tables("U").Rows.Count > 0 Then
                        LoginUser = dt1.Tables("U").Rows(0).Item("Login_User").ToString
                        LoginUser = Val(LoginUser)
                        If con.State = ConnectionState.Open Then
                            con.Close()
                        End If
                        con.Open()
                        Dim cmd2 As New OleDbCommand("update User_Details set Login_User=?", con)
                        cmd2.Parameters.AddWithValue("@Login_User", LoginUser)
                        cmd2.ExecuteNonQuery()
                        cmd2.Dispose()
                        con.Close()
                    End If
                End If

                End
            Else
                ' Keeps the main window and its children open.
                e.Cancel = True
            End If
        Catch ex As TypeInitializationException
            Application.Exit()
        End Try


    End Sub

    Private Sub frmMainMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Today's date is converted implicitly to text for the label.
            lblDate.Text = DateTime.Today
            AddToolBarHandler()
            ProgressBar1.Hide()
            ' The default frmMegaSearch instance opens maximized inside this window as the first
            ' child.
            frmMegaSearch.MdiParent = Me
            frmMegaSearch.WindowState = FormWindowState.Maximized
            frmMegaSearch.Show()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Scales ctl and, recursively, all its children by the ratio of the primary screen to 1920 by
    ''' 1080. The current size is clamped to the screen before scaling. Example: a 2000 pixel wide
    ''' form on a 1366 wide screen is clamped to 1366, then multiplied by 1366/1920 (about 0.711),
    ''' giving 972.
    ''' </summary>
    Friend Sub ResizeControl(ByRef ctl As Control)

        Dim intScreenWidth As Integer
        Dim intScreenHeight As Integer
        Dim intDesignScreenWidth As Integer = 1920
        Dim intDesignScreenHeight As Integer = 1080
        intScreenWidth = Screen.PrimaryScreen.Bounds.Width
        intScreenHeight = Screen.PrimaryScreen.Bounds.Height

        ' calculate the change in screen size
        Dim decWidthChangeFactor As Double = intScreenWidth / intDesignScreenWidth
        Dim decHeightChangeFactor As Double = intScreenHeight / intDesignScreenHeight

        ' special treatment for windows forms, as they don't change their size using Scale method precisely
        ' this is caused by the form's minimum or maximum size or by Windows (maximized window exceeds the screen bounds by several pixels)
        Dim intFormWidth As Integer
        Dim intFormHeight As Integer
        With ctl
            ' Clamping keeps an oversized or maximized form from scaling past the screen.
            intFormHeight = Math.Min(.Height, intScreenHeight)
            intFormWidth = Math.Min(.Width, intScreenWidth)
            ' CInt rounds to the nearest integer, halves to even. Example: Left 200 times 0.711 is
            ' about 142.3, stored as 142.
            If .GetType.GetProperty("Top").CanRead Then .Top = CInt(.Top * decHeightChangeFactor)
            If .GetType.GetProperty("Left").CanRead Then .Left = CInt(.Left * decWidthChangeFactor)
            If .GetType.GetProperty("Width").CanRead Then .Width = CInt(intFormWidth * decWidthChangeFactor)
            If .GetType.GetProperty("Height").CanRead Then .Height = CInt(intFormHeight * decHeightChangeFactor)
        End With


        ' Children are scaled after their parent, using their own unclamped-by-parent positions
        ' relative to it.
        For Each c As Control In ctl.Controls
            ResizeControl(c)

        Next

    End Sub
    Private Sub AddToolBarHandler()
        ' Each toolbar button is pointed at the same drop-down object as its menu item, so both
        ' show identical entries.
        toolshedule.DropDown = ScheduleToolStripMenuItem.DropDown
        toolrules.DropDown = RulesToolStripMenuItem.DropDown
        toolacts.DropDown = ActsToolStripMenuItem.DropDown
        toolRulesForms.DropDown = RuleFormsToolStripMenuItem.DropDown
        toolCircular.DropDown = CircularsToolStripMenuItem.DropDown
        toolacts.DropDown = ActsToolStripMenuItem.DropDown
        toolNotification.DropDown = NotificationToolStripMenuItem.DropDown
        toolrules.DropDown = RulesToolStripMenuItem.DropDown
        toolMiscForms.DropDown = MiscFormsToolStripMenuItem.DropDown
    End Sub
    ''' <summary>
    ''' The single frmhtml instance is reused, so FileName must be set before its load routine runs.
    ''' </summary>
    Private Sub MvatScheduleA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvatScheduleA.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "ScheduleA"
        ' The Load event fires only on the first show, so the handler is called directly to reload
        ' content when frmhtml is already open.
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()

    End Sub

    Private Sub MvatScheduleB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvatScheduleB.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "ScheduleB"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()


    End Sub

    Private Sub MvatScheduleC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvatScheduleC.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "ScheduleC"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()

    End Sub

    Private Sub MvatScheduleD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvatScheduleD.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "ScheduleD"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()


    End Sub

    Private Sub MvatScheduleE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MvatScheduleE.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "ScheduleE"
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()

    End Sub

    ''' <summary>
    ''' Acts.ActsAlphabetical is set before frmhtml_Load so the chosen ordering is in place when
    ''' that routine runs.
    ''' </summary>
    Private Sub ActsSectionWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActsSectionWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Acts"
        Acts.ActsAlphabetical = False
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()

    End Sub

    ''' <summary>
    ''' Same as the section-wise acts entry, with the alphabetical flag set to True.
    ''' </summary>
    Private Sub ActsAlphabetical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActsAlphabetical.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Acts"
        Acts.ActsAlphabetical = True
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()

    End Sub

    ''' <summary>
    ''' Rules.RulesAlphabetical is set before frmhtml_Load, mirroring the acts handlers, with False
    ''' for section-wise order.
    ''' </summary>
    Private Sub RulesSectionWise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RulesSectionWise.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Rules"
        Rules.RulesAlphabetical = False
        frmhtml.frmhtml_Load(sender, e)
        frmhtml.Show()

    End Sub

    ''' <summary>
    ''' Alphabetical rules order: the flag is True before reloading and showing frmhtml.
    ''' </summary>
    Private Sub RulesAlphabetical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RulesAlphabetical.Click
        frmhtml.MdiParent = Me
        frmhtml.WindowState = FormWindowState.Maximized
        frmhtml.FileName = "Rules"
        Rules.RulesAlphabetical = True
        frmhtml.frmhtml_Load(sender, e)

        frmhtml.Show()

    End Sub
End Class
