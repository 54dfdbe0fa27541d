' Searches one of several document tables picked on the form, renders the matching rows as HTML
' and shows the page in a browser window inside the main MDI form. MegaSearchList is the single
' entry point. Called from the menu, it turns the search text, chosen field and match type into a
' WHERE clause, picks the table and query from the SearchIN text, and loads a disconnected
' client-side recordset into rsMegaSearch. It then maps the search type to one HTML builder,
' writes the page to HTML\MegaList.html under the startup folder and points frmhtml at it. Calls
' with fromMenu False skip the query and render page pg of whatever rsMegaSearch already holds,
' using the SearchType passed in.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Public Class frmMegaSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the raw search text that every WHERE term is built from. String and date terms double
    ''' its single quotes before it is placed inside a SQL literal.
    ''' </summary>
    Friend WithEvents strQ As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This method never reads cboMatch. The match type arrives through the matchtype parameter,
    ''' and this box is only reset in the Finally block.
    ''' </summary>
    Friend WithEvents cboMatch As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Its text is the key passed to obj.CFieldType and obj.CFieldName. With no field chosen, the
    ''' search spans every field that obj lists.
    ''' </summary>
    Friend WithEvents SearchField As System.Windows.Forms.ComboBox
    Friend WithEvents Heading As System.Windows.Forms.TextBox
    Friend WithEvents ScheduleID As System.Windows.Forms.TextBox
    Friend WithEvents RateofSalesTax As System.Windows.Forms.TextBox
    Friend WithEvents NotificationID As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its upper-cased text picks the table in the Select Case below. The value "DDQs" also
    ''' switches the WHERE builder to columns qualified with the M alias.
    ''' </summary>
    Friend WithEvents SearchIN As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Only the first two entries add a date window. With nothing selected, no year restriction
    ''' applies.
    ''' </summary>
    Friend WithEvents YID As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Supplies display names, column names and data types for the fields. mcDesc gives the count,
    ''' while mcFname and mcFieldType are read in step with it using 1-based indexes (x + 1).
    ''' </summary>
    Dim obj As CCollection

    ''' <summary>
    ''' pg is passed straight through to the HTML builder. SearchType is used as given only when
    ''' fromMenu is False, because the menu path overwrites it from SearchIN.
    ''' </summary>
    Public Sub MegaSearchList(ByVal pg As Long, ByVal SearchType As String, Optional ByVal fromMenu As Boolean = False, Optional ByVal matchtype As Integer = 1) 'matchtype 1-contains 2-extact 3-starts
        Dim strFile As String
        Dim x As Long
        Dim sql As String
        Dim strWhere As String
        Dim html As String
        sql = ""
        strWhere = ""
        html = ""

        Try
            If fromMenu Then
                If SearchIN.Text <> "DDQs" Then
                    ' A single-field search needs both a selected index and non-empty text.
                    ' Otherwise control falls to the Else branch, which ORs a term for every
                    ' field.
                    If SearchField.SelectedIndex <> -1 And Len(SearchField.Text) <> 0 Then
                        If obj.CFieldType(SearchField.Text) = CCollection.FDataType.DtString Then
                            If matchtype = 1 Then
                                ' Contains match. For search text O'Brien this produces Name like
                                ' '%O''Brien%', where the doubled quote keeps the literal intact.
                                strWhere = strWhere & obj.CFieldName(SearchField.Text) & " like '%" & Replace(strQ.Text, "'", "''") & "%'"
                            ElseIf matchtype = 2 Then
                                ' Exact match uses LIKE with no added wildcards, so it compares
                                ' the whole value.
                                strWhere = strWhere & obj.CFieldName(SearchField.Text) & " like '" & Replace(strQ.Text, "'", "''") & "'"
                            ElseIf matchtype = 3 Then
                                ' Starts-with match. For search text ab this produces like 'ab%'.
                                strWhere = strWhere & obj.CFieldName(SearchField.Text) & " like '" & Replace(strQ.Text, "'", "''") & "%'"
                            End If
                        ElseIf obj.CFieldType(SearchField.Text) = CCollection.FDataType.Dtdate Then
                            If IsDate(strQ.Text) Then
                                ' Formatting both sides to MM/dd/yyyy before cdate drops any time
                                ' part, so a stored date-time matches on its day alone.
                                strWhere = strWhere & "cdate(format(" & obj.CFieldName(SearcHFIeld.Text) & ",'MM/dd/yyyy'))=cdate(format('" & Replace(strQ.Text, "'", "''") & "','MM/dd/yyyy'))"
                            Else
                                ' Text that is not a date gives an always-false term, so the query
                                ' matches nothing instead of comparing against an invalid date.
                                strWhere = strWhere & "1=2"
                            End If
                        ElseIf obj.CFieldType(SearchField.Text) = CCollection.FDataType.DtNumeric Then
                            ' The IsNumeric guard keeps CDbl from throwing on text such as abc.
                            If IsNumeric(strQ.Text) Then
                                ' Str always uses a dot as the decimal point and adds a leading
                                ' space for positive values, e.g. Str(CDbl("12.5")) is " 12.5". The
                                ' space does no harm in SQL.
                                strWhere = strWhere & obj.CFieldName(SearchField.Text) & "=" & Str(CDbl(strQ.Text))
                            Else
                                strWhere = strWhere & "1=2"
                            End If
                        End If

                    Else
                        ' This runs before the loop reads obj, so whatever it prepares is in place
                        ' before the field collections are walked.
                        SearchField_FillCombo()
                        ' Each field adds one term to an OR chain. For text ab over one string
                        ' field and one numeric field, the result is Name like '%ab%' or 1=2. A
                        ' false term simply drops out of the OR.
                        For x = 0 To obj.mcDesc.Count - 1
                            ' The " or " goes between terms, never before the first one. Later the
                            ' whole of strWhere is wrapped in parentheses, so these ORs cannot bind to
                            ' the AND filters added after it.
                            If x <> 0 Then
                                strWhere = strWhere & " or "
                            End If
                            If obj.mcFieldType(x + 1) = CCollection.FDataType.DtString Then

                                If matchtype = 1 Then
                                    strWhere = strWhere & obj.mcFname(x + 1) & " like '%" & Replace(strQ.Text, "'", "''") & "%' "
                                ElseIf matchtype = 2 Then
                                    strWhere = strWhere & obj.mcFname(x + 1) & " like '" & Replace(strQ.Text, "'", "''") & "' "
                                ElseIf matchtype = 3 Then
                                    strWhere = strWhere & obj.mcFname(x + 1) & " like '" & Replace(strQ.Text, "'", "''") & "%' "
                                End If
                            ElseIf obj.mcFieldType(x + 1) = CCollection.FDataType.Dtdate Then
                                If IsDate(strQ.Text) = True Then
                                    strWhere = strWhere & " cdate(format(" & obj.mcFname(x + 1) & ",'MM/dd/yyyy'))=cdate(format('" & Replace(strQ.Text, "'", "''") & "','MM/dd/yyyy'))"
                                Else
                                    strWhere = strWhere & "1=2"
                                End If

                            ElseIf obj.mcFieldType(x + 1) = CCollection.FDataType.DtNumeric Then
                                If IsNumeric(strQ.Text) Then
                                    strWhere = strWhere & obj.mcFname(x + 1) & " = " & Str(CDbl(strQ.Text))
                                Else
                                    strWhere = strWhere & "1=2"
                                End If
                            End If
                        Next
                    End If

                Else
                    ' The DDQ query aliases DDQ as M and joins Schedule, and both tables have
                    ' columns such as ID and Heading. Every column here is therefore prefixed with
                    ' M. so it cannot be ambiguous.
                    If SearchField.SelectedIndex <> -1 And Len(SearchField.Text) <> 0 Then
                        If obj.CFieldType(SearchField.Text) = CCollection.FDataType.DtString Then
                            If matchtype = 1 Then
                                strWhere = strWhere & "M." & obj.CFieldName(SearchField.Text) & " like '%" & Replace(strQ.Text, "'", "''") & "%'"
                            ElseIf matchtype = 2 Then
                                strWhere = strWhere & "M." & obj.CFieldName(SearchField.Text) & " like '" & Replace(strQ.Text, "'", "''") & "'"
                            ElseIf matchtype = 3 Then
                                strWhere = strWhere & "M." & obj.CFieldName(SearchField.Text) & " like '" & Replace(strQ.Text, "'", "''") & "%'"
                            End If
                        ElseIf obj.CFieldType(SearchField.Text) = CCollection.FDataType.Dtdate Then
                            If IsDate(strQ.Text) Then
                                strWhere = strWhere & "cdate(format(M." & obj.CFieldName(SearcHFIeld.Text) & ",'MM/dd/yyyy'))=cdate(format('" & Replace(strQ.Text, "'", "''") & "','MM/dd/yyyy'))"
                            Else
                                strWhere = strWhere & "1=2"
                            End If
                        ElseIf obj.CFieldType(SearchField.Text) = CCollection.FDataType.DtNumeric Then
                            If IsNumeric(strQ.Text) Then
                                strWhere = strWhere & "M." & obj.CFieldName(SearchField.Text) & "=" & Str(CDbl(strQ.Text))
                            Else
                                strWhere = strWhere & "1=2"
                            End If
                        End If

                    Else
                        ' Same all-fields OR chain as the non-DDQ branch, with each column
                        ' qualified by M.
                        SearchField_FillCombo()
                        For x = 0 To obj.mcDesc.Count - 1
                            If x <> 0 Then
                                strWhere = strWhere & " or "
                            End If
                            If obj.mcFieldType(x + 1) = CCollection.FDataType.DtString Then

                                If matchtype = 1 Then
                                    strWhere = strWhere & "M." & obj.mcFname(x + 1) & " like '%" & Replace(strQ.Text, "'", "''") & "%' "
                                ElseIf matchtype = 2 Then
                                    strWhere = strWhere & "M." & obj.mcFname(x + 1) & " like '" & Replace(strQ.Text, "'", "''") & "' "
                                ElseIf matchtype = 3 Then
                                    strWhere = strWhere & "M." & obj.mcFname(x + 1) & " like '" & Replace(strQ.Text, "'", "''") & "%' "
                                End If
                            ElseIf obj.mcFieldType(x + 1) = CCollection.FDataType.Dtdate Then
                                If IsDate(strQ.Text) = True Then
                                    strWhere = strWhere & " cdate(format(" & "M." & obj.mcFname(x + 1) & ",'MM/dd/yyyy'))=cdate(format('" & Replace(strQ.Text, "'", "''") & "','MM/dd/yyyy'))"
                                Else
                                    strWhere = strWhere & "1=2"
                                End If
                            ElseIf obj.mcFieldType(x + 1) = CCollection.FDataType.DtNumeric Then
                                If IsNumeric(strQ.Text) Then
                                    strWhere = strWhere & "M." & obj.mcFname(x + 1) & " = " & Str(CDbl(strQ.Text))
                                Else
                                    strWhere = strWhere & "1=2"
                                End If
                            End If
                        Next
                    End If

                End If
                ' SearchType is reset from the chosen table. Some cases below remap it to the keys
                ' the rendering block tests.
                SearchType = SearchIN.Text
                Dim strYearFilter As String
                strYearFilter = ""


                ' The first and second entries each admit rows whose DateFrom or DateTo falls
                ' inside one fixed April-to-March window. The second entry also admits rows with
                ' TillDate true.
                If YID.SelectedIndex <> -1 Then
                    If YID.SelectedIndex = 0 Then
                        strYearFilter = strYearFilter & " ((datefrom>=#04/01/2005# and datefrom<=#03/31/2006#) or (dateto>=#04/01/2005# and dateto<=#03/31/2006#))"
                    ElseIf YID.SelectedIndex = 1 Then
                        strYearFilter = strYearFilter & " ((datefrom>=#04/01/2006# and datefrom<=#03/31/2007#) or (dateto>=#04/01/2006# and dateto<=#03/31/2007#) or (tilldate=true))"
                    End If
                Else
                    ' With no year chosen, this always-true term keeps the query valid wherever
                    ' strYearFilter is spliced in.
                    strYearFilter = "(1=1)"
                End If
                ' Comparing the upper-cased text makes the table choice case-insensitive, so Acts
                ' and ACTS select the same query. Every query sorts by val(pid), the numeric value
                ' of pid, then gid and id.
                Select Case UCase(SearchIN.Text)
                    Case "ACTS"
                        sql = "SELECT id,ActID,Heading,SubHeading,Chapter,SubSection From Acts where (" & strWhere & ") and individual=false order by val(pid),gid,id"
                    Case "INTERNAL CIRCULAR"
                        sql = "SELECT id, CircularNO, CDate, Subject From InternalCircular where (" & strWhere & ") order by val(pid),gid,id"
                    Case "CIRCULARS"
                        sql = "SELECT id,CircularNO,CDate,Subject From Circular where (" & strWhere & ") order by val(pid),gid,id"
                    Case "DDQS"
                        sql = "SELECT M.ID as ID, M.Heading as Heading, M.Applicants, Schedule.ID,Schedule.ScheduleType,Schedule.ScheduleID,Schedule.Heading, M.DDQREFNo, M.ODate,m.OtherLink FROM DDQ M LEFT JOIN Schedule ON M.ScheduleID = Schedule.ID where (" & strWhere & ") order by val(M.pid),M.gid,M.id"
                        sql = "SELECT M.ID as ID, M.Heading as Heading, M.Applicants, Schedule.ID,Schedule.ScheduleType,Schedule.ScheduleID,Schedule.Heading, M.DDQREFNo, M.ODate,m.OtherLink FROM DDQ M LEFT JOIN Schedule ON M.ScheduleID = Schedule.ID where (" & strWhere & ") order by M.ODate"
                    Case "NOTIFICATIONS"
                        ' Only Notifications and the Schedule cases apply the year filter strYearFilter.
                        sql = "SELECT ID,NotificationID,Heading,DateFrom,DateTo,TillDate,ExtentOFExemption,Authority From Notifications where (" & strWhere & ") and " & strYearFilter & " order by val(pid),gid,id"
                    Case "NOTIFICATION FORMS"
                        ' The form cases share the vForm source and differ only by FormType. Each
                        ' sets its own SearchType key so the matching form renderer is chosen
                        ' below.
                        SearchType = "VFORMSN"
                        sql = "SELECT *  From vForm where FormType='N' and (" & strWhere & ") order by val(pid),gid,id"
                    Case "MISC FORMS"
                        SearchType = "VFORMSP"
                        sql = "SELECT * From vForm where FormType='P' and (" & strWhere & ") order by val(pid),gid,id"
                    Case "RULES"
                        sql = "SELECT id,RuleID,SubSection,Heading,Chapter,SubHEading From Rules where (" & strWhere & ") and individual=false order by val(pid),gid,id"
                    Case "RULE FORMS"
                        SearchType = "VFORMS"
                        sql = "SELECT * From vForm where FormType='R' and (" & strWhere & ") order by val(pid),gid,id"
                    Case "SCHEDULE-A"

                        ' The five Schedule cases differ only in the ScheduleType letter and the
                        ' SearchType key. The Schedule-A query lists the date columns before the
                        ' rates.
                        sql = "SELECT id,ScheduleID,Schedule.Heading,DateFrom,DateTo,TillDate,RateofSalesTax,RateOFPurchaseTax From Schedule where (" & strWhere & ") and " & strYearFilter & " and ScheduleType='A' and individual=false order by val(pid),gid,id"
                        SearchType = "ScheduleA"
                    Case "SCHEDULE-B"
                        sql = "SELECT id,ScheduleID,Schedule.Heading,RateofSalesTax,RateOFPurchaseTax,DateFrom,DateTo,TillDate From Schedule where (" & strWhere & ") and " & strYearFilter & " and ScheduleType='B' and individual=false order by val(pid),gid,id"
                        SearchType = "ScheduleB"
                    Case "SCHEDULE-C"
                        sql = "SELECT id,ScheduleID,Schedule.Heading,RateofSalesTax,RateOFPurchaseTax,DateFrom,DateTo,TillDate From Schedule where (" & strWhere & ") and " & strYearFilter & " and ScheduleType='C' and individual=false order by val(pid),gid,id"
                        SearchType = "ScheduleC"
                    Case "SCHEDULE-D"
                        sql = "SELECT id,ScheduleID,Schedule.Heading,RateofSalesTax,RateOFPurchaseTax,DateFrom,DateTo,TillDate From Schedule where (" & strWhere & ") and " & strYearFilter & " and ScheduleType='D' and individual=false order by val(pid),gid,id"
                        SearchType = "ScheduleD"
                    Case "SCHEDULE-E"
                        sql = "SELECT id,ScheduleID,Schedule.Heading,RateofSalesTax,RateOFPurchaseTax,DateFrom,DateTo,TillDate From Schedule where (" & strWhere & ") and " & strYearFilter & " and ScheduleType='E' and individual=false order by val(pid),gid,id"
                        SearchType = "ScheduleE"
                    Case "LISTS"
                        sql = "SELECT * From List where (" & strWhere & ")  order by val(pid),gid,id"
                        SearchType = "PRINTABLELIST"
                End Select

                ' A client-side static cursor holds all rows locally. This lets RecordCount be
                ' read and lets the recordset outlive the connection.
                rsMegaSearch = New ADODB.Recordset
                cn.Open()
                Try
                    rsMegaSearch.CursorLocation = CursorLocationEnum.adUseClient
                    rsMegaSearch.CursorType = CursorTypeEnum.adOpenStatic
                    rsMegaSearch.LockType = LockTypeEnum.adLockBatchOptimistic
                    rsMegaSearch.Open(sql, cn)
                    ' Detaching the recordset from cn keeps its rows usable after the connection
                    ' is closed in the Finally block.
                    rsMegaSearch.ActiveConnection = Nothing
                Finally
                    ' The connection closes even when Open fails. The error then reaches the outer
                    ' Catch.
                    cn.Close()
                End Try
            End If
            ' On the menu path this is the recordset just opened. Otherwise it is whatever an
            ' earlier call left in rsMegaSearch.
            If rsMegaSearch.RecordCount <> 0 Then
                If UCase(SearchType) = "SCHEDULEA" Then
                    ' Each block tests a different key, so at most one builder runs. All builders
                    ' receive the page number and the constant 2. If no key matches, html stays
                    ' empty.
                    html = ScheduleA.makeHTMLScheduleA(pg, 2)

                End If
                If UCase(SearchType) = "SCHEDULEB" Then
                    html = ScheduleB.makeHTMLScheduleB(pg, 2)

                End If
                If UCase(SearchType) = "SCHEDULEC" Then

                    html = ScheduleC.makeHTMLScheduleC(pg, 2)

                End If
                If UCase(SearchType) = "SCHEDULED" Then

                    html = ScheduleD.makeHTMLScheduleD(pg, 2)

                End If
                If UCase(SearchType) = "SCHEDULEE" Then
                    html = ScheduleE.makeHTMLScheduleE(pg, 2)

                End If
                If UCase(SearchType) = "ACTS" Then
                    html = Acts.makeHTMLActs(pg, 2)

                End If
                If UCase(SearchType) = "RULES" Then
                    html = Rules.makeHTMLRules(pg, 2)

                End If
                If UCase(SearchType) = "DDQS" Then
                    html = DDQs.makeHTMLDDQs(pg, 2)

                End If
                If UCase(SearchType) = "NOTIFICATIONS" Then
                    html = Notifications.makeHTMLNotification(pg, 2, "0")

                End If

                ' Both the menu text INTERNAL CIRCULAR and the key INTERNALCIRCULARS lead to the
                ' same builder.
                If UCase(SearchType) = "INTERNAL CIRCULAR" Or UCase(SearchType) = "INTERNALCIRCULARS" Then
                    html = InternalCirculars.makeHTMLInternalCirculars(pg, 2)

                End If
                If UCase(SearchType) = "CIRCULARS" Then

                    html = Circulars.makeHTMLCirculars(pg, 2)

                End If
                If UCase(SearchType) = "VFORMS" Then

                    html = vForms.makeHTMLVForms(pg, 2, "0")

                End If
                If UCase(SearchType) = "VFORMSN" Then
                    html = NForms.makeHTMLVFormsN(pg, 2)
                End If
                If UCase(SearchType) = "VFORMSP" Then
                    html = PForms.makeHTMLVFormsP(pg, 2)
                End If
                If UCase(SearchType) = "PRINTABLELIST" Then
                    html = List.makeHTMLPrintableList(pg, 2)
                End If
            Else
                ' With no rows, a fixed page announcing no matching records is built instead,
                ' using the same stylesheet and overlib script.
                html = html & " <html>"
                html = html & " <Head>"
                html = html & " <title> Mega Search List </title>"
                html = html & "<div id='overDiv' style='position:absolute; visibility:hidden; z-index:1000;'></div><script language='JavaScript' src='overlib.js'></script>"
                html = html & " <link rel='stylesheet' href='ss.css' type='text/css'>"
                html = html & " <META http-equiv=Content-Type content='text/html; charset=windows-1252'>"
                html = html & " <META http-equiv='Content Type' content=text/html;charset=iso-8859-1>"
                html = html & " </Head>"
                html = html & " <body leftmargin='10' topmargin='10' marginwidth='10' marginheight='10' >"
                html = html & "<table width='100%'>"
                html = html & "<tr>"
                html = html & "<td  class=listnos>"
                html = html & "<b><br><br>No MATCHING RECORDS FOUND<br><br></b>"
                html = html & "</td>"
                html = html & "</tr>"
                html = html & "</table>"
                html = html & " </body>"
                html = html & " </html>"
            End If
            strFile = "MegaList.html"
            ' A startup path of length 3 is a drive root such as C:\, which already ends in a
            ' backslash. Adding a second backslash would give C:\\HTML.
            If Application.StartupPath.Length = 3 Then
                strFile = Application.StartupPath & "HTML\" & strFile
            Else
                strFile = Application.StartupPath & "\HTML\" & strFile
            End If
            ' FileMode.Create truncates any existing MegaList.html, so every search overwrites the
            ' same file.
            Dim fsHTML As New IO.FileStream(strFile, IO.FileMode.Create, IO.FileAccess.Write)
            Dim FW As New IO.StreamWriter(fsHTML, System.Text.Encoding.Default)
            FW.WriteLine(html)
            ' Closing the writer flushes and closes the underlying stream before the browser is
            ' pointed at the file.
            FW.Close()

            ' The viewer becomes an MDI child of frmMainMDI and is maximized before it navigates
            ' to the local path.
            frmhtml.MdiParent = frmMainMDI

            frmhtml.WindowState = Windows.Forms.FormWindowState.Maximized
            frmhtml.Show()
            frmhtml.WebBrowser.Navigate(strFile)
            '*********************** */
            'End of Search
            '************************ */


        Catch ex As Exception
            ' Any failure in building, querying, writing or showing is reported in a message box
            ' and not rethrown.
            MsgBox(ex.Message)
        Finally
            ' The search controls are cleared on success and on failure alike. Because of this,
            ' later calls with fromMenu False cannot rely on SearchIN or SearchField and depend on
            ' the SearchType argument instead.
            SearchIN.Text = ""
            SearchIN.SelectedIndex = -1
            SearchField.Items.Clear()
            SearchField.Text = ""
            strQ.Text = ""
            cboMatch.Text = ""
            cboMatch.SelectedIndex = -1

        End Try
    End Sub


End Class
