' Builds HTML pages from rows of the List table and shows them in the application's browser forms.
' makeHTMLPrintableList renders one page of a paged index, either from its own query or from a
' search recordset, and PrintableListLoad and PrintableListNavigation write that page to
' HTML\PrintableListHome.html under the startup folder and point frmhtml's browser at it.
' ShowPrintableList writes one row's full text to a file of its own, with a link back to that list
' page, while PrintableListHistoryTemp and PrintableListHistory return print-oriented HTML strings
' for every row or for a single row. Each query opens cn just long enough to fill a client-side
' recordset, detaches the recordset and closes cn again, so all later reading happens offline.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Text
Imports System.IO
Module List
    ''' <summary>
    ''' Overwritten before each query by makeHTMLPrintableList, ShowPrintableList and
    ''' PrintableListHistory; PrintableListHistoryTemp declares its own local strSql and leaves this
    ''' one untouched.
    ''' </summary>
    Dim strSql As String
    '******************************************************************************************
    '******************************************************************************************
    '******************************************************************************************
    'This module deals with displaying the List List
    '******************************************************************************************
    '******************************************************************************************
    '******************************************************************************************
    Dim POO As String
    ''' <summary>
    ''' Returns one page of the index as an HTML string, where pg is the 1-based page number.
    ''' fromSearch picks the rows and the page file that the paging links target: 0 uses the query
    ''' below and PrintableListHome.html, 1 uses rsPrintableList and Searchlist.html, and 2 uses
    ''' rsMegaSearch and MegaList.html. For 1, no html, head or body opening is written, so the
    ''' string begins with the heading table.
    ''' </summary>
    Public Function makeHTMLPrintableList(ByVal pg As Long, Optional ByVal fromSearch As Integer = 0) As String
        Dim rsList As New ADODB.Recordset
        Dim f As Integer
        ' Local, so every call builds its page from an empty string.
        Dim strHTML As String
        Dim OpenFilePath As String

        Try

            ' Keeps one row per numeric PID value, the one with the highest id. For example, if
            ' ids 4 and 9 both have PID "12", only id 9 is listed. The results are ordered by
            ' numeric PID, then gid, then id.
            strSql = "SELECT id,shortno,Heading,Description,Description1,Description2,Description3,Description4,Description5,Description6 From List WHERE id in ( select max(id) from List  group by val(PID)) order by val(pid),gid,id"
            cn.Open()
            rsList.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rsList.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rsList.LockType = LockTypeEnum.adLockOptimistic
            rsList.Open(strSql, cn)
            ' Detaching the client-side recordset keeps it readable after cn is closed on the next
            ' line.
            rsList.ActiveConnection = Nothing
            cn.Close()

            If fromSearch = 1 Then
                ' Object assignment makes rsList refer to the search recordset itself, so the
                ' PageSize and AbsolutePage settings below also move that recordset.
                rsList = rsPrintableList
                OpenFilePath = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rsList = rsMegaSearch
                OpenFilePath = "MegaList.html"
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
                OpenFilePath = "PrintableListHome.html"
                strHTML = strHTML & " <html> "
                strHTML = strHTML & " <Head>"
                strHTML = strHTML & " <title> List List </title>"
                strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHTML = strHTML & " </Head>"
                strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
            End If
            ' A zero glPageSize means no paging: the whole recordset becomes one page and pg is
            ' forced to 1 whatever the caller passed.
            If glPageSize <> 0 Then
                rsList.PageSize = glPageSize
            Else
                rsList.PageSize = rsList.RecordCount
                pg = 1
            End If
            ' Moves the cursor to the first record of page pg, so the row loop below starts
            ' reading from there.
            rsList.AbsolutePage = pg
            Dim fsize As Long
            ' Only the last page can be short. For example, with 25 records and glPageSize 10,
            ' page 3 starts at position 21, so fsize = 25 - 21 + 1 = 5. Without paging the single
            ' page starts at position 1, so fsize equals RecordCount.
            If pg = rsList.PageCount Then
                fsize = rsList.RecordCount - rsList.AbsolutePosition + 1
            Else
                fsize = glPageSize
            End If
            strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTML = strHTML & " <tr>"
            ' Page 1 carries the full title block; every later page gets a shorter "Continued..."
            ' heading instead.
            If pg = 1 Then
                strHTML = strHTML & " <td class=listheading align='center'>"
                strHTML = strHTML & "<font class=bigfont><b> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</b></font>"
                strHTML = strHTML & " <br><font class=smallfont>(As amended up to 31/03/2005 by the Maharashtra Value Added Tax Act, (Bill No. IX OF 2005 Levy"
                strHTML = strHTML & " and Amendment ) Act, 2005.</font>"
                strHTML = strHTML & " </td>"
            Else
                strHTML = strHTML & " <td class=listheading align='center'>"
                strHTML = strHTML & " Continued... "
                strHTML = strHTML & " <br>"
                strHTML = strHTML & " <b><font class=bigfont> The Maharashtra Value Added Tax (Levy and Amendement) Act 2005.</font></b>"
            End If
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            strHTML = strHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            If glPageSize <> 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=listnos>"
                ' The shown range is derived from pg and fsize. For example, page 3 with
                ' glPageSize 10 and fsize 5 reads "21 - 25 of 25".
                strHTML = strHTML & " | Page <font class=smallfont><b>" & pg & "</b></font> of <font class=smallfont><b>" & rsList.PageCount & "</b></font> |Showing records <font class=smallfont><b> " & ((pg - 1) * glPageSize) + 1 & " - " & ((pg - 1) * glPageSize) + fsize & "</b></font> of <font class=smallfont><b>" & rsList.RecordCount & "  </b></font>|<br>"
                If glPageSize <> 0 Then
                    If pg > 1 Then
                        ' Each link reuses the page file chosen by fromSearch and adds pg and
                        ' searchtype=PrintableList to the query string. On page 1, Prev is written
                        ' as plain text with no link.
                        strHTML = strHTML & " <a class=pgnolnk href=" & OpenFilePath & "?pg=" & (pg - 1) & "&searchtype=PrintableList><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        strHTML = strHTML & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If
                    ' Emits one link for every page number; the current page is shown in bold with
                    ' no link.
                    For f = 1 To rsList.PageCount
                        If f <> pg Then
                            strHTML = strHTML & " <font class=smallfont><b><a class=pgnolnk href=" & OpenFilePath & "?pg=" & f & "&searchtype=PrintableList>" & f & "</a></b></font>"
                        Else
                            strHTML = strHTML & " <font class=smallfont><b>" & f & "</b></font>"
                        End If
                    Next

                    If pg < rsList.PageCount Then
                        strHTML = strHTML & " | <a class=pgnolnk href=" & OpenFilePath & "?pg=" & (pg + 1) & "&searchtype=PrintableList>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        strHTML = strHTML & " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If
                End If
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
            Else
                ' Without paging, no navigation bar is written; only the total count appears.
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td class=listnos>"
                strHTML = strHTML & " Total Entries  " & rsList.RecordCount
                strHTML = strHTML & " </td>"
                strHTML = strHTML & " </tr>"
            End If
            strHTML = strHTML & " </table>"
            strHTML = strHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td>"
            strHTML = strHTML & " <table width='100%' cellspacing='2' cellpadding='2'>"
            strHTML = strHTML & " <tr class=listheading>"
            strHTML = strHTML & " <td class=center width='5%'><b>Sr. No</b></td>"
            strHTML = strHTML & " <td width='20%' class=center><b>Noti. No </b></td>"
            strHTML = strHTML & " <td width='85%' class=center><b>Heading </b></td>"
            strHTML = strHTML & " </tr>"
            Dim tempst As Integer
            tempst = 0
            Dim j As Long
            ' Reads exactly fsize records from the position set by AbsolutePage. The Sr. No column
            ' is j + 1, so numbering restarts at 1 on every page rather than continuing from the
            ' earlier pages.
            For j = 0 To fsize - 1
                ' tempst flips on each row, so the altLight and altDark row classes alternate,
                ' starting with altLight.
                If tempst = 0 Then
                    strHTML = strHTML & " <tr class=altLight>"
                    tempst = 1
                Else
                    strHTML = strHTML & " <tr class=altDark>"
                    tempst = 0
                End If
                strHTML = strHTML & " <td width='5%' class=center valign=top><i><font class=smallfont>" & j + 1 & "</font></i></td>"
                strHTML = strHTML & " <td width='20%' class=center valign=top><i><font class=smallfont>" & rsList("ShortNo").Value & "</font></i></td>"
                ' The heading links to PrintableList.html with the row's ID as the id parameter.
                strHTML = strHTML & " <td width='85%' class=left valign=top><a class=pgnolnk href=PrintableList.html?id=" & rsList("ID").Value & ">" & rsList("Heading").Value & "</a></td>"
                strHTML = strHTML & " </tr>"
                rsList.MoveNext()
            Next
            strHTML = strHTML & " </table>"
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
            strHTML = strHTML & " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=listnos>"
            ' The footer repeats the same Prev, page number and Next bar as the header; without
            ' paging the cell holds only a non-breaking space.
            If glPageSize <> 0 Then
                If pg > 1 Then
                    strHTML = strHTML & " <a class=pgnolnk href=" & OpenFilePath & "?pg=" & (pg - 1) & "&searchtype=PrintableList><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    strHTML = strHTML & " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If
                For f = 1 To rsList.PageCount
                    If f <> pg Then
                        strHTML = strHTML & " <font class=smallfont><b><a class=pgnolnk href=" & OpenFilePath & "?pg=" & f & "&searchtype=PrintableList>" & f & "</a></b></font>"
                    Else
                        strHTML = strHTML & " <font class=smallfont><b>" & f & "</b></font>"
                    End If
                Next
                If pg < rsList.PageCount Then
                    strHTML = strHTML & " | <a class=pgnolnk href=" & OpenFilePath & "?pg=" & (pg + 1) & "&searchtype=PrintableList>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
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
            Return strHTML
        Catch ex As Exception
            Throw (ex)
        Finally
            ' Closes cn if it is still open, for example when the query threw before the Close
            ' call after it.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Regenerates HTML\PrintableListHome.html as page 1 of the unfiltered index and then shows it
    ''' in frmhtml.
    ''' </summary>
    Public Sub PrintableListLoad()
        Dim fs As Object
        Dim f As System.IO.StreamWriter

        Try
            ' A startup path three characters long is a drive root such as "C:\", which already
            ' ends in a backslash, so no separator is added.
            If Application.StartupPath.Length = 3 Then
                fs = New System.IO.FileStream(Application.StartupPath & "HTML\PrintableListHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New System.IO.FileStream(Application.StartupPath & "\HTML\PrintableListHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If
            f = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            f.Write(makeHTMLPrintableList(1, 0))
            f.Close()

            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\PrintableListHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\PrintableListHome.html")
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            ' Closing the writer also closes the stream under it. This covers the case where
            ' makeHTMLPrintableList throws before the Close call inside the Try; the raw stream is
            ' closed directly only if the writer was never created.
            If f IsNot Nothing Then
                f.Close()
            ElseIf fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Renders the row whose ID is idName as a full page, writes it to its own file and navigates a
    ''' browser to it. fromExplorer chooses between frmhtml and frmExplorer, and also decides
    ''' whether a "Show List" link is added.
    ''' </summary>
    Public Sub ShowPrintableList(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim fs As System.IO.FileStream
        Dim FileName As String

        Dim Printableitem1 As New ADODB.Recordset
        Dim rsItem As New ADODB.Recordset

        FileName = "PrintableList.html"
        If Application.StartupPath.Length = 3 Then
            ' The ID is placed before the fixed name. For example, ID 42 under "D:\App" gives
            ' "D:\App\html\42PrintableList.html".
            FileName = Application.StartupPath & "html\" & idName & FileName
        Else
            FileName = Application.StartupPath & "\html\" & idName & FileName
        End If

        strSql = "select * from List where ID=" & idName
        cn.Open()
        rsItem.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rsItem.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
        rsItem.LockType = LockTypeEnum.adLockOptimistic
        ' The Finally closes cn even when the query fails; the exception still passes to the
        ' caller.
        Try
            rsItem.Open(strSql, cn)
            rsItem.ActiveConnection = Nothing
        Finally
            cn.Close()
        End Try

        Dim strHTML As String
        strHTML = " <html>"

        strHTML = strHTML & " <Head>"
        strHTML = strHTML & " <title> " & rsItem("Heading").Value & "</title>"
        strHTML = strHTML & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
        strHTML = strHTML & " <link rel='stylesheet' href='ss.css' type='text/css'>"
        strHTML = strHTML & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
        strHTML = strHTML & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
        strHTML = strHTML & " </Head>"
        strHTML = strHTML & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

        strHTML = strHTML & " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
        strHTML = strHTML & " <tr>"
        strHTML = strHTML & " <td align='center'>"
        strHTML = strHTML & "<b>Notification No </b> - " & rsItem("ShortNo").Value
        strHTML = strHTML & " </td>"
        strHTML = strHTML & " </tr>"
        strHTML = strHTML & " <tr>"
        strHTML = strHTML & " <td align='center' >"
        strHTML = strHTML & rsItem("Heading").Value
        strHTML = strHTML & " </td>"
        strHTML = strHTML & " </tr>"
        strHTML = strHTML & " </table><img src='transparent.gif' width='1' height='10'>"
        ' The body is the seven description columns joined in order, from Description through
        ' Description6, with no separator between them.
        strHTML = strHTML & rsItem("Description").Value & rsItem("Description1").Value & rsItem("Description2").Value & rsItem("Description3").Value & rsItem("Description4").Value & rsItem("Description5").Value & rsItem("Description6").Value
        strHTML = strHTML & "<img src='transparent.gif' width='1' height='10'>"
        ' Only pages shown in frmhtml get a link back to PrintableListHome.html, which is written
        ' to the same folder, so the relative link works.
        If fromExplorer = False Then
            strHTML = strHTML & " <table width=100% class=listnos>"
            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td class=center>"
            strHTML = strHTML & "<a href='PrintableListHome.html'>Show List </a>"
            strHTML = strHTML & " </td>"
            strHTML = strHTML & " </tr>"
            strHTML = strHTML & " </table>"
        End If

        ' FileMode.Create replaces any file already written for this ID.
        fs = New System.IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
        Dim f As System.IO.StreamWriter
        f = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
        f.WriteLine(strHTML)
        f.Close()
        If fromExplorer = False Then
            frmhtml.WebBrowser.Navigate(FileName)
        Else
            frmExplorer.WebBrowser.Navigate(FileName)
        End If
    End Sub
    ''' <summary>
    ''' Returns one printable HTML document that holds every row of List, with no per-PID filtering,
    ''' in the same PID, gid and id order as the index. Each record is followed by a page break.
    ''' </summary>
    Public Function PrintableListHistoryTemp() As String
        Dim St As String = ""
        Dim rs As New ADODB.Recordset
        Dim strSql As String

        Try

            Dim i As Integer
            strSql = "select * FROM List order by val(pid),gid,id"
            ' Makes sure cn starts closed, so the Open on the next lines works on a closed
            ' connection.
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = LockTypeEnum.adLockOptimistic
            rs.Open(strSql, cn)
            rs.ActiveConnection = Nothing
            cn.Close()

            St = St & "<html>"
            St = St & "<Head>"
            St = St & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            St = St & " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"
            St = St & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            St = St & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            St = St & "</Head>"

            St = St & " <body >"
            St = St & "<table width='100%' border='0' cellspacing='0'>"
            For i = 0 To rs.RecordCount - 1
                ' notecnt is reset before each record is rendered.
                notecnt = 0
                St = St & " <tr>"
                St = St & " <td >"
                St = St & "<b>Notification No </b> - " & rs("ShortNo").Value & "<br>"
                ' Unlike the paged index, numbering here runs continuously from 1 to RecordCount.
                St = St & "<b>" & i + 1 & ")" & rs("Heading").Value & "</b><br>"
                St = St & " </td>"
                St = St & " </tr>"
                St = St & " </table>"
                St = St & rs("Description").Value & rs("Description1").Value & rs("Description2").Value & rs("Description3").Value & rs("Description4").Value & rs("Description5").Value & rs("Description6").Value

                St = St & "<table width='100%' border='0' cellspacing='0' >"
                ' A Note row is added only when Popup holds non-blank text.
                If Len(Trim(rs("Popup").Value & "")) <> 0 Then
                    St = St & " <tr>"
                    St = St & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                    St = St & " <td width='2%' valign='top'><b>:</b></td>"
                    St = St & " <td width='73%' valign='top'>" & rs("Popup").Value & "</td>"
                    St = St & " </tr>"
                End If
                St = St & " <tr>"
                ' The page-break paragraph makes the next record start on a new printed page.
                St = St & " <td ><br><br><p style='page-break-before: always'></p></td>"
                St = St & " </tr>"
                rs.MoveNext()
            Next

            St = St & " </table>"
            St = St & "</body>"
            St = St & "</html>"

            PrintableListHistoryTemp = St
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            ' A bare Throw passes the exception on with its original stack trace.
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Same flow as PrintableListLoad, except that idname selects the page number: it is converted
    ''' to the Long pg parameter, so "3" renders page 3. A string that cannot be converted makes the
    ''' call throw, and that exception is rethrown.
    ''' </summary>
    Public Sub PrintableListNavigation(ByVal idname As String)
        Dim fs As Object
        Dim f As System.IO.StreamWriter

        Try
            If Application.StartupPath.Length = 3 Then
                fs = New System.IO.FileStream(Application.StartupPath & "HTML\PrintableListHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            Else
                fs = New System.IO.FileStream(Application.StartupPath & "\HTML\PrintableListHome.html", IO.FileMode.Create, IO.FileAccess.Write)
            End If
            f = New System.IO.StreamWriter(fs, System.Text.Encoding.Default)
            ' WriteLine adds a trailing newline after the HTML; otherwise the file content matches
            ' the one PrintableListLoad writes.
            f.WriteLine(makeHTMLPrintableList(idname, 0))
            f.Close()

            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\PrintableListHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\PrintableListHome.html")
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            If f IsNot Nothing Then
                f.Close()
            ElseIf fs IsNot Nothing Then
                fs.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns an HTML fragment for one row rather than a whole page. It begins by closing a table,
    ''' and it ends with a table still open after the spacer row, so it fits into markup that the
    ''' caller supplies.
    ''' </summary>
    Public Function PrintableListHistory(ByVal idName As String) As String
        Dim St As String = ""
        Dim rs As New ADODB.Recordset
        ' notecnt is reset once per call, before the row is read.
        notecnt = 0
        Try
            If cn.State = ObjectStateEnum.adStateOpen Then
                cn.Close()
            End If
            ' Val reads only the leading digits of the ID. For example, "12abc" becomes 12, and
            ' text with no leading digits becomes 0.
            strSql = "select * FROM List where ID=" & Val(idName)
            cn.Open()
            rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs.CursorType = ADODB.CursorTypeEnum.adOpenDynamic
            rs.LockType = LockTypeEnum.adLockOptimistic
            rs.Open(strSql, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            St = St & " </table>"
            St = St & "<b>Notification No</b> - " & rs("ShortNo").Value & "<br>"
            St = St & rs("Heading").Value & "<br>"
            St = St & rs("Description").Value & rs("Description1").Value & rs("Description2").Value & rs("Description3").Value & rs("Description4").Value & rs("Description5").Value & rs("Description6").Value
            St = St & "<table width='100%' border='0' cellspacing='0' >"

            ' As in PrintableListHistoryTemp, a blank or whitespace-only Popup adds no Note row.
            If Len(Trim(rs("Popup").Value & "")) <> 0 Then
                St = St & " <tr>"
                St = St & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                St = St & " <td width='2%' valign='top'><b>:</b></td>"
                St = St & " <td width='73%' valign='top'>" & rs("Popup").Value & "</td>"
                St = St & " </tr>"
            End If
            ' A spacer row replaces the page break used in PrintableListHistoryTemp, so no forced
            ' page break follows this fragment.
            St = St & " <tr>"
            St = St & " <td >&nbsp;</td>"
            St = St & " </tr>"
            PrintableListHistory = St
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            Throw
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Function

End Module
