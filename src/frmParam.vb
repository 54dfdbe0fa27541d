' PLACEHOLDER: to be written.
Public Class frmParam
    Inherits System.Windows.Forms.Form
End Class
