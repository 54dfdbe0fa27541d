' Shows and replaces the single registration record kept in an OLE DB database, using the
' connection string from My.Settings.con. On load, the form decides whether the backup button is
' visible, then DisplayRecord fills the shared DataSet and copies the first row into the text
' boxes. Saving works in two stages on the shared connection. First it clears Registration and
' inserts one row from the form. Then it clears User_Details and inserts one account row whose end
' date is 13 months ahead, before handing over to the product activation dialog.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO

Public Class frmRegistration
    ''' <summary>
    ''' Shared by DisplayRecord and btnSave_Click; each step closes it if it is open before
    ''' reopening, so no earlier state carries over.
    ''' </summary>
    Dim con As New OleDb.OleDbConnection
    ''' <summary>
    ''' Shared DataSet; table "reg" is filled both when the form shows the record and again during
    ''' save.
    ''' </summary>
    Dim ds As New DataSet


    Sub DisplayRecord()
        Try
            con.ConnectionString = My.Settings.con
            If con.State = ConnectionState.Open Then con.Close()
            con.Open()
            Dim da As New OleDbDataAdapter("select * from Registration order by License_Name", con)
            da.Fill(ds, "reg")
            con.Close()
            ' With no stored registration the fields stay blank, so the form doubles as a
            ' first-time entry screen.
            If ds.Tables("reg").Rows.Count > 0 Then
                date1.Text = Format(DateTime.Today, "dd-MM-yyyy")
                ' Row 0 is the first row alphabetically by License_Name, because of the query's
                ' ORDER BY.
                username.Text = ds.Tables("reg").Rows(0)("License_Name")
                address2.Text = ds.Tables("reg").Rows(0)("Address2").ToString
                address1.Text = ds.Tables("reg").Rows(0)("Address1").ToString
                address3.Text = ds.Tables("reg").Rows(0)("Address3").ToString
                teleno.Text = ds.Tables("reg").Rows(0)("teleno").ToString
                EmailID.Text = ds.Tables("reg").Rows(0)("EmailID").ToString
                Remark.Text = ds.Tables("reg").Rows(0)("Remark").ToString
                No_of_Licenses.Text = ds.Tables("reg").Rows(0)("No_of_Licenses").ToString
                ' login_id is kept in Label14 so that save can write it back unchanged.
                Label14.Text = ds.Tables("reg").Rows(0)("login_id").ToString
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Display Record 109:" & ex.Message)
        End Try

    End Sub


    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim fileInfo As FileInfo = New FileInfo(System.Windows.Forms.Application.ExecutablePath)
            Dim strPath As String = fileInfo.DirectoryName
            strPath = strPath + "\Backup"
            ' Button1 is shown only when Dir returns an empty string for the Backup path beside
            ' the executable.
            If Dir(strPath) = "" Then
                Button1.Visible = True
            Else
                Button1.Visible = False
            End If
            DisplayRecord()
            ' Set again after DisplayRecord, because that method sets the date only when a row
            ' exists and swallows its own errors.
            date1.Text = Format(DateTime.Today, "dd-MM-yyyy")

        Catch ex As Exception
            MessageBox.Show("Registration Load 110 :" & ex.Message)

        End Try


    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' If both fields are empty, focus goes to the user name first.
            If username.Text = String.Empty Or No_of_Licenses.Text = String.Empty Then
                MessageBox.Show("Please enter User Name and No_Of_License", "Compulsarry Fields", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                If username.Text = "" Then
                    username.Focus()
                ElseIf No_of_Licenses.Text = String.Empty Then
                    No_of_Licenses.Focus()
                End If
                Exit Sub
            Else

                If Label14.Text = "" Then
                    ' An empty login_id is stored as "0" rather than as an empty string.
                    Label14.Text = "0"
                End If
                con.ConnectionString = My.Settings.con

                If con.State = ConnectionState.Open Then con.Close()
                con.Open()
                Dim da_new As New OleDbDataAdapter("select * from Registration order by License_Name", con)
                da_new.Fill(ds, "reg")
                ' Every existing registration row is deleted before the insert, so the table ends
                ' up holding only the row just saved.
                If ds.Tables("reg").Rows.Count > 0 Then
                    Dim cmd1 As New OleDb.OleDbCommand("delete * from registration", con)
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()

                End If
                con.Close()
                If con.State = ConnectionState.Open Then con.Close()
                con.Open()


                ' The parameters are positional (?), so the AddWithValue calls must stay in the
                ' same order as the column list; their names are not used for matching.
                Dim str As String = "insert into registration (License_Name,Address2,Address1,Address3,teleno,EmailID,Remark,No_of_Licenses,login_id) values(?,?,?,?,?,?,?,?,?)"
                Dim cmd As New OleDb.OleDbCommand(str, con)
                cmd.Parameters.AddWithValue("@License_Name", username.Text)
                cmd.Parameters.AddWithValue("@Address2", address2.Text)
                cmd.Parameters.AddWithValue("@Address1", address1.Text)
                cmd.Parameters.AddWithValue("@Address3", address3.Text)
                cmd.Parameters.AddWithValue("@teleno", teleno.Text)
                cmd.Parameters.AddWithValue("@EmailID", EmailID.Text)
                cmd.Parameters.AddWithValue("@Remark", Remark.Text)
                cmd.Parameters.AddWithValue("@No_of_Licenses", No_of_Licenses.Text)
                cmd.Parameters.AddWithValue("@login_id", Label14.Text)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                con.Close()

                Dim enddate As Date
                ' "M" adds calendar months, so the end date falls 13 months after today, on the
                ' same day of the month where possible.
                enddate = DateAdd("M", 13, Now.Date)
                If con.State = ConnectionState.Open Then con.Close()
                con.Open()
                Dim da_new1 As New OleDbDataAdapter("select * from User_Details", con)
                Dim ds_new1 As New DataSet
                da_new1.Fill(ds_new1, "reg1")
                If ds_new1.Tables("reg1").Rows.Count > 0 Then
                    Dim cmd1 As OleDbCommand = New OleDbCommand("delete from User_Details", con)
                    cmd1.ExecuteNonQuery()
                    cmd1.Dispose()
                End If
                If con.State = ConnectionState.Open Then con.Close()
                con.Open()
                ' User_Details is likewise reduced to one row holding fixed credentials and a
                ' fixed Lock_Status value. clientMsg stores the trimmed licence count encrypted
                ' with Encrypt_Decrypt.Encrypt under the key "VAT".
                Dim cmd_usr_det As New OleDb.OleDbCommand("insert into User_Details (User_Name,User_Password,Lock_Status,End_Date,clientMsg) values('" & "Altanix" & "','" & "Altanix" & "','" & "KmAcFrjqexU=" & "','" & enddate & "','" & Encrypt_Decrypt.Encrypt(No_of_Licenses.Text.Trim(), "VAT") & "')", con)
                cmd_usr_det.ExecuteNonQuery()
                cmd_usr_det.Dispose()
                con.Close()

                MessageBox.Show("Registration Record Save successfully..")
                Me.Hide()
                frmSplash.Hide()
                ' ShowDialog blocks here until the activation form closes; this form and the
                ' splash stay hidden.
                frmProductActivation.ShowDialog()


            End If
        Catch ex As System.Data.SqlClient.SqlException
            MessageBox.Show("Save Click 111:" & ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Ends the whole application, not just this form.
        Application.Exit()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the backup form modally.
        frmBackup.ShowDialog()

    End Sub


End Class
