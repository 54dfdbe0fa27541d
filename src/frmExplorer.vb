''' <summary>
''' The explorer window: a child of the main window whose browser shows the pages the modules
''' write when they are asked for one from the explorer (their fromExplorer branch).
''' </summary>
Public Class frmExplorer

End Class
