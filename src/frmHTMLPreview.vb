''' <summary>
''' A window that shows the user's viewing history as one HTML page in an embedded browser and lets
''' them open, save, print and zoom it. On load, showHistory walks ViewHistory, asks the matching
''' schedule, act, rule, circular or form module for an HTML fragment per entry, and wraps the
''' fragments in a styled table. The page is written to TempPrn$.html under the Stored folder and
''' displayed. currentFile is shared state: it is set by showHistory and by Open, and Save copies
''' from it and then points it at the saved copy.
''' </summary>
Public Class frmHTMLPreview
    Dim currentFile As String
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        ' Clearing FileName first means a cancelled dialog leaves it empty, so the check below
        ' skips navigation.
        OpenFileDialog1.FileName = ""
        ' The filter is description|pattern pairs, and the first entry accepts both .html and
        ' .rtf.
        OpenFileDialog1.Filter = "HTML (*.html) |*.html;*.rtf|(*.txt) |*.txt|(*.*) |*.*"
        OpenFileDialog1.Title = "MVAT Viewer - Open Recorded Sections"
        ' A three-character StartupPath is a drive root such as "C:\", which already ends in a
        ' backslash, so it gives "C:\stored". "D:\App" gives "D:\App\stored".
        If Len(Application.StartupPath) = 3 Then
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "stored"
        Else
            OpenFileDialog1.InitialDirectory = Application.StartupPath & "\stored"
        End If
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            currentFile = OpenFileDialog1.FileName
            WebBrowser1.Navigate(currentFile)
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveFileDialog1.FileName = ""
        If Len(Application.StartupPath) = 3 Then
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "stored"
        Else
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "\stored"
        End If
        SaveFileDialog1.Filter = "HTML (*.html) |*.html;*.rtf|(*.txt) |*.txt|(*.*) |*.*"
        SaveFileDialog1.Title = "MVAT Viewer - Save Recorded Sections"
        SaveFileDialog1.ShowDialog()
        If SaveFileDialog1.FileName <> "" Then
            Try
                ' The full paths are compared case-insensitively so that saving over the currently
                ' shown file skips FileCopy, which would otherwise copy a file onto itself.
                If String.Compare(System.IO.Path.GetFullPath(currentFile), System.IO.Path.GetFullPath(SaveFileDialog1.FileName), True) <> 0 Then
                    FileCopy(currentFile, SaveFileDialog1.FileName)
                End If
                ' Later saves copy from the file just saved rather than from the temporary history
                ' page.
                currentFile = SaveFileDialog1.FileName
            Catch ex As Exception
                ' Copy errors, such as an invalid or locked target, are shown to the user and are
                ' not propagated.
                MsgBox("Error:" & ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        ' Printing goes through the browser's own preview dialog, so it prints whatever page is
        ' currently loaded.
        WebBrowser1.ShowPrintPreviewDialog()
    End Sub

    Private Sub btnclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the history page from scratch each time it is called. It always overwrites the same
    ''' temporary file, then navigates to it.
    ''' </summary>
    Public Sub showHistory()
        Dim llCount As Long
        Dim lsFile As String
        Dim lsHistory As String
        Dim fs As System.IO.FileStream
        Dim lsID As String
        lsHistory = ""
        currentFile = "TempPrn$.html"

        Try
            If Len(Application.StartupPath) = 3 Then
                ' The same drive-root rule as the dialogs is applied here to avoid a doubled
                ' backslash.
                currentFile = Application.StartupPath & "Stored\" & currentFile
            Else
                currentFile = Application.StartupPath & "\Stored\" & currentFile
            End If
            lsHistory = lsHistory & "<html>"
            lsHistory = lsHistory & "<Head>"
            ' The overlib.js script reference is relative, so it resolves against the Stored
            ' folder the page is written to.
            lsHistory = lsHistory & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div>" & _
                                   "<script language='JavaScript' src='overlib.js'></script>"

            lsHistory = lsHistory & "<style type='text/css'> " & _
            "p { text-align: justify} " & _
            "td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} " & _
            "font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} " & _
            "body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} " & _
            ".note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} " & _
            "a:active {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small; color: #000000; text-decoration: none} " & _
            "a:Link {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small; color: #000000; text-decoration: none} " & _
            "a:Hover {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small; color: #000000; text-decoration: none} " & _
            "a:Visited {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small; color: #000000; text-decoration: none} " & _
            "</style>"

            lsHistory = lsHistory & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            lsHistory = lsHistory & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            lsHistory = lsHistory & "</Head>"
            lsHistory = lsHistory & "<body >"
            lsHistory = lsHistory & "<table width='100%' border='0' cellspacing='0'>"

            ' ViewHistory is indexed from 1 to Count, in the manner of a VB Collection.
            For llCount = 1 To ViewHistory.Count
                lsFile = ViewHistory(llCount)
                ' Only entries with a query string contribute a fragment. Other entries add
                ' nothing to the page.
                If InStr(1, lsFile, "?") <> 0 Then
                    ' The ID is everything after the first "=". For "Schedule-A.html?id=42", lsID
                    ' is "42". If there is no "=", InStr returns 0 and Mid returns the whole
                    ' entry.
                    lsID = Mid(lsFile, InStr(1, lsFile, "=") + 1)
                    ' The names are matched case-insensitively as substrings, and the first branch
                    ' that matches wins. "VFORMS.HTML" is not a substring of "VFORMSN.HTML", so
                    ' the three vForms branches stay distinct.
                    If InStr(1, UCase(lsFile), UCase("Schedule-A.html")) <> 0 Then
                        lsHistory = lsHistory & ScheduleA.ScheduleAHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Schedule-B.html")) <> 0 Then
                        lsHistory = lsHistory & ScheduleB.ScheduleBHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Schedule-C.html")) <> 0 Then
                        lsHistory = lsHistory & ScheduleC.ScheduleCHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Schedule-D.html")) <> 0 Then
                        lsHistory = lsHistory & ScheduleD.ScheduleDHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Schedule-E.html")) <> 0 Then
                        lsHistory = lsHistory & ScheduleE.ScheduleEHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Notifications.html")) <> 0 Then
                        lsHistory = lsHistory & Notifications.NotificationHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Acts.html")) <> 0 Then
                        lsHistory = lsHistory & Acts.ActsHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Rules.html")) <> 0 Then
                        lsHistory = lsHistory & Rules.RulesHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("Circulars.html")) <> 0 Then
                        lsHistory = lsHistory & Circulars.CircularHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("DDQs.html")) <> 0 Then
                        lsHistory = lsHistory & DDQs.DDQHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("PrintableList.html")) <> 0 Then
                        lsHistory = lsHistory & List.PrintableListHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("vForms.html")) <> 0 Then
                        lsHistory = lsHistory & vForms.vFormsHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("vFormsN.html")) <> 0 Then
                        lsHistory = lsHistory & NForms.vFormsNHistory(lsID)
                    ElseIf InStr(1, UCase(lsFile), UCase("vFormsP.html")) <> 0 Then
                        lsHistory = lsHistory & PForms.VFormsPHistory(lsID)
                    End If
                End If
            Next llCount

            lsHistory = lsHistory & " </table>"
            lsHistory = lsHistory & "</body>"
            lsHistory = lsHistory & "</html>"

            ' FileMode.Create truncates any existing temporary page, so content from a previous
            ' call cannot be left behind.
            fs = New System.IO.FileStream(currentFile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            ' Closing the StreamWriter also closes fs, which releases the file before the browser
            ' loads it.
            Dim sw As New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            sw.WriteLine(lsHistory)
            sw.Close()
            WebBrowser1.Navigate(currentFile)
        Catch ex As Exception
            ' Failures are passed on to the caller. On form load, this means the load handler
            ' receives the exception.
            Throw ex
        End Try
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser1.Navigating

    End Sub

    Private Sub frmHTMLPreview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The history page is built as soon as the form loads, so currentFile is set before Save
        ' can be used.
        showHistory()
    End Sub
    Private Sub SmallerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallerToolStripMenuItem.Click
        ' The ActiveX instance is late-bound through Object, so ExecWB is resolved at run time.
        ' Any failure, such as no instance yet, lands in the Catch.
        Dim oActiveX As Object
        Try
            oActiveX = WebBrowser1.ActiveXInstance
            ' OLECMDID_OPTICAL_ZOOM takes a percentage. The five menu items set it to 100, 110,
            ' 120, 130 and 140, from Smallest to Largest.
            oActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 110, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub MediemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediemToolStripMenuItem.Click
        Dim oActiveX As Object
        Try
            oActiveX = WebBrowser1.ActiveXInstance
            oActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 120, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub LargerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargerToolStripMenuItem.Click
        Dim oActiveX As Object
        Try
            oActiveX = WebBrowser1.ActiveXInstance
            oActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 130, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub LargestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargestToolStripMenuItem.Click
        Dim oActiveX As Object
        Try
            oActiveX = WebBrowser1.ActiveXInstance
            oActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 140, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub SmallestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallestToolStripMenuItem.Click
        Dim oActiveX As Object
        Try
            oActiveX = WebBrowser1.ActiveXInstance
            ' Smallest uses 100 percent, which is normal size. No item in this menu zooms out
            ' below it.
            oActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 100, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

End Class
