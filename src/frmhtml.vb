' Hosts a WebBrowser that shows the application's HTML pages and turns each navigation into work
' for the section modules (ScheduleA–E, Acts, Rules, Notifications, circulars, forms, DDQs and
' List). Load picks a module's loader from FileName. Each Navigated event then does one of two
' things: a URL with a query string goes, by substring match, to that module's navigation or show
' method, and a URL without one is appended to the back/forward History. After every navigation,
' FillCombo reads the URL of the displayed document, runs the matching OleDb query and binds cbo1
' and cbo2 to the same rows, which are kept at the same index. Back and forward set goflag so that
' the page they request is neither routed nor added again.
Imports ADODB
Imports System.Data.OleDb
Public Class frmhtml
    ''' <summary>
    ''' Used by FillNotifications; FillCombo and FillRForms declare their own strSQL, which hides
    ''' this field inside those methods.
    ''' </summary>
    Dim strSQL As String
    ''' <summary>
    ''' Set to True by btnBack and btnforword right after they request a page. The Navigated handler
    ''' then skips routing and recording and jumps to label a, which clears the flag and refreshes
    ''' the lists.
    ''' </summary>
    Dim goflag As Boolean = False
    ''' <summary>
    ''' Fixed HTML fragment: a hidden, absolutely positioned div with id overDiv at z-index 1000,
    ''' followed by a script tag that loads overlib.js relative to the page.
    ''' </summary>
    Public Const NOteCode As String = "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
    Dim glPageSize As Integer = 10
    ''' <summary>
    ''' One-based Visual Basic Collection of the URLs without a query string, in first-visit order.
    ''' ForNavigation appends to it and skips duplicates; the back and forward buttons read it
    ''' through current.
    ''' </summary>
    Dim History As New Collection
    Dim POO As String
    ''' <summary>
    ''' Position in History of the page reached by back/forward or last appended. It is 0 until the
    ''' first append; the buttons then keep it within 1..History.Count.
    ''' </summary>
    Dim current As Integer

    ''' <summary>
    ''' Chooses the loader in frmhtml_Load and the Show method btnGo calls. FillCombo overwrites it
    ''' whenever a detail page (for example Acts.html) is displayed, so Go always targets the
    ''' section currently on screen.
    ''' </summary>
    Public Property FileName As String
    ''' <summary>
    ''' When empty, the R-type vForm lists show every form; otherwise FillCombo keeps only rows
    ''' whose subject matches this text through SQL LIKE.
    ''' </summary>
    Public Property mnuName As String

    ''' <summary>
    ''' Every close path ends here: Escape on the form or in the browser, and btnclose. Close is
    ''' called on cn only while its State reports open.
    ''' </summary>
    Private Sub frmhtml_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Escape closes the form from form-level key events; WebBrowser_PreviewKeyDown does the same
    ''' while the browser holds focus.
    ''' </summary>
    Private Sub frmhtml_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' History is still empty at load, so both history buttons start disabled. Each Case compares
    ''' FileName with one exact string, and a name with no Case loads nothing. The wait cursor is
    ''' restored in Finally even when a loader throws and its message is shown.
    ''' </summary>
    Public Sub frmhtml_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Cursor = Cursors.WaitCursor
            btnBack.Enabled = False
            btnforword.Enabled = False

            Select Case FileName
                Case Is = "ScheduleA"
                    ScheduleA.ScheduleALoad()
                Case Is = "ScheduleB"
                    ScheduleB.ScheduleBLoad()
                Case Is = "ScheduleC"
                    ScheduleC.ScheduleCLoad()
                Case Is = "ScheduleD"
                    ScheduleD.ScheduleDLoad()
                Case Is = "ScheduleE"
                    ScheduleE.ScheduleELoad()
                Case Is = "Acts"
                    Acts.ActsLoad()
                Case Is = "Rules"
                    Rules.RulesLoad()
                Case Is = "NotificationHome"
                    Notifications.NotificationLoad()
                Case Is = "InternalCirc"
                    InternalCirculars.CircularInternalLoad()
                Case Is = "Circulars"
                    Circulars.CircularsLoad()
                Case Is = "vFormsHome"
                    vForms.RFormsLoad()
                Case Is = "VFormsN"
                    NForms.VFormsNLoad()
                Case Is = "VFormsP"
                    PForms.PFormsLoad()
                Case Is = "Alphabetical"
                    Alpha.alphabeticalLoad()
                Case Is = "DDQs"
                    DDQs.DDQsLoad()
                Case Is = "PrintableList"
                    List.PrintableListLoad()
            End Select
        Catch ex As Exception
            MessageBox.Show("Error:" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub WebBrowser_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser.Navigated
        ' sender is late-bound here. OriginalString keeps escapes such as %20 as they were, which
        ' the EditableForm branch relies on when it turns %20 back into spaces.
        Dim lsURL As String = sender.URL.OriginalString
        Dim liPageNumber As Integer = 1
        Dim str As String
        Dim vch As Char
        Dim str1 As String
        ' Pages requested by back/forward skip routing, recording and ForNavigation but still
        ' reach the list refresh at label a.
        If goflag Then
            GoTo a
        End If

        Try
            ' While recording is on, every navigated URL, with or without a query string, is
            ' offered to addToHistory, which stores each distinct URL once.
            If MdlMain.mbRecord = True Then
                addToHistory(lsURL)
            End If
            Cursor = Cursors.WaitCursor
            ' Only URLs with a "?" are routed to the modules. All other URLs go to ForNavigation
            ' and so are the only ones the back/forward History ever holds.
            If InStr(1, lsURL, "?") <> 0 Then
                ' Val reads digits after the first "=" and stops at the first non-digit:
                ' "Acts.html?id=42" gives 42, and "MegaList.html?page=3&searchtype=x" gives 3.
                ' Without "=", InStr returns 0, Mid takes the whole URL and Val gives 0.
                liPageNumber = Val(Mid(lsURL, InStr(1, lsURL, "=") + 1))

                ' Tests are case-insensitive substring matches and the first hit wins, so order
                ' matters. "INTERNALCIRCULARS.HTML" contains "CIRCULARS.HTML",
                ' "INTERNALCIRCULARHOME.HTML" contains "CIRCULARHOME.HTML", and "ALPHASEARCHLIST"
                ' contains "SEARCHLIST", so each longer name must stay ahead of the shorter one it
                ' contains.
                If InStr(1, UCase(lsURL), UCase("ScheduleAHome")) <> 0 Then
                    ScheduleA.ScheduleANavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("ScheduleBHome")) <> 0 Then
                    ScheduleB.ScheduleBNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("ScheduleCHome")) <> 0 Then
                    ScheduleC.ScheduleCNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("ScheduleDHome")) <> 0 Then
                    ScheduleD.ScheduleDNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("ScheduleEHome")) <> 0 Then
                    ScheduleE.ScheduleENavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("Schedule-A.html")) <> 0 Then
                    ScheduleA.ShowScheduleA(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("Schedule-B.html")) <> 0 Then
                    ScheduleB.ShowScheduleB(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("Schedule-C.html")) <> 0 Then
                    ScheduleC.ShowScheduleC(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("Schedule-D.html")) <> 0 Then
                    ScheduleD.ShowScheduleD(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("Schedule-E.html")) <> 0 Then
                    ScheduleE.ShowScheduleE(liPageNumber, False)


                ElseIf InStr(1, UCase(lsURL), UCase("MegaList")) <> 0 Then
                    ' Takes everything after "searchtype=", 11 characters long.
                    ' "MegaList.html?page=3&searchtype=abc" passes 3 and "abc". If "searchtype="
                    ' is absent, InStr gives 0 and the text starts at the 12th character of the
                    ' URL.
                    str1 = Mid(lsURL, InStr(1, lsURL, "searchtype=") + 11)
                    frmMegaSearch.MegaSearchList(liPageNumber, str1, False, 1)
                ElseIf InStr(1, UCase(lsURL), UCase("alphasearchlist")) <> 0 Then

                    ' Needs only the page number; no search type is read from alphasearchlist
                    ' URLs.
                    frmMegaSearch.AlphaSearchList(liPageNumber, False, 1)
                ElseIf InStr(1, UCase(lsURL), UCase("SearchList")) <> 0 Then
                    str1 = Mid(lsURL, InStr(1, lsURL, "searchtype=") + 11)
                    frmMegaSearch.SearchList(liPageNumber, str1, "", False, 1)

                ElseIf InStr(1, UCase(lsURL), UCase("Notifications.html")) <> 0 Then
                    Notifications.ShowNotification(liPageNumber, False)


                ElseIf InStr(1, UCase(lsURL), UCase("PrintableList.html")) <> 0 Then
                    List.ShowPrintableList(liPageNumber, False)

                ElseIf InStr(1, UCase(lsURL), UCase("ActsHome.html")) <> 0 Then
                    Acts.ActsNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("Acts.html")) <> 0 Then
                    Acts.ShowAct(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("RulesHome.html")) <> 0 Then
                    Rules.RulesNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("Rules.html")) <> 0 Then
                    Rules.ShowRule(liPageNumber, False)


                ElseIf InStr(1, UCase(lsURL), UCase("Notifications.html")) <> 0 Then
                    Notifications.ShowNotification(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("NotificationHome")) <> 0 Then
                    ' Passes only the last character of the URL: a URL ending "=5" passes "5",
                    ' while one ending "=12" passes "2".
                    Notifications.NotificationNavigation(liPageNumber, 0, Strings.Right(lsURL, 1))

                ElseIf InStr(1, UCase(lsURL), UCase("InternalCircularHome.html")) <> 0 Then
                    InternalCirculars.InternalCircularNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("InternalCirculars.html")) <> 0 Then
                    InternalCirculars.ShowInternalCircular(liPageNumber, False)

                ElseIf InStr(1, UCase(lsURL), UCase("CircularHome.html")) <> 0 Then
                    Circulars.CircularsNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("Circulars.html")) <> 0 Then
                    Circulars.ShowCirculars(liPageNumber, False)

                ElseIf InStr(1, UCase(lsURL), UCase("vForms.html")) <> 0 Then
                    vForms.ShowVForm(liPageNumber, False)
                ElseIf InStr(1, UCase(lsURL), UCase("vFormsHome")) <> 0 Then
                    ' The vForms home navigation always receives 0 and "0" as its extra arguments,
                    ' whatever the URL holds after the page number.
                    vForms.RFormNavigation(liPageNumber, 0, "0")
                ElseIf InStr(1, UCase(lsURL), UCase("EditableForm")) <> 0 Then
                    ' GoBack first returns the browser to the page that held the link. Then the
                    ' text after the first "=" becomes the form name, with only %20 turned into a
                    ' space: "EditableForm?f=Form%20A" gives "Form A", while other escapes stay as
                    ' they are.
                    WebBrowser.GoBack()


                    str = Replace(Mid(lsURL, InStr(1, lsURL, "=") + 1), "%20", " ")

                    vForms.SHowEditableForm(str)

                ElseIf InStr(1, UCase(lsURL), UCase("VFormsPHome.html")) <> 0 Then
                    PForms.PFormsNavigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("VFormsP.html")) <> 0 Then
                    PForms.ShowVFormP(liPageNumber, False)


                ElseIf InStr(1, UCase(lsURL), UCase("vFormsNHome.html")) <> 0 Then
                    NForms.vFormsN_Navigation(liPageNumber)
                ElseIf InStr(1, UCase(lsURL), UCase("vFormsN.html")) <> 0 Then
                    NForms.ShowVFormsN(liPageNumber, False)

                ElseIf InStr(1, UCase(lsURL), UCase("alphabetical")) <> 0 Then
                    ' Strings.Right returns a one-character string, which becomes the Char passed
                    ' on, so "...alphabetical.html?page=2&c=M" passes page 2 and 'M'.
                    vch = Strings.Right(lsURL, 1)
                    Alpha.alphabeticalNavigation(liPageNumber, vch)

                Else
                    ' The remaining sections are tested in a nested block, in the same first-match
                    ' order as above.
                    If InStr(1, UCase(lsURL), UCase("DDQs.html")) <> 0 Then
                        DDQs.ShowDDQs(liPageNumber, False)
                    ElseIf InStr(1, UCase(lsURL), UCase("DDQHome")) <> 0 Then
                        DDQs.DDQsNavigation(liPageNumber)


                    ElseIf InStr(1, UCase(lsURL), UCase("PrintableListHome")) <> 0 Then

                        List.PrintableListNavigation(liPageNumber)


                    ElseIf InStr(1, UCase(lsURL), UCase("PrintableList.html")) <> 0 Then
                        List.ShowPrintableList(liPageNumber, False)

                    End If
                End If


            Else

                ' Query-less URLs only extend History here; no module method is called for them.
                ForNavigation(lsURL)

            End If

        Catch ex As Exception
            ' Any routing error is reported and the wait cursor restored; execution then falls
            ' through to label a like the goflag path.
            MessageBox.Show("Error:" & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor = Cursors.Default

        End Try
' Both paths meet here: goflag is cleared so the next navigation routes normally, and the lists
' are rebuilt for whatever page is now displayed.
a:
        goflag = False
        FillCombo()
    End Sub
    ''' <summary>
    ''' Works from the URL of the document now in the browser, not the navigated URL, and tests the
    ''' .html detail pages before the Home pages. A detail-page branch also sets FileName so btnGo
    ''' opens records of that section; Home-page branches leave FileName as it was. Each branch
    ''' hands a query to a Fill method that binds cbo1 and cbo2.
    ''' </summary>
    Private Sub FillCombo()

        Try
            Dim strSQL As String
            Dim u As String = WebBrowser.Document.Url.ToString
            If InStr(1, UCase(u), UCase("Schedule-A.html")) <> 0 Then
                ' For each pid, the first IN keeps rows whose gid is that pid group's largest gid,
                ' if it is nonzero. The second IN keeps the highest id of a group whose gids sum
                ' to zero. Example: pid 7 with (id 10, gid 0), (11, 1), (12, 2) yields id 12; pid
                ' 8 with (20, 0), (21, 0) yields id 21. Only individual=false rows of type 'A'
                ' count, and val(pid) orders pid by its numeric value.
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='A' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='A' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "ScheduleA"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Schedule-B.html")) <> 0 Then
                ' Same query with scheduleType 'B'; the C, D and E branches below differ only in
                ' that letter and in the FileName they set.
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='B' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='B' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "ScheduleB"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Schedule-C.html")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='C' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='C' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "ScheduleC"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Schedule-D.html")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='D' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='D' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "ScheduleD"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Schedule-E.html")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='E' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='E' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "ScheduleE"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("PrintableList.html")) <> 0 Then
                ' One row per numeric pid value, the one with the highest id in that group, listed
                ' in pid order.
                strSQL = "SELECT id,shortno,Heading,Description,Description1,Description2,Description3,Description4,Description5,Description6 From List WHERE id in ( select max(id) from List  group by val(PID)) order by val(pid),gid,id"
                FileName = "PrintableList"
                ' The printable list shows its ShortNo text through Html2Text, so the list is
                ' rebuilt rather than bound to the raw table.
                FillPrintableList(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Acts.html")) <> 0 Then
                ' Acts.ActsAlphabetical only changes the order: by SubHeading instead of by pid,
                ' gid, id. Both forms keep the highest-id, non-individual row of each pid.
                If Not Acts.ActsAlphabetical Then
                    strSQL = "SELECT id,ActID+SubSection as title,Heading,SubHeading,Chapter From Acts " & _
                                "WHERE id in ( select max(id) from Acts  where individual=false group by val(PID) ) and individual=false " & _
                                "order by val(pid),gid,id"
                Else
                    strSQL = "SELECT id,ActID+SubSection as title,Heading,SubHeading,Chapter From Acts " & _
                                "WHERE id in ( select max(id) from Acts  where individual=false group by val(PID) ) and individual=false " & _
                                "order by SubHeading"
                End If
                FileName = "Acts"
                FillActs(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Rules.html")) <> 0 Then
                ' Uses the same latest-gid-or-latest-id selection as the schedules, over
                ' individual=false Rules rows. Rules.RulesAlphabetical switches the order to
                ' subheading.
                If Not Rules.RulesAlphabetical Then
                    strSQL = "SELECT id,RuleID+SubSection as title,Heading,Chapter,SubHEading From Rules m WHERE individual=false and (((m.ID) In (select id from Rules a  where individual=false and gid = (select max(gid) from Rules b where individual=false and a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from Rules sub  where individual=false and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                Else
                    strSQL = "SELECT id,RuleID+SubSection as title,Heading,Chapter,SubHEading From Rules m WHERE individual=false and (((m.ID) In (select id from Rules a  where individual=false and gid = (select max(gid) from Rules b where individual=false and a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from Rules sub  where individual=false and sub.pid=m.pid  having sum(gid)=0 ))) order by subheading"
                End If
                FileName = "Rules"
                FillRules(strSQL)


            ElseIf InStr(1, UCase(u), UCase("InternalCirculars.html")) <> 0 Then
                ' Must be tested before Circulars.html because this URL also contains that text.
                ' The internal circulars detail page is filled by FillCirculars, which cleans each
                ' Subject.
                strSQL = "SELECT id,CircularNO,CDate,Subject From InternalCircular m WHERE (((m.ID) In (select id from InternalCircular a  where gid = (select max(gid) from InternalCircular b where a.pid=b.pid) and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from InternalCircular sub  where sub.pid=m.pid having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "InternalCirc"
                FillCirculars(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Circulars.html")) <> 0 Then
                ' Same selection as internal circulars but sorted in descending order, so the
                ' highest pid comes first.
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m WHERE (((m.ID) In (select id from Circular a  where gid = (select max(gid) from Circular b where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from Circular sub  where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
                FileName = "Circulars"
                FillCirculars(strSQL)
            ElseIf InStr(1, UCase(u), UCase("DDQs.html")) <> 0 Then
                ' The LEFT JOIN keeps DDQs with no matching Schedule row, giving them empty
                ' schedule columns. The aliases give the DDQ's own ID and Heading the names
                ' FillDDQs binds to. Rows are ordered by odate.
                strSQL = "SELECT m.ID as id, m.Heading as Heading, Schedule.ID,Schedule.ScheduleType,Schedule.ScheduleID,Schedule.Heading, m.DDQREFNo, m.ODate,m.OtherLink FROM DDQ M LEFT JOIN Schedule ON M.ScheduleID = Schedule.ID WHERE (((m.ID) In (select id from DDQ a  where gid = (select max(gid) from DDQ b where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from DDQ sub  where sub.pid=m.pid  having sum(gid)=0 ))) order by odate"
                FileName = "DDQs"
                FillDDQs(strSQL)
            ElseIf InStr(1, UCase(u), UCase("Notifications.html")) <> 0 Then
                strSQL = Notifications.setNotificationstr()
                FileName = "NotificationHome"
                FillNotifications()
            ElseIf InStr(1, UCase(u), UCase("vForms.html")) <> 0 Then
                ' With no mnuName, all R-type forms are listed. Otherwise single quotes in mnuName
                ' are doubled so the name stays one SQL string literal, and LIKE matches it
                ' against subject.
                If mnuName = "" Then
                    strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='R'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='R' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                Else
                    strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE subject like '" & Replace(mnuName, "'", "''") & "' and (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='R'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='R' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"

                End If
                FileName = "vFormsHome"
                FillRForms(strSQL)
            ElseIf InStr(1, UCase(u), UCase("vFormsN.html")) <> 0 Then
                ' Same selection with FormType 'N'.
                strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='N'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='N' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "VFormsN"
                FillVFormsN(strSQL)
            ElseIf InStr(1, UCase(u), UCase("vFormsP.html")) <> 0 Then
                ' Same selection with FormType 'P'.
                strSQL = "SELECT id,FormName ,Heading,ActualForm From vForm m WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='P'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='P' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FileName = "VFormsP"
                FillPForms(strSQL)

            ElseIf InStr(1, UCase(u), UCase("ScheduleAHome")) <> 0 Then
                ' Home pages reuse the detail-page queries but do not touch FileName, so btnGo
                ' keeps the section chosen at Load or by the last detail page.
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='A' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='A' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillSchecdule(strSQL)


            ElseIf InStr(1, UCase(u), UCase("ScheduleBHome")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='B' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='B' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("ScheduleCHome")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='C' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='C' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("ScheduleDHome")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='D' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='D' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("ScheduleEHome")) <> 0 Then
                strSQL = "SELECT ID, scheduleID, Heading, DateFrom, DateTo,rateofsalestax, TillDate FROM schedule AS m WHERE individual=false and (((m.ID) In (select id from schedule a  where individual=false and gid = (select max(gid) from schedule b where individual=false and a.pid=b.pid  ) and scheduleType='E' and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from schedule sub  where scheduleType='E' and individual=false  and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillSchecdule(strSQL)
            ElseIf InStr(1, UCase(u), UCase("PrintableListHome")) <> 0 Then
                strSQL = "SELECT id,shortno,Heading,Description,Description1,Description2,Description3,Description4,Description5,Description6 From List WHERE id in ( select max(id) from List  group by val(PID)) order by val(pid),gid,id"
                ' Same query as PrintableList.html, again filled through FillPrintableList.
                FillPrintableList(strSQL)


            ElseIf InStr(1, UCase(u), UCase("ActsHome")) <> 0 Then
                If Not Acts.ActsAlphabetical Then
                    strSQL = "SELECT id,ActID+SubSection as title,Heading,SubHeading,Chapter From Acts " & _
                                "WHERE id in ( select max(id) from Acts  where individual=false group by val(PID) ) and individual=false " & _
                                "order by val(pid),gid,id"
                Else
                    strSQL = "SELECT id,ActID+SubSection as title,Heading,SubHeading,Chapter From Acts " & _
                                "WHERE id in ( select max(id) from Acts  where individual=false group by val(PID) ) and individual=false " & _
                                "order by SubHeading"
                End If
                FillActs(strSQL)
            ElseIf InStr(1, UCase(u), UCase("RulesHome")) <> 0 Then
                If Not Rules.RulesAlphabetical Then
                    strSQL = "SELECT id,RuleID+SubSection as title,Heading,Chapter,SubHEading From Rules m WHERE individual=false and (((m.ID) In (select id from Rules a  where individual=false and gid = (select max(gid) from Rules b where individual=false and a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from Rules sub  where individual=false and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                Else
                    strSQL = "SELECT id,RuleID+SubSection as title,Heading,Chapter,SubHEading From Rules m WHERE individual=false and (((m.ID) In (select id from Rules a  where individual=false and gid = (select max(gid) from Rules b where individual=false and a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from Rules sub  where individual=false and sub.pid=m.pid  having sum(gid)=0 ))) order by subheading"
                End If
                FillRules(strSQL)
            ElseIf InStr(1, UCase(u), UCase("InternalCircularHome")) <> 0 Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From InternalCircular m WHERE (((m.ID) In (select id from InternalCircular a  where gid = (select max(gid) from InternalCircular b where a.pid=b.pid) and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from InternalCircular sub  where sub.pid=m.pid having sum(gid)=0 ))) order by val(pid),gid,id"
                ' Unlike the detail page, the internal circulars home page binds the raw table, so
                ' its Subject is shown without Html2Text.
                FillInternalCirculars(strSQL)
            ElseIf InStr(1, UCase(u), UCase("CircularHome")) <> 0 Then
                strSQL = "SELECT id,CircularNO,CDate,Subject From Circular m WHERE (((m.ID) In (select id from Circular a  where gid = (select max(gid) from Circular b where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from Circular sub  where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid) desc,gid desc ,id desc"
                ' The circulars home page shares FillCirculars and the descending order with
                ' Circulars.html.
                FillCirculars(strSQL)
            ElseIf InStr(1, UCase(u), UCase("NotificationHome")) <> 0 Then
                strSQL = Notifications.setNotificationstr()
                FillNotifications()
            ElseIf InStr(1, UCase(u), UCase("DDQHome")) <> 0 Then
                strSQL = "SELECT m.ID as id, m.Heading as Heading, Schedule.ID,Schedule.ScheduleType,Schedule.ScheduleID,Schedule.Heading, m.DDQREFNo, m.ODate,m.OtherLink FROM DDQ M LEFT JOIN Schedule ON M.ScheduleID = Schedule.ID WHERE (((m.ID) In (select id from DDQ a  where gid = (select max(gid) from DDQ b where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from DDQ sub  where sub.pid=m.pid  having sum(gid)=0 ))) order by odate"
                FillDDQs(strSQL)
            ElseIf InStr(1, UCase(u), UCase("vFormsHome")) <> 0 Then
                If mnuName = "" Then
                    strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='R'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='R' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                Else
                    strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE subject like '" & Replace(mnuName, "'", "''") & "' and (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='R'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='R' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                End If
                FillRForms(strSQL)
            ElseIf InStr(1, UCase(u), UCase("vFormsNHome")) <> 0 Then
                strSQL = "SELECT id,FormName,Heading,ActualForm From vForm m WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='N'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='N' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillVFormsN(strSQL)
            ElseIf InStr(1, UCase(u), UCase("vFormsPHome")) <> 0 Then
                strSQL = "SELECT id,FormName ,Heading,ActualForm From vForm m WHERE (((m.ID) In (select id from vForm a  where gid = (select max(gid) from vForm b where a.pid=b.pid  ) and FormType='P'  and a.pid=m.pid and  gid<>0) Or (m.ID) In (select max(id ) from vForm sub  where FormType='P' and sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
                FillPForms(strSQL)

            ElseIf InStr(1, UCase(u), UCase("SearchList")) <> 0 Then
            ElseIf InStr(1, UCase(u), UCase("MegaList")) <> 0 Then
            Else
                ' Search and mega list URLs stop at the empty branches above and keep the lists
                ' unchanged. Alphabetical pages land here, and any other URL also leaves the lists
                ' untouched.
                If InStr(1, UCase(u), UCase("AlphabeticalHome")) <> 0 Then
                    FillAlphabetical()
                ElseIf InStr(1, UCase(u), UCase("alphabetical")) <> 0 Then
                    FillAlphabetical()
                End If

            End If
            ' Both lists start with no selection, then the handlers mirror a pick in one list onto
            ' the other. Mirroring stops after one round, since setting a ComboBox to the index it
            ' already has raises no SelectedIndexChanged.
            If cbo1.Items.Count <> 0 Then

                cbo1.SelectedIndex = -1
                cbo2.SelectedIndex = -1

                AddHandler cbo1.SelectedIndexChanged, AddressOf setcbo1Index
                AddHandler cbo2.SelectedIndexChanged, AddressOf SetCbo2Index
            End If

        Catch ex As Exception


        End Try
    End Sub
    ''' <summary>
    ''' DataSource must be cleared before Items can be edited, since a data-bound ComboBox does not
    ''' allow direct changes to Items. Each list then holds one notice item.
    ''' </summary>
    Private Sub FillAlphabetical()
        cbo1.DataSource = Nothing
        cbo2.DataSource = Nothing
        cbo1.Items.Clear()
        cbo2.Items.Clear()
        cbo1.Items.Add("This function is not available in alphabetical index")
        cbo2.Items.Add("This function is not available in alphabetical index")
    End Sub

    ''' <summary>
    ''' str is untyped and reused for each row's text. The copied table keeps the query's row order,
    ''' so one index picks the same record in both lists.
    ''' </summary>
    Private Sub FillPrintableList(ByVal str)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds, "list")
        Dim ta As New DataTable

        ta.Clear()
        ta.Columns.Add("ShortNo", GetType(String))
        ta.Columns.Add("Heading", GetType(String))
        ta.Columns.Add("id", GetType(Integer))

        ' With no rows the table stays empty, cbo1 gets no items, and FillCombo attaches no sync
        ' handlers.
        For i As Integer = 0 To ds.Tables("list").Rows.Count - 1
            Dim dr As DataRow
            dr = ta.NewRow()
            str = ds.Tables("list").Rows(i).Item("ShortNo").ToString
            ' ShortNo is passed through Notifications.Html2Text before display; Heading is copied
            ' as text unchanged.
            str = Notifications.Html2Text(str)
            dr.Item("ShortNo") = str
            dr.Item("Heading") = ds.Tables("list").Rows(i).Item("Heading").ToString
            dr.Item("id") = ds.Tables("list").Rows(i).Item("id")
            ta.Rows.Add(dr)

        Next
        ' Both lists share one table: cbo1 shows ShortNo, cbo2 shows Heading, and both return id
        ' as SelectedValue.
        cbo1.DataSource = ta
        cbo1.DisplayMember = "ShortNo"
        cbo1.ValueMember = "id"
        cbo2.DataSource = ta
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "id"
    End Sub

    ''' <summary>
    ''' Binds both lists straight to the query result: CircularNo in cbo1, Subject in cbo2, with id
    ''' as the value of each.
    ''' </summary>
    Private Sub FillInternalCirculars(ByVal str)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "CircularNo"
        cbo1.ValueMember = "id"
        cbo2.DataSource = ds.Tables(0)
        cbo2.DisplayMember = "Subject"
        cbo2.ValueMember = "id"

    End Sub

    ''' <summary>
    ''' DDQREFNo labels cbo1 and the DDQ Heading labels cbo2. Both return the DDQ id selected in the
    ''' query.
    ''' </summary>
    Private Sub FillDDQs(ByVal str)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "DDQREFNo"
        cbo1.ValueMember = "id"
        cbo2.DataSource = ds.Tables(0)
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "id"

    End Sub

    ''' <summary>
    ''' Binds the N-type form rows directly: FormName in cbo1, Heading in cbo2, ID as the value.
    ''' </summary>
    Private Sub FillVFormsN(ByVal str As String)
        Dim da As New OleDb.OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "FormName"
        cbo1.ValueMember = "ID"
        cbo2.DataSource = ds.Tables(0)
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "ID"
    End Sub
    ''' <summary>
    ''' Binds schedule rows directly: ScheduleID in cbo1 and Heading in cbo2, both valued by ID,
    ''' which btnGo passes to the schedule Show methods.
    ''' </summary>
    Private Sub FillSchecdule(ByVal str As String)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "ScheduleID"
        cbo1.ValueMember = "ID"

        cbo2.DataSource = ds.Tables(0)
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "ID"

    End Sub


    ''' <summary>
    ''' Rules rows bind directly: title (RuleID plus SubSection) in cbo1 and SubHeading in cbo2.
    ''' </summary>
    Private Sub FillRules(ByVal str As String)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "title"
        cbo1.ValueMember = "id"

        cbo2.DataSource = ds.Tables(0)
        cbo2.DisplayMember = "SubHeading"
        cbo2.ValueMember = "id"

    End Sub

    ''' <summary>
    ''' cbo1 shows the raw title (ActID plus SubSection). cbo2 gets a copy of SubHeading passed
    ''' through Html2Text, built row by row in the query's order, so index i in either list is the
    ''' same act.
    ''' </summary>
    Private Sub FillActs(ByVal str As String)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "title"
        cbo1.ValueMember = "id"
        ' cbo2 is unbound and emptied before it receives the new table.
        cbo2.DataSource = Nothing
        cbo2.Items.Clear()
        Dim ta As New DataTable

        ta.Clear()
        ta.Columns.Add("SubHeading", GetType(String))
        ta.Columns.Add("ID", GetType(Integer))

        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            Dim dr As DataRow
            dr = ta.NewRow()
            str = ds.Tables(0).Rows(i).Item("SubHeading").ToString
            str = Notifications.Html2Text(str)
            dr.Item("SubHeading") = str
            ' The column was added as "ID"; the lookup "id" still finds it because
            ' DataColumnCollection falls back to a case-insensitive name match.
            dr.Item("id") = ds.Tables(0).Rows(i).Item("ID")
            ta.Rows.Add(dr)

        Next


        cbo2.DataSource = ta
        cbo2.DisplayMember = "SubHeading"
        cbo2.ValueMember = "id"

    End Sub
    ''' <summary>
    ''' cbo1 shows CircularNo from the raw rows. cbo2 shows each Subject after Html2Text, copied in
    ''' the same row order so the two lists stay index-aligned.
    ''' </summary>
    Private Sub FillCirculars(ByVal str)
        Dim da As New OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "CircularNo"
        cbo1.ValueMember = "ID"


        cbo2.DataSource = Nothing
        cbo2.Items.Clear()
        Dim ta As New DataTable

        ta.Clear()
        ta.Columns.Add("Subject", GetType(String))
        ta.Columns.Add("ID", GetType(Integer))

        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            Dim dr As DataRow
            dr = ta.NewRow()
            str = ds.Tables(0).Rows(i).Item("Subject").ToString
            str = Notifications.Html2Text(str)
            dr.Item("Subject") = str
            dr.Item("ID") = ds.Tables(0).Rows(i).Item("ID")
            ta.Rows.Add(dr)

        Next


        cbo2.DataSource = ta
        cbo2.DisplayMember = "Subject"
        cbo2.ValueMember = "ID"
    End Sub
    Private Sub FillPForms(ByVal str As String)

        Dim da As New OleDb.OleDbDataAdapter(str, ViewerVAT.MdlMain.conn)
        Dim ds As New DataSet

        da.Fill(ds)

        cbo1.DataSource = ds.Tables(0)
        cbo1.DisplayMember = "FormName"
        cbo1.ValueMember = "ID"
        cbo2.DataSource = ds.Tables(0)
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "ID"


    End Sub
    ''' <summary>
    ''' Public, and ignores any query chosen by the caller: it always loads the
    ''' latest-gid-or-latest-id notification rows. Authority is copied as text, Heading is passed
    ''' through Html2Text, and both lists share the new table.
    ''' </summary>
    Public Sub FillNotifications()

        Dim ds As New DataSet
        strSQL = "SELECT ID,NotificationID,Authority,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption " & _
                 "From Notifications m WHERE (((m.ID) In (select id from Notifications a  where gid = (select max(gid) from Notifications b where a.pid=b.pid  )  and a.pid=m.pid and  gid<>0) " & _
                 "Or (m.ID) In (select max(id ) from Notifications sub  where sub.pid=m.pid  having sum(gid)=0 ))) order by val(pid),gid,id"
        Dim da As New OleDbDataAdapter(strSQL, ViewerVAT.MdlMain.conn)
        da.Fill(ds, "Noti")

        Dim ta As New DataTable
        Dim str As String

        ta.Clear()
        ta.Columns.Add("Authority", GetType(String))

        ta.Columns.Add("Heading", GetType(String))
        ta.Columns.Add("ID", GetType(Integer))

        For i As Integer = 0 To ds.Tables("Noti").Rows.Count - 1
            Dim dr As DataRow
            dr = ta.NewRow()
            str = ds.Tables("Noti").Rows(i).Item("Heading").ToString
            str = Notifications.Html2Text(str)
            dr.Item("Authority") = ds.Tables("Noti").Rows(i).Item("Authority").ToString
            dr.Item("Heading") = str
            dr.Item("ID") = ds.Tables("Noti").Rows(i).Item("ID")
            ta.Rows.Add(dr)

        Next

        cbo1.DataSource = ta
        cbo1.DisplayMember = "Authority"
        cbo1.ValueMember = "ID"

        cbo2.DataSource = ta
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' The parameter strSQL hides the field of the same name. "Noti" is only the DataSet table
    ''' name. FormName is copied as text, Heading goes through Html2Text, and both lists bind to the
    ''' result.
    ''' </summary>
    Public Sub FillRForms(ByVal strSQL As String)

        Dim ds As New DataSet
        Dim da As New OleDbDataAdapter(strSQL, ViewerVAT.MdlMain.conn)
        da.Fill(ds, "Noti")

        Dim ta As New DataTable
        Dim str As String

        ta.Columns.Add("FormName", GetType(String))
        ta.Columns.Add("Heading", GetType(String))
        ta.Columns.Add("ID", GetType(Integer))

        For i As Integer = 0 To ds.Tables("Noti").Rows.Count - 1
            Dim dr As DataRow
            dr = ta.NewRow()
            str = ds.Tables("Noti").Rows(i).Item("Heading").ToString
            str = Notifications.Html2Text(str)
            dr.Item("FormName") = ds.Tables("Noti").Rows(i).Item("FormName").ToString
            dr.Item("Heading") = str
            dr.Item("ID") = ds.Tables("Noti").Rows(i).Item("ID")
            ta.Rows.Add(dr)

        Next

        cbo1.DataSource = ta
        cbo1.DisplayMember = "FormName"
        cbo1.ValueMember = "ID"

        cbo2.DataSource = ta
        cbo2.DisplayMember = "Heading"
        cbo2.ValueMember = "ID"
    End Sub

    ''' <summary>
    ''' Mirrors cbo1's index onto cbo2. If cbo2 holds fewer items than that index, the assignment
    ''' throws and the message is shown instead.
    ''' </summary>
    Private Sub setcbo1Index()
        Try

            cbo2.SelectedIndex = cbo1.SelectedIndex
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of setcbo1Index; the two together keep the lists on the same row whichever one
    ''' the user changes.
    ''' </summary>
    Private Sub SetCbo2Index()

        Try

            cbo1.SelectedIndex = cbo2.SelectedIndex
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Escape pressed while the browser has focus also closes the form, which then runs
    ''' FormClosing.
    ''' </summary>
    Private Sub WebBrowser_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles WebBrowser.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub


#Region "Buttons"
    ''' <summary>
    ''' Acts only when at least one list has a selection; a single FileName value means at most one
    ''' of the If lines below runs.
    ''' </summary>
    Private Sub btnGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGo.Click

        If cbo1.SelectedIndex <> -1 Or cbo2.SelectedIndex <> -1 Then
            ' cbo1.SelectedValue is used even when the pick was made in cbo2, because the sync
            ' handlers move cbo1 to the same row and both lists return the same id.
            If FileName = "ScheduleA" Then ScheduleA.ShowScheduleA(cbo1.SelectedValue, False)
            If FileName = "ScheduleB" Then ScheduleB.ShowScheduleB(cbo1.SelectedValue, False)
            If FileName = "ScheduleC" Then ScheduleC.ShowScheduleC(cbo1.SelectedValue, False)
            If FileName = "ScheduleD" Then ScheduleD.ShowScheduleD(cbo1.SelectedValue, False)
            If FileName = "ScheduleE" Then ScheduleE.ShowScheduleE(cbo1.SelectedValue, False)
            If FileName = "Acts" Then Acts.ShowAct(cbo1.SelectedValue, False)
            If FileName = "Rules" Then Rules.ShowRule(cbo1.SelectedValue, False)
            If FileName = "NotificationHome" Then Notifications.ShowNotification(cbo1.SelectedValue, False)
            If FileName = "InternalCirc" Then InternalCirculars.ShowInternalCircular(cbo1.SelectedValue, False)
            If FileName = "Circulars" Then Circulars.ShowCirculars(cbo1.SelectedValue, False)
            If FileName = "vFormsHome" Then vForms.ShowVForm(cbo1.SelectedValue, False)
            If FileName = "VFormsN" Then NForms.ShowVFormsN(cbo1.SelectedValue, False)
            If FileName = "VFormsP" Then PForms.ShowVFormP(cbo1.SelectedValue, False)
            If FileName = "DDQs" Then DDQs.ShowDDQs(cbo1.SelectedValue, False)
            If FileName = "PrintableList" Then List.ShowPrintableList(cbo1.SelectedValue, False)

            ' Clears the choice for the next lookup; once handlers are attached, resetting cbo1
            ' also resets cbo2 through setcbo1Index.
            cbo1.SelectedIndex = -1
            cbo2.SelectedIndex = -1

        End If
    End Sub

    ''' <summary>
    ''' Steps back one entry and clamps at 1. With three entries and current 3, two clicks reach 1
    ''' and disable Back; a third click stays at 1 and shows History(1) again.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        current = current - 1
        btnforword.Enabled = True
        If current <= 1 Then
            current = 1
            btnBack.Enabled = False
        End If
        ' History is one-based, so index 1 is the first page stored by ForNavigation.
        WebBrowser.Navigate(History(current))
        ' Marks the coming Navigated event as a history move so it is not routed or recorded.
        goflag = True
    End Sub

    ''' <summary>
    ''' Steps forward and clamps at History.Count. From 1 of 3, two clicks reach 3 and disable
    ''' Forward.
    ''' </summary>
    Private Sub btnforword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnforword.Click
        current = current + 1
        btnBack.Enabled = True
        If current >= History.Count Then
            current = History.Count
            btnforword.Enabled = False
        End If
        WebBrowser.Navigate(History(current))
        goflag = True
    End Sub

    ''' <summary>
    ''' Shows the browser's own print preview of the page currently displayed.
    ''' </summary>
    Private Sub btnprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click
        WebBrowser.ShowPrintPreviewDialog()
    End Sub
    Private Sub WebBrowser_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser.ProgressChanged
        ' The bar is shown only when the new maximum equals the value left from the previous
        ' event, and hidden otherwise.
        If e.MaximumProgress = frmMainMDI.ProgressBar1.Value Then
            frmMainMDI.ProgressBar1.Show()
        Else : frmMainMDI.ProgressBar1.Hide()
        End If
        ' Maximum is set before Value so that the clamped value always fits the new range: current
        ' 150 of 100 becomes 100.
        frmMainMDI.ProgressBar1.Maximum = e.MaximumProgress
        ' The browser reports -1 once the download is complete: the bar is then full.
        frmMainMDI.ProgressBar1.Value = If(e.CurrentProgress < 0, e.MaximumProgress, Math.Min(e.CurrentProgress, e.MaximumProgress))
    End Sub
    ''' <summary>
    ''' Mirrors the browser's status text into the main MDI window's status label.
    ''' </summary>
    Private Sub WebBrowser_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser.StatusTextChanged
        frmMainMDI.statusText.Text = WebBrowser.StatusText
    End Sub
    Private Sub btnclose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts recording: from now on every navigated URL is offered to addToHistory. The button
    ''' stays disabled until btnclear re-enables it.
    ''' </summary>
    Private Sub btnrecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrecord.Click
        btnrecord.Enabled = False
        mbRecord = True
    End Sub

    ''' <summary>
    ''' Opens the preview form through its default instance as a maximized child of frmMainMDI.
    ''' </summary>
    Private Sub btnshow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnshow.Click

        frmHTMLPreview.MdiParent = frmMainMDI
        frmHTMLPreview.WindowState = FormWindowState.Maximized
        frmHTMLPreview.Show()

    End Sub

    ''' <summary>
    ''' After a Yes answer, empties ViewHistory and replaces it with a new Collection, and
    ''' re-enables the record button.
    ''' </summary>
    Private Sub btnclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclear.Click
        Dim res As Microsoft.VisualBasic.MsgBoxResult
        res = MsgBox("Are you sure you want clear the Recorded Pages?", MsgBoxStyle.YesNo + MsgBoxStyle.Information)

        If res = vbYes Then
            btnrecord.Enabled = True
            ViewHistory.Clear()
            ViewHistory = New Collection
        End If

    End Sub
    ''' <summary>
    ''' Scans ViewHistory from 1 and leaves as soon as an equal URL is found, so each URL is stored
    ''' once, in the order first seen.
    ''' </summary>
    Private Sub addToHistory(ByVal str)
        Try
            For i As Integer = 1 To ViewHistory.Count
                If ViewHistory(i) = str Then Exit Sub
            Next
            ViewHistory.Add(str)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Appends a URL to History only if it is not already there. A repeated URL returns early and
    ''' leaves current and the buttons unchanged.
    ''' </summary>
    Private Sub ForNavigation(ByVal str)
        Try
            Dim i As Integer

            For i = 1 To History.Count
                If History(i) = str Then
                    Exit Sub
                End If
            Next

            History.Add(str)
            ' A new URL always becomes the last entry, and current points at it.
            current = History.Count


            ' After an append current is at least 1, so Back is enabled from the first stored page
            ' on.
            If current > 0 Then

                btnBack.Enabled = True
            End If
        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    Private Sub btntext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntext.Click

    End Sub

    ''' <summary>
    ''' Calls ExecWB late-bound on the browser's ActiveX object with the optical zoom command, no
    ''' prompt and 100 percent. A failure, such as a control without this command, is reported in a
    ''' message box.
    ''' </summary>
    Private Sub SmallestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallestToolStripMenuItem.Click
        Try
            Dim IWebOC As Object
            IWebOC = WebBrowser.ActiveXInstance
            IWebOC.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 100, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same zoom call at 110 percent.
    ''' </summary>
    Private Sub SmallerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmallerToolStripMenuItem.Click
        Try
            Dim IWebOC As Object
            IWebOC = WebBrowser.ActiveXInstance
            IWebOC.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 110, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same zoom call at 120 percent.
    ''' </summary>
    Private Sub MediemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediemToolStripMenuItem.Click
        Try
            Dim IWebOC As Object
            IWebOC = WebBrowser.ActiveXInstance
            IWebOC.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 120, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same zoom call at 130 percent.
    ''' </summary>
    Private Sub LargerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargerToolStripMenuItem.Click
        Try
            Dim IWebOC As Object
            IWebOC = WebBrowser.ActiveXInstance
            IWebOC.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 130, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same zoom call at 140 percent.
    ''' </summary>
    Private Sub LargestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LargestToolStripMenuItem.Click
        Try
            Dim IWebOC As Object
            IWebOC = WebBrowser.ActiveXInstance
            IWebOC.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, ExecOpt.OLECMDEXECOPT_DONTPROMPTUSER, 140, IntPtr.Zero)
        Catch ex As Exception
            MsgBox("Error:" & ex.Message)
        End Try
    End Sub
    Private Sub cbo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo1.SelectedIndexChanged

    End Sub
#End Region

End Class
