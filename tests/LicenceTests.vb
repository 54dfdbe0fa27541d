''' <summary>The start and the licence side: registration, activation, renewal, the login count and the licence key.</summary>
Public Class LicenceTests

    ''' <summary>Runs the action while a timer closes the given form once it shows (it may be modal), and answers message boxes with OK.</summary>
    Private Function Shows(ByVal f As Form, ByVal action As Action, Optional ByVal texts As List(Of String) = Nothing) As Boolean
        ' The form counts as seen when a timer tick finds it visible and closes it, or when one of
        ' the texts Answering returns equals the form's type name.
        Dim seen As Boolean
        ' A Windows Forms timer ticks through the message loop, which keeps running while a form
        ' is shown modally, so the tick can close f while the action still waits in ShowDialog and
        ' let the action return.
        Dim t As New Timer() With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               If f.Visible Then
                                   seen = True
                                   f.Close()
                               End If
                           End Sub
        t.Start()
        Try
            Dim said = Answering(DialogResult.OK, action)
            seen = seen OrElse said.Contains(f.GetType().Name)
            If texts IsNot Nothing Then texts.AddRange(said)
        Finally
            ' Stopped in the Finally so that a failing action does not leave a timer closing the
            ' same form during later tests.
            t.Stop()
        End Try
        Return seen
    End Function

    ''' <summary>Registers through the registration form, as a user does; activation opens and is closed.</summary>
    Private Function Register(ByVal licences As String, Optional ByVal texts As List(Of String) = Nothing) As Boolean
        ' The Using disposes the registration form once the save has run; the result is True only
        ' if activation was seen, and texts, when given, receives every message box text.
        Using reg As New frmRegistration()
            reg.Show()
            reg.username.Text = "Test Firm"
            reg.No_of_Licenses.Text = licences
            Return Shows(My.MyProject.Forms.frmProductActivation, Sub() reg.btnSave.PerformClick(), texts)
        End Using
    End Function

    ''' <summary>Runs the start (a new frmReg, as My.MyApplication makes it) and returns the message boxes it showed.</summary>
    Private Function Start() As List(Of String)
        ' Show and Pump both run inside the action, so message boxes raised while the new form's
        ' messages are processed are among those returned.
        Return Answering(DialogResult.OK, Sub()
                                              Dim s As New frmReg()
                                              s.Show()
                                              Pump()
                                          End Sub)
    End Function

    <Fact>
    Public Sub StartOpensRegistrationOnAnEmptyDatabase()
        FreshDatabase()
        Start()
        ' On a fresh database the start leaves the default registration form open; it is closed
        ' here so the next test starts without it.
        Assert.True(My.MyProject.Forms.frmRegistration.Visible)
        My.MyProject.Forms.frmRegistration.Close()
    End Sub

    <Fact>
    Public Sub RegisteringStoresTheRecordAndOpensActivation()
        FreshDatabase()
        Dim texts As New List(Of String)
        Assert.True(Register("2", texts))
        Assert.Contains(texts, Function(t) t.Contains("Registration Record Save successfully.."))
        Assert.Equal("Test Firm", Query("select License_Name from Registration").Rows(0)(0))
        Dim user As DataTable = Query("select Lock_Status, End_Date from User_Details")
        Assert.Equal(1, user.Rows.Count)
        ' The end date must lie more than a year ahead, which the 13-month term checked in
        ' JetTests satisfies.
        Assert.True(CDate(user.Rows(0)("End_Date").ToString) > Date.Today.AddYears(1))
    End Sub

    ''' <summary>
    ''' Save opens activation modally; a timer answers the saved message and presses Back there. The
    ''' activation form is a new one, as at a first start (one that ended a dialog before keeps its
    ''' DialogResult, and under Mono that alone lets the forms its dialog disabled come back).
    ''' </summary>
    <Fact>
    Public Sub BackFromActivationLeavesRegistrationVisibleAndEnabled()
        FreshDatabase()
        ' Assigning Nothing to the default instance makes the next read of it build a new form,
        ' which the line after next fetches.
        My.MyProject.Forms.frmProductActivation = Nothing
        Dim reg As frmRegistration = My.MyProject.Forms.frmRegistration
        Dim act As frmProductActivation = My.MyProject.Forms.frmProductActivation
        reg.Show()
        reg.username.Text = "Test Firm"
        reg.No_of_Licenses.Text = "2"
        ' Every tick answers each modal message box with OK, which ends its ShowDialog, and
        ' presses Back once activation shows, so the modal chain started by Save unwinds and
        ' PerformClick returns. The boxes are copied with ToList first because ending one changes
        ' Application.OpenForms while it is being walked.
        Dim t As New Timer() With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.GetType().Name.Contains("MessageBox")).ToList()
                                   box.DialogResult = DialogResult.OK
                               Next
                               If act.Visible Then act.btnBack.PerformClick()
                           End Sub
        t.Start()
        Try
            reg.btnSave.PerformClick()
            ' Pump processes the messages left by the closed dialogs before the forms' state is
            ' read.
            Pump()
            Assert.False(act.Visible)
            Assert.True(reg.Visible)
            Assert.True(reg.Enabled)
        Finally
            t.Stop()
            reg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StartOpensActivationWhenRegisteredAndAWrongCodeIsRefused()
        FreshDatabase()
        Register("2")
        ' Register leaves a registration without any Product_No row; with that, the start is
        ' expected to show the activation form with an installation number filled in.
        Dim act As frmProductActivation = My.MyProject.Forms.frmProductActivation
        Start()
        Assert.True(act.Visible)
        Assert.NotEqual("", act.lblInstallNo.Text)
        ' Made-up serial and activation codes; their refusal must leave Product_No empty.
        act.txtSerialNo1.Text = "ABCDEFGH"
        act.txtSerialNo2.Text = "ABCDEFG"
        For Each box As TextBox In {act.txtAct1, act.txtAct2, act.txtAct3, act.txtAct4}
            box.Text = "AB12"
        Next
        Dim texts = Answering(DialogResult.OK, Sub() act.btnOK.PerformClick())
        act.Close()
        Assert.Contains("Invalid Product Activation No....", String.Join("|", texts))
        Assert.Equal(0, Query("select * from Product_No").Rows.Count)
    End Sub

    <Fact>
    Public Sub ExpiredLicenceOpensRenewalAndAWrongRenewalCodeIsRefused()
        FreshDatabase()
        Register("2")
        ' A Product_No row plus an End_Date long past makes the start take the renewal path
        ' instead of activation or the main window.
        Execute("insert into Product_No (Product_Sr_No, Product_Activation_No) values ('TEST', 'TEST')")
        Execute("update User_Details set End_Date = '2001-01-01'")
        Dim ren As frmRenewal = My.MyProject.Forms.frmRenewal
        Start()
        Assert.True(ren.Visible)
        ren.txtAct1.Text = "AB1" : ren.txtAct2.Text = "CD2" : ren.txtAct3.Text = "EF3"
        Dim texts = Answering(DialogResult.OK, Sub() ren.btnOK.PerformClick())
        ren.Close()
        Assert.Contains("Renewal of License not Done...", String.Join("|", texts))
        ' The year still read back shows that the refused code left the end date as set above.
        Assert.Equal(2001, CDate(Query("select End_Date from User_Details").Rows(0)(0).ToString).Year)
    End Sub

    ''' <summary>The fall at Exit belongs to the main window's tests (its handlers end the process).</summary>
    <Fact>
    Public Sub StartCountsTheLoginAndRefusesOnceEveryLicenceIsInUse()
        FreshDatabase()
        ' With one licence, the first start logs in and raises Login_User to 1. The window is then
        ' hidden, so its staying hidden after the second start shows that start was refused, and
        ' the count must still be 1.
        Register("1")
        Execute("insert into Product_No (Product_Sr_No, Product_Activation_No) values ('TEST', 'TEST')")
        Start()
        Dim main As frmMainMDI = My.MyProject.Forms.frmMainMDI
        Try
            Assert.True(main.Visible)
            Assert.Equal("1", Query("select Login_User from User_Details").Rows(0)(0).ToString)
            main.Hide()
            Dim texts = Start()
            Assert.False(main.Visible)
            Assert.Contains("All licences of this copy are in use.", String.Join("|", texts))
            Assert.Equal("1", Query("select Login_User from User_Details").Rows(0)(0).ToString)
        Finally
            main.Hide()
        End Try
    End Sub

    ''' <summary>"Register Software" (frmMegaSearch.cmdRegister) shows it; here it is shown as that handler does.</summary>
    <Fact>
    Public Sub LicenceKeyFormFindsTheServerRefusedAndRefusesAWrongKey()
        FreshDatabase()
        Dim main As frmMainMDI = OpenMain()
        ' The default License form is fetched first, so the checks below read the instance the
        ' button's handler shows.
        Dim lic As License = My.MyProject.Forms.License
        Try
            Dim texts = Answering(DialogResult.OK, Sub() My.MyProject.Forms.frmMegaSearch.cmdRegister.PerformClick())
            Assert.True(lic.Visible)
            ' Opening the form already raises at least one message box.
            Assert.NotEmpty(texts)
            Assert.NotEqual("", lic.lblmachineCode.Text)
            lic.txtClientName.Text = "TEST FIRM" : lic.txtNode.Text = "1" : lic.txtProductNo.Text = "P100"
            lic.Text1.Text = "AAAA" : lic.Text2.Text = "BBBB" : lic.Text3.Text = "CCCC" : lic.Text4.Text = "DDDD"
            texts = Answering(DialogResult.OK, Sub() lic.Button1.PerformClick())
            Assert.Equal("Invalid License Key", texts.Last())
        Finally
            lic.Hide()
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub SoftwareDetailsShowsTheRegisteredName()
        FreshDatabase()
        Register("2")
        Dim main As frmMainMDI = OpenMain()
        Dim details As Form2 = My.MyProject.Forms.Form2
        Try
            ' Shows returns True only if Form2 became visible after the menu click or was named in
            ' a box; its label is read after the timer has closed it.
            Assert.True(Shows(details, Sub() main.SoftwareDetailsToolStripMenuItem.PerformClick()))
            Assert.Equal("Test Firm", details.lblLicenseName.Text)
        Finally
            main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub ImportLicenseRestoresNothingFromABackupWithoutActivation()
        FreshDatabase()
        Query("select * from Registration")
        Dim backup As String = Path.Combine(Folder, "Backup")
        Directory.CreateDirectory(backup)
        ' The backup copy is taken before Register runs, so it holds a database with no
        ' registration and no activation; the restore must refuse it with a single box and leave
        ' the registration made afterwards in place.
        File.Copy(Path.Combine(Folder, "mVAt.mdb"), Path.Combine(backup, "mVAt.mdb"), True)
        Register("2")
        Using f As New frmBackup()
            f.Show()
            Dim texts = Answering(DialogResult.OK, Sub() f.btnRestore.PerformClick())
            Assert.Equal("The backup holds no activated license.", texts.Single())
        End Using
        Assert.Equal("Test Firm", Query("select License_Name from Registration").Rows(0)(0))
        ' The backup folder is deleted so that no later test finds it.
        Directory.Delete(backup, True)
    End Sub

End Class
