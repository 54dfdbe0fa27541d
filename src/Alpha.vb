' Builds the alphabetical commodity index as HTML and shows it in frmhtml.WebBrowser. The rows
' come from the Alphabetical table joined to Schedule, to two Notifications rows and to List.
' alphabeticalLoad and alphabeticalNavigation both call makeHTMLalphabetical, overwrite
' HTML\AlphabeticalHome.html under the startup folder with the result, and navigate the browser to
' that file. makeHTMLalphabetical pages the rows by glPageSize and writes letter and page links
' that carry pg and character in their query strings. AlphabeticalHistoryTemp instead returns one
' unpaged table of every row with no links. Each query opens cn, reads into a detached client-side
' recordset and closes cn again; makeHTMLalphabetical opens cn without checking its state first.
Imports System.IO

Module Alpha

    ''' <summary>
    ''' Holds the SQL text last built by makeHTMLalphabetical. AlphabeticalHistoryTemp declares a
    ''' local of the same name, so it never touches this field.
    ''' </summary>
    Private strSQL As String

    ''' <summary>
    ''' Renders page 1 in the home layout (fromSearch 0) with no letter filter, since character
    ''' keeps its default "0". Errors that reach this method are shown in a message box and are not
    ''' passed on, and Navigate is then skipped.
    ''' </summary>
    Sub alphabeticalLoad()
        Try
            ' A startup path of length 3 is a drive root such as C:\, which already ends in a
            ' backslash. Any other path needs one added before HTML. Apart from that, both
            ' branches do the same work.
            If Len(Application.StartupPath) = 3 Then
                ' FileMode.Create truncates an existing file, so each call replaces the whole page
                ' rather than appending to it.
                Dim f As FileStream = New FileStream(Application.StartupPath & "HTML\AlphabeticalHome.html", FileMode.Create, FileAccess.Write)
                ' Encoding.Default writes with the system ANSI code page. The page's own meta tag
                ' declares windows-1252.
                Dim sw As New StreamWriter(f, System.Text.Encoding.Default)
                sw.Write(makeHTMLalphabetical(1))
                ' Closing the writer flushes the text and closes f. That has to happen before
                ' Navigate so the browser reads the complete file.
                sw.Close()
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\AlphabeticalHome.html")
            Else
                Dim f As FileStream = New FileStream(Application.StartupPath & "\HTML\AlphabeticalHome.html", FileMode.Create, FileAccess.Write)
                Dim sw As New StreamWriter(f, System.Text.Encoding.Default)
                sw.Write(makeHTMLalphabetical(1))
                sw.Close()
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\AlphabeticalHome.html")
            End If

        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' idname is passed as makeHTMLalphabetical's pg argument, so it must convert to a number. For
    ''' example, idname "2" with character "B" renders the second page of headings that begin with
    ''' B, and the default "0" lists every heading. Unlike alphabeticalLoad, errors are thrown to
    ''' the caller instead of being shown here.
    ''' </summary>
    Sub alphabeticalNavigation(ByVal idname As String, Optional ByVal character As String = "0")
        Try
            If Len(Application.StartupPath) = 3 Then
                Dim f As FileStream = New FileStream(Application.StartupPath & "HTML\AlphabeticalHome.html", FileMode.Create, FileAccess.Write)
                Dim sw As New StreamWriter(f, System.Text.Encoding.Default)
                ' WriteLine adds a trailing line break that Write in alphabeticalLoad does not.
                ' For the same arguments the HTML is otherwise identical.
                sw.WriteLine(makeHTMLalphabetical(idname, 0, character))
                sw.Close()
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\AlphabeticalHome.html")
            Else
                Dim f As FileStream = New FileStream(Application.StartupPath & "\HTML\AlphabeticalHome.html", FileMode.Create, FileAccess.Write)
                Dim sw As New StreamWriter(f, System.Text.Encoding.Default)
                sw.WriteLine(makeHTMLalphabetical(idname, 0, character))
                sw.Close()
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\AlphabeticalHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Returns one page of the index as an HTML string. pg is the 1-based page number, and
    ''' character is the heading prefix, where "0" means no filter. fromSearch picks the row source
    ''' and layout: 0 uses this query with a full head and AlphabeticalHome.html links; 1 uses
    ''' rsAlphabetical with Searchlist.html links and no head; 2 uses rsAlphaSearch with
    ''' AlphaSearchList.html links. On any error it closes cn, shows a message and returns Nothing.
    ''' </summary>
    Function makeHTMLalphabetical(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0, Optional ByVal character As String = "0") As String


        Dim numRecords As Long
        Dim Data As String
        Dim strDateTo As String
        Dim strListLink As String
        Dim strfilename As String
        Dim rs As New ADODB.Recordset
        Try
            ' The two queries differ only in the WHERE clause. Both sort by Heading and then by
            ' DateTo, so a heading that repeats lists its periods in DateTo order.
            If character = "0" Then
                strSQL = "SELECT Schedule.ID, Schedule.ScheduleID, Alphabetical.CompositionRate, Alphabetical.ID, Alphabetical.Heading, Alphabetical.SubHeading, Alphabetical.RateofSalesTax, Alphabetical.RateOFPurchaseTax, Alphabetical.PID, Alphabetical.GID, Alphabetical.References, Alphabetical.DateFrom, Alphabetical.DateTo, Schedule.ScheduleType, Notifications.ID,Notifications.ShortNo, Notifications_1.ID,Notifications_1.ShortNo as ShortNo1,List.Id as ListID"
                strSQL = strSQL & " FROM (((Alphabetical LEFT JOIN Schedule ON Alphabetical.ScheduleID = Schedule.ID) LEFT JOIN Notifications ON Alphabetical.NotificationID = Notifications.ID) LEFT JOIN Notifications AS Notifications_1 ON Alphabetical.NotificationID1 = Notifications_1.ID) LEFT JOIN List ON Alphabetical.ListID = List.ID"
                strSQL = strSQL & " order by Alphabetical.Heading,Alphabetical.DateTo"
            Else
                strSQL = "SELECT Schedule.ID, Schedule.ScheduleID, Alphabetical.CompositionRate, Alphabetical.ID, Alphabetical.Heading, Alphabetical.SubHeading, Alphabetical.RateofSalesTax, Alphabetical.RateOFPurchaseTax, Alphabetical.PID, Alphabetical.GID, Alphabetical.References, Alphabetical.DateFrom, Alphabetical.DateTo, Schedule.ScheduleType, Notifications.ID,Notifications.ShortNo, Notifications_1.ID,Notifications_1.ShortNo as ShortNo1,List.Id as ListID"
                strSQL = strSQL & " FROM (((Alphabetical LEFT JOIN Schedule ON Alphabetical.ScheduleID = Schedule.ID) LEFT JOIN Notifications ON Alphabetical.NotificationID = Notifications.ID) LEFT JOIN Notifications AS Notifications_1 ON Alphabetical.NotificationID1 = Notifications_1.ID) LEFT JOIN List ON Alphabetical.ListID = List.ID"
                ' Single quotes in character are doubled so the value stays inside the SQL
                ' literal. The trailing % makes this a prefix match: character B gives 'B%', which
                ' keeps only headings starting with B.
                strSQL = strSQL & " where Alphabetical.Heading like '" & Replace(character, "'", "''") & "%' order by Alphabetical.Heading,Alphabetical.DateTo"
            End If
            ' cn is opened with no state check, so it must already be closed when this runs. If
            ' anything fails, the catch block closes it.
            cn.Open()
            With rs
                ' A client-side static cursor supplies the RecordCount, PageSize and AbsolutePage
                ' values the paging relies on. It also allows the recordset to be detached from
                ' cn.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                .LockType = ADODB.LockTypeEnum.adLockOptimistic
                .Open(strSQL, cn)
                ' Clearing ActiveConnection disconnects the recordset, so cn can be closed at once
                ' while the rows stay readable.
                .ActiveConnection = Nothing
            End With
            cn.Close()

            ' In both search modes the rows come from rsAlphabetical or rsAlphaSearch instead of
            ' the query just run, so character does not filter them, although it is still copied
            ' into the paging links. The assignment shares the recordset object, so MoveNext below
            ' advances that shared recordset's position.
            If fromSearch = 1 Then
                rs = rsAlphabetical
                ' Mode 1 writes no html, head or body start tags, so the returned text begins with
                ' the title table.
                strfilename = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rs = rsAlphaSearch
                strfilename = "AlphaSearchList.html"
                ' Data is still unassigned at this point; concatenating onto it yields just the
                ' appended text.
                Data = Data & " <html>"
                Data = Data & " <Head>"
                Data = Data & " <title> Search Alphabetical Index </title>"
                Data = Data & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                Data = Data & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                Data = Data & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                Data = Data & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                Data = Data & " </Head>"
                Data = Data & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10'>"
            ElseIf fromSearch = 0 Then
                strfilename = "AlphabeticalHome.html"
                Data = ""
                Data = Data & " <html>"
                Data = Data & " <Head>"
                Data = Data & " <title> Alphabetical Index </title>"
                Data = Data & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                Data = Data & " <link rel='stylesheet' href='ss.css' type='text/css;'>"
                Data = Data & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                Data = Data & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                Data = Data & " </Head>"
                Data = Data & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10'>"
            End If

            ' An empty recordset skips all paging setup, so AbsolutePage is never set on it, and
            ' numRecords 0 makes the row loop write nothing.
            If rs.RecordCount > 0 Then
            ' A glPageSize of 0 turns paging off. One page then holds every record, and pg is
            ' forced to 1 whatever page was requested.
            If glPageSize <> 0 Then
                rs.PageSize = glPageSize
            Else
                rs.PageSize = rs.RecordCount
                pg = 1
            End If
            ' AbsolutePage moves the cursor to the first record of page pg, which is where the row
            ' loop starts reading.
            rs.AbsolutePage = pg
            ' The last page may be short. With glPageSize 20 and 45 records, page 3 starts at
            ' position 41, so numRecords is 45 - 41 + 1 = 5, while pages 1 and 2 get the full 20.
            ' With paging off, pg 1 is also the last page, so numRecords equals RecordCount.
            If pg = rs.PageCount Then
                numRecords = rs.RecordCount - rs.AbsolutePosition + 1
            Else
                numRecords = glPageSize
            End If
            Else
                numRecords = 0
            End If

            Data = Data & " <table width='100%' border='0' cellspacing='5' cellpadding='0'>"
            Data = Data & " <tr>"
            If pg = 1 Then
                Data = Data & " <td class=ListHeading>"
                Data = Data & " <font class=bigfont ><b>Alphabetical Index</b></font>"
                Data = Data & " </td>"
            Else
                Data = Data & " <td class=ListHeading>"
                Data = Data & " <font class=bigfont ><b>Alphabetical Index</b></font>"
                Data = Data & " </td>"
            End If
            Data = Data & " </tr>"
            Data = Data & " </table>"

            'navigation  A B C D ............Z
            Data = Data & " <table width=100% cellspacing='5' cellpadding='0'>"
            Data = Data & " <tr>"
            Data = Data & " <td class=listnos><b>"
            ' Each letter link asks for page 1 with character set to that letter. The ALL link
            ' passes character 0, the value that drops the WHERE clause.
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=A> A</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=B> B</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=C> C</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=D> D</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=E> E</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=F> F</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=G> G</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=H> H</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=I> I</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=J> J</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=K> K</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=L> L</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=M> M</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=N> N</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=O> O</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=P> P</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=Q> Q</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=R> R</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=S> S</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=T> T</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=U> U</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=V> V</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=W> W</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=X> X</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=Y> Y</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=Z> Z</a>"
            Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=1&searchtype=alphabetical&character=0> ALL</a>|"
            Data = Data & " </b></td>"
            Data = Data & " </tr>"
            Data = Data & " </table>"

            Data = Data & " <table width='100%' cellspacing='5' cellpadding='0'>"
            ' With paging on, the top bar shows a page summary and links; with paging off it shows
            ' only the total count.
            If glPageSize <> 0 Then
                Data = Data & " <tr>"
                Data = Data & " <td class=listnos>"
                ' The shown range comes from pg and numRecords. With glPageSize 20 and 45 records,
                ' page 2 reads 21 - 40 and page 3 reads 41 - 45.
                Data = Data & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rs.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & ((pg - 1) * glPageSize + 1) & " - " & (((pg - 1) * glPageSize) + numRecords) & "</b></font> of <font class=smallfont><b>" & rs.RecordCount & "  </b></font>|<br>"
                If glPageSize <> 0 Then
                    ' Prev is a link only after page 1, and Next only before the last page. At
                    ' either end the same image is written as plain text. Every link repeats the
                    ' current character, so paging stays within the chosen letter.
                    If pg > 1 Then
                        Data = Data & " <a class=pgnolnk href=" & strfilename & "?pg=" & pg - 1 & "&searchtype=alphabetical&character=" & character & "><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        Data = Data & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    ' Every page number is written, so this bar grows with PageCount. The current
                    ' page appears as bold text without a link.
                    For PgNo As Integer = 1 To rs.PageCount
                        If PgNo <> pg Then
                            Data = Data & " <font class=smallfont><b><a class=pgnolnk href=" & strfilename & "?pg=" & PgNo & "&searchtype=alphabetical&character=" & character & ">" & PgNo & "</a></b></font>"
                        Else
                            Data = Data & " <font class=smallfont><b>" & PgNo & "</b></font>"
                        End If
                    Next PgNo
                    If pg < rs.PageCount Then
                        Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=" & pg + 1 & "&searchtype=alphabetical&character=" & character & ">Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        Data = Data & " | Next <img src='nexentry.gif' border='0' align='absmiddle'>"
                    End If
                End If
                Data = Data & " </td>"
                Data = Data & " </tr>"
            Else
                Data = Data & " <tr>"
                Data = Data & " <td class=listnos>"
                ' This count covers every row, which matches the single page written below when
                ' paging is off.
                Data = Data & " Total Entries  " & rs.RecordCount
                Data = Data & " </td>"
                Data = Data & " </tr>"
            End If
            Data = Data & " </table>"


            Data = Data & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            Data = Data & " <tr>"
            Data = Data & " <td>"
            Data = Data & " <table width='100%' cellspacing='2' cellpadding='2'>"

            Data = Data & " <tr class=listheading>"
            Data = Data & " <td class=left width='30%'><b>Commodity</b></td>"
            Data = Data & " <td width='12%' class=center><b>Period</b></td>"
            Data = Data & " <td width='10%' class=center><b>Sch Entry</b></td>"
            Data = Data & " <td width='10%' class=center><b>Sch Rate</b></td>"
            Data = Data & " <td width='10%' class=center><b>Ref. Noti Entry</b></td>"
            Data = Data & " <td width='10%' class=center><b>Noti Rate</b></td>"
            Data = Data & " <td width='10%' class=center><b>Comp. Rate</b></td>"
            Data = Data & " <td width='10%' class=center><b>Reference</b></td>"
            Data = Data & " </tr>"

            Dim X As Integer = 0
            ' Reads numRecords rows onward from the position set by AbsolutePage.
            For i = 0 To numRecords - 1
                ' X alternates between 0 and 1, so rows take altLight and altDark in turn,
                ' starting with altLight.
                If X = 0 Then
                    Data = Data & " <tr class=altLight>"
                    X = 1
                Else
                    Data = Data & " <tr class=altDark>"
                    X = 0
                End If

                ' A DateTo that is not a date, such as a null, marks an open-ended period and is
                ' shown as Till Date.
                If IsDate(rs.Fields("DateTo").Value) Then
                    strDateTo = rs.Fields("DateTo").Value
                Else
                    strDateTo = "Till Date"
                End If

                ' The list link is added only when ListID is neither null nor empty. It sits
                ' inside the schedule anchor, after the schedule entry.
                If IsDBNull(rs.Fields("ListID").Value) Then
                    strListLink = ""
                Else
                    If Len(rs.Fields("ListID").Value) <> 0 Then
                        strListLink = "<br><a class=pgnolnk href=PrintableList.html?id=" & rs.Fields("Listid").Value & ">List - " & rs.Fields("ListID").Value & "</a>"
                    Else
                        strListLink = ""
                    End If
                End If

                Data = Data & " <td width='30%' class=left valign=top>" & rs.Fields("Heading").Value & "</td>"
                Data = Data & " <td width='12%' valign=top class=center>" & rs.Fields("DateFrom").Value & "<br>" & strDateTo & "</td>"
                ' The link target is Schedule-<ScheduleType>.html with the schedule id. The select
                ' returns several ID columns, so the schedule and notification ids are read by
                ' table-qualified name.
                Data = Data & " <td width='10%' valign=top class=center><a class=pgnolnk href=Schedule-" & rs.Fields("ScheduleType").Value & ".html?id=" & rs.Fields("schedule.id").Value & ">" & rs.Fields("ScheduleID").Value & strListLink & "</a></td>"
                Data = Data & " <td width='10%' valign=top class=center>" & rs.Fields("RateOFSalesTax").Value & "</td>"
                ' This cell is left open so a second notification can follow it. That happens when
                ' ShortNo1 is neither null nor empty: it is added after a comma and then the cell
                ' closes.
                Data = Data & " <td width='10%' valign=top class=center><a class=pgnolnk href=Notifications.html?id=" & rs.Fields("Notifications.id").Value & ">" & rs.Fields("ShortNo").Value & "</a>"
                If IsDBNull(rs.Fields("ShortNo1").Value) = True Then
                    Data = Data & "</td>"
                Else
                    If Len(rs.Fields("ShortNo1").Value) <> 0 Then
                        Data = Data & ", <a class=pgnolnk href=Notifications.html?id=" & rs.Fields("Notifications_1.id").Value & ">" & rs.Fields("ShortNo1").Value & "</a></td>"
                    Else
                        Data = Data & "</td>"
                    End If
                End If
                Data = Data & " <td width='10%' valign=top class=center>" & rs.Fields("RateOFPurchaseTax").Value & "</td>"
                Data = Data & " <td width='8%' valign=top class=center>" & rs.Fields("CompositionRate").Value & "</td>"
                Data = Data & " <td width='10%' valign=top class=center>" & rs.Fields("References").Value & "</td>"
                Data = Data & " </tr>"
                ' Reading stops on the loop count, not on EOF, so numRecords must not exceed the
                ' rows left from the position that AbsolutePage set.
                rs.MoveNext()
            Next
            Data = Data & " </table>"
            Data = Data & " </td>"
            Data = Data & " </tr>"
            Data = Data & " </table>"

            Data = Data & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            Data = Data & " <tr>"
            Data = Data & " <td class=listnos>"


            ' The bottom bar repeats the top bar's Prev, page number and Next links. With paging
            ' off it holds only a non-breaking space.
            If glPageSize <> 0 Then
                If pg > 1 Then
                    Data = Data & " <a class=pgnolnk href=" & strfilename & "?pg=" & pg - 1 & "&searchtype=alphabetical&character=" & character & "><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    Data = Data & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                For PgNo As Integer = 1 To rs.PageCount
                    If PgNo <> pg Then
                        Data = Data & " <font class=smallfont><b><a class=pgnolnk href=" & strfilename & "?pg=" & PgNo & "&searchtype=alphabetical&character=" & character & ">" & PgNo & "</a></b></font>"
                    Else
                        Data = Data & " <font class=smallfont><b>" & PgNo & "</b></font>"
                    End If
                Next PgNo
                If pg < rs.PageCount Then
                    Data = Data & " | <a class=pgnolnk href=" & strfilename & "?pg=" & pg + 1 & "&searchtype=alphabetical&character=" & character & ">Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    Data = Data & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            Else
                Data = Data & "&nbsp;"
            End If
            Data = Data & " </td>"
            Data = Data & " </tr>"


            Data = Data & " </body>"
            Data = Data & " </html>"
            makeHTMLalphabetical = Data

        Catch ex As Exception
            ' cn is closed only if the failure left it open. The function then returns Nothing, so
            ' callers write a page file with no HTML in it.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            MessageBox.Show("Error:" & ex.Message(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Returns the whole index as one printable HTML table with inline styles, no links and no
    ''' paging. SortCommWise True lists every entry by heading. False keeps only entries that join
    ''' to a Schedule row and orders them by schedule type, PID, gid and id. Errors close cn and are
    ''' rethrown with Throw, which keeps the original stack trace.
    ''' </summary>
    Function AlphabeticalHistoryTemp(Optional ByVal SortCommWise As Boolean = True) As String
        Dim Data As String
        Dim temprs As New ADODB.Recordset
        Dim strSQL As String
        Data = ""
        Try
            ' Both queries select the same columns as makeHTMLalphabetical, so the field names
            ' read below match. Only the Schedule join and the ordering differ.
            If SortCommWise = True Then
                strSQL = "SELECT Schedule.ID, Schedule.ScheduleID, Alphabetical.CompositionRate, Alphabetical.ID, Alphabetical.Heading, Alphabetical.SubHeading, Alphabetical.RateofSalesTax, Alphabetical.RateOFPurchaseTax, Alphabetical.PID, Alphabetical.GID, Alphabetical.References, Alphabetical.DateFrom, Alphabetical.DateTo, Schedule.ScheduleType, Notifications.ID,Notifications.ShortNo, Notifications_1.ID,Notifications_1.ShortNo as ShortNo1,List.Id as ListID"
                strSQL = strSQL & " FROM (((Alphabetical LEFT JOIN Schedule ON Alphabetical.ScheduleID = Schedule.ID) LEFT JOIN Notifications ON Alphabetical.NotificationID = Notifications.ID) LEFT JOIN Notifications AS Notifications_1 ON Alphabetical.NotificationID1 = Notifications_1.ID) LEFT JOIN List ON Alphabetical.ListID = List.ID"
                strSQL = strSQL & " order by Alphabetical.Heading"
            Else
                strSQL = "SELECT Schedule.ID, Schedule.ScheduleID, Alphabetical.CompositionRate, Alphabetical.ID, Alphabetical.Heading, Alphabetical.SubHeading, Alphabetical.RateofSalesTax, Alphabetical.RateOFPurchaseTax, Alphabetical.PID, Alphabetical.GID, Alphabetical.References, Alphabetical.DateFrom, Alphabetical.DateTo, Schedule.ScheduleType, Notifications.ID,Notifications.ShortNo, Notifications_1.ID,Notifications_1.ShortNo as ShortNo1,List.Id as ListID"
                ' The INNER JOIN drops every entry whose ScheduleID matches no Schedule row.
                strSQL = strSQL & " FROM (((Alphabetical INNER JOIN Schedule ON Alphabetical.ScheduleID = Schedule.ID) LEFT JOIN Notifications ON Alphabetical.NotificationID = Notifications.ID) LEFT JOIN Notifications AS Notifications_1 ON Alphabetical.NotificationID1 = Notifications_1.ID) LEFT JOIN List ON Alphabetical.ListID = List.ID"
                ' val makes gid and id sort by numeric value, so 10 comes after 9 rather than
                ' before 2.
                strSQL = strSQL & " order by schedule.scheduletype, schedule.PID ,val(schedule.gid),val(schedule.id)"
            End If
            ' An open connection is closed first. That avoids an error from opening it
            ' twice.
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            ' cn stays open only for the Open call below. The detached recordset is read after
            ' cn.Close.
            cn.Open()
            With temprs
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                .LockType = ADODB.LockTypeEnum.adLockOptimistic
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With
            cn.Close()


            Data = Data & "<html>"
            Data = Data & "<Head>"
            Data = Data & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"

            ' The styles are written inline, and unlike makeHTMLalphabetical no ss.css link is
            ' written.
            Data = Data & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            Data = Data & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            Data = Data & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            Data = Data & "</Head>"

            Data = Data & " <body >"
            Data = Data & "<table  width='100%' border='0' cellspacing='0'>"
            Data = Data & " <tr>"
            Data = Data & " <td colspan=3><b><u> Alphabetical Index </u> </b></td>"
            Data = Data & " </tr>"


            Data = Data & " </table>"
            Data = Data & " <table style='border-collapse:collapse' width='100%' cellspacing='0' cellpadding='0' border=1>"
            Data = Data & " <tr class=listheading>"
            Data = Data & " <td width='30%'><b>Commodity</b></td>"
            Data = Data & " <td width='12%' align=center><b>Period</b></td>"
            Data = Data & " <td width='10%' align=center><b>Sch Entry</b></td>"
            Data = Data & " <td width='10%' align=center><b>Sch Rate</b></td>"
            Data = Data & " <td width='10%' align=center><b>Noti Entry</b></td>"
            Data = Data & " <td width='10%' align=center><b>Noti Rate</b></td>"
            Data = Data & " <td width='10%' align=center><b>Composition Rate</b></td>"
            Data = Data & " </tr>"
            With temprs
                ' All RecordCount rows are read. The new recordset starts on its first row, so no
                ' positioning is needed.
                For i = 0 To .RecordCount - 1
                    Data = Data & " <tr >"
                    Data = Data & " <td width='30%' valign=top>" & .Fields("Heading").Value & "</td>"
                    ' DateTo is written as stored, without the Till Date text that
                    ' makeHTMLalphabetical substitutes.
                    Data = Data & " <td width='12%' valign=top align=center>" & .Fields("DateFrom").Value & "<br>" & .Fields("DateTo").Value & "</td>"
                    ' Null values become &nbsp; so every bordered cell has content. "List - n"
                    ' follows the schedule entry with no separator and is shown whenever ListID is
                    ' not null.
                    Data = Data & " <td width='10%' valign=top align=center>" & IIf(IsDBNull(.Fields("ScheduleID").Value) = True, "&nbsp;", .Fields("ScheduleID").Value) & IIf(IsDBNull(.Fields("ListId").Value) = True, "", "List - " & .Fields("ListID").Value) & "</td>"
                    Data = Data & " <td width='10%' valign=top align=center>" & IIf(IsDBNull(.Fields("RateofSalesTax").Value) = True, "&nbsp;", .Fields("RateofSalesTax").Value) & "</td>"
                    Data = Data & " <td width='10%' valign=top align=center>" & IIf(IsDBNull(.Fields("ShortNo").Value) = True, "&nbsp;", .Fields("ShortNo").Value)
                    ' A ShortNo1 that is present but empty just closes the cell; a non-empty one
                    ' is appended after a comma.
                    If IsDBNull(.Fields("ShortNo1").Value) <> True Then
                        If .Fields("ShortNo1").Value <> "" Then
                            Data = Data & "," & IIf(IsDBNull(.Fields("ShortNo1").Value) = True, "&nbsp;", .Fields("ShortNo1").Value) & "</td>"
                        Else
                            Data = Data & "</td>"
                        End If
                    Else
                        ' With no second notification the cell ends with &nbsp; after the first
                        ' short number.
                        Data = Data & IIf(IsDBNull(.Fields("ShortNo1").Value) = True, "&nbsp;", .Fields("ShortNo1").Value) & "</td>"
                    End If

                    Data = Data & " <td width='10%' valign=top align=center>" & IIf(IsDBNull(.Fields("RateofPurchaseTax").Value) = True, "&nbsp;", .Fields("RateofPurchaseTax").Value) & "</td>"
                    Data = Data & " <td width='10%' valign=top align=center>" & IIf(IsDBNull(.Fields("CompositionRate").Value) = True, "&nbsp;", .Fields("CompositionRate").Value) & "</td>"
                    Data = Data & " </tr>"
                    .MoveNext()
                Next
            End With
            Data = Data & "</table>"
            Data = Data & "</body>"
            Data = Data & "</html>"
            AlphabeticalHistoryTemp = Data
            ' The recordset is closed only after the result is assigned. On error it is not closed
            ' here, because the catch block closes only cn.
            temprs.Close()
            temprs = Nothing
        Catch ex As Exception
            If cn.State = ADODB.ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function

End Module
