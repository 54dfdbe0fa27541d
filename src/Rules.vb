' Renders records of the Rules table as HTML through ADODB, writing pages under the application's
' HTML folder and pointing a browser control at them. makeHTMLRules builds one page of a paged
' list, which RulesLoad and RulesNavigation save as RulesHome.html before navigating to it.
' ShowRule saves a detail page for one record, named after its ID, with links to related records,
' while RulesHistoryTemp and RulesHistory return printable detail markup for every list record or
' for one record. Every query follows the same order: open cn, fill a client-side static
' recordset, detach it by clearing ActiveConnection, then close cn, so the rows stay readable
' while cn is closed. Module state is shared across calls: strSQL is overwritten by each query,
' and RulesAlphabetical picks the list's sort order.
Imports System.Data.OleDb
Imports ADODB
Imports System.IO
Imports System.Windows.Forms.Form
Imports System.Text
Module Rules
    ''' <summary>
    ''' Holds the last query text; makeHTMLRules, ShowRule and RulesHistory each overwrite it before
    ''' running, so its value only means something right after one of those assignments.
    ''' </summary>
    Dim strSQL As String
    Dim POO As String
    ''' <summary>
    ''' Writes the first page of the default rules list to RulesHome.html in the startup folder's
    ''' HTML directory and shows it in frmhtml's browser. The file is written and closed before
    ''' Navigate, so the browser reads the finished page.
    ''' </summary>
    Public Sub RulesLoad()
        Try

            Dim fs As Object
            ' Page 1 with fromSearch left at 0 gives the full home page, head markup included.
            Dim strPage As String = makeHTMLRules(1)
            ' Application.StartupPath ends in a backslash only at a drive root, where its length
            ' is 3, so the separator is left out there: "C:\" gives "C:\HTML\RulesHome.html",
            ' while "C:\App" gives "C:\App\HTML\RulesHome.html".
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates any earlier RulesHome.html, so each call replaces the
                ' page instead of appending to it.
                fs = New FileStream(Application.StartupPath & "HTML" & "\RulesHome.html", FileMode.Create, FileAccess.Write)
            Else
                fs = New FileStream(Application.StartupPath & "\HTML" & "\RulesHome.html", FileMode.Create, FileAccess.Write)
            End If

            ' Encoding.Default is the system ANSI code page. Closing the writer also flushes and
            ' closes the underlying FileStream, which has to happen before the browser opens the
            ' file.
            Dim sw2 As New StreamWriter(fs, System.Text.Encoding.Default)
            sw2.Write(strPage)
            sw2.Close()
            ' Same drive-root test as above, so the browser opens exactly the path just written.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML" & "\RulesHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML" & "\RulesHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns one page of the rules list as HTML. pg is a 1-based page number. fromSearch 0 lists
    ''' this module's query result under a "Rules List" head, 2 lists rsMegaSearch under a "Mega
    ''' Search List" head, and 1 lists rsRules with no html or head markup prepended. The query runs
    ''' in every mode, and modes 1 and 2 then replace its result. Pager links point back at the file
    ''' named by fnameatt with ?pg=, so each page is requested by number.
    ''' </summary>
    Public Function makeHTMLRules(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        ' x is the number of rows on the requested page and y the loop counter over them; i and
        ' brk index the top and bottom pager links.
        Dim i, brk As Integer
        Dim x, y As Long
        Dim rsTmp As Recordset
        Dim s, fnameatt As String
        Dim color As Integer
        rsTmp = New ADODB.Recordset
        ' Picks one entry per pid group among non-individual rows. When a group's gid is nonzero,
        ' it takes the row or rows whose gid equals the group's highest gid; when the group's gids
        ' sum to 0, it takes the row with the highest id. For example, pid 5 with (id 10, gid 0),
        ' (id 11, gid 2), (id 12, gid 1) yields id 11, and pid 6 with (id 20, gid 0), (id 21, gid
        ' 0) yields id 21. val sorts pid as a number, so "10" follows "9".
        If RulesAlphabetical = False Then
            strSQL = "SELECT id,RuleID,SubSection,Heading,Chapter,SubHEading " & _
                        "From Rules m WHERE individual=false and " & _
                        "(((m.ID) In " & _
                        "(select id from Rules a " & _
                        " where individual=false and gid = " & _
                        "(select max(gid) from Rules b where individual=false and a.pid=b.pid  ) " & _
                        " and a.pid=m.pid and  gid<>0) Or " & _
                        "(m.ID) In " & _
                        "(select max(id ) from Rules sub  where individual=false and sub.pid=m.pid  having sum(gid)=0 ))) " & _
                        "order by val(pid),gid,id"
        Else
            ' Same row selection as above, sorted alphabetically by subheading when
            ' RulesAlphabetical is True.
            strSQL = "SELECT id,RuleID,SubSection,Heading,Chapter,SubHEading " & _
                        "From Rules m WHERE individual=false and " & _
                        "(((m.ID) In " & _
                        "(select id from Rules a " & _
                        " where individual=false and gid = " & _
                        "(select max(gid) from Rules b where individual=false and a.pid=b.pid  ) " & _
                        " and a.pid=m.pid and  gid<>0) Or " & _
                        "(m.ID) In " & _
                        "(select max(id ) from Rules sub  where individual=false and sub.pid=m.pid  having sum(gid)=0 ))) " & _
                        "order by subheading"
        End If


        ' cn is opened only for the duration of the query and closed in Finally even when Open
        ' fails.
        cn.Open()
        Try
        ' A client-side static cursor makes RecordCount, PageSize, PageCount and AbsolutePage
        ' usable below; a forward-only cursor would report RecordCount as -1 and break the paging
        ' arithmetic.
        rsTmp.CursorLocation = CursorLocationEnum.adUseClient
        rsTmp.CursorType = CursorTypeEnum.adOpenStatic
        rsTmp.LockType = LockTypeEnum.adLockBatchOptimistic
        rsTmp.Open(strSQL, cn)
        ' Clearing ActiveConnection detaches the recordset, so its rows remain readable after cn
        ' is closed in Finally.
        rsTmp.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try


        ' In mode 1, s is still Nothing, which VB concatenation treats as an empty string, so the
        ' output starts directly with the title table.
        If fromSearch = 1 Then
            ' rsRules is used as it stands, and setting AbsolutePage below moves that shared
            ' recordset's cursor.
            rsTmp = rsRules
            fnameatt = "Searchlist.html"
        ElseIf fromSearch = 2 Then
            fnameatt = "MegaList.html"
            rsTmp = rsMegaSearch

            ' Mode 2 emits the same head as mode 0 apart from the title, including the overlib.js
            ' script and its overDiv element.
            s = s & " <html> "
            s = s & " <Head>"
            s = s & " <title> Mega Search List </title>"
            s = s + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            s = s & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            s = s & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            s = s & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            s = s & " </Head>"
            s = s & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

        ElseIf fromSearch = 0 Then
            fnameatt = "rulesHome.html"
            s = ""
            s = s & " <html> "
            s = s & " <Head>"
            s = s & " <title> Rules List </title>"
            s = s + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            s = s & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            s = s & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            s = s & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            s = s & " </Head>"
            s = s & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

        End If

        ' glPageSize 0 means no paging: the whole result becomes one page, and pg is forced to 1
        ' whatever the caller passed.
        If glPageSize <> 0 Then
            rsTmp.PageSize = glPageSize
        Else
            rsTmp.PageSize = rsTmp.RecordCount
            pg = 1
        End If

        ' Setting AbsolutePage moves the cursor to the first record of page pg, which is where the
        ' row loop starts reading.
        rsTmp.AbsolutePage = pg

        ' x counts the rows on this page. On the last page it is what remains: with 45 records and
        ' glPageSize 20, page 3 starts at AbsolutePosition 41, so x = 45 - 41 + 1 = 5. Earlier
        ' pages hold a full glPageSize. When glPageSize is 0 there is only one page, so this
        ' branch gives x = RecordCount.
        If pg = rsTmp.PageCount Then
            x = rsTmp.RecordCount - rsTmp.AbsolutePosition + 1
        Else
            x = glPageSize
        End If

        s = s & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        s = s & " <tr>"
        ' Only page 1 carries the full title with the amendment note; later pages are headed
        ' "Continued..." instead.
        If pg = 1 Then
            s = s & " <td class=listheading align='center'>"
            s = s & "<font class=bigfont><b> The Maharashtra Value Added Tax, Rules 2005.</b></font>"
            s = s & " <br><font class=smallfont>(As amended up to 31/03/2005)"

            s = s & " </font>"
            s = s & " </td>"
        Else
            s = s & " <td class=listheading align='center'>"
            s = s & " Continued... "
            s = s & " <br>"
            s = s & " <b><font class=bigfont> The Maharashtra Value Added Tax, Rules 2005.</font></b>"
        End If
        s = s & " </tr>"
        s = s & " </table>"
        s = s & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
        If glPageSize <> 0 Then
            s = s & " <tr>"
            s = s & " <td class=listnos>"
            ' Shows the 1-based record range of this page. Page 3 of 45 records at 20 per page
            ' reads "41 - 45 of 45", from (3-1)*20+1 and (3-1)*20+5.
            s = s & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rsTmp.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + x & "</b></font> of <font class=smallfont><b>" & rsTmp.RecordCount & "  </b></font>|<br>"

            If glPageSize <> 0 Then
                ' Prev is a link only past page 1; on page 1 it is plain text. Links carry the
                ' page number and searchtype=Rules to the file named in fnameatt.
                If pg > 1 Then
                    s = s & " <a class=pgnolnk href=" & fnameatt & "?pg=" & pg - 1 & "&searchtype=Rules><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    s = s & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                ' Lists every page number and links all but the current one, which is shown bold
                ' without a link.
                For i = 1 To rsTmp.PageCount
                    If i <> pg Then
                        s = s & " <font class=smallfont><b><a class=pgnolnk href=" & fnameatt & "?pg=" & i & "&searchtype=Rules>" & i & "</a></b></font>"
                    Else
                        s = s & " <font class=smallfont><b>" & i & "</b></font>"
                    End If
                Next
                ' Next links to pg+1 only while pages remain; on the last page it is plain text.
                If pg < rsTmp.PageCount Then
                    s = s & " | <a class=pgnolnk href=" & fnameatt & "?pg=" & pg + 1 & "&searchtype=Rules>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    s = s & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            End If

            s = s & " </td>"
            s = s & " </tr>"
        Else
            s = s & " <tr>"
            s = s & " <td class=listnos>"
            ' Without paging, the header shows only the total count instead of a pager.
            s = s & " Total Entries  " & rsTmp.RecordCount
            s = s & " </td>"
            s = s & " </tr>"
        End If
        s = s & " </table>"
        s = s & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
        s = s & " <tr>"
        s = s & " <td>"
        s = s & " <table width='100%' cellspacing='2' cellpadding='2'>"
        ' The list has three columns: chapter, rule number with sub-section, and heading, sized
        ' 5%, 10% and 85%.
        s = s & " <tr class=listheading>"
        s = s & " <td class=center width='5%'><b>Chapter</b></td>"
        s = s & " <td class=center valign=center width='10%' ><b>Rule </b></td>"
        s = s & " <td class=left width='85%'><b>Rule Heading</b></td>"
        s = s & " </tr>"
        ' color flips between 0 and 1 on each row, so rows alternate between the altLight and
        ' altDark classes, starting with altLight.
        color = 0
        ' Reads exactly x rows from the position set by AbsolutePage, advancing with MoveNext, so
        ' the loop stops at the end of the page even when more records follow.
        For y = 0 To x - 1

            If color = 0 Then
                s = s & " <tr class=altLight>"
                color = 1
            Else
                s = s & " <tr class=altDark>"
                color = 0
            End If

            s = s & " <td width='5%' class=center valign=top><i><font class=smallfont>" & rsTmp.Fields("Chapter").Value & "</font></i></td>"
            ' Rule number and sub-section are joined with no separator; for example, "5" and "A"
            ' give "5A".
            s = s & " <td class=center width='10%' valign=top >" & rsTmp.Fields("RuleID").Value & rsTmp.Fields("SubSection").Value & "</td>"
            ' Each heading links to Rules.html?id=<ID>, the same query-string form that ShowRule
            ' uses for related-record links.
            s = s & " <td class=left width='85%' valign=top><a class=pgnolnk href=Rules.html?id=" & rsTmp.Fields("ID").Value & ">" & rsTmp.Fields("SubHeading").Value & "</a></td>"

            s = s & " </tr>"
            rsTmp.MoveNext()
        Next
        s = s & " </table>"
        s = s & " </td>"
        s = s & " </tr>"
        s = s & " </table>"
        s = s & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
        s = s & " <tr>"
        s = s & " <td class=listnos>"

        ' The bottom pager repeats the top one, so long pages can be navigated from either end. It
        ' is replaced by a non-breaking space when paging is off.
        If glPageSize <> 0 Then
            If pg > 1 Then
                s = s & " <a class=pgnolnk href=" & fnameatt & "?pg=" & pg - 1 & "&searchtype=Rules><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
            Else
                s = s & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
            End If

            For brk = 1 To rsTmp.PageCount
                If brk <> pg Then
                    s = s & " <font class=smallfont><b><a class=pgnolnk href=" & fnameatt & "?pg=" & brk & "&searchtype=Rules>" & brk & "</a></b></font>"
                Else
                    s = s & " <font class=smallfont><b>" & brk & "</b></font>"
                End If
            Next
            If pg < rsTmp.PageCount Then
                s = s & " | <a class=pgnolnk href=" & fnameatt & "?pg=" & pg + 1 & "&searchtype=Rules>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
            Else
                s = s & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
            End If
        Else
            s = s & "&nbsp;"
        End If
        s = s & " </td>"
        s = s & " </tr>"
        s = s & " </body>"
        s = s & " </html>"
        Return s
    End Function
    ''' <summary>
    ''' Writes a detail page for the Rules row whose ID is idName to &lt;idName&gt;Rules.html in the
    ''' html folder and navigates to it. fromExplorer selects frmExplorer's browser instead of
    ''' frmhtml's and leaves out the link back to the list. When no row matches, nothing is written
    ''' and frmhtml's browser goes back one page.
    ''' </summary>
    Public Sub ShowRule(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim rsTmp As Recordset, rstmp2 As Recordset
        Dim strAttach, sectionName, strOtherSQL, strRem As String
        Dim brk As Long
        rstmp2 = New ADODB.Recordset
        Dim fname As String

        ' Same drive-root test as in RulesLoad: ID 42 under "C:\App" gives
        ' "C:\App\html\42Rules.html", and under "C:\" gives "C:\html\42Rules.html".
        If Application.StartupPath.Length = 3 Then
            fname = Application.StartupPath & "html\" & idName & "Rules.html"
        Else
            fname = Application.StartupPath & "\html\" & idName & "Rules.html"
        End If

        rsTmp = New ADODB.Recordset
        ' idName is a Long, so only a number is placed into this query text.
        strSQL = "select * from Rules where ID=" & idName
        ' Same open, query, detach, close order as makeHTMLRules; the record is read after cn is
        ' closed.
        cn.Open()
        Try
        rstmp2.CursorLocation = CursorLocationEnum.adUseClient
        rstmp2.CursorType = CursorTypeEnum.adOpenStatic
        rstmp2.LockType = LockTypeEnum.adLockBatchOptimistic
        rstmp2.Open(strSQL, cn)
        rstmp2.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        Dim fs As FileStream
        If rstmp2.RecordCount > 0 Then
            strAttach = " <html>"
            strAttach = strAttach & " <Head>"
            ' The page title is the rule number followed by the heading, with a null rule number
            ' written as empty.
            strAttach = strAttach & " <title> " & IIf(IsDBNull(rstmp2.Fields("RuleID").Value) = True, "", rstmp2.Fields("RuleID").Value) & " " & IIf(IsDBNull(rstmp2.Fields("Heading")) = True, "", rstmp2.Fields("Heading").Value) & "</title>"
            strAttach = strAttach & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strAttach = strAttach & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strAttach = strAttach & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strAttach = strAttach & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            strAttach = strAttach & " </Head>"
            strAttach = strAttach & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            strAttach = strAttach & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strAttach = strAttach & " <tr>"
            strAttach = strAttach & " <td align='center' class=listheading>"
            strAttach = strAttach & " <b>The Maharashtra Value Added Tax, Rules 2005. <font class=smallfont>(w.e.f 01/04/2005) </font>"
            strAttach = strAttach & " </b>"
            strAttach = strAttach & " </td>"
            strAttach = strAttach & " </tr>"
            strAttach = strAttach & " </table><img src='transparent.gif' width='1' height='10'>"
            ' Detail rows use a three-cell layout of label, colon and value, repeated for each
            ' non-blank field below.
            strAttach = strAttach & "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Appending "" turns a null field into an empty string, so Len(Trim(...)) treats null,
            ' empty and all-space values alike and leaves the row out. The same test guards every
            ' optional row below. The chapter is shown in upper case.
            If Len(Trim(rstmp2.Fields("Chapter").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Chapter No</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & UCase(rstmp2.Fields("Chapter").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Heading").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr class=highlight>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Heading</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='69%' valign='top'><b>" & rstmp2.Fields("Heading").Value & "</b></td>"
                strAttach = strAttach & " </tr>"
            End If
            ' The Rule row appears when either the rule number or the sub-section is non-blank,
            ' and it shows both joined.
            If Len(Trim(rstmp2.Fields("RuleID").Value & "")) <> 0 Or Len(Trim(rstmp2.Fields("SubSection").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr >"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Rule</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("RuleID").Value & rstmp2.Fields("SubSection").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("SubHeading").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Sub Heading</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Subheading").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Description").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Description").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            ' Reference fields highlight asterisks. InStr returns the 1-based position of the
            ' first "*", which counts as True when nonzero, and Replace then wraps every "*" in
            ' red bold markup. Text without any "*" is used as stored.
            If Len(Trim(rstmp2.Fields("Rules").Value & "")) <> 0 Then
                strRem = ""
                If InStr(1, rstmp2.Fields("Rules").Value, "*") Then
                    strRem = Replace(rstmp2.Fields("Rules").Value, "*", "<font color=red><b>*</b></font>")
                Else
                    strRem = rstmp2.Fields("Rules").Value
                End If
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Rule</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & strRem & "</td>"
                strAttach = strAttach & " </tr>"
            End If

            If Len(Trim(rstmp2.Fields("Acts").Value & "")) <> 0 Then
                strRem = ""
                If InStr(1, rstmp2.Fields("Acts").Value, "*") Then
                    strRem = Replace(rstmp2.Fields("Acts").Value, "*", "<font color=red><b>*</b></font>")
                Else
                    strRem = rstmp2.Fields("Acts").Value
                End If
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Act</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & strRem & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Circulars").Value & "")) <> 0 Then
                strRem = ""
                If InStr(1, rstmp2.Fields("Circulars").Value, "*") Then
                    strRem = Replace(rstmp2.Fields("Circulars").Value, "*", "<font color=red><b>*</b></font>")
                Else
                    strRem = rstmp2.Fields("Circulars").Value
                End If
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Circulars</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & strRem & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Schedules").Value & "")) <> 0 Then
                strRem = ""
                If InStr(1, rstmp2.Fields("Schedules").Value, "*") Then
                    strRem = Replace(rstmp2.Fields("Schedules").Value, "*", "<font color=red><b>*</b></font>")
                Else
                    strRem = rstmp2.Fields("Schedules").Value
                End If
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Schedules</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & strRem & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Notifications").Value & "")) <> 0 Then
                strRem = ""
                If InStr(1, rstmp2.Fields("Notifications").Value, "*") Then
                    strRem = Replace(rstmp2.Fields("Notifications").Value, "*", "<font color=red><b>*</b></font>")
                Else
                    strRem = rstmp2.Fields("Notifications").Value
                End If
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Notifications</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & strRem & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            ' Comments are written as stored, without asterisk highlighting.
            If Len(Trim(rstmp2.Fields("Comments").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Comments").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            strAttach = strAttach & " </table>"
            strAttach = strAttach & "<img src='transparent.gif' width='1' height='10'>"

            ' Chooses the related-links list. A non-individual row lists the other non-individual
            ' rows that share its PID, under "Other Details". An individual row lists the
            ' non-individual row whose ID equals its ParentID, under "See Detail Section". Both
            ' lists exclude the current row and sort by gid, then id, and each link text is
            ' RuleID, " - " and Heading.
            If rstmp2.Fields("Individual").Value = False Then
                strOtherSQL = "select id ,Ruleid + ' - ' + Heading as Amendements from Rules where PID= " & rstmp2.Fields("PID").Value & " and id <> " & rstmp2.Fields("ID").Value & " and individual=false order by gid,id"
                sectionName = "Other Details"
            Else
                strOtherSQL = "select id ,Ruleid + ' - ' + Heading as Amendements from Rules where ID= " & rstmp2.Fields("ParentID").Value & " and id <> " & rstmp2.Fields("ID").Value & " and individual=false order by gid,id"
                sectionName = "See Detail Section"
            End If

            ' Second query, with the same detach-then-close order, filling rsTmp.
            cn.Open()
            Try
            rsTmp.CursorLocation = CursorLocationEnum.adUseClient
            rsTmp.CursorType = CursorTypeEnum.adOpenStatic
            rsTmp.LockType = LockTypeEnum.adLockBatchOptimistic
            rsTmp.Open(strOtherSQL, cn)
            rsTmp.ActiveConnection = Nothing
            Finally
                cn.Close()
            End Try
            POO = ""
            ' The section heading is written only when related rows exist; with none, the loop
            ' below adds no rows.
            If rsTmp.RecordCount > 0 Then
                strAttach = strAttach & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>" & sectionName & "</font>"
                strAttach = strAttach & "</b></td>"
                strAttach = strAttach & " </tr>"
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td><img src='transparent.gif' width='1' height='5'></td>"
                strAttach = strAttach & " </tr>"
            End If
            ' Each related row becomes one bulleted link to Rules.html?id=<ID>, and MoveNext
            ' advances through exactly RecordCount rows.
            For brk = 0 To rsTmp.RecordCount - 1
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & "<td>"


                strAttach = strAttach & "<p style='padding-left: 10'>"
                strAttach = strAttach & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                strAttach = strAttach & "<a href=Rules.html?id=" & rsTmp.Fields("ID").Value & ">" & rsTmp.Fields("Amendements").Value & "</a></p>"

                strAttach = strAttach & "</td>"
                rsTmp.MoveNext()
                strAttach = strAttach & " </tr>"
            Next
            strAttach = strAttach & " <tr>"
            strAttach = strAttach & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strAttach = strAttach & " </tr>"

            strAttach = strAttach & " </table>"
            strAttach = strAttach & "<img src='transparent.gif' width='1' height='10'>"
            ' The link back to RulesHome.html is added only for the frmhtml view.
            If Not fromExplorer Then
                strAttach = strAttach & " <table width=100% class=listnos>"
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td class=center>"
                strAttach = strAttach & " <a href='RulesHome.html'>Show Rules List</a>"
                strAttach = strAttach & " </td>"
                strAttach = strAttach & " </tr>"
                strAttach = strAttach & " </table>"
            End If

            strAttach = strAttach & " </body>"
            strAttach = strAttach & " </html>"
            ' FileMode.Create replaces any earlier page for this ID, so the page always reflects
            ' the current row.
            fs = New FileStream(fname, FileMode.Create, FileAccess.Write)
            Dim sw2 As New StreamWriter(fs, System.Text.Encoding.Default)
            sw2.WriteLine(strAttach)
            sw2.Close()
            ' Both recordsets are closed and released before navigating, since the browser needs
            ' only the written file.
            rstmp2.Close()
            rstmp2 = Nothing
            rsTmp.Close()
            rsTmp = Nothing
            If Not fromExplorer Then
                frmhtml.WebBrowser.Navigate(fname)
            Else
                Call frmExplorer.WebBrowser.Navigate(fname)
            End If

        Else
            ' No row has this ID, so the browser returns to the previous page instead of showing a
            ' new one.
            frmhtml.WebBrowser.GoBack()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds RulesHome.html for page idname of the default list and shows it in frmhtml's
    ''' browser. idname carries a page number as text and is converted to Long when passed as
    ''' makeHTMLRules' pg, so "3" shows page 3, and text that is not a number raises a conversion
    ''' error before any file is touched. Unlike RulesLoad, this uses WriteLine, which adds a
    ''' trailing line break after the page.
    ''' </summary>
    Public Sub RulesNavigation(ByVal idname As String)

        Dim fs As Object
        Dim strPage As String = makeHTMLRules(idname)
        If Application.StartupPath.Length = 3 Then
            fs = New FileStream(Application.StartupPath & "HTML" & "\RulesHome.html", FileMode.Create, FileAccess.Write)
        Else
            fs = New FileStream(Application.StartupPath & "\HTML" & "\RulesHome.html", FileMode.Create, FileAccess.Write)
        End If
        Dim sw2 As New StreamWriter(fs, System.Text.Encoding.Default)
        sw2.WriteLine(strPage)
        sw2.Close()
        If Application.StartupPath.Length = 3 Then
            frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML" & "\RulesHome.html")
        Else
            frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML" & "\RulesHome.html")
        End If
    End Sub

    ''' <summary>
    ''' Chooses makeHTMLRules' sort order: False, the default, sorts by numeric pid, then gid and
    ''' id; True sorts by subheading.
    ''' </summary>
    Public RulesAlphabetical As Boolean

    ''' <summary>
    ''' Returns one HTML document holding the full detail of every non-individual Rules row, in pid,
    ''' gid, id order, with a page break after each record so it prints one record per page. Styles
    ''' are inlined rather than linked to ss.css. Each field passes through replaceNote except the
    ''' chapter, the section number and Popup, which are written as stored.
    ''' </summary>
    Public Function RulesHistoryTemp() As String
        Dim strAttach As String
        strAttach = ""
        Dim rstmp2 As Recordset
        rstmp2 = New Recordset
        Dim strQuery As String
        strQuery = "select * FROM Rules where individual=false order by val(pid),gid,id"


        Try
            ' cn is closed first if it is still open, so Open is not called on an already open
            ' object; Finally closes it again on every exit path, including errors.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            cn.Open()
            rstmp2.CursorLocation = CursorLocationEnum.adUseClient
            rstmp2.CursorType = CursorTypeEnum.adOpenStatic
            rstmp2.LockType = LockTypeEnum.adLockBatchOptimistic
            rstmp2.Open(strQuery, cn)
            ' Detaching before closing cn keeps the rows readable for the loop below.
            rstmp2.ActiveConnection = Nothing
            cn.Close()

            strAttach = strAttach & "<html>"
            strAttach = strAttach & "<Head>"
            strAttach = strAttach & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strAttach = strAttach & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            strAttach = strAttach & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strAttach = strAttach & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strAttach = strAttach & "</Head>"
            strAttach = strAttach & " <body >"
            strAttach = strAttach & "<table width='100%' border='0' cellspacing='0'>"
            strAttach = strAttach & " <tr>"
            strAttach = strAttach & " <td colspan=3><b><u> Rules</u> </b></td>"
            strAttach = strAttach & " </tr>"
            Dim ctr As Integer
            ' Walks every record once by count, and the MoveNext at the end of the loop keeps the
            ' cursor in step with ctr.
            For ctr = 0 To rstmp2.RecordCount - 1
                ' notecnt is reset to 0 at the start of each record, before that record's
                ' replaceNote calls.
                notecnt = 0
                If Len(Trim(rstmp2.Fields("Chapter").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Chapter No</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Chapter").Value & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Heading").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Chapter Heading</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Heading").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                ' Section No shows RuleID joined with SubSection, but only when RuleID itself is
                ' non-blank; ShowRule also accepts a lone SubSection.
                If Len(Trim(rstmp2.Fields("RuleID").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr class=highlight>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Section No</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("RuleID").Value & rstmp2.Fields("SubSection").Value & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("SubHeading").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Section Heading</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("SubHeading").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Description").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Description").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Rules").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Rule</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Rules").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Acts").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Acts</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Acts").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Notifications").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Notifications</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Notifications").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Circulars").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Circulars</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Circulars").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Schedules").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Schedules</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Schedules").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                If Len(Trim(rstmp2.Fields("Comments").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Comments").Value) & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                ' The Popup text is written as stored under the label Note, without replaceNote.
                If Len(Trim(rstmp2.Fields("Popup").Value & "")) <> 0 Then
                    strAttach = strAttach & " <tr>"
                    strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                    strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Popup").Value & "</td>"
                    strAttach = strAttach & " </tr>"
                End If
                strAttach = strAttach & " <tr>"
                ' page-break-before on an empty paragraph makes the next record start on a new
                ' printed page.
                strAttach = strAttach & " <td ><br><br><p style='page-break-before: always'></p></td>"
                strAttach = strAttach & " </tr>"
                rstmp2.MoveNext()
            Next
            strAttach = strAttach & " </table>"
            strAttach = strAttach & "</body>"
            strAttach = strAttach & "</html>"
            ' Assigning to the function name sets the return value; it is reached only when the
            ' whole build succeeds, since any exception is rethrown.
            RulesHistoryTemp = strAttach
            rstmp2.Close()
            rstmp2 = Nothing
        Catch ex As Exception
            ' Throw with no operand rethrows the caught exception and keeps its original stack
            ' trace.
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try
    End Function

    ''' <summary>
    ''' Returns the detail of the single Rules row with ID idName as bare table rows, without html,
    ''' body or table tags, so the caller can place it inside its own table. Labels and field order
    ''' match RulesHistoryTemp. notecnt is reset once, since only one record is rendered.
    ''' </summary>
    Public Function RulesHistory(ByVal idName As String) As String
        Dim rstmp2 As Recordset
        Dim strAttach As String
        strAttach = ""
        rstmp2 = New Recordset
        notecnt = 0
        Try
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            ' CLng converts the text ID to a number before it goes into the SQL, so non-numeric
            ' text raises an error here, which the Catch passes on after making sure cn is closed.
            strSQL = "select * FROM Rules where ID=" & CLng(idName)
            cn.Open()
            rstmp2.CursorLocation = CursorLocationEnum.adUseClient
            rstmp2.CursorType = CursorTypeEnum.adOpenStatic
            rstmp2.LockType = LockTypeEnum.adLockBatchOptimistic
            rstmp2.Open(strSQL, cn)
            rstmp2.ActiveConnection = Nothing
            cn.Close()
            ' The heading cell spans three columns to match the label, colon and value cells of
            ' the rows that follow.
            strAttach = strAttach & " <tr>"
            strAttach = strAttach & " <td colspan=3><b><u> Rules</u> </b></td>"
            strAttach = strAttach & " </tr>"
            If Len(Trim(rstmp2.Fields("Chapter").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Chapter No</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Chapter").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Heading").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Chapter Heading</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Heading").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("RuleID").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr class=highlight>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Section No</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("RuleID").Value & rstmp2.Fields("SubSection").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("SubHeading").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Section Heading</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("SubHeading").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Description").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Description").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Rules").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Rule</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Rules").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Acts").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Acts</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Acts").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Notifications").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Notifications</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Notifications").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Circulars").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Circulars</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Circulars").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Schedules").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Reference Schedules</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Schedules").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Comments").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & replaceNote(rstmp2.Fields("Comments").Value) & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            If Len(Trim(rstmp2.Fields("Popup").Value & "")) <> 0 Then
                strAttach = strAttach & " <tr>"
                strAttach = strAttach & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strAttach = strAttach & " <td width='2%' valign='top'><b>:</b></td>"
                strAttach = strAttach & " <td width='73%' valign='top'>" & rstmp2.Fields("Popup").Value & "</td>"
                strAttach = strAttach & " </tr>"
            End If
            ' A blank spacer row separates this record from whatever the caller appends next.
            strAttach = strAttach & " <tr>"
            strAttach = strAttach & " <td >&nbsp;</td>"
            strAttach = strAttach & " </tr>"
            RulesHistory = strAttach
            rstmp2.Close()
            rstmp2 = Nothing
        Catch ex As Exception
            ' There is no Finally here, so cn is closed in this block on the error path and
            ' directly after the query on success.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function

End Module
