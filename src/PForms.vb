''' <summary>
''' Builds HTML pages from vForm rows and shows them in a WebBrowser control. makeHTMLVFormsP builds
''' one page of the Rule Forms list. PFormsLoad and PFormsNavigation write that list to
''' HTML\VFormsPHome.html under the startup folder and then navigate to it. ShowVFormP writes and
''' shows a detail page for one row, with links to the other FormType 'P' rows that share its PID.
''' VFormsPHistoryTemp and VFormsPHistory return printable HTML for every 'P' row or for one row.
''' Every query fills a client-side static recordset, detaches it and calls cn.Close before any HTML
''' is built, so the rows are read offline, while frmhtml.mnuName and glPageSize decide which rows
''' are listed and how they are paged.
''' </summary>
Module PForms
    ''' <summary>
    ''' Query text shared by makeHTMLVFormsP, ShowVFormP and VFormsPHistory. Each of them overwrites
    ''' it before opening a recordset, so it holds whichever of their queries ran last.
    ''' </summary>
    Dim strSQL As String
    Dim POO As String
    ''' <summary>
    ''' Shows page 1 of the list. The file is regenerated on every call, so the browser loads HTML
    ''' built from the current data and filter.
    ''' </summary>
    Public Sub PFormsLoad()
        Try
            Dim fs As Object
            ' Page 1 with fromSearch left at 0, so the result is a full HTML document filtered by
            ' the current frmhtml.mnuName.
            Dim strPage As String = makeHTMLVFormsP(1)
            ' A startup path of length 3 is treated as a drive root such as C:\, which already
            ' ends in a backslash; any other path gets one added. For example, C:\ gives
            ' C:\HTML\VFormsPHome.html and C:\App gives C:\App\HTML\VFormsPHome.html.
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates an existing file, so the earlier page is fully
                ' replaced. The HTML folder must already exist, or the FileStream constructor
                ' throws.
                fs = New IO.FileStream(Application.StartupPath & "HTML\VFormsPHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New IO.FileStream(Application.StartupPath & "\HTML\VFormsPHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If

            ' Encoding.Default writes the text in the system's default ANSI code page.
            Dim m_streamWriter As New IO.StreamWriter(fs, System.Text.Encoding.Default)
            m_streamWriter.Write(strPage)
            ' Closing the writer flushes it and releases the file before the browser is asked to
            ' load it, so the browser reads a complete page.
            m_streamWriter.Close()

            ' Uses the same drive-root rule as the write above, so the browser opens exactly the
            ' file just written.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\VFormsPHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\VFormsPHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Shows the requested page of the list. idname is passed to makeHTMLVFormsP's Long page
    ''' parameter through implicit conversion, so it must hold numeric text such as "3"; any other
    ''' text raises a conversion error that goes to the caller.
    ''' </summary>
    Public Sub PFormsNavigation(ByVal idname As String)
        Try
            Dim fs As Object
            Dim strPage As String = makeHTMLVFormsP(idname)
            If Application.StartupPath.Length = 3 Then
                fs = New IO.FileStream(Application.StartupPath & "HTML\VFormsPHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New IO.FileStream(Application.StartupPath & "\HTML\VFormsPHome.html", IO.FileMode.Create, IO.FileAccess.Write)

            End If
            Dim m_streamWriter As New IO.StreamWriter(fs, System.Text.Encoding.Default)
            ' WriteLine adds a line break after the document, whereas PFormsLoad uses Write;
            ' otherwise the file is produced the same way.
            m_streamWriter.WriteLine(strPage)
            m_streamWriter.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\VFormsPHome.html")

            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\VFormsPHome.html")

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Returns the HTML for one page of the Rule Forms list; pg is the 1-based page number.
    ''' fromSearch chooses the rows and the page shell: 0 uses this query inside a full Forms List
    ''' document and points pager links at VFormsPHome.html. 1 pages rsFormsPT with no html head and
    ''' points links at Searchlist.html. 2 pages rsMegaSearch inside a Mega Search List document and
    ''' points links at MegaList.html.
    ''' </summary>
    Public Function makeHTMLVFormsP(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Dim altRow As Integer
        Dim endRec As Long, i As Integer
        Dim rsF As New ADODB.Recordset
        Dim strData As String
        Dim makeHTMLVFormsPs As String
        Try
            ' Keeps one version set per pid among FormType 'P' rows. It takes the rows whose gid
            ' equals the highest gid any vForm row has for that pid, excluding gid 0. When the
            ' gids of that pid's 'P' rows sum to 0, it takes the single row with the largest id
            ' instead. For example, pid 7 with 'P' gids 0, 1 and 2 lists the gid 2 row, and pid 8
            ' with ids 40 and 41, both gid 0, lists id 41.
            If frmhtml.mnuName = "all" Then
                strSQL = "SELECT id,FormName,Heading," _
                       & "ActualForm From vForm m " _
                       & "WHERE (((m.ID) In (select id from vForm a " _
                       & " where gid = (select max(gid) from vForm b " _
                       & "where a.pid=b.pid  ) and " _
                       & "FormType='P'  and a.pid=m.pid " _
                       & "and  gid<>0) " _
                       & "Or (m.ID) In (select max(id ) from vForm sub  " _
                       & "where FormType='P' " _
                       & "and sub.pid=m.pid " _
                       & " having sum(gid)=0 ))) " _
                       & "order by val(pid),gid,id"

            Else
                ' Applies the same selection, narrowed to rows whose subject matches
                ' frmhtml.mnuName. Doubling single quotes keeps a name such as Owner's inside the
                ' SQL literal, and with no wildcard in the name, like acts as an exact match.
                strSQL = "SELECT id,FormName,Heading," _
                       & "ActualForm From vForm m " _
                       & "WHERE subject like '" & Replace(frmhtml.mnuName, "'", "''") & "' and (((m.ID) In (select id from vForm a " _
                       & " where gid = (select max(gid) from vForm b " _
                       & "where a.pid=b.pid  ) and " _
                       & "FormType='P'  and a.pid=m.pid " _
                       & "and  gid<>0) " _
                       & "Or (m.ID) In (select max(id ) from vForm sub  " _
                       & "where FormType='P' " _
                       & "and sub.pid=m.pid " _
                       & " having sum(gid)=0 ))) " _
                       & "order by val(pid),gid,id"
            End If
            cn.Open()
            ' A client cursor (3) lets the recordset keep RecordCount, PageSize and AbsolutePage
            ' working after it is detached below. The -1 arguments to Open leave the cursor and
            ' lock types set on these lines in force.
            rsF.CursorLocation = 3
            rsF.CursorType = 3 'adOpenStatic
            rsF.LockType = 4 'adLockBatchOptimistic
            rsF.Open(strSQL, cn, -1, -1)
            ' The recordset is detached before cn.Close so its rows stay readable after the close;
            ' all later reads use this offline copy.
            rsF.ActiveConnection = Nothing
            cn.Close()
            ' For the search pages the query result is replaced by the shared search recordset,
            ' and strData names the page that the pager links point back to.
            If fromSearch = 1 Then
                rsF = rsFormsPT
                strData = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rsF = rsMegaSearch
                strData = "MegaList.html"
                ' makeHTMLVFormsPs starts as Nothing here, which the & operator treats as an empty
                ' string.
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <html> "
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <Head>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <title> Mega Search List </title>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </Head>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            ElseIf fromSearch = 0 Then
                strData = "VFormsPHome.html"
                makeHTMLVFormsPs = " <html> "
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <Head>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <title> Forms List </title>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </Head>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If
            ' Works out endRec, the number of rows on this page. With glPageSize 10 and 25 rows
            ' there are 3 pages: page 2 gives 10, and page 3 starts at position 21, so 25 - 21 + 1
            ' = 5. A glPageSize of 0 makes the whole set one page and forces pg to 1. An empty set
            ' gives endRec 0, so no rows are written.
            If rsF.RecordCount > 0 Then
            If glPageSize <> 0 Then
                rsF.PageSize = glPageSize
            Else
                rsF.PageSize = rsF.RecordCount
                pg = 1
            End If
            ' Setting AbsolutePage moves the cursor to the first row of page pg. The row loop
            ' reads forward from that position, so this step must come before the loop.
            rsF.AbsolutePage = pg
            If pg = rsF.PageCount Then
                endRec = rsF.RecordCount - rsF.AbsolutePosition + 1
            Else
                endRec = glPageSize
            End If
            Else
                endRec = 0
            End If

            makeHTMLVFormsPs = makeHTMLVFormsPs & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr>"
            If pg = 1 Then
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=ListHeading>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & "<font class=bigfont ><b>Rule Forms</b></font>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
            Else
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=ListHeading>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & "<font class=bigfont ><b>Rule Forms</b></font>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
            End If
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </table>"
            ' The classification line appears only while a subject filter is active, and it shows
            ' the subject name as it stands.
            If frmhtml.mnuName <> "all" Then
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=listnos>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & "<font><b><i>" & frmhtml.mnuName & "</i> wise classification of Rule Forms</b></font>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </table>"
            End If
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            ' With paging on, the summary gives the record range. Page 3 of the example above
            ' reads Showing records 21 - 25 of 25, from (3-1)*10+1 and (3-1)*10+5.
            If glPageSize <> 0 Then

                makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=listnos>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " | Page <b>" & pg & "</b> of <b>" & rsF.PageCount & "</b> |Showing records <b> " & (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + endRec & "</b> of <b>" & rsF.RecordCount & "  </b>|<br>"
                If glPageSize <> 0 Then
                    ' Prev and Next are plain text on the first and last pages. Every other page
                    ' link carries pg and searchtype=VFormsP in its query string.
                    If pg > 1 Then
                        makeHTMLVFormsPs = makeHTMLVFormsPs & " <a class=pgnolnk href=" & strData & "?pg=" & pg - 1 & "&searchtype=VFormsP><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        makeHTMLVFormsPs = makeHTMLVFormsPs & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    ' Lists every page number; the current page is bold text rather than a link.
                    For i = 1 To rsF.PageCount
                        If i <> pg Then
                            makeHTMLVFormsPs = makeHTMLVFormsPs & " <b><a class=pgnolnk href=" & strData & "?pg=" & i & "&searchtype=VFormsP>" & i & "</a></b>"
                        Else
                            makeHTMLVFormsPs = makeHTMLVFormsPs & " <b>" & i & "</b>"
                        End If
                    Next
                    If pg < rsF.PageCount Then
                        makeHTMLVFormsPs = makeHTMLVFormsPs & " | <a class=pgnolnk href=" & strData & "?pg=" & pg + 1 & "&searchtype=VFormsP>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        makeHTMLVFormsPs = makeHTMLVFormsPs & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                End If
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
            Else

                ' Without paging, only the total row count is shown.
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=listnos>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " Total Entries  " & rsF.RecordCount
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
            End If
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </table>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <td>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <table width='100%' cellspacing='2' cellpadding='2'>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr class=listheading>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=left width='15%'><b>Form No</b></td>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=left width='85%'><b>Form Name</b></td>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
            altRow = 0
            ' Reads endRec rows forward from the first row of the page; the MoveNext at the end of
            ' each pass moves to the next row.
            For i = 0 To endRec - 1
                ' altRow flips every row so the rows alternate altLight and altDark, starting
                ' with altLight.
                If altRow = 0 Then
                    makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr class=altLight>"
                    altRow = 1
                Else
                    makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr class=altDark>"
                    altRow = 0
                End If
                ' The Form No cell links to EditableForm.html with the row's ActualForm value. The
                ' name cell links to VFormsP.html with the row ID, the same link form that
                ' ShowVFormP uses for related forms.
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td  class=left valign=top><a class=pgnolnk href='EditableForm.html?id=" & rsF.Fields("ActualForm").Value & "'>" & rsF.Fields("FormName").Value & "</a></td>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " <td  class=left valign=top> <a class=pgnolnk href=VFormsP.html?id=" & rsF.Fields("ID").Value & ">" & rsF.Fields("Heading").Value & " </a></td>"
                makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
                rsF.MoveNext()
            Next i
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </table>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </table>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <tr>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " <td class=listnos>"
            ' Repeats the pager below the rows with the same links. Without paging, the cell holds
            ' only a non-breaking space.
            If glPageSize <> 0 Then

                If pg > 1 Then
                    makeHTMLVFormsPs = makeHTMLVFormsPs & " <a class=pgnolnk href=" & strData & "?pg=" & pg - 1 & "&searchtype=VFormsP><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    makeHTMLVFormsPs = makeHTMLVFormsPs & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                For i = 1 To rsF.PageCount
                    If i <> pg Then
                        makeHTMLVFormsPs = makeHTMLVFormsPs & " <b><a class=pgnolnk href=" & strData & "?pg=" & i & "&searchtype=VFormsP>" & i & "</a></b>"
                    Else
                        makeHTMLVFormsPs = makeHTMLVFormsPs & " <b>" & i & "</b>"
                    End If
                Next
                If pg < rsF.PageCount Then
                    makeHTMLVFormsPs = makeHTMLVFormsPs & " | <a class=pgnolnk href=" & strData & "?pg=" & pg + 1 & "&searchtype=VFormsP>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    makeHTMLVFormsPs = makeHTMLVFormsPs & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            Else
                makeHTMLVFormsPs = makeHTMLVFormsPs & "&nbsp;"
            End If
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </td>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </tr>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </body>"
            makeHTMLVFormsPs = makeHTMLVFormsPs & " </html>"
            Return makeHTMLVFormsPs
        Catch ex As Exception
            ' If the query failed after cn.Open, cn is closed here so that the next caller's
            ' cn.Open does not find it already open.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Writes a detail page for the vForm row whose ID is idName to html\&lt;id&gt;VFormsP.html; id
    ''' 42, for example, gives 42VFormsP.html. It then opens the page in frmhtml, or in frmExplorer
    ''' when fromExplorer is True. The page lists the row's non-empty fields, links to the other 'P'
    ''' rows with the same PID, and links to the row's editable form.
    ''' </summary>
    Public Sub ShowVFormP(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Try
            Dim fs As IO.FileStream, tempFilePath As String, j As Long
            Dim rsT As New ADODB.Recordset
            Dim rsV As New ADODB.Recordset
            Dim strHTML As String, strAmd As String
            ' Uses the same drive-root path rule as PFormsLoad. Each id gets its own file, so
            ' pages for different rows do not overwrite one another.
            If Application.StartupPath.Length = 3 Then
                tempFilePath = Application.StartupPath & "html\" & idName & "VFormsP.html"
            Else
                tempFilePath = Application.StartupPath & "\html\" & idName & "VFormsP.html"
            End If
            ' idName is a Long, so the ID in the query is always numeric text. An unknown ID
            ' leaves the recordset empty, and the first Fields read below then raises an error
            ' that goes to the caller.
            strSQL = "select * from vForm where ID=" & idName
            cn.Open()
            rsV.CursorLocation = 3
            rsV.CursorType = 3 'adOpenStatic
            rsV.LockType = 4 'adLockBatchOptimistic
            rsV.Open(strSQL, cn, -1, -1)
            rsV.ActiveConnection = Nothing
            cn.Close()

            strHTML = " <html>"
            strHTML = strHTML & " <Head>"
            ' Heading can be null, so it is replaced by an empty string before it is joined into
            ' the title.
            strHTML = strHTML & " <title> " & rsV.Fields("FormName").Value & " " & IIf(IsDBNull(rsV.Fields("Heading").Value), "", rsV.Fields("Heading").Value) & "</title>"
            strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            strHTML = strHTML & " </Head>"
            strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td align='center' class=listheading>"
            strHTML = strHTML & " <b>Rule Forms "
            strHTML = strHTML & " </b>"
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table><img src='transparent.gif' width='1' height='10'>"
            strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Each detail row is added only when the field's trimmed text is non-empty. Appending
            ' "" first turns the field value into text for Len and Trim.
            If Len(Trim(rsV.Fields("FormName").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Form No</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("FormName").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsV.Fields("Heading").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr >"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("Heading").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsV.Fields("LinkedRule").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("LinkedRule").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsV.Fields("LinkedAct").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("LinkedAct").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsV.Fields("BriefFacts").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("BriefFacts").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsV.Fields("References").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("References").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsV.Fields("Comments").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsV.Fields("Comments").Value & "</td>"
                strHTML = strHTML & " </tr>"

            End If
            strHTML = strHTML & " </table>"
            strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
            ' Finds the other versions: 'P' rows that share this row's PID, excluding the row
            ' itself, ordered by gid and then id. Each one is labelled FormName - Heading.
            strAmd = "select id ,FormName + ' - ' + Heading as Amendements from vForm where Formtype='P' and PID= " & rsV.Fields("PID").Value & " and id <> " & rsV.Fields("ID").Value & " order by gid,id"
            cn.Open()
            rsT.CursorLocation = 3
            rsT.CursorType = 3 'adOpenStatic
            rsT.LockType = 4 'adLockBatchOptimistic
            rsT.Open(strAmd, cn, -1, -1)
            rsT.ActiveConnection = Nothing
            cn.Close()
            POO = ""
            ' The Other heading is written only when related rows exist. The loop below adds one
            ' bulleted link per related row, pointing at VFormsP.html with that row's ID.
            If rsT.RecordCount > 0 Then
                strHTML = strHTML & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
                strHTML = strHTML & "</b></td>"
                strHTML = strHTML & " </tr>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
                strHTML = strHTML & " </tr>"
            End If
            ' With an empty set, RecordCount - 1 is -1, so the loop body never runs. MoveNext
            ' advances to the next related row once the current link is built.
            For j = 0 To rsT.RecordCount - 1
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & "<td>"
                strHTML = strHTML & "<p style='padding-left: 10'>"
                strHTML = strHTML & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                strHTML = strHTML & "<a href=VFormsP.html?id=" & rsT.Fields("ID").Value & ">" & rsT.Fields("Amendements").Value & "</a></p>"
                strHTML = strHTML & "</td>"
                rsT.MoveNext()
                strHTML = strHTML & " </tr>"
            Next
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
            strHTML = strHTML & " <table width=100% class=listnos>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
            strHTML = strHTML & " <table width=100% class=listnos>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=center>"
            ' The editable link uses ActualForm, matching the Form No link on the list page.
            strHTML = strHTML & "<a href='EditableForm.html?id=" & rsV.Fields("ActualForm").Value & "'>Show Editable " & rsV.Fields("FormName").Value & "</font></a>"
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            ' The link back to the list is added only for frmhtml; pages opened from frmExplorer
            ' leave it out.
            If fromExplorer = False Then
                strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
                strHTML = strHTML & " <table width=100% class=listnos>"
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=center>"
                strHTML = strHTML & " <a href='VFormsPHome.html'>Show Rule Forms List</a>"
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
                strHTML = strHTML & " </table>"
            End If
            strHTML = strHTML & " </body>"
            strHTML = strHTML & " </html>"
            ' The file is written only after every read is done. The writer is closed before
            ' navigation, so the page is complete when the browser loads it.
            fs = New IO.FileStream(tempFilePath, IO.FileMode.Create, IO.FileAccess.Write)
            Dim m_streamWriter As New IO.StreamWriter(fs, System.Text.Encoding.Default)
            m_streamWriter.WriteLine(strHTML)
            m_streamWriter.Close()
            rsV.Close()
            rsV = Nothing
            rsT.Close()
            rsT = Nothing
            ' fromExplorer only decides which form's browser shows the page; the file is the same
            ' in both cases.
            If fromExplorer = False Then

                frmhtml.WebBrowser.Navigate(tempFilePath)
            Else
                frmExplorer.WebBrowser.Navigate(tempFilePath)
            End If
        Catch ex As Exception
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns one printable HTML document covering every FormType 'P' row, in the same pid, gid,
    ''' id order as the list. Each row's non-empty fields are followed by a page break, so each form
    ''' prints on its own page.
    ''' </summary>
    Public Function VFormsPHistoryTemp() As String
        Dim i As Long
        Dim strHTML As String
        ' This local strSQL shadows the module field, so building this query leaves the shared
        ' strSQL unchanged.
        Dim strSQL As String
        Dim rsTemp As New ADODB.Recordset
        strSQL = "select * FROM vForm where formtype='P' order by val(pid),gid,id"
        ' Closing first stops Open from failing on a connection that is
        ' already open.
        If ((cn.State = ADODB.ObjectStateEnum.adStateOpen)) Then cn.Close()
        cn.Open()
        rsTemp.CursorLocation = 3
        rsTemp.CursorType = 3 'adOpenStatic
        rsTemp.LockType = 4 'adLockBatchOptimistic
        rsTemp.Open(strSQL, cn, -1, -1)
        rsTemp.ActiveConnection = Nothing
        cn.Close()
        ' strHTML starts as Nothing, which the & operator treats as an empty string.
        strHTML = strHTML & "<html>"
        strHTML = strHTML & "<Head>"
        strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
        ' The document carries its own inline styles instead of linking ss.css, so its fonts do
        ' not depend on that file.
        strHTML = strHTML & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
        strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
        strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
        strHTML = strHTML & "</Head>"
        strHTML = strHTML & " <body >"
        strHTML = strHTML & "<table width='100%' border='0' cellspacing='0'>"
        strHTML = strHTML & " <tr>"
        strHTML = strHTML & " <td colspan=3><b><u> Rule Forms</u> </b></td>"
        strHTML = strHTML & " </tr>"
        ' Makes one pass per row, reading forward from the first row. A field is printed only when
        ' it is not null and its trimmed text is non-empty.
        For i = 0 To rsTemp.RecordCount - 1
            notecnt = 0
            If Not IsDBNull(rsTemp.Fields("FormName").Value) Then
                If Len(Trim(rsTemp.Fields("FormName").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("FormName").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            If Not IsDBNull(rsTemp.Fields("Heading").Value) Then
                If Len(Trim(rsTemp.Fields("Heading").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr >"
                    ' Heading is labelled Description in this printout, whereas ShowVFormP labels
                    ' it Form Name.
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Heading").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            If Not IsDBNull(rsTemp.Fields("LinkedRule").Value) Then
                If Len(Trim(rsTemp.Fields("LinkedRule").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("LinkedRule").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            If Not IsDBNull(rsTemp.Fields("LinkedAct").Value) Then
                If Len(Trim(rsTemp.Fields("LinkedAct").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("LinkedAct").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            If Not IsDBNull(rsTemp.Fields("BriefFacts").Value) Then
                If Len(Trim(rsTemp.Fields("BriefFacts").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("BriefFacts").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            If Not IsDBNull(rsTemp.Fields("References").Value) Then
                If Len(Trim(rsTemp.Fields("References").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("References").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            If Not IsDBNull(rsTemp.Fields("Comments").Value) Then
                If Len(Trim(rsTemp.Fields("Comments").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Comments").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If
            ' Popup, which the on-screen detail page does not show, is printed here as Note.
            If Not IsDBNull(rsTemp.Fields("Popup").Value) Then
                If Len(Trim(rsTemp.Fields("Popup").Value & "")) <> 0 Then
                    strHTML = strHTML & " <tr>"
                    strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                    strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Popup").Value & "</td>"
                    strHTML = strHTML & " </tr>"
                End If
            End If

            ' The page-break paragraph after each form makes the next form start on a new printed
            ' page.
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td ><br><br><p style='page-break-before: always'></p></td>"
            strHTML = strHTML & " </tr>"
            rsTemp.MoveNext()
        Next
        strHTML = strHTML & " </table>"
        strHTML = strHTML & "</body>"
        strHTML = strHTML & "</html>"
        rsTemp.Close()
        rsTemp = Nothing
        Return strHTML
    End Function

    ''' <summary>
    ''' Returns table rows, not a full document, for one vForm row: a Rule Forms heading row, the
    ''' row's non-empty fields and a blank spacer row. The caller must place the result inside a
    ''' table element.
    ''' </summary>
    Public Function VFormsPHistory(ByVal idName As String) As String
        Dim strHTML As String, rsTemp As New ADODB.Recordset
        strHTML = ""
        notecnt = 0
        Try

            If ((cn.State = ADODB.ObjectStateEnum.adStateOpen)) Then cn.Close()
            ' Val reads the leading number of idName, and CLng turns it into a whole number:
            ' "12abc" gives 12 and "abc" gives 0. A value that matches no row leaves the recordset
            ' empty, and the first Fields read then raises an error that is rethrown.
            strSQL = "select * FROM vForm where ID=" & CLng(Val(idName))
            cn.Open()
            rsTemp.CursorLocation = 3
            rsTemp.CursorType = 3 'adOpenStatic
            rsTemp.LockType = 4 'adLockBatchOptimistic
            rsTemp.Open(strSQL, cn, -1, -1)
            rsTemp.ActiveConnection = Nothing
            cn.Close()
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td colspan=3><b><u>Rule Forms</u> </b></td>"
            strHTML = strHTML & " </tr>"
            If Len(Trim(rsTemp.Fields("FormName").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("FormName").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Heading").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr >"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Heading").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("LinkedRule").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("LinkedRule").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("LinkedAct").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("LinkedAct").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("BriefFacts").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("BriefFacts").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("References").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("References").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Len(Trim(rsTemp.Fields("Comments").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Comments").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            ' Popup is printed as Note, as in VFormsPHistoryTemp; the on-screen detail page leaves
            ' it out.
            If Len(Trim(rsTemp.Fields("Popup").Value & "")) <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rsTemp.Fields("Popup").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td >&nbsp;</td>"
            strHTML = strHTML & " </tr>"
            VFormsPHistory = strHTML
            rsTemp.Close()
            rsTemp = Nothing
        Catch ex As Exception
            ' Closes cn if the failure happened between cn.Open and cn.Close, so the next caller's
            ' cn.Open does not find it already open.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try


    End Function
End Module
