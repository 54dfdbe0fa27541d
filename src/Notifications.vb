' Builds the notification pages as HTML strings from the Notifications table through ADODB, writes
' them under the application's HTML folder and points a WebBrowser control at the file.
' NotificationLoad and NotificationNavigation write NotificationHome.html from
' makeHTMLNotification. That method either runs the query setNotificationstr picks from
' frmhtml.mnuName or reuses a search recordset, then renders one page of rows with pager links.
' ShowNotification writes one record's detail page plus links to the other rows that share its
' PID. NotificationHistoryTemp and NotificationHistory return detail markup for all records or for
' one record, without writing a file. Every query here opens the shared connection cn, reads into
' a client-side recordset, detaches it and closes cn again, so cn has to be closed between calls.
Imports ADODB
Imports System.IO

Module Notifications

    ''' <summary>
    ''' Shared by makeHTMLNotification (list mode) and NotificationHistory, and each overwrites it.
    ''' ShowNotification and NotificationHistoryTemp declare a local strSQL that hides this field.
    ''' </summary>
    Private strSQL As String
    ''' <summary>
    ''' Period-of-operation text is held at module level and is cleared before each row is built.
    ''' When a row's DateFrom is empty, only the end of the range is shown.
    ''' </summary>
    Private POO As String
    ''' <summary>
    ''' Spells the same ordering the list queries write out inline. val(pid) sorts pid by its
    ''' numeric value, so pid 10 comes ahead of 9 in descending order instead of being compared as
    ''' text, where "10" sorts below "9". gid and then id, both descending, break ties within a pid.
    ''' </summary>
    Const OrderByField As String = "val(pid) desc, gid desc, id desc"


    'Notification Home Page
    Public Sub NotificationLoad()

        ' Writes page 1 of the current menu's list to NotificationHome.html and navigates frmhtml
        ' to it. The integer 1 passed below is converted implicitly to makeHTMLNotification's
        ' string parameter pg.
        Dim fl As Object
        Dim objWriter As StreamWriter

        Try
            ' A StartupPath of length three is a drive root such as C:\, which already ends in a
            ' backslash. Any longer path has no trailing separator, so one is added before HTML\.
            ' The same test is repeated for navigation below.
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates an existing NotificationHome.html, so each call
                ' replaces the previous list page. If makeHTMLNotification then throws, the file
                ' is left truncated.
                fl = New FileStream(Application.StartupPath & "HTML\NotificationHome.html", FileMode.Create, FileAccess.Write)
            Else
                fl = New FileStream(Application.StartupPath & "\HTML\NotificationHome.html", FileMode.Create, FileAccess.Write)
            End If
            ' The page is written in the system's ANSI code page (Encoding.Default). The page's
            ' head declares windows-1252.
            objWriter = New StreamWriter(fl, System.Text.Encoding.Default)
            ' The whole page is built as one string in memory before any byte is written.
            objWriter.Write(makeHTMLNotification(1))
            ' Closing the writer flushes it and closes fl too. The Finally closes fl a second
            ' time, which a FileStream accepts without error.
            objWriter.Close()
            ' Navigation happens only after the writer is closed, so the browser reads the
            ' complete file rather than a partly flushed one.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\NotificationHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\NotificationHome.html")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' fl stays Nothing when the FileStream constructor throws, and this check keeps the
            ' Finally from raising a second error over the first.
            If fl IsNot Nothing Then fl.Close()
        End Try

    End Sub
    Public Function Html2Text(ByVal Data As String) As String
        Try
            ' Late-bound, so this needs Option Strict Off and resolves every member call on
            ' objHtmlFile at run time.
            Dim objHtmlFile

            ' The COM "htmlfile" class is the MSHTML document object. Writing Data into it makes
            ' the browser engine parse the markup.
            objHtmlFile = CreateObject("htmlfile")
            objHtmlFile.Open()
            objHtmlFile.Write(Data)
            ' innerText gives the rendered text with tags removed and entities decoded. For
            ' example, Data "<b>a</b> &amp; b" yields "a & b".
            Html2Text = objHtmlFile.body.innerText
        Catch ex As Exception
            Throw
        End Try
    End Function
    'Builds the list query for the selected menu
    Public Function setNotificationstr() As String
        ' Starts empty, so a menu name that matches none of the cases below returns an empty query
        ' string.
        Dim strQuery As String = ""
        Select Case frmhtml.mnuName

            Case "NotificationAll"
                ' Keeps the current rows of each pid group. A row passes the first test when its
                ' gid is non-zero and equals the largest gid among rows with its pid. It passes
                ' the second test when the gid values of its pid sum to zero and it has the
                ' largest id there. For pid 5 with (id 11, gid 0), (12, 1), (13, 2), only id 13 is
                ' listed. For pid 7 with (20, 0), (21, 0), only id 21 is listed. Two rows sharing
                ' a non-zero maximum gid are both listed.
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                                & " WHERE (((m.ID) In" _
                                & " (select id from Notifications a " _
                                & " where gid = " _
                                & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                                & " and a.pid=m.pid and  gid<>0)" _
                                & " Or (m.ID) In (select max(id ) from Notifications sub " _
                                & " where sub.pid=m.pid " _
                                & " having sum(gid)=0 ))) order by  val(pid) desc,gid desc,id desc"


            Case "NotificationAct"
                ' Same selection as NotificationAll, limited to rows whose Actwise flag is true.
                ' The cases below differ only in which flag column they test: Rulewise,
                ' Circularwise, Schedulewise, Listwise, ddqwise and Formwise.
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                         & " WHERE (Actwise =true) and (((m.ID) In" _
                         & " (select id from Notifications a " _
                         & " where gid = " _
                         & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                         & " and a.pid=m.pid and  gid<>0)" _
                         & " Or (m.ID) In (select max(id ) from Notifications sub " _
                         & " where sub.pid=m.pid " _
                         & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"

            Case "NotificationRule"
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                               & " WHERE (Rulewise =true) and (((m.ID) In" _
                               & " (select id from Notifications a " _
                               & " where gid = " _
                               & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                               & " and a.pid=m.pid and  gid<>0)" _
                               & " Or (m.ID) In (select max(id ) from Notifications sub " _
                               & " where sub.pid=m.pid " _
                               & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"

            Case "NotificationCircular"
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                                & " WHERE (Circularwise =true) and (((m.ID) In" _
                                & " (select id from Notifications a " _
                                & " where gid = " _
                                & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                                & " and a.pid=m.pid and  gid<>0)" _
                                & " Or (m.ID) In (select max(id ) from Notifications sub " _
                                & " where sub.pid=m.pid " _
                                & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"
            Case "NotificationSchedule"
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                                 & " WHERE (Schedulewise =true) and (((m.ID) In" _
                                 & " (select id from Notifications a " _
                                 & " where gid = " _
                                 & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                                 & " and a.pid=m.pid and  gid<>0)" _
                                 & " Or (m.ID) In (select max(id ) from Notifications sub " _
                                 & " where sub.pid=m.pid " _
                                 & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"

            Case "NotificationmyList"
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                                  & " WHERE (Listwise =true) and (((m.ID) In" _
                                  & " (select id from Notifications a " _
                                  & " where gid = " _
                                  & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                                  & " and a.pid=m.pid and  gid<>0)" _
                                  & " Or (m.ID) In (select max(id ) from Notifications sub " _
                                  & " where sub.pid=m.pid " _
                                  & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"
            Case "NotificationDDQ"
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                                   & " WHERE (ddqwise =true) and (((m.ID) In" _
                                   & " (select id from Notifications a " _
                                   & " where gid = " _
                                   & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                                   & " and a.pid=m.pid and  gid<>0)" _
                                   & " Or (m.ID) In (select max(id ) from Notifications sub " _
                                   & " where sub.pid=m.pid " _
                                   & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"
            Case "NotificationForm"
                strQuery = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption From Notifications m" _
                                   & " WHERE (Formwise =true) and (((m.ID) In" _
                                   & " (select id from Notifications a " _
                                   & " where gid = " _
                                   & "(select max(gid) from Notifications b where a.pid=b.pid  ) " _
                                   & " and a.pid=m.pid and  gid<>0)" _
                                   & " Or (m.ID) In (select max(id ) from Notifications sub " _
                                   & " where sub.pid=m.pid " _
                                   & " having sum(gid)=0 ))) order by val(pid) desc,gid desc,id desc"
        End Select
        ' makeHTMLNotification reads this result only in list mode (fromSearch 0), where it is
        ' opened on cn as is.
        setNotificationstr = strQuery
    End Function

    'Show list page if it is selected from other document
    Public Sub NotificationNavigation(ByVal idname As String, Optional ByVal fromSearch As Integer = 0, Optional ByVal character As String = "0")
        ' Same truncate, write and navigate sequence as NotificationLoad, but for page idname.
        ' fromSearch and character are accepted but not passed on. makeHTMLNotification therefore
        ' runs with its defaults: fromSearch 0, meaning the menu query, and character "0".
        Dim fl As Object
        Dim objWriter As StreamWriter

        Try
            If Application.StartupPath.Length = 3 Then
                fl = New FileStream(Application.StartupPath & "HTML\NotificationHome.html", FileMode.Create, FileAccess.Write)
            Else
                fl = New FileStream(Application.StartupPath & "\HTML\NotificationHome.html", FileMode.Create, FileAccess.Write)
            End If
            objWriter = New StreamWriter(fl, System.Text.Encoding.Default)

            objWriter.WriteLine(makeHTMLNotification(idname))
            objWriter.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\NotificationHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\NotificationHome.html")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If fl IsNot Nothing Then fl.Close()
        End Try
    End Sub


    'make a  html page for all  records
    Public Function makeHTMLNotification(ByVal pg As String, Optional ByVal fromSearch As Integer = 0, Optional ByVal character As String = "0") As String

        ' pg is a page number held as a string and compared with integers through implicit
        ' conversion. fromSearch picks the row source: 0 runs setNotificationstr's query, 1 reads
        ' rsNotifications and 2 reads rsMegaSearch. Modes 1 and 2 need their recordset already
        ' open with rows before this is called.
        Dim rsList As New ADODB.Recordset
        ' Reused as the counter for both pager loops and for the row loop.
        Dim r As Integer
        Dim list As String = ""
        Dim page As String
        ' Appended to every pager link. Only list mode gives it a value ("&character=" plus
        ' character); both search modes leave it empty.
        Dim addParam As String
        ' 0 means the next row gets class altLight and 1 means altDark. It flips after each row.
        Dim parityColor As Integer
        ' Number of rows read from the current page: glPageSize on every page but the last, and
        ' the remainder on the last page.
        Dim numRecords As Long

        Try
            If fromSearch = 1 Then
                ' In mode 1 no opening html, head or body tags are added, so the markup begins at
                ' the heading table, while the closing body and html tags are still appended at
                ' the end.
                rsList = rsNotifications
                page = "Searchlist.html"
                addParam = ""
            ElseIf fromSearch = 2 Then
                ' Mode 2 writes the same head as list mode but with the title "Mega Search List".
                ' Its pager links point at MegaList.html.
                rsList = rsMegaSearch

                page = "MegaList.html"
                list += " <html> "
                list += " <Head>"
                list += " <title> Mega Search List </title>"
                list += "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                list += " <link rel='stylesheet' href='ss.css' type='text/css'>"
                list += " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                list += " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                list += " </Head>"
                list += " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
                addParam = ""
            ElseIf fromSearch = 0 Then
                ' Assigns the module field strSQL, replacing whatever NotificationHistory last
                ' stored there.
                strSQL = setNotificationstr()

                cn.Open()
                ' A client-side cursor lets RecordCount, PageSize and AbsolutePage be used and
                ' keeps the rows readable once the recordset is detached. ADO gives a client
                ' cursor a static cursor whatever CursorType requests.
                rsList.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                rsList.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
                rsList.LockType = ADODB.LockTypeEnum.adLockOptimistic

                rsList.Open(strSQL, cn)

                ' Detaching has to come before cn.Close, because closing a connection also closes
                ' the recordsets still attached to it.
                rsList.ActiveConnection = Nothing
                cn.Close()

                page = "NotificationHome.html"

                list += " <html> "
                list += " <Head>"
                list += " <title> Notification List </title>"
                list += "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                list += " <link rel='stylesheet' href='ss.css' type='text/css'>"
                list += " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                list += " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                list += " </Head>"
                list += " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
                ' With the default character "0", list links end in "&character=0".
                addParam = "&character=" & character
            End If

            list += " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            list += " <tr>"
            ' The string pg is compared with the integer 1, so "1" gets the full title block and
            ' any other page gets the "Continued..." heading.
            If pg = 1 Then
                list += " <td class=listheading align='center'>"
                list += "<font class=bigfont><b> Notifications/Orders issued under The Maharashtra Value Added Tax <br>(Levy and Amendement) Act 2005.</b></font>"
                list += " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
                list += " and Amendment ) Act, 2005.</font>"
                list += " </td>"
            Else
                list += " <td class=listheading align='center'>"
                list += " Continued... "
                list += " <br>"
                list += " <b><font class=bigfont> Notifications issued under The Maharashtra Value Added Tax Act 2005</font></b>"
            End If

            list += " </tr>"
            list += " </table>"

            'Display Category Information bar
            If frmhtml.mnuName <> "NotificationAll" Then
                list += " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
                list += " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
                list += " <tr>"
                list += " <td class=listnos>"
                If frmhtml.mnuName = "NotificationAct" Then
                    list += "<font><b><i>Act wise </i> Classification of Notifications</font></b>"
                ElseIf frmhtml.mnuName = "NotificationRule" Then
                    list += "<font><b><i>Rule wise </i>Classification of Notifications</font></b>"
                ElseIf frmhtml.mnuName = "NotificationCircular" Then
                    list += "<font><b><i>Circular wise </i>Classification of Notifications</font></b>"
                ElseIf frmhtml.mnuName = "NotificationSchedule" Then
                    list += "<font><b><i>Schedule wise </i>Classification of Notifications</font></b>"
                ElseIf frmhtml.mnuName = "NotificationmyList" Then
                    list += "<font><b><i>List wise </i>Classification of Notifications</font></b>"
                ElseIf frmhtml.mnuName = "NotificationDDQ" Then
                    list += "<font><b><i>DDQ wise </i>Classification of Notifications</font></b>"
                ElseIf frmhtml.mnuName = "NotificationForm" Then
                    list += "<font><b><i>Form wise </i> Classification of Notifications</font></b>"
                End If
                list += " </table>"
            End If

            'Display Line
            list += " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"

            ' With no rows, the pager, column headings and rows are all replaced by the "No
            ' Notifications Found" block below.
            If rsList.RecordCount > 0 Then

                ' A glPageSize of 0 means no paging. The page size becomes the whole count and pg
                ' is forced to 1, so a request for page 3 still shows every row on one page.
                If glPageSize <> 0 Then
                    rsList.PageSize = glPageSize
                Else
                    rsList.PageSize = rsList.RecordCount
                    pg = 1
                End If
                ' Setting AbsolutePage moves the current record to the first row of page pg. The
                ' row loop reads forward from there, so this must come after PageSize is set.
                rsList.AbsolutePage = pg

                If pg = rsList.PageCount Then
                    ' On the last page, AbsolutePosition is the first record of the page, so this
                    ' counts the records that remain. For example, 23 records with a page size of
                    ' 10 on page 3 give AbsolutePosition 21 and numRecords = 23 - 21 + 1 = 3. When
                    ' glPageSize is 0 there is one page, and numRecords comes out as RecordCount.
                    numRecords = rsList.RecordCount - rsList.AbsolutePosition + 1
                Else
                    ' Every page before the last is full, so it holds exactly glPageSize rows.
                    numRecords = glPageSize
                End If

                ' Tested with <> 0 here but with > 0 at the bottom pager. An unpaged list shows a
                ' total count instead of page numbers.
                If glPageSize <> 0 Then
                    list += " <tr>"
                    list += " <td class=listnos>"
                    ' The range shown runs from (pg - 1) * glPageSize + 1 to (pg - 1) * glPageSize
                    ' + numRecords. For 23 records with page size 10, page 2 shows "Page 2 of 3"
                    ' and "Showing records 11 - 20 of 23". Page 3 shows 21 - 23.
                    list += " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rsList.PageCount & "</b></font> |" _
                                    & "Showing records <font class=smallfont><b> " _
                                    & ((pg - 1) * glPageSize + 1) _
                                    & " - " _
                                    & ((pg - 1) * glPageSize + numRecords) _
                                    & "</b></font> of <font class=smallfont><b>" _
                                    & (rsList.RecordCount) _
                                    & "  </b></font>|"
                    list += "<br>"

                    ' Prev is a link only from page 2 on; page 1 shows the same icon and text
                    ' unlinked. For example, in list mode on page 3, Prev targets
                    ' NotificationHome.html?pg=2&searchtype=Notifications&character=0.
                    If pg > 1 Then
                        list += " <a class=pgnolnk href=" & page & "?pg=" & pg - 1 & "&searchtype=Notifications" & addParam & "><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        list += " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If

                    ' Writes one number per page. The current page's number is shown bold without
                    ' a link, and every other number links to its own page.
                    For r = 1 To rsList.PageCount
                        If r <> pg Then
                            list += " <font class=smallfont><b><a class=pgnolnk href=" & page & "?pg=" & r & "&searchtype=Notifications" & addParam & ">" & r & "</a></b></font>"
                        Else
                            list += " <font class=smallfont><b>" & r & "</b></font>"
                        End If
                    Next

                    ' Next is a link on every page before the last. On the last page it is plain
                    ' text.
                    If pg < rsList.PageCount Then
                        list += " | <a class=pgnolnk href=" & page & "?pg=" & pg + 1 & "&searchtype=Notifications" & addParam & ">Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        list += " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                    list += " </td>"
                    list += " </tr>"
                Else
                    list += " <tr>"
                    list += " <td class=listnos>"
                    ' Reached only when glPageSize is 0, where all rows sit on the single page.
                    list += " Total Entries  " & rsList.RecordCount
                    list += " </td>"
                    list += " </tr>"
                End If

                list += " </table>"
                list += " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
                list += " <tr>"
                list += " <td>"
                list += " <table width='100%' cellspacing='2' cellpadding='2'>"
                list += " <tr class=listheading>"
                ' The four columns are filled, in order, from NotificationID, Authority (shown as
                ' the link), Heading and the period text built in POO.
                list += " <td class=left width='3%'><b>Sr.No</b></td>"
                list += " <td class=left width='32%'><b>Notification No</b></td>"
                list += " <td class=left width='40%'><b>Subject</b></td>"
                list += " <td class=left width='25%'><b>Period of Operation</b></td>"
                list += " </tr>"

                ' Reset so the first row of every page is altLight.
                parityColor = 0
                ' numRecords rows are read from the current position, and MoveNext is called once per
                ' row.
                For r = 0 To numRecords - 1
                    If parityColor = 0 Then
                        list += " <tr class=altLight>"
                        parityColor = 1
                    Else
                        list += " <tr class=altDark>"
                        parityColor = 0
                    End If

                    ' Field values are written as they come from the recordset, so any markup
                    ' stored in them reaches the page unchanged.
                    list += " <td class=left width='3%' valign=top>" & rsList.Fields("NotificationID").Value & "</td>"
                    ' The link carries the row's ID in the query string as
                    ' Notifications.html?id=<ID>.
                    list += " <td class=left width='32%' valign=top><a class=pgnolnk href=Notifications.html?id=" & rsList.Fields("ID").Value & ">" & rsList.Fields("Authority").Value & "</a></td>"
                    list += " <td class=left width='40%' valign=top>" & rsList.Fields("Heading").Value & "</td>"
                    'POO
                    POO = ""
                    ' DBNull.ToString() returns an empty string, so a null DateFrom counts as
                    ' empty here and POO stays cleared.
                    If rsList.Fields("DateFrom").Value.ToString <> "" Then
                        POO = rsList.Fields("DateFrom").Value
                    End If
                    ' TillDate picks the end of the range: false appends " - " and DateTo, and
                    ' true appends " - Till Date". For example, a DateFrom shown as 01/04/2005
                    ' with TillDate true gives "01/04/2005 - Till Date".
                    If rsList.Fields("TillDate").Value = False Then
                        POO = POO & " - " & rsList.Fields("DateTo").Value
                    ElseIf rsList.Fields("TillDate").Value = True Then
                        POO = POO & " - Till Date"
                    End If
                    list += " <td class=left width='25%' valign=top>" & POO & "</td>"

                    list += " </tr>"
                    ' Called once per row. After the last row of the last page the cursor sits at
                    ' EOF, which is why numRecords must not exceed the rows left from
                    ' AbsolutePage.
                    rsList.MoveNext()
                Next

                list += " </table>"
                list += " </td>"
                list += " </tr>"
                list += " </table>"
                list += " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"

                list += " <tr>"
                list += " <td class=listnos>"

                ' The bottom pager repeats the top pager's Prev, page number and Next links, so a
                ' long page can be changed from either end.
                If glPageSize > 0 Then
                    If pg > 1 Then
                        list += " <a class=pgnolnk href=" & page & "?pg=" & pg - 1 & "&searchtype=Notifications" & addParam & "><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        list += " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If

                    For r = 1 To rsList.PageCount
                        If r <> pg Then
                            list += " <font class=smallfont><b><a class=pgnolnk href=" & page & "?pg=" & r & "&searchtype=Notifications" & addParam & ">" & r & "</a></b></font>"
                        Else
                            list += " <font class=smallfont><b>" & r & "</b></font>"
                        End If
                    Next

                    If pg < rsList.PageCount Then
                        list += " | <a class=pgnolnk href=" & page & "?pg=" & pg + 1 & "&searchtype=Notifications" & addParam & ">Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        list += " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If

                Else
                    ' A non-breaking space keeps the footer cell from being empty when the list is
                    ' unpaged.
                    list += "&nbsp;"
                End If

                list += " </td>"
                list += " </tr>"
                list += " </table>"
            Else
                ' The no-rows block is padded with line breaks above and below so the message sits
                ' in the middle of the page area.
                list += " <table width=100%>"
                list += " <tr>"
                list += " <td class=listnos>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <font class=bigfont><b>No Notifications Found in this Category</b></font>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " <br>"
                list += " </td>"
                list += " </tr>"
                list += " </table>"
            End If
            list += " </body>"
            list += " </html>"
            ' The page is only returned here. Callers decide where to write it and what to
            ' navigate.
            Return list
        Catch ex As Exception
            ' cn is opened only in list mode. If an error falls between cn.Open and cn.Close, this
            ' closes it, so the next cn.Open elsewhere does not fail on an already open
            ' connection.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw ex
        Finally
        End Try
    End Function

    Public Sub ShowNotification(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        ' Writes one notification's detail page to <StartupPath>\html\<idName>Notifications.html
        ' (idName 42 gives 42Notifications.html). Navigates frmhtml to it, or frmExplorer when
        ' fromExplorer is true. Runs two queries on cn: first the record itself, then the other
        ' records with the same PID. This local strSQL hides the module field.
        Dim strSQL As String
        Dim rsOtherNotifications As New ADODB.Recordset
        Dim rsCurrentNotification As New ADODB.Recordset
        Dim strFileName As String
        Dim objFileStream As FileStream
        Dim streamWriter As StreamWriter
        Dim strContent As String
        Dim r As Long
        Dim strPeriodOfOperation As String

        Dim strNotificationID As String
        strNotificationID = ""

        strPeriodOfOperation = ""

        strFileName = "Notifications.html"
        If Application.StartupPath.Length = 3 Then
            ' The drive-root test matches NotificationLoad. Because idName is prefixed, each
            ' notification gets its own file, and repeat visits overwrite it.
            strFileName = Application.StartupPath & "html\" & idName & strFileName
        Else
            strFileName = Application.StartupPath & "\html\" & idName & strFileName
        End If

        strSQL = "select * from Notifications where ID=" & idName
        ' cn is opened outside the Try, so a failed Open leaves nothing to close. Once cn is open,
        ' the Finally closes it whether or not the recordset opens.
        cn.Open()
        rsCurrentNotification.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rsCurrentNotification.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsCurrentNotification.LockType = ADODB.LockTypeEnum.adLockOptimistic
        Try
            rsCurrentNotification.Open(strSQL, cn)

            ' Detached before the Finally closes cn, so the record stays readable after the
            ' connection is gone.
            rsCurrentNotification.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        'POO
        If rsCurrentNotification.Fields("DateFrom").Value.ToString <> "" Then
            ' Fields are read from the first row, so idName has to match a record. With no match
            ' the recordset is at EOF and the field reads raise an error.
            strPeriodOfOperation = rsCurrentNotification.Fields("DateFrom").Value
        End If
        ' Builds the same start - end text as the list rows, with DateTo kept at full length here.
        ' The other-records list below cuts its dates to 10 characters instead.
        If rsCurrentNotification.Fields("TillDate").Value.ToString() = False Then
            strPeriodOfOperation = strPeriodOfOperation & " - " & rsCurrentNotification.Fields("DateTo").Value.ToString
        ElseIf rsCurrentNotification.Fields("TillDate").Value = True Then
            strPeriodOfOperation = strPeriodOfOperation & " - Till Date"
        End If

        strContent = " <html>"

        strContent += " <Head>"
        ' The window title joins NotificationID, Heading and the period text, each separated by a
        ' space.
        strContent += " <title> " & rsCurrentNotification.Fields("NotificationID").Value & " " & rsCurrentNotification.Fields("Heading").Value & " " & strPeriodOfOperation & "</title>"
        strContent += "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
        strContent += " <link rel='stylesheet' href='ss.css' type='text/css'>"
        strContent += " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
        strContent += " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
        strContent += " </Head>"
        strContent += " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
        strContent += " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        strContent += " <tr>"
        strContent += " <td align='center' class=listheading>"
        strContent += " <b>Notifications issued under The Maharashtra Value Added Tax Act 2005"

        strContent += "</b>"
        strContent += " </td>"
        strContent += " </tr>"

        'Display the Line
        strContent += " </table><img src='transparent.gif' width='1' height='10'>"

        strContent += "<table width='100%' border='0' cellspacing='0' class=midtable>"

        'Display All Record Data
        If Len(Trim(rsCurrentNotification.Fields("NotificationID").Value & "")) <> 0 Then
            ' Each optional detail row is added only when its field is non-empty after & "" turns
            ' a Null into "" and Trim removes spaces. A field holding only spaces is therefore
            ' skipped.
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Serial No</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("NotificationId").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("Heading").Value & "")) <> 0 Then
            strContent += " <tr class=highlight>"
            strContent += " <td width='25%' class=left valign='top'><b>Subject</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("Heading").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("Description").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Description</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            ' Only Description is tested above. Description1 and Description2 are appended to it
            ' unchecked, so their text appears only when Description itself is non-empty.
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("Description").Value & rsCurrentNotification.Fields("Description1").Value & rsCurrentNotification.Fields("Description2").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("ExtentofExemption").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Extent of Exemption</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("ExtentofExemption").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("PTRate").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Notification Rate (RD)</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("PTRate").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("PTRateURD").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Notification Rate (URD) </b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("PTRateURD").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("STRate").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Schedule Rate</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("STRate").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("Conditions").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Conditions of exemption</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("Conditions").Value & "</td>"
            strContent += " </tr>"
        End If

        If Len(Trim(rsCurrentNotification.Fields("Authority").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Authority of exemption</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("Authority").Value & "</td>"
            strContent += " </tr>"
        End If

        'POO
        strContent += " <tr>"
        ' Unlike the other detail rows, the period row is written even when its text is empty.
        strContent += " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
        strContent += " <td width='2%' valign='top'><b>:</b></td>"
        strContent += " <td width='73%' valign='top'>" & strPeriodOfOperation & "</td>"
        strContent += " </tr>"

        If Len(Trim(rsCurrentNotification.Fields("Comments").Value & "")) <> 0 Then
            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Comments</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & rsCurrentNotification.Fields("Comments").Value & "</td>"
            strContent += " </tr>"
        End If


        strContent += " </table>"
        'Display the Line
        strContent += "<img src='transparent.gif' width='1' height='10'>"

        'Display Other Records
        strSQL = "select id,datefrom,dateto,tilldate from Notifications where  PID= " & rsCurrentNotification.Fields("PID").Value & " and id <> " & rsCurrentNotification.Fields("ID").Value & " order by gid,id"
        ' Selects the other rows with this record's PID and a different ID, ordered by gid then id
        ' ascending. cn is handled the same way as for the first query.
        cn.Open()
        rsOtherNotifications.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rsOtherNotifications.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsOtherNotifications.LockType = ADODB.LockTypeEnum.adLockOptimistic
        Try
            rsOtherNotifications.Open(strSQL, cn)

            rsOtherNotifications.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        ' Cleared before the loop and again for each row, so a row with an empty DateFrom starts
        ' from empty text.
        strPeriodOfOperation = ""

        ' The "Other" heading and its table start are added only when other rows exist. The
        ' closing rows and </table> after the loop are written in every case.
        If rsOtherNotifications.RecordCount > 0 Then
            strContent += "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
            strContent += " <tr>"
            strContent += " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
            strContent += "</b></td>"
            strContent += " </tr>"
            strContent += " <tr>"
            strContent += " <td><img src='transparent.gif' width='1' height='5'></td>"
            strContent += " </tr>"
        End If

        ' Runs RecordCount times with one MoveNext per row, so it reads each other record exactly
        ' once. With no other records the loop body is skipped.
        For r = 0 To rsOtherNotifications.RecordCount - 1
            strContent += " <tr>"
            'POO
            strPeriodOfOperation = ""
            If rsOtherNotifications.Fields("DateFrom").Value.ToString <> "" Then
                ' Left keeps the first 10 characters of the date text. For example, "01/04/2005
                ' 12:00:00" becomes "01/04/2005".
                strPeriodOfOperation = Left(rsOtherNotifications.Fields("DateFrom").Value.ToString, 10)
            End If
            ' Same TillDate rule as the main record: false appends the shortened DateTo, and true
            ' appends " - Till Date".
            If rsOtherNotifications.Fields("TillDate").Value = False Then
                strPeriodOfOperation = strPeriodOfOperation & " - " & Left(rsOtherNotifications.Fields("DateTo").Value.ToString, 10)
            ElseIf rsOtherNotifications.Fields("TillDate").Value.ToString() = True Then
                strPeriodOfOperation = strPeriodOfOperation & " - Till Date"
            End If
            strContent += "<td>"
            strContent += "<p style='padding-left: 10'>"
            strContent += "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
            ' Each link's text is that record's period, so the other versions are told apart by
            ' their dates.
            strContent += "<a href=Notifications.html?id=" & rsOtherNotifications.Fields("ID").Value & ">" & strPeriodOfOperation & "</a></p>"
            strContent += "</td>"
            rsOtherNotifications.MoveNext()
            strContent += " </tr>"
        Next

        strContent += " <tr>"
        strContent += " <td><img src='transparent.gif' width='1' height='5'></td>"
        strContent += " </tr>"
        strContent += " </table>"
        'Display the Line
        strContent += "<img src='transparent.gif' width='1' height='10'>"


        ' Pages opened from frmExplorer get no link back to the notification list.
        If Not fromExplorer Then
            strContent += " <table width=100% class=listnos>"
            strContent += " <tr>"
            strContent += " <td class=center>"
            strContent += "<a href='NotificationHome.html'>Show Notifications List</a>"
            strContent += " </td>"
            strContent += " </tr>"
            strContent += " </table>"
        End If

        ' The file is written only after both recordsets have been read and the whole page is
        ' built. FileMode.Create replaces an earlier copy.
        objFileStream = New FileStream(strFileName, FileMode.Create, FileAccess.Write)
        streamWriter = New StreamWriter(objFileStream, System.Text.Encoding.Default)
        streamWriter.WriteLine(strContent)
        streamWriter.Close()

        ' Both recordsets are already detached from cn, so closing them touches no connection.
        rsCurrentNotification.Close()
        rsCurrentNotification = Nothing

        rsOtherNotifications.Close()
        rsOtherNotifications = Nothing

        If Not fromExplorer Then
            ' The file is complete and closed before either browser is told to load it.
            frmhtml.WebBrowser.Navigate(strFileName)
        Else
            frmExplorer.WebBrowser.Navigate(strFileName)
        End If

    End Sub
    Public Function NotificationHistoryTemp() As String
        ' Returns one HTML document with every notification and its full details, ordered as in
        ' OrderByField, without writing a file. Heading is labelled "Description" and Description
        ' is labelled "Class of Sale / Purchase", unlike ShowNotification. Text fields pass
        ' through replaceNote, while rates and Popup do not.
        Dim strContent As String = ""
        Dim strSQL As String = ""
        Dim rsData As New ADODB.Recordset

        ' Has no filter, so the document holds every row of the table, not only the current row of
        ' each pid group.
        strSQL = "select * from Notifications order by val(pid) desc, gid desc, id desc"

        Try
            ' Closes cn first if an earlier call left it open, because ADO refuses to open a
            ' connection that is already open.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            cn.Open()
            rsData.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsData.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsData.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rsData.Open(strSQL, cn)
            rsData.ActiveConnection = Nothing
            cn.Close()

            strContent += "<html>"
            strContent += "<Head>"
            strContent += "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            ' Carries its own inline styles instead of linking ss.css, so the document does not
            ' depend on that stylesheet.
            strContent += " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            strContent += " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strContent += " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strContent += "</Head>"
            strContent += " <body >"
            strContent += "<table width='100%' border='0' cellspacing='0'>"
            strContent += " <tr>"
            strContent += " <td colspan=3><b><u> Notification</u> </b></td>"
            strContent += " </tr>"

            ' Runs RecordCount times with a MoveNext per record. An empty table gives only the
            ' heading row inside the document.
            For r = 0 To rsData.RecordCount - 1
                ' Reset at the start of each record, before any replaceNote call for that record's
                ' fields.
                notecnt = 0
                If Len(Trim(rsData.Fields("NotificationID").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Serial No</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & rsData.Fields("NotificationId").Value & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("Heading").Value & "")) <> 0 Then
                    strContent += " <tr class=highlight>"
                    strContent += " <td width='25%' class=left valign='top'><b>Description</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Heading").Value) & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("Description").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Class of Sale / Purchase </b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    ' As in ShowNotification, Description1 and Description2 are included only when
                    ' Description is non-empty. All three are joined before replaceNote sees them.
                    strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Description").Value & rsData.Fields("Description1").Value & rsData.Fields("Description2").Value) & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("ExtentofExemption").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Extent of Exemption</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("ExtentofExemption").Value) & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("PTRate").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Notification Rate (RD)</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & rsData.Fields("PTRate").Value & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("PTRateURD").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Notification Rate (URD)</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & rsData.Fields("PTRateURD").Value & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("STRate").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Schedule Rate</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & rsData.Fields("STRate").Value & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("Conditions").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Conditions of exemption</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Conditions").Value) & "</td>"
                    strContent += " </tr>"
                End If

                If Len(Trim(rsData.Fields("Authority").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Authority of exemption</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Authority").Value) & "</td>"
                    strContent += " </tr>"
                End If

                'POO
                POO = ""
                ' Overwrites the module field POO, which the list page also uses. The value is
                ' fully rebuilt for each record.
                If rsData.Fields("DateFrom").Value.ToString <> "" Then
                    POO = rsData.Fields("DateFrom").Value
                End If
                If rsData.Fields("TillDate").Value = False Then
                    POO = POO & " - " & rsData.Fields("DateTo").Value
                ElseIf rsData.Fields("TillDate").Value = True Then
                    POO = POO & " - Till Date"
                End If

                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & POO & "</td>"
                strContent += " </tr>"

                If Len(Trim(rsData.Fields("Comments").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Comments").Value) & "</td>"
                    strContent += " </tr>"
                End If

                ' Popup is written without replaceNote and only when it is non-empty after
                ' trimming.
                If Len(Trim(rsData.Fields("Popup").Value & "")) <> 0 Then
                    strContent += " <tr>"
                    strContent += " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    strContent += " <td width='2%' valign='top'><b>:</b></td>"
                    strContent += " <td width='73%' valign='top'>" & rsData.Fields("Popup").Value & "</td>"
                    strContent += " </tr>"
                End If
                strContent += " <tr>"
                ' Sits after every record, the last one included, so a printed copy starts each
                ' following record on a new page.
                strContent += " <td ><br><br><p style='page-break-before: always'></p></td>"
                strContent += " </tr>"

                rsData.MoveNext()

            Next

            strContent += " </table>"
            strContent += "</body>"
            strContent += "</html>"
            ' The result is assigned before rsData is closed. An error in Close still reaches the
            ' Catch and is rethrown.
            NotificationHistoryTemp = strContent

            rsData.Close()
            rsData = Nothing

        Catch ex As Exception
            ' Only a failure between cn.Open and cn.Close can leave cn open here. Closing it keeps
            ' the next cn.Open from failing.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        Finally
        End Try

    End Function
    Public Function NotificationHistory(ByVal idName As String) As String
        ' Returns only table rows for one record, with no table, html or body around them, so the
        ' caller has to place the result inside a table. Fields and replaceNote use match
        ' NotificationHistoryTemp. Differences: the rate labels have no space before
        ' "(RD)"/"(URD)", and a blank row ends the block instead of a page break.
        Dim strContent As String = ""
        Dim rsData As New ADODB.Recordset

        ' Reset once before this record's replaceNote calls.
        notecnt = 0
        Try
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            ' Val reads the leading number of idName: "42" gives 42, "42abc" gives 42 and "abc"
            ' gives 0. The SQL therefore always receives a number. This stores into the module
            ' field strSQL.
            strSQL = "select * from Notifications where ID=" & Val(idName)
            cn.Open()
            rsData.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsData.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsData.LockType = ADODB.LockTypeEnum.adLockOptimistic
            rsData.Open(strSQL, cn)

            rsData.ActiveConnection = Nothing
            cn.Close()

            strContent += " <tr>"
            strContent += " <td colspan=3><b><u> Notification</u> </b></td>"
            strContent += " </tr>"

            ' With no matching ID the recordset is at EOF, and this first field read throws. cn is
            ' already closed by then, and the error is rethrown.
            If Len(Trim(rsData.Fields("NotificationID").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Serial No</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & rsData.Fields("NotificationId").Value & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("Heading").Value & "")) <> 0 Then
                strContent += " <tr class=highlight>"
                strContent += " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Heading").Value) & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("Description").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Class of Sale / Purchase </b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Description").Value & rsData.Fields("Description1").Value & rsData.Fields("Description2").Value) & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("ExtentofExemption").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Extent of Exemption</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("ExtentofExemption").Value) & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("PTRate").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Notification Rate(RD)</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & rsData.Fields("PTRate").Value & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("PTRateURD").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Notification Rate(URD)</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & rsData.Fields("PTRateURD").Value & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("STRate").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Schedule Rate</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & rsData.Fields("STRate").Value & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("Conditions").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Conditions of exemption</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Conditions").Value) & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("Authority").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Authority of exemption</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Authority").Value) & "</td>"
                strContent += " </tr>"
            End If
            'POO
            POO = ""
            If rsData.Fields("DateFrom").Value.ToString <> "" Then
                POO = rsData.Fields("DateFrom").Value
            End If
            If rsData.Fields("TillDate").Value = False Then
                POO = POO & " - " & rsData.Fields("DateTo").Value
            ElseIf rsData.Fields("TillDate").Value = True Then
                POO = POO & " - Till Date"
            End If

            strContent += " <tr>"
            strContent += " <td width='25%' class=left valign='top'><b>Period of operation</b></td>"
            strContent += " <td width='2%' valign='top'><b>:</b></td>"
            strContent += " <td width='73%' valign='top'>" & POO & "</td>"
            strContent += " </tr>"

            If Len(Trim(rsData.Fields("Comments").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & replaceNote(rsData.Fields("Comments").Value) & "</td>"
                strContent += " </tr>"
            End If

            If Len(Trim(rsData.Fields("Popup").Value & "")) <> 0 Then
                strContent += " <tr>"
                strContent += " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strContent += " <td width='2%' valign='top'><b>:</b></td>"
                strContent += " <td width='73%' valign='top'>" & rsData.Fields("Popup").Value & "</td>"
                strContent += " </tr>"
            End If
            ' A blank row separates this record's block from whatever the caller appends next.
            strContent += " <tr>"
            strContent += " <td>&nbsp;</td>"
            strContent += " </tr>"

            ' The result is set before rsData is closed.
            NotificationHistory = strContent

            rsData.Close()
            rsData = Nothing
        Catch ex As Exception
            ' Closes cn only if the failure happened between cn.Open and cn.Close, then rethrows
            ' the original exception.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function

End Module
