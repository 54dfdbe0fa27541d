' PLACEHOLDER: to be written.
Public Class Form2
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label12 As New Label
End Class
