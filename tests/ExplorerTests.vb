''' <summary>
''' Opens the explorer from the Utilities menu on a fresh database and expects 15 sections, each
''' holding entries. Selecting the second entry of Schedule A and of Notifications must show, after
''' Pump, the heading of the row whose ID is that node's Tag, with no link starting "Show ". The
''' Finally closes the explorer and hides the main window even when a check fails.
''' </summary>
Public Class ExplorerTests

    <Fact>
    Public Sub ChosenEntriesOfTwoSectionsShowTheirPagesInTheExplorerWithoutTheListLink()
        FreshDatabase()
        Dim main As frmMainMDI = OpenMain()
        main.UtilitiesViewExplorer.PerformClick()
        Dim explorer As frmExplorer = main.MdiChildren.OfType(Of frmExplorer)().Single()
        Try
            Assert.Equal(15, explorer.tvSections.Nodes.Count)
            Assert.All(explorer.tvSections.Nodes.Cast(Of TreeNode)(), Sub(section) Assert.NotEmpty(section.Nodes))
            For Each pick In {New With {.Section = "Schedule A", .Table = "Schedule"}, New With {.Section = "Notifications", .Table = "Notifications"}}
                Dim entry As TreeNode = explorer.tvSections.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = pick.Section).Nodes(1)
                explorer.tvSections.SelectedNode = entry
                Pump()
                Assert.Contains(Query("select Heading from " & pick.Table & " where ID=" & CLng(entry.Tag)).Rows(0)(0).ToString, Shown(explorer.WebBrowser))
                Assert.DoesNotContain(Links(explorer.WebBrowser), Function(link) link.Text.StartsWith("Show "))
            Next
        Finally
            explorer.Close()
            main.Hide()
        End Try
    End Sub

End Class
