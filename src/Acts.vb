' Builds HTML pages from Acts records, writes them to the HTML folder beside the executable, and
' points an embedded WebBrowser at the file. ActsLoad and ActsNavigation both write ActsHome.html
' from makeHTMLActs, which renders one page of a paged list. ShowAct renders a single record with
' links to related records. ActsHistoryTemp and ActsHistory return printable markup as strings and
' write no files. Every query follows the same order: open cn, fill a client-side static
' recordset, clear its ActiveConnection, close cn, then read the rows offline, with Finally blocks
' closing cn if an error left it open.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.IO
Imports System.Text
Module Acts
    ''' <summary>
    ''' Shared query text, overwritten by makeHTMLActs, ShowAct and ActsHistory on each call. Its
    ''' value only matters between building a query and opening it, so nothing should rely on it
    ''' afterwards. ActsHistoryTemp declares its own local copy and leaves this one alone.
    ''' </summary>
    Dim strSQL As String
    Dim POO As String

    ''' <summary>
    ''' Chooses the list ordering in makeHTMLActs: False sorts by numeric PID, then gid and id; True
    ''' sorts by SubHeading. It is read on every call, so set it before regenerating the list for
    ''' the change to show.
    ''' </summary>
    Public ActsAlphabetical As Boolean

    ''' <summary>
    ''' Renders page 1 of the Acts list in list mode and shows it in frmhtml. Under Option Strict
    ''' Off the integer 1 is converted implicitly to the string parameter pg of makeHTMLActs.
    ''' </summary>
    Public Sub ActsLoad()
Try
    Dim ofile As Object
    Dim strPage As String = makeHTMLActs(1)
    ' A three-character startup path is a drive root such as C:\, which already ends in a
    ' backslash, so no separator is added there; any longer path gets one. The same test is
    ' repeated before every file path and Navigate call in this module, and both branches must
    ' name the same file.
    If Len(Application.StartupPath) = 3 Then
        ofile = New FileStream(Application.StartupPath & "HTML\ActsHome.html", FileMode.Create, FileAccess.Write)

    Else
        ofile = New FileStream(Application.StartupPath & "\HTML\ActsHome.html", FileMode.Create, FileAccess.Write)
    End If

    ' Encoding.Default writes the page with the system ANSI code page, one byte per character for
    ' the text taken from the database fields.
    Dim oSw As New StreamWriter(ofile, System.Text.Encoding.Default)
   
    oSw.Write(strPage)
    ' Closing the writer flushes the text and releases the file before the browser is asked to
    ' load it. Navigating while the stream is still open could show a partial page.
    oSw.Close()
    If Len(Application.StartupPath) = 3 Then
        frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ActsHome.html")
    Else
        frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ActsHome.html")
    End If


Catch ex As Exception

    Throw (ex)
Finally

End Try

    End Sub

    ''' <summary>
    ''' Returns a complete HTML page listing one page of Acts rows as a table of chapter, chapter
    ''' heading, section and section heading, with page navigation above and below the table. pg is
    ''' the 1-based page number as text. fromSearch picks the source and the file name used in page
    ''' links: 0 is the Acts list (ActsHome.html), 1 is rsActs (Searchlist.html), 2 is rsMegaSearch
    ''' (MegaList.html). Page size comes from glPageSize, where 0 puts every row on a single page.
    ''' Page links have the form filename?pg=N&amp;searchtype=..., so whatever handles those links
    ''' decides what is shown next.
    ''' </summary>
    Function makeHTMLActs(ByVal pg As String, Optional ByVal fromSearch As Integer = 0) As String
        Dim strHTML As String
        Dim rsTemp As Recordset
        Dim noofEntries As Long
        Dim pagesList As Integer
        Dim filename As String
        Dim cnter As Integer
        rsTemp = New Recordset
        Try
            
            If ActsAlphabetical = False Then
                ' The subquery keeps, for each numeric PID value, only the row with the highest id
                ' among non-individual rows, so each PID appears once in the list. val(PID) makes
                ' the grouping and the ordering numeric, so PID 10 sorts after 9 rather than
                ' before 2.
                strSQL = "SELECT id,ActID,Heading,SubHeading,Chapter,SubSection From Acts WHERE id in ( select max(id) from Acts  where individual=false group by val(PID) ) and individual=false order by val(pid),gid,id"
            Else
                ' Same one-row-per-PID selection as above, sorted alphabetically by the section
                ' heading instead of by PID.
                strSQL = "SELECT id,ActID,Heading,SubHeading,Chapter,SubSection From Acts WHERE id in ( select max(id) from Acts  where individual=false group by val(PID) ) and individual=false order by SubHeading"
            End If
           
            cn.open()
            ' A client-side static cursor fetches all rows at once and supports RecordCount,
            ' PageSize, PageCount and AbsolutePage, which the paging below needs. Clearing
            ' ActiveConnection detaches the recordset, so cn can be closed while the rows stay
            ' readable.
            rsTemp.CursorLocation = CursorLocationEnum.adUseClient
            rsTemp.CursorType = CursorTypeEnum.adOpenStatic
            rsTemp.LockType = LockTypeEnum.adLockBatchOptimistic
            rsTemp.Open(strSQL, cn)
            rsTemp.ActiveConnection = Nothing
            cn.close()
            ' The Acts query above runs in every mode. In the search modes its result is replaced
            ' here by rsActs or rsMegaSearch, so paging, counts and rows below all come from that
            ' recordset, and the link file name switches to the search page.
            If fromSearch = 1 Then
                rsTemp = rsActs
                ' Mode 1 adds no html or head markup; its output begins directly with the heading
                ' table. strHTML starts unassigned here, and concatenation treats that as an empty
                ' string.
                filename = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rsTemp = rsMegaSearch
                filename = "MegaList.html"
                ' Modes 2 and 0 emit the same head, differing only in the title: the overlib popup
                ' div and script, the ss.css stylesheet and the charset meta tags.
                strHTML = strHTML & " <html> "
                strHTML = strHTML & " <Head>"
                strHTML = strHTML & " <title> Mega Search List </title>"
                strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHTML = strHTML & " </Head>"
                strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            ElseIf fromSearch = 0 Then
                filename = "ActsHome.html"
                strHTML = ""
                strHTML = strHTML & " <html> "
                strHTML = strHTML & " <Head>"
                strHTML = strHTML & " <title> Acts List </title>"
                strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHTML = strHTML & " </Head>"
                strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If
            ' With no page size set, the whole recordset becomes one page and pg is forced to 1.
            ' The pagination bars are then left out and a total count is shown instead.
            If glPageSize <> 0 Then
                rsTemp.PageSize = glPageSize
            Else
                rsTemp.PageSize = rsTemp.RecordCount
                pg = 1
            End If
            ' Moves the cursor to the first record of page pg; the row loop below reads forward
            ' from this position.
            rsTemp.AbsolutePage = pg
            ' Only the last page can be short. Example: 45 records at 20 per page give 3 pages;
            ' for pg 3 AbsolutePage puts the cursor on record 41, so 45 - 41 + 1 = 5 rows. Earlier
            ' pages show the full glPageSize. With glPageSize 0 the single page gives RecordCount
            ' - 1 + 1, every record.
            If pg = rsTemp.PageCount Then
                noofEntries = rsTemp.RecordCount - rsTemp.AbsolutePosition + 1
            Else
                noofEntries = glPageSize
            End If
            strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTML = strHTML & " <tr>"
            ' Page 1 carries the full title with its amendment note; later pages show a shorter
            ' title prefixed with Continued...
            If pg = 1 Then
                strHTML = strHTML & " <td class=ListHeading>"
                strHTML = strHTML & "<font class=bigfont class=bigfont><b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b></font>"
                strHTML = strHTML & " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
                strHTML = strHTML & " and Amendment ) Act, 2005.</font>"
                strHTML = strHTML & " </td>"
            Else
                strHTML = strHTML & " <td class=ListHeading>"
                strHTML = strHTML & " Continued... "
                strHTML = strHTML & " <br>"
                strHTML = strHTML & " <b><font class=bigfont> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</font></b></td>"
            End If
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            strHTML = strHTML & " <img src='transparent.gif' width='1' height='5'><table border=1 bordercolor='#FF6633' style='border-collapse:collapse' width='100%' cellspacing='0' cellpadding='0' >"
            ' The top bar appears only when paging is on; otherwise the else branch prints just
            ' the total number of entries.
            If glPageSize <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=listnos>"
                ' The visible range is derived from pg and glPageSize: for page 3 of 45 records at
                ' 20 per page this shows (3-1)*20+1 = 41 to (3-1)*20+5 = 45, of 45.
                strHTML = strHTML & " | Page <b>" & pg & "</b> of <b>" & rsTemp.PageCount & "</b>|Showing records <b> " & ((pg - 1) * glPageSize) + 1 & " - " & ((pg - 1) * glPageSize) + noofEntries & "</b></font> of <b>" & rsTemp.RecordCount & "  </b>|<br>"
                If glPageSize <> 0 Then
                    ' Prev is a link only when an earlier page exists; on page 1 it is plain text
                    ' with the same arrow image. Next follows the same rule on the last page.
                    If pg > 1 Then
                        strHTML = strHTML & " <a class=pgnolnk href=" & filename & "?pg=" & pg - 1 & "&searchtype=Acts><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        strHTML = strHTML & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    ' Lists every page number; the current page is plain bold text and each other
                    ' page is a link to filename with that page number.
                    For cnter = 1 To rsTemp.PageCount
                        If cnter <> pg Then
                            strHTML = strHTML & " <b><a class=pgnolnk href=" & filename & "?pg=" & cnter & "&searchtype=Acts>" & cnter & "</a></b>"
                        Else
                            strHTML = strHTML & " <b>" & cnter & "</b>"
                        End If
                    Next
                    If pg < rsTemp.PageCount Then
                        strHTML = strHTML & " | <a class=pgnolnk href=" & filename & "?pg=" & pg + 1 & "&searchtype=acts>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        strHTML = strHTML & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                End If
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
            Else
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=listnos>"
                strHTML = strHTML & " Total Entries  " & rsTemp.RecordCount
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
            End If

            strHTML = strHTML & " </table>"
            strHTML = strHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"

            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td>"
            strHTML = strHTML & " <table   width='100%' cellspacing='2' cellpadding='2'>"
            strHTML = strHTML & " <tr class=listheading>"
            strHTML = strHTML & " <td class=center width='5%'><b>Chapter</b></td>"
            strHTML = strHTML & " <td class=left width='30%'><b>Chapter Heading</b></td>"
            strHTML = strHTML & " <td width='10%' class=center><b>Section </b></td>"
            strHTML = strHTML & " <td class=left width='55%'><b>Section Heading</b></td>"
            strHTML = strHTML & " </tr>"
            ' cnter was used by the page-number loop above, so it is reset to 0 here. It then
            ' toggles on each row, giving altlight, altdark, altlight and so on, starting with
            ' altlight on every page.
            cnter = 0
            ' Reads exactly noofEntries rows from the position set by AbsolutePage, advancing with
            ' MoveNext, so the loop stops at the end of the current page rather than at the end of
            ' the recordset.
            For inlp As Long = 0 To noofEntries - 1
                If cnter = 0 Then
                    strHTML = strHTML & " <tr class=altlight>"
                    cnter = 1
                Else
                    strHTML = strHTML & " <tr class=altdark>"
                    cnter = 0
                End If
                strHTML = strHTML & " <td class=center width='5%' align=center valign=top><i>" & rsTemp.Fields("Chapter").Value & "</i></td>"
                strHTML = strHTML & " <td class=left width='30%' valign=top>" & rsTemp.Fields("Heading").Value & "</td>"
                ' The section column joins ActID and SubSection with no separator, so 5 and A show
                ' as 5A.
                strHTML = strHTML & " <td width='10%' valign=top class=center>" & rsTemp.Fields("ActID").Value & rsTemp.Fields("SubSection").Value & "</td>"
                ' The section heading links to Acts.html?id= with the record ID, the same link
                ' form that ShowAct writes for related records.
                strHTML = strHTML & " <td class=left width='55%' valign=top><a class=pgnolnk href=Acts.html?id=" & rsTemp.Fields("ID").Value & ">" & rsTemp.Fields("SubHeading").Value & "</a></td>"
                strHTML = strHTML & " </tr>"
                rsTemp.MoveNext()
            Next

            strHTML = strHTML & " </table>"
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"

            strHTML = strHTML & " </table>"
            strHTML = strHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=listnos>"
            ' The bottom bar repeats the Prev, page number and Next links of the top bar, using
            ' its own loop variable pagesList. Without paging it holds only a non-breaking space
            ' so the cell is not empty.
            If glPageSize <> 0 Then
                If pg > 1 Then
                    strHTML = strHTML & " <a class=pgnolnk href=" & filename & "?pg=" & pg - 1 & "&searchtype=Acts><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    strHTML = strHTML & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                For pagesList = 1 To rsTemp.PageCount
                    If pagesList <> pg Then
                        strHTML = strHTML & " <b><a class=pgnolnk href=" & filename & "?pg=" & pagesList & "&searchtype=Acts>" & pagesList & "</a></b></font>"
                    Else
                        strHTML = strHTML & " <b>" & pagesList & "</b></font>"
                    End If
                Next
                If pg < rsTemp.PageCount Then
                    strHTML = strHTML & " | <a class=pgnolnk href=" & filename & "?pg=" & pg + 1 & "&searchtype=acts>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    strHTML = strHTML & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            Else
                strHTML = strHTML & "&nbsp;"
            End If
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"

            strHTML = strHTML & " </body>"
            strHTML = strHTML & " </html>"
            makeHTMLActs = strHTML
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes cn if an error occurred after it was opened and before the normal close
            ' following the query; the exception still reaches the caller.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try
    End Function
    ''' <summary>
    ''' Regenerates ActsHome.html in list mode for the page given by idname and shows it in frmhtml.
    ''' idname is passed to makeHTMLActs as the page number. Apart from WriteLine adding a trailing
    ''' line break, the file matches what ActsLoad writes.
    ''' </summary>
    Public Sub ActsNavigation(ByVal idname As String)

        Try
            Dim ofile As Object
            Dim strPage As String = makeHTMLActs(idname)
            If Len(Application.StartupPath) = 3 Then
                ofile = New FileStream(Application.StartupPath & "HTML\ActsHome.html", FileMode.Create, FileAccess.Write)

            Else
                ofile = New FileStream(Application.StartupPath & "\HTML\ActsHome.html", FileMode.Create, FileAccess.Write)
            End If

            Dim oSw As New StreamWriter(ofile, System.Text.Encoding.Default)

            oSw.WriteLine(strPage)
            oSw.Close()
            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\ActsHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\ActsHome.html")
            End If


        Catch ex As Exception

            Throw (ex)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Writes a detail page for the Acts record whose ID is idName and navigates to it.
    ''' fromExplorer picks the browser: frmExplorer when True, otherwise frmhtml, which also gets a
    ''' link back to ActsHome.html. When no record has that ID, no file is written and frmhtml goes
    ''' back one page.
    ''' </summary>
    Public Sub ShowAct(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim rsAmnds As New Recordset()
        Dim rsDetails As New Recordset()
        Dim inlp As Long
        Dim sectionName As String
        Dim filename As String
        Dim amndSQL As String
        Dim strHTML, tempch As String
        Dim ofile As FileStream
        Try
            ' The file name embeds the ID, so each record has its own file and a later call for
            ' the same ID overwrites it; ID 42 gives html\42Acts.html.
            If Len(Application.StartupPath) = 3 Then
                filename = Application.StartupPath & "html\" & idName & "Acts.html"
            Else
                filename = Application.StartupPath & "\html\" & idName & "Acts.html"
            End If
            ' idName is a Long, so the concatenated WHERE clause always holds a plain number.
            strSQL = "select * from Acts where ID=" & idName
            cn.Open()
            rsDetails.CursorLocation = CursorLocationEnum.adUseClient
            rsDetails.CursorType = CursorTypeEnum.adOpenStatic
            rsDetails.LockType = LockTypeEnum.adLockBatchOptimistic
            rsDetails.Open(strSQL, cn)
            rsDetails.ActiveConnection = Nothing
            cn.close()
            If rsDetails.RecordCount > 0 Then
                strHTML = " <html>"
                strHTML = strHTML & " <Head>"
                ' The window title combines ActID and Heading of the record.
                strHTML = strHTML & " <title> " & rsDetails.Fields("ActID").Value & " " & rsDetails.Fields("Heading").Value & "</title>"

                strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHTML = strHTML & " </Head>"
                strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
                ' The overlib div and script are placed in the body here, while makeHTMLActs puts
                ' them in the head.
                strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"

                strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td align='center' class=listheading>"
                strHTML = strHTML & " <b>The Maharashtra Value Added Tax (Levy and Amendement) Act 2005. <font class=smallfont>(w.e.f 01/04/2005) </font>"
                strHTML = strHTML & " </b>"
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
                strHTML = strHTML & " </table><img src='transparent.gif' width='1' height='10'>"

                strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' class=midtable>"
                ' Each detail row appears only when its field has text after trimming. Appending
                ' an empty string lets a Null field reach Trim as an empty string, so Null and
                ' blank fields are both skipped.
                If Len(Trim(rsDetails.Fields("Chapter").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td class=left width='25%' valign='top'><b>Chapter No</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsDetails.Fields("Chapter").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsDetails.Fields("Heading").Value & "")) <> 0 Then
                    ' Asterisks in the chapter heading are wrapped in red font markup, so Levy*
                    ' becomes Levy followed by a red asterisk. Rules, Acts, Circulars, Schedules
                    ' and Notifications below get the same treatment with a bold red asterisk;
                    ' Description and Comments are inserted as stored.
                    If InStr(1, rsDetails.Fields("Heading").Value, "*") Then
                        tempch = Replace(rsDetails.Fields("Heading").Value, "*", "<font color=red>*</font>")
                    Else
                        tempch = rsDetails.Fields("Heading").Value
                    End If
                    ' In this detail view the chapter heading row carries the highlight class; the
                    ' two history functions highlight the section number row instead.
                    strHTML = strHTML & " <tr class=highlight>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Chapter Heading</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='69%' valign='top'><b>" & tempch & "</b></td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsDetails.Fields("ActID").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr >"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Section No</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    ' The section number is ActID followed directly by SubSection, as in the list
                    ' page.
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsDetails.Fields("ActID").Value & rsDetails.Fields("SubSection").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                If Len(Trim(rsDetails.Fields("SubHeading").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr >"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Section Heading</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsDetails.Fields("SubHeading").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                If Len(Trim(rsDetails.Fields("Description").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Description</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsDetails.Fields("Description").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsDetails.Fields("Rules").Value & "")) <> 0 Then
                    tempch = ""
                    If InStr(1, rsDetails.Fields("Rules").Value, "*") Then
                        tempch = Replace(rsDetails.Fields("Rules").Value, "*", "<font color=red><b>*</b></font>")
                    Else
                        tempch = rsDetails.Fields("Rules").Value
                    End If

                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Reference Rule</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & tempch & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsDetails.Fields("Acts").Value & "")) <> 0 Then
                    tempch = ""
                    If InStr(1, rsDetails.Fields("Acts").Value, "*") Then
                        tempch = Replace(rsDetails.Fields("Acts").Value, "*", "<font color=red><b>*</b></font>")
                    Else
                        tempch = rsDetails.Fields("Acts").Value
                    End If

                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Reference Act</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & tempch & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                ' Circulars come before Schedules and Notifications here; the history functions
                ' put Notifications before Circulars.
                If Len(Trim(rsDetails.Fields("Circulars").Value & "")) <> 0 Then
                    tempch = ""
                    If InStr(1, rsDetails.Fields("Circulars").Value, "*") Then
                        tempch = Replace(rsDetails.Fields("Circulars").Value, "*", "<font color=red><b>*</b></font>")
                    Else
                        tempch = rsDetails.Fields("Circulars").Value
                    End If
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Reference Circulars</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & tempch & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsDetails.Fields("Schedules").Value & "")) <> 0 Then
                    tempch = ""
                    If InStr(1, rsDetails.Fields("Schedules").Value, "*") Then
                        tempch = Replace(rsDetails.Fields("Schedules").Value, "*", "<font color=red><b>*</b></font>")
                    Else
                        tempch = rsDetails.Fields("Schedules").Value
                    End If

                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Reference Schedules</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & tempch & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                If Len(Trim(rsDetails.Fields("Notifications").Value & "")) <> 0 Then
                    tempch = ""
                    If InStr(1, rsDetails.Fields("Notifications").Value, "*") Then
                        tempch = Replace(rsDetails.Fields("Notifications").Value, "*", "<font color=red><b>*</b></font>")
                    Else
                        tempch = rsDetails.Fields("Notifications").Value
                    End If
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Reference Notifications</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & tempch & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsDetails.Fields("Comments").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left class=left valign='top'><b>Comments</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsDetails.Fields("Comments").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                strHTML = strHTML & " </table>"
                strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
                ' Related records depend on the Individual flag. A non-individual record lists the
                ' other non-individual records sharing its PID under Other Details; an individual
                ' record lists the non-individual record whose ID equals its ParentID under See
                ' Detail Section. Both queries exclude the record itself and sort by gid then id.
                If rsDetails.Fields("Individual").Value = False Then
                    amndSQL = "select id, Actid + ' - ' + heading  as Amendements from Acts where PID= " & rsDetails.Fields("PID").Value & " and id <> " & rsDetails.Fields("ID").Value & " and individual=false order by gid,id"
                    sectionName = "Other Details"
                Else
                    amndSQL = "select id, Actid + ' - ' + heading  as Amendements from Acts where iD= " & rsDetails.Fields("ParentID").Value & " and id <> " & rsDetails.Fields("ID").Value & " and individual=false order by gid,id"
                    sectionName = "See Detail Section"
                End If

                ' Same detach pattern as the first query: cn is open only while the related rows
                ' are fetched.
                cn.open()
                rsAmnds.CursorLocation = CursorLocationEnum.adUseClient
                rsAmnds.CursorType = CursorTypeEnum.adOpenStatic
                rsAmnds.LockType = LockTypeEnum.adLockBatchOptimistic
                rsAmnds.Open(amndSQL, cn)
                rsAmnds.ActiveConnection = Nothing
                cn.close()
                ' The related-records table heading and first spacer row are written only when at
                ' least one related record was found.
                If rsAmnds.RecordCount > 0 Then
                    strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & sectionName & "</font>"
                    strHTML = strHTML & "</b></td>"
                    strHTML = strHTML & " </tr>"
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
                    strHTML = strHTML & " </tr>"
                End If
                ' Each related record becomes a bulleted link to Acts.html?id= with its ID,
                ' labelled with the computed Amendements column, ActID and heading joined by a
                ' spaced dash.
                For inlp = 0 To rsAmnds.RecordCount - 1
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & "<td>"
                    strHTML = strHTML & "<p style='padding-left: 10'>"
                    strHTML = strHTML & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                    strHTML = strHTML & "<a href=Acts.html?id=" & rsAmnds.Fields("ID").Value & ">" & rsAmnds.Fields("Amendements").Value & "</a></p>"
                    strHTML = strHTML & "</td>"
                    rsAmnds.MoveNext()
                    strHTML = strHTML & " </tr>"
                Next
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
                strHTML = strHTML & " </tr>"
                strHTML = strHTML & " </table>"
                strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"


                ' The link back to the list is added only for frmhtml, which is where
                ' ActsHome.html is shown; pages opened for the explorer view get none.
                If fromExplorer = False Then
                    strHTML = strHTML & " <table width=100% class=listnos>"
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td class=center>"
                    strHTML = strHTML & " <a href='ActsHome.html'>Show Acts List</a>"
                    strHTML = strHTML & " </td>"
                    strHTML = strHTML & " </tr>"
                    strHTML = strHTML & " </table>"
                End If
                ' FileMode.Create replaces any earlier page for this ID. The writer is closed and
                ' both recordsets released before navigating, so the browser reads the finished
                ' file.
                ofile = New FileStream(filename, FileMode.Create, FileAccess.Write)
                Dim oSw As New StreamWriter(ofile, System.Text.Encoding.Default)
                oSw.WriteLine(strHTML)
                oSw.Close()
                rsDetails.Close()
                rsDetails = Nothing
                rsAmnds.Close()
                rsAmnds = Nothing

                If fromExplorer = False Then
                    If Len(Application.StartupPath) = 3 Then

                        frmhtml.WebBrowser.Navigate(Application.StartupPath & "html\" & idName & "Acts.html")
                    Else
                        frmhtml.WebBrowser.Navigate(Application.StartupPath & "\html\" & idName & "Acts.html")

                    End If
                Else
                    ' From the explorer the page opens in frmExplorer; frmhtml is left unchanged.
                    If Len(Application.StartupPath) = 3 Then

                        frmExplorer.WebBrowser.Navigate(Application.StartupPath & "html\" & idName & "Acts.html")
                    Else
                        frmExplorer.WebBrowser.Navigate(Application.StartupPath & "\html\" & idName & "Acts.html")

                    End If
                End If
            Else
                ' No record matched: nothing is written and frmhtml returns to its previous page,
                ' whichever browser the caller asked for.
                frmhtml.WebBrowser.GoBack()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Closes cn if an error was thrown while it was open, for either of the two queries.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try


    End Sub


    ''' <summary>
    ''' Returns one printable HTML document holding every non-individual Acts record in numeric PID,
    ''' gid, id order, each as a block of label and value rows followed by a page break. Nothing is
    ''' written to disk; the caller decides where the string goes. Styles are inlined in the head
    ''' rather than taken from ss.css.
    ''' </summary>
    Public Function ActsHistoryTemp() As String
        Dim strHTML As String
        Dim inlp As Integer
        Dim rsTemp As Recordset

        ' This local strSQL shadows the module-level variable, so calling this function leaves the
        ' shared query text unchanged.
        Dim strSQL As String
        strHTML = ""
        rsTemp = New Recordset
        strSQL = "select * FROM Acts where individual=false order by val(pid),gid,id"

        Try
            ' ADO raises an error when Open is called on a connection that is already open, so cn
            ' is closed first if an earlier caller left it open.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            cn.Open()
            rsTemp.CursorLocation = CursorLocationEnum.adUseClient
            rsTemp.CursorType = CursorTypeEnum.adOpenStatic
            rsTemp.LockType = LockTypeEnum.adLockBatchOptimistic
            rsTemp.Open(strSQL, cn)
            rsTemp.ActiveConnection = Nothing
            cn.Close()


            strHTML = strHTML & "<html>"
            strHTML = strHTML & "<Head>"
            strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strHTML = strHTML & "<style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTML = strHTML & "</Head>"
            strHTML = strHTML & " <body >"
            strHTML = strHTML & "<table width='100%' border='0' cellspacing='0'>"

            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td colspan=3><b><u> Acts</u> </b></td>"
            strHTML = strHTML & " </tr>"
            For inlp = 0 To rsTemp.RecordCount - 1
                ' notecnt is reset for each record, before any replaceNote call on that record's
                ' fields.
                notecnt = 0

                ' Rows follow a fixed order and appear only for non-blank fields. Heading,
                ' SubHeading and the remaining text fields pass through replaceNote; Chapter, the
                ' section number and Popup are inserted as stored.
                If Len(Trim(rsTemp.Fields("Chapter").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Chapter No</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Chapter").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                If Len(Trim(rsTemp.Fields("Heading").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Chapter Heading</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Heading").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                ' The section number row carries the highlight class so each record's section
                ' stands out in print.
                If Len(Trim(rsTemp.Fields("ActID").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr class=highlight>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Section No</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("ActID").Value & rsTemp.Fields("SubSection").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                If Len(Trim(rsTemp.Fields("SubHeading").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Section Heading</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("SubHeading").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                If Len(Trim(rsTemp.Fields("Description").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Description").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsTemp.Fields("Rules").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Rule</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Rules").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsTemp.Fields("Acts").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Acts</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Acts").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsTemp.Fields("Notifications").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Notifications</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Notifications").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsTemp.Fields("Circulars").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Circulars</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Circulars").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsTemp.Fields("Schedules").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Schedules</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Schedules").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                If Len(Trim(rsTemp.Fields("Comments").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Comments").Value) & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
                ' Popup text is shown under the label Note exactly as stored, without replaceNote.
                If Len(Trim(rsTemp.Fields("Popup").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Popup").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If

                strHTML = strHTML & " <tr>"
                ' The page-break-before paragraph makes each following record start on a new
                ' printed page.
                strHTML = strHTML & " <td ><br><br><p style='page-break-before: always'></p></td>"
                strHTML = strHTML & " </tr>"
                ' Advances to the next record; the loop runs RecordCount times, so every fetched
                ' row is rendered once.
                rsTemp.MoveNext()
            Next
            strHTML = strHTML & " </table>"
            strHTML = strHTML & "</body>"
            strHTML = strHTML & "</html>"
            ActsHistoryTemp = strHTML
            ' The recordset is closed only after the result has been assigned, so the returned
            ' string is complete.
            rsTemp.Close()
            rsTemp = Nothing
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace.
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the label and value rows for one Acts record as bare tr markup, with no html, body
    ''' or table tags, so the caller must place the result inside a table. Rows and fields match
    ''' ActsHistoryTemp, but it ends with a blank spacer row instead of a page break.
    ''' </summary>
    Function ActsHistory(ByVal idName As String) As String
        Dim strHTML As String
        Dim rsTemp As Recordset


        strHTML = ""
        rsTemp = New Recordset
        ' notecnt is reset once, since only one record is rendered.
        notecnt = 0
        Try
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            ' Val reads the leading number of idName and CLng rounds it to an integer, so 12abc
            ' queries ID 12, 12.7 queries ID 13, and text with no leading digits queries ID 0.
            strSQL = "select * FROM Acts where ID=" & CLng(Val(idName))

            cn.Open()
            rsTemp.CursorLocation = CursorLocationEnum.adUseClient
            rsTemp.CursorType = CursorTypeEnum.adOpenStatic
            rsTemp.LockType = LockTypeEnum.adLockBatchOptimistic
            rsTemp.Open(strSQL, cn)
            rsTemp.ActiveConnection = Nothing
            cn.Close()

            ' The title row spans three columns to match the label, colon and value cells of every
            ' row below.
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td colspan=3><b><u> Acts</u> </b></td>"
            strHTML = strHTML & " </tr>"
            If Len(Trim(rsTemp.Fields("Chapter").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Chapter No</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Chapter").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            If Len(Trim(rsTemp.Fields("Heading").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Chapter Heading</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Heading").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            ' As in ActsHistoryTemp, the section number is ActID directly followed by SubSection
            ' and sits in a highlighted row.
            If Len(Trim(rsTemp.Fields("ActID").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr class=highlight>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Section No</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("ActID").Value & rsTemp.Fields("SubSection").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            If Len(Trim(rsTemp.Fields("SubHeading").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Section Heading</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("SubHeading").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            If Len(Trim(rsTemp.Fields("Description").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Description").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Rules").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Rule</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Rules").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Acts").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Acts</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Acts").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Notifications").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Notifications</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Notifications").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Circulars").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Circulars</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Circulars").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Schedules").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Reference Schedules</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Schedules").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Comments").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & replaceNote(rsTemp.Fields("Comments").Value) & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            ' The Popup field is shown under Note without replaceNote, as in ActsHistoryTemp.
            If Len(Trim(rsTemp.Fields("Popup").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Popup").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            ' A blank row separates this record from whatever the caller appends next.
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td >&nbsp;</td>"
            strHTML = strHTML & " </tr>"

            ' The string is assigned before the recordset is closed; the caller supplies the
            ' enclosing table.
            ActsHistory = strHTML
            rsTemp.Close()
            rsTemp = Nothing
        Catch ex As Exception
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Function



End Module
