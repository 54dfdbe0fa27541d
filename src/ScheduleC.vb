' Builds HTML pages for the Schedule C list and for single entries from rows read through ADODB,
' writes them into the HTML folder under the startup path, and points a form's WebBrowser at the
' written file. ScheduleCLoad and ScheduleCNavigation render one page of the list through
' makeHTMLScheduleC. ShowScheduleC renders one entry plus links to related entries.
' ScheduleCHistoryTemp and ScheduleCHistory return printable markup for all entries or for one
' entry, and write no file. Every query opens cn, fills a client-side recordset, detaches it and
' closes cn before any markup is built, so rows are read offline; the module fields strSQL and POO
' are scratch values that each method overwrites before use.
Imports ADODB
Imports System.IO
Imports System.Text

Module ScheduleC

    ''' <summary>
    ''' Period-of-operation text shared by every method. It is reset to empty, then filled from
    ''' DateFrom, DateTo and TillDate, and between calls it holds only the last row's value.
    ''' </summary>
    Dim POO As String
    ''' <summary>
    ''' SQL text built by makeHTMLScheduleC, ShowScheduleC or ScheduleCHistory; each overwrites it
    ''' just before opening its recordset.
    ''' </summary>
    Dim strSQL As String

    ''' <summary>
    ''' Renders page 1 of the list into ScheduleCHome.html and navigates frmhtml's browser to it;
    ''' FileMode.Create truncates the file, so every call rewrites it.
    ''' </summary>
    Public Sub ScheduleCLoad()

        Try

            Dim fhandle As Object
            ' A startup path of length 3 is treated as a drive root such as C:\ that already ends
            ' in a separator, so no backslash is inserted before HTML.
            If Application.StartupPath.Length = 3 Then
                fhandle = New FileStream(Application.StartupPath & "HTML\ScheduleCHome.html", FileMode.Create, FileAccess.Write)
            Else
                fhandle = New FileStream(Application.StartupPath & "\HTML\ScheduleCHome.html", FileMode.Create, FileAccess.Write)
            End If

            Dim sw As StreamWriter
            sw = New StreamWriter(fhandle, System.Text.Encoding.Default)
            ' The Finally closes the writer, and with it the FileStream, even when page generation
            ' throws, so the file (already truncated by then) is not left locked for the next
            ' rewrite.
            Try
                sw.Write(makeHTMLScheduleC(1))
            Finally
                sw.Close()
            End Try
            ' Navigation comes only after the writer is closed, so the browser reads the complete
            ' file.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleCHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleCHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as ScheduleCLoad, but idName goes through as the page number pg; the pager links
    ''' the list emits carry that number in their pg parameter.
    ''' </summary>
    Public Sub ScheduleCNavigation(ByVal idName As Integer)

        Try

            Dim fhandle As Object
            If Application.StartupPath.Length = 3 Then
                fhandle = New FileStream(Application.StartupPath & "HTML\ScheduleCHome.html", FileMode.Create, FileAccess.Write)
            Else
                fhandle = New FileStream(Application.StartupPath & "\HTML\ScheduleCHome.html", FileMode.Create, FileAccess.Write)
            End If


            Dim sw As StreamWriter
            sw = New StreamWriter(fhandle, System.Text.Encoding.Default)
            Try
                ' fromSearch stays at its default of 0, so the list query and the
                ' ScheduleCHome.html link target are used.
                sw.Write(makeHTMLScheduleC(idName))
            Finally
                sw.Close()
            End Try
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleCHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleCHome.html")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns the markup for page pg of the list. fromSearch picks the record source and the file
    ''' named in pager links: 0 uses the query below with ScheduleCHome.html, 1 swaps in rsScheduleC
    ''' with Searchlist.html, 2 swaps in rsMegaSearch with MegaList.html. Paging follows glPageSize,
    ''' and a value of 0 puts everything on one page. The caller receives only the string and must
    ''' write and show it itself.
    ''' </summary>
    Public Function makeHTMLScheduleC(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Dim html As String
        Dim cnt As Integer
        Dim rsList As New Recordset
        Dim fileName As String
        ' Keeps one group of rows per pid: the rows whose gid equals the highest gid for that pid
        ' when gid is non-zero, or, when the pid's gids sum to 0, just its highest id. For
        ' example, pid 5 with (id 10, gid 0), (id 11, gid 2), (id 12, gid 2) yields ids 11 and 12,
        ' and pid 7 with (id 20, gid 0), (id 21, gid 0) yields id 21. Sorting by val(pid) orders
        ' pids numerically, so 10 follows 9 rather than 1.
        strSQL = _
          "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate " + _
        "FROM schedule AS m " + _
        "WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='C' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='C' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) " & _
        "order by val(pid),gid,id"
        Dim i As Integer
        Dim j As Integer
        Dim l As Long
        Dim Remaining As Long

        'open the recordset
        cn.Open()
        ' A client-side cursor makes RecordCount, PageSize and AbsolutePage usable and lets the
        ' rows stay in memory once the recordset is detached below.
        rsList.CursorLocation = CursorLocationEnum.adUseClient
        rsList.CursorType = CursorTypeEnum.adOpenDynamic
        rsList.LockType = LockTypeEnum.adLockOptimistic
        ' If the open fails, cn is closed before the error is rethrown so a later cn.Open does not
        ' meet a connection that is still open.
        Try
            rsList.Open(strSQL, cn)
        Catch
            cn.Close()
            Throw
        End Try

        ' Detaching lets cn close at once while the rows stay readable.
        rsList.ActiveConnection = Nothing
        cn.Close()

        ' The query above still runs when fromSearch is 1 or 2; its result is then replaced by
        ' rsScheduleC or rsMegaSearch, which must already hold client-side data for the paging
        ' calls below. With 1, no opening html, head or body markup is added, and any value other
        ' than 0, 1 or 2 leaves fileName unset.
        If fromSearch = 1 Then
            rsList = rsScheduleC
            fileName = "Searchlist.html"
        ElseIf fromSearch = 2 Then
            rsList = rsMegaSearch
            fileName = "MegaList.html"

            html = html & " <html> "
            html = html & " <Head>"
            html = html & " <title> Mega Search List </title>"
            ' overlib.js, ss.css and the images are relative references, so they resolve against
            ' the folder the page is written to.
            html = html + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            html = html & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            html = html & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            html = html & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            html = html & " </Head>"
            html = html & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

        ElseIf fromSearch = 0 Then
            fileName = "ScheduleCHome.html"
            html = html & " <html> "
            html = html & " <Head>"
            html = html & " <title> Schedule C List </title>"
            html = html + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            html = html & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            html = html & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            html = html & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            html = html & " </Head>"
            html = html & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

        End If

        ' With a page size of 0 the whole set becomes a single page and pg is forced to 1,
        ' whatever page was asked for.
        If Not glPageSize = 0 Then
            'pass the # of rows to show for this page
            rsList.PageSize = glPageSize
        Else
            rsList.PageSize = rsList.RecordCount
            pg = 1
        End If

        'back up where we were
        rsList.AbsolutePage = CInt(pg)


        ' Setting AbsolutePage just above moves to the first row of page pg. On the last page
        ' Remaining counts what is left from there: with 45 records, page size 20 and pg 3,
        ' AbsolutePosition is 41, so Remaining = 45 - 41 + 1 = 5. Earlier pages show a full
        ' glPageSize rows. With page size 0 there is one page, so this gives RecordCount.
        If pg = rsList.PageCount Then
            Remaining = rsList.RecordCount - rsList.AbsolutePosition + 1
        Else
            Remaining = glPageSize
        End If

        html = html & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        html = html & " <tr>"
        ' Page 1 carries the full act title and the note on rates; later pages get only a
        ' Continued banner above the schedule name.
        If pg = 1 Then
            html = html & " <td class=listheading align='center'>"
            html = html & "<b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b>"
            html = html & " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
            html = html & " and Amendment ) Act, 2005.</font>"
            html = html & " <hr width='80%' align='center'>"
            html = html & " <b><font class=bigfont>SCHEDULE &quot; C &quot;</font></b>"
            html = html & " <br><font face=arial>[ See Sections 2(26), 5 and 6]"
            html = html & " <br>"
            html = html & " LIST OF GOODS FOR WHICH THE RATE OF TAX IS between 2% to 6%(including both)"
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
            html = html & " <b><font class=bigfont> SCHEDULE &quot; C &quot;</font></b>"
        End If

        html = html & " </tr>"
        html = html & " </table>"

        ' The 1x10 transparent.gif serves as a vertical spacer between blocks here and below.
        html = html & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"

        If Not glPageSize = 0 Then '# of rows to show on a page
            'We have multiple pages of data
            'Print out the page nav bar on top
            html = html & " <tr>"
            html = html & " <td class=listnos>"
            ' Record range shown in the header: with page size 20, pg 3 and Remaining 5 it reads
            ' Showing records 41 - 45 of 45.
            html = html & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rsList.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & ((pg - 1) * glPageSize) + 1 & " - " & ((pg - 1) * glPageSize) + Remaining & "</b></font> of <font class=smallfont><b>" & rsList.RecordCount & "  </b></font>|<br>"
            'dt - fix for large sets of resultsets
            If Not glPageSize = 0 Then
                If pg > 1 Then
                    ' Pager links target fileName with pg and searchtype=scheduleC query
                    ' parameters; on page 1, Prev is plain image and text.
                    html = html & " <a class=pgnolnk href=" & fileName & "?pg=" & pg - 1 & "&searchtype=scheduleC><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    html = html & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                ' Every page number is printed, as a link except for the current page, which is
                ' bold text; a large set therefore gives a long bar.
                For i = 1 To rsList.PageCount
                    'Output the page #s to click on
                    'with a special case for the current page
                    If Not i = pg Then
                        html = html & " <font class=smallfont><b><a class=pgnolnk href=" & fileName & "?pg=" & i & "&searchtype=scheduleC>" & i & "</a></b></font>"
                    Else
                        html = html + " <font class=smallfont><b>" & i & "</b></font>"
                    End If
                Next

                'show  Next link
                If pg < rsList.PageCount Then
                    ' Next is a link only while pg is below PageCount; on the last page it is
                    ' plain text.
                    html = html & " | <a class=pgnolnk href=" & fileName & "?pg=" & pg + 1 & "&searchtype=scheduleC>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    html = html & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            End If
            html = html & " </td>"
            html = html & " </tr>"
        Else
            html = html & " <tr>"
            html = html & " <td class=listnos>"
            ' Without paging, only the total entry count replaces the pager.
            html = html & " Total Entries  " & rsList.RecordCount
            html = html & " </td>"
            html = html & " </tr>"
        End If


        html = html + " </table>"

        html = html + " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"

        html = html & " <tr>"
        html = html & " <td>"
        html = html & " <table width='100%' cellspacing='2' cellpadding='2'>"
        html = html & " <tr class=listheading>"
        html = html & " <td class=left width='8%'><b>Sr. No</b></td>"
        html = html & " <td class=left width='60%'><b>Name of the Commodity</b></td>"
        html = html & " <td class=left width='10%'><b>Tax Rate</b></td>"
        html = html & " <td class=left width='22%'><b>Period of Operation</b></td>"
        html = html & " </tr>"

        cnt = 0
        ' Reads exactly Remaining rows from the position AbsolutePage set, so the loop stays
        ' within page pg.
        For l = 0 To Remaining - 1
            ' cnt flips between 0 and 1 so rows alternate altLight and altDark, and every page
            ' starts light.
            If cnt = 0 Then
                html = html & " <tr class=altLight>"
                cnt = 1
            Else
                html = html & " <tr class=altDark>"
                cnt = 0
            End If

            html = html & " <td class=left width='8%' valign=top>" & rsList.Fields("ScheduleID").Value & "</td>"
            ' The commodity heading links to Schedule-C.html with the row ID, the same form
            ' ShowScheduleC uses for its related-entry links.
            html = html & " <td class=left width='60%' valign=top><a class=pgnolnk href=Schedule-C.html?id=" & rsList.Fields("ID").Value & ">" & rsList.Fields("Heading").Value & "</a></td>"
            html = html & " <td class=center width='10%' valign=top>" & rsList.Fields("RateofSalesTax").Value & "</td>"
            ' Period text is DateFrom if present, then ' - ' plus DateTo when TillDate is False,
            ' or ' - Till Date' when it is True; a row with no DateFrom and TillDate False shows '
            ' - ' followed by DateTo.
            POO = ""
            If Not rsList.Fields("DateFrom").Value.ToString = "" Then
                POO = rsList.Fields("DateFrom").Value
            End If

            If rsList.Fields("TillDate").Value = False Then
                POO = POO & " - " & rsList.Fields("DateTo").Value
            ElseIf rsList.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If
            html = html & " <td align=center width='22%' valign=top>" & POO & "</td>"
            html = html & " </tr>"
            ' MoveNext comes last in each pass so all field reads above use the current row.
            rsList.MoveNext()
        Next
        html = html & " </table>"
        html = html & " </td>"
        html = html & " </tr>"
        html = html & " </table>"
        html = html & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
        html = html & " <tr>"
        html = html & " <td class=listnos>"
        ' The bottom pager repeats the top one with j as its own counter; without paging, the cell
        ' holds only a non-breaking space.
        If Not glPageSize = 0 Then '# of rows to show on a page
            'We have multiple pages of data
            'dt - fix for large sets of resultsets
            If pg > 1 Then
                html = html & " <a class=pgnolnk href=" & fileName & "?pg=" & pg - 1 & "&searchtype=scheduleC><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
            Else
                html = html & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
            End If
            For j = 1 To rsList.PageCount
                'Output the page #s to click on
                'with a special case for the current page
                If Not j = pg Then
                    html = html & " <font class=smallfont><b><a class=pgnolnk href=" & fileName & "?pg=" & j & "&searchtype=scheduleC>" & j & "</a></b></font>"
                Else
                    html = html & " <font class=smallfont><b>" & j & "</b></font>"
                End If
            Next

            'show  Next link
            If pg < rsList.PageCount Then
                html = html & " | <a class=pgnolnk href=" & fileName & "?pg=" & pg + 1 & "&searchtype=scheduleC>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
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
        ' html began as Nothing, which & concatenation treats as an empty string, and the function
        ' returns by assignment to its name.
        makeHTMLScheduleC = html
    End Function

    ''' <summary>
    ''' Renders one Schedule C entry, found by ID, into its own file named by prefixing the id (42
    ''' gives 42Schedule-C.html) and adds links to related entries. It then shows the file in
    ''' frmhtml's browser, or in frmExplorer's browser when fromExplorer is True. Only the frmhtml
    ''' view gets a link back to ScheduleCHome.html.
    ''' </summary>
    Public Sub ShowScheduleC(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim fhandle As FileStream
        Dim i As Long
        Dim strPath As String
        Dim strHTML As String
        Dim RsOther As New Recordset
        Dim rsEntry As New Recordset


        strPath = "Schedule-C.html"
        ' Same drive-root check as ScheduleCLoad; the id prefix gives each entry a separate file.
        If Application.StartupPath.Length = 3 Then
            strPath = Application.StartupPath & "html\" & idName & strPath
        Else
            strPath = Application.StartupPath & "\html\" & idName & strPath
        End If


        ' idName is a Long, so only a number is placed into the SQL text.
        strSQL = "select * from Schedule where ID=" & idName & " and scheduleType='C'"

        cn.Open()
        rsEntry.CursorLocation = CursorLocationEnum.adUseClient
        rsEntry.CursorType = CursorTypeEnum.adOpenDynamic
        rsEntry.LockType = LockTypeEnum.adLockOptimistic
        Try
            rsEntry.Open(strSQL, cn)
        Catch
            cn.Close()
            Throw
        End Try
        rsEntry.ActiveConnection = Nothing
        cn.Close()

        ' The same period rule as the list feeds both the page title and the Period of operation
        ' row.
        POO = ""
        ' An ID with no type-C row leaves rsEntry at end of file, and the field reads here raise
        ' an error.
        If Not rsEntry.Fields("DateFrom").Value.ToString = "" Then
            POO = rsEntry.Fields("DateFrom").Value
        End If

        If rsEntry.Fields("TillDate").Value = False Then
            POO = POO & " - " & rsEntry.Fields("DateTo").Value
        ElseIf rsEntry.Fields("TillDate").Value = True Then
            POO = POO & " - Till Date"
        End If


        strHTML = " <html>"
        strHTML = strHTML & " <Head>"
        strHTML = strHTML & " <Title>" & rsEntry.Fields("ScheduleID").Value & " " & rsEntry.Fields("Heading").Value & " " & POO & "</title>"
        strHTML = strHTML + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
        strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
        strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
        strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
        strHTML = strHTML & " </Head>"
        ' Returning false from oncontextmenu suppresses the browser's right-click menu on this
        ' page.
        strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' oncontextmenu='return false;'> "


        strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        strHTML = strHTML & " <tr>"
        strHTML = strHTML & " <td align='center' class=listheading>"
        strHTML = strHTML & " <b>Schedule - 'C' </b>"
        strHTML = strHTML & " </td>"
        strHTML = strHTML & " </tr>"
        strHTML = strHTML & " </table><img src='transparent.gif' width='1' height='10'>"

        'Add Header Section
        strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' class=midtable>"

        ' Each detail row is written only when its field, appended to an empty string and trimmed,
        ' is non-empty; Period of operation is written in every case, even when POO is empty.
        If Not Len(Trim(rsEntry.Fields("ScheduleID").Value & "")) = 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("ScheduleID").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If
        If Not Len(Trim(rsEntry.Fields("Heading").Value & "")) = 0 Then
            strHTML = strHTML & " <tr class=highlight>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("Heading").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If
        If Not Len(Trim(rsEntry.Fields("Description").Value & "")) = 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("Description").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If


        If Not Len(Trim(rsEntry.Fields("RateOFSalesTAx").Value & "")) = 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("RateOFSalesTAx").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If

        ' RateOFPurchaseTAx appears under the label Notification Rate, and Notification further
        ' down under References.
        If Not Len(Trim(rsEntry.Fields("RateOFPurchaseTAx").Value & "")) = 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("RateOFPurchaseTAx").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If

        strHTML = strHTML & " <tr>"
        strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
        strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
        strHTML = strHTML & " <td width='73%' valign='top'>" & POO & "</td>"
        strHTML = strHTML & " </tr>"


        If Not Len(Trim(rsEntry.Fields("Notification").Value & "")) = 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("Notification").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If

        If Not Len(Trim(rsEntry.Fields("Comments").Value & "")) = 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
            strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
            strHTML = strHTML & " <td width='73%' valign='top'>" & rsEntry.Fields("Comments").Value & "</td>"
            strHTML = strHTML & " </tr>"
        End If

        strHTML = strHTML & " </table>"
        strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"

        Dim strOtherSQL, strTitle As String
        ' When Individual is False, the related list is every other non-individual type-C row with
        ' the same PID, ordered by gid then id. When it is True, the list is the non-individual
        ' row whose ID equals ParentID, shown under a different title. In both cases the entry's
        ' own ID is excluded.
        If rsEntry.Fields("Individual").Value = False Then
            strOtherSQL = "select id,datefrom,dateto,tilldate from schedule  where scheduletype='c' and  PID= " & rsEntry.Fields("PID").Value & " and id <> " & rsEntry.Fields("ID").Value & " and individual=false order by gid,id"
            strTitle = "Other Details"

        Else  'Only Subcategory Of Another Category
            strOtherSQL = "select id,datefrom,dateto,tilldate from schedule where scheduletype='c' and ID= " & rsEntry.Fields("ParentID").Value & " and id <> " & rsEntry.Fields("ID").Value & " and individual=false order by gid,id"
            strTitle = "See Detail Section"
        End If

        ' Second round trip with the same open, detach and close pattern as the entry query.
        cn.Open()
        RsOther.CursorLocation = CursorLocationEnum.adUseClient
        RsOther.CursorType = CursorTypeEnum.adOpenDynamic
        RsOther.LockType = LockTypeEnum.adLockOptimistic
        Try
            RsOther.Open(strOtherSQL, cn)
        Catch
            cn.Close()
            Throw
        End Try
        RsOther.ActiveConnection = Nothing
        cn.Close()

        POO = ""
        ' The box header and closing rows are written only when related rows exist, so an entry
        ' with none gets no empty box.
        If RsOther.RecordCount > 0 Then
            strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & strTitle & "</font>"
            strHTML = strHTML & "</b></td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHTML = strHTML & " </tr>"
        End If

        ' Each related row becomes a bulleted link to Schedule-C.html with its ID, using its own
        ' period text as the link label.
        For i = 0 To RsOther.RecordCount - 1
            strHTML = strHTML & " <tr>"

            POO = ""
            If Not RsOther.Fields("DateFrom").Value.ToString = "" Then
                POO = RsOther.Fields("DateFrom").Value
            End If

            If RsOther.Fields("TillDate").Value = False Then
                POO = POO & " - " & RsOther.Fields("DateTo").Value
            ElseIf RsOther.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If

            strHTML = strHTML & "<td>"
            strHTML = strHTML & "<p style='padding-left: 10'>"
            strHTML = strHTML & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
            strHTML = strHTML & "<a href=Schedule-C.html?id=" & RsOther.Fields("ID").Value & ">" & POO & "</a></p>"
            strHTML = strHTML & "</td>"

            RsOther.MoveNext()
            strHTML = strHTML & " </tr>"
        Next
        If RsOther.RecordCount > 0 Then
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHTML = strHTML & " </tr>"

            strHTML = strHTML & " </table>"
        End If

        'Print out nav bar on bottom if needed
        strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
        ' The back link to the list is added only for the frmhtml view.
        If Not fromExplorer Then
            strHTML = strHTML & " <table width=100% class=listnos>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=center>"

            strHTML = strHTML & "<a href='ScheduleCHome.html'>Show Schedule C List</a>"


            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
        End If

        ' The entry file is overwritten on every show, and WriteLine adds a trailing line break.
        ' Close flushes and releases the file before the browser is pointed at it.
        fhandle = New FileStream(strPath, FileMode.Create, FileAccess.Write)
        Dim sw As StreamWriter
        sw = New StreamWriter(fhandle, System.Text.Encoding.Default)
        sw.WriteLine(strHTML)
        sw.Close()

        ' Both recordsets are detached, so cn is already closed here; closing them frees the
        ' in-memory rows.
        rsEntry.Close()
        rsEntry = Nothing
        RsOther.Close()
        RsOther = Nothing

        If Not fromExplorer Then
            ' strPath is a full file path, which the browser control opens directly.
            frmhtml.WebBrowser.Navigate(strPath)
        Else
            frmExplorer.WebBrowser.Navigate(strPath)
        End If

    End Sub

    ''' <summary>
    ''' Returns one complete printable HTML document holding every non-individual type-C entry in
    ''' pid, gid, id order, and writes no file. Styles sit in an inline style block instead of the
    ''' ss.css link. Each entry is followed by a page-break-before paragraph.
    ''' </summary>
    Public Function ScheduleCHistoryTemp() As String
        Dim strSC As String = ""

        Dim Rs As New Recordset

        Dim strQuery As String = "select * from Schedule where individual=false and scheduleType='C' order by val(pid),gid,id"


        Try
            ' An already open cn is closed first so the cn.Open below does not fail on an open
            ' connection.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If

            cn.Open()
            Rs.CursorLocation = CursorLocationEnum.adUseClient
            Rs.CursorType = CursorTypeEnum.adOpenDynamic
            Rs.LockType = LockTypeEnum.adLockOptimistic
            ' Errors from the open go to the outer Catch, and the Finally closes cn if it is still
            ' open.
            Rs.Open(strQuery, cn)
            Rs.ActiveConnection = Nothing

            cn.Close()
            strSC = strSC & "<html>"
            strSC = strSC & "<Head>"
            strSC = strSC & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strSC = strSC & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            strSC = strSC & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strSC = strSC & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strSC = strSC & "</Head>"
            strSC = strSC & " <body >"
            strSC = strSC & "<table width='100%' border='0' cellspacing='0'>"
            strSC = strSC & " <tr>"
            strSC = strSC & " <td colspan=3><b><u> SCHEDULE - 'C' </u> </b></td>"
            strSC = strSC & " </tr>"

            Dim l As Integer
            ' The client-cursor RecordCount bounds the loop, and MoveNext at the end advances one
            ' row per pass.
            For l = 0 To Rs.RecordCount - 1
                ' notecnt goes back to 0 before each entry's fields pass through replaceNote.
                notecnt = 0
                If Not Len(Trim(Rs.Fields("ScheduleID").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("ScheduleID").Value & "</td>"
                    strSC = strSC & " </tr>"
                End If
                If Not Len(Trim(Rs.Fields("Heading").Value & "")) = 0 Then
                    strSC = strSC & " <tr class=highlight>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    ' Heading, Description, Notification and Comments go through replaceNote; the
                    ' two rate fields and Popup are written as stored.
                    strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Heading").Value) & "</td>"
                    strSC = strSC & " </tr>"
                End If
                If Not Len(Trim(Rs.Fields("Description").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Description").Value) & "</td>"
                    strSC = strSC & " </tr>"
                End If


                If Not Len(Trim(Rs.Fields("RateOFSalesTAx").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("RateOFSalesTAx").Value & "</td>"
                    strSC = strSC & " </tr>"

                End If

                If Not Len(Trim(Rs.Fields("RateOFPurchaseTAx").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("RateOFPurchaseTAx").Value & "</td>"
                    strSC = strSC & " </tr>"

                End If


                POO = ""
                If Not Rs.Fields("DateFrom").Value.ToString = "" Then
                    POO = Rs.Fields("DateFrom").Value
                End If

                If Rs.Fields("TillDate").Value = False Then
                    POO = POO & " - " & Rs.Fields("DateTo").Value
                ElseIf Rs.Fields("TillDate").Value = True Then
                    POO = POO & " - Till Date"
                End If

                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & POO & "</td>"
                strSC = strSC & " </tr>"

                If Not Len(Trim(Rs.Fields("Notification").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Notification").Value) & "</td>"
                    strSC = strSC & " </tr>"
                End If

                If Not Len(Trim(Rs.Fields("Comments").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Comments").Value) & "</td>"
                    strSC = strSC & " </tr>"
                End If

                ' Popup text, when present, is printed as a Note row.
                If Not Len(Trim(Rs.Fields("Popup").Value & "")) = 0 Then
                    strSC = strSC & " <tr>"
                    strSC = strSC & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                    strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("Popup").Value & "</td>"
                    strSC = strSC & " </tr>"
                End If

                strSC = strSC & " <tr>"
                ' Separator row that closes each entry with blank lines and a page break.
                strSC = strSC & " <td ><br><br><p style='page-break-before: always'></p></td>"
                strSC = strSC & " </tr>"

                Rs.MoveNext()
            Next


            strSC = strSC & " </table>"

            strSC = strSC & "</body>"
            strSC = strSC & "</html>"

            ' The result is assigned before the recordset is closed; Finally then closes cn if
            ' anything left it open.
            ScheduleCHistoryTemp = strSC
            Rs.Close()
            Rs = Nothing
        Catch ex As Exception
            Throw

        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Returns only table rows for one entry, with no html, body or table element around them, so
    ''' the result belongs inside a table the caller builds. idName is text turned into a number by
    ''' Val: '12abc' gives 12 and 'abc' gives 0.
    ''' </summary>
    Function ScheduleCHistory(ByVal idName As String) As String

        Dim strSC As String = ""

        Dim Rs As New Recordset

        ' notecnt is reset once, since only one entry is rendered.
        notecnt = 0

        Try
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If

            ' Val keeps the SQL numeric whatever text was passed in.
            strSQL = "select * from Schedule where ID=" & Val(idName) & " and scheduleType='C'"

            cn.Open()
            Rs.CursorLocation = CursorLocationEnum.adUseClient
            Rs.CursorType = CursorTypeEnum.adOpenDynamic
            Rs.LockType = LockTypeEnum.adLockOptimistic
            Rs.Open(strSQL, cn)
            Rs.ActiveConnection = Nothing
            cn.Close()


            strSC = strSC & " <tr>"
            strSC = strSC & " <td colspan=3><b><u>  SCHEDULE - 'C' </u> </b></td>"
            strSC = strSC & " </tr>"
            strSC = strSC & "  "


            ' An ID with no type-C row leaves Rs empty, so the first field read here raises and
            ' control goes to the Catch.
            If Not Len(Trim(Rs.Fields("ScheduleID").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("ScheduleID").Value & "</td>"
                strSC = strSC & " </tr>"
            End If
            If Not Len(Trim(Rs.Fields("Heading").Value & "")) = 0 Then
                strSC = strSC & " <tr class=highlight>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Heading").Value) & "</td>"
                strSC = strSC & " </tr>"
            End If
            If Not Len(Trim(Rs.Fields("Description").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Description").Value) & "</td>"
                strSC = strSC & " </tr>"
            End If


            If Not Len(Trim(Rs.Fields("RateOFSalesTAx").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("RateOFSalesTAx").Value & "</td>"
                strSC = strSC & " </tr>"

            End If

            If Not Len(Trim(Rs.Fields("RateOFPurchaseTAx").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("RateOFPurchaseTAx").Value & "</td>"
                strSC = strSC & " </tr>"

            End If


            POO = ""
            If Not Rs.Fields("DateFrom").Value.ToString = "" Then
                POO = Rs.Fields("DateFrom").Value
            End If

            If Rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & Rs.Fields("DateTo").Value
            ElseIf Rs.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If

            strSC = strSC & " <tr>"
            strSC = strSC & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
            strSC = strSC & " <td width='73%' valign='top'>" & POO & "</td>"
            strSC = strSC & " </tr>"

            If Not Len(Trim(Rs.Fields("Notification").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Notification").Value) & "</td>"
                strSC = strSC & " </tr>"
            End If

            If Not Len(Trim(Rs.Fields("Comments").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & replaceNote(Rs.Fields("Comments").Value) & "</td>"
                strSC = strSC & " </tr>"
            End If

            If Not Len(Trim(Rs.Fields("Popup").Value & "")) = 0 Then
                strSC = strSC & " <tr>"
                strSC = strSC & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strSC = strSC & " <td width='2%' valign='top'><b>:</b></td>"
                strSC = strSC & " <td width='73%' valign='top'>" & Rs.Fields("Popup").Value & "</td>"
                strSC = strSC & " </tr>"
            End If


            ' A closing blank row separates this entry from whatever the caller adds next.
            strSC = strSC & " <tr>"
            strSC = strSC & " <td >&nbsp;</td>"
            strSC = strSC & " </tr>"
            ScheduleCHistory = strSC
            Rs.Close()
            Rs = Nothing

        Catch ex As Exception
            ' On failure cn is closed if it is still open and the error is rethrown; there is no
            ' Finally, so on success the method relies on the cn.Close after the open.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function

End Module
