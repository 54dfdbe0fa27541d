Imports System.Data
Imports System.Data.SqlClient

Public Class License
    ''' <summary>
    ''' Connection to the local database, addressed through My.Settings.con; every method opens and
    ''' closes it around each command instead of keeping it open.
    ''' </summary>
    Dim con As New OleDb.OleDbConnection
    ''' <summary>
    ''' Connection to the SQL Server license server; OpenWebCon sets it up, and callers check its
    ''' State to decide whether the server checks run at all.
    ''' </summary>
    Dim Cn As New SqlClient.SqlConnection
    ''' <summary>
    ''' Scratch buffer shared by KeyGenerate, LicenseKeycheck and MachineCode; each one resets it
    ''' before use, so its value only means something inside the method that last wrote it.
    ''' </summary>
    Dim finalstring As String
    ''' <summary>
    ''' STR holds the 16-character key last computed by KeyGenerate or LicenseKeycheck, and
    ''' Button1_Click compares it against WebSTR.
    ''' </summary>
    Dim STR, strMotherBoardID As String
    Dim sqlstr As String
    Dim strlen As String
    ''' <summary>
    ''' Key to compare against STR: either the four typed boxes (KeyGenerate) or the key stored in
    ''' the local table (LicenseKeycheck).
    ''' </summary>
    Dim WebSTR As String
    Dim BId As String
    ''' <summary>
    ''' Last block status read, first from the server and then from the local table; only the exact
    ''' text "Block" stops the program.
    ''' </summary>
    Dim BlockStatus As String
    Dim clientName As String
    Dim clientid As String
    Dim Node As String
    Dim productno As String
    Dim licensekey As String
    ''' <summary>
    ''' Machine code computed once by MachineCode; LicenseKeycheck uses it so a stored key only
    ''' matches on the machine it was generated for.
    ''' </summary>
    Dim machineno As String
    Dim EndDate As String
    Dim StartDate As String
    Dim ExpDate As String
    Dim RegDate As String
    Dim CId As String
    Dim ClientStatus As String
    Dim Paid_Unpaid_status As String
    Dim ProductName As String
    Dim ProductLicKey As String
    Dim ProductNode As String
    Dim remain_day As String
    ''' <summary>
    ''' The order here matters: MachineCode must run before CheckValidKey, whose key check needs
    ''' machineno; CheckValidKey2 must run before WebDataCheck, which needs clientid and productno
    ''' to query the server; WebDataCheck must run before CheckValidKey, so the local row already
    ''' holds the server's values when it is read.
    ''' </summary>
    Private Sub License_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--Check Localdb
        con.ConnectionString = My.Settings.con
        txtClientName.Focus()
        MachineCode()
        CheckValidKey2()
        WebDataCheck()
        CheckValidKey()

    End Sub
    Public Sub CheckExpiry()

        ' Formatting to dd/MM/yyyy and parsing back drops the time of day, so the subtraction
        ' below counts whole calendar days; the parse uses the current culture.
        EndDate = Format(Convert.ToDateTime(ExpDate), "dd/MM/yyyy")
        StartDate = Format(Now, "dd/MM/yyyy")
        Dim diffResult As TimeSpan
        Dim days As Integer
        ' Example: an expiry ten days from today gives diffResult.Days = 10, which is shown in
        ' Form2.Label12.
        diffResult = Convert.ToDateTime(EndDate).Subtract(Convert.ToDateTime(StartDate))
        days = Convert.ToInt32(diffResult.Days)
        If (days < 0) Then
            days = 0
        End If


        ' The expiry day itself still counts as valid: on that date StartDate equals EndDate, days
        ' is 0, and the else branch runs.
        If Convert.ToDateTime(StartDate) > Convert.ToDateTime(EndDate) Then
            MsgBox("Your License has expired, Please buy the software to use it.")
            End
        Else
            Form2.Label12.Text = days
        End If

    End Sub
    ''' <summary>
    ''' Pulls the license row from the server for the locally stored product number and client id,
    ''' copies it into the local table, records the newest block status, and then checks expiry; if
    ''' the server connection failed, the method does nothing.
    ''' </summary>
    Public Sub WebDataCheck()

        OpenWebCon()
        If Cn.State = ConnectionState.Open Then
            sqlstr = ""
            sqlstr = "select * from LicenseInformation  where ProductNumber=@ProductNumber and clientid=@clientid"
            Dim dataadp2 As New SqlClient.SqlDataAdapter(sqlstr, Cn)
            ' If(x, "") sends an empty string instead of Nothing when CheckValidKey2 found no
            ' local row.
            dataadp2.SelectCommand.Parameters.AddWithValue("@ProductNumber", If(productno, ""))
            dataadp2.SelectCommand.Parameters.AddWithValue("@clientid", If(clientid, ""))
            Dim ds2 As New DataSet
            dataadp2.Fill(ds2, "LicI")
            '--
            con.Close()

            ' Only the first matching server row is used; with no match, the local table is left
            ' as it is and the user is told.
            If ds2.Tables("LicI").Rows.Count > 0 Then
                ExpDate = ds2.Tables("LicI").Rows(0).Item("ExpiryDate").ToString
                RegDate = ds2.Tables("LicI").Rows(0).Item("RegDate").ToString
                CId = ds2.Tables("LicI").Rows(0).Item("ClientID").ToString
                ProductName = ds2.Tables("LicI").Rows(0).Item("ProductName").ToString
                ProductLicKey = ds2.Tables("LicI").Rows(0).Item("ProductLicenseKey").ToString
                ProductNode = ds2.Tables("LicI").Rows(0).Item("NoofNodes").ToString

                '------------------------------------------------   Updation to local db
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Open()

                sqlstr = ""
                ' Has no WHERE clause, so it rewrites every row of the local table; that table is
                ' expected to hold a single row, because Button1_Click deletes all rows before
                ' inserting one.
                sqlstr = "update licensetable set node=?,licensekey=?,ExpiryDate=?,RegDate=?,ID=?,ProductName=?"
                Dim AdpLic2 As New OleDb.OleDbCommand(sqlstr, con)
                ' OleDb binds the ? placeholders by position, not by name, so these parameters
                ' must be added in exactly the column order of the SQL text.
                AdpLic2.Parameters.AddWithValue("@node", ProductNode)
                AdpLic2.Parameters.AddWithValue("@licensekey", ProductLicKey)
                AdpLic2.Parameters.AddWithValue("@ExpiryDate", ExpDate)
                AdpLic2.Parameters.AddWithValue("@RegDate", RegDate)
                AdpLic2.Parameters.AddWithValue("@ID", CId)
                AdpLic2.Parameters.AddWithValue("@ProductName", ProductName)
                AdpLic2.ExecuteNonQuery()
                con.Close()
                '----------------------check blocked/unblocked license
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Open()
                sqlstr = ""
                ' The inner select finds the highest BlockId for this client, so only the most
                ' recent block or unblock record decides the status.
                sqlstr = "select * from Blockclient  where BlockId=(select max(BlockId) from Blockclient  where Client_Id=@ClientId)"
                Dim dataadp4 As New SqlClient.SqlDataAdapter(sqlstr, Cn)
                dataadp4.SelectCommand.Parameters.AddWithValue("@ClientId", CId)
                Dim ds4 As New DataSet
                dataadp4.Fill(ds4, "LicI2")
                '--
                con.Close()
                '---
                If ds4.Tables("LicI2").Rows.Count > 0 Then
                    BlockStatus = ds4.Tables("LicI2").Rows(0).Item("License_Status").ToString

                End If
                '---------
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Open()

                sqlstr = ""
                ' Stores the server's block status in the local row, so CheckValidKey can still
                ' refuse a blocked copy when the server cannot be reached.
                sqlstr = "update licensetable set Block=? where id=?"
                Dim AdpLic4 As New OleDb.OleDbCommand(sqlstr, con)
                AdpLic4.Parameters.AddWithValue("@Block", If(BlockStatus, ""))
                AdpLic4.Parameters.AddWithValue("@id", CId)
                AdpLic4.ExecuteNonQuery()
                con.Close()
                '------------
                If BlockStatus = "Block" Then
                    MsgBox("Your license Copy is Block Please Contact to Company ")
                    End
                End If


                ' Expiry is checked only after the local row is refreshed and the block check has
                ' passed.
                CheckExpiry()
            Else

                MsgBox("Your license information not found on server")

            End If

        End If
    End Sub
    ''' <summary>
    ''' Reads the first local license row into the shared fields, stops the program if that row is
    ''' marked blocked, and otherwise verifies the stored key; with an empty table nothing happens
    ''' and the form stays open for registration.
    ''' </summary>
    Public Sub CheckValidKey()
        If con.State = ConnectionState.Open Then
            con.Close()
        End If
        con.Open()
        sqlstr = ""
        sqlstr = "select * from LicenseTable"
        Dim dataadp As New OleDb.OleDbDataAdapter(sqlstr, con)
        Dim ds As New DataSet
        dataadp.Fill(ds, "LicII")
        con.Close()
        If ds.Tables("LicII").Rows.Count > 0 Then
            BlockStatus = ds.Tables("LicII").Rows(0).Item("Block").ToString
            clientid = ds.Tables("LicII").Rows(0).Item("ID").ToString
            clientName = ds.Tables("LicII").Rows(0).Item("clientName").ToString
            Node = ds.Tables("LicII").Rows(0).Item("Node").ToString
            productno = ds.Tables("LicII").Rows(0).Item("productno").ToString
            licensekey = ds.Tables("LicII").Rows(0).Item("licensekey").ToString
            '------------
            If BlockStatus = "Block" Then
                MsgBox("Your license Copy is Block Please Contact to Company ")
                End
            End If
            ' LicenseKeycheck relies on the fields set just above together with machineno from
            ' MachineCode.
            LicenseKeycheck()
        End If
    End Sub
    ''' <summary>
    ''' Builds the expected 16-character key from node, client name, product number and machine
    ''' code, shows it in Text5, and joins the four typed groups into WebSTR for Button1_Click to
    ''' compare.
    ''' </summary>
    Public Sub KeyGenerate()
        finalstring = ""
        ' The fields are joined in this order: node, client name, product number, machine code.
        ' LicenseKeycheck must use the same order so that a stored key can be reproduced.
        finalstring = txtNode.Text.ToUpper + txtClientName.Text.ToUpper + txtProductNo.Text.ToUpper + lblmachineCode.Text.ToUpper

        finalstring = finalstring.Replace("!", "")
        finalstring = finalstring.Replace("@", "")
        finalstring = finalstring.Replace("#", "")
        finalstring = finalstring.Replace("$", "")
        finalstring = finalstring.Replace("%", "")
        finalstring = finalstring.Replace("^", "")
        finalstring = finalstring.Replace("&", "")
        finalstring = finalstring.Replace("*", "")
        finalstring = finalstring.Replace("(", "")
        finalstring = finalstring.Replace(")", "")
        finalstring = finalstring.Replace("-", "")
        finalstring = finalstring.Replace("_", "")
        finalstring = finalstring.Replace("=", "")
        finalstring = finalstring.Replace("+", "")
        finalstring = finalstring.Replace(",", "")
        finalstring = finalstring.Replace(".", "")
        finalstring = finalstring.Replace("/", "")
        finalstring = finalstring.Replace("\\", "")
        finalstring = finalstring.Replace(" ", "")
        finalstring = finalstring.Replace("<", "")
        finalstring = finalstring.Replace(">", "")
        ' None of the substitution results (digits and S to Z) is replaced by a later line, so
        ' these letter substitutions give the same result in any order; O and the letters from S
        ' on pass through unchanged.
        finalstring = finalstring.Replace("A", "1")
        finalstring = finalstring.Replace("B", "S")
        finalstring = finalstring.Replace("C", "2")
        finalstring = finalstring.Replace("D", "T")
        finalstring = finalstring.Replace("E", "3")
        finalstring = finalstring.Replace("F", "U")
        finalstring = finalstring.Replace("G", "4")
        finalstring = finalstring.Replace("H", "V")
        finalstring = finalstring.Replace("I", "5")
        finalstring = finalstring.Replace("J", "W")
        finalstring = finalstring.Replace("K", "6")
        finalstring = finalstring.Replace("L", "X")
        finalstring = finalstring.Replace("M", "7")
        finalstring = finalstring.Replace("N", "Y")
        finalstring = finalstring.Replace("P", "8")
        finalstring = finalstring.Replace("Q", "Z")
        finalstring = finalstring.Replace("R", "9")
        strlen = ""
        strlen = finalstring.Length
        ' strlen is a String, so the comparison converts it to a number. Anything shorter than 20
        ' characters gets the fixed 16-character padding appended.
        If strlen < 20 Then
            finalstring = finalstring & "KEVINMARKOSTEFAN"
        End If


        STR = ""
        ' Eight 2-character slices make a 16-character key, alternating between offsets from the
        ' start (0, 5, 10, 15) and from the end (2, 7, 12, 17). For a 20-character string they
        ' take positions 0-1, 18-19, 5-6, 13-14, 10-11, 8-9, 15-16 and 3-4. The text needs at
        ' least 17 characters; if every input strips to nothing, the padded text is only 16
        ' characters and Substring(15, 2) throws.
        STR = STR & finalstring.Substring(0, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 2, 2)
        STR = STR & finalstring.Substring(5, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 7, 2)
        STR = STR & finalstring.Substring(10, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 12, 2)

        STR = STR & finalstring.Substring(15, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 17, 2)
        Text5.Text = STR
        '---------
        WebSTR = ""
        ' Four groups typed by the user, joined and upper-cased so that the comparison with the
        ' all-uppercase STR is not defeated by case.
        WebSTR = (Text1.Text + Text2.Text + Text3.Text + Text4.Text).ToUpper
    End Sub
    ''' <summary>
    ''' Reopens the server connection from scratch; on failure it shows the error and leaves Cn
    ''' closed, which callers detect through Cn.State rather than through an exception.
    ''' </summary>
    Public Sub OpenWebCon()

        Try
            If Cn.State = ConnectionState.Open Then Cn.Close()
            Cn.ConnectionString = "Data Source=" & My.Settings.LicenseServer & ";Initial Catalog=steasylicense;User ID=renbevan;Password =YOUR_PASSWORD"
            Cn.Open()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the key from the stored row and this machine's code, using the same steps as
    ''' KeyGenerate, and compares it with the stored key. On a match it hides this form and shows
    ''' Form2 modally; otherwise it reports that the PC has changed.
    ''' </summary>
    Public Sub LicenseKeycheck()
        finalstring = ""
        ' Uses the same field order as KeyGenerate; the only difference is that the inputs come
        ' from the local table and machineno instead of from the text boxes.
        finalstring = (Node + clientName + productno + machineno).ToUpper
        finalstring = finalstring.Replace("!", "")
        finalstring = finalstring.Replace("@", "")
        finalstring = finalstring.Replace("#", "")
        finalstring = finalstring.Replace("$", "")
        finalstring = finalstring.Replace("%", "")
        finalstring = finalstring.Replace("^", "")
        finalstring = finalstring.Replace("&", "")
        finalstring = finalstring.Replace("*", "")
        finalstring = finalstring.Replace("(", "")
        finalstring = finalstring.Replace(")", "")
        finalstring = finalstring.Replace("-", "")
        finalstring = finalstring.Replace("_", "")
        finalstring = finalstring.Replace("=", "")
        finalstring = finalstring.Replace("+", "")
        finalstring = finalstring.Replace(",", "")
        finalstring = finalstring.Replace(".", "")
        finalstring = finalstring.Replace("/", "")
        finalstring = finalstring.Replace("\\", "")
        finalstring = finalstring.Replace(" ", "")
        finalstring = finalstring.Replace("<", "")
        finalstring = finalstring.Replace(">", "")
        finalstring = finalstring.Replace("A", "1")
        finalstring = finalstring.Replace("B", "S")
        finalstring = finalstring.Replace("C", "2")
        finalstring = finalstring.Replace("D", "T")
        finalstring = finalstring.Replace("E", "3")
        finalstring = finalstring.Replace("F", "U")
        finalstring = finalstring.Replace("G", "4")
        finalstring = finalstring.Replace("H", "V")
        finalstring = finalstring.Replace("I", "5")
        finalstring = finalstring.Replace("J", "W")
        finalstring = finalstring.Replace("K", "6")
        finalstring = finalstring.Replace("L", "X")
        finalstring = finalstring.Replace("M", "7")
        finalstring = finalstring.Replace("N", "Y")
        finalstring = finalstring.Replace("P", "8")
        finalstring = finalstring.Replace("Q", "Z")
        finalstring = finalstring.Replace("R", "9")
        strlen = ""
        strlen = finalstring.Length
        If strlen < 20 Then
            finalstring = finalstring & "KEVINMARKOSTEFAN"
        End If


        STR = ""
        STR = STR & finalstring.Substring(0, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 2, 2)
        STR = STR & finalstring.Substring(5, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 7, 2)
        STR = STR & finalstring.Substring(10, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 12, 2)
        STR = STR & finalstring.Substring(15, 2)
        STR = STR & finalstring.Substring(finalstring.Length - 17, 2)
        Text5.Text = STR
        '--------------------
        WebSTR = ""
        ' The stored key was written by Button1_Click from Text5, so it matches only if node,
        ' client name, product number and machine code are all unchanged.
        WebSTR = licensekey
        '---------------------

        If WebSTR = STR Then
            Me.Hide()
            ' ShowDialog blocks here until Form2 closes.
            Form2.ShowDialog()
        Else
            MsgBox("Pc Change")
        End If

    End Sub

    ''' <summary>
    ''' Derives a machine code of at most 10 characters from the baseboard serial number, with a
    ''' fallback built from the client name, and stores it in both lblmachineCode and machineno.
    ''' </summary>
    Public Sub MachineCode()
        ' Late-bound WMI access through GetObject; the loop keeps the value from the last
        ' Win32_BaseBoard instance returned.
        Dim objWMIService = GetObject("WinMgmts:")
        Dim objItems = objWMIService.InstancesOf("Win32_BaseBoard")
        Dim objItem
        For Each objItem In objItems
            strMotherBoardID = objItem.SerialNumber
        Next
        If strMotherBoardID <> "" Then
            strMotherBoardID = strMotherBoardID
        Else

            For Each objItem In objItems
                strMotherBoardID = objItem.ProcessorID
            Next
            If strMotherBoardID <> "" Then
                strMotherBoardID = strMotherBoardID
            Else

                ' Last fallback: the code comes from the client name text box at the time of the
                ' call, so it no longer depends on the hardware.
                strMotherBoardID = txtClientName.Text + "KEVINMARKOSTEFAN"
            End If
        End If
        finalstring = ""
        ' The client name and the padding are appended after the identifier, so even a short
        ' serial number produces enough characters for the 10-character cut.
        finalstring = strMotherBoardID + txtClientName.Text + "KEVINMARKOSTEFAN"
        finalstring = finalstring.Replace("!", "")
        finalstring = finalstring.Replace("@", "")
        finalstring = finalstring.Replace("#", "")
        finalstring = finalstring.Replace("$", "")
        finalstring = finalstring.Replace("%", "")
        finalstring = finalstring.Replace("^", "")
        finalstring = finalstring.Replace("&", "")
        finalstring = finalstring.Replace("*", "")
        finalstring = finalstring.Replace("(", "")
        finalstring = finalstring.Replace(")", "")
        finalstring = finalstring.Replace("-", "")
        finalstring = finalstring.Replace("_", "")
        finalstring = finalstring.Replace("=", "")
        finalstring = finalstring.Replace("+", "")
        finalstring = finalstring.Replace(",", "")
        finalstring = finalstring.Replace(".", "")
        finalstring = finalstring.Replace("/", "")
        finalstring = finalstring.Replace("\\", "")
        finalstring = finalstring.Replace(" ", "")
        finalstring = finalstring.Replace("<", "")
        finalstring = finalstring.Replace(">", "")
        finalstring = finalstring.Replace("A", "1")
        finalstring = finalstring.Replace("B", "S")
        finalstring = finalstring.Replace("C", "2")
        finalstring = finalstring.Replace("D", "T")
        finalstring = finalstring.Replace("E", "3")
        finalstring = finalstring.Replace("F", "U")
        finalstring = finalstring.Replace("G", "4")
        finalstring = finalstring.Replace("H", "V")
        finalstring = finalstring.Replace("I", "5")
        finalstring = finalstring.Replace("J", "W")
        finalstring = finalstring.Replace("K", "6")
        finalstring = finalstring.Replace("L", "X")
        finalstring = finalstring.Replace("M", "7")
        finalstring = finalstring.Replace("N", "Y")
        finalstring = finalstring.Replace("P", "8")
        finalstring = finalstring.Replace("Q", "Z")
        finalstring = finalstring.Replace("R", "9")
        ' Keeps only the first 10 characters after substitution, so mostly the hardware identifier
        ' decides the code. A later edit to txtClientName does not change it unless this method
        ' runs again.
        If finalstring.Length > 10 Then
            strMotherBoardID = finalstring.Substring(0, 10)
        Else
            strMotherBoardID = finalstring
        End If


        lblmachineCode.Text = strMotherBoardID.ToUpper
        machineno = strMotherBoardID.ToUpper
    End Sub

    ''' <summary>
    ''' Loads only the client id and product number from the first local row, which WebDataCheck
    ''' needs for its server query; with an empty table both stay as they were.
    ''' </summary>
    Public Sub CheckValidKey2()
        If con.State = ConnectionState.Open Then
            con.Close()
        End If
        con.Open()
        sqlstr = ""
        sqlstr = "select * from LicenseTable"
        Dim dataadp As New OleDb.OleDbDataAdapter(sqlstr, con)
        Dim ds As New DataSet
        dataadp.Fill(ds, "LicI")
        con.Close()
        If ds.Tables("LicI").Rows.Count > 0 Then
            clientid = ds.Tables("LicI").Rows(0).Item("ID").ToString
            productno = ds.Tables("LicI").Rows(0).Item("productno").ToString


        End If

    End Sub

    ''' <summary>
    ''' Looks up the server's client id by the product number typed on the form and writes it into
    ''' the local row; Button1_Click calls it after inserting the row, so the new row receives its
    ''' ID.
    ''' </summary>
    Public Sub WebDataCheck2()

        OpenWebCon()
        If Cn.State = ConnectionState.Open Then
            sqlstr = ""
            sqlstr = "select * from LicenseInformation  where ProductNumber=@ProductNumber"
            Dim dataadp2 As New SqlClient.SqlDataAdapter(sqlstr, Cn)
            dataadp2.SelectCommand.Parameters.AddWithValue("@ProductNumber", txtProductNo.Text)
            Dim ds2 As New DataSet
            dataadp2.Fill(ds2, "LicI")
            '--
            con.Close()

            If ds2.Tables("LicI").Rows.Count > 0 Then

                CId = ds2.Tables("LicI").Rows(0).Item("ClientID").ToString


                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
                con.Open()
                '------------------------------------------------   Updation to local db
                Dim AdpLic2 As New OleDb.OleDbCommand("update licensetable set ID=?", con)
                AdpLic2.Parameters.AddWithValue("@ID", CId)
                AdpLic2.ExecuteNonQuery()
                con.Close()

            Else

                MsgBox("Your license information not found on server")

            End If

        End If
    End Sub
    ''' <summary>
    ''' Registration flow: compute the expected key, replace the local row, fetch the client id from
    ''' the server, then accept the typed key if it equals the computed one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        KeyGenerate()
        '--Check Localdb
        con.ConnectionString = My.Settings.con
        'License Validation

        If con.State = ConnectionState.Open Then
            con.Close()
        End If
        con.Open()

        sqlstr = ""
        sqlstr = "select * from LicenseTable"
        Dim dataadp As New OleDb.OleDbDataAdapter(sqlstr, con)
        Dim ds As New DataSet
        dataadp.Fill(ds, "Lic")
        ' Clearing the table first keeps at most one license row, which every read in this class
        ' assumes when it takes Rows(0).
        If ds.Tables("Lic").Rows.Count > 0 Then
            Dim Update_Batch As New OleDb.OleDbCommand("delete from LicenseTable", con)

            Update_Batch.ExecuteNonQuery()
            Update_Batch.Dispose()
        End If
        '----------------------------
        If con.State = ConnectionState.Open Then
            con.Close()
        End If
        con.Open()

        ' Stores the computed key from Text5, not the typed one, and writes the row before the
        ' typed key is compared below.
        Dim Ins As New OleDb.OleDbCommand("insert into LicenseTable (ClientName,Node,MachineCode,ProductNo,LicenseKey) values(?,?,?,?,?)", con)
        Ins.Parameters.AddWithValue("@ClientName", txtClientName.Text)
        Ins.Parameters.AddWithValue("@Node", txtNode.Text)
        Ins.Parameters.AddWithValue("@MachineCode", lblmachineCode.Text)
        Ins.Parameters.AddWithValue("@ProductNo", txtProductNo.Text)
        Ins.Parameters.AddWithValue("@LicenseKey", Text5.Text)

        Ins.ExecuteNonQuery()
        Ins.Dispose()
        con.Close()
        WebDataCheck2()
        '--------------------------
        If WebSTR = STR Then
            Me.Hide()
            Form2.ShowDialog()
        Else
            MsgBox("Invalid License Key")

        End If

    End Sub

    Private Sub txtClientName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtClientName.TextChanged
        ' Covers pasted text; typed characters are already upper-cased by the KeyPress handler.
        ' Assigning the same text again does not raise the event a second time.
        txtClientName.Text = txtClientName.Text.ToUpper

    End Sub

    Private Sub txtProductNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProductNo.TextChanged
        txtProductNo.Text = txtProductNo.Text.ToUpper
    End Sub

    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        ' Each group holds 4 characters, so 4 groups give the 16 characters of a key; filling a
        ' box moves focus on to the next one, and after the last box to Button1.
        If Len(Text1.Text) = 4 Then
            Text2.Focus()
        End If
    End Sub

    Private Sub Text3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text3.TextChanged
        If Len(Text3.Text) = 4 Then
            Text4.Focus()
        End If
    End Sub

    Private Sub Text2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text2.TextChanged
        If Len(Text2.Text) = 4 Then
            Text3.Focus()
        End If
    End Sub

    Private Sub Text4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text4.TextChanged
        If Len(Text4.Text) = 4 Then
            Button1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Splits clipboard text into the four boxes at offsets 0, 4, 8 and 12, each slice as long as
    ''' that box's MaxLength; a clipboard string too short for a slice throws, and the error is
    ''' shown in a message box.
    ''' </summary>
    Private Sub TextPasted()
        Dim text As String = Clipboard.GetText
        Dim firstTextBoxMaxLength As Integer = Text1.MaxLength
        Dim SecondTextBoxMaxLength As Integer = Text2.MaxLength
        Dim ThirdTextBoxMaxLength As Integer = Text3.MaxLength
        Dim FourthTextBoxMaxLength As Integer = Text4.MaxLength

        Try
            Text1.Text = text.Substring(0, firstTextBoxMaxLength)

            Text2.Text = text.Substring(4, SecondTextBoxMaxLength)

            Text3.Text = text.Substring(8, ThirdTextBoxMaxLength)

            Text4.Text = text.Substring(12, FourthTextBoxMaxLength)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "RenbeVan License", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub




    ''' <summary>
    ''' Replaces a lowercase keystroke with its uppercase form at the caret, and sets Handled so the
    ''' original character is not also inserted.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Char.IsLower(e.KeyChar) Then
            Text1.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub Text2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Char.IsLower(e.KeyChar) Then
            Text2.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub
    Private Sub Text3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Char.IsLower(e.KeyChar) Then
            Text3.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub
    Private Sub Text4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If Char.IsLower(e.KeyChar) Then
            Text4.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same uppercase substitution for the client name; together with the TextChanged handler it
    ''' keeps the name uppercase, as KeyGenerate expects.
    ''' </summary>
    Private Sub txtClientName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtClientName.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtClientName.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same uppercase substitution for the product number.
    ''' </summary>
    Private Sub txtProductNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProductNo.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtProductNo.SelectedText = [Char].ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Wired to all four key boxes but has an empty body, so keystrokes in those boxes are not
    ''' changed here.
    ''' </summary>
    Private Sub Text1_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress, Text2.KeyPress, Text4.KeyPress, Text3.KeyPress

    End Sub
End Class
