' PLACEHOLDER: to be written.
Public Class frmCheckUpdates
    Inherits System.Windows.Forms.Form
End Class
