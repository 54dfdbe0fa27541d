''' <summary>
''' User information: the user's name, the company's name and the page size every section list is
''' paged by (0 shows a list as one page). Kept in the registry through GetFromReg/SaveToReg under
''' "UserName", "CompanyName" and "PageSize", and in the globals the program reads.
''' </summary>
Public Class frmParam

    Private Sub frmParam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUserName.Text = GetFromReg("UserName")
        txtCompanyName.Text = GetFromReg("CompanyName")
        txtPageSize.Text = GetFromReg("PageSize")
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        gsUserName = txtUserName.Text.Trim()
        gsCompanyName = txtCompanyName.Text.Trim()
        ' Val reads text that is not a number as 0, which shows each list as one page.
        glPageSize = CInt(Val(txtPageSize.Text))
        SaveToReg("UserName", gsUserName)
        SaveToReg("CompanyName", gsCompanyName)
        SaveToReg("PageSize", glPageSize)
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
