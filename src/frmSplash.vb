' PLACEHOLDER: to be written.
Public Class frmSplash
    Inherits System.Windows.Forms.Form
End Class
