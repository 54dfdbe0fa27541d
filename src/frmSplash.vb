''' <summary>The splash window: the product's logo and name. frmRegistration hides it on save.</summary>
Public Class frmSplash

End Class
