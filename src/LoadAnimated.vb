''' <summary>
''' Splash that rebuilds the printable page named by glpagename as soon as it loads, then closes
''' with an OK result, or Abort when building the page failed.
''' </summary>
Public Class loadanimated

    Private Sub loadanimated_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both flags must be set before RunWorkerAsync, because the worker rejects changes to them
        ' while it is busy.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        ' Runs DoWork on a thread-pool thread so the form can paint while the page is rebuilt; the
        ' completion handler is raised back on the UI thread.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Keeps the finished splash on screen for one more second, blocking the UI thread during
        ' the wait.
        System.Threading.Thread.Sleep(1000)
        ' An exception raised in DoWork is not seen on the worker thread; it arrives here as
        ' e.Error and turns the result into Abort.
        If e.Error IsNot Nothing Then
            DialogResult = Windows.Forms.DialogResult.Abort
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
        ' The DialogResult set just above is what ShowDialog returns to the caller once the form
        ' closes.
        Me.Close()
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

    End Sub


    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try

            ' Builds the target path as the "html" folder under the startup folder, plus the page
            ' name.
            Dim tempPath As String = System.Windows.Forms.Application.StartupPath & "\html\" & glpagename

            ' Only an existing file is rewritten; if it is absent, nothing is written and the form
            ' still ends with OK.
            If System.IO.File.Exists(tempPath) = True Then

                ' FileMode.Create truncates the current contents before anything new is written.
                Dim fs As New IO.FileStream(tempPath, IO.FileMode.Create, System.IO.FileAccess.Write)
                Dim sw As New IO.StreamWriter(fs, System.Text.Encoding.Default)


                Try
                ' The name must match a case label exactly; any other name leaves the file
                ' truncated to empty.
                Select Case glpagename

                    Case "PrintScheduleA.html"
                        sw.Write(ScheduleA.ScheduleAHistoryTemp())


                    Case "PrintScheduleB.html"
                        sw.Write(ScheduleB.ScheduleBHistoryTemp())

                    Case "PrintScheduleC.html"
                        sw.Write(ScheduleC.ScheduleCHistoryTemp())

                    Case "PrintScheduleD.html"
                        sw.Write(ScheduleD.ScheduleDHistoryTemp())

                    Case "PrintScheduleE.html"
                        sw.Write(ScheduleE.ScheduleEHistoryTemp())

                    Case "PrintNotifications.html"
                        sw.Write(Notifications.NotificationHistoryTemp)

                    Case "PrintRules.html"
                        sw.Write(Rules.RulesHistoryTemp())

                    Case "PrintDDQs.html"
                        sw.Write(DDQs.DDQHistoryTemp())

                    Case "PrintInternalCirculars.html"
                        sw.Write(InternalCirculars.InternalCircularHistoryTemp())

                    Case "PrintCirculars.html"
                        sw.Write(Circulars.CircularHistorytemp())

                    Case "PrintActs.html"
                        sw.Write(Acts.ActsHistoryTemp())

                    Case "PrintAlphaCommodity.html"
                        sw.Write(Alpha.AlphabeticalHistoryTemp(CommFlag))

                    Case "PrintFormsP.html"
                        sw.Write(PForms.VFormsPHistoryTemp())

                    Case "PrintFormsN.html"
                        sw.Write(NForms.vFormsNHistoryTemp())

                    Case "PrintFormsR.html"
                        sw.Write(vForms.vFormsHistoryTemp())

                    Case "PrintPrintableList.html"
                        sw.Write(List.PrintableListHistoryTemp())


                End Select

                Finally
                ' Runs even if a generator throws: the writer is flushed and closed before the
                ' stream, so a partial or empty page may remain.
                sw.Close()
                fs.Close()
                End Try

            End If
        Catch ex As Exception
            ' Rethrowing hands the failure to the worker, which reports it to the completion
            ' handler as e.Error.
            Throw ex
        End Try

    End Sub


End Class
