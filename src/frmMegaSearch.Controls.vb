' Wires up the search form's controls: choosing a section in SearchIN rebuilds the shared obj
' field list and the SearchField combo, and leaving SearchIN enables the YID selector only for
' sections that use it. Three search buttons each check their own inputs first and then pass to
' SearchList, MegaSearchList or AlphaSearchList, always asking for page 1. The page size lives in
' glPageSize: it is shown in Paging on load and written to the registry on every edit. Other
' buttons open the entire-view and explorer forms maximized inside frmMainMDI, or close this form.
Imports System.Data.ODBC
Imports System.Data.SqlClient
Partial Public Class frmMegaSearch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the free-text keyword for cmdKeyWordSearch; the text is passed on as typed, and
    ''' trimming only applies to the emptiness check.
    ''' </summary>
    Friend WithEvents strKeyWord As System.Windows.Forms.TextBox

#Region "**************Commom VAT********************"

    ''' <summary>
    ''' Rebuilds the shared obj from scratch for the chosen section, so the previous section's
    ''' fields never carry over. Each CAdd registers a field expression, the label shown to the user
    ''' and a data type. The combo shows only the labels, added in order, so SearchField item i
    ''' matches obj.mcDesc item i + 1.
    ''' </summary>
    Private Sub SearchField_FillCombo()
        Dim ctr As Integer
        Dim CboID As String

        ' With no section selected, obj, the combo and its text are left as they were.
        If SearchIN.SelectedIndex <> -1 Then
            obj = Nothing
            obj = New CCollection
            SearchField.Items.Clear()
            SearchField.Text = ""

            CboID = UCase(SearchIN.Text)
            ' The match ignores case because of UCase; a section text not listed below leaves obj
            ' empty and SearchField with no items.
            Select Case CboID
                Case "ACTS"
                    obj.CAdd("Chapter", "Chapter No", CCollection.FDataType.DtString)
                    obj.CAdd("ActID", "Section NO", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Chapter Heading", CCollection.FDataType.DtString)
                    obj.CAdd("Subheading", "Section Heading", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)

                Case "INTERNAL CIRCULAR"
                    obj.CAdd("CircularNo", "Circular No", CCollection.FDataType.DtString)
                    ' Only these date fields, and Odate below, are registered as dates; every
                    ' other field, rates included, is a string.
                    obj.CAdd("CDate", "Dated", CCollection.FDataType.Dtdate)
                    obj.CAdd("Subject", "Subject", CCollection.FDataType.DtString)
                    obj.CAdd("Reference", "Reference", CCollection.FDataType.DtString)
                Case "CIRCULARS"
                    obj.CAdd("CircularNo", "Circular No", CCollection.FDataType.DtString)
                    obj.CAdd("CDate", "Dated", CCollection.FDataType.Dtdate)
                    obj.CAdd("Subject", "Subject", CCollection.FDataType.DtString)
                    obj.CAdd("Reference", "Reference", CCollection.FDataType.DtString)
                Case "DDQS"
                    obj.CAdd("DDQRefNo", "DDQ Ref No", CCollection.FDataType.DtString)
                    obj.CAdd("Odate", "Order Date", CCollection.FDataType.Dtdate)
                    obj.CAdd("Heading", "Heading ( Short Desc)", CCollection.FDataType.DtString)
                    obj.CAdd("Commodity", "Commodity", CCollection.FDataType.DtString)
                    obj.CAdd("Applicants", "Name of Company ( Applicants )", CCollection.FDataType.DtString)
                Case "NOTIFICATIONS"
                    obj.CAdd("NotificationID", "Serial No", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Class of Sale / Purchase", CCollection.FDataType.DtString)
                    obj.CAdd("ExtentofExemption", "Extent of exemption", CCollection.FDataType.DtString)
                    obj.CAdd("PTRate", "Notification Rate(RD)", CCollection.FDataType.DtString)
                    obj.CAdd("PTRateURD", "Notification Rate(URD)", CCollection.FDataType.DtString)
                    obj.CAdd("STRate", "Schedule Rate", CCollection.FDataType.DtString)
                    obj.CAdd("Authority", "Authority of exemption", CCollection.FDataType.DtString)
                Case "NOTIFICATION FORMS"
                    obj.CAdd("FormName", "Form Name", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("LinkedRule", "Related Rule", CCollection.FDataType.DtString)
                    obj.CAdd("LinkedAct", "Related Act", CCollection.FDataType.DtString)
                Case "MISC FORMS"
                    obj.CAdd("FormName", "Form Name", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("LinkedRule", "Related Rule", CCollection.FDataType.DtString)
                    obj.CAdd("LinkedAct", "Related Act", CCollection.FDataType.DtString)
                Case "RULES"
                    obj.CAdd("Chapter", "Chapter No", CCollection.FDataType.DtString)
                    obj.CAdd("RuleID", "Section No", CCollection.FDataType.DtString)
                    obj.CAdd("SubSection", "Sub Section", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Heading", CCollection.FDataType.DtString)
                    obj.CAdd("SubHeading", "Sub Heading", CCollection.FDataType.DtString)
                    ' The field here is an expression joining two columns rather than a single
                    ' column name, shown as "Section".
                    obj.CAdd("RuleId + SubSection", "Section", CCollection.FDataType.DtString)
                Case "RULE FORMS"
                    obj.CAdd("FormName", "Form Name", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("LinkedRule", "Related Rule", CCollection.FDataType.DtString)
                    obj.CAdd("LinkedAct", "Related Act", CCollection.FDataType.DtString)

                Case "SCHEDULE-A"
                    obj.CAdd("ScheduleID", "Schedule Entry No", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Commodity", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)

                Case "SCHEDULE-B"
                    obj.CAdd("ScheduleID", "Schedule Entry No", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Commodity", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFSalesTax", "Rate of Tax", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFPurchaseTax", "Notification Rate", CCollection.FDataType.DtString)
                Case "SCHEDULE-C"
                    obj.CAdd("ScheduleID", "Schedule Entry No", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Commodity", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFSalesTax", "Rate of Tax", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFPurchaseTax", "Notification Rate", CCollection.FDataType.DtString)
                Case "SCHEDULE-D"
                    obj.CAdd("ScheduleID", "Schedule Entry No", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Commodity", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFSalesTax", "Rate of Tax", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFPurchaseTax", "Notification Rate", CCollection.FDataType.DtString)
                Case "SCHEDULE-E"
                    obj.CAdd("ScheduleID", "Schedule Entry No", CCollection.FDataType.DtString)
                    obj.CAdd("Heading", "Commodity", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFSalesTax", "Rate of Tax", CCollection.FDataType.DtString)
                    obj.CAdd("RateOFPurchaseTax", "Notification Rate", CCollection.FDataType.DtString)
                Case "LISTS"
                    obj.CAdd("Heading", "Heading", CCollection.FDataType.DtString)
                    obj.CAdd("Description", "Description", CCollection.FDataType.DtString)
            End Select

            ' Counts from 1 because mcDesc is read with 1-based Item indexes.
            For ctr = 1 To obj.mcDesc.Count
                SearchField.Items.Add(obj.mcDesc.Item(ctr))
            Next
        End If
    End Sub
    Private Sub SearchField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchField.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Type-ahead for a combo box, meant to run from a KeyPress handler. It works out the text the
    ''' user means (s) and jumps to the first item starting with it. The rest of that item stays
    ''' highlighted, so the next keystroke overwrites it. Example: items "Commodity" and "Heading",
    ''' text "Co", typing "m" gives s = "Com", selects "Commodity" and highlights "modity". Because
    ''' e.Handled is always set, a key matching no item is discarded and the text stays as it was.
    ''' </summary>
    Public Sub AutoComplete(ByVal cb As ComboBox, ByVal e As KeyPressEventArgs)
        Dim index As Integer
        Dim s As String = ""
        If (e.KeyChar = Convert.ToChar(Keys.Back)) Then
            ' Backspace with the caret at or before the first character empties the box instead of
            ' searching.
            If (cb.SelectionStart <= 1) Then
                cb.Text = ""
                Exit Sub
            End If
            If (cb.SelectionLength = 0) Then
                ' With no highlight, backspace drops the last character of the whole text,
                ' wherever the caret is.
                s = cb.Text.Substring(0, cb.Text.Length - 1)
            Else
                ' With a highlighted tail, backspace keeps text up to one character before the
                ' highlight: "Commodity" with "modity" highlighted (SelectionStart 3) gives s =
                ' "Co".
                s = cb.Text.Substring(0, cb.SelectionStart - 1)
            End If
        Else
            If (cb.SelectionLength = 0) Then
                s = cb.Text & e.KeyChar
            Else
                ' A typed key replaces the highlighted tail rather than being appended after it.
                s = cb.Text.Substring(0, cb.SelectionStart) & e.KeyChar
            End If
        End If
        index = -1
        index = cb.FindString(s)

        If (index <> -1) Then
            ' Clears the highlighted text before switching the selection, so the old highlight is
            ' not left in the edit portion.
            cb.SelectedText = ""
            cb.SelectedIndex = index
            cb.SelectionStart = s.Length
            cb.SelectionLength = cb.Text.Length
            e.Handled = True
        Else
            e.Handled = True
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Every section change refills SearchField, which also clears any field the user had picked.
    ''' </summary>
    Private Sub SearchIN_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchIN.SelectedIndexChanged
        SearchField_FillCombo()
    End Sub


    ''' <summary>
    ''' Runs when focus leaves SearchIN. If nothing is selected, YID's state is left unchanged.
    ''' </summary>
    Private Sub SearchIN_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SearchIN.Validating

        If SearchIN.SelectedIndex <> -1 Then
            ' Only the five schedules and Notifications use YID. For every other section it is
            ' cleared and locked, so a stale year choice is not kept.
            If UCase(SearchIN.Text) = "SCHEDULE-A" Or UCase(SearchIN.Text) = "SCHEDULE-B" Or UCase(SearchIN.Text) = "SCHEDULE-C" Or UCase(SearchIN.Text) = "SCHEDULE-D" Or UCase(SearchIN.Text) = "SCHEDULE-E" Or UCase(SearchIN.Text) = "NOTIFICATIONS" Then
                YID.Enabled = True

            Else
                YID.SelectedIndex = -1
                YID.Enabled = False
            End If

        End If

    End Sub


    Private Sub cmdKeyWordSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKeyWordSearch.Click
        ' A keyword made only of spaces counts as empty.
        If Len(Trim((strKeyWord.Text))) = 0 Then
            MsgBox("Please Enter the search string")
            Exit Sub
        End If
        ' The section argument is left blank for this search, and the untrimmed keyword is passed.
        SearchList(1, "", strKeyWord.Text, True, 1)
    End Sub

    ' cboMatch lists "Any Part of Field" and "Exact Match": its index + 1 is MegaSearchList's
    ' matchtype (1 contains, 2 exact); with nothing chosen the search matches any part.
    Private Sub cmdSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        If Len(Trim((strQ.Text))) = 0 Then
            MsgBox("Please Enter the search string")
            Exit Sub
        End If
        ' The query text is checked before the section, so an empty query reports that first even
        ' when no section is chosen either.
        If SearchIN.SelectedIndex = -1 Then
            MsgBox("Please Select the search section")
            Exit Sub
        End If
        MegaSearchList(1, SearchIN.Text, True, Math.Max(cboMatch.SelectedIndex, 0) + 1)
    End Sub

    Private Sub cmdAlphaSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAlphaSearch.Click
        ' The six criteria boxes are joined before trimming, so text in any one of them is enough
        ' to run the search.
        If Len(Trim(Heading.Text & ScheduleID.Text & RateofSalesTax.Text & RateofPurchaseTax.Text & NotificationID.Text & YearID.Text)) = 0 Then
            MsgBox("Please Enter the search string")
            Exit Sub
        End If
        AlphaSearchList(1, True, Math.Max(cboMatch.SelectedIndex, 0) + 1)
    End Sub

    ' Entries Displayed Per Page shows the page size in use and sets it as User Information does.
    Private Sub frmMegaSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assigning Text raises Paging_TextChanged whenever it differs from the current text, so
        ' the stored size is parsed and saved again on load.
        Paging.Text = glPageSize
    End Sub

    Private Sub Paging_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Paging.TextChanged
        ' Val reads only the leading number, so "25x" gives 25 and text with no leading digits
        ' gives 0. That 0 becomes glPageSize too.
        glPageSize = CInt(Val(Paging.Text))
        ' Saved on every keystroke, so partial values such as "2" on the way to "25" are written
        ' as well.
        SaveToReg("PageSize", glPageSize)
    End Sub

    Private Sub cmdEntireView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEntireView.Click
        ' The form must be made an MDI child of frmMainMDI before Show so it opens inside the main
        ' window and is maximized there.
        frmEntireView.MdiParent = frmMainMDI
        frmEntireView.WindowState = FormWindowState.Maximized
        frmEntireView.Show()
    End Sub

    Private Sub cmdExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExplorer.Click
        frmExplorer.MdiParent = frmMainMDI
        frmExplorer.WindowState = FormWindowState.Maximized
        frmExplorer.Show()
    End Sub

    ''' <summary>
    ''' Closes only this search form; the forms opened above stay open under frmMainMDI.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
