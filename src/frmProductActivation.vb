' Activates the product on one machine by checking an activation number against a value derived
' from the Registration table, the typed serial parts and a machine-based installation number. On
' load the form shows the registered name, the login and today's date. It also computes the
' installation number from the motherboard serial, else the processor ID, else the registered
' name, and writes it into lblInstallNo. The OK handler recomputes the expected code from the same
' inputs and, on a match, replaces the Product_No record, writes two registry values and restarts
' the application. Text boxes move focus forward by themselves and upper-case typed letters so
' input matches the upper-cased codes.
Imports System.Data.OleDb

Public Class frmProductActivation
    ''' <summary>
    ''' The load and OK handlers share this connection; each use sets the connection string, closes
    ''' it if open, opens it and closes it again after the query.
    ''' </summary>
    Dim con As New OleDbConnection

    Private Sub frmProductActivation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            con.ConnectionString = My.Settings.con
            If con.State = ConnectionState.Open Then con.Close()
            con.Open()
            Dim ad As New OleDbDataAdapter("select License_Name,Login_ID from Registration", con)
            Dim ds As New DataSet
            ad.Fill(ds, "reg")
            con.Close()
            ' Only the first Registration row is read; with no rows the labels keep their designer
            ' text.
            If ds.Tables("reg").Rows.Count > 0 Then
                lblName.Text = ds.Tables("reg").Rows(0).Item("License_Name")
                Label2.Text = ds.Tables("reg").Rows(0).Item("Login_ID")

            End If
            ' The date is formatted day-month-year, and this label text is what gets stored as the
            ' installation date on activation.
            lblDate.Text = Format(Date.Today, "dd-MM-yyyy")
            ' Get_Installation_No fills lblInstallNo, and the OK handler reads the installation
            ' number from that label, so it must run before OK is pressed.
            Dim r As String = Get_Installation_No()
        Catch ex As Exception
            MessageBox.Show("Product Activation Load 112:" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in order and each exits this method at the first failure, so one message is shown
    ''' per call; the serial parts must be exactly 8 and 7 characters and each activation box
    ''' exactly 4.
    ''' </summary>
    Public Sub ValidateBlankFields()
        Try
            If txtSerialNo1.Text = "" Then
                MsgBox("Please Enter Valid Product Serial No")
                txtSerialNo1.Focus()
                Exit Sub
            End If
            If txtSerialNo2.Text = "" Then
                MsgBox("Please Enter Valid Product Serial No")
                txtSerialNo2.Focus()
                Exit Sub
            End If
            If Len(txtSerialNo1.Text) <> 8 Then
                MsgBox("InValid Product Serial No")
                txtSerialNo1.Focus()
                Exit Sub
            End If
            If Len(txtSerialNo2.Text) <> 7 Then
                MsgBox("InValid Product Serial No")
                txtSerialNo2.Focus()
                Exit Sub
            End If
            If txtAct1.Text = "" Or txtAct2.Text = "" Or txtAct3.Text = "" Or txtAct4.Text = "" Then
                MsgBox("Please Enter Valid Product Activation No")
                Exit Sub
            End If
            If Len(txtAct1.Text) <> 4 Or Len(txtAct2.Text) <> 4 Or Len(txtAct3.Text) <> 4 Or Len(txtAct4.Text) <> 4 Then
                MsgBox("Please Enter Valid Product Activation No")
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Validate Blank Fields 113:" & ex.Message)
        End Try
        
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Name As String
        Dim No_Of_Lic As String
        Dim Sr_No As String
        Dim Ins_No As String
        Dim LY_ID As String
        Dim LY_Name As String
        Dim Act1 As String
        Dim Act2 As String
        Dim Act3 As String
        Dim Act4 As String
        Dim ActStr As String

        Try
            ValidateBlankFields()
            con.ConnectionString = My.Settings.con
            If con.State = ConnectionState.Open Then con.Close()
            con.Open()
            Dim pobj As New OleDbDataAdapter("select License_Name,No_of_Licenses from Registration", con)
            Dim ds As New DataSet
            pobj.Fill(ds, "reg")
            con.Close()

            ' With no Registration rows, Name and No_Of_Lic stay Nothing; VB's & treats Nothing as
            ' an empty string, so the derivation then uses only the typed and installation values.
            If ds.Tables("reg").Rows.Count > 0 Then
                Name = ds.Tables("reg").Rows(0).Item("License_Name")
                No_Of_Lic = ds.Tables("reg").Rows(0).Item("No_of_Licenses")
            End If
            Sr_No = txtSerialNo1.Text
            LY_ID = txtSerialNo2.Text
            Ins_No = lblInstallNo.Text
            Act1 = txtAct1.Text
            Act2 = txtAct2.Text
            Act3 = txtAct3.Text
            Act4 = txtAct4.Text

            ' The two serial parts joined, for example 8 plus 7 characters giving 15, form the
            ' product serial that is stored later.
            LY_Name = Sr_No & LY_ID
            Name = Name & LY_Name
            No_Of_Lic = No_Of_Lic & Ins_No
            ' Two inputs, license name plus serial and license count plus installation number, are
            ' each encrypted with the same key; the results are concatenated with the count part
            ' first and encrypted again.
            Dim Pen1 As String = Encrypt_Decrypt.Encrypt(Name.Trim, "VAT")
            Dim Pen3 As String = Encrypt_Decrypt.Encrypt(No_Of_Lic.Trim, "VAT")
            Pen1 = Pen3 & Pen1
            Pen1 = Encrypt_Decrypt.Encrypt(Pen1.Trim, "VAT")
            ' Removing these characters and upper-casing gives a code the user can type, matching
            ' the upper-casing done by the KeyPress handlers.
            Pen1 = Pen1.Replace("+", "")
            Pen1 = Pen1.Replace("/", "")
            ' VB string literals have no escapes, so this removes a pair of backslashes rather
            ' than a single one.
            Pen1 = Pen1.Replace("\\", "")
            Pen1 = Pen1.Replace("=", "")
            Pen1 = Pen1.ToUpper
            Pen3 = ""
            ' The expected code is four 4-character slices: the start, 20 from the end, 40 from
            ' the end and the last four. With a 64-character Pen1 they start at 0, 44, 24 and 60.
            ' Fewer than 40 characters makes Substring throw, which the catch below reports.
            Pen3 = Pen3 + Pen1.Substring(0, 4)
            Pen3 = Pen3 + Pen1.Substring((Pen1.Length - 20), 4)
            Pen3 = Pen3 + Pen1.Substring((Pen1.Length - 40), 4)
            Pen3 = Pen3 + Pen1.Substring((Pen1.Length - 4), 4)
            ActStr = Act1 & Act2 & Act3 & Act4
            ' The comparison is case-sensitive, and both sides are upper-case by construction.
            If Not (Pen3 = ActStr) Then
                MsgBox("Invalid Product Activation No....")
                Exit Sub
            End If

            con.ConnectionString = My.Settings.con
            If con.State = ConnectionState.Open Then con.Close()
            con.Open()
            ' Product_No keeps a single activation record, so any existing rows are deleted before
            ' the new one is inserted.
            Dim pob As New OleDbDataAdapter("select * from Product_No", con)
            Dim ds1 As New DataSet
            pob.Fill(ds1, "pr")
            con.Close()
            If ds1.Tables("pr").Rows.Count > 0 Then
                If con.State = ConnectionState.Open Then con.Close()
                con.Open()
                Dim command_del As New OleDbCommand("delete * from Product_No", con)
                command_del.ExecuteNonQuery()
                command_del.Dispose()
                con.Close()
            End If

            If con.State = ConnectionState.Open Then con.Close()
            con.Open()
            ' OleDb binds ? placeholders by position, so the parameter names are ignored and only
            ' the order of the AddWithValue calls matters.
            Dim command3insert As New OleDbCommand("insert into Product_No(Product_Sr_No,Product_Installation_No,Product_Activation_No,Product_Installation_Date) values(?,?,?,?)", con)
            command3insert.Parameters.AddWithValue("@Product_Sr_No", LY_Name)
            command3insert.Parameters.AddWithValue("@Product_Installation_No", lblInstallNo.Text)
            command3insert.Parameters.AddWithValue("@Product_Activation_No", ActStr)
            command3insert.Parameters.AddWithValue("@Product_Installation_Date", lblDate.Text)
            command3insert.ExecuteNonQuery()
            command3insert.Dispose()
            con.Close()
            MessageBox.Show("License Registration Completed Successfully...", "Activation Message", MessageBoxButtons.OK)
            ' Writing under HKEY_LOCAL_MACHINE needs write access to that hive; if it is denied,
            ' the catch below runs after the Product_No row is already saved.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Products\TrialSetup", "TestSetup", "NO")
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Products\TrialSetup", "LicenseSetup", "License")
            ' The form closes and the application starts again with the new registry and
            ' Product_No values in place.
            Me.Close()
            Application.Restart()
            If con.State = ConnectionState.Open Then con.Close()
            con.Open()
            Dim command_upd As New OleDbCommand("update registration set License=LicenseYES", con)
            command_upd.ExecuteNonQuery()
            con.Close()
            End
        Catch ex As Exception
            MessageBox.Show("Product Activation Ok Click 113:" & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Builds a machine-specific installation number of at most 10 characters, shows it in
    ''' lblInstallNo and returns it. After an exception it returns Nothing.
    ''' </summary>
    Function Get_Installation_No() As String
        Try
            Dim cn As New OleDbConnection
            Dim Name As String
            Dim SerialNumber As String
            cn.ConnectionString = My.Settings.con
            If cn.State = ConnectionState.Open Then cn.Close()
            cn.Open()
            Dim cmd As New OleDbCommand("select License_Name from Registration", cn)
            Dim rscd As OleDbDataReader = cmd.ExecuteReader
            ' The query selects one column, so FieldCount is 1 and the name comes from the data;
            ' when there are several rows, the loop keeps the last row's name.
            Dim count As Integer = rscd.FieldCount
            While rscd.Read = True
                If count = 1 Then
                    Name = rscd.Item("License_Name").ToString
                Else
                    Name = "MEERA"
                End If
            End While
            rscd.Close()
            ' Fallback order is motherboard serial, then processor ID, then the name with "VAT"
            ' appended, each encrypted with the same key before cleanup.
            SerialNumber = SystemSerialNumber()
            ' A helper that failed returns Nothing, and in VB Nothing <> "" is False, so a failed
            ' lookup also falls through to the next source.
            If SerialNumber <> "" Then
                SerialNumber = SerialNumber + Name
                SerialNumber = Encrypt_Decrypt.Encrypt(SerialNumber.Trim, "VAT")
            Else
                SerialNumber = CpuId()
                If SerialNumber <> "" Then
                    SerialNumber = SerialNumber + Name
                    SerialNumber = Encrypt_Decrypt.Encrypt(SerialNumber.Trim, "VAT")
                Else
                    SerialNumber = Name & "VAT"
                    SerialNumber = Encrypt_Decrypt.Encrypt(SerialNumber.Trim, "VAT")
                End If
            End If
            SerialNumber = SerialNumber.Replace("+", "")
            SerialNumber = SerialNumber.Replace("/", "")
            SerialNumber = SerialNumber.Replace("\\", "")
            SerialNumber = SerialNumber.Replace("=", "")
            SerialNumber = SerialNumber.ToUpper
            ' For example, a 30-character cleaned string keeps its first 10 characters, while a
            ' 7-character one is kept whole.
            If Len(SerialNumber) > 10 Then
                SerialNumber = SerialNumber.Substring(0, 10)
            End If
            lblInstallNo.Text = SerialNumber
            Return SerialNumber
        Catch ex As Exception
            MessageBox.Show("Get Installation No 114:" & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Queries WMI for every Win32_BaseBoard instance and joins their SerialNumber values, each
    ''' preceded by ", ".
    ''' </summary>
    Private Function SystemSerialNumber() As String
        Try
            Dim objWMIService As Object
            Dim objItems As Object
            Dim objItem As Object
            Dim strSerialNumber As String
            objWMIService = GetObject("WinMgmts:")
            strSerialNumber = ""
            objItems = objWMIService.InstancesOf("Win32_BaseBoard")
            For Each objItem In objItems
                strSerialNumber = strSerialNumber & (", " & objItem.SerialNumber)
            Next
            If strSerialNumber.Length > 0 Then
                ' Dropping the first two characters removes the leading separator, so ", ABC, DEF"
                ' becomes "ABC, DEF". With no instances the result is empty.
                strSerialNumber = strSerialNumber.Substring(2)
            Else
                strSerialNumber = ""
            End If
            Return strSerialNumber
        Catch ex As Exception
            MessageBox.Show("System Serial Number 115:" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Follows the same pattern for the ProcessorId of each Win32_Processor in the local root\cimv2
    ''' namespace, "." being the local computer.
    ''' </summary>
    Private Function CpuId() As String
        Try
            Dim computer As String = "."
            Dim wmi As Object = GetObject("winmgmts:" & "{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2")
            Dim processors As Object = wmi.ExecQuery("Select * from Win32_Processor")
            Dim cpuInfo As String = ""
            Dim cpu As Object
            For Each cpu In processors
                cpuInfo = cpuInfo & ", " & cpu.ProcessorId
            Next
            If cpuInfo.Length > 0 Then
                cpuInfo = cpuInfo.Substring(2)
            Else
                cpuInfo = ""
            End If
            Return cpuInfo
        Catch ex As Exception
            MessageBox.Show("Product Activation CPU ID 116:" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' The TextChanged handlers chain focus once a box reaches its fixed length: serial 8, then
    ''' serial 7, then the four activation boxes of 4 each, then OK.
    ''' </summary>
    Private Sub txtAct1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct1.TextChanged

        If Len(txtAct1.Text) = 4 Then
            txtAct2.Focus()
        End If
    End Sub

    Private Sub txtAct2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct2.TextChanged

        If Len(txtAct2.Text) = 4 Then
            txtAct3.Focus()
        End If
    End Sub

    Private Sub txtAct3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct3.TextChanged

        If Len(txtAct3.Text) = 4 Then
            txtAct4.Focus()
        End If
    End Sub

    Private Sub txtAct4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAct4.TextChanged
        If Len(txtAct4.Text) = 4 Then
            btnOK.Focus()
        End If
    End Sub

    Private Sub txtSerialNo1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNo1.TextChanged
        If Len(txtSerialNo1.Text) = 8 Then
            txtSerialNo2.Focus()
        End If
    End Sub

    Private Sub txtSerialNo2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerialNo2.TextChanged
        If Len(txtSerialNo2.Text) = 7 Then
            txtAct1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns to the registration form and closes this one.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        frmRegistration.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The KeyPress handlers insert the upper-case form of a typed lowercase letter at the caret
    ''' through SelectedText. Marking the key handled stops the lowercase character from also being
    ''' inserted.
    ''' </summary>
    Private Sub txtAct1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct1.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtAct1.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub txtAct2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct2.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtAct2.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub txtAct3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct3.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtAct3.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub txtAct4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAct4.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtAct4.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSerialNo2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerialNo2.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtSerialNo2.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub txtSerialNo1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerialNo1.KeyPress
        If Char.IsLower(e.KeyChar) Then
            txtSerialNo1.SelectedText = Char.ToUpper(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the installation number to the clipboard; passing True keeps the data there after the
    ''' application exits.
    ''' </summary>
    Private Sub CopyProductNoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyProductNoToolStripMenuItem.Click
        Try
            Clipboard.SetDataObject(lblInstallNo.Text, True)
        Catch ex As Exception
            MessageBox.Show("Copy Product No 117:" & ex.Message)
        End Try
        

    End Sub
End Class
