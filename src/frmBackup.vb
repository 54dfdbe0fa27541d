Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' Import License: copies the licence rows (Registration, Product_No, User_Details) from the
''' database of an earlier installation that was activated there. A database without an activation
''' restores nothing.
''' </summary>
Public Class frmBackup

    ''' <summary>
    ''' The default source is the Backup\mVAt.mdb file under the program's own folder, which the
    ''' user can change by typing or browsing.
    ''' </summary>
    Private Sub frmBackup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPath.Text = Path.Combine(Application.StartupPath, "Backup\mVAt.mdb")
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim dlg As New OpenFileDialog With {.Filter = "Database (*.mdb)|*.mdb", .FileName = txtPath.Text}
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then txtPath.Text = dlg.FileName
    End Sub

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Try
            ' Windows accepts either path separator, so this checks the same file the connection
            ' below opens.
            If Not File.Exists(txtPath.Text.Replace("\", "/")) Then
                MessageBox.Show("Backup database not found.", "Import License", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Only the data-file part of the configured connection string is swapped for the
            ' chosen path, so the source keeps the same provider settings.
            Dim src As New OleDbConnection(My.Settings.con.Replace("|DataDirectory|\mVAt.mdb", txtPath.Text))
            Dim ds As New DataSet
            ' Each table is filled under its own name, and that fill order is the order they are
            ' replaced in below.
            For Each t As String In {"Registration", "Product_No", "User_Details"}
                Dim da As New OleDbDataAdapter("select * from " & t, src)
                da.Fill(ds, t)
            Next
            ' If any of the three tables is empty, the method stops before the current database is
            ' touched.
            If ds.Tables("Registration").Rows.Count = 0 Or ds.Tables("Product_No").Rows.Count = 0 Or ds.Tables("User_Details").Rows.Count = 0 Then
                MessageBox.Show("The backup holds no activated license.", "Import License", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim con As New OleDbConnection(My.Settings.con)
            con.Open()
            For Each table As DataTable In ds.Tables
                ' Each table is emptied, then the backup rows are inserted in its place.
                Dim del As New OleDbCommand("delete from " & table.TableName, con)
                del.ExecuteNonQuery()
                Dim names = table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray()
                For Each row As DataRow In table.Rows
                    ' One placeholder per column, so three columns give "values (?,?,?)".
                    Dim ins As New OleDbCommand("insert into " & table.TableName & " (" & String.Join(",", names) & ") values (" & String.Join(",", names.Select(Function(n) "?")) & ")", con)
                    For Each n As String In names
                        ' OleDb binds placeholders by position, so parameters are added in the
                        ' same column order.
                        ins.Parameters.AddWithValue("@" & n, row(n))
                    Next
                    ins.ExecuteNonQuery()
                Next
            Next
            con.Close()
            MessageBox.Show("License imported. Please start the program again.", "Import License")
            Application.Exit()
        Catch ex As Exception
            ' No transaction is used, so a failure partway leaves any tables already replaced as
            ' they are.
            MessageBox.Show("Import License:" & ex.Message)
        End Try
    End Sub

End Class
