<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMegaSearch
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.strQ = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboMatch = New System.Windows.Forms.ComboBox()
        Me.SearchField = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.strKeyWord = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Heading = New System.Windows.Forms.TextBox()
        Me.ScheduleID = New System.Windows.Forms.TextBox()
        Me.RateofSalesTax = New System.Windows.Forms.TextBox()
        Me.RateofPurchaseTax = New System.Windows.Forms.TextBox()
        Me.NotificationID = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Paging = New System.Windows.Forms.TextBox()
        Me.cmdEntireView = New System.Windows.Forms.Button()
        Me.cmdExplorer = New System.Windows.Forms.Button()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.cmdQuery = New System.Windows.Forms.Button()
        Me.cmdLeaflets = New System.Windows.Forms.Button()
        Me.cmdInvoice = New System.Windows.Forms.Button()
        Me.cmdFAQs = New System.Windows.Forms.Button()
        Me.cmdActivityCode = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.SearchIN = New System.Windows.Forms.ComboBox()
        Me.YID = New System.Windows.Forms.ComboBox()
        Me.YearID = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblPCType = New System.Windows.Forms.Label()
        Me.lblexpiry = New System.Windows.Forms.Label()
        Me.lblexp1 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblcat = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblClientid = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdAlphaSearch = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cmdKeyWordSearch = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.cmdExportLicense = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lnkFormVI = New System.Windows.Forms.LinkLabel()
        Me.lnkFormIII = New System.Windows.Forms.LinkLabel()
        Me.lnkFormI = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'strQ
        '
        Me.strQ.BackColor = System.Drawing.Color.White
        Me.strQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.strQ.Location = New System.Drawing.Point(111, 94)
        Me.strQ.Name = "strQ"
        Me.strQ.Size = New System.Drawing.Size(183, 21)
        Me.strQ.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(123, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 16)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Search Year"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 131)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Search Type"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Search String"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Search Field"
        '
        'cboMatch
        '
        Me.cboMatch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cboMatch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboMatch.BackColor = System.Drawing.Color.White
        Me.cboMatch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMatch.FormattingEnabled = True
        Me.cboMatch.Items.AddRange(New Object() {"Any Part of Field", "Exact Match"})
        Me.cboMatch.Location = New System.Drawing.Point(110, 128)
        Me.cboMatch.Name = "cboMatch"
        Me.cboMatch.Size = New System.Drawing.Size(183, 23)
        Me.cboMatch.TabIndex = 9
        '
        'SearchField
        '
        Me.SearchField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.SearchField.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.SearchField.BackColor = System.Drawing.Color.White
        Me.SearchField.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchField.FormattingEnabled = True
        Me.SearchField.Location = New System.Drawing.Point(111, 60)
        Me.SearchField.Name = "SearchField"
        Me.SearchField.Size = New System.Drawing.Size(183, 23)
        Me.SearchField.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Search In"
        '
        'strKeyWord
        '
        Me.strKeyWord.Location = New System.Drawing.Point(104, 21)
        Me.strKeyWord.Name = "strKeyWord"
        Me.strKeyWord.Size = New System.Drawing.Size(183, 23)
        Me.strKeyWord.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(10, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Search String"
        '
        'Heading
        '
        Me.Heading.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Heading.Location = New System.Drawing.Point(149, 55)
        Me.Heading.Name = "Heading"
        Me.Heading.Size = New System.Drawing.Size(183, 21)
        Me.Heading.TabIndex = 20
        '
        'ScheduleID
        '
        Me.ScheduleID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ScheduleID.Location = New System.Drawing.Point(149, 84)
        Me.ScheduleID.Name = "ScheduleID"
        Me.ScheduleID.Size = New System.Drawing.Size(183, 21)
        Me.ScheduleID.TabIndex = 22
        Me.ScheduleID.Tag = ""
        '
        'RateofSalesTax
        '
        Me.RateofSalesTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RateofSalesTax.Location = New System.Drawing.Point(149, 113)
        Me.RateofSalesTax.Name = "RateofSalesTax"
        Me.RateofSalesTax.Size = New System.Drawing.Size(183, 21)
        Me.RateofSalesTax.TabIndex = 24
        '
        'RateofPurchaseTax
        '
        Me.RateofPurchaseTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RateofPurchaseTax.Location = New System.Drawing.Point(149, 142)
        Me.RateofPurchaseTax.Name = "RateofPurchaseTax"
        Me.RateofPurchaseTax.Size = New System.Drawing.Size(183, 21)
        Me.RateofPurchaseTax.TabIndex = 26
        '
        'NotificationID
        '
        Me.NotificationID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NotificationID.Location = New System.Drawing.Point(149, 171)
        Me.NotificationID.Name = "NotificationID"
        Me.NotificationID.Size = New System.Drawing.Size(183, 21)
        Me.NotificationID.TabIndex = 28
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(21, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 16)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Search Year"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(21, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 16)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Commodity"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(21, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 16)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Schedule Entry"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(21, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 16)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Sch. Rate"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(21, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 16)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Noti rate"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(21, 174)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(107, 16)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Notification Entry"
        '
        'Option1
        '
        Me.Option1.AutoSize = True
        Me.Option1.Checked = True
        Me.Option1.Location = New System.Drawing.Point(13, 22)
        Me.Option1.Name = "Option1"
        Me.Option1.Size = New System.Drawing.Size(99, 19)
        Me.Option1.TabIndex = 0
        Me.Option1.TabStop = True
        Me.Option1.Text = "Commodity"
        Me.Option1.UseVisualStyleBackColor = True
        '
        'Option2
        '
        Me.Option2.AutoSize = True
        Me.Option2.Location = New System.Drawing.Point(125, 22)
        Me.Option2.Name = "Option2"
        Me.Option2.Size = New System.Drawing.Size(124, 19)
        Me.Option2.TabIndex = 1
        Me.Option2.Text = "Schedule Entry"
        Me.Option2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Option1)
        Me.GroupBox1.Controls.Add(Me.Option2)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(36, 200)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 52)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sort By"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(180, 16)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "Entries Displayed Per Page :"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(9, 43)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(177, 16)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "(Enter '0' for complete listing)"
        '
        'Paging
        '
        Me.Paging.Location = New System.Drawing.Point(192, 17)
        Me.Paging.Name = "Paging"
        Me.Paging.Size = New System.Drawing.Size(92, 23)
        Me.Paging.TabIndex = 32
        '
        'cmdEntireView
        '
        Me.cmdEntireView.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdEntireView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEntireView.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEntireView.Location = New System.Drawing.Point(29, 556)
        Me.cmdEntireView.Name = "cmdEntireView"
        Me.cmdEntireView.Size = New System.Drawing.Size(89, 64)
        Me.cmdEntireView.TabIndex = 38
        Me.cmdEntireView.Text = "Entire View"
        Me.cmdEntireView.UseVisualStyleBackColor = False
        '
        'cmdExplorer
        '
        Me.cmdExplorer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExplorer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExplorer.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExplorer.Location = New System.Drawing.Point(124, 556)
        Me.cmdExplorer.Name = "cmdExplorer"
        Me.cmdExplorer.Size = New System.Drawing.Size(89, 64)
        Me.cmdExplorer.TabIndex = 39
        Me.cmdExplorer.Text = "Explorer"
        Me.cmdExplorer.UseVisualStyleBackColor = False
        '
        'cmdRegister
        '
        Me.cmdRegister.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdRegister.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRegister.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRegister.Location = New System.Drawing.Point(697, 558)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(89, 64)
        Me.cmdRegister.TabIndex = 40
        Me.cmdRegister.Text = "Register Software"
        Me.cmdRegister.UseVisualStyleBackColor = False
        '
        'cmdQuery
        '
        Me.cmdQuery.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdQuery.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdQuery.Location = New System.Drawing.Point(413, 557)
        Me.cmdQuery.Name = "cmdQuery"
        Me.cmdQuery.Size = New System.Drawing.Size(89, 64)
        Me.cmdQuery.TabIndex = 44
        Me.cmdQuery.Text = "Vat Queries"
        Me.cmdQuery.UseVisualStyleBackColor = False
        '
        'cmdLeaflets
        '
        Me.cmdLeaflets.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdLeaflets.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdLeaflets.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLeaflets.Location = New System.Drawing.Point(318, 556)
        Me.cmdLeaflets.Name = "cmdLeaflets"
        Me.cmdLeaflets.Size = New System.Drawing.Size(89, 64)
        Me.cmdLeaflets.TabIndex = 43
        Me.cmdLeaflets.Text = "Vat Leaflets 101 to 111"
        Me.cmdLeaflets.UseVisualStyleBackColor = False
        '
        'cmdInvoice
        '
        Me.cmdInvoice.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdInvoice.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdInvoice.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInvoice.Location = New System.Drawing.Point(508, 557)
        Me.cmdInvoice.Name = "cmdInvoice"
        Me.cmdInvoice.Size = New System.Drawing.Size(89, 64)
        Me.cmdInvoice.TabIndex = 45
        Me.cmdInvoice.Text = "Tax Invoice Formats"
        Me.cmdInvoice.UseVisualStyleBackColor = False
        '
        'cmdFAQs
        '
        Me.cmdFAQs.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdFAQs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFAQs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFAQs.Location = New System.Drawing.Point(219, 556)
        Me.cmdFAQs.Name = "cmdFAQs"
        Me.cmdFAQs.Size = New System.Drawing.Size(89, 64)
        Me.cmdFAQs.TabIndex = 42
        Me.cmdFAQs.Text = "Package Sch. Incentive 2007"
        Me.cmdFAQs.UseVisualStyleBackColor = False
        '
        'cmdActivityCode
        '
        Me.cmdActivityCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdActivityCode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdActivityCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivityCode.Location = New System.Drawing.Point(603, 557)
        Me.cmdActivityCode.Name = "cmdActivityCode"
        Me.cmdActivityCode.Size = New System.Drawing.Size(89, 64)
        Me.cmdActivityCode.TabIndex = 46
        Me.cmdActivityCode.Text = "Activity Code"
        Me.cmdActivityCode.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(296, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(20, 25)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "*"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(296, 95)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(20, 25)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "*"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(293, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(20, 25)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "*"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCompanyName
        '
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.lblCompanyName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyName.Location = New System.Drawing.Point(777, 107)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(31, 13)
        Me.lblCompanyName.TabIndex = 36
        Me.lblCompanyName.Text = "cccc"
        Me.lblCompanyName.Visible = False
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.Location = New System.Drawing.Point(753, 90)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(67, 13)
        Me.lblUserName.TabIndex = 35
        Me.lblUserName.Text = "aaaaaaaaaa"
        Me.lblUserName.Visible = False
        '
        'SearchIN
        '
        Me.SearchIN.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.SearchIN.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.SearchIN.BackColor = System.Drawing.Color.White
        Me.SearchIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchIN.FormattingEnabled = True
        Me.SearchIN.Items.AddRange(New Object() {"Acts", "Circulars", "Internal Circular", "DDQs", "Notifications", "Notification Forms", "Misc Forms", "Rules", "Rule Forms", "Schedule-A", "Schedule-B", "Schedule-C", "Schedule-D", "Schedule-E", "Lists"})
        Me.SearchIN.Location = New System.Drawing.Point(111, 26)
        Me.SearchIN.Name = "SearchIN"
        Me.SearchIN.Size = New System.Drawing.Size(183, 23)
        Me.SearchIN.TabIndex = 1
        '
        'YID
        '
        Me.YID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.YID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.YID.BackColor = System.Drawing.Color.White
        Me.YID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YID.FormattingEnabled = True
        Me.YID.Items.AddRange(New Object() {"2005-2006", "2006-2007"})
        Me.YID.Location = New System.Drawing.Point(110, 162)
        Me.YID.Name = "YID"
        Me.YID.Size = New System.Drawing.Size(94, 23)
        Me.YID.TabIndex = 11
        Me.YID.Visible = False
        '
        'YearID
        '
        Me.YearID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.YearID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YearID.FormattingEnabled = True
        Me.YearID.Items.AddRange(New Object() {"01/04/2005 - 31/03/2006", "01/04/2006 - 31/03/2007", "01/04/2007 - 31/03/2008", "01/04/2008 - 31/03/2009", "01/04/2009 - 31/03/2010"})
        Me.YearID.Location = New System.Drawing.Point(149, 26)
        Me.YearID.Name = "YearID"
        Me.YearID.Size = New System.Drawing.Size(183, 23)
        Me.YearID.TabIndex = 18
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.lblPCType)
        Me.GroupBox2.Controls.Add(Me.lblexpiry)
        Me.GroupBox2.Controls.Add(Me.lblexp1)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.lblcat)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.lblClientid)
        Me.GroupBox2.Controls.Add(Me.lblName)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(474, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(318, 127)
        Me.GroupBox2.TabIndex = 78
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Licensed Information"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(7, 107)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(67, 16)
        Me.Label18.TabIndex = 94
        Me.Label18.Text = "PC Type :"
        '
        'lblPCType
        '
        Me.lblPCType.AutoSize = True
        Me.lblPCType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCType.Location = New System.Drawing.Point(104, 107)
        Me.lblPCType.Name = "lblPCType"
        Me.lblPCType.Size = New System.Drawing.Size(0, 16)
        Me.lblPCType.TabIndex = 93
        '
        'lblexpiry
        '
        Me.lblexpiry.AutoSize = True
        Me.lblexpiry.BackColor = System.Drawing.Color.Transparent
        Me.lblexpiry.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexpiry.Location = New System.Drawing.Point(104, 88)
        Me.lblexpiry.Name = "lblexpiry"
        Me.lblexpiry.Size = New System.Drawing.Size(0, 16)
        Me.lblexpiry.TabIndex = 79
        '
        'lblexp1
        '
        Me.lblexp1.AutoSize = True
        Me.lblexp1.BackColor = System.Drawing.Color.Transparent
        Me.lblexp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexp1.Location = New System.Drawing.Point(7, 88)
        Me.lblexp1.Name = "lblexp1"
        Me.lblexp1.Size = New System.Drawing.Size(77, 16)
        Me.lblexp1.TabIndex = 78
        Me.lblexp1.Text = "Valid up to :"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(7, 71)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(98, 16)
        Me.Label20.TabIndex = 77
        Me.Label20.Text = "Latest Update :"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(7, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(69, 16)
        Me.Label19.TabIndex = 76
        Me.Label19.Text = "Category :"
        '
        'lblcat
        '
        Me.lblcat.AutoSize = True
        Me.lblcat.BackColor = System.Drawing.Color.Transparent
        Me.lblcat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcat.Location = New System.Drawing.Point(104, 54)
        Me.lblcat.Name = "lblcat"
        Me.lblcat.Size = New System.Drawing.Size(0, 16)
        Me.lblcat.TabIndex = 75
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(6, 37)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 16)
        Me.Label23.TabIndex = 74
        Me.Label23.Text = "Client ID :"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(7, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(51, 16)
        Me.Label22.TabIndex = 73
        Me.Label22.Text = "Name :"
        '
        'lblClientid
        '
        Me.lblClientid.AutoSize = True
        Me.lblClientid.BackColor = System.Drawing.Color.Transparent
        Me.lblClientid.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientid.Location = New System.Drawing.Point(104, 37)
        Me.lblClientid.Name = "lblClientid"
        Me.lblClientid.Size = New System.Drawing.Size(0, 16)
        Me.lblClientid.TabIndex = 72
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(104, 20)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(0, 16)
        Me.lblName.TabIndex = 71
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(104, 71)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(65, 16)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "31/3/2018"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.strQ)
        Me.GroupBox3.Controls.Add(Me.cmdSearch)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchIN)
        Me.GroupBox3.Controls.Add(Me.SearchField)
        Me.GroupBox3.Controls.Add(Me.cboMatch)
        Me.GroupBox3.Controls.Add(Me.YID)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(266, 157)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(322, 201)
        Me.GroupBox3.TabIndex = 80
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Specific Search"
        '
        'cmdSearch
        '
        Me.cmdSearch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.Black
        Me.cmdSearch.Image = My.Resources.Resources.news
        Me.cmdSearch.Location = New System.Drawing.Point(110, 157)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(94, 38)
        Me.cmdSearch.TabIndex = 12
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GroupBox4.Controls.Add(Me.cmdAlphaSearch)
        Me.GroupBox4.Controls.Add(Me.GroupBox1)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.YearID)
        Me.GroupBox4.Controls.Add(Me.NotificationID)
        Me.GroupBox4.Controls.Add(Me.RateofPurchaseTax)
        Me.GroupBox4.Controls.Add(Me.RateofSalesTax)
        Me.GroupBox4.Controls.Add(Me.ScheduleID)
        Me.GroupBox4.Controls.Add(Me.Heading)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(601, 157)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(352, 300)
        Me.GroupBox4.TabIndex = 81
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Search In Alphabetical"
        '
        'cmdAlphaSearch
        '
        Me.cmdAlphaSearch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAlphaSearch.ForeColor = System.Drawing.Color.Black
        Me.cmdAlphaSearch.Image = My.Resources.Resources.news
        Me.cmdAlphaSearch.Location = New System.Drawing.Point(149, 257)
        Me.cmdAlphaSearch.Name = "cmdAlphaSearch"
        Me.cmdAlphaSearch.Size = New System.Drawing.Size(94, 37)
        Me.cmdAlphaSearch.TabIndex = 30
        Me.cmdAlphaSearch.Text = "Search"
        Me.cmdAlphaSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAlphaSearch.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.strKeyWord)
        Me.GroupBox5.Controls.Add(Me.cmdKeyWordSearch)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(266, 364)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(324, 94)
        Me.GroupBox5.TabIndex = 82
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Smart Search"
        '
        'cmdKeyWordSearch
        '
        Me.cmdKeyWordSearch.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyWordSearch.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyWordSearch.Image = My.Resources.Resources.news
        Me.cmdKeyWordSearch.Location = New System.Drawing.Point(104, 50)
        Me.cmdKeyWordSearch.Name = "cmdKeyWordSearch"
        Me.cmdKeyWordSearch.Size = New System.Drawing.Size(94, 37)
        Me.cmdKeyWordSearch.TabIndex = 16
        Me.cmdKeyWordSearch.Text = "Search"
        Me.cmdKeyWordSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdKeyWordSearch.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.Paging)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.Black
        Me.GroupBox6.Location = New System.Drawing.Point(266, 471)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(294, 80)
        Me.GroupBox6.TabIndex = 83
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Display Setting"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(796, 558)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 64)
        Me.Button1.TabIndex = 85
        Me.Button1.Text = "&Close"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Location = New System.Drawing.Point(3, 157)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(248, 353)
        Me.Panel1.TabIndex = 84
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.steasylogo
        Me.PictureBox1.Location = New System.Drawing.Point(3, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(295, 100)
        Me.PictureBox1.TabIndex = 89
        Me.PictureBox1.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.PRODUCT
        Me.PictureBox3.Location = New System.Drawing.Point(304, 67)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(137, 70)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 90
        Me.PictureBox3.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources.shree
        Me.PictureBox4.Location = New System.Drawing.Point(254, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(296, 32)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.TabIndex = 91
        Me.PictureBox4.TabStop = False
        '
        'cmdExportLicense
        '
        Me.cmdExportLicense.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.cmdExportLicense.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdExportLicense.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExportLicense.Location = New System.Drawing.Point(796, 557)
        Me.cmdExportLicense.Name = "cmdExportLicense"
        Me.cmdExportLicense.Size = New System.Drawing.Size(89, 64)
        Me.cmdExportLicense.TabIndex = 41
        Me.cmdExportLicense.Text = "Export License"
        Me.cmdExportLicense.UseVisualStyleBackColor = False
        Me.cmdExportLicense.Visible = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.lnkFormVI)
        Me.GroupBox7.Controls.Add(Me.lnkFormIII)
        Me.GroupBox7.Controls.Add(Me.lnkFormI)
        Me.GroupBox7.Font = New System.Drawing.Font("Arial Rounded MT Bold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.Black
        Me.GroupBox7.Location = New System.Drawing.Point(567, 463)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(241, 80)
        Me.GroupBox7.TabIndex = 92
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Arrears In Disputes Act,2016"
        '
        'lnkFormVI
        '
        Me.lnkFormVI.AutoSize = True
        Me.lnkFormVI.Location = New System.Drawing.Point(5, 61)
        Me.lnkFormVI.Name = "lnkFormVI"
        Me.lnkFormVI.Size = New System.Drawing.Size(58, 15)
        Me.lnkFormVI.TabIndex = 2
        Me.lnkFormVI.TabStop = True
        Me.lnkFormVI.Text = "Form-VI"
        '
        'lnkFormIII
        '
        Me.lnkFormIII.AutoSize = True
        Me.lnkFormIII.Location = New System.Drawing.Point(5, 40)
        Me.lnkFormIII.Name = "lnkFormIII"
        Me.lnkFormIII.Size = New System.Drawing.Size(57, 15)
        Me.lnkFormIII.TabIndex = 1
        Me.lnkFormIII.TabStop = True
        Me.lnkFormIII.Text = "Form-III"
        '
        'lnkFormI
        '
        Me.lnkFormI.AutoSize = True
        Me.lnkFormI.Location = New System.Drawing.Point(3, 19)
        Me.lnkFormI.Name = "lnkFormI"
        Me.lnkFormI.Size = New System.Drawing.Size(49, 15)
        Me.lnkFormI.TabIndex = 0
        Me.lnkFormI.TabStop = True
        Me.lnkFormI.Text = "Form-I"
        '
        'frmMegaSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(804, 582)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdActivityCode)
        Me.Controls.Add(Me.cmdFAQs)
        Me.Controls.Add(Me.cmdInvoice)
        Me.Controls.Add(Me.cmdLeaflets)
        Me.Controls.Add(Me.cmdQuery)
        Me.Controls.Add(Me.cmdExportLicense)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.cmdExplorer)
        Me.Controls.Add(Me.cmdEntireView)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.lblCompanyName)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Name = "frmMegaSearch"
        Me.Text = "Mega Search"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RateofPurchaseTax As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Option1 As System.Windows.Forms.RadioButton
    Friend WithEvents Option2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Paging As System.Windows.Forms.TextBox
    Friend WithEvents cmdEntireView As System.Windows.Forms.Button
    Friend WithEvents cmdExplorer As System.Windows.Forms.Button
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents cmdQuery As System.Windows.Forms.Button
    Friend WithEvents cmdLeaflets As System.Windows.Forms.Button
    Friend WithEvents cmdInvoice As System.Windows.Forms.Button
    Friend WithEvents cmdFAQs As System.Windows.Forms.Button
    Friend WithEvents cmdActivityCode As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblCompanyName As System.Windows.Forms.Label
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents YearID As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblPCType As System.Windows.Forms.Label
    Friend WithEvents lblexpiry As System.Windows.Forms.Label
    Friend WithEvents lblexp1 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblcat As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblClientid As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdAlphaSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdKeyWordSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdExportLicense As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkFormVI As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFormIII As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFormI As System.Windows.Forms.LinkLabel
End Class
