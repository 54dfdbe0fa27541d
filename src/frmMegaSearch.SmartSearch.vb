' Runs a keyword or date search across sixteen tables and queries, then writes an HTML results
' page and shows it in a browser form. When fromMenu is True, SearchList builds a WHERE clause for
' each source, opens the shared connection cn just long enough to fill a disconnected client-side
' recordset held in a form field, and closes cn again. It then sums the record counts into a
' summary with one link per non-empty category, appends the page built by the makeHTML* method
' that SearchType selects, saves both to HTML\SearchList.html under the startup folder, and points
' frmhtml at that file. Calls with fromMenu False skip the queries and reuse the recordsets left
' by the last search.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.IO
Partial Public Class frmMegaSearch
    Inherits System.Windows.Forms.Form

#Region "Extra Functions"

    ''' <summary>
    ''' pg is passed unchanged to the selected makeHTML* method along with a fixed second argument
    ''' of 1, SearchType picks that method, and strQ is the text searched for. Every exit, including
    ''' the early Exit Sub and any exception, passes through the Finally block, which clears the
    ''' keyword box and closes cn.
    ''' </summary>
    Public Sub SearchList(ByVal pg As Long, ByVal SearchType As String, Optional ByVal strQ As String = "", Optional ByVal fromMenu As Boolean = False, Optional ByVal matchtype As Integer = 1)
        Try
            ' Only this branch queries the database. With fromMenu False the form-level recordsets
            ' from the previous search are used as they are; if none were ever filled, the
            ' RecordCount reads below throw and the Catch shows the message.
            If fromMenu = True Then  '///Schedule A,B,C,D,ETC
                Dim strSearch As String = ""
                ' A blank or all-space query returns before any query runs, so the existing
                ' recordsets and HTML page are left untouched, although the Finally block still
                ' clears the keyword box.
                If Len(Trim(strQ)) = 0 Then
                    Exit Sub
                End If
                strSearch = ""
                ' Every block below rebuilds strSearch from this one value, so all sources are
                ' filtered by the same term.
                Dim keyWObj As Object = strQ
                Dim cnt As Long = 0
                If Len(keyWObj) <> 0 Then
                    ' Text that parses as a date under the current culture is matched exactly
                    ' against DateFrom or DateTo. Anything else becomes a substring match on
                    ' Keywords.
                    If Not IsDate(keyWObj) Then
                        ' Single quotes are doubled so the value stays inside the SQL string
                        ' literal. For example, O'Neil becomes Keywords like '%O''Neil%', which
                        ' finds O'Neil anywhere in the Keywords text.
                        strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%'"
                    Else
                        ' The # delimiters mark a date literal in this SQL dialect, and the
                        ' month-first pattern does not depend on how the user typed the date.
                        ' Where the culture's date separator is a slash, a date entered as 15
                        ' January 2020 gives DateFrom = #01/15/2020# or DateTo = #01/15/2020#.
                        strSearch &= " DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If
                ' The parentheses around strSearch matter in the date case. Because AND binds
                ' tighter than OR, leaving them out would let DateFrom matches from every schedule
                ' type through, not just type A. val(pid) sorts pid numerically, so 10 comes after
                ' 9 rather than after 1.
                Dim SQLStrSchA As String = "select * from Schedule where (" & strSearch & ") and (scheduletype='A') order by scheduletype,val(pid),gid,id"
                rsScheduleA = New ADODB.Recordset
                ' cn is opened only when it is closed and is closed again after each query, so
                ' every block starts from and leaves the same closed state.
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsScheduleA
                    ' A client-side static cursor loads every matching row into memory. This gives
                    ' an exact RecordCount later and lets the recordset keep its rows after the
                    ' connection goes away. The same three settings are repeated for every
                    ' recordset below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStrSchA, cn)
                End With
                ' Clearing ActiveConnection detaches the recordset before cn.Close(), so
                ' rsScheduleA stays open and readable in its form field. Closing an ADO connection
                ' closes any recordsets still attached to it.
                rsScheduleA.ActiveConnection = Nothing
                cn.Close()

                strSearch = ""
                cnt = 0
                If Len(keyWObj) <> 0 Then
                    If Not IsDate(keyWObj) Then
                        strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                    Else
                        strSearch &= " DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If

                ' Schedules B to E repeat the schedule A query with only the scheduletype letter
                ' changed, each into its own form-level recordset.
                Dim SQLStrSchB As String = "select * from Schedule where (" & strSearch & ") and (scheduletype='B') order by scheduletype,val(pid),gid,id"
                rsScheduleB = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsScheduleB
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStrSchB, cn)
                End With
                rsScheduleB.ActiveConnection = Nothing
                cn.Close()

                strSearch = ""
                cnt = 0
                If Len(keyWObj) <> 0 Then
                    If Not IsDate(keyWObj) Then
                        strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                    Else
                        strSearch &= " DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If

                Dim SQLStrSchC As String = "select * from Schedule where (" & strSearch & ") and (scheduletype='C') order by scheduletype,val(pid),gid,id"
                rsScheduleC = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsScheduleC
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStrSchC, cn)
                End With
                rsScheduleC.ActiveConnection = Nothing
                cn.Close()

                strSearch = ""
                cnt = 0
                If Len(keyWObj) <> 0 Then
                    If Not IsDate(keyWObj) Then
                        strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                    Else
                        strSearch &= " DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If

                Dim SQLStrSchD As String = "select * from Schedule where (" & strSearch & ") and (scheduletype='D') order by scheduletype,val(pid),gid,id"
                rsScheduleD = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsScheduleD
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStrSchD, cn)
                End With
                rsScheduleD.ActiveConnection = Nothing
                cn.Close()

                strSearch = ""
                cnt = 0
                If Len(keyWObj) <> 0 Then
                    If Not IsDate(keyWObj) Then
                        strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                    Else
                        strSearch &= " DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If

                Dim SQLStrSchE As String = "select * from Schedule where (" & strSearch & ") and (scheduletype='E') order by scheduletype,val(pid),gid,id"
                rsScheduleE = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsScheduleE
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStrSchE, cn)
                End With
                rsScheduleE.ActiveConnection = Nothing
                cn.Close()

                strSearch = ""
                cnt = 0
                If Len(keyWObj) <> 0 Then
                    If Not IsDate(keyWObj) Then
                        ' The query below joins Schedule and Notifications, which are also
                        ' searched on Keywords in their own blocks. The filter columns are
                        ' therefore qualified so they resolve to Alphabetical's own Keywords,
                        ' DateFrom and DateTo.
                        strSearch &= " alphabetical.Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                    Else
                        strSearch &= " alphabetical.DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " alphabetical.DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If

                ' Notifications is joined twice, once on NotificationID and once on
                ' NotificationID1. The second copy's ShortNo is aliased ShortNo1 so both short
                ' numbers can be read by name, and List.Id is aliased ListId so it does not clash
                ' with the other ID columns.
                Dim SQLStr As String = "SELECT Schedule.ID, Schedule.ScheduleID, Alphabetical.CompositionRate, Alphabetical.ID, Alphabetical.Heading, Alphabetical.SubHeading, Alphabetical.RateofSalesTax, Alphabetical.RateOFPurchaseTax, Alphabetical.PID, Alphabetical.GID, Alphabetical.References, Alphabetical.DateFrom, Alphabetical.DateTo, Schedule.ScheduleType,Notifications.ID, Notifications.ShortNo, Notifications_1.ID,Notifications_1.ShortNo as ShortNo1,List.Id as ListId"
                SQLStr = SQLStr & " FROM (((Alphabetical LEFT JOIN Schedule ON Alphabetical.ScheduleID = Schedule.ID) LEFT JOIN Notifications ON Alphabetical.NotificationID = Notifications.ID) LEFT JOIN Notifications AS Notifications_1 ON Alphabetical.NotificationID1 = Notifications_1.ID) LEFT JOIN List ON Alphabetical.ListID = List.ID"
                ' Because Schedule.individual=false is tested in the WHERE clause, an Alphabetical
                ' row whose ScheduleID matches no Schedule row has a null individual and is
                ' dropped, even though the join is LEFT.
                SQLStr = SQLStr & "  where (" & strSearch & ") and Schedule.individual=false order by val(alphabetical.pid),alphabetical.gid,alphabetical.id"
                rsAlphabetical = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsAlphabetical
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsAlphabetical.ActiveConnection = Nothing
                cn.Close()

                strSearch = ""
                cnt = 0
                If Len(keyWObj) <> 0 Then
                    If Not IsDate(keyWObj) Then
                        strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                    Else
                        strSearch &= " DateFrom = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# or "
                        strSearch &= " DateTo = #" & Format(CDate(keyWObj), "MM/dd/yyyy") & "# "
                    End If
                    cnt += 1
                End If
                ' The search is the only condition here, so the OR between the two date tests
                ' simply returns rows matching either date.
                Dim SQLStrNot As String = "select * from Notifications where " & strSearch & " order by val(pid),gid,id"
                rsNotifications = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsNotifications
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStrNot, cn)
                End With
                rsNotifications.ActiveConnection = Nothing
                cn.Close()

                ' Acts, Rules, the three form types, circulars, lists and DDQs have only a keyword
                ' branch. A date typed as the query is matched as plain text in Keywords, so
                ' 1/15/2020 gives '%1/15/2020%'.
                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                ' individual=false is ANDed after the keyword test. strSearch holds a single
                ' condition here, so no parentheses are needed.
                SQLStr = "select * from Acts where " & strSearch & " and individual=false order by val(pid),gid,id"
                rsActs = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsActs
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsActs.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                SQLStr = "select * from Rules where " & strSearch & " and individual=false order by val(pid),gid,id"
                rsRules = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsRules
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsRules.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                ' vForm is filtered by FormType: 'R' fills rsForms, 'N' fills rsFormsNoti and 'P'
                ' fills rsFormsPT. Each is counted and linked as a separate category.
                SQLStr = "select * from vForm where FormType='R' and " & strSearch & " order by val(pid),gid,id"
                rsForms = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsForms
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsForms.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                SQLStr = "select * from vForm where FormType='N' and " & strSearch & " order by val(pid),gid,id"
                rsFormsNoti = New ADODB.Recordset
                ' This open is unconditional and relies on the previous block having closed cn,
                ' since opening an ADO connection that is already open raises an error.
                cn.Open()
                With rsFormsNoti
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsFormsNoti.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                SQLStr = "select * from vForm where FormType='P' and " & strSearch & " order by val(pid),gid,id"
                rsFormsPT = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsFormsPT
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsFormsPT.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                ' Circular and InternalCircular are separate tables searched with the same keyword
                ' rule, each into its own recordset.
                SQLStr = "select * from Circular where " & strSearch & " order by val(pid),gid,id"
                rsCirculars = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsCirculars
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsCirculars.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                SQLStr = "select * from InternalCircular where " & strSearch & " order by val(pid),gid,id"
                rsInternalCirculars = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsInternalCirculars
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsInternalCirculars.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    strSearch &= " Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                SQLStr = "select * from List where " & strSearch & " order by val(pid),gid,id"
                rsPrintableList = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsPrintableList
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsPrintableList.ActiveConnection = Nothing
                cn.Close()

                cnt = 0
                strSearch = ""
                If Len(keyWObj) <> 0 Then
                    ' The M. prefix is needed because Schedule is joined in and is also searched
                    ' on Keywords above.
                    strSearch &= " M.Keywords like '%" & Replace(keyWObj, "'", "''") & "%' "
                End If
                ' The DDQ columns are aliased M.ID as ID and M.Heading as Heading so those names
                ' read the DDQ values rather than Schedule's ID and Heading. DDQs are ordered by
                ' ODate, not by pid like the other sources.
                SQLStr = "SELECT M.ID as ID, M.Heading as Heading, M.Applicants, Schedule.ID,Schedule.ScheduleType,Schedule.ScheduleID,Schedule.Heading, M.DDQREFNo, M.ODate,M.OtherLink FROM DDQ M LEFT JOIN Schedule ON M.ScheduleID = Schedule.ID WHERE " & strSearch & " order by M.ODate"
                rsDDQs = New ADODB.Recordset
                If cn.State = ObjectStateEnum.adStateClosed Then
                    cn.Open()
                End If
                With rsDDQs
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .CursorType = CursorTypeEnum.adOpenStatic
                    .LockType = LockTypeEnum.adLockBatchOptimistic
                    .Open(SQLStr, cn)
                End With
                rsDDQs.ActiveConnection = Nothing
                cn.Close()
            End If

            Dim strFile As String = "SearchList.html"
            ' A startup path of length 3 is a drive root such as C:\, which already ends in a
            ' backslash, giving C:\HTML\SearchList.html. A path like C:\App gets the backslash
            ' added, giving C:\App\HTML\SearchList.html.
            If Application.StartupPath.Length = 3 Then
                strFile = System.Windows.Forms.Application.StartupPath & "HTML\" & strFile
            Else
                strFile = System.Windows.Forms.Application.StartupPath & "\HTML\" & strFile
            End If
            ' The page is built as one string: the header and a summary table of counts and links,
            ' followed by the chosen category's HTML in html1.
            Dim html = ""
            html &= "<html>"
            html &= "<Head>"
            html &= "<title> Search Results</title>"
            ' overlib.js and ss.css are referenced by relative path, so they resolve against the
            ' HTML folder the page is written to.
            html &= "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
            html &= " <link rel='stylesheet' href='ss.css' type='text/css'>"
            html &= " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
            html &= " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
            html &= "</Head>"
            html &= " <body >"
            html &= "<table width='100%' border='0' cellspacing='0' cellpadding='0' >"
            html &= "<tr>"
            html &= "<td class=listnos>"
            ' In VB, + binds tighter than &, so all sixteen counts are summed before the total is
            ' appended. For example, 3 schedule A rows and 2 Acts with every other set empty shows
            ' Total Records Found - 5. The counts are exact because every set uses a client-side
            ' cursor.
            html &= " <b>Total Records Found - <font>" & rsScheduleA.RecordCount + rsScheduleB.RecordCount + rsScheduleC.RecordCount + rsScheduleD.RecordCount + rsScheduleE.RecordCount + rsAlphabetical.RecordCount + rsActs.RecordCount + rsRules.RecordCount + rsNotifications.RecordCount + rsCirculars.RecordCount + rsInternalCirculars.RecordCount + rsForms.RecordCount + rsFormsNoti.RecordCount + rsFormsPT.RecordCount + rsDDQs.RecordCount + rsPrintableList.RecordCount & "</b><br>"
            ' Only categories with at least one row get a link. Each link carries id=1 and a
            ' searchtype value that matches, ignoring case, one of the SearchType tests below.
            If rsScheduleA.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=ScheduleA> Schedule A - " & rsScheduleA.RecordCount & "</a><br>"
            End If
            If rsScheduleB.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=ScheduleB> Schedule B - " & rsScheduleB.RecordCount & "</a><br>"
            End If
            If rsScheduleC.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=ScheduleC> Schedule C - " & rsScheduleC.RecordCount & "</a><br>"
            End If
            If rsScheduleD.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=ScheduleD> Schedule D  - " & rsScheduleD.RecordCount & "</a><br>"
            End If
            If rsScheduleE.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=ScheduleE> Schedule E  - " & rsScheduleE.RecordCount & "</a><br>"
            End If
            If rsAlphabetical.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=Alphabetical> Alphabetical Index - " & rsAlphabetical.RecordCount & "</a><br>"
            End If
            If rsActs.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=Acts> Acts - " & rsActs.RecordCount & "</a><br>"
            End If
            If rsRules.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=Rules> Rules - " & rsRules.RecordCount & "</a><br>"
            End If
            If rsNotifications.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=Notifications> Notifications - " & rsNotifications.RecordCount & "</a><br>"
            End If

            If rsCirculars.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=Circulars> Circulars - " & rsCirculars.RecordCount & "</a><br>"
            End If
            If rsInternalCirculars.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=InternalCirculars>Internal Circulars - " & rsInternalCirculars.RecordCount & "</a><br>"
            End If
            If rsDDQs.RecordCount <> 0 Then
                html = html & "<a class=pgnolnk href=searchlist.html?id=1&searchtype=DDQs> DDQs - " & rsDDQs.RecordCount & "</a><br>"
            End If
            If rsForms.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=vForms> Rule Forms - " & rsForms.RecordCount & "</a><br>"
            End If
            If rsFormsNoti.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=vFormsN> Notification Forms - " & rsFormsNoti.RecordCount & "</a><br>"
            End If
            If rsFormsPT.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=vFormsP> PT Forms - " & rsFormsPT.RecordCount & "</a><br>"
            End If
            If rsPrintableList.RecordCount <> 0 Then
                html = html & "<a  class=pgnolnk href=searchlist.html?id=1&searchtype=PrintableList> Lists - " & rsPrintableList.RecordCount & "</a><br></font>"
            End If

            html = html & "</td>"
            html = html & "</tr>"
            html = html & "</table>"

            html = html & "<br>"
            Dim html1 As String
            ' SearchType is compared after UCase, so ScheduleA, scheduleA and SCHEDULEA all select
            ' the same builder. The tests are independent Ifs, and at most one of them can match.
            If UCase(SearchType) = "SCHEDULEA" Then
                html1 = makeHTMLScheduleA(pg, 1)
            End If
            If UCase(SearchType) = "SCHEDULEB" Then
                html1 = makeHTMLScheduleB(pg, 1)
            End If
            If UCase(SearchType) = "SCHEDULEC" Then
                html1 = makeHTMLScheduleC(pg, 1)
            End If
            If UCase(SearchType) = "SCHEDULED" Then
                html1 = makeHTMLScheduleD(pg, 1)
            End If
            If UCase(SearchType) = "SCHEDULEE" Then
                html1 = makeHTMLScheduleE(pg, 1)
            End If
            ' Besides an exact match, any SearchType that contains ALPHABETICAL anywhere selects
            ' the alphabetical index. InStr returns a position, and any non-zero position counts
            ' as True.
            If UCase(SearchType) = "ALPHABETICAL" Or InStr(1, UCase(SearchType), "ALPHABETICAL") Then
                html1 = makeHTMLalphabetical(pg, 1, "0")
            End If
            If UCase(SearchType) = "ACTS" Then
                html1 = makeHTMLActs(pg, 1)
            End If

            If UCase(SearchType) = "RULES" Then
                html1 = makeHTMLRules(pg, 1)
            End If

            If UCase(SearchType) = "DDQS" Then
                html1 = makeHTMLDDQs(pg, 1)
            End If
            If UCase(SearchType) = "NOTIFICATIONS" Then
                html1 = makeHTMLNotification(pg, 1, "0")
            End If
            If UCase(SearchType) = "INTERNALCIRCULARS" Then
                html1 = makeHTMLInternalCirculars(pg, 1)
            End If
            If UCase(SearchType) = "CIRCULARS" Then
                html1 = makeHTMLCirculars(pg, 1)
            End If

            If UCase(SearchType) = "VFORMS" Then
                html1 = makeHTMLVForms(pg, 1, "0")
            End If

            If UCase(SearchType) = "VFORMSN" Then
                html1 = makeHTMLVFormsN(pg, 1)
            End If

            If UCase(SearchType) = "VFORMSP" Then
                html1 = makeHTMLVFormsP(pg, 1)
            End If
            If UCase(SearchType) = "PRINTABLELIST" Then
                html1 = makeHTMLPrintableList(pg, 1)
            End If
            ' If no test matched, html1 is still Nothing. VB's & treats a Nothing string as empty,
            ' so the page then holds only the summary.
            Dim writer As System.IO.StreamWriter
            ' FileMode.Create overwrites any earlier SearchList.html, so each call replaces the
            ' page. The HTML folder must already exist, otherwise the FileStream constructor
            ' throws and the Catch reports it.
            Dim ostrm As FileStream = New FileStream(strFile, FileMode.Create, FileAccess.Write)
            ' The text is written in the platform's default encoding rather than an explicitly
            ' chosen one.
            writer = New StreamWriter(ostrm, System.Text.Encoding.Default)
            writer.WriteLine(html & html1)
            ' Closing the writer flushes and closes the underlying stream, which must happen
            ' before the browser reads the file.
            writer.Close()
            ' frmhtml is shown as a maximized child of frmMainMDI before being pointed at the file
            ' just written.
            frmhtml.MdiParent = frmMainMDI
            frmhtml.WindowState = FormWindowState.Maximized
            frmhtml.Show()
            ' Navigating to the full file path lets the page's relative script and stylesheet load
            ' from the same folder on disk.
            frmhtml.WebBrowser.Navigate(strFile)
        Catch ex As Exception
            ' Any failure in a query, the file write or navigation is shown in a message box
            ' instead of propagating to the caller.
            MsgBox(ex.Message)
        Finally
            ' The keyword box is cleared on every path, including the early exit for a blank query
            ' and after errors.
            strKeyWord.Text = ""
            ' cn is closed here only if an exception interrupted a block between its Open and
            ' Close; on the normal path it is already closed.
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Sub

#End Region


End Class
