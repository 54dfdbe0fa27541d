' Builds the Schedule E pages from the schedule table as HTML, writes them under the application's
' HTML folder, and points a form's WebBrowser at the result. ScheduleELoad and ScheduleENavigation
' both get one page of the list from makeHTMLScheduleE, overwrite ScheduleEHome.html with it, and
' navigate there. The list links each entry to Schedule-E.html?id=N and each page to ?pg=N.
' ShowScheduleE renders one entry, plus links to related entries, into a file of its own;
' ScheduleEHistoryTemp and ScheduleEHistory only return print-style HTML strings. Every query
' opens the connection just around Recordset.Open and then detaches the client-side recordset, so
' paging and reading run with the connection closed.
Imports System.IO
Imports ADODB

Module ScheduleE

    ''' <summary>
    ''' Each method clears this and rebuilds it from DateFrom, DateTo and TillDate just before
    ''' writing it out, so no value carries over usefully from one call or record to the next.
    ''' </summary>
    Private POO As String ' Period of Operation string

    ''' <summary>
    ''' Always renders page 1 of the list. ScheduleENavigation runs the same write-and-navigate
    ''' steps for any page number. Errors from building or writing the page go back to the caller.
    ''' </summary>
    Public Sub ScheduleELoad()

        Dim objFs As Object
        Dim objStr As StreamWriter


        Try
            ' The whole page is built in memory before the file is opened, so a failed query or
            ' render leaves the previous ScheduleEHome.html as it was.
            Dim strPage As String = makeHTMLScheduleE(1)
            ' A startup path of length 3 is a drive root such as C:\ that already ends in a
            ' backslash. So C:\ gives C:\HTML\ScheduleEHome.html, while C:\App needs the extra
            ' separator to give C:\App\HTML\ScheduleEHome.html.
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates any existing file, so only the latest page is kept.
                ' The HTML folder must already exist, or the FileStream constructor throws.
                objFs = New FileStream(Application.StartupPath & "HTML\ScheduleEHome.html", FileMode.Create, FileAccess.Write)
            Else
                objFs = New FileStream(Application.StartupPath & "\HTML\ScheduleEHome.html", FileMode.Create, FileAccess.Write)
            End If
            'Open the HTML document. 
            objStr = New StreamWriter(objFs, System.Text.Encoding.Default)
            ' Closing the StreamWriter below flushes it and also closes the FileStream it wraps.
            ' That has to happen before navigation so the browser reads a complete file.
            objStr.Write(strPage)
            'Close the Output Stream 
            objStr.Close()
            ' Uses the same root-drive check as the write, so the browser opens exactly the file
            ' just written.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleEHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleEHome.html")
            End If

        Catch exp As System.Exception

            Throw exp
        End Try

    End Sub

    ''' <summary>
    ''' idName is used as the page number pg, so it should lie between 1 and the list's page count.
    ''' Everything else matches ScheduleELoad.
    ''' </summary>
    Public Sub ScheduleENavigation(ByVal idName As Integer)

        Dim objFs As Object
        Dim objStr As StreamWriter


        Try
            Dim strPage As String = makeHTMLScheduleE(idName)
            If Application.StartupPath.Length = 3 Then
                objFs = New FileStream(Application.StartupPath & "HTML\ScheduleEHome.html", FileMode.Create, FileAccess.Write)
            Else
                objFs = New FileStream(Application.StartupPath & "\HTML\ScheduleEHome.html", FileMode.Create, FileAccess.Write)
            End If
            'Open the HTML document. 
            objStr = New StreamWriter(objFs, System.Text.Encoding.Default)
            objStr.Write(strPage)
            'Close the Output Stream 
            objStr.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ScheduleEHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ScheduleEHome.html")
            End If

        Catch exp As System.Exception

            Throw exp
        End Try

    End Sub


    ''' <summary>
    ''' Returns one page of the list as HTML. fromSearch picks the data and the link target: 0 runs
    ''' this module's query and links to ScheduleEHome.html, 1 uses rsScheduleE and Searchlist.html,
    ''' and 2 uses rsMegaSearch and MegaList.html. The cursor is moved with AbsolutePage and
    ''' MoveNext, so a search recordset assigned to rs is left on the record after the rendered
    ''' page.
    ''' </summary>
    Public Function makeHTMLScheduleE(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String


        ' Flips between 0 and 1 on each row so rows alternate between the altLight and altDark
        ' classes.
        Dim firstFlag As Integer
        ' Number of rows to draw on the current page. It is below glPageSize only on the last
        ' page.
        Dim recCount As Long
        Dim strSQL As String
        Dim res As String = ""
        Dim hrefnmeStr As String = ""

        Dim rs As New Recordset
        'declare index
        Dim i As Integer
        Dim row As Long
        Dim pageNo As Integer

        ' Picks non-individual rows for each pid. Where the pid has a nonzero gid, it takes the E
        ' rows carrying that pid's highest gid. Where all gids of the pid sum to zero, it takes
        ' only the pid's highest id. val(pid) sorts pids as numbers, so pid 10 comes after 9
        ' rather than before it as text would.
        strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='E' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='E' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"

        ' Open is paired with the Close in Finally, so the connection is closed even when the
        ' query fails. Clearing ActiveConnection detaches the recordset so it can still be read
        ' afterwards.
        cn.Open()
        ' A client-side cursor keeps RecordCount, PageCount and AbsolutePage usable on the
        ' detached recordset.
        rs.CursorLocation = CursorLocationEnum.adUseClient
        rs.CursorType = CursorTypeEnum.adOpenDynamic
        rs.LockType = LockTypeEnum.adLockOptimistic
        Try
            ' Open the Recordset
            rs.Open(strSQL, cn)
            ' Disconnect the Recordset
            rs.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try


        ' The module's own query has already run. Options 1 and 2 then replace rs by reference
        ' with a recordset filled elsewhere; any other value keeps the query result with an empty
        ' link target.
        If fromSearch = 1 Then
            rs = rsScheduleE
            ' This branch adds no html or head markup, so the returned text starts with the
            ' heading table.
            hrefnmeStr = "Searchlist.html"
        ElseIf fromSearch = 2 Then
            rs = rsMegaSearch
            hrefnmeStr = "MegaList.html"
            res = res & " <html> "
            res = res & " <Head>"
            res = res & " <title> Mega Search List </title>"
            res = res & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            res = res & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            res = res & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            res = res & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            res = res & " </Head>"
            res = res & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        ElseIf fromSearch = 0 Then
            ' Only option 0 links back to ScheduleEHome.html, the same file ScheduleELoad and
            ' ScheduleENavigation write.
            hrefnmeStr = "ScheduleEHome.html"
            res = res & " <html> "
            res = res & " <Head>"
            res = res & " <title> Schedule E List </title>"

            res = res & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"

            res = res & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            res = res & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            res = res & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            res = res & " </Head>"
            res = res & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        End If

        ' Make the browse in groups of records
        If glPageSize <> 0 Then
            ' ADO splits the rows into pages of glPageSize; for example, 23 rows at 10 per page
            ' gives PageCount 3.
            rs.PageSize = glPageSize
        Else
            ' if page size not selected then show all datas together
            rs.PageSize = rs.RecordCount
            ' With every row on one page, any requested page number is forced to 1, the only page.
            pg = 1
        End If

        ' Moves the cursor to the first record of page pg. The row loop below reads forward from
        ' there.
        rs.AbsolutePage = pg

        ' Example: 23 rows, 10 per page, pg 3 puts AbsolutePosition at 21, so recCount is 23 - 21
        ' + 1 = 3. In the single-page case pg and PageCount are both 1 and AbsolutePosition is 1,
        ' so recCount equals RecordCount.
        If pg = rs.PageCount Then
            recCount = rs.RecordCount - rs.AbsolutePosition + 1
        Else
            recCount = glPageSize
        End If

        res = res & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        res = res & " <tr>"
        ' The full title, schedule heading and rate note appear only on page 1. Later pages get a
        ' short Continued heading.
        If pg = 1 Then
            res = res & " <td class=listheading align='center'>"
            res = res & "<b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b>"
            res = res & " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
            res = res & " and Amendment ) Act, 2005.</font>"
            res = res & " <hr width='80%' align='center'>"
            res = res & " <b><font class=bigfont>SCHEDULE &quot; E &quot;</font></b>"
            res = res & " <br><font face=arial>[ See Sections 2(26), 5 and 6]"
            res = res & " <br>"
            res = res & " LIST OF GOODS FOR WHICH THE RATE OF TAX IS 13.5%"
            res = res & " </font>"
            res = res & " <br><font class=smallfont>"

            res = res & "Note.— The abbreviation ""%"" in relation to the rate of tax indicates that tax on goods"
            res = res & " to which the entry relates shall be charged on the basis of the sale price, the"
            res = res & " tax being equal to such percentage of the sale price as is indicated against the"
            res = res & " respective goods."
            res = res & " </font>"
            res = res & " </td>"
        Else
            res = res & " <td class=listheading align='center'>"
            res = res & " Continued... "
            res = res & " <br>"
            res = res & " <b><font class=bigfont> SCHEDULE &quot; E &quot;</font></b>"

        End If

        res = res & " </tr>"
        res = res & " </table>"

        ' The transparent gif works as a 10-pixel vertical spacer. The same pattern separates
        ' every block on these pages.
        res = res & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"



        ' Paged mode shows a summary and a navigation bar above the rows. With pg 3, 10 per page
        ' and 23 rows it reads Page 3 of 3, Showing records 21 - 23 of 23. Unpaged mode shows only
        ' the total.
        If glPageSize <> 0 Then
            res = res & " <tr>"
            res = res & " <td class=listnos>"
            ' show which page number is showing out of total
            res = res & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & _
                  (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + recCount & "</b></font> of <font class=smallfont><b>" & _
                rs.RecordCount & "  </b></font>|<br>"

            ' Display a horizontal bar of numbers such as the following:
            ' | 1 | 2 | 3 | 4 | 5 |

            If glPageSize <> 0 Then
                ' displaying links for other pages
                'Prev pointer
                If pg > 1 Then
                    ' On page 1, Prev is plain text. Otherwise it links to pg - 1 on the target
                    ' chosen by fromSearch; from page 3 of a search list that is
                    ' Searchlist.html?pg=2&searchtype=scheduleE.
                    res = res & " <a class=pgnolnk href=" & hrefnmeStr & "?pg=" & pg - 1 & "&searchtype=scheduleE><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    res = res & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                ' Numbers
                For i = 1 To rs.PageCount
                    ' Every page number is a link except the current one, which is drawn bold with
                    ' no link.
                    If i <> pg Then
                        res = res & " <font class=smallfont><b><a class=pgnolnk href=" & hrefnmeStr & "?pg=" & i & "&searchtype=scheduleE>" & i & "</a></b></font>"
                    Else
                        res = res & " <font class=smallfont><b>" & i & "</b></font>"
                    End If
                Next
                'next pointer
                If pg < rs.PageCount Then
                    ' On the last page, Next is plain text, just as Prev is on page 1.
                    res = res & " | <a class=pgnolnk href=" & hrefnmeStr & "?pg=" & pg + 1 & "&searchtype=scheduleE>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    res = res & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If

            End If
            res = res & " </td>"
            res = res & " </tr>"
        Else
            res = res & " <tr>"
            res = res & " <td class=listnos>"
            ' Without paging there is no page bar, only the count of rows in the recordset.
            res = res & " Total Entries  " & rs.RecordCount
            res = res & " </td>"
            res = res & " </tr>"
        End If

        res = res & " </table>"

        res = res & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
        res = res & " <tr>"
        res = res & " <td>"

        ' The four column widths add up to 100%, and each data row repeats them.
        res = res & " <table width='100%' cellspacing='2' cellpadding='2'>"
        res = res & " <tr class=listheading>"
        res = res & " <td class=left width='8%'><b>Sr. No</b></td>"
        res = res & " <td class=left width='60%'><b>Name of the Commodity</b></td>"
        res = res & " <td class=center width='10%'><b>Tax Rate</b></td>"
        res = res & " <td class=left width='22%'><b>Period of Operation</b></td>"
        res = res & " </tr>"

        ' Reset so the first row of every page starts with altLight.
        firstFlag = 0

        ' Reads exactly recCount rows from the position set by AbsolutePage, so drawing stops at
        ' the end of the page.
        For row = 0 To recCount - 1
            If firstFlag = 0 Then
                res = res & " <tr class=altLight>"
                firstFlag = 1
            Else
                res = res & " <tr class=altDark>"
                firstFlag = 0
            End If
            ' ScheduleID, Heading and RateofSalesTax are written into the cells as stored.
            res = res & " <td class=left width='8%' valign=top>" & rs.Fields("ScheduleID").Value & "</td>"
            ' Each commodity name links to Schedule-E.html with the record's ID, the same kind of
            ' id ShowScheduleE takes.
            res = res & " <td class=left width='60%' valign=top><a class=pgnolnk href=Schedule-E.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Heading").Value & "</a></td>"
            res = res & " <td class=center width='10%'  valign=top>" & rs.Fields("RateofSalesTax").Value & "</td>"


            ' With start date D1 and end date D2, TillDate False gives D1 - D2 and TillDate True
            ' gives D1 - Till Date. An empty DateFrom leaves only the suffix, such as - Till Date.
            POO = ""
            If Not rs.Fields("DateFrom").Value.ToString = "" Then
                POO = rs.Fields("DateFrom").Value
            End If
            If rs.Fields("TillDate").Value = False Then
                POO = POO & " - " & rs.Fields("DateTo").Value
            ElseIf rs.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If


            res = res & " <td class=left width='22%' valign=top>" & POO & "</td>"

            res = res & " </tr>"


            ' Advancing here is what lets the next pass of the loop read the following record.
            rs.MoveNext()
        Next

        res = res & " </table>"
        res = res & " </td>"
        res = res & " </tr>"
        res = res & " </table>"


        ' Repeats the Prev, numbers and Next bar at the bottom so long pages can be navigated
        ' without scrolling back up.
        res = res & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
        res = res & " <tr>"
        res = res & " <td class=listnos>"
        ' Code to display number links at the bottom
        If glPageSize <> 0 Then
            ' displaying links for other pages
            'Prev pointer
            If pg > 1 Then
                res = res & " <a class=pgnolnk href=" & hrefnmeStr & "?pg=" & pg - 1 & "&searchtype=scheduleE><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
            Else
                res = res & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
            End If
            ' Numbers
            For pageNo = 1 To rs.PageCount
                If pageNo <> pg Then
                    res = res & " <font class=smallfont><b><a class=pgnolnk href=" & hrefnmeStr & "?pg=" & pageNo & "&searchtype=scheduleE>" & pageNo & "</a></b></font>"
                Else
                    res = res & " <font class=smallfont><b>" & pageNo & "</b></font>"
                End If
            Next
            'next pointer
            If pg < rs.PageCount Then
                res = res & " | <a class=pgnolnk href=" & hrefnmeStr & "?pg=" & pg + 1 & "&searchtype=scheduleE>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
            Else
                res = res & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
            End If

        Else
            ' Without paging the bottom cell gets a non-breaking space instead of links.
            res = res & "&nbsp;"
        End If
        res = res & " </td>"
        res = res & " </tr>"

        res = res & " </body>"
        res = res & " </html>"

        ' The whole page is one string, which the callers write to a file unchanged.
        Return res

    End Function

    ''' <summary>
    ''' Loads the entry with ID idName, writes its detail page to a file named after the id, and
    ''' shows it in frmhtml, or in frmExplorer when fromExplorer is True. The page ends with links
    ''' to related entries of the same schedule.
    ''' </summary>
    Public Sub ShowScheduleE(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)

        Dim n As Long
        Dim fileName As String
        Dim strFileName As String
        Dim rsLoop As Recordset = New Recordset
        Dim rsMain As Recordset = New Recordset

        fileName = "Schedule-E.html"

        ' Putting the id in front of the name gives each entry its own file. For id 42 under C:\
        ' the file is C:\html\42Schedule-E.html.
        If Application.StartupPath.Length = 3 Then
            strFileName = Application.StartupPath & "html\" & idName & fileName
        Else
            strFileName = Application.StartupPath & "\html\" & idName & fileName
        End If


        Dim objFs As FileStream
        'write to this file
        Dim objStr As StreamWriter
        Dim strHtml As String
        Dim strtmpSql As String
        Dim strOtherDetail As String
        Dim strRS As String

        ' Only matches when the ID is an E entry. Every field read below comes from this record.
        strRS = "select * from Schedule where ID=" & idName & " and scheduleType='E'"

        ' The same open, detach and close pattern as in makeHTMLScheduleE, with Close in Finally.
        cn.Open()
        rsMain.CursorLocation = CursorLocationEnum.adUseClient
        rsMain.CursorType = CursorTypeEnum.adOpenDynamic
        rsMain.LockType = LockTypeEnum.adLockOptimistic
        Try
            ' Open the Recordset
            rsMain.Open(strRS, cn)
            ' Disconnect the Recordset
            rsMain.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        'Prepare Period of Operation String
        POO = ""
        ' Built once here for the title and the period row. The related-entries loop clears and
        ' rebuilds it afterwards.
        If Not rsMain.Fields("DateFrom").Value.ToString = "" Then
            POO = rsMain.Fields("DateFrom").Value
        End If
        If rsMain.Fields("TillDate").Value = False Then
            POO = POO & " - " & rsMain.Fields("DateTo").Value
        ElseIf rsMain.Fields("TillDate").Value = True Then
            POO = POO & " - Till Date"
        End If


        strHtml = " <html>"
        ' Header Of the page

        strHtml = strHtml & " <Head>"
        ' The title joins the entry number, heading and period with single spaces.
        strHtml = strHtml & " <Title>" & rsMain.Fields("ScheduleID").Value & " " & rsMain.Fields("Heading").Value & " " & POO & "</title>"
        strHtml = strHtml & " <link rel='stylesheet' href='ss.css' type='text/css'>"

        strHtml = strHtml & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"

        strHtml = strHtml & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
        strHtml = strHtml & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
        strHtml = strHtml & " </Head>"

        ' oncontextmenu returning false suppresses the browser's right-click menu on this page.
        strHtml = strHtml & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' oncontextmenu='return false;'> "

        'Main Table for header
        strHtml = strHtml & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        strHtml = strHtml & " <tr>"
        strHtml = strHtml & " <td align='center' class=listheading>"
        strHtml = strHtml & " <b>Schedule - 'E' ( Part I )</b>"
        strHtml = strHtml & " </td>"
        strHtml = strHtml & " </tr>"
        strHtml = strHtml & " </table><img src='transparent.gif' width='1' height='10'>"

        ' Main Body
        strHtml = strHtml & "<table width='100%' border='0' cellspacing='0' class=midtable>"
        ' Heading 
        If Not Len(Trim(rsMain.Fields("ScheduleID").Value & "")) = 0 Then
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("ScheduleID").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If

        If Not Len(Trim(rsMain.Fields("Heading").Value & "")) = 0 Then
            strHtml = strHtml & " <tr class=highlight>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("Heading").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If

        ' Description if any
        If Not Len(Trim(rsMain.Fields("Description").Value & "")) = 0 Then
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Description</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("Description").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If

        If Not Len(Trim(rsMain.Fields("RateOFSalesTAx").Value & "")) = 0 Then
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("RateOFSalesTAx").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If
        ' The RateOFPurchaseTAx field is shown under the label Notification Rate.
        If Not Len(Trim(rsMain.Fields("RateOFPurchaseTAx").Value & "")) = 0 Then
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("RateOFPurchaseTAx").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If


        ' Unlike the other rows, the period row is always written, even when POO is empty.
        strHtml = strHtml & " <tr>"
        strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
        strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
        strHtml = strHtml & " <td width='73%' valign='top'>" & POO & "</td>"
        strHtml = strHtml & " </tr>"

        If Not Len(Trim(rsMain.Fields("Notification").Value & "")) = 0 Then
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>References</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("Notification").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If
        If Not Len(Trim(rsMain.Fields("Comments").Value & "")) = 0 Then
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & rsMain.Fields("Comments").Value & "</td>"
            strHtml = strHtml & " </tr>"
        End If

        strHtml = strHtml & " </table>"
        strHtml = strHtml & "<img src='transparent.gif' width='1' height='10'>"

        'Other Table
        If rsMain.Fields("Individual").Value = False Then
            ' A grouped entry lists the other non-individual E rows sharing its PID, in gid then
            ' id order, excluding itself.
            strtmpSql = "select id,datefrom,dateto,tilldate from schedule  where scheduletype='E' and  PID= " & rsMain.Fields("PID").Value & _
                        " and id <> " & rsMain.Fields("ID").Value & " and individual=false order by gid,id"
            strOtherDetail = "Other Details"
        Else
            ' An individual entry instead looks up the non-individual E row whose ID equals its
            ' ParentID, listed under See Detail Section.
            strtmpSql = "select id,datefrom,dateto,tilldate from schedule where scheduletype='E' and ID= " & rsMain.Fields("ParentID").Value & " and id <> " & rsMain.Fields("ID").Value & " and individual=false order by gid,id"
            strOtherDetail = "See Detail Section"
        End If

        ' Second query, opened, detached and closed the same way.
        cn.Open()
        rsLoop.CursorLocation = CursorLocationEnum.adUseClient
        rsLoop.CursorType = CursorTypeEnum.adOpenDynamic
        rsLoop.LockType = LockTypeEnum.adLockOptimistic
        Try
            ' Open the Recordset
            rsLoop.Open(strtmpSql, cn)
            ' Disconnect the Recordset
            rsLoop.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        POO = ""
        ' The header row is written only when related rows exist. The spacer row and closing tag
        ' after the loop are always written.
        If rsLoop.RecordCount > 0 Then
            strHtml = strHtml & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & strOtherDetail & "</font>"
            strHtml = strHtml & "</b></td>"
            strHtml = strHtml & " </tr>"
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHtml = strHtml & " </tr>"

        End If
        ' The loop count comes from RecordCount, so zero related rows writes no link rows.
        For n = 0 To rsLoop.RecordCount - 1
            strHtml = strHtml & " <tr>"


            ' Rebuilt for each related row with the same rules as the main entry, then used as
            ' that row's link text.
            POO = ""
            If Not rsLoop.Fields("DateFrom").Value.ToString = "" Then
                POO = rsLoop.Fields("DateFrom").Value
            End If
            If rsLoop.Fields("TillDate").Value = False Then
                POO = POO & " - " & rsLoop.Fields("DateTo").Value
            ElseIf rsLoop.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If

            strHtml = strHtml & "<td>"
            strHtml = strHtml & "<p style='padding-left: 10'>"
            strHtml = strHtml & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
            ' The link text is the period of operation, so entries of one group are told apart by
            ' their dates.
            strHtml = strHtml & "<a href=Schedule-E.html?id=" & rsLoop.Fields("ID").Value & ">" & POO & "</a></p>"

            strHtml = strHtml & "</td>"

            rsLoop.MoveNext()

            strHtml = strHtml & " </tr>"
        Next

        strHtml = strHtml & " <tr>"
        strHtml = strHtml & " <td><img src='transparent.gif' width='1' height='5'></td>"
        strHtml = strHtml & " </tr>"

        strHtml = strHtml & " </table>"

        strHtml = strHtml & "<img src='transparent.gif' width='1' height='10'>"
        ' The Show Schedule E List link back to ScheduleEHome.html is left out when the page is
        ' opened from the explorer form.
        If Not fromExplorer Then
            strHtml = strHtml & " <table width=100% class=listnos>"
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td class=center>"
            strHtml = strHtml & " <a href='ScheduleEHome.html'>Show Schedule E List</a>"
            strHtml = strHtml & " </td>"
            strHtml = strHtml & " </tr>"
            strHtml = strHtml & " </table>"
        End If

        ' Write the page of this schedule entry to its file
        objFs = New FileStream(strFileName, FileMode.Create, FileAccess.Write)
        'Open the HTML document. 
        objStr = New StreamWriter(objFs, System.Text.Encoding.Default)
        'write HTML code to the web page. 


        objStr.WriteLine(strHtml)
        ' Closing the writer before navigating makes sure the file is complete when the browser
        ' loads it.
        objStr.Close()

        ' Both detached recordsets are closed and released before the page is shown.
        rsMain.Close()
        rsMain = Nothing
        rsLoop.Close()
        rsLoop = Nothing

        ' The page is shown in the window that matches fromExplorer, the same flag that hid the
        ' back link.
        If Not fromExplorer Then
            frmhtml.WebBrowser.Navigate(strFileName)
        Else
            frmExplorer.WebBrowser.Navigate(strFileName)
        End If

    End Sub

    ''' <summary>
    ''' Returns a single HTML document with every non-individual E entry, one block per entry, each
    ''' followed by a page break for printing. It writes no file and navigates nowhere. Errors are
    ''' rethrown after the Finally block has closed the connection.
    ''' </summary>
    Public Function ScheduleEHistoryTemp() As String

        Dim n As Integer
        Dim strHtml As String = ""
        Dim rsTempList As Recordset = New Recordset
        Dim strSQL As String


        ' Same order as the list, but every non-individual E row is taken, not only the latest per
        ' pid.
        strSQL = "select * from Schedule where individual=false and scheduleType='E' order by val(pid),gid,id"

        Try


            ' The connection is closed first because Open on an already open
            ' connection raises an error.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            cn.Open()

            rsTempList.CursorLocation = CursorLocationEnum.adUseClient
            rsTempList.CursorType = CursorTypeEnum.adOpenDynamic
            rsTempList.LockType = LockTypeEnum.adLockOptimistic

            ' Open the Recordset
            rsTempList.Open(strSQL, cn)


            ' Disconnect the Recordset
            rsTempList.ActiveConnection = Nothing
            ' Closed right after detaching. The Finally block covers failures between the Open
            ' above and this line.
            cn.Close()


            strHtml = strHtml & "<html>"
            strHtml = strHtml & "<Head>"

            strHtml = strHtml & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"

            ' The styles are embedded, so the document does not depend on ss.css for fonts. It
            ' still includes overlib.js.
            strHtml = strHtml & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            strHtml = strHtml & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHtml = strHtml & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHtml = strHtml & "</Head>"
            strHtml = strHtml & " <body >"
            strHtml = strHtml & "<table width='100%' border='0' cellspacing='0'>"
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td colspan=3><b><u> SCHEDULE - 'E' </u> </b></td>"
            strHtml = strHtml & " </tr>"
            ' The loop count comes from RecordCount, so an empty table gives a document with just
            ' the heading row.
            For n = 0 To rsTempList.RecordCount - 1

                ' Reset before each record, so the replaceNote calls for one entry start from zero
                ' and not from the previous entry's count.
                notecnt = 0

                If Not Len(Trim(rsTempList.Fields("ScheduleID").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("ScheduleID").Value & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                If Not Len(Trim(rsTempList.Fields("Heading").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr class=highlight>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    ' Heading, Description, Notification and Comments go through replaceNote.
                    ' ScheduleID, the rates, the period and Popup are written as stored.
                    strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Heading").Value) & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                ' Description if any
                If Not Len(Trim(rsTempList.Fields("Description").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Description").Value) & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                If Not Len(Trim(rsTempList.Fields("RateOFSalesTAx").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("RateOFSalesTAx").Value & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                If Not Len(Trim(rsTempList.Fields("RateOFPurchaseTAx").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("RateOFPurchaseTAx").Value & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                POO = ""
                If Not rsTempList.Fields("DateFrom").Value.ToString = "" Then
                    POO = rsTempList.Fields("DateFrom").Value
                End If

                If rsTempList.Fields("TillDate").Value = False Then
                    POO = POO & " - " & rsTempList.Fields("DateTo").Value
                ElseIf rsTempList.Fields("TillDate").Value = True Then
                    POO = POO & " - Till Date"
                End If

                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & POO & "</td>"
                strHtml = strHtml & " </tr>"


                If Not Len(Trim(rsTempList.Fields("Notification").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Notification").Value) & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                If Not Len(Trim(rsTempList.Fields("Comments").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Comments").Value) & "</td>"
                    strHtml = strHtml & " </tr>"
                End If

                ' The Popup text appears as a Note row and is not passed through replaceNote.
                If Not Len(Trim(rsTempList.Fields("Popup").Value & "")) = 0 Then
                    strHtml = strHtml & " <tr>"
                    strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                    strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("Popup").Value & "</td>"
                    strHtml = strHtml & " </tr>"
                End If
                strHtml = strHtml & " <tr>"
                ' page-break-before starts each next entry on a new printed page.
                strHtml = strHtml & " <td ><br><br><p style='page-break-before: always'></p></td>"
                strHtml = strHtml & " </tr>"
                rsTempList.MoveNext()
            Next

            strHtml = strHtml & " </table>"
            strHtml = strHtml & "</body>"
            strHtml = strHtml & "</html>"


            rsTempList.Close()
            rsTempList = Nothing

        Catch exp As System.Exception

            ' A bare Throw rethrows with the original stack trace. The Finally block still runs
            ' first to close the connection.
            Throw
        Finally
            ' Covers the case where the recordset Open failed while the connection was still open.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try

        ' Returns the full document, from html to /html, ready to print or display.
        Return strHtml

    End Function

    ''' <summary>
    ''' Returns only table rows for the single entry idName, with no html, body or table wrapper.
    ''' The caller must place the result inside a table with three columns.
    ''' </summary>
    Public Function ScheduleEHistory(ByVal idName As String) As String

        Dim n As Integer
        Dim strHtml As String = ""
        Dim rsTempList As Recordset = New Recordset

        Dim strSQL As String


        ' Reset once, since this builds a single entry whose replaceNote calls share one count.
        notecnt = 0


        Try
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            ' CLng puts a whole number into the SQL: "12" becomes 12 and "12.6" rounds to 13. Text
            ' that is not numeric throws before any query runs, and the Catch rethrows it.
            strSQL = "select * from Schedule where ID=" & CLng(idName) & " and scheduleType='E'"
            cn.Open()

            rsTempList.CursorLocation = CursorLocationEnum.adUseClient
            rsTempList.CursorType = CursorTypeEnum.adOpenDynamic
            rsTempList.LockType = LockTypeEnum.adLockOptimistic
            ' Open the Recordset
            rsTempList.Open(strSQL, cn)

            ' Disconnect the Recordset
            rsTempList.ActiveConnection = Nothing
            cn.Close()

            ' The heading row spans all three columns of the caller's table.
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td colspan=3><b><u> SCHEDULE - 'E' </u> </b></td>"
            strHtml = strHtml & " </tr>"
            strHtml = strHtml & "  "
            If Not Len(Trim(rsTempList.Fields("ScheduleID").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Schedule Entry No</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("ScheduleID").Value & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            If Not Len(Trim(rsTempList.Fields("Heading").Value & "")) = 0 Then
                strHtml = strHtml & " <tr class=highlight>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Commodity</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Heading").Value) & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            ' Description if any
            If Not Len(Trim(rsTempList.Fields("Description").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Description").Value) & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            If Not Len(Trim(rsTempList.Fields("RateOFSalesTAx").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Rate of Tax</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("RateOFSalesTAx").Value & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            If Not Len(Trim(rsTempList.Fields("RateOFPurchaseTAx").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Notification Rate</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("RateOFPurchaseTAx").Value & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            POO = ""
            If Not rsTempList.Fields("DateFrom").Value.ToString = "" Then
                POO = rsTempList.Fields("DateFrom").Value
            End If
            If rsTempList.Fields("TillDate").Value = False Then
                POO = POO & " - " & rsTempList.Fields("DateTo").Value
            ElseIf rsTempList.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If


            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
            strHtml = strHtml & " <td width='73%' valign='top'>" & POO & "</td>"
            strHtml = strHtml & " </tr>"


            If Not Len(Trim(rsTempList.Fields("Notification").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Notification").Value) & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            ' Show comments if any
            If Not Len(Trim(rsTempList.Fields("Comments").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & replaceNote(rsTempList.Fields("Comments").Value) & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            If Not Len(Trim(rsTempList.Fields("Popup").Value & "")) = 0 Then
                strHtml = strHtml & " <tr>"
                strHtml = strHtml & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strHtml = strHtml & " <td width='2%' valign='top'><b>:</b></td>"
                strHtml = strHtml & " <td width='73%' valign='top'>" & rsTempList.Fields("Popup").Value & "</td>"
                strHtml = strHtml & " </tr>"
            End If

            ' A blank row separates this entry from whatever the caller adds next, instead of the
            ' page break the full listing uses.
            strHtml = strHtml & " <tr>"
            strHtml = strHtml & " <td >&nbsp;</td>"
            strHtml = strHtml & " </tr>"

            rsTempList.Close()
            rsTempList = Nothing


        Catch exp As System.Exception

            ' Rethrown unchanged; Finally closes the connection if it is still open.
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try

        ' If a field read throws, no fragment is returned and the caller gets the exception
        ' instead.
        Return strHtml

    End Function

End Module
