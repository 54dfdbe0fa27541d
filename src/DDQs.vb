' Builds HTML pages from DDQ rows read through ADODB. It either writes them under the
' application's HTML folder for a browser form to show, or returns them as strings. makeHTMLDDQs
' composes one page of a paged list, either the newest row of each PID group or a search
' recordset, and DDQsLoad and DDQsNavigation write that list to DDQHome.html and point frmhtml at
' it. ShowDDQs writes a detail page for one ID with links to the other rows of its PID group,
' while DDQHistoryTemp and DDQHistory return printable label-and-value rows for all non-individual
' rows or for one row. Every query opens cn, reads into a client-side recordset, detaches it by
' clearing ActiveConnection and closes cn, so cn is open only around each query; the module-level
' strSQL and POO are overwritten by each call.
Imports ADODB
Imports System.Text
Module DDQs
    ''' <summary>
    ''' Holds the text of the most recent query; each method assigns it just before opening its
    ''' recordset, so its value between calls only reflects whichever method ran last.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Holds the text for the Period of Operation row being built. ShowDDQs and both history
    ''' functions reassign it per record, and ShowDDQs also reuses it as the link text for each
    ''' related row.
    ''' </summary>
    Dim POO As String
    ''' <summary>
    ''' Writes page 1 of the default list (fromSearch 0) to DDQHome.html and then shows it in
    ''' frmhtml. FileMode.Create truncates any earlier file, so the file holds only the newest page.
    ''' </summary>
    Public Sub DDQsLoad()
        Try
            Dim myFile1
            ' A StartupPath of length 3 is a drive root such as "C:\", which already ends in a
            ' backslash, so "HTML\" is appended directly; "C:\" gives "C:\HTML\DDQHome.html" and
            ' "C:\App" gives "C:\App\HTML\DDQHome.html".
            If Application.StartupPath.Length = 3 Then
                myFile1 = New IO.FileStream(Application.StartupPath & "HTML\DDQHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                myFile1 = New IO.FileStream(Application.StartupPath & "\HTML\DDQHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If

            ' Encoding.Default writes with the system's ANSI code page; the generated page itself
            ' declares windows-1252 in its meta tags.
            Dim MyStreamWriter1 As New IO.StreamWriter(myFile1, System.Text.Encoding.Default)
            ' Closing the writer in Finally also closes the FileStream under it, so the file is
            ' flushed and released even if building the HTML throws; in that case the truncated
            ' file is left empty and the error propagates.
            Try
                MyStreamWriter1.Write(makeHTMLDDQs(1))
            Finally
                MyStreamWriter1.Close()
            End Try

            ' Navigation comes after the writer is closed, so the browser reads a complete file.
            ' The same length-3 rule picks the separator as when the file was created.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\DDQHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\DDQHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns one page of the DDQ list as HTML. pg is the 1-based page to show. fromSearch 0 lists
    ''' the query below and targets DDQHome.html, 1 lists rsDDQs for Searchlist.html, and 2 lists
    ''' rsMegaSearch for MegaList.html. The Prev, Next and number links point back to that file with
    ''' the target pg, so each page is produced by calling this function again.
    ''' </summary>
    Public Function makeHTMLDDQs(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Try
            Dim strHtml As String
            Dim rs As New Recordset
            Dim strFileName As Object
            ' Keeps one row per PID group. When the group's largest gid is nonzero, the row
            ' holding that gid is kept; when the group's gids sum to 0, the row with the largest
            ' id is kept. For example, pid 7 with (id 10, gid 1) and (id 11, gid 2) yields id 11,
            ' and pid 8 with ids 20 and 21 both at gid 0 yields id 21. Results are newest order
            ' date first.
            strSQL = "SELECT m.ID, m.Heading,m.Applicants, m.DDQREFNo, m.ODate,m.OtherLink FROM DDQ M LEFT JOIN Schedule ON M.ScheduleID = Schedule.ID WHERE (((m.ID) In " & _
                                 "(select id from DDQ a  where gid = (select max(gid) from DDQ b where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from DDQ sub  where sub.pid=m.pid  having sum(gid)=0 ))) order by odate desc"

            ' cn is opened without a state check, so it must be closed on entry; the Finally below
            ' closes it again on every exit.
            cn.Open()
            ' A client-side cursor gives an exact RecordCount and supports the PageSize, PageCount
            ' and AbsolutePage properties that the paging below relies on.
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs.Open(strSQL, cn)
            ' Clearing ActiveConnection detaches the recordset, so cn can be closed on the next
            ' line while the rows stay readable.
            rs.ActiveConnection = Nothing
            cn.Close()
            ' For fromSearch 1 or 2 the recordset just opened is replaced by the matching search
            ' recordset, and the list is drawn from that instead. For 1 no html or head markup is
            ' added, so the returned text starts directly with the heading table.
            If fromSearch = 1 Then
                rs = rsDDQs
                strFileName = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rs = rsMegaSearch
                strFileName = "MegaList.html"
                strHtml = strHtml & " <html> "
                strHtml = strHtml & " <Head>"
                strHtml = strHtml & " <title> Mega Search List </title>"
                '*overlib

                strHtml = strHtml & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHtml = strHtml & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHtml = strHtml & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHtml = strHtml & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHtml = strHtml & " </Head>"
                strHtml = strHtml & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"


            ElseIf fromSearch = 0 Then
                strFileName = "DDQHome.html"
                strHtml = ""
                strHtml = strHtml & " <html> "
                strHtml = strHtml & " <Head>"
                strHtml = strHtml & " <title> DDQs List </title>"
                '*overlib
                strHtml = strHtml & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHtml = strHtml & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHtml = strHtml & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHtml = strHtml & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHtml = strHtml & " </Head>"
                strHtml = strHtml & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If
            ' With a nonzero glPageSize the rows are split into pages of that size. With 0,
            ' everything goes on one page: PageSize becomes RecordCount and pg is forced to 1
            ' whatever was passed. On an empty set PageSize is left unchanged.
            If glPageSize <> 0 Then
                rs.PageSize = glPageSize
            Else
                If rs.RecordCount > 0 Then rs.PageSize = rs.RecordCount
                pg = 1
            End If
            ' AbsolutePage moves the cursor to the first record of page pg, and the row loop below
            ' reads forward from there. It is not set when there are no records.
            If rs.RecordCount > 0 Then rs.AbsolutePage = pg
            Dim numRecords As Long
            ' Counts the rows on this page. On the last page it is whatever remains after the
            ' cursor: with 23 records, pages of 10 and pg 3, AbsolutePosition is 21 and numRecords
            ' is 23 - 21 + 1 = 3. Other pages hold a full glPageSize. With paging off, pg 1 is
            ' also the last page, so numRecords equals RecordCount.
            If rs.RecordCount = 0 Then
                numRecords = 0
            ElseIf pg = rs.PageCount Then
                numRecords = rs.RecordCount - rs.AbsolutePosition + 1
            Else
                numRecords = glPageSize
            End If


            strHtml = strHtml & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHtml = strHtml & " <tr>"
            ' Page 1 carries the full title and description, and later pages show "Continued..."
            ' above the title.
            If pg = 1 Then
                strHtml = strHtml & " <td class=listheading>"
                strHtml = strHtml & " "
                strHtml = strHtml & " <b><font class=bigfont>DDQs</font></b>"
                strHtml = strHtml & " <br>"
                strHtml = strHtml & " <font face=arial>List of important determination of disputed questions under Bombay Sales Tax Act 1959 decided after 01/10/1995."
                strHtml = strHtml & " </td>"
            Else
                strHtml = strHtml & " <td class=listheading>"
                strHtml = strHtml & " "
                strHtml = strHtml & " Continued... "
                strHtml = strHtml & " <br>"
                strHtml = strHtml & " <b><font class=bigfont>DDQs</font></b></p>"
            End If
            strHtml = strHtml & " </tr>"
            strHtml = strHtml & " </table>"

            strHtml = strHtml & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            ' The page counter and range appear only when paging is on. For the example above, pg
            ' 3 shows "Page 3 of 3" and "Showing records 21 - 23 of 23", since the range runs from
            ' (pg-1)*glPageSize+1 to (pg-1)*glPageSize+numRecords.
            If glPageSize <> 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td class=listnos>"
                strHtml = strHtml & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> |" & _
                      "Showing records <font class=smallfont><b> " & (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + numRecords & "</b></font>" & _
                      " of <font class=smallfont><b>" & rs.RecordCount & "  </b></font>|" & "<br>"
                If glPageSize <> 0 Then
                    ' Prev is a link only past page 1; on page 1 the same image and text are
                    ' written without a link.
                    If pg > 1 Then
                        ' strFileName decides which list file the Prev, Next and page-number links
                        ' load, with the target page passed as pg.
                        strHtml = strHtml & " <a class=pgnolnk href=" & strFileName & "?pg=" & pg - 1 & "&searchtype=DDQs><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        strHtml = strHtml & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    Dim i As Integer
                    ' Writes one number per page, with every page except the current one as a
                    ' link. With 3 pages and pg 2, this gives link 1, plain 2, link 3.
                    For i = 1 To rs.PageCount
                        If i <> pg Then
                            strHtml = strHtml & " <font class=smallfont><b><a class=pgnolnk href=" & strFileName & "?pg=" & i & "&searchtype=DDqs>" & i & "</a></b></font>"
                        Else
                            strHtml = strHtml & " <font class=smallfont><b>" & i & "</b></font>"
                        End If
                    Next
                    ' Next is a link only before the last page.
                    If pg < rs.PageCount Then
                        strHtml = strHtml & " | <a class=pgnolnk href=" & strFileName & "?pg=" & pg + 1 & "&searchtype=ddqs>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        strHtml = strHtml & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                End If
                strHtml = strHtml & " </td>"
                strHtml = strHtml & " </tr>"
            Else
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td class=listnos>"
                strHtml = strHtml & " Total Entries  " & rs.RecordCount
                strHtml = strHtml & " </td>"
                strHtml = strHtml & " </tr>"
            End If
            strHtml = strHtml & " </table>"

            strHtml = strHtml & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td>"
            strHtml = strHtml & " <table width='100%' cellspacing='2' cellpadding='2'>"


            ' Header row for the four columns that each record row fills below.
            strHtml = strHtml & " <tr class=listheading>"
            strHtml = strHtml & " <td width='10%'><b>Applicants Name</b></td>"
            strHtml = strHtml & " <td width='50%'><b>Subject</b></td>"
            strHtml = strHtml & " <td width='30%'><b>DDQ Ref No</b></td>"
            strHtml = strHtml & " <td width='10%'><b>Order Date</b></td>"
            strHtml = strHtml & " </tr>"
            Dim j As Integer
            j = 0
            Dim i2 As Long
            ' Reads exactly numRecords rows starting at the page's first record, so the loop stops
            ' at the page end. j alternates between 0 and 1 so rows switch between the altLight
            ' and altDark classes, starting with altLight.
            For i2 = 0 To numRecords - 1
                If j = 0 Then
                    strHtml = strHtml & " <tr class=altLight>"
                    j = 1
                Else
                    strHtml = strHtml & " <tr class=altDark>"
                    j = 0
                End If

                ' The first cell shows the Applicants text as a link to DDQs.html with the row's
                ' ID; a null Applicants gives a link with no text.
                strHtml = strHtml & " <td width='40%' valign=top><a class=pgnolnk href=DDQs.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Applicants").Value & "</a></td>"
                ' When Applicants is present, the second cell links the Heading. Otherwise it
                ' shows OtherLink as written, or "-" when OtherLink is null or empty.
                If Not IsDBNull(rs.Fields("Applicants").Value) Then
                    strHtml = strHtml & " <td width='30%' valign=top><a class=pgnolnk href=DDQs.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Heading").Value & "</a></td>"
                Else
                    ' Appending "" turns a null OtherLink into an empty string, so null and empty
                    ' both reach the "-" branch.
                    If Not Len(rs.Fields("OtherLink").Value & "") = 0 Then
                        strHtml = strHtml & " <td width='30%' valign=top>" & rs.Fields("OtherLink").Value & "</td>"
                    Else
                        strHtml = strHtml & " <td width='30%' valign=top>-</td>"
                    End If

                End If
                strHtml = strHtml & " <td width='20%' valign=top>" & rs.Fields("DDQRefNo").Value & "</td>"
                strHtml = strHtml & " <td width='10%' valign=top>" & rs.Fields("ODate").Value & "</td>"


                strHtml = strHtml & " </tr>"
                ' Advances to the next row of the page. numRecords never counts beyond the last
                ' record, so this never reads past the end.
                rs.MoveNext()
            Next
            strHtml = strHtml & " </table>"
            strHtml = strHtml & " </td>"
            strHtml = strHtml & " </tr>"
            strHtml = strHtml & " </table>"
            strHtml = strHtml & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td class=listnos>"
            ' The bottom pager repeats the top links. Without paging, a non-breaking space keeps
            ' the cell from being empty.
            If glPageSize <> 0 Then
                If pg > 1 Then
                    strHtml = strHtml & " <a class=pgnolnk href=" & strFileName & "?pg=" & pg - 1 & "&searchtype=DDQs><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    strHtml = strHtml & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                Dim i As Integer
                For i = 1 To rs.PageCount
                    If i <> pg Then
                        strHtml = strHtml & " <font class=smallfont><b><a class=pgnolnk href=" & strFileName & "?pg=" & i & "&searchtype=DDqs>" & i & "</a></b></font>"
                    Else
                        strHtml = strHtml & " <font class=smallfont><b>" & i & "</b></font>"
                    End If
                Next
                If pg < rs.PageCount Then
                    strHtml = strHtml & " | <a class=pgnolnk href=" & strFileName & "?pg=" & pg + 1 & "&searchtype=ddqs>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    strHtml = strHtml & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If

            Else
                strHtml = strHtml & "&nbsp;"
            End If
            strHtml = strHtml & " </td>"
            strHtml = strHtml & " </tr>"
            strHtml = strHtml & " </body>"
            strHtml = strHtml & " </html>"
            makeHTMLDDQs = strHtml
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes cn if a failure left it open, for example when rs.Open throws after cn.Open.
            ' On the normal path cn is already closed by this point.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Works like DDQsLoad but for a chosen page. idname is converted to the Long page number when
    ''' passed to makeHTMLDDQs, so it must hold numeric text: "3" writes page 3 of the default list
    ''' into DDQHome.html. WriteLine adds a trailing line break after the HTML.
    ''' </summary>
    Public Sub DDQsNavigation(ByVal idname As String)
        Try
            Dim myFile1
            If Application.StartupPath.Length = 3 Then
                myFile1 = New IO.FileStream(Application.StartupPath & "HTML\DDQHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                myFile1 = New IO.FileStream(Application.StartupPath & "\HTML\DDQHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If
            Dim MyStreamWriter1 As New IO.StreamWriter(myFile1, System.Text.Encoding.Default)
            Try
                MyStreamWriter1.WriteLine(makeHTMLDDQs(idname))
            Finally
                MyStreamWriter1.Close()
            End Try

            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\DDQHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\DDQHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Writes a detail page for the DDQ row with ID idName and shows it in frmhtml, or in
    ''' frmExplorer when fromExplorer is True. Below the details it lists links to the other rows
    ''' sharing the record's PID, each labelled with that row's period. cn is opened twice here,
    ''' once per query, and must be closed on entry.
    ''' </summary>
    Public Sub ShowDDQs(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Try
            Dim filepath As String
            If Application.StartupPath.Length = 3 Then
                ' Each record gets its own file: idName 42 gives "...\html\42DDQs.html". A repeat
                ' call for the same ID overwrites that file.
                filepath = Application.StartupPath & "html\" & idName & "DDQs.html"
            Else
                filepath = Application.StartupPath & "\html\" & idName & "DDQs.html"
            End If
            Dim rs As New ADODB.Recordset
            Dim rsOthers As New ADODB.Recordset
            Dim strOtherSQL As String
            ' Both tables have ID and Heading columns, so those fields are read by qualified names
            ' such as "DDQ.Heading" and "Schedule.ID". Because of the LEFT JOIN, every Schedule
            ' field is null when no schedule matches.
            strSQL = "SELECT DDQ.ID,DDQ.DDQREFNo,DDQ.PID, DDQ.ODate, DDQ.OtherLink, DDQ.Heading, DDQ.Commodity, Schedule.ID,Schedule.ScheduleID,Schedule.Heading,Schedule.ScheduleType, DDQ.Applicants, DDQ.BriefFacts,DDQ.MoreBriefFacts,DDQ.BriefFacts1,DDQ.BriefFacts2, DDQ.OrderText, DDQ.DateFrom, DDQ.DateTo, DDQ.Tilldate, DDQ.References, DDQ.Comments FROM DDQ LEFT JOIN Schedule ON DDQ.ScheduleID = Schedule.ID where DDQ.ID=" & idName
            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            ' If no row has this ID, the recordset is empty and the first field read below raises
            ' an error; the Catch then closes cn if needed and rethrows.
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()

            ' The period reads "DateFrom - DateTo", or "DateFrom - Till Date" when TillDate is
            ' true. If DateFrom is null, the period starts empty.
            POO = ""
            If Not IsDBNull(rs.Fields("DateFrom").Value) Then
                POO = rs.Fields("DateFrom").Value
            End If

            ' A true TillDate means the ruling is still in operation.
            If IsDBNull(rs.Fields("TillDate").Value) OrElse rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            Else
                ' Only a True TillDate reaches this test and appends " - Till Date".
                If rs.Fields("TillDate").Value = True Then
                    POO = POO & " - Till Date"
                End If
            End If


            Dim file As System.IO.FileStream
            Dim strHTMLString As String
            strHTMLString = " <html>"
            strHTMLString = strHTMLString & " <Head>"

            ' The page title joins the DDQ heading and the reference number; a null value adds
            ' nothing.
            strHTMLString = strHTMLString & " <title> " & rs.Fields("DDq.Heading").Value & " " & rs.Fields("DDQRefNo").Value & "</title>"
            strHTMLString = strHTMLString & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            '*overlib
            strHTMLString = strHTMLString & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strHTMLString = strHTMLString & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTMLString = strHTMLString & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTMLString = strHTMLString & " </Head>"
            strHTMLString = strHTMLString & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            strHTMLString = strHTMLString & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td align='center' class=listheading>"
            strHTMLString = strHTMLString & " <b>DDQs"
            strHTMLString = strHTMLString & " </b></p>"
            strHTMLString = strHTMLString & " </td>"
            strHTMLString = strHTMLString & " </tr>"
            strHTMLString = strHTMLString & " </table><img src='transparent.gif' width='1' height='10'>"

            strHTMLString = strHTMLString & "<table width='100%' border='0' cellspacing='0' class=midtable>"

            ' Each optional row is written only when its trimmed text is not empty. Appending ""
            ' turns a null into an empty string, so null, empty and all-space values are all
            ' skipped.
            If Not Len(Trim(rs.Fields("DDQRefNo").Value & "")) = 0 Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>DDQ Reference No</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("DDQRefNo").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not IsDBNull(rs.Fields("ODate").Value) Then
                If Not (Len(Trim(rs.Fields("ODate").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr >"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Order Date</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("oDate").Value & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
            End If
            If Not (Len(Trim(rs.Fields("DDQ.Heading").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr class=highlight>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Heading</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("DDQ.Heading").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If

            If Not (Len(Trim(rs.Fields("Commodity").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("Commodity").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            ' A non-null ScheduleID means the join found a schedule, and the row links to that
            ' schedule's page: ScheduleType "A" with Schedule.ID 5 gives "schedule-A.html?id=5".
            ' Without a schedule, OtherLink is shown as text instead, and if that is blank too the
            ' ST Entry row is left out.
            If Not IsDBNull(rs.Fields("ScheduleID").Value) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>ST Entry</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='69%' valign='top'><a href=schedule-" & rs.Fields("ScheduleType").Value & ".html?id=" & rs.Fields("Schedule.ID").Value & ">" & rs.Fields("ScheduleID").Value & "-" & rs.Fields("Schedule.Heading").Value & "</a></td>"
                strHTMLString = strHTMLString & " </tr>"
            Else
                If Not (Len(Trim(rs.Fields("OtherLink").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>ST Entry</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("OtherLink").Value & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
            End If

            If Not (Len(Trim(rs.Fields("Applicants").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Name of Company ( Applicants)</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("Applicants").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If

            ' The brief facts are four columns joined in order. Only the first one decides whether
            ' the row appears; null later parts add nothing.
            If Not (Len(Trim(rs.Fields("BriefFacts").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td colspan='3' valign='top' ><p><b><br>Brief Facts </b>"
                strHTMLString = strHTMLString & "<br>" & rs.Fields("BriefFacts").Value & rs.Fields("MoreBriefFacts").Value & rs.Fields("BriefFacts1").Value & rs.Fields("BriefFacts2").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("OrderText").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td colspan='3' valign='top'><p><b><br>Order </b>"
                strHTMLString = strHTMLString & "<br>" & rs.Fields("OrderText").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            ' The Period of Operation row is always written, even when the text built above is
            ' only " - ".
            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Period of Operation</b></td>"
            strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
            strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & POO & "</td>"
            strHTMLString = strHTMLString & " </tr>"

            If Not (Len(Trim(rs.Fields("References").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td colspan='3' valign='top' ><p ><b><br>References </b>"
                strHTMLString = strHTMLString & "<br>" & rs.Fields("References").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("Comments").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td colspan='3' valign='top'><p><b><br>Comments</b>"
                strHTMLString = strHTMLString & "<br>" & rs.Fields("Comments").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            strHTMLString = strHTMLString & " </table>"
            strHTMLString = strHTMLString & "<img src='transparent.gif' width='1' height='10'>"

            ' Finds the other rows of the same PID group, leaving out this one, ordered by gid
            ' then id. The PID and ID values are read from rs, so this query has to run before rs
            ' is closed.
            strOtherSQL = "select id ,datefrom,dateto,tilldate from DDQ where PID= " & rs.Fields("PID").Value & " and id <> " & rs.Fields("DDQ.ID").Value & " order by gid,id"
            ' The earlier query already closed cn, so opening it again here succeeds.
            cn.Open()
            rsOthers.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsOthers.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsOthers.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rsOthers.Open(strOtherSQL, cn)
            rsOthers.ActiveConnection = Nothing
            cn.Close()
            ' Cleared so no text from the main record's period carries into the related rows.
            POO = ""
            ' The "Other" heading and the start of its table are written only when related rows
            ' exist.
            If (rsOthers.RecordCount > 0) Then
                strHTMLString = strHTMLString & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & "<td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
                strHTMLString = strHTMLString & "</b></td>"
                strHTMLString = strHTMLString & " </tr>"
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td><img src='transparent.gif' width='1' height='5'></td>"
                strHTMLString = strHTMLString & " </tr>"

            End If
            Dim i As Long
            ' This runs once per related ruling. POO starts empty for a row whose DateFrom is
            ' empty.
            For i = 0 To rsOthers.RecordCount - 1
                If rsOthers.Fields("DateFrom").Value.ToString <> "" Then
                    POO = rsOthers.Fields("DateFrom").Value
                Else
                    POO = ""
                End If
                ' Builds this row's period the same way as for the main record: False appends " -
                ' " and DateTo, and True appends " - Till Date".
                If (rsOthers.Fields("TillDate").Value = False) Then
                    POO = POO & " - " & rsOthers.Fields("DateTo").Value
                Else
                    If (rsOthers.Fields("TillDate").Value = True) Then
                        POO = POO & " - Till Date"
                    End If
                End If
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & "<td>"
                strHTMLString = strHTMLString & "<p style='padding-left: 10'>"
                strHTMLString = strHTMLString & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                ' Each related row links to DDQs.html with its own ID, and its period text is the
                ' visible link label.
                strHTMLString = strHTMLString & "<a href=DDQs.html?id=" & rsOthers.Fields("ID").Value & ">" & POO & "</a></p>"
                strHTMLString = strHTMLString & "</td>"
                rsOthers.MoveNext()
                strHTMLString = strHTMLString & " </tr>"
            Next

            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHTMLString = strHTMLString & " </tr>"
            strHTMLString = strHTMLString & " </table>"
            strHTMLString = strHTMLString & "<img src='transparent.gif' width='1' height='10'>"

            ' The link back to the list is added only for the frmhtml view, where DDQHome.html is
            ' shown.
            If fromExplorer = False Then
                strHTMLString = strHTMLString & " <table width=100% class=listnos>"
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td class=center>"
                strHTMLString = strHTMLString & "<a href='DDQHome.html'>Show DDQs List</a>"
                strHTMLString = strHTMLString & " </td>"
                strHTMLString = strHTMLString & " </tr>"
                strHTMLString = strHTMLString & " </table>"
            End If

            ' FileMode.Create overwrites any earlier page for this ID. The writer is closed before
            ' navigation, so the browser reads the finished file.
            file = New IO.FileStream(filepath, IO.FileMode.Create, IO.FileAccess.Write)

            Dim writer As New IO.StreamWriter(file, System.Text.Encoding.Default)
            writer.WriteLine(strHTMLString)
            writer.Close()
            ' Both recordsets were detached, so closing them does not involve cn.
            rs.Close()
            rs = Nothing
            rsOthers.Close()
            rsOthers = Nothing
            ' The page goes to whichever form asked for it, matching fromExplorer.
            If fromExplorer = False Then
                frmhtml.WebBrowser.Navigate(filepath)
            Else
                frmExplorer.WebBrowser.Navigate(filepath)
            End If
        Catch ex As Exception
            ' Any failure, including one between a cn.Open and its cn.Close, closes cn before the
            ' error is passed on, so the next caller can open it.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns a complete printable HTML document covering every DDQ row where individual is false.
    ''' Each record is a block of label and value rows followed by a page break, and no file is
    ''' written. Free-text fields pass through replaceNote; the reference number, order date,
    ''' schedule link, period and Popup are inserted as they are.
    ''' </summary>
    Public Function DDQHistoryTemp() As String
        Dim strHTMLString As String
        strHTMLString = ""
        Dim rs As New ADODB.Recordset
        ' notecnt is reset before the query and again at the start of each record below, so any
        ' count it holds restarts per record.
        notecnt = 0
        Try
            ' The shared connection is closed first if open, because Open on an
            ' open connection raises an error.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            ' The query has no ORDER BY, so the records appear in whatever order the database
            ' returns them.
            strSQL = ("SELECT DDQ.ID,DDQ.DDQREFNo,DDQ.PID, DDQ.ODate, DDQ.Heading, DDQ.Commodity, Schedule.ID,Schedule.ScheduleID,Schedule.Heading,Schedule.ScheduleType, DDQ.Applicants, DDQ.BriefFacts,DDQ.MoreBriefFacts,DDQ.BriefFacts1,DDQ.BriefFacts2, DDQ.OrderText, DDQ.DateFrom, DDQ.DateTo, DDQ.Tilldate, DDQ.References, DDQ.Comments,DDQ.Popup FROM DDQ LEFT JOIN Schedule ON DDQ.ScheduleID = Schedule.ID where individual=false")
            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            strHTMLString = strHTMLString & "<html>"
            strHTMLString = strHTMLString & "<Head>"
            ' Styles are written inline in the head, and this document has no stylesheet link.
            strHTMLString = strHTMLString & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            '*overlib
            strHTMLString = strHTMLString & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strHTMLString = strHTMLString & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTMLString = strHTMLString & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTMLString = strHTMLString & "</Head>"
            strHTMLString = strHTMLString & " <body >"

            strHTMLString = strHTMLString & "<table width='100%' border='0' cellspacing='0'>"
            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td colspan=3><b><u>  DDQs </u> </b></td>"
            strHTMLString = strHTMLString & " </tr>"
            Dim i As Integer
            ' The client-side cursor makes RecordCount exact, so the loop visits each record once
            ' and MoveNext at the end never runs past the last record.
            For i = 0 To rs.RecordCount - 1
                notecnt = 0
                If Not (Len(Trim(rs.Fields("DDQRefNo").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>DDQ Reference No</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("DDQRefNo").Value & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                ' Appending "" turns a null ODate into an empty string, so it needs no separate
                ' IsDBNull test.
                If Not (Len(Trim(rs.Fields("ODate").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr class=highlight>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Order Date</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("oDate").Value & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                If Not (Len(Trim(rs.Fields("DDQ.Heading").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Heading</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("DDQ.Heading").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                If Not (Len(Trim(rs.Fields("Commodity").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Commodity").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                ' A null or blank ScheduleID, meaning no schedule matched, leaves the ST Entry row
                ' out. No OtherLink text is shown here in its place, since this query does not
                ' select OtherLink.
                If Not (Len(Trim(rs.Fields("ScheduleID").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>ST Entry</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'><a class=pgnolnk href=schedule-" & rs.Fields("ScheduleType").Value & ".html?id=" & rs.Fields("Schedule.ID").Value & ">" & rs.Fields("ScheduleID").Value & "-" & rs.Fields("Schedule.Heading").Value & "</a></td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If

                If Not (Len(Trim(rs.Fields("Applicants").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Name of Company ( Applicants)</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Applicants").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                If Not (Len(Trim(rs.Fields("BriefFacts").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Brief Facts </b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    ' The four brief-facts columns are joined before a single replaceNote call, so
                    ' it sees the combined text.
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("BriefFacts").Value & rs.Fields("MoreBriefFacts").Value & rs.Fields("BriefFacts1").Value & rs.Fields("BriefFacts2").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                If Not (Len(Trim(rs.Fields("OrderText").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Order</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("OrderText").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                ' This converts to a string so that a null DateFrom compares as empty and POO
                ' starts empty.
                If Not (rs.Fields("DateFrom").Value.ToString = "") Then
                    POO = rs.Fields("DateFrom").Value
                Else
                    POO = ""
                End If
                ' False appends " - " and DateTo, and True appends " - Till Date". Unlike
                ' ShowDDQs, there is no OrElse null test before this comparison.
                If (rs.Fields("TillDate").Value = False) Then
                    POO = POO & " - " & rs.Fields("DateTo").Value
                Else
                    If (rs.Fields("TillDate").Value = True) Then
                        POO = POO & " - Till Date"
                    End If
                End If
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Period of Operation</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & POO & "</td>"
                strHTMLString = strHTMLString & " </tr>"


                If Not (Len(Trim(rs.Fields("References").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("References").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                If Not (Len(Trim(rs.Fields("Comments").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If
                ' Popup appears under the "Note" label as stored, without passing through
                ' replaceNote.
                If Not (Len(Trim(rs.Fields("Popup").Value & "")) = 0) Then
                    strHTMLString = strHTMLString & " <tr>"
                    strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                    strHTMLString = strHTMLString & " </tr>"
                End If

                strHTMLString = strHTMLString & " <tr>"
                ' The page-break-before style starts the next record on a new printed page; it is
                ' written after every record, including the last.
                strHTMLString = strHTMLString & " <td ><br><br><p style='page-break-before: always'></p></td>"
                strHTMLString = strHTMLString & " </tr>"

                rs.MoveNext()

            Next

            strHTMLString = strHTMLString & " </table>"
            strHTMLString = strHTMLString & "</body>"
            strHTMLString = strHTMLString & "</html>"
            DDQHistoryTemp = strHTMLString
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            ' Throw with no operand rethrows the original exception and keeps its stack trace,
            ' after cn has been closed if it was open.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns the label and value rows for one DDQ row as a table-row fragment with no html or
    ''' table tags, so the caller must place it inside a table. The rows match DDQHistoryTemp but
    ''' end with a blank spacer row instead of a page break.
    ''' </summary>
    Public Function DDQHistory(ByVal idName As String) As String
        Dim strHTMLString As String
        strHTMLString = ""
        Dim rs As New ADODB.Recordset
        notecnt = 0
        Try
            ' cn is closed first if open, since Open on an already open connection raises an
            ' error.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            ' CLng converts idName to a number before it goes into the query. "12" gives 12, "2.5"
            ' rounds to even and gives 2, and non-numeric text throws before the query runs.
            strSQL = ("SELECT DDQ.ID,DDQ.DDQREFNo,DDQ.PID, DDQ.ODate, DDQ.Heading, DDQ.Commodity, Schedule.ID,Schedule.ScheduleID,Schedule.Heading,Schedule.ScheduleType, DDQ.Applicants, DDQ.BriefFacts,DDQ.MoreBriefFacts,DDQ.BriefFacts1,DDQ.BriefFacts2, DDQ.OrderText, DDQ.DateFrom, DDQ.DateTo, DDQ.Tilldate, DDQ.References, DDQ.Comments,DDQ.Popup FROM DDQ LEFT JOIN Schedule ON DDQ.ScheduleID = Schedule.ID where DDQ.ID=" & CLng(idName))
            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            ' The fragment starts with its own "DDQs" heading row spanning the three columns.
            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td colspan=3><b><u>DDQs</b></u></td>"
            strHTMLString = strHTMLString & " </tr>"

            If Not (Len(Trim(rs.Fields("DDQRefNo").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>DDQ Reference No</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("DDQRefNo").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("ODate").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr class=highlight>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Order Date</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("oDate").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("DDQ.Heading").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Heading</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("DDQ.Heading").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("Commodity").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Commodity").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            ' As in DDQHistoryTemp, the schedule row is left out when ScheduleID is null or blank,
            ' with no OtherLink text in its place.
            If Not (Len(Trim(rs.Fields("ScheduleID").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>ST Entry</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='69%' valign='top'><a class=pgnolnk href=schedule-" & rs.Fields("ScheduleType").Value & ".html?id=" & rs.Fields("Schedule.ID").Value & ">" & rs.Fields("ScheduleID").Value & "-" & rs.Fields("Schedule.Heading").Value & "</a></td>"
                strHTMLString = strHTMLString & " </tr>"
            End If

            If Not (Len(Trim(rs.Fields("Applicants").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Name of Company ( Applicants)</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Applicants").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("BriefFacts").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Brief Facts </b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("BriefFacts").Value & rs.Fields("MoreBriefFacts").Value & rs.Fields("BriefFacts1").Value & rs.Fields("BriefFacts2").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("OrderText").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Order</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("OrderText").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            ' DBNull.ToString returns an empty string, so a null DateFrom leaves the period text
            ' starting empty.
            If Not (rs.Fields("DateFrom").Value.ToString = "") Then
                POO = rs.Fields("DateFrom").Value
            Else
                POO = ""
            End If
            ' A False TillDate appends " - " and DateTo, and a True one appends " - Till Date".
            If (rs.Fields("TillDate").Value = False) Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            Else
                If (rs.Fields("TillDate").Value = True) Then
                    POO = POO & " - Till Date"
                End If
            End If
            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Period of Operation</b></td>"
            strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
            strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & POO & "</td>"
            strHTMLString = strHTMLString & " </tr>"

            If Not (Len(Trim(rs.Fields("References").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("References").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("Comments").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            If Not (Len(Trim(rs.Fields("Popup").Value & "")) = 0) Then
                strHTMLString = strHTMLString & " <tr>"
                strHTMLString = strHTMLString & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strHTMLString = strHTMLString & " <td width='2%' valign='top'><b>:</b></td>"
                strHTMLString = strHTMLString & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                strHTMLString = strHTMLString & " </tr>"
            End If
            ' The blank row at the end separates this fragment from whatever the caller appends
            ' next.
            strHTMLString = strHTMLString & " <tr>"
            strHTMLString = strHTMLString & " <td >&nbsp;</td>"
            strHTMLString = strHTMLString & " </tr>"
            DDQHistory = strHTMLString
            ' The recordset is closed only after the result has been assigned; it was detached
            ' earlier, so cn is not involved.
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function
End Module
