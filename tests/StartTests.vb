''' <summary>
''' Opens the main window as the start does, checks that it is an MDI container whose first child is
''' a visible frmMegaSearch, then hides it.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub MainWindowOpensWithTheMegaSearchFormAsItsFirstChild()
        Dim main As frmMainMDI = OpenMain()
        Try
            Assert.True(main.IsMdiContainer)
            Assert.IsType(Of frmMegaSearch)(main.MdiChildren(0))
            Assert.True(main.MdiChildren(0).Visible)
        Finally
            main.Hide()
        End Try
    End Sub

End Class
