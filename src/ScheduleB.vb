' Builds the Schedule B pages of a tax-schedule viewer as HTML strings from the ADO connection cn,
' and writes some of them to files under the application's HTML folder before pointing a
' WebBrowser at them. ScheduleBLoad and ScheduleBNavigation write the paged list from
' makeHTMLScheduleB to ScheduleBHome.html. Each list entry links to Schedule-B.html?id=N, and
' ShowScheduleB renders one entry and its related rows into a file whose name starts with the id.
' ScheduleBHistoryTemp and ScheduleBHistory return printable markup for all entries or for one
' entry, without writing a file. Every query opens cn, reads into a disconnected client-side
' recordset and closes cn again, so cn must already be closed when a method calls Open without
' checking its state.
Imports System.IO
Imports ADODB
Module ScheduleB
    ''' <summary>
    ''' Scratch SQL text shared by makeHTMLScheduleB, ShowScheduleB and ScheduleBHistory, each of
    ''' which overwrites it before use; ScheduleBHistoryTemp declares a local of the same name and
    ''' so leaves this one untouched.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Period-of-operation text built per record: the DateFrom value, then ' - ' with DateTo when
    ''' TillDate is False, or ' - Till Date' when it is True. Every method that uses it resets it to
    ''' empty first, so no value carries over between records or calls.
    ''' </summary>
    Dim POO As String

    Public Sub ScheduleBLoad()
        Dim fs As Object
        Dim fHistory As StreamWriter

        Try
            ' A StartupPath of length 3 is a drive root such as C:\, which already ends in a
            ' backslash, so the separator is added only for longer paths; otherwise the root case
            ' would get a doubled backslash.
            If Application.StartupPath.Length = 3 Then
                fs = New FileStream(Application.StartupPath + "HTML\ScheduleBHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath + "\HTML\ScheduleBHome.html", FileMode.Create, FileAccess.Write)
            End If

            ' Encoding.Default writes with the system's ANSI code page, which matches the
            ' windows-1252 meta tag the generated page declares.
            fHistory = New StreamWriter(fs, System.Text.Encoding.Default)

            ' Always renders page 1 of the normal list (fromSearch 0), so the home file is
            ' regenerated from the database every time this runs.
            fHistory.Write(makeHTMLScheduleB(1, 0))

            fHistory.Close()


            If Application.StartupPath.Length = 3 Then
                ' Navigation happens only after the writer is closed, so the file has been flushed
                ' to disk when the browser loads it.
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "HTML\ScheduleBHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "\HTML\ScheduleBHome.html")
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Closing the stream in Finally also covers the case where Write threw before the
            ' writer was closed.
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the full HTML for one page of the Schedule B list. pg is the 1-based page to show.
    ''' fromSearch 0 builds the home list, while 1 and 2 swap in the shared recordsets rsScheduleB
    ''' and rsMegaSearch and their own file names for the paging links. Page size comes from
    ''' glPageSize, where 0 puts everything on one page.
    ''' </summary>
    Public Function makeHTMLScheduleB(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Dim i, r As Integer
        Dim j, rc As Long
        Dim htmlDESC As String
        Dim rs As New Recordset
        Dim HtmlFile As String
        'for individual search list.
        strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate " & _
                 "FROM schedule AS m " & _
                 "WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='B' and a.pid=m.pid and  gid<>0) " & _
                 "Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='B' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) " & _
                 "order by val(pid),gid,id"


        ' The query keeps, for each pid, the non-individual type-B rows whose gid equals that
        ' pid's highest gid when gid is non-zero. When the pid's gids sum to 0 it keeps only the
        ' row with the highest id. Rows sort by pid numerically through val, then by gid, then by
        ' id. Example: a pid with gids 0, 1, 2 shows only its gid-2 rows, and a pid whose rows all
        ' have gid 0 shows one row.
        cn.Open()
        ' A client-side static cursor loads every row into memory. This gives RecordCount,
        ' PageSize and AbsolutePage real values for the paging below and lets the recordset
        ' outlive the connection.
        rs.CursorLocation = 3 'adUseClient
        rs.CursorType = 3 'adOpenStatic
        rs.LockType = 4 'adLockBatchOptimistic

        Try
            rs.Open(strSQL, cn)

            ' Detaching the recordset before cn.Close keeps its rows readable after the connection
            ' shuts. The Finally also closes cn when Open fails, leaving it closed for the next
            ' caller.
            rs.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        'resetting the recordset object because of paging
        'seperate recordset object for normal page and search page

        If fromSearch = 1 Then
            ' For search pages the recordset just queried is replaced by the shared search result,
            ' so paging works on the rows the search produced. HtmlFile becomes the target of
            ' every Prev, Next and page-number link.
            rs = rsScheduleB
            ' On this path no html, head or body opening is added, so the returned string starts
            ' with the heading table.
            HtmlFile = "Searchlist.html"
        ElseIf fromSearch = 2 Then
            rs = rsMegaSearch
            HtmlFile = "MegaList.html"
            'For popup text
            htmlDESC &= " <html> "
            htmlDESC &= " <Head>"
            htmlDESC &= " <title> Mega Search List </title>"
            htmlDESC &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            htmlDESC &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
            htmlDESC &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            htmlDESC &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            htmlDESC &= " </Head>"
            htmlDESC &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

        ElseIf fromSearch = 0 Then
            ' The home list gets the same head as the mega search apart from its title. The head
            ' loads overlib.js with the overDiv container for popup text, and ss.css for the list
            ' classes.
            HtmlFile = "ScheduleBHome.html"
            'For popup text
            htmlDESC &= " <html> "
            htmlDESC &= " <Head>"
            htmlDESC &= " <title> Schedule B List </title>"
            htmlDESC &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            htmlDESC &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
            htmlDESC &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            htmlDESC &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            htmlDESC &= " </Head>"
            htmlDESC &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        End If

        ' With glPageSize 20 and 45 records, PageCount is 3. With glPageSize 0 the page size
        ' becomes RecordCount and pg is forced to 1, so the whole list is one page and any
        ' requested page number is ignored.
        If glPageSize <> 0 Then
            rs.PageSize = glPageSize
        Else
            rs.PageSize = rs.RecordCount
            pg = 1
        End If
        rs.AbsolutePage = pg 'start displaying at first page
        ' rc is the number of rows to print: a full glPageSize except on the last page, where it
        ' is what remains from AbsolutePosition on. Example: 45 records, size 20, pg 3 gives
        ' AbsolutePosition 41 and rc = 45 - 41 + 1 = 5. In the unpaged case pg and PageCount are
        ' both 1, so rc equals RecordCount.
        If pg = rs.PageCount Then
            rc = rs.RecordCount - rs.AbsolutePosition + 1
        Else
            rc = glPageSize
        End If

        htmlDESC &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        htmlDESC &= " <tr>"

        ' Only page 1 carries the Act title, the note and the rate description; later pages show a
        ' shorter Continued header.
        If pg = 1 Then
            htmlDESC &= " <td class=listheading align='center'>"
            htmlDESC &= "<b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b>"
            htmlDESC &= " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
            htmlDESC &= " and Amendment ) Act, 2005.</font>"
            htmlDESC &= " <hr width='80%' align='center'>"
            htmlDESC &= " <b><font class=bigfont>SCHEDULE &quot; B &quot;</font></b>"
            htmlDESC &= " <br><font face=arial>[ See Sections 2(26), 5 and 6]"
            htmlDESC &= " <br>"
            htmlDESC &= " LIST OF GOODS FOR WHICH THE RATE OF TAX IS 1%,1.1%(or 1.2% w.e.f. 01/10/15 VAT1515/C.R.128A/Tax.1,dtd.30/09/15)"
            htmlDESC &= " </font>"
            htmlDESC &= " <br><font class=smallfont>"
            htmlDESC &= "Note.— The abbreviation ""%"" in relation to the rate of tax indicates that tax on goods"
            htmlDESC &= " to which the entry relates shall be charged on the basis of the sale price, the"
            htmlDESC &= " tax being equal to such percentage of the sale price as is indicated against the"
            htmlDESC &= " respective goods."
            htmlDESC &= " </font>"
            htmlDESC &= " </td>"
        Else
            htmlDESC &= " <td class=listheading align='center'>"
            htmlDESC &= " Continued... "
            htmlDESC &= " <br>"
            htmlDESC &= " <b><font class=bigfont> SCHEDULE &quot; B &quot;</font></b>"
        End If
        htmlDESC &= " </tr>"
        htmlDESC &= " </table>"

        htmlDESC &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
        'ALSO HERE.
        If glPageSize <> 0 Then
            ' The record range is computed from the page number, not from the cursor. Page 3 of
            ' size 20 with rc 5 reads 'Showing records 41 - 45 of 45'.
            htmlDESC &= " <tr>"
            htmlDESC &= " <td class=listnos>"
            htmlDESC &= " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & ((pg - 1) * glPageSize) + 1 & " - " & ((pg - 1) * glPageSize) + rc & "</b></font> of <font class=smallfont><b>" & rs.RecordCount & "  </b></font>| <br>"
            If glPageSize <> 0 Then
                ' Prev is a link only after page 1, and Next only before the last page. At either
                ' end the same image and label are written as plain text, so the bar keeps its
                ' layout.
                If pg > 1 Then
                    htmlDESC &= " <a  class=pgnolnk href=" & HtmlFile & "?pg=" & pg - 1 & "&searchtype=scheduleB><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    htmlDESC &= " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                ' Writes one entry per page. The current page is plain bold text rather than a
                ' link, and every other link carries the page number and searchtype=scheduleB.
                For r = 1 To rs.PageCount
                    If r <> pg Then
                        htmlDESC &= " <font class=smallfont><b><a  class=pgnolnk href=" & HtmlFile & "?pg=" & r & "&searchtype=scheduleB>" & r & "</a></b></font>"
                    Else
                        htmlDESC = htmlDESC + " <font class=smallfont><b>" & r & "</b></font>"
                    End If
                Next
                If pg < rs.PageCount Then
                    htmlDESC &= " | <a  class=pgnolnk href=" & HtmlFile & "?pg=" & pg + 1 & "&searchtype=scheduleB>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    htmlDESC &= " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            End If
            htmlDESC &= " </td>"

            htmlDESC &= " </tr>"
        Else
            htmlDESC &= " <tr>"
            htmlDESC &= " <td class=listnos>"

            ' Unpaged lists show only the total in place of the page bar.
            htmlDESC = htmlDESC + " Total Entries  " & rs.RecordCount
            htmlDESC &= " </td>"
            htmlDESC &= " </tr>"
        End If
        htmlDESC &= " </table>"

        htmlDESC &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
        htmlDESC &= " <tr>"
        htmlDESC &= " <td>"
        htmlDESC &= " <table width='100%' cellspacing='2' cellpadding='2'>"
        htmlDESC &= " <tr class=listheading>"
        htmlDESC &= " <td class=left width='8%'><b>Sr. No</b></td>"
        htmlDESC &= " <td class=left width='60%'><b>Name of the Commodity</b></td>"
        htmlDESC &= " <td class=center width='10%'><b>Tax Rate</b></td>"
        htmlDESC &= " <td class=left width='22%'><b>Period of Operation</b></td>"
        htmlDESC &= " </tr>"
        ' i toggles between 0 and 1, so rows alternate between the altLight and altDark classes,
        ' starting with light.
        i = 0
        ' Reads exactly rc rows from the current cursor position, which AbsolutePage placed at the
        ' first row of page pg. The MoveNext at the end of each pass advances to the next row.
        For j = 0 To rc - 1
            If i = 0 Then
                htmlDESC &= " <tr class=altLight>"
                i = 1
            Else
                htmlDESC &= " <tr class=altDark>"
                i = 0
            End If
            htmlDESC &= " <td class=left width='8%' valign=top>" & rs.Fields("ScheduleID").Value & "</td>"
            ' Each commodity links to Schedule-B.html with the record's ID. ShowScheduleB's pages
            ' use the same link form for related entries.
            htmlDESC &= " <td class=left width='60%' valign=top><a  class=pgnolnk href=Schedule-B.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Heading").Value & "</a></td>"
            htmlDESC &= " <td class=center width='10%'  valign=top>" & rs.Fields("RateofSalesTax").Value & "</td>"

            POO = ""
            ' ToString turns a database null into an empty string, so a missing DateFrom leaves
            ' POO empty and the period starts with ' - '.
            If rs.Fields("DateFrom").Value.ToString <> "" Then
                POO = rs.Fields("DateFrom").Value
            End If
            ' Example: a record with TillDate True shows its start date followed by ' - Till
            ' Date'; with TillDate False it shows the start date, ' - ' and DateTo.
            If rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value.ToString
            ElseIf rs.Fields("TillDate").Value = True Then
                POO = POO & " - " & "Till Date"
            End If

            htmlDESC = htmlDESC + " <td class=left width='22%' valign=top>" & POO & "</td>"

            htmlDESC &= " </tr>"
            rs.MoveNext()
        Next j

        htmlDESC &= " </table>"
        htmlDESC &= " </td>"
        htmlDESC &= " </tr>"
        htmlDESC &= " </table>"
        ' The bottom bar repeats the Prev, page-number and Next links of the top bar, without the
        ' record counts.
        htmlDESC &= " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
        htmlDESC &= " <tr>"
        htmlDESC &= " <td class=listnos>"
        'also added here
        If glPageSize <> 0 Then
            If pg > 1 Then
                htmlDESC &= " <a  class=pgnolnk href=" & HtmlFile & "?pg=" & pg - 1 & "&searchtype=scheduleB><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
            Else
                htmlDESC &= " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
            End If
            For r = 1 To rs.PageCount
                If r <> pg Then
                    htmlDESC &= " <font class=smallfont><b><a  class=pgnolnk href=" & HtmlFile & "?pg=" & r & "&searchtype=scheduleB>" & r & "</a></b></font>"
                Else
                    htmlDESC = htmlDESC + " <font class=smallfont><b>" & r & "</b></font>"
                End If
            Next
            If pg < rs.PageCount Then
                htmlDESC &= " | <a  class=pgnolnk href=" & HtmlFile & "?pg=" & pg + 1 & "&searchtype=scheduleB>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
            Else
                htmlDESC &= " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
            End If
        Else
            ' When the list is unpaged, the cell gets a non-breaking space so the bar row is not
            ' empty.
            htmlDESC &= "&nbsp;"
        End If
        htmlDESC &= " </td>"
        htmlDESC &= " </tr>"
        htmlDESC &= " </body>"
        htmlDESC &= " </html>"

        Return htmlDESC

    End Function

    'DISPLAYING INDIVIDUAL SCHEDULE B 
    Public Sub ShowScheduleB(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)

        ' Renders one Schedule B record, its fields and links to its related records, and writes
        ' the result to an html file named after the id. It then loads that file into frmhtml's
        ' browser, or into frmExplorer's when fromExplorer is True. rs1 holds the record itself
        ' and rs holds the related rows, both disconnected.
        Dim rs, rs1 As New Recordset
        Dim HtmlFile As String
        Dim HtmlDESC As String
        Dim strOtherSQL As String
        Dim fs As FileStream
        Dim r As Long
        Dim othercaption As String
        Dim sWriter As StreamWriter
        Try
            ' The file name starts with the id, so id 17 gives html\17Schedule-B.html next to the
            ' list pages. Each record gets its own file, which is overwritten on each visit.
            HtmlFile = "Schedule-B.html"
            If Application.StartupPath.Length = 3 Then
                HtmlFile = Application.StartupPath & "html\" & idName & HtmlFile
            Else
                HtmlFile = Application.StartupPath & "\html\" & idName & HtmlFile
            End If
            ' idName is a Long, so only a number is concatenated into the query. The scheduleType
            ' filter means an id belonging to another schedule returns no row.
            strSQL = "select * from Schedule where ID=" & idName & " and scheduleType='B'"
            cn.Open()
            rs1.CursorLocation = 3 'adUseClient
            rs1.CursorType = 3 'adOpenStatic
            rs1.LockType = 4 'adLockBatchOptimistic
            rs1.Open(strSQL, cn)
            rs1.ActiveConnection = Nothing
            ' cn is closed right after loading, so the second cn.Open further down does not find
            ' it already open.
            cn.Close()

            '........................just to set the date to point of operation
            POO = ""
            ' The period is computed before the page head because the title tag shows ScheduleID,
            ' Heading and the period together.
            If rs1.Fields("DateFrom").Value.ToString <> "" Then
                POO = rs1.Fields("DateFrom").Value
            End If
            If rs1.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs1.Fields("DateTo").Value
            ElseIf rs1.Fields("TillDate").Value = True Then
                POO &= " - Till Date"
            End If

            HtmlDESC = " <html>"
            HtmlDESC &= " <Head>"
            HtmlDESC &= " <Title>" & rs1.Fields("ScheduleID").Value & " " & rs1.Fields("Heading").Value & " " & POO & "</title>"
            HtmlDESC &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            HtmlDESC &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
            HtmlDESC &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            HtmlDESC &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            HtmlDESC &= " </Head>"
            HtmlDESC &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            HtmlDESC &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            HtmlDESC &= " <tr>"
            HtmlDESC &= " <td align='center' class=listheading>"
            HtmlDESC &= "<b>SCHEDULE - 'B'</b>"
            HtmlDESC &= " </td>"
            HtmlDESC &= " </tr>"
            HtmlDESC &= " </table><img src='transparent.gif' width='1' height='10'>"
            'Title information starts here
            HtmlDESC &= "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Each optional field gets a row only when its text is non-blank. Appending an empty
            ' string turns a null value into "" before Trim, so nulls are skipped too.
            If Len(Trim(rs1.Fields("ScheduleID").Value & "")) <> 0 Then
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("ScheduleID").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If
            If Len(Trim(rs1.Fields("Heading").Value & "")) <> 0 Then
                HtmlDESC &= " <tr class=highlight>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("Heading").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If
            If Len(Trim(rs1.Fields("Description").Value & "")) <> 0 Then
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>Description</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("Description").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If


            If Len(Trim(rs1.Fields("RateOFSalesTAx").Value & "")) <> 0 Then
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("RateOFSalesTAx").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If
            If Len(Trim(rs1.Fields("RateOFPurchaseTAx").Value & "")) <> 0 Then
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("RateOFPurchaseTAx").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If


            ' Period of operation is always shown, even when POO ends up empty.
            HtmlDESC &= " <tr>"
            HtmlDESC &= " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
            HtmlDESC = HtmlDESC + " <td width='73%' valign='top'>" & POO & "</td>"
            HtmlDESC &= " </tr>"


            If Len(Trim(rs1.Fields("Notification").Value & "")) <> 0 Then
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("Notification").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If

            If Len(Trim(rs1.Fields("Comments").Value & "")) <> 0 Then
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                HtmlDESC &= " <td width='2%' valign='top'><b>:</b></td>"
                HtmlDESC &= " <td width='73%' valign='top'>" & rs1.Fields("Comments").Value & "</td>"
                HtmlDESC &= " </tr>"
            End If

            'Title information ends here
            HtmlDESC &= " </table>"
            HtmlDESC &= "<img src='transparent.gif' width='1' height='10'>"
            ' Non-individual records list the other non-individual rows that share their PID,
            ' under Other Details. Individual records instead point back to the non-individual row
            ' whose ID is their ParentID, under See Detail Section. Both queries exclude the
            ' record itself and sort by gid, then id.
            If rs1.Fields("Individual").Value = False Then
                strOtherSQL = "select id,datefrom,dateto,tilldate from schedule  where scheduletype='B' and  PID= " & rs1.Fields("PID").Value & " and id <> " & rs1.Fields("ID").Value & " and individual=false order by gid,id"
                othercaption = "Other Details"
            Else
                strOtherSQL = "select id,datefrom,dateto,tilldate from schedule where scheduletype='B' and ID= " & rs1.Fields("ParentID").Value & " and id <> " & rs1.Fields("ID").Value & " and individual=false order by gid,id"
                othercaption = "See Detail Section"
            End If

            cn.Open()
            rs.CursorLocation = 3 'adUseClient
            rs.CursorType = 3 'adOpenStatic
            rs.LockType = 4 'adLockBatchOptimistic
            rs.Open(strOtherSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            POO = ""
            ' The caption header is written only when related rows exist. The loop below then adds
            ' one bulleted link per row, labelled by its period of operation rather than its
            ' heading.
            If rs.RecordCount > 0 Then
                HtmlDESC &= "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                HtmlDESC &= " <tr>"

                HtmlDESC = HtmlDESC + " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & othercaption & "</font>"
                HtmlDESC &= "</b></td>"
                HtmlDESC &= " </tr>"
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td><img src='transparent.gif' width='1' height='5'></td>"
                HtmlDESC &= " </tr>"

            End If

            ' RecordCount bounds the loop, so with zero related rows the loop body never runs.
            For r = 0 To rs.RecordCount - 1

                HtmlDESC &= " <tr>"
                POO = ""
                If rs.Fields("DateFrom").Value.ToString <> "" Then
                    POO = rs.Fields("DateFrom").Value
                End If
                If rs.Fields("TillDate").Value = False Then
                    POO = POO & " - " & rs.Fields("DateTo").Value.ToString
                ElseIf rs.Fields("TillDate").Value = True Then
                    POO &= " - Till Date"
                End If
                '-----------------------

                HtmlDESC &= "<td>"
                HtmlDESC &= "<p style='padding-left: 10'>"
                HtmlDESC &= "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"

                HtmlDESC &= "<a  class=pgnolnk href=Schedule-B.html?id=" & rs.Fields("ID").Value & ">" & POO & "</a></p>"
                HtmlDESC &= "</td>"

                ' MoveNext comes after every field read for this row, so each link uses the ID and
                ' dates of the same record.
                rs.MoveNext()
                HtmlDESC &= " </tr>"

            Next

            HtmlDESC &= " <tr>"
            HtmlDESC &= " <td><img src='transparent.gif' width='1' height='5'></td>"
            HtmlDESC &= " </tr>"
            HtmlDESC &= " </table>"
            HtmlDESC &= "<img src='transparent.gif' width='1' height='10'>"
            ' The link back to the list is added only for pages shown in frmhtml, where
            ' ScheduleBHome.html is loaded; pages opened from the explorer screen leave it out.
            If fromExplorer = False Then
                HtmlDESC &= " <table width=100% class=listnos>"
                HtmlDESC &= " <tr>"
                HtmlDESC &= " <td class=center>"
                HtmlDESC &= " <a href='ScheduleBHome.html'>Show Schedule B List</a>"
                HtmlDESC &= " </td>"
                HtmlDESC &= " </tr>"
                HtmlDESC &= " </table>"
            End If

            ' FileMode.Create truncates any earlier copy of this record's page.
            fs = New FileStream(HtmlFile, FileMode.Create, FileAccess.Write)
            sWriter = New StreamWriter(fs, System.Text.Encoding.Default)
            sWriter.WriteLine(HtmlDESC)

            sWriter.Close()
            'Close Recordsets

            rs1.Close()
            rs1 = Nothing
            rs.Close()
            rs = Nothing
            If fromExplorer = False Then
                'With the list
                frmhtml.WebBrowser.Navigate(HtmlFile)
            Else
                'from the Explorer screen
                frmExplorer.WebBrowser.Navigate(HtmlFile)
            End If
        Catch ex As Exception
            ' On any failure cn is closed if it is still open, so a failed query does not leave
            ' the connection open for the next method that calls cn.Open.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Works like ScheduleBLoad, except that idname chooses the page. The string is passed as
    ''' makeHTMLScheduleB's pg and converted to a Long at that call, which comes after the file has
    ''' been opened and truncated.
    ''' </summary>
    Public Sub ScheduleBNavigation(ByVal idname As String)
        Dim fs As Object
        Dim fHistory As StreamWriter

        Try
            If Application.StartupPath.Length = 3 Then
                fs = New FileStream(Application.StartupPath + "HTML\ScheduleBHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath + "\HTML\ScheduleBHome.html", FileMode.Create, FileAccess.Write)
            End If

            fHistory = New StreamWriter(fs, System.Text.Encoding.Default)

            ' WriteLine adds a trailing line break after the page, which ScheduleBLoad's Write
            ' does not.
            fHistory.WriteLine(makeHTMLScheduleB(idname, 0))

            fHistory.Close()

            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "HTML\ScheduleBHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath + "\HTML\ScheduleBHome.html")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a complete printable HTML document listing every non-individual Schedule B record in
    ''' pid, gid, id order. Each record is a block of label rows followed by a page break. Unlike
    ''' the list, it writes nothing to disk and does not keep only the latest gid, so every gid of
    ''' each pid appears.
    ''' </summary>
    Public Function ScheduleBHistoryTemp() As String
        Dim hist As String = ""
        Dim rs As New Recordset
        Dim i As Long
        Dim strSQL As String

        ' This local strSQL shadows the module field of the same name.
        strSQL = "select * from Schedule where individual=false and scheduleType='B' order by val(pid),gid,id"

        Try
            ' ADO raises an error when Open is called on a connection that
            ' is already open, so it is closed first.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            cn.Open()
            rs.CursorLocation = 3 'adUseClient
            rs.CursorType = 3 'adOpenStatic
            rs.LockType = 4 'adLockBatchOptimistic
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            hist &= "<html>"
            hist &= "<Head>"
            hist &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            ' Styles are inlined rather than linked, so this document does not rely on ss.css for
            ' its fonts and justification.
            hist &= " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            hist &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            hist &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            hist &= "</Head>"

            hist &= " <body >"
            hist &= "<table width='100%' border='0' cellspacing='0'>"
            hist &= " <tr>"
            hist &= " <td colspan=3><b><u>SCHEDULE - 'B'</u></b></td>"
            hist &= " </tr>"
            For i = 0 To rs.RecordCount - 1
                ' notecnt is reset before each record's Heading, Description, Notification and
                ' Comments pass through replaceNote. Popup is written as stored.
                notecnt = 0
                If Len(Trim(rs.Fields("ScheduleID").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & rs.Fields("ScheduleID").Value & "</td>"
                    hist &= " </tr>"
                End If
                If Len(Trim(rs.Fields("Heading").Value & "")) <> 0 Then
                    hist &= " <tr class=highlight>"
                    hist &= " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Heading").Value) & "</td>"
                    hist &= " </tr>"
                End If
                If Len(Trim(rs.Fields("Description").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Description").Value) & "</td>"
                    hist &= " </tr>"
                End If

                If Len(Trim(rs.Fields("RateOFSalesTAx").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & rs.Fields("RateOFSalesTAx").Value & "</td>"
                    hist &= " </tr>"
                End If
                If Len(Trim(rs.Fields("RateOFPurchaseTAx").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & rs.Fields("RateOFPurchaseTAx").Value & "</td>"
                    hist &= " </tr>"
                End If

                POO = ""
                If rs.Fields("DateFrom").Value.ToString <> "" Then
                    POO = rs.Fields("DateFrom").Value
                End If
                If rs.Fields("TillDate").Value = False Then
                    POO = POO & " - " & rs.Fields("DateTo").Value
                ElseIf rs.Fields("TillDate").Value = True Then
                    POO &= " - Till Date"
                End If

                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist = hist + " <td width='73%' valign='top'>" & POO & "</td>"
                hist &= " </tr>"

                If Len(Trim(rs.Fields("Notification").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Notification").Value) & "</td>"
                    hist &= " </tr>"
                End If

                If Len(Trim(rs.Fields("Comments").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                    hist &= " </tr>"
                End If

                If Len(Trim(rs.Fields("Popup").Value & "")) <> 0 Then
                    hist &= " <tr>"
                    hist &= " <td width='25%' class=left valign='top'><b>Notes</b></td>"
                    hist &= " <td width='2%' valign='top'><b>:</b></td>"
                    hist &= " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                    hist &= " </tr>"
                End If
                hist &= " <tr>"
                ' The page-break-before paragraph makes the next record start on a new printed
                ' page.
                hist &= " <td ><br><br><p style='page-break-before: always'></p></td>"
                hist &= " </tr>"

                rs.MoveNext()
            Next

            hist &= " </table>"
            hist &= "</body>"
            hist &= "</html>"
            ' Assigning to the function name sets the return value. The recordset is still closed
            ' afterwards, and Finally closes cn if an error left it open.
            ScheduleBHistoryTemp = hist

            rs.Close()
            rs = Nothing

        Catch ex As Exception
            Throw ex
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Returns the rows for one record only, with no html, body or table tags, so the caller must
    ''' place the result inside a table. idName goes through CLng, so a non-numeric string raises an
    ''' exception before the query is opened.
    ''' </summary>
    Public Function ScheduleBHistory(ByVal idName As String) As String
        ' Reset once here, because only this single record passes through replaceNote.
        notecnt = 0
        Dim rs As New Recordset
        Dim hist As String

        Try
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            strSQL = "select * from Schedule where ID=" & CLng(idName) & " and scheduleType='B'"
            cn.Open()
            rs.CursorLocation = 3 'adUseClient
            rs.CursorType = 3 'adOpenStatic
            rs.LockType = 4 'adLockBatchOptimistic
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()

            hist &= " <tr>"
            hist &= " <td colspan=3><b><u>SCHEDULE - 'B'</u></b></td>"
            hist &= " </tr>"
            If Len(Trim(rs.Fields("ScheduleID").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & rs.Fields("ScheduleID").Value & "</td>"
                hist &= " </tr>"
            End If
            If Len(Trim(rs.Fields("Heading").Value & "")) <> 0 Then
                hist &= " <tr class=highlight>"
                hist &= " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Heading").Value) & "</td>"
                hist &= " </tr>"
            End If
            If Len(Trim(rs.Fields("Description").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Description</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Description").Value) & "</td>"
                hist &= " </tr>"
            End If

            If Len(Trim(rs.Fields("RateOFSalesTAx").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & rs.Fields("RateOFSalesTAx").Value & "</td>"
                hist &= " </tr>"
            End If
            If Len(Trim(rs.Fields("RateOFPurchaseTAx").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & rs.Fields("RateOFPurchaseTAx").Value & "</td>"
                hist &= " </tr>"
            End If

            POO = ""
            If rs.Fields("DateFrom").Value.ToString <> "" Then
                POO = rs.Fields("DateFrom").Value
            End If
            If rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            ElseIf rs.Fields("TillDate").Value = True Then
                POO &= " - Till Date"
            End If

            hist &= " <tr>"
            hist &= " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            hist &= " <td width='2%' valign='top'><b>:</b></td>"
            hist = hist + " <td width='73%' valign='top'>" & POO & "</td>"
            hist &= " </tr>"

            If Len(Trim(rs.Fields("Notification").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Notification").Value) & "</td>"
                hist &= " </tr>"
            End If

            If Len(Trim(rs.Fields("Comments").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                hist &= " </tr>"
            End If

            If Len(Trim(rs.Fields("Popup").Value & "")) <> 0 Then
                hist &= " <tr>"
                hist &= " <td width='25%' class=left valign='top'><b>Notes</b></td>"
                hist &= " <td width='2%' valign='top'><b>:</b></td>"
                hist &= " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                hist &= " </tr>"
            End If

            ' The trailing blank row separates this record from whatever the caller appends next.
            hist &= " <tr>"
            hist &= " <td>&nbsp;</td>"
            hist &= " </tr>"


            rs.Close()
            rs = Nothing

        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            ' Throw without an operand rethrows the original exception with its stack trace
            ' intact.
            Throw
        End Try
        ' hist starts as Nothing, and the first &= treats it as an empty string, so the result is
        ' never Nothing once the query succeeds.
        Return hist
    End Function

End Module
