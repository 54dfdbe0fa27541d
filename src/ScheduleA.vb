' Turns Schedule A rows of the schedule table into HTML, either as a paged list, a single-entry
' detail page or printable blocks. The list and detail paths write their page under the
' application's HTML folder and then point a form's WebBrowser at that file. The print-style
' functions only return HTML and leave writing and display to the caller. Every query follows the
' same order: open cn, load a client-side static recordset, detach it with ActiveConnection =
' Nothing, close cn, then read the rows. The module fields strSQL and POO are scratch values that
' each method overwrites before use.
Imports System.IO
Imports ADODB
Module ScheduleA
    ''' <summary>
    ''' Shared SQL text. Each query method assigns it just before opening, so its value after a call
    ''' belongs to whichever method ran last.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Period-of-operation text for the row being rendered. Every user resets it to "" before
    ''' building it, so no value carries over between rows or calls.
    ''' </summary>
    Dim POO As String
    ''' <summary>
    ''' Shows page 1 of the Schedule A list. It rebuilds ScheduleAHome.html from makeHTMLScheduleA
    ''' on every call, then navigates frmhtml's browser to the file it just wrote.
    ''' </summary>
    Public Sub ScheduleALoad()
        Try
            Dim fs As Object
            Dim page As String = makeHTMLScheduleA(1)
            ' A StartupPath of length 3 is a drive root such as "C:\", which already ends in a
            ' backslash. Only longer paths need the separator added before "HTML".
            If Len(Application.StartupPath) = 3 Then
                fs = New FileStream(Application.StartupPath & "HTML\ScheduleAHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath & "\HTML\ScheduleAHome.html", FileMode.Create, FileAccess.Write)
            End If
            ' Closing the writer flushes the text and closes the underlying FileStream. The file
            ' is complete before the browser is told to load it.
            Dim sw As New StreamWriter(fs, System.Text.Encoding.Default)
            sw.Write(page)
            sw.Close()

            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleAHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleAHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same write-and-navigate sequence as ScheduleALoad, but for the page named by idname. The
    ''' output overwrites the same ScheduleAHome.html, so only one list page exists on disk at a
    ''' time.
    ''' </summary>
    Public Sub ScheduleANavigation(ByVal idname As String)
        Try
            Dim fs As Object
            ' The string is passed as the page number. makeHTMLScheduleA compares it numerically
            ' with PageCount and computes with it through implicit conversion.
            Dim page As String = makeHTMLScheduleA(idname)
            If Len(Application.StartupPath) = 3 Then
                fs = New FileStream(Application.StartupPath & "HTML\ScheduleAHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath & "\HTML\ScheduleAHome.html", FileMode.Create, FileAccess.Write)
            End If
            Dim sw As New StreamWriter(fs, System.Text.Encoding.Default)
            ' WriteLine adds a trailing newline after the markup, while ScheduleALoad uses Write.
            ' The rendered page is the same either way.
            sw.WriteLine(page)
            sw.Close()

            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleAHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleAHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds one page of the Schedule A list as a single HTML string. pg selects the page.
    ''' fromSearch picks the row source and link target: 0 is this module's own query, 1 is
    ''' rsScheduleA, and 2 is rsMegaSearch. The page has a heading, a pager with a record-range
    ''' line, a striped four-column table of the current page's rows and a second pager at the
    ''' bottom. With glPageSize 0 every row goes on one page, and a row count replaces the pager.
    ''' </summary>
    Public Function makeHTMLScheduleA(ByVal pg As String, Optional ByVal fromSearch As Integer = 0) As String
        Dim file As String
        Dim recCount As Long
        Dim i As Integer
        Dim j As Integer
        Dim cnt As Integer
        Dim html As String = ""
        Dim Rs As New Recordset
        Try
            ' Returns, for each pid, only the non-individual type 'A' rows whose gid equals the
            ' highest gid for that pid, provided gid is not 0. If a pid's gids sum to 0, it
            ' returns the single row with the highest id instead. Rows are ordered by the numeric
            ' value of pid, then gid, then id. So "10" sorts after "9".
            strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='A' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='A' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
            cn.Open()
            With Rs
                ' A client-side cursor is what lets the recordset stay readable after
                ' ActiveConnection is cleared and cn is closed below. Paging and RecordCount then
                ' work on the local copy.
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenStatic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()

            ' Modes 1 and 2 replace the rows just queried with a recordset prepared elsewhere.
            ' Mode 1 emits no html/head/body opening, so its result starts directly with the
            ' heading table. Only the values 0, 1 and 2 set the file name used in pager links.
            If fromSearch = 1 Then
                Rs = rsScheduleA
                file = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                Rs = rsMegaSearch
                file = "MegaList.html"
                html = html & " <html> "
                html = html & " <Head>"
                html = html & " <title> Mega Search List </title>"
                html = html & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                html = html & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                html = html & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                html = html & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                html = html & " </Head>"
                html = html & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            ElseIf fromSearch = 0 Then
                file = "ScheduleAHome.html"
                html = html & " <html> "
                html = html & " <Head>"
                html = html & " <title> Schedule A List </title>"
                html = html & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                html = html & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                html = html & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                html = html & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                html = html & " </Head>"
                html = html & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If
            ' With no page size set, the whole recordset becomes one page and pg is forced to 1.
            ' All later pager arithmetic then sees a single page.
            If glPageSize <> 0 Then
                Rs.PageSize = glPageSize
            Else
                Rs.PageSize = Rs.RecordCount
                pg = 1
            End If
            ' Moves the cursor to the first record of page pg. The row loop below reads forward
            ' from this position.
            Rs.AbsolutePage = pg
            ' The last page may be short. With 45 records, page size 20 and pg 3, AbsolutePosition
            ' is 41 and recCount = 45 - 41 + 1 = 5. On any earlier page a full glPageSize rows are
            ' read.
            If pg = Rs.PageCount Then
                recCount = Rs.RecordCount - Rs.AbsolutePosition + 1
            Else
                recCount = glPageSize
            End If
            html = html & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            html = html & " <tr>"
            ' Only the first page carries the full act heading and note. Later pages get a short
            ' "Continued..." banner with the schedule title.
            If pg = 1 Then
                html = html & " <td class=listheading align='center'>"
                html = html & "<b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b>"
                html = html & " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
                html = html & " and Amendment ) Act, 2005.</font>"
                html = html & " <hr width='80%' align='center'>"
                html = html & " <b><font class=bigfont>SCHEDULE &quot; A &quot;</font></b>"
                html = html & " <br><font face=arial>[ See Sections 2(26), 5 and 6]"
                html = html & " <br>"
                html = html & " LIST OF GOODS FOR WHICH THE RATE OF TAX IS NIL%"
                html = html & " </font>"
                html = html & " <br><font class=smallfont>"
                html = html & "Note.— The abbreviation ""%"" in relation to the rate of tax indicates that tax on goods"
                html = html & " to which the entry relates shall be charged on the basis of the sale price, the"
                html = html & " tax being equal to such percentage of the sale price as is indicated against the"
                html = html & " respective goods."
                html = html & " </font>"
                html = html & " </td>"
            Else
                html = html & " <td class=listheading align='center'>"
                html = html & " Continued... "
                html = html & " <br>"
                html = html & " <b><font class=bigfont> SCHEDULE &quot; A &quot;</font></b>"
            End If
            html = html & " </tr>"
            html = html & " </table>"

            html = html & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            ' The top pager appears only when paging is on. Otherwise this row just shows the
            ' total entry count.
            If glPageSize <> 0 Then
                html = html & " <tr>"
                html = html & " <td class=listnos>"
                ' The range is computed, not read from the cursor. For pg 3, size 20 and recCount
                ' 5 it shows records 41 - 45 of the total.
                html = html & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & Rs.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & (((pg - 1) * glPageSize) + 1) & " - " & (((pg - 1) * glPageSize) + recCount) & "</b></font> of <font class=smallfont><b>" & Rs.RecordCount & "  </b></font>|  <br>"
                If glPageSize <> 0 Then
                    If pg > 1 Then
                        ' Prev and Next become links only when a neighbouring page exists. On the
                        ' first or last page they are plain text with the same arrow image.
                        html = html & " <a class=pgnolnk href=" & file & "?pg=" & (pg - 1) & "&searchtype=scheduleA><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        html = html & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    ' Every page number links to file?pg=N except the current one, which is shown
                    ' in bold without a link.
                    For i = 1 To Rs.PageCount
                        If i <> pg Then
                            html = html & " <font class=smallfont><b><a class=pgnolnk href=" & file & "?pg=" & i & "&searchtype=schedulea>" & i & "</a></b></font>"
                        Else
                            html = html & " <font class=smallfont><b>" & i & "</b></font>"
                        End If
                    Next
                    If pg < Rs.PageCount Then
                        html = html & " | <a class=pgnolnk href=" & file & "?pg=" & (pg + 1) & "&searchtype=schedulea>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        html = html & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                End If
                html = html & " </td>"
                html = html & " </tr>"
            Else
                html = html & " <tr>"
                html = html & " <td class=listnos>"
                html = html & " Total Entries  " & Rs.RecordCount
                html = html & " </td>"
                html = html & " </tr>"
            End If
            html = html & " </table>"
            html = html & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            html = html & " <tr>"
            html = html & " <td>"
            html = html & " <table width='100%' cellspacing='2' cellpadding='2'>"
            html = html & " <tr class=listheading>"
            html = html & " <td class=left width='8%'><b>Sr. No</b></td>"
            html = html & " <td class=left width='60%'><b>Name of the Commodity</b></td>"
            html = html & " <td class=center width='10%'><b>Tax Rate</b></td>"
            html = html & " <td class=left width='22%'><b>Period of Operation</b></td>"
            html = html & " </tr>"
            Dim cntr As Integer
            ' cntr flips between 0 and 1 on each row, so rows alternate altLight, altDark,
            ' starting with altLight.
            cntr = 0
            ' Reads exactly recCount rows from the position set by AbsolutePage, advancing with
            ' MoveNext at the end of each pass.
            For cnt = 0 To recCount - 1
                If cntr = 0 Then
                    html = html & " <tr class=altLight>"
                    cntr = 1
                Else
                    html = html & " <tr class=altDark>"
                    cntr = 0
                End If
                html = html & " <td class=left width='8%' valign=top>" & Rs.Fields("ScheduleID").Value & "</td>"
                ' The commodity heading links to Schedule-A.html with this row's ID in the query
                ' string.
                html = html & " <td class=left width='60%' valign=top><a class=pgnolnk href=Schedule-A.html?id=" & Rs.Fields("ID").Value & ">" & Rs.Fields("Heading").Value & "</a></td>"
                html = html & " <td class=center width='10%' valign=top >" & Rs.Fields("RateofSalesTax").Value & "</td>"
                ' Period text is DateFrom when present, then " - " plus DateTo when TillDate is
                ' False, or " - Till Date" when it is True. An empty DateFrom with TillDate True
                ' gives " - Till Date".
                POO = ""
                If Rs.Fields("DateFrom").Value.ToString <> "" Then
                    POO = Rs.Fields("DateFrom").Value
                End If
                If Rs.Fields("TillDate").Value = False Then
                    POO = POO & " - " & Rs.Fields("DateTo").Value
                ElseIf Rs.Fields("TillDate").Value = True Then
                    POO = POO & " - Till Date"
                End If
                html = html & " <td class=left width='22%' valign=top>" & POO & "</td>"
                html = html & " </tr>"
                Rs.MoveNext()
            Next
            html = html & " </table>"
            html = html & " </td>"
            html = html & " </tr>"
            html = html & " </table>"
            html = html & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
            html = html & " <tr>"
            html = html & " <td class=listnos>"
            ' The bottom pager repeats the top one's Prev, page number and Next links. When paging
            ' is off it is just a non-breaking space.
            If glPageSize <> 0 Then
                If pg > 1 Then
                    html = html & " <a class=pgnolnk href=" & file & "?pg=" & (pg - 1) & "&searchtype=scheduleA><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    html = html & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                For j = 1 To Rs.PageCount
                    If j <> pg Then
                        html = html & " <font class=smallfont><b><a class=pgnolnk href=" & file & "?pg=" & j & "&searchtype=schedulea>" & j & "</a></b></font>"
                    Else
                        html = html & " <font class=smallfont><b>" & j & "</b></font>"
                    End If
                Next
                If pg < Rs.PageCount Then
                    html = html & " | <a class=pgnolnk href=" & file & "?pg=" & (pg + 1) & "&searchtype=schedulea>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    html = html & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            Else
                html = html & "&nbsp;"
            End If
            html = html & " </td>"
            html = html & " </tr>"
            html = html & " </body>"
            html = html & " </html>"
            Return html
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success and on error, so cn is never left open by this function even though
            ' it is already closed after the query.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes and shows the detail page for one Schedule A row. The page lists the row's non-empty
    ''' fields, then links to related entries, each labelled by its period of operation. A "Show
    ''' Schedule A List" link is added only when fromExplorer is False. That flag also picks whether
    ''' frmhtml or frmExplorer displays the page.
    ''' </summary>
    Public Sub ShowScheduleA(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Try
            Dim xRs As New Recordset
            Dim xRs1 As New Recordset
            Dim file As String
            Dim i As Long
            Dim fs As FileStream
            Dim strHTML As String
            ' Each ID gets its own file, named with the ID as a prefix, such as
            ' "12Schedule-A.html", in the html folder.
            If Len(Application.StartupPath) = 3 Then
                file = Application.StartupPath & "html\" & idName & "Schedule-A.html"
            Else
                file = Application.StartupPath & "\html\" & idName & "Schedule-A.html"
            End If
            ' idName is a Long, so only a number can be concatenated into the SQL here.
            strSQL = "SELECT * FROM Schedule WHERE ID=" & idName & " AND scheduleType='A'"
            cn.Open()
            With xRs
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenStatic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()

            ' As in the list loop, POO is cleared here first, so an empty DateFrom leaves only
            ' the part after the dash.
            POO = ""
            If xRs.Fields("DateFrom").Value.ToString <> "" Then
                POO = xRs.Fields("DateFrom").Value
            End If
            ' TillDate is turned into text and parsed by CBool, so "True"/"False" strings and
            ' numeric text are both accepted before the branch is chosen.
            If Not CBool(xRs.Fields("TillDate").Value.ToString) Then
                POO = POO & " - " & xRs.Fields("DateTo").Value
            ElseIf xRs.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If

            strHTML = " <html>"
            strHTML = strHTML & " <Head>"
            strHTML = strHTML & " <Title>" & xRs.Fields("ScheduleID").Value & " " & xRs.Fields("Heading").Value & " " & POO & "</title>"
            strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTML = strHTML & " </Head>"
            strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=listheading align='center'>"
            strHTML = strHTML & " <b>MVat Schedule - 'A' </b>"
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table><img src='transparent.gif' width='1' height='10'>"
            strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Appending "" lets a null field count as empty. A field whose trimmed text is empty
            ' gets no row at all. The same test guards each optional field below.
            If Len(Trim(xRs.Fields("ScheduleID").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & xRs.Fields("ScheduleID").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(xRs.Fields("Heading").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr class=highlight>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & xRs.Fields("Heading").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(xRs.Fields("Description").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & xRs.Fields("Description").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(xRs.Fields("Conditions").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Conditions and Exemptions</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & xRs.Fields("Conditions").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            ' Unlike the other fields, the period row is emitted unconditionally, even when POO is
            ' empty.
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & POO & "</td>"
            strHTML = strHTML & " </tr>"
            If Len(Trim(xRs.Fields("Notification").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & xRs.Fields("Notification").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(xRs.Fields("Comments").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & xRs.Fields("Comments").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            strHTML = strHTML & " </table>"
            strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
            Dim strOtherSQL As String
            Dim sectionName As String
            ' A non-individual row shows its siblings, meaning the other non-individual rows with
            ' the same PID. An individual row instead shows the non-individual row whose ID equals
            ' its ParentID. Either query excludes the row itself and orders by gid, then id.
            If xRs.Fields("Individual").Value = False Then
                strOtherSQL = "select id,datefrom,dateto,tilldate from schedule  where scheduletype='A' and  PID= " & xRs.Fields("PID").Value & " and id <> " & xRs.Fields("ID").Value & " and individual=false order by gid,id"
                sectionName = "Other Details"
            Else
                strOtherSQL = "select id,datefrom,dateto,tilldate from schedule where scheduletype='A' and ID= " & xRs.Fields("ParentID").Value & " and id <> " & xRs.Fields("ID").Value & " and individual=false order by gid,id"
                sectionName = "See Detail Section"
            End If
            cn.Open()
            With xRs1
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenStatic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(strOtherSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()
            POO = ""
            ' The section's table and its heading, "Other Details" or "See Detail Section", are
            ' opened only when related rows exist.
            If xRs1.RecordCount > 0 Then
                strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & sectionName & "</font>"
                strHTML = strHTML & "</b></td>"
                strHTML = strHTML & " </tr>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
                strHTML = strHTML & " </tr>"
            End If
            ' Each related row gets its own POO, rebuilt with the same DateFrom/TillDate/DateTo
            ' rule as the main row.
            For i = 0 To xRs1.RecordCount - 1
                POO = ""
                strHTML = strHTML & " <tr>"
                If xRs1.Fields("DateFrom").Value.ToString <> "" Then
                    POO = xRs1.Fields("DateFrom").Value
                End If
                If Not CBool(xRs1.Fields("TillDate").Value.ToString) Then
                    POO = POO & " - " & xRs1.Fields("DateTo").Value
                ElseIf xRs1.Fields("TillDate").Value.ToString Then
                    POO = POO & " - Till Date"
                End If
                strHTML = strHTML & "<td>"
                strHTML = strHTML & "<p style='padding-left: 10'>"
                strHTML = strHTML & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                ' The link text is the period of operation rather than a heading, so entries under
                ' one PID are told apart by their dates.
                strHTML = strHTML & "<a href=Schedule-A.html?id=" & xRs1.Fields("ID").Value & ">" & POO & "</a></p>"
                strHTML = strHTML & "</td>"
                xRs1.MoveNext()
                strHTML = strHTML & " </tr>"
            Next
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
            If Not fromExplorer Then
                strHTML = strHTML & " <table width=100% class=listnos>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=center>"
                strHTML = strHTML & "<a href='ScheduleAHome.html'>Show Schedule A List</a>"
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
                strHTML = strHTML & " </table>"
            End If
            ' FileMode.Create replaces any earlier copy of this ID's page, so every call
            ' regenerates it from the database.
            fs = New FileStream(file, FileMode.Create, FileAccess.Write)
            Dim sw As New StreamWriter(fs, System.Text.Encoding.Default)
            sw.WriteLine(strHTML)
            sw.Close()
            xRs.Close()
            xRs = Nothing
            xRs1.Close()
            xRs1 = Nothing
            ' The page opens in whichever form the caller came from. fromExplorer True sends it to
            ' frmExplorer.
            If Not fromExplorer Then
                frmhtml.WebBrowser.Navigate(file)
            Else
                frmExplorer.WebBrowser.Navigate(file)
            End If
        Catch ex As Exception
            ' cn may still be open if a query failed between Open and Close, so it is closed
            ' before the exception is rethrown.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns one printable HTML document covering every non-individual Schedule A row, in the
    ''' same pid/gid/id order as the list query. Each entry is a labelled block of its non-empty
    ''' fields, followed by a page break. Nothing is written to disk or displayed.
    ''' </summary>
    Function ScheduleAHistoryTemp() As String
        Dim Rs As New Recordset
        Dim html As String
        Dim i As Integer
        html = ""
        Dim sqlquery As String
        sqlquery = "select * from Schedule where individual=false and scheduleType='A' order by val(pid),gid,id"
        Try
            ' cn is closed first if it is already open, so the Open below always starts from a
            ' closed state.
            If cn.State = ConnectionState.Open Then cn.Close()
            cn.Open()
            With Rs
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenStatic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(sqlquery, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()
            html = html & "<html>"
            html = html & "<Head>"
            html = html & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            html = html & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            html = html & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            html = html & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            html = html & "</Head>"
            html = html & " <body >"
            html = html & "<table width='100%' border='0' cellspacing='0'>"
            html = html & " <tr>"
            html = html & " <td colspan=3><b><u>  SCHEDULE - A </u> </b></td>"
            html = html & " </tr>"
            For i = 0 To Rs.RecordCount - 1
                ' notecnt is reset before each entry, so whatever replaceNote tracks in it starts
                ' fresh for every block.
                notecnt = 0
                If Len(Trim(Rs.Fields("ScheduleID").Value & "")) <> 0 Then
                    html = html & " <tr>"
                    html = html & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                    html = html & " <td width='2%' valign='top'><b>:</b></td>"
                    html = html & " <td width='73%' valign='top'>" & Rs.Fields("ScheduleID").Value & "</td>"
                    html = html & " </tr>"
                End If
                If Len(Trim(Rs.Fields("Heading").Value & "")) <> 0 Then
                    html = html & " <tr >"
                    html = html & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                    html = html & " <td width='2%' valign='top'><b>:</b></td>"
                    ' Heading, Description, Conditions, Notification and Comments pass through
                    ' replaceNote before output. Popup below is inserted unchanged.
                    html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Heading").Value) & "</td>"
                    html = html & " </tr>"
                End If
                If Len(Trim(Rs.Fields("Description").Value & "")) <> 0 Then
                    html = html & " <tr>"
                    html = html & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    html = html & " <td width='2%' valign='top'><b>:</b></td>"
                    html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Description").Value) & "</td>"
                    html = html & " </tr>"
                End If
                If Len(Trim(Rs.Fields("Conditions").Value & "")) <> 0 Then
                    html = html & " <tr>"
                    html = html & " <td width='25%' class=left valign='top'><b>Conditions and Exemptions</b></td>"
                    html = html & " <td width='2%' valign='top'><b>:</b></td>"
                    html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Conditions").Value) & "</td>"
                    html = html & " </tr>"
                End If
                POO = ""
                If Rs.Fields("DateFrom").Value.ToString <> "" Then
                    POO = Rs.Fields("DateFrom").Value
                End If
                If Rs.Fields("TillDate").Value = False Then
                    POO = POO & " - " & Rs.Fields("DateTo").Value
                ElseIf Rs.Fields("TillDate").Value = True Then
                    POO = POO & " - Till Date"
                End If
                html = html & " <tr>"
                html = html & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & POO & "</td>"
                html = html & " </tr>"
                If Len(Trim(Rs.Fields("Notification").Value & "")) <> 0 Then
                    html = html & " <tr>"
                    html = html & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    html = html & " <td width='2%' valign='top'><b>:</b></td>"
                    html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Notification").Value) & "</td>"
                    html = html & " </tr>"
                End If
                If Len(Trim(Rs.Fields("Comments").Value & "")) <> 0 Then
                    html = html & " <tr>"
                    html = html & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    html = html & " <td width='2%' valign='top'><b>:</b></td>"
                    html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Comments").Value) & "</td>"
                    html = html & " </tr>"
                End If
                ' The Note row uses 30/1/69 column widths instead of the 25/2/73 used by the other
                ' rows.
                If Len(Trim(Rs.Fields("Popup").Value & "")) <> 0 Then
                    html = html & " <tr > "
                    html = html & " <td width='30%' valign='top' ><b>Note</b></td>"
                    html = html & " <td width='1%' valign='top' ><b>:</b></td>"
                    html = html & " <td width='69%' valign='top' >" & Rs.Fields("Popup").Value & "</td>"
                    html = html & " </tr>"
                End If
                html = html & " <tr>"
                ' A paragraph with page-break-before: always follows every entry, so printing puts
                ' each entry on its own page.
                html = html & " <td ><br><br><p style='page-break-before: always'></p></td>"
                html = html & " </tr>"

                Rs.MoveNext()
            Next
            html = html & " </table>"
            html = html & "</body>"
            html = html & "</html>"
            ' The result is stored in the function name before the recordset is closed. A failure
            ' in Rs.Close still leaves the value assigned but goes to the Catch.
            ScheduleAHistoryTemp = html
            Rs.Close()
            Rs = Nothing
        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            ' A bare Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows for a single Schedule A entry, for embedding in a table the caller
    ''' supplies. It has no table, head or body tags. It uses the same field order, replaceNote
    ''' handling and Note row as ScheduleAHistoryTemp, ending with a blank spacer row instead of a
    ''' page break.
    ''' </summary>
    Function ScheduleAHistory(ByVal idName As String) As String
        ' notecnt is reset once per call, since this function renders only one entry.
        notecnt = 0
        Dim Rs As New Recordset
        Dim html As String
        Try
            If cn.State = ConnectionState.Open Then cn.Close()
            ' Val keeps only a leading number, so "12abc" queries ID 12 and text with no leading
            ' digits queries ID 0. Only a number reaches the SQL.
            strSQL = "select * from Schedule where ID=" & Val(idName) & " and scheduleType='A'"
            cn.Open()
            With Rs
                .CursorLocation = CursorLocationEnum.adUseClient
                .CursorType = CursorTypeEnum.adOpenStatic
                .LockType = LockTypeEnum.adLockOptimistic
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()

            ' html starts as Nothing, and concatenating onto it yields a plain string beginning
            ' with this heading row.
            html = html & " <tr>"
            html = html & " <td colspan=3><b><u>  SCHEDULE - A </u> </b></td>"
            html = html & " </tr>"
            If Len(Trim(Rs.Fields("ScheduleID").Value & "")) <> 0 Then
                html = html & " <tr>"
                html = html & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & Rs.Fields("ScheduleID").Value & "</td>"
                html = html & " </tr>"
            End If
            If Len(Trim(Rs.Fields("Heading").Value & "")) <> 0 Then
                html = html & " <tr >"
                html = html & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Heading").Value) & "</td>"
                html = html & " </tr>"
            End If
            If Len(Trim(Rs.Fields("Description").Value & "")) <> 0 Then
                html = html & " <tr>"
                html = html & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Description").Value) & "</td>"
                html = html & " </tr>"
            End If
            If Len(Trim(Rs.Fields("Conditions").Value & "")) <> 0 Then
                html = html & " <tr>"
                html = html & " <td width='25%' class=left valign='top'><b>Conditions and Exemptions</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Conditions").Value) & "</td>"
                html = html & " </tr>"
            End If
            POO = ""
            If Rs.Fields("DateFrom").Value.ToString <> "" Then
                POO = Rs.Fields("DateFrom").Value
            End If
            If Rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & Rs.Fields("DateTo").Value
            ElseIf Rs.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If
            html = html & " <tr>"
            html = html & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            html = html & " <td width='2%' valign='top'><b>:</b></td>"
            html = html & " <td width='73%' valign='top'>" & POO & "</td>"
            html = html & " </tr>"
            If Len(Trim(Rs.Fields("Notification").Value & "")) <> 0 Then
                html = html & " <tr>"
                html = html & " <td width='25%' class=left valign='top'><b>References</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Notification").Value) & "</td>"
                html = html & " </tr>"
            End If
            If Len(Trim(Rs.Fields("Comments").Value & "")) <> 0 Then
                html = html & " <tr>"
                html = html & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                html = html & " <td width='2%' valign='top'><b>:</b></td>"
                html = html & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Comments").Value) & "</td>"
                html = html & " </tr>"
            End If
            If Len(Trim(Rs.Fields("Popup").Value & "")) <> 0 Then
                html = html & " <tr > "
                html = html & " <td width='30%' valign='top' ><b>Note</b></td>"
                html = html & " <td width='1%' valign='top' ><b>:</b></td>"
                html = html & " <td width='69%' valign='top' >" & Rs.Fields("Popup").Value & "</td>"
                html = html & " </tr>"
            End If
            html = html & "<tr><td>&nbsp;</td></tr>"
            ScheduleAHistory = html
            Rs.Close()
            Rs = Nothing
        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function


End Module
