''' <summary>
''' Builds HTML pages for internal circulars from the InternalCircular table, writes them under the
''' application's HTML folder and shows them in a WebBrowser control. Every query goes through the
''' shared connection cn, which is opened, used to fill a client-side recordset, and closed again,
''' so the HTML is built from disconnected data. makeHTMLInternalCirculars produces the paged list
''' page; CircularInternalLoad and InternalCircularNavigation write that page to
''' InternalCircularHome.html and navigate to it. ShowInternalCircular writes one detail page per
''' ID, linking to other rows that share the same pid. The two History functions return markup built
''' through replaceNote, after first resetting the shared notecnt counter.
''' </summary>
Module InternalCirculars
    Private POO As String
    ''' <summary>
    ''' Shared by every method in the module; each one overwrites it with its own query just before
    ''' opening a recordset, so its value only means something during that call.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Sort order for the list query and the full history dump: by the numeric value of pid, then
    ''' gid, then id, all descending.
    ''' </summary>
    Const OrderByField As String = "val(pid) desc, gid desc, id desc"

    ''' <summary>
    ''' Builds page 1 of the list, writes it to HTML\InternalCircularHome.html under the startup
    ''' folder, and points frmhtml's browser at the file.
    ''' </summary>
    Sub CircularInternalLoad()
        Try
            Dim fs As System.IO.FileStream
            ' Page 1 and the default fromSearch of 0 give the full page, including html, head and
            ' body tags.
            Dim htmlText As String = makeHTMLInternalCirculars(1)

            ' A startup path of length 3 is a drive root such as C:\, which already ends in a
            ' backslash, so no separator is added; any longer path needs one.
            If Len(Application.StartupPath) = 3 Then
                fs = New System.IO.FileStream(Application.StartupPath & "HTML\InternalCircularHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New System.IO.FileStream(Application.StartupPath & "\HTML\InternalCircularHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If
            ' Encoding.Default writes the text in the system's default ANSI code page.
            Dim sw As New System.IO.StreamWriter(fs, System.Text.Encoding.Default)

            sw.Write(htmlText)
            ' Closing the writer flushes it and closes the FileStream, so the file is complete on
            ' disk before the browser loads it.
            sw.Close()

            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\InternalCircularHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\InternalCircularHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the HTML for page pg of the circular list. fromSearch picks the data source and link
    ''' target: 0 uses the query below with InternalCircularHome.html, 1 uses the global
    ''' rsInternalCirculars with Searchlist.html, and 2 uses rsMegaSearch with MegaList.html. Paging
    ''' follows glPageSize.
    ''' </summary>
    Public Function makeHTMLInternalCirculars(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Try

            Dim rs As New ADODB.Recordset
            ' Picks one row per pid. If that pid has rows with a nonzero gid, it returns the row
            ' or rows holding its highest gid. Otherwise, when the pid's gid values sum to zero,
            ' it returns its highest id. Example: pid 7 with (id 10, gid 0), (11, 1), (12, 2)
            ' yields id 12; pid 8 with (20, 0), (21, 0) yields id 21.
            strSQL = "SELECT ID,CircularNO,CDate,Subject From InternalCircular m WHERE (((m.ID) In (select id from InternalCircular a  where gid = (select max(gid) from InternalCircular b where a.pid=b.pid) and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from InternalCircular sub  where sub.pid=m.pid having sum(gid)=0 )))" & " order by " & OrderByField

            ' cn is opened only for the duration of the query and closed right after, so it is not
            ' left open between calls.
            cn.Open()
            ' 3, 3 and 4 are ADO's client-side cursor, static cursor and batch-optimistic lock. A
            ' client-side static cursor gives a reliable RecordCount and supports PageSize and
            ' AbsolutePage, which the paging below needs.
            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4

            rs.Open(strSQL, cn)
            ' Detaching the connection leaves the recordset readable after cn.Close.
            rs.ActiveConnection = Nothing
            cn.Close()

            Dim tmpStrHTML As String
            Dim htmlfile As String

            ' For modes 1 and 2 the query result just opened is replaced by a global recordset.
            ' Mode 1 adds no html or head prefix, so its output starts directly with the table
            ' markup.
            If fromSearch = 1 Then
                rs = rsInternalCirculars
                htmlfile = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rs = rsMegaSearch
                htmlfile = "MegaList.html"
                tmpStrHTML &= " <html> "
                tmpStrHTML &= " <Head>"
                tmpStrHTML &= " <title> Mega Search List </title>"
                tmpStrHTML &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                tmpStrHTML &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
                tmpStrHTML &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                tmpStrHTML &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                tmpStrHTML &= " </Head>"
                tmpStrHTML &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            ElseIf fromSearch = 0 Then
                htmlfile = "InternalCircularHome.html"
                tmpStrHTML &= " <html> "
                tmpStrHTML &= " <Head>"
                tmpStrHTML &= " <title>Internal Circular List </title>"
                tmpStrHTML &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                tmpStrHTML &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
                tmpStrHTML &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                tmpStrHTML &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                tmpStrHTML &= " </Head>"
                tmpStrHTML &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If


            ' The heading table is the same for every page number.
            tmpStrHTML &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            tmpStrHTML &= " <tr>"
            If pg = 1 Then
                tmpStrHTML &= " <td class=ListHeading>"
                tmpStrHTML &= "<font class=bigfont ><b>Internal Circulars</b></font>"
                tmpStrHTML &= " </td>"
            Else
                tmpStrHTML &= " <td class=ListHeading>"
                tmpStrHTML &= "<font class=bigfont ><b>Internal Circulars</b></font>"
                tmpStrHTML &= " </td>"
            End If
            tmpStrHTML &= " </tr>"
            tmpStrHTML &= " </table>"
            tmpStrHTML &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            tmpStrHTML &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            tmpStrHTML &= " <tr>"
            tmpStrHTML &= " <td class=listnos>"
            tmpStrHTML &= "<font><b><i>Internal </i> Circulars</font></b>"
            tmpStrHTML &= " </table>"
            tmpStrHTML &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            ' With no rows, the page shows only a "not found" message and no paging or column
            ' headings.
            If rs.RecordCount > 0 Then
                Dim pageRecCount As Long

                ' A glPageSize of 0 means no paging: one page holds every record and pg is forced
                ' to 1, so any requested page number is ignored.
                If glPageSize <> 0 Then
                    rs.PageSize = glPageSize
                Else
                    rs.PageSize = rs.RecordCount
                    pg = 1
                End If

                ' Setting AbsolutePage moves the cursor to the first record of that page, so the
                ' row loop below reads from there.
                rs.AbsolutePage = pg
                ' Rows on the page: a full page unless it is the last. Example: 23 records, page
                ' size 10, pg 3 puts AbsolutePosition at 21, giving 23 - 21 + 1 = 3 rows. With no
                ' paging, pg 1 is the only page, so the result is RecordCount.
                If pg = rs.PageCount Then
                    pageRecCount = rs.RecordCount - rs.AbsolutePosition + 1
                Else
                    pageRecCount = glPageSize
                End If

                'Display the lower paging and number of displayed record info
                If glPageSize <> 0 Then
                    tmpStrHTML &= " <tr>"
                    tmpStrHTML &= " <td class=listnos>"
                    ' Shown range runs from (pg-1)*size+1 to (pg-1)*size+pageRecCount. Example: pg
                    ' 3, size 10, 3 rows gives "21 - 23".
                    tmpStrHTML &= " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + pageRecCount & "</b></font> of <font class=smallfont><b>" & rs.RecordCount & "  </b></font>|<br>"
                    If glPageSize <> 0 Then
                        If pg > 1 Then
                            ' Pager links point at htmlfile with pg and
                            ' searchtype=InternalCirculars in the query string. Prev is plain text
                            ' on page 1, and Next is plain text on the last page.
                            tmpStrHTML &= " <a class=pgnolnk href=" & htmlfile & "?pg=" & pg - 1 & "&searchtype=InternalCirculars><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                        Else
                            tmpStrHTML = tmpStrHTML & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                        End If
                        ' Lists every page number, with the current page as bold text instead of a
                        ' link.
                        For cnt As Integer = 1 To rs.PageCount
                            If cnt <> pg Then
                                tmpStrHTML = tmpStrHTML & " <font class=smallfont><b><a class=pgnolnk href=" & htmlfile & "?pg=" & cnt & "&searchtype=InternalCirculars>" & cnt & "</a></b></font>"
                            Else
                                tmpStrHTML = tmpStrHTML & " <font class=smallfont><b>" & cnt & "</b></font>"
                            End If
                        Next
                        If pg < rs.PageCount Then
                            tmpStrHTML = tmpStrHTML & " | <a class=pgnolnk href=" & htmlfile & "?pg=" & pg + 1 & "&searchtype=InternalCirculars>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                        Else
                            tmpStrHTML = tmpStrHTML & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                        End If
                    End If
                    tmpStrHTML = tmpStrHTML & " </td>"
                    tmpStrHTML = tmpStrHTML & " </tr>"
                Else
                    tmpStrHTML = tmpStrHTML & " <tr>"
                    tmpStrHTML = tmpStrHTML & " <td class=listnos>"
                    tmpStrHTML = tmpStrHTML & " Total Entries  " & rs.RecordCount
                    tmpStrHTML = tmpStrHTML & " </td>"
                    tmpStrHTML = tmpStrHTML & " </tr>"
                End If
                'Paging ends here
                tmpStrHTML = tmpStrHTML & " </table>"
                tmpStrHTML = tmpStrHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
                tmpStrHTML = tmpStrHTML & " <tr>"
                tmpStrHTML = tmpStrHTML & " <td>"
                tmpStrHTML = tmpStrHTML & " <table width='100%' cellspacing='2' cellpadding='2'>"
                tmpStrHTML = tmpStrHTML & " <tr class=listheading>"
                tmpStrHTML = tmpStrHTML & " <td class=left width='30%'><b>Internal Circular No</b></td>"
                tmpStrHTML = tmpStrHTML & " <td class=left width='15%'><b>Dated</b></td>"
                tmpStrHTML = tmpStrHTML & " <td class=left width='55%'><b>Subject</b></td>"
                tmpStrHTML = tmpStrHTML & " </tr>"
                'alt color for table
                Dim Alt As Integer = 0
                ' Reads exactly pageRecCount rows from the current position and alternates the
                ' altLight and altDark row classes, starting with altLight.
                For cnt As Long = 0 To pageRecCount - 1
                    If Alt = 0 Then
                        tmpStrHTML = tmpStrHTML & " <tr class=altLight>"
                        Alt = 1
                    Else
                        tmpStrHTML = tmpStrHTML & " <tr class=altDark>"
                        Alt = 0
                    End If
                    ' Each circular number links to InternalCirculars.html with the row's ID, the
                    ' same link form the detail page uses for related rows.
                    tmpStrHTML = tmpStrHTML & " <td class=left width='30%' valign=top><a class=pgnolnk href=InternalCirculars.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("CircularNo").Value & "</a></td>"
                    tmpStrHTML = tmpStrHTML & " <td class=left width='15%' valign=top>" & rs.Fields("CDate").Value & "</td>"
                    tmpStrHTML = tmpStrHTML & " <td class=left width='55%' valign=top>" & rs.Fields("Subject").Value & "</a></td>"
                    tmpStrHTML = tmpStrHTML & " </tr>"
                    rs.MoveNext()
                Next
                tmpStrHTML = tmpStrHTML & " </table>"
                tmpStrHTML = tmpStrHTML & " </td>"
                tmpStrHTML = tmpStrHTML & " </tr>"
                tmpStrHTML = tmpStrHTML & " </table>"
                tmpStrHTML = tmpStrHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
                tmpStrHTML = tmpStrHTML & " <tr>"
                tmpStrHTML = tmpStrHTML & " <td class=listnos>"
                ' Repeats the pager below the table. Without paging only a non-breaking space
                ' fills the cell.
                If glPageSize <> 0 Then
                    If pg > 1 Then
                        tmpStrHTML = tmpStrHTML & " <a class=pgnolnk href=" & htmlfile & "?pg=" & pg - 1 & "&searchtype=InternalCirculars><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        tmpStrHTML = tmpStrHTML & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    For cnt As Integer = 1 To rs.PageCount
                        If cnt <> pg Then
                            tmpStrHTML = tmpStrHTML & " <font class=smallfont><b><a class=pgnolnk href=" & htmlfile & "?pg=" & cnt & "&searchtype=InternalCirculars>" & cnt & "</a></b></font>"
                        Else
                            tmpStrHTML = tmpStrHTML & " <font class=smallfont><b>" & cnt & "</b></font>"
                        End If
                    Next
                    If pg < rs.PageCount Then
                        tmpStrHTML = tmpStrHTML & " | <a class=pgnolnk href=" & htmlfile & "?pg=" & pg + 1 & "&searchtype=InternalCirculars>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        tmpStrHTML = tmpStrHTML & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                Else
                    tmpStrHTML = tmpStrHTML & "&nbsp;"
                End If
                tmpStrHTML = tmpStrHTML & " </td>"
                tmpStrHTML = tmpStrHTML & " </tr>"
                tmpStrHTML = tmpStrHTML & " </table>"
            Else
                ' Seven line breaks above and below centre the "not found" message vertically in
                ' the page body.
                tmpStrHTML = tmpStrHTML & " <table width=100%>"
                tmpStrHTML = tmpStrHTML & " <tr>"
                tmpStrHTML = tmpStrHTML & " <td class=listnos>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <font class=bigfont><b>No Internal Circulars Found in this Category</b></font>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " <br>"
                tmpStrHTML = tmpStrHTML & " </td>"
                tmpStrHTML = tmpStrHTML & " </tr>"
                tmpStrHTML = tmpStrHTML & " </table>"
            End If
            tmpStrHTML = tmpStrHTML & " </body>"
            tmpStrHTML = tmpStrHTML & " </html>"
            Return tmpStrHTML
        Catch ex As Exception
            ' Closes the shared connection if the failure happened while it was open, so the next
            ' caller can open it again, then rethrows.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Writes the detail page for the circular with this ID, plus links to the other rows with the
    ''' same pid, then navigates frmExplorer's browser when fromExplorer is True and frmhtml's
    ''' otherwise.
    ''' </summary>
    Public Sub ShowInternalCircular(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        ' This subroutine opens the required detail Circular and shows it in the web browser
        Try
            Dim rs As New ADODB.Recordset
            Dim rsOthers As New ADODB.Recordset
            Dim ht As String
            Dim str As String
            Dim fs As System.IO.FileStream
            Dim cnt As Long
            Dim fullHTMLPath As String
            ' Each ID gets its own file, for example 42InternalCircularHome.html for ID 42, so
            ' detail pages for different IDs do not overwrite each other.
            If Len(Application.StartupPath) = 3 Then
                fullHTMLPath = Application.StartupPath & "html\" & idName & "InternalCircularHome.html"
            Else
                fullHTMLPath = Application.StartupPath & "\html\" & idName & "InternalCircularHome.html"
            End If
            ' idName is a Long, so the concatenated SQL can only carry a number.
            strSQL = "Select * from InternalCircular where ID=" & idName
            cn.Open()
            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4

            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing 'for disconnect
            cn.Close()

            ht = " <html>"
            ht = ht & " <Head>"
            ' If no row has this ID, reading a field here fails on the empty recordset, and the
            ' Catch rethrows after closing cn.
            ht = ht & " <title> " & rs.Fields("CircularNo").Value & "</title>"
            ht = ht & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            ht = ht & " <link rel='stylesheet' href='ss.css' type='text/css'>"
            ht = ht & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            ht = ht & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            ht = ht & " </Head>"
            ht = ht & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            ht = ht & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            ht = ht & " <tr>"
            ht = ht & " <td class=listheading>"
            ht = ht & " <b>Internal Circulars"
            ht = ht & " </b></p>"
            ht = ht & " </td>"
            ht = ht & " </tr>"
            ht = ht & " </table><img src='transparent.gif' width='1' height='10'>"
            ht = ht & "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Each optional field gets a row only if its text is non-blank. Appending an empty
            ' string turns the field value into text before Trim and Len test it.
            If Len(Trim(rs.Fields("CIRCULARNO").Value & "")) <> 0 Then
                ht = ht & " <tr>"
                ht = ht & " <td width='25%' class=left valign='top'><b>Circular No</b></td>"
                ht = ht & " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & rs.Fields("CIRCULARNO").Value & "</td>"
                ht = ht & " </tr>"
            End If

            If Len(Trim(rs.Fields("CDate").Value & "")) <> 0 Then
                ht = ht & " <tr >"
                ht = ht & " <td width='25%' class=left valign='top'><b>Dated</b></td>"
                ht = ht & " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & rs.Fields("CDate").Value & "</td>"
                ht = ht & " </tr>"
            End If

            If Len(Trim(rs.Fields("Subject").Value & "")) <> 0 Then
                ht = ht & " <tr class=highlight>"
                ht = ht & " <td width='25%' class=left valign='top'><b>Subject</b></td>"
                ht = ht & " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & rs.Fields("Subject").Value & "</td>"
                ht = ht & " </tr>"
            End If

            If Len(Trim(rs.Fields("Reference").Value & "")) <> 0 Then
                ht = ht & " <tr>"
                ht = ht & " <td width='25%' class=left valign='top'><b>References</b></td>"
                ht = ht & " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & rs.Fields("Reference").Value & "</td>"
                ht = ht & " </tr>"
            End If
            ht = ht & " </table>"

            If Len(Trim(rs.Fields("Description").Value & "")) <> 0 Then
                ht = ht & " <br>Description </b>"
                ' The description is the Description field followed directly by the three
                ' MoreDescription fields, with no separator.
                ht = ht & "<br>" & rs.Fields("Description").Value & rs.Fields("MoreDescription").Value & rs.Fields("MoreDescription1").Value & rs.Fields("MoreDescription2").Value
            End If
            If Len(Trim(rs.Fields("Comments").Value & "")) <> 0 Then
                ht = ht & "<table width='100%' border='0' cellspacing='0' class=midtable>"
                ht = ht & " <tr>"
                ht = ht & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                ht = ht & " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & rs.Fields("Comments").Value & "</td>"
                ht = ht & " </tr>"
                ht = ht & " </table>"
            End If

            ht = ht & "<img src='transparent.gif' width='1' height='10'>"
            'Opening Others Table
            str = "select id ,CircularNo as Amendements from InternalCircular where PID= " & rs.Fields("PID").Value & " and id <> " & rs.Fields("ID").Value & " order by gid,id"
            cn.Open()
            rsOthers.CursorLocation = 3
            rsOthers.CursorType = 3
            rsOthers.LockType = 4

            rsOthers.Open(str, cn)
            rsOthers.ActiveConnection = Nothing 'for disconnect
            cn.Close()
            POO = ""
            If rsOthers.RecordCount > 0 Then
                ht = ht & "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                ht = ht & " <tr>"
                ht = ht & " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
                ht = ht & "</b></td>"
                ht = ht & " </tr>"
                ht = ht & " <tr>"
                ht = ht & " <td><img src='transparent.gif' width='1' height='5'></td>"
                ht = ht & " </tr>"
            End If


            ' When there are no related rows this loop does not run and the heading is skipped,
            ' but the closing rows and table tag below are still written.
            For cnt = 0 To rsOthers.RecordCount - 1
                ht = ht & " <tr>"
                ht = ht & "<td>"
                ht = ht & "<p style='padding-left: 10'>"
                ht = ht & "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                ht = ht & "<a href=InternalCirculars.html?id=" & rsOthers.Fields("ID").Value & ">" & rsOthers.Fields("Amendements").Value & "</a></p>"
                ht = ht & "</td>"
                rsOthers.MoveNext()
                ht = ht & " </tr>"
            Next
            ht = ht & " <tr>"
            ht = ht & " <td><img src='transparent.gif' width='1' height='5'></td>"
            ht = ht & " </tr>"
            ht = ht & " </table>"
            ht = ht & "<img src='transparent.gif' width='1' height='10'>"
            ' The link back to the list page is added only when the page is shown in frmhtml's
            ' browser.
            If fromExplorer = False Then
                ht = ht & " <table width=100% class=listnos>"
                ht = ht & " <tr>"
                ht = ht & " <td class=center>"
                ht = ht & " <a href='InternalCircularHome.html'>Show Internal Circulars List</a>"
                ht = ht & " </td>"
                ht = ht & " </tr>"
                ht = ht & " </table>"
            End If
            ' FileMode.Create replaces any earlier file for this ID, so the page is rebuilt from
            ' current data on every call.
            fs = New System.IO.FileStream(fullHTMLPath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Dim sw As New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            sw.WriteLine(ht)

            sw.Close()
            rs.Close()
            rs = Nothing
            rsOthers.Close()
            rsOthers = Nothing
            If fromExplorer = False Then
                frmhtml.WebBrowser.Navigate(fullHTMLPath)
            Else
                frmExplorer.WebBrowser.Navigate(fullHTMLPath)
            End If

        Catch ex As Exception
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Regenerates the list page for the page number in idname, overwrites
    ''' InternalCircularHome.html and shows it in frmhtml's browser.
    ''' </summary>
    Public Sub InternalCircularNavigation(ByVal idname As String)

        Try
            Dim fs As System.IO.FileStream
            ' CLng turns the text into the page number; text that is not numeric raises an error,
            ' which the Catch rethrows.
            Dim htmlText As String = makeHTMLInternalCirculars(CLng(idname), 0)

            If Len(Application.StartupPath) = 3 Then
                fs = New IO.FileStream(Application.StartupPath & "HTML\InternalCircularHome.html", System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Else
                fs = New IO.FileStream(Application.StartupPath & "\HTML\InternalCircularHome.html", System.IO.FileMode.Create, System.IO.FileAccess.Write)
            End If


            Dim sw As New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            sw.WriteLine(htmlText)
            sw.Close()
            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\InternalCircularHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\InternalCircularHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns table rows for one circular rather than a full page. Text fields pass through
    ''' replaceNote, and the result is returned to the caller instead of being written to a file.
    ''' </summary>
    Public Function InternalCircularHistory(ByVal idName As String) As String
        Dim rs As New ADODB.Recordset
        Dim ht As String = ""
        ' notecnt is reset before any replaceNote call in this function.
        notecnt = 0

        Try

            ' Closes cn if a previous caller left it open, because ADO refuses to open a
            ' connection that is already open.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()

            strSQL = "Select * from InternalCircular where ID=" & CLng(idName)
            cn.Open()
            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4

            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing 'for disconnect
            cn.Close()

            ' The output begins with a row, not a table tag, and later closes a table it never
            ' opened. It only forms valid markup inside a table that is already open around it.
            ht &= " <tr>"
            ht &= " <td colspan=3><b><u>INTERNAL CIRCULARS</u></b></td>"
            ht &= " </tr>"

            If Len(Trim(rs.Fields("CIRCULARNO").Value & "")) <> 0 Then
                ht &= " <tr>"
                ht &= " <td width='25%' class=left valign='top'><b>Circular No</b></td>"
                ht &= " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("CIRCULARNO").Value) & "</td>"
                ht &= " </tr>"
            End If

            If Len(Trim(rs.Fields("CDate").Value & "")) <> 0 Then
                ht &= " <tr class=highlight>"
                ht &= " <td width='25%' class=left valign='top'><b>Dated</b></td>"
                ht &= " <td width='2%' valign='top'><b>:</b></td>"
                ht &= " <td width='73%' valign='top'>" & rs.Fields("CDate").Value & "</td>"
                ht &= " </tr>"
            End If

            If Len(Trim(rs.Fields("Subject").Value & "")) <> 0 Then
                ht &= " <tr>"
                ht &= " <td width='25%' class=left valign='top'><b>Subject</b></td>"
                ht &= " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Subject").Value) & "</td>"
                ht &= " </tr>"
            End If

            If Len(Trim(rs.Fields("Reference").Value & "")) <> 0 Then
                ht &= " <tr>"
                ht &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                ht &= " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Reference").Value) & "</td>"
                ht &= " </tr>"
            End If
            ht &= " </table>"

            If Len(Trim(rs.Fields("Description").Value & "")) <> 0 Then
                ht &= " <br>Description </b>"
                ' The four description parts are joined first and passed to replaceNote as one
                ' string.
                ht = ht & "<br>" & replaceNote(rs.Fields("Description").Value & rs.Fields("MoreDescription").Value & rs.Fields("MoreDescription1").Value & rs.Fields("MoreDescription2").Value)
            End If
            ht = ht & "<table width='100%' border='0' cellspacing='0' >"
            If Len(Trim(rs.Fields("Comments").Value & "")) <> 0 Then
                ht &= " <tr>"
                ht &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                ht &= " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                ht &= " </tr>"
            End If
            ' The Popup text is output as stored, without going through replaceNote.
            If Len(Trim(rs.Fields("Popup").Value & "")) <> 0 Then
                ht &= " <tr>"
                ht &= " <td width='25%' class=left valign='top'><b>Note</b></td>"
                ht &= " <td width='2%' valign='top'><b>:</b></td>"
                ht = ht & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                ht &= " </tr>"
            End If

            ht &= " <tr>"
            ht &= " <td >&nbsp;</td>"
            ht &= " </tr>"

            ' The return value is assigned before the recordset is closed, so the built markup is
            ' kept even though rs is released afterwards.
            InternalCircularHistory = ht
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns a complete HTML document with every circular in the table, each followed by a page
    ''' break, using the same field layout as InternalCircularHistory.
    ''' </summary>
    Public Function InternalCircularHistoryTemp() As String
        Dim rs As New ADODB.Recordset
        Dim ht As String = ""
        notecnt = 0

        Try

            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()

            ' Unlike the list query, this takes every row, not one per pid, and uses the same
            ' descending order.
            strSQL = "Select * from InternalCircular order by " & OrderByField
            cn.Open()
            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()

            ht &= "<html>"
            ht &= "<Head>"

            ht &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            ' The styles are inlined instead of linking ss.css.
            ht &= " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            ht &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            ht &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            ht &= "</Head>"
            ht &= " <body >"
            ht &= "<table width='100%' border='0' cellspacing='0'>"

            ht &= " <tr>"
            ht &= " <td colspan=3><b><u>INTERNAL CIRCULARS</u></b></td>"
            ht &= " </tr>"

            ' Iterates over RecordCount rows, moving forward once at the end of each pass.
            For i As Integer = 0 To rs.RecordCount - 1
                ' notecnt is reset for each record, so replaceNote starts from zero for every
                ' circular.
                notecnt = 0
                If Len(Trim(rs.Fields("CIRCULARNO").Value & "")) <> 0 Then
                    ht &= " <tr>"
                    ht &= " <td width='25%' class=left valign='top'><b>Circular No</b></td>"
                    ht &= " <td width='2%' valign='top'><b>:</b></td>"
                    ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("CIRCULARNO").Value) & "</td>"
                    ht &= " </tr>"
                End If
                If Len(Trim(rs.Fields("CDate").Value & "")) <> 0 Then
                    ht &= " <tr class=highlight>"
                    ht &= " <td width='25%' class=left valign='top'><b>Dated</b></td>"
                    ht &= " <td width='2%' valign='top'><b>:</b></td>"
                    ht &= " <td width='73%' valign='top'>" & rs.Fields("CDate").Value & "</td>"
                    ht &= " </tr>"
                End If
                If Len(Trim(rs.Fields("Subject").Value & "")) <> 0 Then
                    ht &= " <tr>"
                    ht &= " <td width='25%' class=left valign='top'><b>Subject</b></td>"
                    ht &= " <td width='2%' valign='top'><b>:</b></td>"
                    ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Subject").Value) & "</td>"
                    ht &= " </tr>"
                End If
                If Len(Trim(rs.Fields("Reference").Value & "")) <> 0 Then
                    ht &= " <tr>"
                    ht &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                    ht &= " <td width='2%' valign='top'><b>:</b></td>"
                    ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Reference").Value) & "</td>"
                    ht &= " </tr>"
                End If
                ' Each record closes the current table and opens a new one below, so the
                ' description sits between two tables and every record keeps a matching open and
                ' close tag.
                ht &= " </table>"

                If Len(Trim(rs.Fields("Description").Value & "")) <> 0 Then
                    ht &= " <br>Description </b>"
                    ht = ht & "<br>" & replaceNote(rs.Fields("Description").Value & rs.Fields("MoreDescription").Value & rs.Fields("MoreDescription1").Value & rs.Fields("MoreDescription2").Value)
                End If
                ht = ht & "<table width='100%' border='0' cellspacing='0' >"
                If Len(Trim(rs.Fields("Comments").Value & "")) <> 0 Then
                    ht &= " <tr>"
                    ht &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    ht &= " <td width='2%' valign='top'><b>:</b></td>"
                    ht = ht & " <td width='73%' valign='top'>" & replaceNote(rs.Fields("Comments").Value) & "</td>"
                    ht &= " </tr>"
                End If
                If Len(Trim(rs.Fields("Popup").Value & "")) <> 0 Then
                    ht &= " <tr>"
                    ht &= " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    ht &= " <td width='2%' valign='top'><b>:</b></td>"
                    ht = ht & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                    ht &= " </tr>"
                End If
                ht &= " <tr>"
                ' The CSS page-break-before on this empty paragraph makes each circular start on a
                ' new page when printed.
                ht &= " <td ><br><br><p style='page-break-before: always'></p></td>"
                ht &= " </tr>"
                rs.MoveNext()

            Next

            ht &= " </table>"
            ht &= "</body>"
            ht &= "</html>"

            InternalCircularHistoryTemp = ht
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            ' Throw without an argument rethrows the caught exception after cn has been closed.
            Throw
        End Try

    End Function
End Module
