Partial Public Class frmMegaSearch

    ''' <summary>"Register Software" opens the licence-key form.</summary>
    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        License.Show()
    End Sub

End Class
