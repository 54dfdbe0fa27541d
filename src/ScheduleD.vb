' Builds the HTML pages that list and detail the Schedule D entries in the Schedule table, and
' shows them in the application's browser controls. ScheduleDLoad and ScheduleDNavigation ask
' makeHTMLScheduleD for one page of the list, write it to HTML\ScheduleDHome.html under the
' startup folder and navigate frmhtml to that file. Each list row links to Schedule-D.html?id=,
' and ShowScheduleD writes a per-id detail file for that kind of link and then navigates to it.
' ScheduleDHistoryTemp and ScheduleDHistory write no file; they return HTML strings for every
' entry or for one entry. Each query opens cn, reads into a client-side recordset that is detached
' from the connection, and closes cn again; the module field POO is the only other state the
' methods share.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO

Module ScheduleD
    ''' <summary>
    ''' Holds the period text built from DateFrom, DateTo and TillDate for the row being rendered.
    ''' Every method sets it to "" before building it, so no value carries over from an earlier row
    ''' or call.
    ''' </summary>
    Private POO As String
    ''' <summary>
    ''' Renders list page 1 and shows it. It differs from ScheduleDNavigation only in the fixed page
    ''' number.
    ''' </summary>
    Public Sub ScheduleDLoad()
        Try
            Dim fs As Object
            ' fromSearch 0 means the list comes from this module's own query and gets the
            ' "Schedule D List" head.
            Dim pageHTML As String = makeHTMLScheduleD(1, 0)
            ' A startup path of length 3 is a drive root such as C:\, which already ends in a
            ' backslash. Any other path needs one added before the HTML folder name.
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates an existing ScheduleDHome.html, so each call replaces
                ' the previously shown page.
                fs = New FileStream(Application.StartupPath & "HTML\ScheduleDHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath & "\HTML\ScheduleDHome.html", FileMode.Create, FileAccess.Write)
            End If

            ' Encoding.Default writes in the system ANSI code page, not UTF-8.
            Dim sw5 As New StreamWriter(fs, System.Text.Encoding.Default)
            sw5.Write(pageHTML)
            ' Closing the writer flushes it and also closes the underlying FileStream. The file
            ' must be complete before the browser is pointed at it below.
            sw5.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleDHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleDHome.html")

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Renders and shows one list page. idName is passed on as the page number, so it is read as a
    ''' 1-based page index and not as a record id.
    ''' </summary>
    Public Sub ScheduleDNavigation(ByVal idName As Integer)
        Try
            Dim fs As Object
            ' The same file is overwritten as in ScheduleDLoad, so the browser always shows the
            ' page requested last.
            Dim pageHTML As String = makeHTMLScheduleD(idName, 0)
            If Application.StartupPath.Length = 3 Then
                fs = New FileStream(Application.StartupPath & "HTML\ScheduleDHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath & "\HTML\ScheduleDHome.html", FileMode.Create, FileAccess.Write)
            End If

            Dim sw5 As New StreamWriter(fs, System.Text.Encoding.Default)
            sw5.Write(pageHTML)
            sw5.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleDHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleDHome.html")

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns a full HTML page, or for fromSearch 1 only body content, listing one page of
    ''' Schedule D rows. It is built as a header banner, a pager above the table, a four-column
    ''' table of the rows on page pg, and a pager below. Paging uses the ADO PageSize, AbsolutePage
    ''' and PageCount of the recordset and the page size in glPageSize. Pager links point to
    ''' Url?pg=n&amp;searchtype=scheduleD, so the page that follows a link is chosen by whatever
    ''' handles that URL.
    ''' </summary>
    Public Function makeHTMLScheduleD(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Dim BGCOLOR As Boolean
        Dim recCnt As Long
        Dim tempSql, tempHTML, Url As String
        Dim i As Long
        Dim rs As ADODB.Recordset

        ' The function name serves as the string accumulator, so every fragment below is appended
        ' to this initially empty result.
        makeHTMLScheduleD = ""
        Url = ""
        rs = New ADODB.Recordset


        ' Selects the non-individual rows and keeps one group per pid. When a pid has rows with a
        ' nonzero gid, the rows whose gid equals the highest gid for that pid are kept. When the
        ' gid values of a pid add up to 0, only its highest id is kept. Only the subqueries filter
        ' on scheduleType 'D'. val(pid) sorts pid by number, so pid "10" comes after "9".
        tempSql = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='D' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='D' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"

        cn.Open()
        ' A client-side cursor lets RecordCount, PageCount and AbsolutePage return real values. It
        ' also allows the recordset to be detached from the connection below and still be read
        ' after cn is closed.
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
        Try
            rs.Open(tempSql, cn)
            rs.ActiveConnection = Nothing
        Finally
            ' Closing in Finally releases the connection even when the query fails; the exception
            ' still propagates to the caller.
            cn.Close()
        End Try

        ' For fromSearch 1 or 2 the recordset just queried is replaced by rsScheduleD or
        ' rsMegaSearch. Paging and rows then come from that shared search result, and pager links
        ' go to the search page. Mode 1 emits no html or head markup at all. Any value other than
        ' 0, 1 or 2 keeps the query result but leaves Url empty and adds no head.
        If fromSearch = 1 Then
            rs = rsScheduleD
            Url = "Searchlist.html"
        ElseIf fromSearch = 2 Then
            rs = rsMegaSearch
            Url = "MegaList.html"
            makeHTMLScheduleD = makeHTMLScheduleD & " <html> "
            makeHTMLScheduleD = makeHTMLScheduleD & " <Head>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <title> Mega Search List </title>"
            makeHTMLScheduleD = makeHTMLScheduleD & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            makeHTMLScheduleD = makeHTMLScheduleD & " </Head>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        ElseIf fromSearch = 0 Then
            Url = "ScheduleDHome.html"
            makeHTMLScheduleD = makeHTMLScheduleD & " <html> "
            makeHTMLScheduleD = makeHTMLScheduleD & " <Head>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <title> Schedule D List </title>"
            makeHTMLScheduleD = makeHTMLScheduleD & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"

            makeHTMLScheduleD = makeHTMLScheduleD & " </Head>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        End If

        ' A glPageSize of 0 means unpaged: one page holds all records and pg is forced to 1
        ' whatever the caller passed.
        If glPageSize <> 0 Then
            rs.PageSize = glPageSize
        Else
            rs.PageSize = rs.RecordCount
            pg = 1
        End If

        ' Setting AbsolutePage moves the cursor to the first record of page pg. The row loop below
        ' reads forward from that position.
        rs.AbsolutePage = pg

        ' Counts the rows on the page. On the last page it is whatever remains after the current
        ' position; on any other page it is a full page. With 23 records and glPageSize 10, page 3
        ' starts at position 21, so recCnt = 23 - 21 + 1 = 3. Unpaged with 23 records, PageCount
        ' is 1 and pg is 1, so recCnt = 23 - 1 + 1 = 23.
        If pg = rs.PageCount Then
            recCnt = rs.RecordCount - rs.AbsolutePosition + 1
        Else
            recCnt = glPageSize
        End If

        makeHTMLScheduleD = makeHTMLScheduleD & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <tr>"

        ' Only page 1 carries the full Act title, the schedule name and the note on the % rate.
        ' Later pages show "Continued..." and the schedule name.
        If pg = 1 Then
            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=listheading align='center'>"
            makeHTMLScheduleD = makeHTMLScheduleD & "<b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
            makeHTMLScheduleD = makeHTMLScheduleD & " and Amendment ) Act, 2005.</font>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <hr width='80%' align='center'>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <b><font class=bigfont>SCHEDULE &quot; D &quot;</font></b>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <br><font face=arial>[ See Sections 2(26), 5 and 6]"
            makeHTMLScheduleD = makeHTMLScheduleD & " <br>"
            makeHTMLScheduleD = makeHTMLScheduleD & " LIST OF GOODS FOR WHICH THE RATE OF TAX IS UPTO 60%"
            makeHTMLScheduleD = makeHTMLScheduleD & " </font>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <br><font class=smallfont>"
            makeHTMLScheduleD = makeHTMLScheduleD & "Note.— The abbreviation ""%"" in relation to the rate of tax indicates that tax on goods"
            makeHTMLScheduleD = makeHTMLScheduleD & " to which the entry relates shall be charged on the basis of the sale price, the"
            makeHTMLScheduleD = makeHTMLScheduleD & " tax being equal to such percentage of the sale price as is indicated against the"
            makeHTMLScheduleD = makeHTMLScheduleD & " respective goods."
            makeHTMLScheduleD = makeHTMLScheduleD & " </font>"
            makeHTMLScheduleD = makeHTMLScheduleD & " </td>"
        Else
            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=listheading align='center'>"
            makeHTMLScheduleD = makeHTMLScheduleD & " Continued... "
            makeHTMLScheduleD = makeHTMLScheduleD & " <br>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <b><font class=bigfont> SCHEDULE &quot; D &quot;</font></b>"
        End If

        makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </table>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"

        ' The paged layout shows a status line and a pager; the unpaged layout (else branch) shows
        ' only the total count.
        If glPageSize <> 0 Then
            makeHTMLScheduleD = makeHTMLScheduleD & " <tr>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=listnos>"
            ' The record range is derived from the page number. With glPageSize 10 and 23 records,
            ' page 3 shows "21 - 23" and page 1 shows "1 - 10".
            tempHTML = makeHTMLScheduleD & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & _
            (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + recCnt & "</b></font> of <font class=smallfont><b>" & rs.RecordCount & "  </b></font>|<br>"
            makeHTMLScheduleD = tempHTML

            If glPageSize <> 0 Then
                ' Prev is a link only when an earlier page exists; on page 1 it is plain text with
                ' the same icon.
                If pg > 1 Then
                    tempHTML = makeHTMLScheduleD & " <a class=pgnolnk href=" & Url & "?pg=" & pg - 1 & "&searchtype=scheduleD><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    makeHTMLScheduleD = tempHTML
                Else
                    makeHTMLScheduleD = makeHTMLScheduleD & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If

                ' Lists every page number from 1 to PageCount. The current page is bold and
                ' unlinked, and every other page links to Url?pg=i.
                For i = 1 To rs.PageCount

                    If i <> pg Then
                        tempHTML = makeHTMLScheduleD & " <font class=smallfont><b><a class=pgnolnk href=" & Url & "?pg=" & i & "&searchtype=scheduleD>" & i & "</a></b></font>"
                        makeHTMLScheduleD = tempHTML
                    Else
                        makeHTMLScheduleD = makeHTMLScheduleD & " <font class=smallfont><b>" & i & "</b></font>"
                    End If

                Next i

                ' Next is a link only before the last page; on the last page it is plain text.
                If pg < rs.PageCount Then
                    tempHTML = makeHTMLScheduleD & " | <a class=pgnolnk href=" & Url & "?pg=" & pg + 1 & "&searchtype=scheduleD>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    makeHTMLScheduleD = tempHTML
                Else
                    makeHTMLScheduleD = makeHTMLScheduleD & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            End If

            makeHTMLScheduleD = makeHTMLScheduleD & " </td>"
            makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        Else
            makeHTMLScheduleD = makeHTMLScheduleD & " <tr>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=listnos>"
            makeHTMLScheduleD = makeHTMLScheduleD & " Total Entries  " & rs.RecordCount
            makeHTMLScheduleD = makeHTMLScheduleD & " </td>"
            makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        End If

        makeHTMLScheduleD = makeHTMLScheduleD & " </table>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
        makeHTMLScheduleD = makeHTMLScheduleD & " <tr>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <table width='100%' cellspacing='2' cellpadding='2'>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <tr class=listheading>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <td class=left width='13%'><b>Sr. No</b></td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <td class=left width='45%'><b>Name of the Commodity</b></td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <td class=center width='20%'><b>Tax Rate</b></td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <td class=left width='22%'><b>Period of Operation</b></td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        ' BGCOLOR flips on each row, so rows alternate altLight, altDark, starting with altLight.
        BGCOLOR = False

        ' Emits exactly recCnt rows, starting at the record AbsolutePage selected and advancing
        ' with MoveNext. The loop relies on recCnt not running past the end of the recordset.
        For i = 0 To recCnt - 1

            If BGCOLOR = False Then
                makeHTMLScheduleD = makeHTMLScheduleD & " <tr class=altLight>"
                BGCOLOR = True
            Else
                makeHTMLScheduleD = makeHTMLScheduleD & " <tr class=altDark>"
                BGCOLOR = False
            End If

            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=left width='13%' valign=top>" & rs.Fields("ScheduleID").Value & "</td>"
            ' The commodity heading links to Schedule-D.html?id=<ID>, which is the id form of link
            ' that ShowScheduleD writes a detail file for.
            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=left width='45%' valign=top><a class=pgnolnk href=Schedule-D.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Heading").Value & "</a></td>"
            makeHTMLScheduleD = makeHTMLScheduleD & " <td class=center width='20%'  valign=top>" & rs.Fields("RateofSalesTax").Value & "</td>"

            POO = ""

            ' Builds the period text: the DateFrom text if present, then " - " plus DateTo when
            ' TillDate is False, or " - Till Date" when it is True. A row with no DateFrom and
            ' TillDate True gives " - Till Date".
            If (rs.Fields("DateFrom").Value).ToString <> "" Then POO = rs.Fields("DateFrom").Value
            If rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            ElseIf rs.Fields("TillDate").Value = True Then
                POO = POO + " - Till Date"
            End If
            makeHTMLScheduleD = makeHTMLScheduleD & " <td align=center width='22%' valign=top>" & POO & "</td>"

            rs.MoveNext()

            makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        Next i

        makeHTMLScheduleD = makeHTMLScheduleD & " </table>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </table>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
        makeHTMLScheduleD = makeHTMLScheduleD & " <tr>"
        makeHTMLScheduleD = makeHTMLScheduleD & " <td class=listnos>"

        ' Repeats the same Prev, page-number and Next pager below the table, using the same rules
        ' as the top pager.
        If glPageSize <> 0 Then
            If pg > 1 Then
                tempHTML = makeHTMLScheduleD & " <a class=pgnolnk href=" & Url & "?pg=" & pg - 1 & "&searchtype=scheduleD><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                makeHTMLScheduleD = tempHTML
            Else
                makeHTMLScheduleD = makeHTMLScheduleD & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
            End If

            For i = 1 To rs.PageCount

                If i <> pg Then
                    tempHTML = makeHTMLScheduleD & " <font class=smallfont><b><a class=pgnolnk href=" & Url & "?pg=" & i & "&searchtype=scheduleD>" & i & "</a></b></font>"
                    makeHTMLScheduleD = tempHTML
                Else
                    makeHTMLScheduleD = makeHTMLScheduleD & " <font class=smallfont><b>" & i & "</b></font>"
                End If

            Next i

            If pg < rs.PageCount Then
                tempHTML = makeHTMLScheduleD & " | <a class=pgnolnk href=" & Url & "?pg=" & pg + 1 & "&searchtype=scheduleD>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                makeHTMLScheduleD = tempHTML
            Else
                makeHTMLScheduleD = makeHTMLScheduleD & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
            End If
        Else
            ' Unpaged output has no pager, so a non-breaking space keeps the bottom cell from
            ' being empty.
            makeHTMLScheduleD = makeHTMLScheduleD & "&nbsp;"
        End If

        makeHTMLScheduleD = makeHTMLScheduleD & " </td>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </tr>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </body>"
        makeHTMLScheduleD = makeHTMLScheduleD & " </html>"
    End Function

    ''' <summary>
    ''' Writes a detail page for one Schedule D record and shows it in frmhtml, or in frmExplorer
    ''' when fromExplorer is True. The page lists the record's filled-in fields and its period. It
    ''' then lists related records: other non-individual rows with the same PID for a non-individual
    ''' record, or the non-individual row named by ParentID for an individual one. Each related
    ''' record is a link labelled with its period.
    ''' </summary>
    Public Sub ShowScheduleD(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim fs As FileStream
        Dim strFileName As String
        Dim output As StreamWriter
        Dim tempSql, tempHTML As String
        Dim detailHeading As String
        Dim i As Long
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset

        strFileName = "Schedule-D.html"

        If Application.StartupPath.Length = 3 Then
            ' The id is prefixed to the file name, so id 42 gives html\42Schedule-D.html and each
            ' record has its own file, overwritten on each visit.
            strFileName = Application.StartupPath & "html\" & idName & strFileName
        Else
            strFileName = Application.StartupPath & "\html\" & idName & strFileName
        End If

        ' The record must exist: rs1 is read below with no EOF check, and reading fields at EOF
        ' raises an error.
        tempSql = "select * from Schedule where ID=" & idName & " and scheduleType='D'"
        cn.Open()
        rs1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs1.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rs1.LockType = ADODB.LockTypeEnum.adLockOptimistic
        Try
            rs1.Open(tempSql, cn)
            rs1.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        POO = ""
        If rs1.Fields("DateFrom").Value.ToString <> "" Then POO = rs1.Fields("DateFrom").Value
        If rs1.Fields("TillDate").Value = False Then
            POO = POO & " - " & rs1.Fields("DateTo").Value
        ElseIf rs1.Fields("TillDate").Value = True Then
            POO = POO + " - Till Date"
        End If

        tempHTML = " <html>"
        tempHTML = tempHTML & " <Head>"
        ' The title joins ScheduleID, Heading and the period text, so POO must be built before
        ' this line.
        tempHTML = tempHTML & " <Title>" & rs1.Fields("ScheduleID").Value & " " & rs1.Fields("Heading").Value & " " & POO & "</title>"
        tempHTML = tempHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
        tempHTML = tempHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
        tempHTML = tempHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
        tempHTML = tempHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
        tempHTML = tempHTML & " </Head>"
        tempHTML = tempHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        tempHTML = tempHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        tempHTML = tempHTML & " <tr>"
        tempHTML = tempHTML & " <td align='center' class=listheading>"
        tempHTML = tempHTML & " <b>Schedule - '" & "D" & "'  </b>"
        tempHTML = tempHTML & " </td>"
        tempHTML = tempHTML & " </tr>"
        tempHTML = tempHTML & " </table><img src='transparent.gif' width='1' height='10'>"
        tempHTML = tempHTML & "<table width='100%' border='0' cellspacing='0' class=midtable>"

        ' VB.Len returns a nonzero length for any non-blank value, which counts as True. Appending
        ' "" turns a Null field into an empty string, so Null and whitespace-only fields both skip
        ' their row. The same test guards each optional row below.
        If VB.Len(VB.Trim(rs1.Fields("ScheduleID").Value & "")) Then
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("ScheduleID").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        If VB.Len(VB.Trim(rs1.Fields("Heading").Value & "")) Then
            tempHTML = tempHTML & " <tr class=highlight>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("Heading").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        If VB.Len(VB.Trim(rs1.Fields("Description").Value & "")) Then
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("Description").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        If VB.Len(VB.Trim(rs1.Fields("RateOFSalesTAx").Value & "")) Then
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("RateOFSalesTAx").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        If VB.Len(VB.Trim(rs1.Fields("RateOFPurchaseTAx").Value & "")) Then
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("RateOFPurchaseTAx").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        ' Unlike the other rows, Period of operation is always written, even when POO is empty.
        tempHTML = tempHTML & " <tr>"
        tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
        tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
        tempHTML = tempHTML & " <td width='73%' valign='top'>" & POO & "</td>"
        tempHTML = tempHTML & " </tr>"

        If VB.Len(VB.Trim(rs1.Fields("Notification").Value & "")) Then
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("Notification").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        If VB.Len(VB.Trim(rs1.Fields("Comments").Value & "")) Then
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
            tempHTML = tempHTML & " <td width='2%' valign='top'><b>:</b></td>"
            tempHTML = tempHTML & " <td width='73%' valign='top'>" & rs1.Fields("Comments").Value & "</td>"
            tempHTML = tempHTML & " </tr>"
        End If

        tempHTML = tempHTML & " </table>"
        tempHTML = tempHTML & "<img src='transparent.gif' width='1' height='10'>"

        ' A non-individual record lists its siblings that share its PID, excluding itself. An
        ' individual record lists only its non-individual parent found by ParentID. Both lists
        ' sort by gid then id.
        If (rs1.Fields("Individual").Value = False) Then
            tempSql = "select id,datefrom,dateto,tilldate from schedule  where scheduletype='D' and  PID= " & rs1.Fields("PID").Value & " and id <> " & rs1.Fields("ID").Value & " and individual=false order by gid,id"
            detailHeading = "Other Details"
        Else
            tempSql = "select id,datefrom,dateto,tilldate from schedule where scheduletype='D' and ID= " & rs1.Fields("ParentID").Value & " and id <> " & rs1.Fields("ID").Value & " and individual=false order by gid,id"
            detailHeading = "See Detail Section"
        End If

        cn.Open()
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
        Try
            rs.Open(tempSql, cn)
            rs.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try
        ' Cleared here so the related-records loop does not start from the detail record's period
        ' text.
        POO = ""

        ' The "Other Details" or "See Detail Section" header is written only when related records
        ' exist. The spacer row and closing tag after the loop are always written.
        If rs.RecordCount > 0 Then
            tempHTML = tempHTML & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & detailHeading & "</font>"
            tempHTML = tempHTML & "</b></td>"
            tempHTML = tempHTML & " </tr>"
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
            tempHTML = tempHTML & " </tr>"
        End If

        ' Walks the detached recordset from its first row; each related record becomes a bulleted
        ' link whose label is its own period text.
        For i = 0 To rs.RecordCount - 1
            tempHTML = tempHTML & " <tr>"
            POO = ""
            If (rs.Fields("DateFrom").Value).ToString <> "" Then POO = rs.Fields("DateFrom").Value
            If rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            ElseIf rs.Fields("TillDate").Value = True Then
                POO = POO + " - Till Date"
            End If
            tempHTML = tempHTML & "<td>"
            tempHTML = tempHTML & "<p style='padding-left: 10'>"
            tempHTML = tempHTML & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
            tempHTML = tempHTML & "<a href=Schedule-D.html?id=" & rs.Fields("ID").Value & ">" & POO & "</a></p>"
            tempHTML = tempHTML & "</td>"

            rs.MoveNext()
            tempHTML = tempHTML & " </tr>"
        Next i
        tempHTML = tempHTML & " <tr>"
        tempHTML = tempHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
        tempHTML = tempHTML & " </tr>"
        tempHTML = tempHTML & " </table>"

        tempHTML = tempHTML & "<img src='transparent.gif' width='1' height='10'>"

        ' Only the frmhtml view gets a link back to ScheduleDHome.html; the explorer view has no
        ' back link.
        If Not fromExplorer Then
            tempHTML = tempHTML & " <table width=100% class=listnos>"
            tempHTML = tempHTML & " <tr>"
            tempHTML = tempHTML & " <td class=center>"

            tempHTML = tempHTML & " <a href='ScheduleDHome.html'>Show Schedule D List</a>"

            tempHTML = tempHTML & " </td>"
            tempHTML = tempHTML & " </tr>"
            tempHTML = tempHTML & " </table>"
        End If

        ' The file is written in full and closed before navigation, so the browser never loads a
        ' partial page.
        fs = New FileStream(strFileName, FileMode.Create, FileAccess.Write)
        output = New StreamWriter(fs, System.Text.Encoding.Default)
        output.WriteLine(tempHTML)
        output.Close()

        ' Both recordsets are closed only after the HTML has been written, since they are read
        ' right up to that point.
        rs1.Close()
        rs1 = Nothing
        rs.Close()
        rs = Nothing

        If Not fromExplorer Then
            frmhtml.WebBrowser.Navigate(strFileName)
        Else
            frmExplorer.WebBrowser.Navigate(strFileName)
        End If
    End Sub

    ''' <summary>
    ''' Returns one HTML document with every non-individual Schedule D record, in the same val(pid),
    ''' gid, id order as the list page. Each record shows the same fields as the detail page plus a
    ''' Note row from Popup, and a page break follows each record. No file is written and no browser
    ''' is navigated.
    ''' </summary>
    Public Function ScheduleDHistoryTemp() As String
        Dim rs As ADODB.Recordset

        ScheduleDHistoryTemp = ""
        rs = New ADODB.Recordset

        Dim tempSql As String
        tempSql = "select * from Schedule where individual=false and scheduleType='D' order by val(pid),gid,id"

        Try
            ' Closes cn first if it is already open, so the Open below always starts from a closed
            ' connection.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If

            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs.Open(tempSql, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "<html>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "<Head>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            ' Styles are written inline rather than linked from ss.css, so the document renders
            ' with its fonts on its own.
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "</Head>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <body >"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "<table width='100%' border='0' cellspacing='0'>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td colspan=3><b><u> SCHEDULE - 'D' </u> </b></td>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"

            Dim i As Integer
            For i = 0 To rs.RecordCount - 1
                ' notecnt is reset to 0 at the start of each record, before that record's
                ' replaceNote calls.
                notecnt = 0
                If VB.Len(VB.Trim(rs.Fields("ScheduleID").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & rs.Fields("ScheduleID").Value & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                If VB.Len(VB.Trim(rs.Fields("Heading").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr class=highlight>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ' Heading, Description, Notification and Comments pass through replaceNote.
                    ' ScheduleID, both rates and Popup are inserted as they are.
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Heading").Value) & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                If VB.Len(VB.Trim(rs.Fields("Description").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Description").Value) & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                If VB.Len(VB.Trim(rs.Fields("RateOFSalesTAx").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & rs.Fields("RateOFSalesTAx").Value & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                If VB.Len(VB.Trim(rs.Fields("RateOFPurchaseTAx").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & rs.Fields("RateOFPurchaseTAx").Value & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                POO = ""
                If (rs.Fields("DateFrom").Value).ToString <> "" Then POO = rs.Fields("DateFrom").Value
                If rs.Fields("TillDate").Value = False Then
                    POO = POO & " - " & rs.Fields("DateTo").Value
                ElseIf rs.Fields("TillDate").Value = True Then
                    POO = POO + " - Till Date"
                End If

                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & POO & "</td>"
                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"

                If VB.Len(VB.Trim(rs.Fields("Notification").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Notification").Value) & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                If VB.Len(VB.Trim(rs.Fields("Comments").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                ' Only the history output has a Note row; the detail page and the list page do not
                ' read Popup.
                If VB.Len(VB.Trim(rs.Fields("Popup").Value & "")) Then
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='2%' valign='top'><b>:</b></td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                    ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                End If

                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <tr>"
                ' page-break-before: always makes each record after this one start on a new
                ' printed page.
                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " <td ><br><br><p style='page-break-before: always'></p></td>"
                ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </tr>"
                rs.MoveNext()
            Next i

            ScheduleDHistoryTemp = ScheduleDHistoryTemp & " </table>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "</body>"
            ScheduleDHistoryTemp = ScheduleDHistoryTemp & "</html>"

            rs.Close()
            rs = Nothing
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace; the Finally below still closes
            ' cn.
            Throw
        Finally
            ' Runs on success and on failure, so the connection is never left open. On success it
            ' was already closed right after the query.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the HTML table rows for one Schedule D record chosen by idName. It shows the same
    ''' fields as ScheduleDHistoryTemp but emits no html, head or table tags, so the result has to
    ''' be placed inside a table by the caller.
    ''' </summary>
    Public Function ScheduleDHistory(ByVal idName As String) As String
        Dim rs As ADODB.Recordset

        ScheduleDHistory = ""
        ' notecnt is reset once here, since only one record's replaceNote calls follow.
        notecnt = 0
        rs = New ADODB.Recordset

        Try
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If

            Dim tempSql As String
            ' CLng turns idName into a number before it enters the SQL. A non-numeric idName
            ' throws, and the Catch below rethrows it. As in ShowScheduleD, the record must exist
            ' because the fields are read without an EOF check.
            tempSql = "select * from Schedule where ID=" & CLng(idName) & " and scheduleType='D'"

            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rs.Open(tempSql, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            ' Output starts with a title row spanning three columns, matching the three cells of
            ' each field row.
            ScheduleDHistory = ScheduleDHistory & " <tr>"
            ScheduleDHistory = ScheduleDHistory & " <td colspan=3><b><u> SCHEDULE - 'D' </u> </b></td>"
            ScheduleDHistory = ScheduleDHistory & " </tr>"
            ScheduleDHistory = ScheduleDHistory & "  "

            If VB.Len(VB.Trim(rs.Fields("ScheduleID").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & rs.Fields("ScheduleID").Value & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            If VB.Len(VB.Trim(rs.Fields("Heading").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr class=highlight>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Heading").Value) & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            If VB.Len(VB.Trim(rs.Fields("Description").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Description").Value) & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            If VB.Len(VB.Trim(rs.Fields("RateOFSalesTAx").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & rs.Fields("RateOFSalesTAx").Value & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            If VB.Len(VB.Trim(rs.Fields("RateOFPurchaseTAx").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & rs.Fields("RateOFPurchaseTAx").Value & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            POO = ""
            If (rs.Fields("DateFrom").Value).ToString <> "" Then POO = rs.Fields("DateFrom").Value
            If rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            ElseIf rs.Fields("TillDate").Value = True Then
                POO = POO + " - Till Date"
            End If

            ScheduleDHistory = ScheduleDHistory & " <tr>"
            ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
            ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & POO & "</td>"
            ScheduleDHistory = ScheduleDHistory & " </tr>"

            If VB.Len(VB.Trim(rs.Fields("Notification").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>References</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Notification").Value) & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            If VB.Len(VB.Trim(rs.Fields("Comments").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            If VB.Len(VB.Trim(rs.Fields("Popup").Value & "")) Then
                ScheduleDHistory = ScheduleDHistory & " <tr>"
                ScheduleDHistory = ScheduleDHistory & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='2%' valign='top'><b>:</b></td>"
                ScheduleDHistory = ScheduleDHistory & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                ScheduleDHistory = ScheduleDHistory & " </tr>"
            End If

            ' Ends with a plain spacer row instead of the page break ScheduleDHistoryTemp uses, so
            ' several results can be joined without forced page breaks.
            ScheduleDHistory = ScheduleDHistory & " <tr>"
            ScheduleDHistory = ScheduleDHistory & " <td >&nbsp;</td>"
            ScheduleDHistory = ScheduleDHistory & " </tr>"


            rs.Close()
            rs = Nothing
        Catch ex As Exception
            ' There is no Finally here, so the connection is closed in this Catch before
            ' rethrowing. On success it was already closed right after the query.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function
End Module
