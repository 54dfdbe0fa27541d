' PLACEHOLDER: to be written.
Partial Public Class frmMegaSearch
    Public Sub AlphaSearchList(ByVal pg As Integer, ByVal fromMenu As Boolean, ByVal matchtype As Integer)
    End Sub
End Class
