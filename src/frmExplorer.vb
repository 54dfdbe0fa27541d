' PLACEHOLDER: to be written.
Public Class frmExplorer
    Inherits System.Windows.Forms.Form
    Friend WithEvents WebBrowser As New WebBrowser
End Class
