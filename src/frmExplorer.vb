Imports System.Data.OleDb

''' <summary>
''' The explorer window: a child of the main window whose browser shows the pages the modules
''' write when they are asked for one from the explorer (their fromExplorer branch). The tree
''' beside it lists every section's entries; choosing one asks its section for that page.
''' </summary>
Public Class frmExplorer

    Private Sub frmExplorer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        tvSections.Nodes.Clear()
        ' Schedules and forms share a table each; a parameter picks the section's rows.
        Const schedules As String = "select ID, ScheduleID + ' - ' + Heading from Schedule where individual=false and scheduleType=? order by val(pid),gid,id"
        Const forms As String = "select ID, FormName + ' - ' + Heading from vForm where FormType=? order by val(pid),gid,id"
        Try
            AddSection("Schedule A", AddressOf ShowScheduleA, schedules, "A")
            AddSection("Schedule B", AddressOf ShowScheduleB, schedules, "B")
            AddSection("Schedule C", AddressOf ShowScheduleC, schedules, "C")
            AddSection("Schedule D", AddressOf ShowScheduleD, schedules, "D")
            AddSection("Schedule E", AddressOf ShowScheduleE, schedules, "E")
            AddSection("Acts", AddressOf ShowAct, "select ID, ActID + ' - ' + Heading from Acts where individual=false order by val(pid),gid,id")
            AddSection("Rules", AddressOf ShowRule, "select ID, RuleID + ' - ' + Heading from Rules where individual=false order by val(pid),gid,id")
            AddSection("Notifications", AddressOf ShowNotification, "select ID, NotificationID + ' - ' + Heading from Notifications order by val(pid),gid,id")
            AddSection("Circulars", AddressOf ShowCirculars, "select ID, CircularNo + ' - ' + Subject from Circular order by val(pid),gid,id")
            AddSection("Internal Circulars", AddressOf ShowInternalCircular, "select ID, CircularNo + ' - ' + Subject from InternalCircular order by val(pid),gid,id")
            AddSection("Rule Forms", AddressOf ShowVForm, forms, "R")
            AddSection("Notification Forms", AddressOf ShowVFormsN, forms, "N")
            AddSection("Misc Forms", AddressOf ShowVFormP, forms, "P")
            AddSection("DDQs", AddressOf ShowDDQs, "select ID, DDQRefNo + ' - ' + Heading from DDQ order by val(pid),gid,id")
            AddSection("Lists", AddressOf ShowPrintableList, "select ID, ShortNo + ' - ' + Heading from List order by val(pid),gid,id")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>Adds a section's node, which keeps the routine that shows an entry, with one node per entry keeping its ID.</summary>
    Private Sub AddSection(ByVal title As String, ByVal show As Action(Of Long, Boolean), ByVal sql As String, ByVal ParamArray values() As String)
        Dim ds As New DataSet
        Using con As New OleDbConnection(My.Settings.con)
            Dim da As New OleDbDataAdapter(sql, con)
            For Each value As String In values
                da.SelectCommand.Parameters.AddWithValue("@value", value)
            Next
            da.Fill(ds, "entries")
        End Using
        Dim section As TreeNode = tvSections.Nodes.Add(title)
        section.Tag = show
        For Each entry As DataRow In ds.Tables("entries").Rows
            section.Nodes.Add(entry(1).ToString).Tag = CLng(entry(0))
        Next
    End Sub

    Private Sub tvSections_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvSections.AfterSelect
        If e.Node.Parent Is Nothing Then Exit Sub
        Try
            CType(e.Node.Parent.Tag, Action(Of Long, Boolean))(CLng(e.Node.Tag), True)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
