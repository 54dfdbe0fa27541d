Imports ADODB
Partial Public Class frmMegaSearch

    ''' <summary>
    ''' The "Search In Alphabetical" search. From the menu (fromMenu True) it fills rsAlphaSearch
    ''' from the Alphabetical index with the boxes filled on the form (each filled box one more
    ''' condition); any other call pages the recordset already loaded. Page pg goes to
    ''' AlphaSearchList.html in frmhtml, whose page links come back here.
    ''' </summary>
    Public Sub AlphaSearchList(ByVal pg As Integer, ByVal fromMenu As Boolean, ByVal matchtype As Integer) 'matchtype 1-contains 2-extact 3-starts
        Dim strFile As String
        Dim sql As String
        Dim strWhere As String = ""
        Dim html As String
        Try
            If fromMenu Then
                ' Each text goes in as a parameter, its wildcards set by the match type.
                Dim pattern As String = Choose(matchtype, "%{0}%", "{0}", "{0}%")
                Dim cmd As New ADODB.Command
                Dim boxes As New Dictionary(Of String, TextBox) From {{"Alphabetical.Heading", Heading}, {"Schedule.ScheduleID", ScheduleID}, {"Alphabetical.RateofSalesTax", RateofSalesTax}, {"Alphabetical.RateOFPurchaseTax", RateofPurchaseTax}, {"Notifications.ShortNo", NotificationID}}
                For Each b As KeyValuePair(Of String, TextBox) In boxes
                    If Len(Trim(b.Value.Text)) <> 0 Then
                        strWhere = strWhere & IIf(strWhere = "", "", " and ") & b.Key & " like ?"
                        cmd.Parameters.Append(cmd.CreateParameter(b.Key, DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, String.Format(pattern, b.Value.Text)))
                    End If
                Next
                ' A Search Year ("01/04/2005 - 31/03/2006") keeps the entries in force in it: from
                ' on or before its 31 March, to on or after its 1 April or till date (empty).
                If Len(Trim(YearID.Text)) <> 0 Then
                    strWhere = strWhere & IIf(strWhere = "", "", " and ") & "Alphabetical.DateFrom <= ? and (Alphabetical.DateTo >= ? or Alphabetical.DateTo is null)"
                    cmd.Parameters.Append(cmd.CreateParameter("YearTo", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput, 0, Date.ParseExact(Split(YearID.Text, " - ")(1), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)))
                    cmd.Parameters.Append(cmd.CreateParameter("YearFrom", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput, 0, Date.ParseExact(Split(YearID.Text, " - ")(0), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)))
                End If
                ' The columns and joins makeHTMLalphabetical reads; Sort By picks commodity or
                ' schedule entry order.
                sql = "SELECT Schedule.ID, Schedule.ScheduleID, Alphabetical.CompositionRate, Alphabetical.ID, Alphabetical.Heading, Alphabetical.SubHeading, Alphabetical.RateofSalesTax, Alphabetical.RateOFPurchaseTax, Alphabetical.PID, Alphabetical.GID, Alphabetical.References, Alphabetical.DateFrom, Alphabetical.DateTo, Schedule.ScheduleType, Notifications.ID,Notifications.ShortNo, Notifications_1.ID,Notifications_1.ShortNo as ShortNo1,List.Id as ListID"
                sql = sql & " FROM (((Alphabetical LEFT JOIN Schedule ON Alphabetical.ScheduleID = Schedule.ID) LEFT JOIN Notifications ON Alphabetical.NotificationID = Notifications.ID) LEFT JOIN Notifications AS Notifications_1 ON Alphabetical.NotificationID1 = Notifications_1.ID) LEFT JOIN List ON Alphabetical.ListID = List.ID"
                sql = sql & " where (" & strWhere & ") order by " & IIf(Option2.Checked, "Schedule.ScheduleID", "Alphabetical.Heading") & ",Alphabetical.DateTo"
                rsAlphaSearch = New ADODB.Recordset
                cn.Open()
                rsAlphaSearch.CursorLocation = CursorLocationEnum.adUseClient
                rsAlphaSearch.CursorType = CursorTypeEnum.adOpenStatic
                rsAlphaSearch.LockType = LockTypeEnum.adLockBatchOptimistic
                cmd.CommandText = sql
                cmd.ActiveConnection = cn
                rsAlphaSearch.Open(cmd)
                rsAlphaSearch.ActiveConnection = Nothing
                cn.Close()
            End If
            If rsAlphaSearch.RecordCount <> 0 Then
                html = Alpha.makeHTMLalphabetical(pg, 2)
            Else
                html = "<html><head><link rel='stylesheet' href='ss.css' type='text/css'></head><body><table width='100%'><tr><td class=listnos><b><br><br>No MATCHING RECORDS FOUND<br><br></b></td></tr></table></body></html>"
            End If
            strFile = "AlphaSearchList.html"
            If Application.StartupPath.Length = 3 Then
                strFile = Application.StartupPath & "HTML\" & strFile
            Else
                strFile = Application.StartupPath & "\HTML\" & strFile
            End If
            Dim FW As New IO.StreamWriter(New IO.FileStream(strFile, IO.FileMode.Create, IO.FileAccess.Write), System.Text.Encoding.Default)
            FW.WriteLine(html)
            FW.Close()

            frmhtml.MdiParent = frmMainMDI
            frmhtml.WindowState = Windows.Forms.FormWindowState.Maximized
            frmhtml.Show()
            frmhtml.WebBrowser.Navigate(strFile)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If cn.State = ObjectStateEnum.adStateOpen Then cn.Close()
        End Try
    End Sub

End Class
