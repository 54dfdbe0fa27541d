' Shows prepared HTML pages from the html folder under the program's startup path in an embedded
' WebBrowser, and lets the user zoom, print-preview and save them. Each page button stores its
' file name in glpagename, builds the full path into currentFile, opens a modal loadanimated
' dialog and navigates only if that dialog closes with OK. Save copies whatever file currentFile
' names, so it has something to copy only after a page button has run. Browser progress and status
' text are pushed to controls on frmMainMDI, and zoom is sent as a command to the browser's
' ActiveX object.
Imports System.Drawing.Printing
Public Class frmEntireView
    ''' <summary>
    ''' Full path of the page most recently chosen by a page button, or of the last file saved. It
    ''' is Nothing until a button runs; VB string comparison treats Nothing as equal to "", so the
    ''' empty check in Save still rejects it.
    ''' </summary>
    Dim currentFile As String

    ''' <summary>
    ''' Loads PrintScheduleA.html using the same sequence as every other page button: set
    ''' glpagename, build currentFile, show the dialog, then navigate.
    ''' </summary>
    Private Sub btnSchA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchA.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            ' glpagename is assigned before the dialog is shown, so any code that runs while the
            ' dialog is open already sees the new page name.
            glpagename = "PrintScheduleA.html"
            ' A StartupPath of length 3 is a drive root such as C:\, which already ends in a
            ' backslash. For C:\ the result is C:\html\PrintScheduleA.html; for C:\App it is
            ' C:\App\html\PrintScheduleA.html.
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            ' ShowDialog blocks until loadanimated closes, so navigation always waits for it.
            resfrm = frm.ShowDialog()
            ' ShowDialog returns a DialogResult, whose ToString for OK is "OK". The page is loaded
            ' only when the dialog ends with OK. currentFile is set before this check either way, so
            ' a cancelled dialog still changes what Save copies.
            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            ' Unlike most page buttons here, errors are rethrown to the caller of the click
            ' handler instead of being shown in a message box.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Undoes any navigation whose URL contains a question mark by stepping back in history, so a
    ''' page reached with a query string does not stay on screen.
    ''' </summary>
    Private Sub WebBrowser_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser.Navigated
        Dim gslink As String
        ' sender is typed Object, so URL is resolved late, at run time; OriginalString keeps the
        ' URL as given, including any query part.
        gslink = sender.URL.OriginalString
        Try
            ' InStr returns the 1-based position of the first ? or 0 when there is none; any
            ' nonzero position converts to True.
            If InStr(1, gslink, "?") Then
                ' Any exception raised while going back is caught and ignored, leaving the current
                ' page displayed.
                WebBrowser.GoBack()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmEntireView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Same sequence for PrintScheduleB.html; from here on most page buttons report failures in a
    ''' message box.
    ''' </summary>
    Private Sub btnSchB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchB.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintScheduleB.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSchE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchE.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintScheduleE.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSchD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchD.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintScheduleD.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnSchC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchC.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintScheduleC.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            ' As in the PrintScheduleA button, errors are rethrown rather than shown.
            Throw ex
        End Try
    End Sub

    Private Sub BtnNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNotification.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintNotifications.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnRules_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRules.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintRules.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnDDQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDDQ.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintDDQs.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnIntCirculars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntCirculars.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintInternalCirculars.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnCirculars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCirculars.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintCirculars.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnActs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActs.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintActs.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the save dialog in the stored folder under the startup path, using the same
    ''' drive-root length rule as the page paths.
    ''' </summary>
    Private Sub toolsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolsave.Click
        If (Application.StartupPath.Length = 3) Then
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "stored"
        Else
            SaveFileDialog1.InitialDirectory = Application.StartupPath & "\stored"
        End If
        ' Each filter entry is a description followed by a pattern list; the first entry lists
        ' both .html and .rtf files.
        SaveFileDialog1.Filter = "HTML (*.html) |*.html;*.rtf|(*.txt) |*.txt|(*.*) |*.*"
        ' A copy is made only when the dialog is answered OK, a page has been chosen and the dialog
        ' holds a file name. Save copies the HTML file on disk, not the page as rendered or zoomed.
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK And currentFile <> "" And SaveFileDialog1.FileName <> "" Then
            Try
                ' Saving again onto the file already shown has nothing to copy.
                If String.Compare(System.IO.Path.GetFullPath(currentFile), System.IO.Path.GetFullPath(SaveFileDialog1.FileName), True) <> 0 Then
                    FileCopy(currentFile, SaveFileDialog1.FileName)
                End If
                ' currentFile now names the saved copy, so a later Save copies from that copy
                ' instead of from the html folder. This runs even when the copy step was skipped.
                currentFile = SaveFileDialog1.FileName
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub toolclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolclose.Click
        Close()
    End Sub


    Private Sub toolPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolPrint.Click

        ' Opens the browser's own print preview for the loaded document; printing goes through
        ' that dialog.
        Me.WebBrowser.ShowPrintPreviewDialog()
    End Sub

    ''' <summary>
    ''' Loads the same file as btnalpSch; the two buttons differ only in CommFlag, which is set to
    ''' True here before the dialog opens.
    ''' </summary>
    Private Sub BtnAlpComm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAlpComm.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintAlphaCommodity.html"
            CommFlag = True
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnMforms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMforms.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            ' The three forms buttons differ only in the page name they set; the rest of the path
            ' is identical.
            glpagename = "PrintFormsP.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()
            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnNForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNForms.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintFormsN.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()
            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnRforms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRforms.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintFormsR.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()
            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub BtnLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLists.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintPrintableList.html"
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()
            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnalpSch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnalpSch.Click
        Dim frm As loadanimated
        Dim resfrm As Object
        Try
            frm = New loadanimated
            glpagename = "PrintAlphaCommodity.html"
            ' False here and True in the BtnAlpComm handler; that value is all that distinguishes
            ' the two buttons.
            CommFlag = False
            If (Application.StartupPath.Length = 3) Then
                currentFile = Application.StartupPath & "html\" & glpagename
            Else
                currentFile = Application.StartupPath & "\html\" & glpagename
            End If
            resfrm = frm.ShowDialog()

            If (resfrm.ToString = "OK") Then
                Me.WebBrowser.Navigate(currentFile)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub WebBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser.DocumentCompleted

    End Sub

    ''' <summary>
    ''' Mirrors download progress onto the progress bar of the frmMainMDI default instance.
    ''' </summary>
    Private Sub WebBrowser_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser.ProgressChanged
        ' Visibility is decided before Maximum and Value are updated, so it compares the new
        ' maximum with the Value left by the previous event: if that event left the bar at 5000
        ' and this one reports a maximum of 5000, the bar is shown, otherwise it is hidden.
        If e.MaximumProgress = frmMainMDI.ProgressBar1.Value Then
            frmMainMDI.ProgressBar1.Show()
        Else
            frmMainMDI.ProgressBar1.Hide()
        End If
        ' Maximum is set before Value so the clamp below works against the current range;
        ' ProgressBar throws when Value is set above Maximum. For example, CurrentProgress 6000
        ' with MaximumProgress 5000 sets Value to 5000.
        frmMainMDI.ProgressBar1.Maximum = e.MaximumProgress
        ' The browser reports -1 once the download is complete: the bar is then full.
        frmMainMDI.ProgressBar1.Value = If(e.CurrentProgress < 0, e.MaximumProgress, Math.Min(e.CurrentProgress, e.MaximumProgress))
    End Sub

    Private Sub WebBrowser_StatusTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebBrowser.StatusTextChanged
        ' Copies the browser's status text into the main window's status label each time it
        ' changes.
        frmMainMDI.statusText.Text = (WebBrowser.StatusText)
    End Sub

    ''' <summary>
    ''' Sets the page zoom through the browser's ActiveX object. OLECMDID_OPTICAL_ZOOM takes the
    ''' zoom as a percentage, so 100 is normal size; the five menu items step through 100, 110, 120,
    ''' 130 and 140.
    ''' </summary>
    Private Sub SmallestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallestToolStripMenuItem.Click
        Dim objActiveX As Object
        Try
            ' ActiveXInstance is held as Object, so ExecWB is bound late and a failed call
            ' surfaces only at run time, in the Catch below.
            objActiveX = Me.WebBrowser.ActiveXInstance

            ' DONTPROMPTUSER applies the zoom without showing a dialog; the final argument passes
            ' no output buffer.
            objActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 100, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub SmallerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallerToolStripMenuItem.Click
        Dim objActiveX As Object
        Try
            objActiveX = Me.WebBrowser.ActiveXInstance

            ' 110 percent, one step above the Smallest item.
            objActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 110, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub MediemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediemToolStripMenuItem.Click
        Dim objActiveX As Object
        Try
            objActiveX = Me.WebBrowser.ActiveXInstance

            ' 120 percent, the middle of the five steps.
            objActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 120, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub LargerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargerToolStripMenuItem.Click
        Dim objActiveX As Object
        Try
            objActiveX = Me.WebBrowser.ActiveXInstance

            ' 130 percent.
            objActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 130, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    Private Sub LargestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargestToolStripMenuItem.Click
        Dim objActiveX As Object
        Try
            objActiveX = Me.WebBrowser.ActiveXInstance

            ' 140 percent, the largest step; choosing Smallest is the way back to normal size.
            objActiveX.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 140, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

End Class
