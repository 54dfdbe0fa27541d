' Turns the notification-form records of the vForm table (FormType 'N') into HTML pages and
' strings. makeHTMLVFormsN builds a paged list. VFormsNLoad and vFormsN_Navigation write that list
' to HTML\vFormsNHome.html under the startup folder and show it in frmhtml's browser. ShowVFormsN
' writes and shows a detail page for one record, and the two history functions return HTML text
' without writing any file. Every query opens the shared connection cn, loads a client-side static
' recordset, detaches it and closes cn again, so all reading happens offline; the history
' functions close cn first if it is open, while the other methods open it directly.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.IO

Module NForms

    ''' <summary>
    ''' Holds the SQL text of the latest query built by makeHTMLVFormsN, ShowVFormsN or
    ''' vFormsNHistory; vFormsNHistoryTemp declares its own local variable with this name instead.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Set back to an empty string by ShowVFormsN each time it builds a detail page.
    ''' </summary>
    Dim POO As String

    ''' <summary>
    ''' Regenerates the list file at page 1 and shows it in frmhtml's browser. The writer is closed
    ''' before Navigate, so the browser reads the file only after all of it has been written.
    ''' </summary>
    Public Sub VFormsNLoad()

        Dim fs As System.IO.FileStream

        Try
            ' A startup path of length 3 is a drive root such as C:\, which already ends in a
            ' backslash. So C:\ gives C:\HTML\vFormsNHome.html, while C:\App gives
            ' C:\App\HTML\vFormsNHome.html. FileMode.Create replaces any existing file.
            If Len(Application.StartupPath) = 3 Then
                fs = New System.IO.FileStream(Application.StartupPath & "HTML\" & "vFormsNHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New System.IO.FileStream(Application.StartupPath & "\HTML\" & "vFormsNHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If
            ' Encoding.Default writes the text in the system's ANSI code page.
            Dim writer As StreamWriter = New StreamWriter(fs, System.Text.Encoding.Default)

            writer.Write(makeHTMLVFormsN(1))

            ' Closing the writer also flushes and closes fs. The Finally block closes fs when
            ' makeHTMLVFormsN throws before this point is reached.
            writer.Close()

            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\" & "vFormsNHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\" & "vFormsNHome.html")
            End If


        Catch ex As Exception
            Throw ex
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the HTML for page pg of the notification-form list and returns it without writing it
    ''' anywhere. fromSearch picks the source: 0 runs its own query, 1 uses rsFormsNoti and 2 uses
    ''' rsMegaSearch. The source also sets FN, the file name that every pager link in the output
    ''' points to.
    ''' </summary>
    Function makeHTMLVFormsN(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Dim s, FN As String
        Dim rs As New ADODB.Recordset
        Dim pgszs As Long
        Dim lCtr As Long
        Dim iCtr As Integer
        Try

            If fromSearch = 1 Then
                ' With fromSearch 1 no html, head or body prologue is added, so the returned text
                ' starts at the heading table.
                rs = rsFormsNoti
                FN = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                ' The Mega Search source gets its own page title but otherwise the same head and
                ' body prologue as the default list.
                rs = rsMegaSearch
                FN = "MegaList.html"

                s &= " <html> "
                s &= " <Head>"
                s &= " <title> Mega Search List </title>"
                s &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                s &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
                s &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                s &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                s &= " </Head>"
                s &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            Else
                If fromSearch = 0 Then
                    ' Picks one row per pid. That row is the type N row whose gid equals the
                    ' largest gid for that pid, when that gid is nonzero. For a pid whose gid
                    ' values sum to zero, it is the type N row with the highest id. For example,
                    ' pid 5 with gids 0, 1 and 3 yields the gid 3 row, and pid 7 with gids 0 and 0
                    ' on ids 12 and 15 yields id 15. val(pid) sorts pids numerically, so pid 2
                    ' comes before pid 10.
                    strSQL = "SELECT id,FormName,Heading,ActualForm " & _
                    "From vForm m " & _
                    "WHERE (((m.ID) " & _
                    "In (select id from vForm a  " & _
                    "where gid = (select max(gid) " & _
                    "from vForm b where a.pid=b.pid  ) " & _
                    "and FormType='N'  " & _
                    "and a.pid=m.pid " & _
                    "and  gid<>0) " & _
                    "Or (m.ID) In (select max(id ) " & _
                    "from vForm sub  " & _
                    "where FormType='N' " & _
                    "and sub.pid=m.pid  " & _
                    "having sum(gid)=0 ))) " & _
                    "order by val(pid),gid,id"

                    'Open connection.
                    cn.Open()


                    'Open the recordset.
                    With rs
                        ' A client-side static cursor gives an exact RecordCount and supports the
                        ' PageSize and AbsolutePage paging used below.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                        .LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
                        .Open(strSQL, cn)
                        ' Detaching the recordset lets cn be closed right after, while the rows
                        ' stay readable in memory.
                        .ActiveConnection = Nothing
                    End With

                    'Close connection.
                    cn.Close()

                    FN = "vFormsNHome.html"

                    s = ""
                    s &= " <html> "
                    s &= " <Head>"
                    s &= " <title> Forms List </title>"
                    s &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                    s &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
                    s &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                    s &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                    s &= " </Head>"
                    s &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
                End If
            End If

            ' A glPageSize of 0 means no paging. PageSize becomes the whole record count and pg is
            ' forced to 1, whatever page was asked for.
            If Not glPageSize = 0 Then
                rs.PageSize = glPageSize
            Else
                rs.PageSize = rs.RecordCount
                pg = 1      'Only one page if all records are shown
            End If
            ' Setting AbsolutePage moves the cursor to the first record of page pg, and the row
            ' loop below starts reading from there.
            rs.AbsolutePage = pg
            ' Only the last page can be short. With 23 records and glPageSize 10, page 3 starts at
            ' AbsolutePosition 21, giving 23 - 21 + 1 = 3 rows. With paging off there is one page,
            ' so this branch yields the full RecordCount.
            If pg = rs.PageCount Then
                'This is the last page, so leftover could be smaller than pgsize.
                pgszs = rs.RecordCount - rs.AbsolutePosition + 1
            Else
                'Another page exists after this so pgsize is constant
                pgszs = glPageSize
            End If

            s &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            s &= " <tr>"
            ' Both branches emit the same heading, so the page number does not change it.
            If pg = 1 Then
                s &= " <td class=ListHeading>"
                s &= "<font class=bigfont ><b>Notification Forms</b></font>"
                s &= " </td>"
            Else
                s &= " <td class=ListHeading>"
                s &= "<font class=bigfont ><b>Notification Forms</b></font>"
                s &= " </td>"
            End If

            s &= " </tr>"
            s &= " </table>"
            s &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"


            'Set max number of records to be displayed in the page and page no
            If Not glPageSize = 0 Then
                s &= " <tr>"
                s &= " <td class=listnos>"
                ' Builds the range text from the page size. For pg 3, size 10 and 3 rows this
                ' shows "Showing records 21 - 23 of 23".
                s = s & " | Page <font class=smallfont><b>" & pg & "</b></font> of" & " <font class=smallfont><b>" & rs.PageCount & "</b></font> " & _
                     "|Showing records <font class=smallfont><b> " & (pg - 1) * glPageSize + 1 & " - " & (pg - 1) * glPageSize + pgszs & "</b></font> of" & " <font class=smallfont><b>" & rs.RecordCount & "  </b></font>|<br>"
                If Not glPageSize = 0 Then
                    'Previous page
                    If pg > 1 Then
                        ' Pager links send the target page and searchtype=vFormsN as query-string
                        ' values on FN.
                        s = s & " <a  class=pgnolnk href=" & FN & "?pg=" & pg - 1 & "&searchtype=vFormsN><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        s &= " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If

                    'Page no
                    For iCtr = 1 To rs.PageCount
                        If Not iCtr = pg Then
                            s = s & " <font class=smallfont><b><a  class=pgnolnk href=" & FN & "?pg=" & iCtr & "&searchtype=vFormsN>" & iCtr & "</a></b></font>"
                        Else
                            s = s & " <font class=smallfont><b>" & iCtr & "</b></font>"
                        End If
                    Next

                    'Next page
                    If pg < rs.PageCount Then
                        s = s & " | <a  class=pgnolnk href=" & FN & "?pg=" & pg + 1 & "&searchtype=vFormsN>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        s &= " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If


                End If
                s &= " </td>"
                s &= " </tr>"
            Else
                ' With paging off, only the total count is shown, with no page links.
                s &= " <tr>"
                s &= " <td class=listnos>"
                s = s & " Total Entries  " & rs.RecordCount
                s &= " </td>"
                s &= " </tr>"
            End If

            ' Print table with the records
            s &= " </table>"
            s &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            s &= " <tr>"
            s &= " <td>"
            s &= " <table width='100%' cellspacing='2' cellpadding='2'>"
            s &= " <tr class=listheading>"
            s &= " <td class=left width='15%'><b>Form No</b></td>"
            s &= " <td class=left width='85%'><b>Form Name</b></td>"
            s &= " </tr>"
            'Loop through the records
            Dim colr As Integer

            colr = 0

            ' Reads exactly pgszs records, starting at the cursor position that AbsolutePage set,
            ' so pgszs must match the rows left on this page.
            For lCtr = 0 To pgszs - 1

                ' colr toggles between 0 and 1, so consecutive rows alternate between the altLight
                ' and altDark classes.
                If colr = 0 Then
                    s &= " <tr class=altLight>"
                    colr = 1
                Else
                    s &= " <tr class=altDark>"
                    colr = 0
                End If

                ' The two cells link on different columns: ActualForm selects the editable form,
                ' and ID selects the detail view.
                s &= " <td  class=left valign=top><a  class=pgnolnk  href='EditableForm.html?id=" & rs.Fields.Item("ActualForm").Value & "'>" & rs.Fields.Item("FormName").Value & "</a></b></td>"
                s &= " <td  class=left valign=top><a  class=pgnolnk href=vFormsN.html?id=" & rs.Fields.Item("ID").Value & ">" & rs.Fields.Item("Heading").Value & "</a></td>"
                s &= " </tr>"

                rs.MoveNext()

            Next

            s &= " </table>"
            s &= " </td>"
            s &= " </tr>"
            s &= " </table>"
            s &= " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"

            s &= " <tr>"
            s &= " <td class=listnos>"

            Dim cc As Integer
            ' Repeats the top pager under the table, using the same rules for Prev, page numbers
            ' and Next.
            If Not glPageSize = 0 Then
                'Previous page
                If pg > 1 Then
                    s = s & " <a  class=pgnolnk href=" & FN & "?pg=" & pg - 1 & "&searchtype=vFormsN><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    s &= " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If

                'Page no
                For cc = 1 To rs.PageCount
                    If Not cc = pg Then
                        s = s & " <font class=smallfont><b><a  class=pgnolnk href=" & FN & "?pg=" & cc & "&searchtype=vFormsN>" & cc & "</a></b></font>"
                    Else
                        s = s & " <font class=smallfont><b>" & cc & "</b></font>"
                    End If
                Next

                'Next page
                If pg < rs.PageCount Then
                    s = s & " | <a  class=pgnolnk href=" & FN & "?pg=" & pg + 1 & "&searchtype=vFormsN>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    s &= " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If

            Else
                ' A non-breaking space keeps the footer cell from being empty when paging is off.
                s &= "&nbsp;"
            End If
            s &= " </td>"
            s &= " </tr>"

            s &= " </body>"
            s &= " </html>"
            Return s


        Catch ex As Exception
            Throw ex
        Finally
            ' Closes cn when an error occurs after it was opened but before the normal close ran.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

        End Try

    End Function

    ''' <summary>
    ''' Writes a detail page for the vForm row whose ID is idName, then shows it. The page has the
    ''' non-blank fields, links to the other type N rows with the same PID, and a link to the
    ''' editable form. When fromExplorer is True, the page goes to frmExplorer's browser and has no
    ''' link back to the list.
    ''' </summary>
    Public Sub ShowVFormsN(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)

        Dim strOthersSQL As String
        Dim s As String
        Dim rs As New ADODB.Recordset
        Dim rsOthers As New ADODB.Recordset
        Dim fs As System.IO.FileStream
        Dim writer As System.IO.StreamWriter

        Try
            Dim i As Long
            Dim FileNameStr As String

            ' Each record gets its own file; for example, ID 42 under C:\App gives
            ' C:\App\html\42vFormsN.html. The length-3 check handles drive roots as in
            ' VFormsNLoad.
            If Len(Application.StartupPath) = 3 Then
                FileNameStr = Application.StartupPath & "html\" & idName & "vFormsN.html"
            Else
                FileNameStr = Application.StartupPath & "\html\" & idName & "vFormsN.html"
            End If

            'QUERY THE MAIN FORM DETAILS
            strSQL = "select * from vForm where ID=" & idName

            'Open connection.
            cn.Open()

            'Open the recordset.
            With rs
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                .LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
                ' If no row has this ID, the recordset is empty, and the first field read below
                ' raises an ADO error that is rethrown.
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With

            'Close connection.
            cn.Close()

            s = " <html>"
            s &= " <Head>"
            ' A null Heading is replaced by an empty string in the title. FormName is used as it
            ' is.
            s &= " <title> " & rs.Fields.Item("FormName").Value & " " & VB.IIf(IsDBNull(rs.Fields.Item("Heading").Value), "", rs.Fields.Item("Heading").Value) & "</title>"
            s &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            s &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            s &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            s &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
            s &= " </Head>"
            s &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

            '------- Displaying the questions in a table

            s &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            s &= " <tr>"
            s &= " <td align='center' class=listheading>"
            s &= " <b>Notification Forms "
            s &= " </b></p>"
            s &= " </td>"
            s &= " </tr>"
            s &= " </table><img src='transparent.gif' width='1' height='10'>"

            s &= "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Appending "" turns a null field into an empty string, and a nonzero length counts as
            ' True. So each label row appears only when its field holds non-blank text, and the
            ' same test guards every field row below.
            If Len(Trim(rs.Fields.Item("FormName").Value & "")) Then
                s &= " <tr>"
                s &= " <td width='25%' class=left class=left valign='top'><b>Form No</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("FormName").Value & "</td>"
                s &= " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("Heading").Value & "")) Then
                s &= " <tr >"
                s &= " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("Heading").Value & "</td>"
                s &= " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("LinkedRule").Value & "")) Then
                s &= " <tr>"
                s &= " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("LinkedRule").Value & "</td>"
                s &= " </tr>"
            End If


            If Len(Trim(rs.Fields.Item("LinkedAct").Value & "")) Then
                s &= " <tr>"
                s &= " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("LinkedAct").Value & "</td>"
                s &= " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("BriefFacts").Value & "")) Then
                s &= " <tr>"
                s &= " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("BriefFacts").Value & "</td>"
                s &= " </tr>"
            End If


            If Len(Trim(rs.Fields.Item("References").Value & "")) Then
                s &= " <tr>"
                s &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("References").Value & "</td>"
                s &= " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("Comments").Value & "")) Then
                s &= " <tr>"
                s &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                s &= " <td width='2%' valign='top'><b>:</b></td>"
                s &= " <td width='73%' valign='top'>" & rs.Fields.Item("Comments").Value & "</td>"
                s &= " </tr>"
            End If


            s &= " </table>"
            s &= "<img src='transparent.gif' width='1' height='10'>"

            'QUERY THE OTHER PARAGRAPHS IN THE SAME CATEGORY
            strOthersSQL = "select id ,FormName + ' - ' + Heading as Amendements from vForm where Formtype='N' and PID= " & rs.Fields.Item("PID").Value & " and id <> " & rs.Fields.Item("ID").Value & " order by gid,id"

            'Open connection.
            cn.Open()

            'Open the recordset.
            With rsOthers
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                .LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
                .Open(strOthersSQL, cn)
                .ActiveConnection = Nothing
            End With

            'Close connection.
            cn.Close()

            'Reset variables
            POO = ""

            'Check if there are any other records.
            If rsOthers.RecordCount > 0 Then
                s &= "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                s &= " <tr>"
                s &= " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
                s &= "</b></td>"
                s &= " </tr>"
                s &= " <tr>"
                s &= " <td><img src='transparent.gif' width='1' height='5'></td>"
                s &= " </tr>"
            End If

            'Loop through records
            For i = 0 To rsOthers.RecordCount - 1
                s &= " <tr>"
                s &= "<td>"
                s &= "<p style='padding-left: 10'>"
                s &= "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                s &= "<a href=vFormsN.html?id=" & rsOthers.Fields.Item("ID").Value & ">" & rsOthers.Fields.Item("Amendements").Value & "</a></p>"
                s &= "</td>"

                rsOthers.MoveNext()

                s &= " </tr>"
            Next
            s &= " <tr>"
            s &= " <td><img src='transparent.gif' width='1' height='5'></td>"
            s &= " </tr>"

            s &= " </table>"
            s &= "<img src='transparent.gif' width='1' height='10'>"
            s &= " <table width=100% class=listnos>"
            s &= " <tr>"
            s &= " </tr>"
            s &= " </table>"
            s &= "<img src='transparent.gif' width='1' height='10'>"
            s &= " <table width=100% class=listnos>"
            s &= " <tr>"
            s &= " <td class=center>"
            s &= "<a href='EditableForm.html?id=" & rs.Fields.Item("ActualForm").Value & "'>Show Editable " & rs.Fields.Item("FormName").Value & "</font></a>"
            s &= " </td>"
            s &= " </tr>"
            s &= " </table>"
            ' The link back to vFormsNHome.html appears only when the page is shown outside the
            ' explorer.
            If Not fromExplorer Then
                s &= "<img src='transparent.gif' width='1' height='10'>"
                s &= " <table width=100% class=listnos>"
                s &= " <tr>"
                s &= " <td class=center>"
                s &= " <a href='vFormsNHome.html'>Show Notification Forms List</a>"
                s &= " </td>"
                s &= " </tr>"
                s &= " </table>"
            End If
            s &= " </body>"
            s &= " </html>"
            ' FileMode.Create overwrites any earlier page for the same ID. Closing the writer
            ' flushes the text before Navigate reads the file.
            fs = New System.IO.FileStream(FileNameStr, IO.FileMode.Create, IO.FileAccess.Write)
            writer = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            writer.WriteLine(s)
            writer.Close()

            rs.Close()
            rs = Nothing

            rsOthers.Close()
            rsOthers = Nothing

            ' fromExplorer decides which form's browser displays the page, matching whether the
            ' back link was included.
            If Not fromExplorer Then
                frmhtml.WebBrowser.Navigate(FileNameStr)
            Else
                frmExplorer.WebBrowser.Navigate(FileNameStr)
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try

    End Sub

    'vFormsN_Navigation to display the HTML page for Notification Forms 
    Public Sub vFormsN_Navigation(ByVal idname As String)

        ' idname carries a page number as text, which is converted with CLng before the list page
        ' is rebuilt for that page.
        Dim fs As System.IO.FileStream
        Dim writer As System.IO.StreamWriter

        Try
            If Len(Application.StartupPath) = 3 Then
                fs = New System.IO.FileStream(Application.StartupPath & "HTML\" & "vFormsNHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New System.IO.FileStream(Application.StartupPath & "\HTML\" & "vFormsNHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If
            writer = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)

            ' The file is opened with FileMode.Create before CLng and the query run. So a
            ' non-numeric idname or a failing query leaves vFormsNHome.html empty, and the
            ' exception is rethrown.
            writer.WriteLine(makeHTMLVFormsN(CLng(idname)))


            writer.Close()

            ' Navigates only after the writer has closed the file, using the same drive-root path
            ' rule as the writer.
            If Len(Application.StartupPath) = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\" & "vFormsNHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\" & "vFormsNHome.html")
            End If


        Catch ex As Exception
            Throw ex
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns one complete HTML document that lists every notification form in val(pid), gid, id
    ''' order. Each record becomes a block of label rows followed by a page break for printing.
    ''' Styles are inline, not taken from ss.css.
    ''' </summary>
    Public Function vFormsNHistoryTemp() As String
        Dim strSQL As String = ""
        Dim res As String = ""
        Dim rs As New ADODB.Recordset
        Dim i As Long

        strSQL = "select * FROM vForm where formtype='N' order by val(pid),gid,id"

        Try
            ' An open connection is closed first, because Open fails on a
            ' connection that is already open.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If

            'Open connection.
            cn.Open()

            'Open Recordset.
            With rs
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                .LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With

            'Close connection.
            cn.Close()

            res = res & "<html>"
            res = res & "<Head>"
            res = res & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            ' The embedded style block sets Verdana at x-small for tables, fonts and body text,
            ' and justifies paragraphs.
            res = res & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            res = res & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            res = res & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            res = res & "</Head>"
            res = res & " <body >"
            res = res & "<table width='100%' border='0' cellspacing='0'>"

            res = res & " <tr>"
            res = res & " <td colspan=3><b><u> Notification Forms</u> </b></td>"
            res = res & " </tr>"


            'Loop to get the answer description for the question
            For i = 0 To rs.RecordCount - 1

                'Variable to track notecount
                notecnt = 0

                If Len(Trim(rs.Fields.Item("FormName").Value & "")) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Form Name</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("FormName").Value & "</td>"
                    res = res & " </tr>"
                End If
                If Len(Trim(rs.Fields.Item("Heading").Value & "")) Then
                    res = res & " <tr >"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Description</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("Heading").Value & "</td>"
                    res = res & " </tr>"
                End If

                If Len(Trim(rs.Fields.Item("LinkedRule").Value & "")) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Related Rule</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("LinkedRule").Value & "</td>"
                    res = res & " </tr>"
                End If

                ' This field and BriefFacts are tested only for null. So an empty or whitespace
                ' value still gets a row, unlike the fields tested with Trim.
                If Not (IsDBNull(rs.Fields.Item("LinkedAct").Value)) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Related Act</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("LinkedAct").Value & "</td>"
                    res = res & " </tr>"
                End If


                If Not (IsDBNull(rs.Fields.Item("BriefFacts").Value)) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Brief Facts</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("BriefFacts").Value & "</td>"
                    res = res & " </tr>"
                End If

                If Len(Trim(rs.Fields.Item("References").Value & "")) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>References</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("References").Value & "</td>"
                    res = res & " </tr>"
                End If

                If Len(Trim(rs.Fields.Item("Comments").Value & "")) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Comments</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("Comments").Value & "</td>"
                    res = res & " </tr>"
                End If

                ' Popup text is shown under the label Note when it is non-blank.
                If Len(Trim(rs.Fields.Item("Popup").Value & "")) Then
                    res = res & " <tr>"
                    res = res & " <td width='25%' class=left class=left valign='top'><b>Note</b></td>"
                    res = res & " <td width='2%' valign='top'><b>:</b></td>"
                    res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("Popup").Value & "</td>"
                    res = res & " </tr>"
                End If

                res = res & " <tr>"
                ' The empty paragraph with page-break-before makes each following record start on
                ' a new printed page.
                res = res & " <td >" & "<br><br>" & "<p style='page-break-before: always'></p>" & "</td>"
                res = res & " </tr>"

                rs.MoveNext()

            Next

            res = res & " </table>"
            res = res & "</body>"
            res = res & "</html>"
            ' The result is assigned only after every record has been rendered. The Catch block
            ' does not rethrow, so any failure returns Nothing rather than partial HTML.
            vFormsNHistoryTemp = res

            'Close recordset.
            rs.Close()
            rs = Nothing

        Catch ex As Exception

        Finally
            ' Closes cn when the error happened while it was still open.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns only table rows, with no table, html or body tags, for the first notification form
    ''' in val(pid), gid, id order. The caller must place the result inside a table.
    ''' </summary>
    Function vFormsNHistory(ByVal idName As String) As String
        Dim res As String = ""
        Dim rs As New ADODB.Recordset

        notecnt = 0

        Try
            ' Closes cn first when it is already open, because ADO cannot open a connection that
            ' is open.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If

            strSQL = "select * FROM vForm where formtype='N' order by val(pid),gid,id"

            'Open connection.
            cn.Open()

            'Open Recordset.
            With rs
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .CursorType = ADODB.CursorTypeEnum.adOpenStatic
                .LockType = ADODB.LockTypeEnum.adLockBatchOptimistic
                .Open(strSQL, cn)
                .ActiveConnection = Nothing
            End With

            'Close connection.
            cn.Close()


            ' The heading cell spans three columns, matching the label, colon and value cells in
            ' the rows below.
            res = res & " <tr>"
            res = res & " <td colspan=3><b><u> Notification Forms</u> </b></td>"
            res = res & " </tr>"


            ' Reads the record at the cursor right after Open, which is the first in sort order.
            ' With no type N rows, this read raises an error that is rethrown.
            If Len(Trim(rs.Fields.Item("FormName").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Form Name</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("FormName").Value & "</td>"
                res = res & " </tr>"
            End If
            If Len(Trim(rs.Fields.Item("Heading").Value & "")) Then
                res = res & " <tr >"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Description</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("Heading").Value & "</td>"
                res = res & " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("LinkedRule").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Related Rule</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("LinkedRule").Value & "</td>"
                res = res & " </tr>"
            End If

            ' Here LinkedAct and BriefFacts use the same blank-text test as the other fields, so
            ' empty strings are skipped too.
            If Len(Trim(rs.Fields.Item("LinkedAct").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Related Act</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("LinkedAct").Value & "</td>"
                res = res & " </tr>"
            End If


            If Len(Trim(rs.Fields.Item("BriefFacts").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Brief Facts</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("BriefFacts").Value & "</td>"
                res = res & " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("References").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>References</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("References").Value & "</td>"
                res = res & " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("Comments").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Comments</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("Comments").Value & "</td>"
                res = res & " </tr>"
            End If

            If Len(Trim(rs.Fields.Item("Popup").Value & "")) Then
                res = res & " <tr>"
                res = res & " <td width='25%' class=left class=left valign='top'><b>Note</b></td>"
                res = res & " <td width='2%' valign='top'><b>:</b></td>"
                res = res & " <td width='73%' valign='top'>" & rs.Fields.Item("Popup").Value & "</td>"
                res = res & " </tr>"
            End If

            ' Adds a blank spacer row after the record's fields.
            res = res & " <tr>"
            res = res & " <td >&nbsp;</td>"
            res = res & " </tr>"

            vFormsNHistory = res

            'Close recordset.
            rs.Close()
            rs = Nothing

        Catch ex As Exception
            ' A bare Throw rethrows the exception with its original stack trace.
            Throw
        Finally
            ' Closes cn if the failure came while it was still open.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try


    End Function


End Module
