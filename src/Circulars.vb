' Builds HTML pages about circulars from the Circular table through ADODB, writes them as files
' under the application's HTML folder and points a WebBrowser control at them. CircularsLoad and
' CircularsNavigation write the paged list produced by makeHTMLCirculars to CircularHome.html.
' ShowCirculars writes a detail page for one circular with links to the other rows sharing its
' PID, while CircularHistory and CircularHistorytemp return print-style markup for one record or
' for the whole table. Each query opens the shared connection cn, reads into a client-side
' recordset, detaches it by clearing ActiveConnection and closes cn again, so the rows stay
' readable after the connection is closed. The field CircularWise must be set before
' makeHTMLCirculars runs, because it picks both the query filter and the heading shown above the
' list.
Imports System.io
Imports ADODB
Module Circulars
    ''' <summary>
    ''' Module-level query text, assigned by makeHTMLCirculars, ShowCirculars and CircularHistory.
    ''' CircularHistorytemp declares a local of the same name, so it leaves this value alone.
    ''' </summary>
    Private strSQL As String
    Private Const OrderByField As String = "val(pid) desc,gid desc ,id desc"

    ''' <summary>
    ''' Picks which classification makeHTMLCirculars lists. An enum field that has never been set
    ''' holds 0, which is CircularAll, so the unfiltered list is the default.
    ''' </summary>
    Public CircularWise As CircularWiseDataType

    ''' <summary>
    ''' Each value other than CircularAll maps to one boolean column in the list query: Act to
    ''' Actwise, Rule to Rulewise, Notification to Notificationwise, Schedule to Schedulewise,
    ''' myList to Listwise, DDQ to DDQwise and Form to Formwise. The same value also chooses the
    ''' label printed above the list.
    ''' </summary>
    Public Enum CircularWiseDataType
        CircularAll = 0
        CircularAct = 1
        CircularRule = 2
        CircularNotification = 3
        CircularSchedule = 4
        CircularmyList = 5
        CircularDDQ = 6
        CircularForm = 7
    End Enum
    Private POO As String

    ''' <summary>
    ''' Renders page 1 of the list with the default data source, saves it as CircularHome.html and
    ''' shows it in frmhtml. Any error is rethrown to the caller.
    ''' </summary>
    Sub CircularsLoad()
        Try
            Dim fs As Object
            Dim s As StreamWriter
            ' The integer 1 is converted to the String parameter pg, and the optional fromSearch
            ' argument is left at 0. That means the query result is listed and the pager links
            ' point at CircularHome.html.
            Dim html As String = makeHTMLCirculars(1)
            'Creating HTML Page
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates an existing file, so each call replaces the previous
                ' list page rather than appending to it.
                fs = New FileStream(Application.StartupPath + "HTML\CircularHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath + "\HTML\CircularHome.html", FileMode.Create, FileAccess.Write)
            End If
            ' Encoding.Default is the system ANSI code page. The markup declares windows-1252, so
            ' the two agree on machines using that code page.
            s = New StreamWriter(fs, System.Text.Encoding.Default)
            s.Write(html)
            ' Closing the writer flushes it and closes the FileStream under it. That has to happen
            ' before Navigate, or the browser could read a partly written file.
            s.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "HTML\CircularHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "\HTML\CircularHome.html")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the full HTML of one page of the circular list. pg is the page number as text and is
    ''' compared with numbers through implicit conversion. fromSearch chooses the rows and the file
    ''' name used in the pager links: 0 lists the query result under CircularHome.html, 1 lists
    ''' rsCirculars under Searchlist.html, and 2 lists rsMegaSearch under MegaList.html. The query
    ''' below runs for every value of fromSearch; for 1 and 2 its result is then replaced.
    ''' </summary>
    Function makeHTMLCirculars(ByVal pg As String, Optional ByVal fromSearch As Integer = 0) As String
        Dim rs As New ADODB.Recordset
        Dim i, k As Integer
        Dim numRecords, j As Long
        Dim AltColor As Integer
        Dim HTMLstring As String
        'Create HTML String
        'Open recordset with a SQL string    
        Dim fileName As String

        Try
            'display circular According to user selection
            If CircularWise = CircularWiseDataType.CircularAll Then
                ' For each pid group this keeps either every row whose gid equals the group's
                ' highest gid, when that gid is not 0, or the row with the highest id when the
                ' group's gids sum to 0. Example: pid 5 with rows (id 10, gid 0), (11, 1), (12, 2)
                ' keeps id 12, and pid 6 with (20, 0), (21, 0) keeps id 21. val(pid) sorts by the
                ' numeric value of pid, so in descending order 10 comes before 9.
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularAct Then
                ' This is the same latest-per-pid query with one extra boolean filter. The
                ' branches below differ from it only in which column they test.
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (Actwise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularRule Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (Rulewise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularNotification Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (Notificationwise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularSchedule Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (Schedulewise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularmyList Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (Listwise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularDDQ Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (DDQwise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            ElseIf CircularWise = CircularWiseDataType.CircularForm Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m " & _
                "WHERE (Formwise =true) and (((m.ID) In (select id from Circular a  " & _
                "where gid = (select max(gid) from Circular b " & _
                "where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                "Or (m.ID) In (select max(id ) from Circular sub  " & _
                "where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
            End If
            ' The connection stays open only while the recordset is being filled. The Finally
            ' block closes it if an error occurs in between.
            cn.Open()
            With rs
                ' A client-side cursor loads the whole result locally. RecordCount, PageSize and
                ' AbsolutePage below depend on this.
                .CursorLocation = CursorLocationEnum.adUseClient
                'the entire recordset is available for paging
                .CursorType = CursorTypeEnum.adOpenDynamic
                'the .AbsolutePage property is supported by this...
                .LockType = LockTypeEnum.adLockReadOnly
                .Open(strSQL, cn)
                ' Clearing ActiveConnection detaches the recordset, so its rows can still be read
                ' after cn.Close on the next line.
                .ActiveConnection = Nothing
            End With
            cn.Close()
            'to Show the data in Lists
            If fromSearch = 1 Then
                ' The freshly queried recordset is swapped for rsCirculars. Paging and row output
                ' below then run over that recordset instead.
                rs = rsCirculars
                fileName = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                ' With fromSearch 2 the rows come from rsMegaSearch, and the page gets its own
                ' title while the head and body markup match the default list.
                rs = rsMegaSearch
                fileName = "MegaList.html"
                'For pageing
                HTMLstring = HTMLstring & " <html> "
                HTMLstring = HTMLstring & " <Head>"
                HTMLstring = HTMLstring & " <title> Mega Search List </title>"
                HTMLstring = HTMLstring + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div>" & _
                    "<script language='JavaScript' src='overlib.js'></script>"
                HTMLstring += " <link rel='stylesheet' href='ss.css' type='text/css'>"
                HTMLstring = HTMLstring & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                HTMLstring = HTMLstring & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                HTMLstring = HTMLstring & " </Head>"
                HTMLstring = HTMLstring & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            ElseIf fromSearch = 0 Then
                ' fileName is used only as the target of the Prev, numbered and Next pager links.
                ' Those links carry pg and searchtype=Circulars in their query string.
                fileName = "CircularHome.html"


                ' Starts from an empty string, so nothing earlier can leak into the page.
                HTMLstring = ""
                HTMLstring = HTMLstring & " <html> "
                HTMLstring = HTMLstring & " <Head>"
                HTMLstring = HTMLstring & " <title> Circular List </title>"
                HTMLstring = HTMLstring + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div>" & _
                    "<script language='JavaScript' src='overlib.js'></script>"
                HTMLstring += " <link rel='stylesheet' href='ss.css' type='text/css'>"
                HTMLstring = HTMLstring & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                HTMLstring = HTMLstring & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                HTMLstring = HTMLstring & " </Head>"
                HTMLstring = HTMLstring & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If
            HTMLstring = HTMLstring & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            HTMLstring = HTMLstring & " <tr>"

            If pg = 1 Then
                HTMLstring = HTMLstring & " <td class=ListHeading>"
                HTMLstring = HTMLstring + "<font class=bigfont ><b> Circulars</b></font>"
                HTMLstring = HTMLstring & " </td>"
            Else
                HTMLstring = HTMLstring & " <td class=ListHeading>"
                HTMLstring = HTMLstring + "<font class=bigfont ><b> Circulars</b></font>"
                HTMLstring = HTMLstring & " </td>"
            End If

            HTMLstring = HTMLstring & " </tr>"
            HTMLstring = HTMLstring & " </table>"


            'display label for Circular Classification according to user selection
            If CircularWise <> CircularWiseDataType.CircularAll Then
                HTMLstring = HTMLstring & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
                HTMLstring = HTMLstring & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
                HTMLstring = HTMLstring & " <tr>"
                HTMLstring = HTMLstring & " <td class=listnos>"
                If CircularWise = CircularWiseDataType.CircularAct Then
                    HTMLstring = HTMLstring & "<font><b><i>Act wise </i> Classification of Circulars</font></b>"
                ElseIf CircularWise = CircularWiseDataType.CircularRule Then
                    HTMLstring = HTMLstring & "<font><b><i>Rule wise </i>Classification of Circulars</font></b>"
                ElseIf CircularWise = CircularWiseDataType.CircularNotification Then
                    HTMLstring = HTMLstring & "<font><b><i>Notification wise </i>Classification of Circulars</font></b>"
                ElseIf CircularWise = CircularWiseDataType.CircularSchedule Then
                    HTMLstring = HTMLstring & "<font><b><i>Schedule wise </i>Classification of Circulars</font></b>"
                ElseIf CircularWise = CircularWiseDataType.CircularmyList Then
                    HTMLstring = HTMLstring & "<font><b><i>List wise </i>Classification of Circulars</font></b>"
                ElseIf CircularWise = CircularWiseDataType.CircularDDQ Then
                    HTMLstring = HTMLstring & "<font><b><i>DDQ wise </i>Classification of Circulars</font></b>"
                ElseIf CircularWise = CircularWiseDataType.CircularForm Then
                    HTMLstring = HTMLstring & "<font><b><i>Form wise </i> Classification of Circulars</font></b>"
                End If
                HTMLstring = HTMLstring & " </table>"
            End If

            HTMLstring = HTMLstring & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            ' An empty result skips paging and the table altogether and falls through to the "No
            ' Circulars Found" message.
            If rs.RecordCount > 0 Then
                ' A glPageSize of 0 means no paging. The page size becomes the record count, so
                ' PageCount is 1, and pg is forced to 1 to match.
                If Not (glPageSize = 0) Then
                    rs.PageSize = glPageSize
                Else
                    rs.PageSize = rs.RecordCount
                    pg = 1
                End If
                ' Setting AbsolutePage moves the cursor to the first record of page pg. The row
                ' loop below reads forward from that position.
                rs.AbsolutePage = pg
                ' On the last page the rows left are counted from the current position. With 23
                ' records and a page size of 10, page 3 starts at AbsolutePosition 21, so 23 - 21
                ' + 1 = 3. Any earlier page holds exactly glPageSize rows. With no paging
                ' PageCount is 1, so this branch yields RecordCount.
                If pg = rs.PageCount Then
                    numRecords = rs.RecordCount - rs.AbsolutePosition + 1
                Else
                    numRecords = glPageSize
                End If

                If Not (glPageSize = 0) Then
                    HTMLstring = HTMLstring & " <tr>"
                    HTMLstring = HTMLstring & " <td class=listnos>"
                    ' The shown range is computed from pg and glPageSize. Page 3 of 23 at 10 per
                    ' page reads "21 - 23": (3-1)*10+1 = 21 and (3-1)*10+3 = 23.
                    HTMLstring = HTMLstring & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> " & _
                        "|Showing records <font class=smallfont><b> " & (CDbl(pg) - 1) * glPageSize + 1 & " - " & (CDbl(pg) - 1) * glPageSize + numRecords & "</b></font> of <font class=smallfont><b>" & rs.RecordCount & "  </b></font>|<br>"
                    ' This repeats the outer test and is always true here, so the pager is built
                    ' whenever paging is on.
                    If Not (glPageSize = 0) Then
                        ' On page 1 Prev is written as plain text with its icon, because there is
                        ' no earlier page to link to.
                        If pg > 1 Then
                            HTMLstring = HTMLstring & " <a class=pgnolnk href=" & fileName & "?pg=" & pg - 1 & "&searchtype=Circulars>" & "<img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                        Else
                            HTMLstring = HTMLstring & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "

                        End If
                        ' Build page links
                        For i = 1 To rs.PageCount
                            If i <> pg Then
                                HTMLstring = HTMLstring & " <font class=smallfont><b><a class=pgnolnk href=" & fileName & "?pg=" & i & "&searchtype=Circulars>" & i & "</a></b></font>"
                            Else
                                HTMLstring = HTMLstring & " <font class=smallfont><b>" & i & "</b></font>"
                            End If
                        Next
                        ' Show Next link if there are more records
                        If pg < rs.PageCount Then
                            HTMLstring = HTMLstring & " | <a class=pgnolnk href=" & fileName & "?pg=" & pg + 1 & "&searchtype=Circulars>" & "Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                        Else
                            HTMLstring = HTMLstring & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"

                        End If
                    End If

                    HTMLstring = HTMLstring & " </td>"
                    HTMLstring = HTMLstring & " </tr>"
                Else
                    ' Without paging the header row shows just the total count instead of a pager.
                    HTMLstring = HTMLstring & " <tr>"
                    HTMLstring = HTMLstring & " <td class=listnos>"
                    HTMLstring = HTMLstring & " Total Entries  " & rs.RecordCount
                    HTMLstring = HTMLstring & " </td>"
                    HTMLstring = HTMLstring & " </tr>"
                End If
                HTMLstring = HTMLstring & " </table>"


                HTMLstring = HTMLstring & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"


                'Display the Data in a table(Circular List)
                HTMLstring = HTMLstring & " <tr>"
                HTMLstring = HTMLstring & " <td>"
                HTMLstring = HTMLstring & " <table width='100%' cellspacing='2' cellpadding='2'>"
                HTMLstring = HTMLstring & " <tr class=listheading>"
                HTMLstring = HTMLstring & " <td class=left width='30%'><b>Circular No</b></td>"
                HTMLstring = HTMLstring & " <td class=left width='15%'><b>Dated</b></td>"
                HTMLstring = HTMLstring & " <td class=left width='55%'><b>Subject</b></td>"
                HTMLstring = HTMLstring & " </tr>"


                ' AltColor flips on every row, so rows alternate between the altLight and altDark
                ' classes, starting with altLight.
                AltColor = 0
                ' Writes exactly numRecords rows from the AbsolutePage position, so MoveNext
                ' never runs past the page.
                For j = 0 To numRecords - 1
                    If AltColor = 0 Then
                        HTMLstring = HTMLstring & " <tr class=altLight>"
                        AltColor = 1
                    Else
                        HTMLstring = HTMLstring & " <tr class=altDark>"
                        AltColor = 0
                    End If
                    ' The circular number links to Circulars.html with the row's ID in the query
                    ' string, which is the key ShowCirculars looks records up by.
                    HTMLstring = HTMLstring & " <td class=left width='30%' valign=top><a class=pgnolnk href=Circulars.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("CircularNo").Value & "</a></td>"
                    HTMLstring = HTMLstring & " <td class=left width='15%' valign=top>" & rs.Fields("CDate").Value & "</td>"
                    HTMLstring = HTMLstring & " <td class=left width='55%' valign=top>" & rs.Fields("Subject").Value & "</a></td>"
                    HTMLstring = HTMLstring & " </tr>"
                    rs.MoveNext()
                Next

                HTMLstring = HTMLstring & " </table>"
                HTMLstring = HTMLstring & " </td>"
                HTMLstring = HTMLstring & " </tr>"
                HTMLstring = HTMLstring & " </table>"

                HTMLstring = HTMLstring & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
                HTMLstring = HTMLstring & " <tr>"
                HTMLstring = HTMLstring & " <td class=listnos>"
                ' The bottom pager is built the same way as the top one, so both give the same
                ' Prev, page and Next links.
                If Not (glPageSize = 0) Then
                    If pg > 1 Then
                        HTMLstring = HTMLstring & " <a class=pgnolnk href=" & fileName & "?pg=" & pg - 1 & "&searchtype=Circulars>" & "<img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "

                    Else
                        HTMLstring = HTMLstring & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "

                    End If
                    ' Build page links
                    For k = 1 To rs.PageCount
                        If k <> pg Then
                            HTMLstring = HTMLstring & " <font class=smallfont><b><a class=pgnolnk href=" & fileName & "?pg=" & k & "&searchtype=Circulars>" & k & "</a></b></font>"
                        Else
                            HTMLstring = HTMLstring & " <font class=smallfont><b>" & k & "</b></font>"
                        End If
                    Next
                    ' Show Next link if there are more records
                    If pg < rs.PageCount Then
                        HTMLstring = HTMLstring & " | <a class=pgnolnk href=" & fileName & "?pg=" & pg + 1 & "&searchtype=Circulars>" & "Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        HTMLstring = HTMLstring & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"

                    End If
                Else
                    ' A non-breaking space keeps the bottom cell from being empty when paging is
                    ' off.
                    HTMLstring = HTMLstring & "&nbsp;"
                End If

                HTMLstring = HTMLstring & " </td>"
                HTMLstring = HTMLstring & " </tr>"
                HTMLstring = HTMLstring & " </table>"
            Else

                ' The message is padded with line breaks above and below so it sits lower on the
                ' page.
                HTMLstring = HTMLstring & " <table width=100%>"
                HTMLstring = HTMLstring & " <tr>"
                HTMLstring = HTMLstring & " <td class=listnos>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <font class=bigfont><b>No Circulars Found in this Category</b></font>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " <br>"
                HTMLstring = HTMLstring & " </td>"
                HTMLstring = HTMLstring & " </tr>"
                HTMLstring = HTMLstring & " </table>"
            End If

            HTMLstring = HTMLstring & " </body>"
            HTMLstring = HTMLstring & " </html>"
            ' Assigning to the function name sets the return value. Nothing is returned when an
            ' exception is rethrown.
            makeHTMLCirculars = HTMLstring
        Catch ex As Exception
            Throw ex
        Finally
            ' This covers an exception thrown after cn.Open and before cn.Close, so the shared
            ' connection is not left open for the next caller.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try

    End Function
    ''' <summary>
    ''' Does the same as CircularsLoad, except that the page number comes from idname and is passed
    ''' as pg. WriteLine also adds a line terminator after the markup.
    ''' </summary>
    Sub CircularsNavigation(ByVal idname As String)
        Dim stream As Object
        Dim s As StreamWriter
        'Creating HTML Page
        Try
            ' fromSearch keeps its default of 0, so the list comes from the query and the pager
            ' links target CircularHome.html, the file written here.
            Dim html As String = makeHTMLCirculars(idname)
            If Application.StartupPath.Length = 3 Then
                stream = New FileStream(Application.StartupPath + "HTML\CircularHome.html", FileMode.Create, FileAccess.Write)
            Else
                stream = New FileStream(Application.StartupPath + "\HTML\CircularHome.html", FileMode.Create, FileAccess.Write)
            End If
            s = New StreamWriter(stream, System.Text.Encoding.Default)
            s.WriteLine(html)
            s.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "HTML\CircularHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "\HTML\CircularHome.html")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds the detail page for the circular whose ID is idName and writes it as
    ''' "&lt;ID&gt;Circulars.html" in the html folder; for example, ID 42 gives 42Circulars.html.
    ''' The page lists the circular's fields and links to the other circulars sharing its PID. When
    ''' fromExplorer is True the page leaves out the link back to the list and is shown in
    ''' frmExplorer; otherwise it is shown in frmhtml.
    ''' </summary>
    Public Sub ShowCirculars(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim strFileName As String
        Dim rsCirculars As ADODB.Recordset
        Dim rs As New ADODB.Recordset
        rsCirculars = New Recordset()
        Dim strOtherSQL, strCircular As String
        Dim ts As IO.FileStream
        Dim i As Long
        Dim s As StreamWriter
        Try
            'Creating HTML Page
            If Application.StartupPath.Length = 3 Then
                ' The root-path check matches CircularsLoad. The folder name is lower-case here,
                ' which resolves to the same folder on Windows' case-insensitive file system.
                strFileName = Application.StartupPath & "html\" & idName & "Circulars.html"
            Else
                strFileName = Application.StartupPath & "\html\" & idName & "Circulars.html"
            End If
            ' idName is a Long, so the concatenated text can only be digits and a minus sign.
            strSQL = "select * from Circular where ID=" & idName
            cn.Open()
            'Open the Data
            With rsCirculars
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockReadOnly
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()
            strCircular = " <html>"
            strCircular = strCircular & " <Head>"
            ' This is the first field read. If no row has this ID the recordset is at EOF, ADODB
            ' raises an error, the Catch rethrows it, and no file is written.
            strCircular = strCircular & " <title> " & rsCirculars.Fields("CircularNo").Value & "</title>"
            strCircular = strCircular + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div>" & _
                    "<script language='JavaScript' src='overlib.js'></script>"
            strCircular = strCircular & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            strCircular = strCircular & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strCircular = strCircular & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strCircular = strCircular & " </Head>"
            strCircular = strCircular & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            strCircular = strCircular & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strCircular = strCircular & " <tr>"
            strCircular = strCircular & " <td class=listheading>"
            strCircular = strCircular & " <b>Circulars"
            strCircular = strCircular & " </b></p>"
            strCircular = strCircular & " </td>"
            strCircular = strCircular & " </tr>"
            strCircular = strCircular & " </table><img src='transparent.gif' width='1' height='10'>"

            strCircular = strCircular & "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Concatenating "" turns a null field into an empty string, and Trim makes a value of
            ' only spaces count as empty too. Each field row is written only when this check finds
            ' text.
            If Len(Trim(rsCirculars.Fields("CIRCULARNO").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Circular No</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("CIRCULARNO").Value & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            If Len(Trim(rsCirculars.Fields("CDate").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr >"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Dated</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("CDate").Value & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            If Len(Trim(rsCirculars.Fields("Subject").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr class=highlight>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Subject</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("Subject").Value & "</td>"
                strCircular = strCircular & " </tr>"
            End If

            If Len(Trim(rsCirculars.Fields("Reference").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("Reference").Value & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            strCircular = strCircular & " </table>"
            ' The description is stored across four columns that are joined in order. The three
            ' extra columns appear only when Description itself is not empty.
            If Len(Trim(rsCirculars.Fields("Description").Value & "")) <> 0 Then
                strCircular = strCircular & " <br>Description </b>"
                strCircular = strCircular + "<br>" & rsCirculars.Fields("Description").Value & rsCirculars.Fields("MoreDescription").Value & rsCirculars.Fields("MoreDescription1").Value & rsCirculars.Fields("MoreDescription2").Value
            End If
            If Len(Trim(rsCirculars.Fields("Comments").Value & "")) <> 0 Then
                strCircular = strCircular & "<table width='100%' border='0' cellspacing='0' class=midtable>"
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("Comments").Value & "</td>"
                strCircular = strCircular & " </tr>"
                strCircular = strCircular & " </table>"
            End If
            strCircular = strCircular & "<img src='transparent.gif' width='1' height='10'>"
            ' Lists the other circulars with the same PID, leaving out this one, ordered by gid
            ' and then id ascending, which is the reverse of the list page's order. For pid 5 with
            ' ids 10, 11 and 12 at gids 0, 1 and 2, viewing 12 lists 10 and then 11.
            strOtherSQL = "select id ,CircularNo as Amendements from Circular where PID= " & rsCirculars.Fields("PID").Value & " and id <> " & rsCirculars.Fields("ID").Value & " order by gid,id"
            cn.Open()
            With rs
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenDynamic
                .LockType = LockTypeEnum.adLockReadOnly
                .Open(strOtherSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()
            POO = ""
            ' The "Other" heading and its spacer row are added only when there is at least one
            ' related circular.
            If rs.RecordCount > 0 Then
                strCircular = strCircular & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
                strCircular = strCircular & "</b></td>"
                strCircular = strCircular & " </tr>"
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td><img src='transparent.gif' width='1' height='5'></td>"
                strCircular = strCircular & " </tr>"
            End If

            ' Reads RecordCount rows with one MoveNext each. The client cursor makes the count
            ' exact, so the loop ends on the last row.
            For i = 0 To rs.RecordCount - 1
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & "<td>"
                strCircular = strCircular & "<p style='padding-left: 10'>"
                strCircular = strCircular & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                ' Each related circular links by its ID to Circulars.html, just as the list rows
                ' do, and shows its CircularNo under the alias Amendements.
                strCircular = strCircular & "<a href=Circulars.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Amendements").Value & "</a></p>"
                strCircular = strCircular & "</td>"
                rs.MoveNext()
                strCircular = strCircular & " </tr>"
            Next
            strCircular = strCircular & " <tr>"
            strCircular = strCircular & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strCircular = strCircular & " </tr>"
            strCircular = strCircular & " </table>"
            strCircular = strCircular & "<img src='transparent.gif' width='1' height='10'>"
            ' The link back to CircularHome.html is added only when the page is not shown from the
            ' explorer form.
            If Not fromExplorer Then
                strCircular = strCircular & " <table width=100% class=listnos>"
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td class=center>"
                strCircular = strCircular & " <a href='CircularHome.html'>Show Circulars List</a>"
                strCircular = strCircular & " </td>"
                strCircular = strCircular & " </tr>"
                strCircular = strCircular & " </table>"
            End If

            ' The file is written and closed before Navigate, so the browser always loads the
            ' complete page.
            ts = New FileStream(strFileName, FileMode.Create, FileAccess.Write)
            s = New StreamWriter(ts, System.Text.Encoding.Default)
            s.WriteLine(strCircular)
            s.Close()

            ' Both recordsets are already disconnected, so closing them only frees their local
            ' rows.
            rsCirculars.Close()
            rsCirculars = Nothing
            rs.Close()
            rs = Nothing
            'Show Circulars Information
            If Not fromExplorer Then
                If Application.StartupPath.Length = 3 Then
                    frmhtml.WebBrowser.Navigate(Application.StartupPath & "html\" & idName & "Circulars.html")
                Else
                    frmhtml.WebBrowser.Navigate(Application.StartupPath & "\html\" & idName & "Circulars.html")
                End If
            Else
                If Application.StartupPath.Length = 3 Then
                    frmExplorer.WebBrowser.Navigate(Application.StartupPath & "html\" & idName & "Circulars.html")
                Else
                    frmExplorer.WebBrowser.Navigate(Application.StartupPath & "\html\" & idName & "Circulars.html")
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns one HTML document holding every row of the Circular table, in the list's val(pid),
    ''' gid, id descending order. Each record ends with a page break, which suits printing one
    ''' circular per page. Field text is passed through replaceNote, except CDate and Popup, which
    ''' are inserted as stored.
    ''' </summary>
    Public Function CircularHistorytemp() As String
        Dim strCircular As String = ""
        Dim rsCirculars As New ADODB.Recordset

        ' This local shadows the module-level strSQL, so building this report does not change the
        ' module's last query text.
        Dim strSQL As String = "select * FROM Circular order by val(pid) desc,gid desc ,id desc"

        Try
            ' The connection is closed first so the Open below does not fail on
            ' a connection left open elsewhere.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            'Open the Data
            cn.Open()
            With rsCirculars
                .CursorLocation = CursorLocationEnum.adUseClient
                'the entire recordset is available for paging
                .CursorType = CursorTypeEnum.adOpenDynamic
                'the .AbsolutePage property is supported by this...
                .LockType = LockTypeEnum.adLockReadOnly
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()
            strCircular = strCircular & "<html>"
            strCircular = strCircular & "<Head>"
            strCircular = strCircular + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div>" & _
                "<script language='JavaScript' src='overlib.js'></script>"
            ' Fonts are set inline rather than through ss.css, so the document keeps its look
            ' wherever the returned string ends up.
            strCircular = strCircular & " <style type='text/css'><!-- p { text-align: justify}" & _
                " td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small}" & _
                " font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small}" & _
                " body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small}" & _
                " .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            strCircular = strCircular & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strCircular = strCircular & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strCircular = strCircular & "</Head>"
            strCircular = strCircular & " <body >"
            ' This table holds the first record's rows. Inside the loop, the table opened after
            ' the description holds the Comments, Note and page-break rows and also receives the
            ' next record's first rows. Each table is closed by the "</table>" written after
            ' References.
            strCircular = strCircular & "<table width='100%' border='0' cellspacing='0'>"
            strCircular = strCircular & " <tr>"
            strCircular = strCircular & " <td colspan=3><b><u>CIRCULARS</u></b></td>"
            strCircular = strCircular & " </tr>"

            ' Runs RecordCount times with one MoveNext per pass over the detached client-side
            ' recordset.
            For i As Integer = 0 To rsCirculars.RecordCount - 1

                ' notecnt is set to zero at the start of every record, before that record's
                ' replaceNote calls.
                notecnt = 0
                If Len(Trim(rsCirculars.Fields("CIRCULARNO").Value & "")) <> 0 Then
                    strCircular = strCircular & " <tr>"
                    strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Circular No</b></td>"
                    strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                    strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("CIRCULARNO").Value) & "</td>"
                    strCircular = strCircular & " </tr>"
                End If
                If Len(Trim(rsCirculars.Fields("CDate").Value & "")) <> 0 Then
                    strCircular = strCircular & " <tr class=highlight>"
                    strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Dated</b></td>"
                    strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                    strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("CDate").Value & "</td>"
                    strCircular = strCircular & " </tr>"
                End If
                If Len(Trim(rsCirculars.Fields("Subject").Value & "")) <> 0 Then
                    strCircular = strCircular & " <tr>"
                    strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Subject</b></td>"
                    strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                    strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("Subject").Value) & "</td>"
                    strCircular = strCircular & " </tr>"
                End If

                If Len(Trim(rsCirculars.Fields("Reference").Value & "")) <> 0 Then
                    strCircular = strCircular & " <tr>"
                    strCircular = strCircular & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                    strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("Reference").Value) & "</td>"
                    strCircular = strCircular & " </tr>"
                End If
                ' Closes the table that holds this record's Circular No, Dated, Subject and
                ' References rows, so the description can follow as plain flowing text.
                strCircular = strCircular & " </table>"
                If Len(Trim(rsCirculars.Fields("Description").Value & "")) <> 0 Then
                    strCircular = strCircular & " <br>Description </b>"
                    ' The four description columns are joined first and passed to replaceNote as
                    ' one string.
                    strCircular = strCircular + "<br>" & replaceNote(rsCirculars.Fields("Description").Value & rsCirculars.Fields("MoreDescription").Value & rsCirculars.Fields("MoreDescription1").Value & rsCirculars.Fields("MoreDescription2").Value)
                End If

                ' This table stays open past the end of the iteration. The next record's rows go
                ' into it, and the closing tag after that record's References ends it.
                strCircular = strCircular & "<table width='100%' border='0' cellspacing='0' >"
                If Len(Trim(rsCirculars.Fields("Comments").Value & "")) <> 0 Then
                    strCircular = strCircular & " <tr>"
                    strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                    strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("Comments").Value) & "</td>"
                    strCircular = strCircular & " </tr>"
                End If
                ' new popup
                If Len(Trim(rsCirculars.Fields("Popup").Value & "")) <> 0 Then
                    strCircular = strCircular & " <tr>"
                    strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                    strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("Popup").Value & "</td>"
                    strCircular = strCircular & " </tr>"
                End If

                strCircular = strCircular & " <tr>"
                ' The page-break style makes each record start on a new printed page.
                strCircular = strCircular & " <td ><br><br><p style='page-break-before: always'></p></td>"
                strCircular = strCircular & " </tr>"

                rsCirculars.MoveNext()
            Next
            ' Closes the table left open by the last record. With an empty table this closes the
            ' header table opened before the loop.
            strCircular = strCircular & " </table>"
            strCircular = strCircular & "</body>"
            strCircular = strCircular & "</html>"
            CircularHistorytemp = strCircular
            rsCirculars.Close()
            rsCirculars = Nothing
        Catch ex As Exception
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()


        End Try
    End Function
    ''' <summary>
    ''' Returns the markup for one circular in the same row layout as CircularHistorytemp, but
    ''' without html, head or body and without the page break. CLng(idName) converts the text before
    ''' the query runs, so a value that is not numeric throws before cn is opened. The fragment
    ''' starts with rows for a table that is already open, closes that table after References, and
    ''' leaves the table opened for Comments open, so it depends on the markup around it.
    ''' </summary>
    Public Function CircularHistory(ByVal idName As String) As String
        Dim strCircular As String = ""
        Dim rsCirculars As New ADODB.Recordset
        ' notecnt is reset once, since this method handles a single record.
        notecnt = 0

        Try
            ' Closes a connection left open elsewhere, so the cn.Open below does not fail.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            'Open the Data
            strSQL = "select * FROM Circular where ID=" & CLng(idName)

            ' This assigns the module-level strSQL, unlike CircularHistorytemp, so the module's
            ' last query text changes.
            cn.Open()
            With rsCirculars
                .CursorLocation = CursorLocationEnum.adUseClient
                'the entire recordset is available for paging
                .CursorType = CursorTypeEnum.adOpenDynamic
                'the .AbsolutePage property is supported by this...
                .LockType = LockTypeEnum.adLockReadOnly
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()

            ' The fragment opens with a heading row and no table tag of its own.
            strCircular = strCircular & " <tr>"
            strCircular = strCircular & " <td colspan=3><b><u>CIRCULARS</u></b></td>"
            strCircular = strCircular & " </tr>"

            ' A missing row makes this first field read raise an ADODB error, which the Catch
            ' rethrows.
            If Len(Trim(rsCirculars.Fields("CIRCULARNO").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Circular No</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("CIRCULARNO").Value) & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            If Len(Trim(rsCirculars.Fields("CDate").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr class=highlight>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Dated</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("CDate").Value & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            If Len(Trim(rsCirculars.Fields("Subject").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Subject</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("Subject").Value) & "</td>"
                strCircular = strCircular & " </tr>"
            End If

            If Len(Trim(rsCirculars.Fields("Reference").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("Reference").Value) & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            ' Closes the enclosing table so the description follows as plain text, the same way
            ' the full report does.
            strCircular = strCircular & " </table>"
            If Len(Trim(rsCirculars.Fields("Description").Value & "")) <> 0 Then
                strCircular = strCircular & " <br>Description </b>"
                strCircular = strCircular + "<br>" & replaceNote(rsCirculars.Fields("Description").Value & rsCirculars.Fields("MoreDescription").Value & rsCirculars.Fields("MoreDescription1").Value & rsCirculars.Fields("MoreDescription2").Value)
            End If

            ' This table is not closed here. A trailing spacer row is added to it before the
            ' fragment is returned.
            strCircular = strCircular & "<table width='100%' border='0' cellspacing='0' >"
            If Len(Trim(rsCirculars.Fields("Comments").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & replaceNote(rsCirculars.Fields("Comments").Value) & "</td>"
                strCircular = strCircular & " </tr>"
            End If
            ' new popup
            If Len(Trim(rsCirculars.Fields("Popup").Value & "")) <> 0 Then
                strCircular = strCircular & " <tr>"
                strCircular = strCircular & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strCircular = strCircular & " <td width='2%' valign='top'><b>:</b></td>"
                strCircular = strCircular & " <td width='73%' valign='top'>" & rsCirculars.Fields("Popup").Value & "</td>"
                strCircular = strCircular & " </tr>"
            End If


            strCircular = strCircular & " <tr>"
            strCircular = strCircular & " <td >&nbsp;</td>"
            strCircular = strCircular & " </tr>"
            ' The string is returned only after every field has been read. An error partway
            ' through returns nothing and rethrows instead.
            CircularHistory = strCircular

            rsCirculars.Close()
            rsCirculars = Nothing
        Catch ex As Exception
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try
  
    End Function
  
End Module
