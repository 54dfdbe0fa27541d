Imports System.Data.OleDb

''' <summary>
''' The start, and the main form: it stays hidden while the program runs and opens the form the
''' licence state calls for, as registration, activation and renewal write it: no Registration row,
''' registration; no Product_No row, activation; End_Date passed or Lock_Status not the value
''' registration and renewal write, renewal; else the main window, once per licence
''' (User_Details.Login_User against the count registration stores encrypted in clientMsg).
''' </summary>
Public Class frmReg

    Private Sub frmReg_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Hide()
        Try
            gsUserName = GetFromReg("UserName")
            gsCompanyName = GetFromReg("CompanyName")
            ' 0 shows every list on one page.
            glPageSize = Val(GetFromReg("PageSize", "0"))
            Dim user As DataTable = Rows("select * from User_Details")
            Dim target As Form
            If Rows("select * from Registration").Rows.Count = 0 Then
                target = frmRegistration
            ElseIf Rows("select * from Product_No").Rows.Count = 0 Then
                target = frmProductActivation
            ElseIf user.Rows.Count = 0 OrElse user.Rows(0)("Lock_Status").ToString <> "KmAcFrjqexU=" OrElse CDate(user.Rows(0)("End_Date").ToString) < Date.Today Then
                target = frmRenewal
            ElseIf Val(user.Rows(0)("Login_User").ToString) >= Val(Encrypt_Decrypt.Decrypt(user.Rows(0)("clientMsg").ToString, "VAT")) Then
                MessageBox.Show("All licences of this copy are in use.", "MVAT Viewer", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            Else
                Using con As New OleDbConnection(My.Settings.con)
                    con.Open()
                    Dim cmd As New OleDbCommand("update User_Details set Login_User=?", con)
                    cmd.Parameters.AddWithValue("@Login_User", Val(user.Rows(0)("Login_User").ToString) + 1)
                    cmd.ExecuteNonQuery()
                End Using
                target = frmMainMDI
            End If
            AddHandler target.FormClosed, AddressOf Target_FormClosed
            target.Show()
        Catch ex As Exception
            MessageBox.Show("Start:" & ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>Ends the program when the form it opened closes and no other form is left showing.</summary>
    Private Sub Target_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        RemoveHandler CType(sender, Form).FormClosed, AddressOf Target_FormClosed
        If Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f IsNot sender AndAlso f.Visible) Then Me.Close()
    End Sub

    Private Function Rows(ByVal sql As String) As DataTable
        Dim ds As New DataSet
        Using con As New OleDbConnection(My.Settings.con)
            Dim da As New OleDbDataAdapter(sql, con)
            da.Fill(ds, "t")
        End Using
        Return ds.Tables("t")
    End Function

End Class
