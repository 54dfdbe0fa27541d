''' <summary>
''' Declares the Loading class, which has no members or behaviour of its own.
''' </summary>
Public Class Loading

End Class
