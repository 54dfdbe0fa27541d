' PLACEHOLDER: to be written.
Public Class frmBackup
    Inherits System.Windows.Forms.Form
End Class
