Imports ADODB

''' <summary>The Jet stand-in as the program reads and writes through it.</summary>
Public Class JetTests

    ''' <summary>
    ''' Opens a client-cursor recordset on the shared connection and detaches it before the
    ''' connection closes, so it stays readable afterwards. The Finally closes the connection even
    ''' when the query fails, and the exception still reaches the caller, which JetSqlRulesHold
    ''' checks through cn.State.
    ''' </summary>
    Private Shared Function Open(ByVal sql As String) As Recordset
        Dim rs As New Recordset
        rs.CursorLocation = CursorLocationEnum.adUseClient
        MdlMain.cn.Open()
        Try
            rs.Open(sql, MdlMain.cn)
            rs.ActiveConnection = Nothing
        Finally
            MdlMain.cn.Close()
        End Try
        Return rs
    End Function

    <Fact>
    Public Sub ActsListPageIsFilledFromTheDatabase()
        FreshDatabase()
        OpenMain()
        ' With glPageSize at 0, the checks below expect every heading on the one page that
        ' ActsLoad writes.
        MdlMain.glPageSize = 0
        Acts.ActsLoad()
        Dim page As String = File.ReadAllText(Path.Combine(Folder, "HTML", "ActsHome.html"))
        ' For each val(pid) among rows not marked individual, picks the row with the highest id,
        ' the latest of its group; every such heading must appear in the written page.
        Dim headings As DataTable = Query("select Heading from Acts where id in (select max(id) from Acts where individual=false group by val(pid)) and individual=false")
        Assert.NotEmpty(headings.Rows)
        For Each r As DataRow In headings.Rows
            Assert.Contains(r("Heading").ToString(), page)
        Next
    End Sub

    <Fact>
    Public Sub RegistrationIsSavedAndReadBack()
        FreshDatabase()
        Dim reg As New frmRegistration
        reg.Show()
        reg.username.Text = "Test Trader"
        reg.No_of_Licenses.Text = "2"
        Dim said As List(Of String) = Answering(DialogResult.OK, Sub() reg.btnSave.PerformClick())
        Assert.Contains(said, Function(s) s.Contains("Registration Record Save successfully"))
        Dim again As New frmRegistration
        again.DisplayRecord()
        Assert.Equal("Test Trader", again.username.Text)
        Assert.Equal("2", again.No_of_Licenses.Text)
        Assert.Equal(DateAdd("M", 13, Today), CDate(Query("select End_Date from User_Details").Rows(0)("End_Date")))
        reg.Dispose()
        again.Dispose()
    End Sub

    <Fact>
    Public Sub PagingFollowsAdoOnALastShortPage()
        ' With n records and a page size of n - 1 there are two pages, the second holding only the
        ' last record. For n = 5 the pages hold 4 and 1, so page 2 starts at position 5, one
        ' MoveNext reaches EOF, page 3 does not exist, and a field read at EOF throws.
        Dim rs As Recordset = Open("select id from Acts")
        Dim n As Integer = rs.RecordCount
        rs.PageSize = n - 1
        Assert.Equal(2, rs.PageCount)
        rs.AbsolutePage = 2
        Assert.Equal(n, rs.AbsolutePosition)
        Assert.Equal(2, rs.AbsolutePage)
        rs.MoveNext()
        Assert.True(rs.EOF)
        Assert.ThrowsAny(Of Exception)(Sub() rs.AbsolutePage = 3)
        Assert.ThrowsAny(Of Exception)(Function() rs.Fields("id").Value)
    End Sub

    <Fact>
    Public Sub JetSqlRulesHold()
        ' val reads the leading number of the text, so '10abc' gives 10 and the rows sort
        ' numerically as 2, 9, 10 rather than as text; each value comes back as a Double.
        Dim rs As Recordset = Open("select val(x) as v from (select '9' as x union all select '10abc' union all select '2') order by val(x)")
        Dim order As New List(Of Object)
        For i As Integer = 1 To rs.RecordCount
            order.Add(rs("v").Value)
            rs.MoveNext()
        Next
        Assert.Equal(New Object() {2.0, 9.0, 10.0}, order.ToArray())
        ' In Jet SQL, + joins text, and the #…# literal is read month first and comes back as ISO
        ' date text.
        rs = Open("select 'A' + '-' + 'b' as t, #04/01/2006# as d")
        Assert.Equal("A-b", rs.Fields("t").Value)
        Assert.Equal("2006-04-01", rs.Fields("d").Value)
        Assert.ThrowsAny(Of Exception)(Function() Open("select * from NoSuchTable"))
        ' The failing Open above must still have closed the shared connection through its Finally.
        Assert.Equal(ObjectStateEnum.adStateClosed, MdlMain.cn.State)
    End Sub

End Class
