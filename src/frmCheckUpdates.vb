''' <summary>
''' The window the update check opens once the publisher's site answers: the version installed.
''' </summary>
Public Class frmCheckUpdates

    Private Sub frmCheckUpdates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = gcAppName & " version " & My.Application.Info.Version.ToString() & " is installed."
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
