' Builds the HTML pages for rule forms (vForm rows with FormType 'R') and shows them in the
' application's embedded browser controls. makeHTMLVForms returns one page of a paged list.
' RFormsLoad and RFormNavigation write that list to HTML\vFormsHome.html under the startup folder
' and point frmhtml's browser at it. ShowVForm writes a separate detail page for each form, with
' links to the other forms that share its PID, and SHowEditableForm opens a file from the Reports
' folder through the shell. The two history methods return HTML strings for all forms or one form.
' Each query opens the shared connection cn, reads into a detached client-side recordset and
' closes cn straight away.
Option Strict Off
Option Explicit On

Imports System.Environment
Imports System.Drawing.Color
Imports ADODB
Imports stdole
Imports System.io
Imports System.Data.SqlClient


Module vForms
    ''' <summary>
    ''' Query text shared by makeHTMLVForms and vFormsHistory. ShowVForm declares a local of the
    ''' same name, so its queries leave this field unchanged.
    ''' </summary>
    Dim strSQL As String
    Dim POO As String

    ''' <summary>
    ''' Renders page 1 of the plain list (fromSearch 0) and displays it. pg is a String parameter,
    ''' so the integer 1 reaches makeHTMLVForms as "1" under Option Strict Off.
    ''' </summary>
    Public Sub RFormsLoad()
        Try
            Dim MyStreamFile As Object
            Dim strPage As String = makeHTMLVForms(1, 0)
            ' Application.StartupPath has no trailing backslash except at a drive root such as
            ' C:\, whose length is 3. This check avoids a doubled separator in that case.
            If Application.StartupPath.Length = 3 Then
                ' FileMode.Create truncates any earlier vFormsHome.html, so each call replaces the
                ' page completely.
                MyStreamFile = New FileStream(Application.StartupPath & "HTML\vFormsHome.html", FileMode.Create, FileAccess.Write)
            Else
                MyStreamFile = New FileStream(Application.StartupPath & "\HTML\vFormsHome.html", FileMode.Create, FileAccess.Write)
            End If
            Dim MyStreamWriter As New StreamWriter(MyStreamFile, System.Text.Encoding.Default)
            MyStreamWriter.Write(strPage)
            MyStreamWriter.Close()
            ' Navigation comes after Close has flushed the writer, so the browser loads the whole
            ' file.
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\vFormsHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\vFormsHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' idname is passed as the page number. The list is always built with fromSearch 0, whatever
    ''' fromSearch and character hold. WriteLine adds a trailing line break that RFormsLoad's Write
    ''' does not.
    ''' </summary>
    Public Sub RFormNavigation(ByVal idname As String, Optional ByVal fromSearch As Integer = 0, Optional ByVal character As String = "0")
        Try
            Dim MyStreamFile As Object
            Dim strPage As String = makeHTMLVForms(idname, 0)
            If Application.StartupPath.Length = 3 Then
                MyStreamFile = New FileStream(Application.StartupPath & "HTML\vFormsHome.html", FileMode.Create, FileAccess.Write)
            Else
                MyStreamFile = New FileStream(Application.StartupPath & "\HTML\vFormsHome.html", FileMode.Create, FileAccess.Write)
            End If
            Dim MyStreamWriter As New StreamWriter(MyStreamFile, System.Text.Encoding.Default)
            MyStreamWriter.WriteLine(strPage)
            MyStreamWriter.Close()
            If Application.StartupPath.Length = 3 Then
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "HTML\vFormsHome.html")
            Else
                frmhtml.WebBrowser.Navigate(Application.StartupPath & "\HTML\vFormsHome.html")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the HTML for one page of the rule-forms list. pg is the 1-based page number as text,
    ''' and the arithmetic and comparisons on it rely on Option Strict Off converting it to a
    ''' number. fromSearch picks the rows and the page name used in pager links: 0 uses the vForm
    ''' query below, 1 uses rsForms and 2 uses rsMegaSearch. The vForm query runs in every case and
    ''' is replaced afterwards for 1 and 2.
    ''' </summary>
    Public Function makeHTMLVForms(ByVal pg As String, Optional ByVal fromSearch As Integer = 0, Optional ByVal character As String = "0") As String
        Dim strHTML As String = ""
        Dim rs As New ADODB.Recordset
        Dim numRecords As Long
        Dim bAlt As Integer
        Dim pgcntr As Integer
        Dim itmcntr As Integer
        Dim PageName As String

        Try
            If frmhtml.mnuName = "" Then
                ' For each PID, keeps the FormType 'R' rows whose gid equals the highest gid of
                ' any vForm row with that PID, provided that gid is not 0. When the R rows of a
                ' PID have a gid sum of 0, it keeps only the R row with the highest id. Example: R
                ' rows with gid 0, 1, 2 yield the gid 2 row; R rows with gid 0, 0 and ids 7, 9
                ' yield id 9. val(pid) sorts PIDs numerically, so 2 comes before 10.
                strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m " & _
                         "WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='R'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='R' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id "
            Else
                ' Same selection, limited to rows whose subject matches mnuName with LIKE.
                ' Doubling single quotes keeps a quote in the menu name inside the SQL literal,
                ' while LIKE wildcards in mnuName still act as patterns.
                strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE subject like '" & Replace(frmhtml.mnuName, "'", "''") & "' and (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='R'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='R' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
            End If
            ' cn must be closed on entry: Open on an already open connection raises an error, and
            ' this method does not close it first.
            cn.Open()

            ' 3 is adUseClient, 3 is adOpenStatic and 4 is adLockBatchOptimistic. A client-side
            ' static cursor gives an exact RecordCount and page support. It also lets the
            ' recordset be detached from cn, so the connection can close while rows are still
            ' read.
            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            ' Only fromSearch 0 and 2 write the html, head and body opening; with 1 the output
            ' starts at the heading table. For any other value, rs stays the vForm result,
            ' PageName stays Nothing and no head is written.
            If fromSearch = 1 Then
                rs = rsForms
                PageName = "Searchlist.html"
            ElseIf fromSearch = 2 Then
                rs = rsMegaSearch
                PageName = "MegaList.html"
                strHTML &= " <html> "
                strHTML &= " <Head>"
                strHTML &= " <title> Mega Search List </title>"
                strHTML &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHTML &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHTML &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHTML &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHTML &= " </Head>"
                strHTML &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

            ElseIf fromSearch = 0 Then
                PageName = "vFormsHome.html"
                strHTML &= " <html> "
                strHTML &= " <Head>"
                strHTML &= " <title> Forms List </title>"
                strHTML &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                strHTML &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
                strHTML &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                strHTML &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                strHTML &= " </Head>"
                strHTML &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

            End If

            ' An empty result skips all cursor positioning and leaves numRecords at 0, so the row
            ' loop writes nothing.
            If rs.RecordCount > 0 Then
            ' With glPageSize 0 the whole result is one page: PageSize becomes RecordCount and pg
            ' is forced to 1. The last-page branch then gives numRecords = RecordCount - 1 + 1.
            ' Example: 23 records give one page of 23 rows.
            If glPageSize <> 0 Then
                rs.PageSize = glPageSize
            Else
                rs.PageSize = rs.RecordCount
                pg = 1
            End If
            ' AbsolutePage moves the cursor to the first record of page pg, so pg has to lie
            ' between 1 and PageCount.
            rs.AbsolutePage = pg
            ' On the last page only the remaining rows are shown. Example: 23 records, page size
            ' 10, pg 3. AbsolutePage 3 puts AbsolutePosition at 21, so numRecords is 23 - 21 + 1 =
            ' 3.
            If CDbl(pg) = rs.PageCount Then
                numRecords = (rs.RecordCount) - (rs.AbsolutePosition) + 1
            Else
                numRecords = glPageSize
            End If
            Else
                numRecords = 0
            End If

            strHTML &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTML &= " <tr>"
            If CDbl(pg) = 1 Then
                strHTML &= " <td class=ListHeading>"
                strHTML &= "<font class=bigfont ><b>Rule Forms</b></font>"
                strHTML &= " </td>"
            Else
                strHTML &= " <td class=ListHeading>"
                strHTML &= "<font class=bigfont ><b>Rule Forms</b></font>"
                strHTML &= " </td>"
            End If

            strHTML &= " </tr>"
            strHTML &= " </table>"

            ' The subject banner appears only when a subject filter is active, and it shows
            ' mnuName exactly as stored.
            If Not frmhtml.mnuName = "" Then
                strHTML &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
                strHTML &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
                strHTML &= " <tr>"
                strHTML &= " <td class=listnos>"
                strHTML &= "<font><b><i>" & frmhtml.mnuName & "</i> wise classification of Rule Forms</b></font>"
                strHTML &= " </td>"
                strHTML &= " </tr>"
                strHTML &= " </table>"
            End If
            strHTML &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            ' With paging on, the block above the rows has a position line and a pager. With
            ' glPageSize 0 it has only the total count. With no records, numRecords is 0, so page
            ' 1 reads "Showing records 1 - 0 of 0".
            If glPageSize <> 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td class=listnos>"
                ' The shown range is computed from pg and glPageSize. Example: pg 2, glPageSize
                ' 10, numRecords 10 gives "11 - 20". On a short last page the upper bound uses
                ' numRecords instead.
                strHTML &= " | Page <b>" & (pg) & "</b> of <b>" & (rs.PageCount) & "</b> |Showing records <b> " & (((pg) - 1) * glPageSize) + 1 & " - " & ((pg - 1) * glPageSize) + numRecords & "</b> of <b>" & rs.RecordCount & "  </b>|<br>"
                If Not glPageSize = 0 Then
                    If (pg) > 1 Then
                        ' Prev and Next target the same list page (PageName) with pg one lower or
                        ' higher and searchtype=vForms. The first page gets a plain Prev and the
                        ' last page a plain Next, neither of them a link.
                        strHTML &= " <a class=pgnolnk href=" & PageName & "?pg=" & (pg) - 1 & "&searchtype=vForms><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                    Else
                        strHTML &= " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                    End If

                    ' One link for each page from 1 to PageCount. The current page is shown as
                    ' bold text without a link; comparing pgcntr with pg converts pg to a number.
                    For pgcntr = 1 To rs.PageCount
                        If pgcntr <> pg Then
                            strHTML &= " <b><a class=pgnolnk href=" & PageName & "?pg=" & pgcntr & "&searchtype=vForms>" & pgcntr & "</a></b>"
                        Else
                            strHTML &= " <b>" & pgcntr & "</b>"
                        End If
                    Next
                    If (pg) < rs.PageCount Then
                        strHTML &= " | <a class=pgnolnk href=" & PageName & "?pg=" & (pg) + 1 & "&searchtype=vForms>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                    Else
                        strHTML &= " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                    End If

                End If
                strHTML &= " </td>"
                strHTML &= " </tr>"
            Else
                strHTML &= " <tr>"
                strHTML &= " <td class=listnos>"
                strHTML &= " Total Entries  " & rs.RecordCount
                strHTML &= " </td>"
                strHTML &= " </tr>"
            End If

            strHTML &= " </table>"

            strHTML &= " <img src='transparent.gif' width='1' height='10'><table width='100%' cellspacing='0' cellpadding='0' >"
            strHTML &= " <tr>"
            strHTML &= " <td>"
            strHTML &= " <table width='100%' cellspacing='2' cellpadding='2'>"
            strHTML &= " <tr class=listheading>"
            strHTML &= " <td class=left width='15%'><b>Form No</b></td>"
            strHTML &= " <td class=left width='85%'><b>Form Name</b></td>"
            strHTML &= " </tr>"

            ' Rows alternate between altLight and altDark, and every page starts with altLight.
            bAlt = 0
            ' Exactly numRecords rows are read from the current position. This relies on numRecords
            ' never exceeding the records left after AbsolutePage.
            For itmcntr = 0 To numRecords - 1
                If bAlt = 0 Then
                    strHTML &= " <tr class=altLight>"
                    bAlt = 1
                Else
                    strHTML &= " <tr class=altDark>"
                    bAlt = 0
                End If
                ' The Form No column shows FormName and links to EditableForm.html with ActualForm
                ' as id. The Form Name column shows Heading and links to the detail page
                ' vForms.html with the row's ID. Field values are inserted as stored.
                strHTML &= " <td  class=left valign=top><a class=pgnolnk href='EditableForm.html?id=" & rs.Fields("ActualForm").Value & "'>" & rs.Fields("FormName").Value & "</a></td>"
                strHTML &= " <td  class=left valign=top> <a class=pgnolnk href=vForms.html?id=" & rs.Fields("ID").Value & ">" & rs.Fields("Heading").Value & "</a></td>"

                strHTML &= " </tr>"
                rs.MoveNext()
            Next itmcntr

            strHTML &= " </table>"
            strHTML &= " </td>"
            strHTML &= " </tr>"
            strHTML &= " </table>"

            ' The pager is repeated below the rows under the same rules as the one above. With
            ' paging off, a non-breaking space fills the cell instead.
            strHTML &= " <img src='transparent.gif' width='1' height='10'><table width='100%'  cellspacing='0' cellpadding='0' >"
            strHTML &= " <tr>"
            strHTML &= " <td class=listnos>"
            If Not glPageSize = 0 Then
                If (pg) > 1 Then
                    strHTML &= " <a class=pgnolnk href=" & PageName & "?pg=" & (pg) - 1 & "&searchtype=vForms><img src='prentry.gif'  border='0' align='absmiddle'>Prev</a> | "
                Else
                    strHTML &= " <img src='prentry.gif'  border='0' align='absmiddle'>Prev | "
                End If

                For pgcntr = 1 To rs.PageCount
                    If pgcntr <> pg Then
                        strHTML &= " <b><a class=pgnolnk href=" & PageName & "?pg=" & pgcntr & "&searchtype=vForms>" & pgcntr & "</a></b>"
                    Else
                        strHTML &= " <b>" & pgcntr & "</b>"
                    End If
                Next
                If (pg) < rs.PageCount Then
                    strHTML &= " | <a class=pgnolnk href=" & PageName & "?pg=" & (pg) + 1 & "&searchtype=vForms>Next<img src='nexentry.gif'  border='0' align='absmiddle'></a>"
                Else
                    strHTML &= " | Next <img src='nexentry.gif'  border='0' align='absmiddle'>"
                End If
            Else
                strHTML &= "&nbsp;"
            End If
            strHTML &= " </td>"
            strHTML &= " </tr>"
            strHTML &= " </body>"
            strHTML &= " </html>"

            makeHTMLVForms = strHTML
            Exit Function
        Catch ex As Exception
            ' The recordset is already detached, so only cn may need closing. Throw without an
            ' argument rethrows the original exception with its stack trace.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Opens Reports\FormName under the startup folder through shell execution, so the file opens
    ''' in whatever program Windows associates with its extension. If the file is missing or has no
    ''' associated program, Start throws and the exception goes to the caller.
    ''' </summary>
    Public Sub SHowEditableForm(ByVal FormName As String)
        Try
            Dim P As New Process
            P.StartInfo.UseShellExecute = True
            If Application.StartupPath.Length = 3 Then
                P.StartInfo.FileName = Application.StartupPath & "Reports\" & FormName
            Else
                P.StartInfo.FileName = Application.StartupPath & "\Reports\" & FormName

            End If

            P.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            P.Start()
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Builds and shows the detail page for one form, plus links to the other forms sharing its
    ''' PID. Any exception is passed on to the caller. In that case no file may be written and nothing is
    ''' navigated.
    ''' </summary>
    Public Sub ShowVForm(ByVal idName As Long, Optional ByVal fromExplorer As Boolean = False)
        Dim strHTML As String
        Dim notestring As String
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim ActFileName As String
        ' This local hides the module-level strSQL, so both queries here leave that field
        ' unchanged.
        Dim strSQL As String
        Dim counter As Long
        Dim MyStreamFile As FileStream
        Dim MyStreamWriter As StreamWriter

        ' Each form gets its own file named after its ID: ID 42 gives html\42vForms.html under the
        ' startup folder, so detail pages for different forms do not overwrite each other. The
        ' lowercase folder name resolves to the same HTML folder on Windows's case-insensitive
        ' file system.
        ActFileName = "vForms.html"
        If Application.StartupPath.Length = 3 Then
            ActFileName = Application.StartupPath & "html\" & (idName) & ActFileName
        Else
            ActFileName = Application.StartupPath & "\html\" & (idName) & ActFileName
        End If
        Try
            ' idName is a Long, so the filter is always a plain number. If no row has that ID, rs
            ' is at EOF and the first Fields read in the title raises an error, which goes to the
            ' caller.
            strSQL = "select * from vForm where ID=" & idName
            cn.Open()

            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()
            strHTML = " <html>"
            strHTML &= " <Head>"
            strHTML &= " <title> " & rs.Fields("FormName").Value & " " & rs.Fields("Heading").Value & "</title>"

            strHTML &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"

            strHTML &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTML &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTML &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
            strHTML &= " </Head>"
            strHTML &= " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"

            strHTML &= " <table width='100%' border='0' cellspacing='0' cellpadding='0'>"
            strHTML &= " <tr>"
            strHTML &= " <td align='center' class=listheading>"
            strHTML &= " <b>Rule Forms "
            strHTML &= " </b>"
            strHTML &= " </td>"
            strHTML &= " </tr>"
            strHTML &= " </table><img src='transparent.gif' width='1' height='10'>"
            strHTML &= "<table width='100%' border='0' cellspacing='0' class=midtable>"
            ' Appending "" turns a DBNull field into an empty string before Trim and Len. A row is
            ' written only for fields with visible text. As in the list, FormName is labelled Form
            ' No and Heading is labelled Form Name.
            If Not Len(Trim(rs.Fields("FormName").Value & "")) = 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td width='25%' class=left valign='top'><b>Form No</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("FormName").Value & "</td>"
                strHTML &= " </tr>"
            End If
            If Not Len(Trim(rs.Fields("Heading").Value & "")) = 0 Then
                strHTML &= " <tr >"
                strHTML &= " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("Heading").Value & "</td>"
                strHTML &= " </tr>"
            End If

            If Not Len(Trim(rs.Fields("LinkedRule").Value & "")) = 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("LinkedRule").Value & "</td>"
                strHTML &= " </tr>"
            End If
            If Not Len(Trim(rs.Fields("LinkedAct").Value & "")) = 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("LinkedAct").Value & "</td>"
                strHTML &= " </tr>"
            End If
            If Not Len(Trim(rs.Fields("BriefFacts").Value & "")) = 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("BriefFacts").Value & "</td>"
                strHTML &= " </tr>"
            End If

            If Not Len(Trim(rs.Fields("References").Value & "")) = 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("References").Value & "</td>"
                strHTML &= " </tr>"
            End If

            If Not Len(Trim(rs.Fields("Comments").Value & "")) = 0 Then
                strHTML &= " <tr>"
                strHTML &= " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTML &= " <td width='2%' valign='top'><b>:</b></td>"
                strHTML &= " <td width='73%' valign='top'>" & rs.Fields("Comments").Value & "</td>"
                strHTML &= " </tr>"
            End If

            strHTML &= " </table>"
            strHTML &= "<img src='transparent.gif' width='1' height='10'>"

            ' Related forms are the other FormType 'R' rows with the same PID, ordered by gid and
            ' then id; the current row's ID is excluded. cn was closed after the first query, so
            ' it has to be opened again here.
            strSQL = "select id ,FormName + ' - ' + Heading as Amendements from vForm where Formtype='R' and PID= " & rs.Fields("PID").Value & " and id <> " & rs.Fields("ID").Value & " order by gid,id"
            cn.Open()

            rs1.CursorLocation = 3
            rs1.CursorType = 3
            rs1.LockType = 4
            rs1.Open(strSQL, cn)
            rs1.ActiveConnection = Nothing
            cn.Close()
            notestring = ""

            ' The "Other" heading is written only when related forms exist.
            If rs1.RecordCount > 0 Then
                strHTML &= "<table width='100%' border='0' cellspacing='0' cellpadding='0' class=othertable>"
                strHTML &= " <tr>"
                strHTML &= " <td class=maintd><b>&nbsp;&nbsp;<font color='#FFFFFF'>Other</font>"
                strHTML &= "</b></td>"
                strHTML &= " </tr>"
                strHTML &= " <tr>"
                strHTML &= " <td><img src='transparent.gif' width='1' height='5'></td>"
                strHTML &= " </tr>"
            End If

            ' Each related form becomes a bullet line linking to its own detail page through
            ' vForms.html?id=. MoveNext advances to the next related row.
            For counter = 0 To rs1.RecordCount - 1
                strHTML &= " <tr>"
                strHTML &= "<td>"
                strHTML &= "<p style='padding-left: 10'>"
                strHTML &= "<img src='transbullet.gif' align='absmiddle' width='18' height='13'>&nbsp;"
                strHTML &= "<a href=vForms.html?id=" & rs1.Fields("ID").Value & ">" & rs1.Fields("Amendements").Value & "</a></p>"

                strHTML &= "</td>"
                rs1.MoveNext()
                strHTML &= " </tr>"
            Next counter
            strHTML &= " <tr>"
            strHTML &= " <td><img src='transparent.gif' width='1' height='5'></td>"
            strHTML &= " </tr>"
            strHTML &= " </table>"


            strHTML &= "<img src='transparent.gif' width='1' height='10'>"
            strHTML &= " <table width=100% class=listnos>"
            strHTML &= " <tr>"
            strHTML &= " </tr>"
            strHTML &= " </table>"
            strHTML &= "<img src='transparent.gif' width='1' height='10'>"
            strHTML &= " <table width=100% class=listnos>"
            strHTML &= " <tr>"
            strHTML &= " <td class=center>"
            ' The editable-form link uses ActualForm as its id, the same target the list uses for
            ' this form.
            strHTML &= "<a href='EditableForm.html?id=" & rs.Fields("ActualForm").Value & "'>Show Editable " & rs.Fields("FormName").Value & "</font></a>"
            strHTML &= " </td>"
            strHTML &= " </tr>"
            strHTML &= " </table>"
            ' fromExplorer decides two things: whether the back link to vFormsHome.html is
            ' written, and which form's browser shows the page below.
            If Not fromExplorer Then
                strHTML &= "<img src='transparent.gif' width='1' height='10'>"
                strHTML &= " <table width=100% class=listnos>"
                strHTML &= " <tr>"
                strHTML &= " <td class=center>"
                strHTML &= " <a href='vFormsHome.html'>Show Rule Forms List</a>"
                strHTML &= " </td>"
                strHTML &= " </tr>"
                strHTML &= " </table>"
            End If
            strHTML &= " </body>"
            strHTML &= " </html>"
            ' FileMode.Create truncates any existing page for this ID, so opening a form again
            ' rebuilds its page from current data. The text is written in Encoding.Default.
            MyStreamFile = New FileStream(ActFileName, FileMode.Create, FileAccess.Write)
            MyStreamWriter = New StreamWriter(MyStreamFile, System.Text.Encoding.Default)
            MyStreamWriter.WriteLine(strHTML)

            MyStreamWriter.Close()
            rs.Close()
            rs = Nothing
            rs1.Close()
            rs1 = Nothing
            If Not fromExplorer Then
                frmhtml.WebBrowser.Navigate(ActFileName)
            Else
                frmExplorer.WebBrowser.Navigate(ActFileName)
            End If

        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Returns one complete HTML document covering every FormType 'R' row in val(pid), gid, id
    ''' order. Unlike the list, it applies no per-PID filter, so every version of a form is
    ''' included. Each form is followed by a forced page break, so on paper the next form starts on
    ''' a new page. The styles are embedded instead of linked from ss.css, and the result goes only
    ''' to the caller, with nothing written to disk.
    ''' </summary>
    Public Function vFormsHistoryTemp() As String

        Dim strHTML As String = ""
        Dim rs As New ADODB.Recordset()
        Dim SqlQuery As String
        Dim cntr As Integer
        SqlQuery = "select * FROM vForm where formtype='R' order by val(pid),gid,id"
        Try

            ' An already open connection is closed first, because Open on an
            ' open connection raises an error.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()

            cn.Open()


            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4
            rs.Open(SqlQuery, cn)
            rs.ActiveConnection = Nothing
            cn.Close()

            strHTML = strHTML & "<html>"
            strHTML = strHTML + "<Head>"


            strHTML = strHTML + "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"


            strHTML = strHTML + " <style type='text/css'><!-- p { text-align: justify} td {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} font {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} body {  font-family: Verdana, Arial, Helvetica, sans-serif; font-size: x-small} .note {  font-family: Arial, Helvetica, sans-serif; font-size: x-small} --> </style>"

            strHTML = strHTML + " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            strHTML = strHTML + " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            strHTML = strHTML + "</Head>"
            strHTML = strHTML + " <body >"
            strHTML = strHTML + "<table width='100%' border='0' cellspacing='0'>"
            strHTML = strHTML + " <tr>"
            strHTML = strHTML + " <td colspan=3><b><u> Rule Forms</u> </b></td>"
            strHTML = strHTML + " </tr>"
            ' Loops over RecordCount rows, which the client cursor reports exactly. An empty
            ' result leaves only the heading row.
            For cntr = 0 To rs.RecordCount - 1

                notecnt = 0
                ' Each field is checked for DBNull first and then for visible text. Here Heading
                ' is labelled Description, and Popup appears as Note, a field the detail page does
                ' not show.
                If Not IsDBNull(rs.Fields("FormName").Value) Then

                    If Not Len(Trim(rs.Fields("FormName").Value & "")) = 0 Then

                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("FormName").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                If Not IsDBNull(rs.Fields("Heading").Value) Then


                    If Not Len(Trim(rs.Fields("Heading").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr >"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Description</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("Heading").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                If Not IsDBNull(rs.Fields("LinkedRule").Value) Then
                    If Not Len(Trim(rs.Fields("LinkedRule").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("LinkedRule").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                If Not IsDBNull(rs.Fields("LinkedAct").Value) Then
                    If Not Len(Trim(rs.Fields("LinkedAct").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("LinkedAct").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                If Not IsDBNull(rs.Fields("BriefFacts").Value) Then
                    If Not Len(Trim(rs.Fields("BriefFacts").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("BriefFacts").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                If Not IsDBNull(rs.Fields("References").Value) Then

                    If Not Len(Trim(rs.Fields("References").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>References</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("References").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If
                If Not IsDBNull(rs.Fields("Comments").Value) Then
                    If Not Len(Trim(rs.Fields("Comments").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("Comments").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                If Not IsDBNull(rs.Fields("Popup").Value) Then
                    If Not Len(Trim(rs.Fields("Popup").Value & "")) = 0 Then
                        strHTML = strHTML + " <tr>"
                        strHTML = strHTML + " <td width='25%' class=left valign='top'><b>Note</b></td>"
                        strHTML = strHTML + " <td width='2%' valign='top'><b>:</b></td>"
                        strHTML = strHTML + " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                        strHTML = strHTML + " </tr>"
                    End If
                End If

                strHTML = strHTML + " <tr>"
                ' page-break-before on this paragraph pushes whatever follows onto a new printed
                ' page, so each form after the first starts a fresh page.
                strHTML = strHTML + " <td ><br><br><p style='page-break-before: always'></p></td>"
                strHTML = strHTML + " </tr>"
                rs.MoveNext()
            Next cntr

            strHTML = strHTML + " </table>"
            strHTML = strHTML + "</body>"
            strHTML = strHTML + "</html>"
            vFormsHistoryTemp = strHTML
            rs.Close()
            rs = Nothing

            Exit Function
        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns bare table rows for one form, not a full document: a heading row spanning three
    ''' columns, then label, colon and value rows, then a blank spacer row. The caller must supply
    ''' the enclosing table. Val turns idName into a number, so "12abc" gives 12 and non-numeric
    ''' text gives 0. If no row has that ID, the first Fields read raises an error, which goes to
    ''' the caller.
    ''' </summary>
    Public Function vFormsHistory(ByVal idName As String) As String
        Dim strHTML As String = ""
        Dim rs As New ADODB.Recordset()
        notecnt = 0
        Try
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            ' This writes to the module-level strSQL, replacing whatever query text makeHTMLVForms
            ' last stored there.
            strSQL = "select * FROM vForm where ID=" & Val(idName)
            cn.Open()


            rs.CursorLocation = 3
            rs.CursorType = 3
            rs.LockType = 4
            rs.Open(strSQL, cn)
            rs.ActiveConnection = Nothing
            cn.Close()

            strHTML = strHTML & " <tr>"
            strHTML = strHTML & " <td colspan=3><b><u>Rule Forms</u> </b></td>"
            strHTML = strHTML & " </tr>"
            ' Null and blank fields alike are skipped.
            If Not Len(Trim(rs.Fields("FormName").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Form Name</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("FormName").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Not Len(Trim(rs.Fields("Heading").Value & "")) = 0 Then
                strHTML = strHTML & " <tr >"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Description</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("Heading").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Not Len(Trim(rs.Fields("LinkedRule").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Rule</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("LinkedRule").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Not Len(Trim(rs.Fields("LinkedAct").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Related Act</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("LinkedAct").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            If Not Len(Trim(rs.Fields("BriefFacts").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Brief Facts</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("BriefFacts").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            If Not Len(Trim(rs.Fields("References").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>References</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("References").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            If Not Len(Trim(rs.Fields("Comments").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Comments</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("Comments").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If

            ' Popup is shown under the label Note, as in vFormsHistoryTemp. Heading is labelled
            ' Description here, while the list and detail pages call it Form Name.
            If Not Len(Trim(rs.Fields("Popup").Value & "")) = 0 Then
                strHTML = strHTML & " <tr>"
                strHTML = strHTML & " <td width='25%' class=left valign='top'><b>Note</b></td>"
                strHTML = strHTML & " <td width='2%' valign='top'><b>:</b></td>"
                strHTML = strHTML & " <td width='73%' valign='top'>" & rs.Fields("Popup").Value & "</td>"
                strHTML = strHTML & " </tr>"
            End If
            ' A blank row closes the fragment, which separates this form from any rows the caller
            ' appends after it.
            strHTML = strHTML + " <tr>"
            strHTML = strHTML + " <td >&nbsp;</td>"
            strHTML = strHTML + " </tr>"
            vFormsHistory = strHTML
            rs.Close()
            rs = Nothing

            Exit Function
        Catch ex As Exception
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
            Throw
        End Try
    End Function

End Module
