Imports System.Data.OleDb

''' <summary>
''' Software details: the product, its version, the registered name and the licence end date.
''' Label12 shows the days left that License writes into it.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblProduct.Text = gcAppName
            lblVersion.Text = Application.ProductVersion
            Dim con As New OleDbConnection(My.Settings.con)
            Dim ds As New DataSet
            Dim da As New OleDbDataAdapter("select License_Name from Registration", con)
            da.Fill(ds, "reg")
            Dim da1 As New OleDbDataAdapter("select End_Date from User_Details", con)
            da1.Fill(ds, "usr")
            If ds.Tables("reg").Rows.Count > 0 Then lblLicenseName.Text = ds.Tables("reg").Rows(0)("License_Name").ToString
            If ds.Tables("usr").Rows.Count > 0 Then lblEndDate.Text = Format(CDate(ds.Tables("usr").Rows(0)("End_Date").ToString), "dd-MM-yyyy")
        Catch ex As Exception
            MessageBox.Show("Software Details:" & ex.Message)
        End Try
    End Sub

End Class
