' PLACEHOLDER: to be written.
Public Class frmReg
    Inherits System.Windows.Forms.Form
End Class
