''' <summary>
''' The toolbar's Help > About Us enables Timer1; its Tick stops it and opens the About window as
''' Help > About us does.
''' </summary>
Partial Public Class frmMegaSearch
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        frmAbout.Show(frmMainMDI)
    End Sub
End Class
