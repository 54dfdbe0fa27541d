Imports ADODB
Public Class frmRenewal
    ''' <summary>
    ''' One connection object shared by every handler here; each handler sets its connection string
    ''' and closes it if open before reopening.
    ''' </summary>
    Dim con As New OleDb.OleDbConnection
    Dim StartTick As Long
    Private Sub frmRenewal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The string is assigned before the state check because ConnectionString cannot be
            ' changed while the connection is open.
            con.ConnectionString = My.Settings.con
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
            con.Open()
            ' Only one column is selected, so FieldCount is 1 and Label5 is overwritten for each
            ' row, ending with the login_id of the row whose License_Name sorts last.
            Dim co As New OleDb.OleDbCommand("select login_id from Registration order by License_Name ", con)
            Dim dth As OleDb.OleDbDataReader
            dth = co.ExecuteReader()
            Dim A As Integer = dth.FieldCount
            While dth.Read()

                If A = 1 Then
                    Me.Label5.Text = dth("login_id").ToString()
                End If

            End While
            ' The renewal number mixes the current time with the milliseconds since system start,
            ' so two opens in the same second still differ.
            StartTick = Environment.TickCount
            Dim d As Date = New DateTime
            d = DateTime.Now
            ' Fourteen digits in 12-hour form, well inside Int64; with TickCount added the hex
            ' form is about twelve digits.
            Dim r As String = d.ToString("yyyyMMddhhmmss")
            Dim num As Long
            num = Convert.ToInt64(r)
            num = num + StartTick
            Dim s As String = num.ToString("X")
            ' Takes hex characters two to six, so a value printed as "ABCDEF123456" gives "BCDEF"
            ' as the number shown to the user.
            Dim m As String = s.Substring(1, 5)

            lblRenewalNo.Text = m
        Catch ex As Exception
            MessageBox.Show("Renewal Load" & ex.Message)

        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
            con.ConnectionString = My.Settings.con
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
            con.Open()
            Dim da As New OleDb.OleDbDataAdapter("select Product_Activation_No from Product_No", con)
            Dim ds As New DataSet
            da.Fill(ds, "ren")
            Dim pr As String

            ' With no Product_No row, pr stays Nothing and the concatenation below yields just the
            ' renewal number.
            If ds.Tables("ren").Rows.Count > 0 Then
                pr = ds.Tables("ren").Rows(0)("Product_Activation_No").ToString()
            End If
            pr = lblRenewalNo.Text & pr
            ' The expected code is the encrypted renewal number plus activation number, with '+',
            ' '/', '=' and backslash pairs removed and upper-cased so it can match the upper-case
            ' boxes.
            Dim prd As String = Encrypt_Decrypt.Encrypt(pr.Trim(), "VAT")
            prd = prd.Replace("+", "")
            prd = prd.Replace("/", "")
            prd = prd.Replace("\\", "")
            prd = prd.Replace("=", "")
            prd = prd.ToUpper()
            ' All three boxes must be filled and each must trim to exactly three characters,
            ' giving nine typed characters to compare.
            If txtAct1.Text = "" Or txtAct2.Text = "" Or txtAct3.Text = "" Then
                MessageBox.Show("Please Enter Valid Product Activation No")
                Exit Sub
            End If
            If Len(txtAct1.Text.Trim()) <> 3 Or Len(txtAct2.Text.Trim()) <> 3 Or Len(txtAct3.Text.Trim()) <> 3 Then
                MessageBox.Show("Please Enter Valid Product Activation No")
                Exit Sub
            End If
            ' A result shorter than nine characters is kept whole and can never equal the
            ' nine-character input.
            If Len(prd) > 9 Then
                prd = prd.Substring(0, 9)
            End If
            pr = txtAct1.Text & txtAct2.Text & txtAct3.Text
            ' On a mismatch nothing is written and only the failure message appears.
            If prd = pr Then

                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Open()
                Dim da3 As New OleDb.OleDbDataAdapter("select End_Date,Lock_Status from User_Details", con)
                Dim ds3 As New DataSet
                da3.Fill(ds3, "ren1")
                Dim dte As Date
                ' With no User_Details rows the form stays open and no message is shown.
                If ds3.Tables("ren1").Rows.Count > 0 Then

                    ' Only the first row's End_Date is read, parsed from its text with the current
                    ' culture, then moved forward one year.
                    dte = CDate(ds3.Tables("ren1").Rows(0)("End_Date").ToString())
                    dte = dte.AddYears(1)
                    If con.State = ConnectionState.Open Then
                        con.Close()
                    End If
                    con.Open()
                    ' The statement has no WHERE clause, so every User_Details row gets the new
                    ' end date and lock status; OleDb binds the '?' by position, not by the
                    ' parameter name.
                    Dim cmd As New OleDb.OleDbCommand("update User_Details set End_Date=?, Lock_Status='KmAcFrjqexU='", con)
                    cmd.Parameters.Add("@End_Date", OleDb.OleDbType.Date).Value = dte
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    con.Close()
                    MessageBox.Show("Renewal of License Done Successfully...")
                    Me.Close()
                    ' Starts a new instance of the application after this form closes, so it loads
                    ' with the updated row.
                    Application.Restart()

                End If

            Else
                MsgBox("Renewal of License not Done...")
            End If


        Catch ex As Exception
            MessageBox.Show("Renewal Ok 118:" & ex.Message)
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub
    Private Sub txtAct1_Change()
    End Sub
    Private Sub txtAct1_KeyPress(ByVal KeyAscii As Integer)
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
    End Sub
    Private Sub txtAct2_Change()
    End Sub
    Private Sub txtAct2_KeyPress(ByVal KeyAscii As Integer)
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
    End Sub
    Private Sub txtAct3_KeyPress(ByVal KeyAscii As Integer)
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
    End Sub

    ''' <summary>
    ''' Once three characters are entered, focus moves to the next box, then to OK after the third
    ''' box.
    ''' </summary>
    Private Sub txtAct1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct1.TextChanged
        If Len(txtAct1.Text) = 3 Then
            txtAct2.Focus()
        End If
    End Sub

    Private Sub txtAct2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct2.TextChanged
        If Len(txtAct2.Text) = 3 Then
            txtAct3.Focus()
        End If
    End Sub

    Private Sub txtAct3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct3.TextChanged
        If Len(txtAct3.Text) = 3 Then
            btnOK.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lower-case keys are inserted as upper case at the caret, replacing any selection, and the
    ''' original key is suppressed.
    ''' </summary>
    Private Sub txtAct3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct3.KeyPress
        If Char.IsLower(e.KeyChar) Then
            Me.txtAct3.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True ' Tell the control to stop processing this key - its handled
        End If
    End Sub

    Private Sub txtAct2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct2.KeyPress
        If Char.IsLower(e.KeyChar) Then
            Me.txtAct2.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True ' Tell the control to stop processing this key - its handled
        End If
    End Sub

    Private Sub txtAct1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct1.KeyPress
        If Char.IsLower(e.KeyChar) Then
            Me.txtAct1.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True ' Tell the control to stop processing this key - its handled
        End If
    End Sub

    Private Sub CopyProductNoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyProductNoToolStripMenuItem.Click
        Try
            ' Passing True keeps the renewal number on the clipboard after the application exits.
            Clipboard.SetDataObject(lblRenewalNo.Text, True)
        Catch ex As Exception
            MessageBox.Show("Copy Renewal No 119:" & ex.Message)
        End Try

    End Sub
End Class
