Partial Class frmMainMDI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainMDI))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.MvatSchedule = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MvatScheduleA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MvatScheduleB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MvatScheduleC = New System.Windows.Forms.ToolStripMenuItem()
        Me.MvatScheduleD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MvatScheduleE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActsSectionWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActsAlphabetical = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulesSectionWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulesAlphabetical = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationAllDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationActWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationRuleWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationCircularWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationScheduleWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationListWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationDDQWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationFormWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularAllDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularActWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularRuleWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularNotificationWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularScheduleWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularListWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularDDQWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircularFormWise = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuIntCirculars = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsAllDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsAcknowledgement = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsMenuItemAgent = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsAppeal = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsApplications = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsAssessmentOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsCancellationOfRegistration = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsDeclarations = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsIntimation = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsLetterOfAuthority = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsLuxuryTax = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsMiscellaneous = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsNotice = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsRegistration = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsReturns = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsReturnComposition = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsStayOrder = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsTaxClearance = New System.Windows.Forms.ToolStripMenuItem()
        Me.RuleFormsTDS = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationForms = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsAllDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsApplications = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsCSTForms = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsLuxuryTax = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsPTForms = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiscFormsOtherMISCForm = New System.Windows.Forms.ToolStripMenuItem()
        Me.Lists = New System.Windows.Forms.ToolStripMenuItem()
        Me.DDQs = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlphabeticalIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitiesUserInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitiesEntireView = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitiesViewExplorer = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutUs = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.toolshedule = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolacts = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolrules = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolNotification = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolCircular = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolIntCirculars = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolRulesForms = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolNotiForms = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.toolMiscForms = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolLists = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolDDQs = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolAlphaindex = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SoftwareDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.statusText = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MinimiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatesToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.WwwsteasycomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WwwsteasylicenseinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MvatSchedule, Me.UtilitiesToolStripMenuItem, Me.WindowsToolStripMenuItem, Me.HelpToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsToolStripMenuItem
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MenuStrip.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        Me.MenuStrip.Visible = False
        '
        'MvatSchedule
        '
        Me.MvatSchedule.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ScheduleToolStripMenuItem, Me.ActsToolStripMenuItem, Me.RulesToolStripMenuItem, Me.NotificationToolStripMenuItem, Me.CircularsToolStripMenuItem, Me.menuIntCirculars, Me.RuleFormsToolStripMenuItem, Me.NotificationForms, Me.MiscFormsToolStripMenuItem, Me.Lists, Me.DDQs, Me.AlphabeticalIndex})
        Me.MvatSchedule.Name = "MvatSchedule"
        Me.MvatSchedule.Size = New System.Drawing.Size(57, 20)
        Me.MvatSchedule.Text = "&M-VAT"
        '
        'ScheduleToolStripMenuItem
        '
        Me.ScheduleToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ScheduleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MvatScheduleA, Me.MvatScheduleB, Me.MvatScheduleC, Me.MvatScheduleD, Me.MvatScheduleE})
        Me.ScheduleToolStripMenuItem.Name = "ScheduleToolStripMenuItem"
        Me.ScheduleToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ScheduleToolStripMenuItem.Text = "&Schedule"
        '
        'MvatScheduleA
        '
        Me.MvatScheduleA.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MvatScheduleA.Name = "MvatScheduleA"
        Me.MvatScheduleA.Size = New System.Drawing.Size(133, 22)
        Me.MvatScheduleA.Text = "Schedule &A"
        '
        'MvatScheduleB
        '
        Me.MvatScheduleB.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MvatScheduleB.Name = "MvatScheduleB"
        Me.MvatScheduleB.Size = New System.Drawing.Size(133, 22)
        Me.MvatScheduleB.Text = "Schedule &B"
        '
        'MvatScheduleC
        '
        Me.MvatScheduleC.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MvatScheduleC.Name = "MvatScheduleC"
        Me.MvatScheduleC.Size = New System.Drawing.Size(133, 22)
        Me.MvatScheduleC.Text = "Schedule &C"
        '
        'MvatScheduleD
        '
        Me.MvatScheduleD.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MvatScheduleD.Name = "MvatScheduleD"
        Me.MvatScheduleD.Size = New System.Drawing.Size(133, 22)
        Me.MvatScheduleD.Text = "Schedule &D"
        '
        'MvatScheduleE
        '
        Me.MvatScheduleE.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MvatScheduleE.Name = "MvatScheduleE"
        Me.MvatScheduleE.Size = New System.Drawing.Size(133, 22)
        Me.MvatScheduleE.Text = "Schedule &E"
        '
        'ActsToolStripMenuItem
        '
        Me.ActsToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ActsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ActsSectionWise, Me.ActsAlphabetical})
        Me.ActsToolStripMenuItem.Name = "ActsToolStripMenuItem"
        Me.ActsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ActsToolStripMenuItem.Text = "&Acts"
        '
        'ActsSectionWise
        '
        Me.ActsSectionWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ActsSectionWise.Name = "ActsSectionWise"
        Me.ActsSectionWise.Size = New System.Drawing.Size(141, 22)
        Me.ActsSectionWise.Text = "&Section Wise"
        '
        'ActsAlphabetical
        '
        Me.ActsAlphabetical.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ActsAlphabetical.Name = "ActsAlphabetical"
        Me.ActsAlphabetical.Size = New System.Drawing.Size(141, 22)
        Me.ActsAlphabetical.Text = "&Alphabetical"
        '
        'RulesToolStripMenuItem
        '
        Me.RulesToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RulesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RulesSectionWise, Me.RulesAlphabetical})
        Me.RulesToolStripMenuItem.Name = "RulesToolStripMenuItem"
        Me.RulesToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.RulesToolStripMenuItem.Text = "&Rules"
        '
        'RulesSectionWise
        '
        Me.RulesSectionWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RulesSectionWise.Name = "RulesSectionWise"
        Me.RulesSectionWise.Size = New System.Drawing.Size(141, 22)
        Me.RulesSectionWise.Text = "&Section Wise"
        '
        'RulesAlphabetical
        '
        Me.RulesAlphabetical.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RulesAlphabetical.Name = "RulesAlphabetical"
        Me.RulesAlphabetical.Size = New System.Drawing.Size(141, 22)
        Me.RulesAlphabetical.Text = "&Alphabetical"
        '
        'NotificationToolStripMenuItem
        '
        Me.NotificationToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotificationAllDefault, Me.NotificationActWise, Me.NotificationRuleWise, Me.NotificationCircularWise, Me.NotificationScheduleWise, Me.NotificationListWise, Me.NotificationDDQWise, Me.NotificationFormWise})
        Me.NotificationToolStripMenuItem.Name = "NotificationToolStripMenuItem"
        Me.NotificationToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.NotificationToolStripMenuItem.Text = "&Notification"
        '
        'NotificationAllDefault
        '
        Me.NotificationAllDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationAllDefault.Name = "NotificationAllDefault"
        Me.NotificationAllDefault.Size = New System.Drawing.Size(150, 22)
        Me.NotificationAllDefault.Tag = "NotificationAll"
        Me.NotificationAllDefault.Text = "&All / Default"
        '
        'NotificationActWise
        '
        Me.NotificationActWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationActWise.Name = "NotificationActWise"
        Me.NotificationActWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationActWise.Tag = "NotificationAct"
        Me.NotificationActWise.Text = "A&ct Wise"
        '
        'NotificationRuleWise
        '
        Me.NotificationRuleWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationRuleWise.Name = "NotificationRuleWise"
        Me.NotificationRuleWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationRuleWise.Tag = "NotificationRule"
        Me.NotificationRuleWise.Text = "&Rule Wise"
        '
        'NotificationCircularWise
        '
        Me.NotificationCircularWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationCircularWise.Name = "NotificationCircularWise"
        Me.NotificationCircularWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationCircularWise.Tag = "NotificationCircular"
        Me.NotificationCircularWise.Text = "&Circular Wise"
        '
        'NotificationScheduleWise
        '
        Me.NotificationScheduleWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationScheduleWise.Name = "NotificationScheduleWise"
        Me.NotificationScheduleWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationScheduleWise.Tag = "NotificationSchedule"
        Me.NotificationScheduleWise.Text = "&Schedule Wise"
        '
        'NotificationListWise
        '
        Me.NotificationListWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationListWise.Name = "NotificationListWise"
        Me.NotificationListWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationListWise.Tag = "NotificationmyList"
        Me.NotificationListWise.Text = "&List Wise"
        '
        'NotificationDDQWise
        '
        Me.NotificationDDQWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationDDQWise.Name = "NotificationDDQWise"
        Me.NotificationDDQWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationDDQWise.Tag = "NotificationDDQ"
        Me.NotificationDDQWise.Text = "&DDQ Wise"
        '
        'NotificationFormWise
        '
        Me.NotificationFormWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationFormWise.Name = "NotificationFormWise"
        Me.NotificationFormWise.Size = New System.Drawing.Size(150, 22)
        Me.NotificationFormWise.Tag = "NotificationForm"
        Me.NotificationFormWise.Text = "&Form Wise"
        '
        'CircularsToolStripMenuItem
        '
        Me.CircularsToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CircularAllDefault, Me.CircularActWise, Me.CircularRuleWise, Me.CircularNotificationWise, Me.CircularScheduleWise, Me.CircularListWise, Me.CircularDDQWise, Me.CircularFormWise})
        Me.CircularsToolStripMenuItem.Name = "CircularsToolStripMenuItem"
        Me.CircularsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.CircularsToolStripMenuItem.Text = "&Circulars"
        '
        'CircularAllDefault
        '
        Me.CircularAllDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularAllDefault.Name = "CircularAllDefault"
        Me.CircularAllDefault.Size = New System.Drawing.Size(165, 22)
        Me.CircularAllDefault.Text = "&All / Default"
        '
        'CircularActWise
        '
        Me.CircularActWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularActWise.Name = "CircularActWise"
        Me.CircularActWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularActWise.Text = "A&ct Wise"
        '
        'CircularRuleWise
        '
        Me.CircularRuleWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularRuleWise.Name = "CircularRuleWise"
        Me.CircularRuleWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularRuleWise.Text = "&Rule Wise"
        '
        'CircularNotificationWise
        '
        Me.CircularNotificationWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularNotificationWise.Name = "CircularNotificationWise"
        Me.CircularNotificationWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularNotificationWise.Text = "&Notification Wise"
        '
        'CircularScheduleWise
        '
        Me.CircularScheduleWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularScheduleWise.Name = "CircularScheduleWise"
        Me.CircularScheduleWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularScheduleWise.Text = "&Schedule Wise"
        '
        'CircularListWise
        '
        Me.CircularListWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularListWise.Name = "CircularListWise"
        Me.CircularListWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularListWise.Text = "&List Wise"
        '
        'CircularDDQWise
        '
        Me.CircularDDQWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularDDQWise.Name = "CircularDDQWise"
        Me.CircularDDQWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularDDQWise.Text = "&DDQ Wise"
        '
        'CircularFormWise
        '
        Me.CircularFormWise.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.CircularFormWise.Name = "CircularFormWise"
        Me.CircularFormWise.Size = New System.Drawing.Size(165, 22)
        Me.CircularFormWise.Text = "&Form Wise"
        '
        'menuIntCirculars
        '
        Me.menuIntCirculars.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.menuIntCirculars.Name = "menuIntCirculars"
        Me.menuIntCirculars.Size = New System.Drawing.Size(173, 22)
        Me.menuIntCirculars.Text = "&Internal Circulars"
        '
        'RuleFormsToolStripMenuItem
        '
        Me.RuleFormsToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RuleFormsAllDefault, Me.RuleFormsAcknowledgement, Me.RuleFormsMenuItemAgent, Me.RuleFormsAppeal, Me.RuleFormsApplications, Me.RuleFormsAssessmentOrder, Me.RuleFormsCancellationOfRegistration, Me.RuleFormsDeclarations, Me.RuleFormsIntimation, Me.RuleFormsLetterOfAuthority, Me.RuleFormsLuxuryTax, Me.RuleFormsMiscellaneous, Me.RuleFormsNotice, Me.RuleFormsOrder, Me.RuleFormsRegistration, Me.RuleFormsReturns, Me.RuleFormsReturnComposition, Me.RuleFormsStayOrder, Me.RuleFormsTaxClearance, Me.RuleFormsTDS})
        Me.RuleFormsToolStripMenuItem.Name = "RuleFormsToolStripMenuItem"
        Me.RuleFormsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.RuleFormsToolStripMenuItem.Text = "R&ule Forms"
        '
        'RuleFormsAllDefault
        '
        Me.RuleFormsAllDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsAllDefault.Name = "RuleFormsAllDefault"
        Me.RuleFormsAllDefault.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsAllDefault.Text = "&All / Default"
        '
        'RuleFormsAcknowledgement
        '
        Me.RuleFormsAcknowledgement.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsAcknowledgement.Name = "RuleFormsAcknowledgement"
        Me.RuleFormsAcknowledgement.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsAcknowledgement.Tag = "Acknowledgement"
        Me.RuleFormsAcknowledgement.Text = "A&cknowledgement"
        '
        'RuleFormsMenuItemAgent
        '
        Me.RuleFormsMenuItemAgent.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsMenuItemAgent.Name = "RuleFormsMenuItemAgent"
        Me.RuleFormsMenuItemAgent.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsMenuItemAgent.Tag = "Agent"
        Me.RuleFormsMenuItemAgent.Text = "A&gent"
        '
        'RuleFormsAppeal
        '
        Me.RuleFormsAppeal.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsAppeal.Name = "RuleFormsAppeal"
        Me.RuleFormsAppeal.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsAppeal.Tag = "Appeal"
        Me.RuleFormsAppeal.Text = "A&ppeal"
        '
        'RuleFormsApplications
        '
        Me.RuleFormsApplications.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsApplications.Name = "RuleFormsApplications"
        Me.RuleFormsApplications.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsApplications.Tag = "Applications"
        Me.RuleFormsApplications.Text = "App&lications"
        '
        'RuleFormsAssessmentOrder
        '
        Me.RuleFormsAssessmentOrder.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsAssessmentOrder.Name = "RuleFormsAssessmentOrder"
        Me.RuleFormsAssessmentOrder.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsAssessmentOrder.Tag = "Assessment Order"
        Me.RuleFormsAssessmentOrder.Text = "A&ssessment Order"
        '
        'RuleFormsCancellationOfRegistration
        '
        Me.RuleFormsCancellationOfRegistration.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsCancellationOfRegistration.Name = "RuleFormsCancellationOfRegistration"
        Me.RuleFormsCancellationOfRegistration.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsCancellationOfRegistration.Tag = "Cancellation of Registration"
        Me.RuleFormsCancellationOfRegistration.Text = "Ca&ncellation of Registration"
        '
        'RuleFormsDeclarations
        '
        Me.RuleFormsDeclarations.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsDeclarations.Name = "RuleFormsDeclarations"
        Me.RuleFormsDeclarations.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsDeclarations.Tag = "Declarations"
        Me.RuleFormsDeclarations.Text = "&Declarations"
        '
        'RuleFormsIntimation
        '
        Me.RuleFormsIntimation.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsIntimation.Name = "RuleFormsIntimation"
        Me.RuleFormsIntimation.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsIntimation.Tag = "Intimation"
        Me.RuleFormsIntimation.Text = "&Intimation"
        '
        'RuleFormsLetterOfAuthority
        '
        Me.RuleFormsLetterOfAuthority.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsLetterOfAuthority.Name = "RuleFormsLetterOfAuthority"
        Me.RuleFormsLetterOfAuthority.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsLetterOfAuthority.Tag = "Letter of Authority"
        Me.RuleFormsLetterOfAuthority.Text = "Letter o&f Authority"
        '
        'RuleFormsLuxuryTax
        '
        Me.RuleFormsLuxuryTax.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsLuxuryTax.Name = "RuleFormsLuxuryTax"
        Me.RuleFormsLuxuryTax.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsLuxuryTax.Tag = "Luxury Tax"
        Me.RuleFormsLuxuryTax.Text = "L&uxury Tax"
        '
        'RuleFormsMiscellaneous
        '
        Me.RuleFormsMiscellaneous.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsMiscellaneous.Name = "RuleFormsMiscellaneous"
        Me.RuleFormsMiscellaneous.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsMiscellaneous.Tag = "Miscellaneous"
        Me.RuleFormsMiscellaneous.Text = "&Miscellaneous"
        '
        'RuleFormsNotice
        '
        Me.RuleFormsNotice.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsNotice.Name = "RuleFormsNotice"
        Me.RuleFormsNotice.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsNotice.Tag = "Notice"
        Me.RuleFormsNotice.Text = "N&otice"
        '
        'RuleFormsOrder
        '
        Me.RuleFormsOrder.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsOrder.Name = "RuleFormsOrder"
        Me.RuleFormsOrder.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsOrder.Tag = "Order"
        Me.RuleFormsOrder.Text = "O&rder"
        '
        'RuleFormsRegistration
        '
        Me.RuleFormsRegistration.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsRegistration.Name = "RuleFormsRegistration"
        Me.RuleFormsRegistration.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsRegistration.Tag = "Registration"
        Me.RuleFormsRegistration.Text = "R&egistration"
        '
        'RuleFormsReturns
        '
        Me.RuleFormsReturns.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsReturns.Name = "RuleFormsReturns"
        Me.RuleFormsReturns.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsReturns.Tag = "Return/Challans"
        Me.RuleFormsReturns.Text = "R&eturn / C&hallans"
        '
        'RuleFormsReturnComposition
        '
        Me.RuleFormsReturnComposition.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsReturnComposition.Name = "RuleFormsReturnComposition"
        Me.RuleFormsReturnComposition.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsReturnComposition.Tag = "Return/Composition"
        Me.RuleFormsReturnComposition.Text = "Return / C&omposition"
        '
        'RuleFormsStayOrder
        '
        Me.RuleFormsStayOrder.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsStayOrder.Name = "RuleFormsStayOrder"
        Me.RuleFormsStayOrder.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsStayOrder.Tag = "Stay Order"
        Me.RuleFormsStayOrder.Text = "StayOrder"
        '
        'RuleFormsTaxClearance
        '
        Me.RuleFormsTaxClearance.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsTaxClearance.Name = "RuleFormsTaxClearance"
        Me.RuleFormsTaxClearance.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsTaxClearance.Tag = "Tax Clearance"
        Me.RuleFormsTaxClearance.Text = "Ta&x Clearance"
        '
        'RuleFormsTDS
        '
        Me.RuleFormsTDS.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.RuleFormsTDS.Name = "RuleFormsTDS"
        Me.RuleFormsTDS.Size = New System.Drawing.Size(220, 22)
        Me.RuleFormsTDS.Tag = "TDS"
        Me.RuleFormsTDS.Text = "&TDS"
        '
        'NotificationForms
        '
        Me.NotificationForms.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.NotificationForms.Name = "NotificationForms"
        Me.NotificationForms.Size = New System.Drawing.Size(173, 22)
        Me.NotificationForms.Text = "N&otification Forms"
        '
        'MiscFormsToolStripMenuItem
        '
        Me.MiscFormsToolStripMenuItem.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiscFormsAllDefault, Me.MiscFormsApplications, Me.MiscFormsCSTForms, Me.MiscFormsLuxuryTax, Me.MiscFormsPTForms, Me.MiscFormsOtherMISCForm})
        Me.MiscFormsToolStripMenuItem.Name = "MiscFormsToolStripMenuItem"
        Me.MiscFormsToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.MiscFormsToolStripMenuItem.Text = "&Misc Forms"
        '
        'MiscFormsAllDefault
        '
        Me.MiscFormsAllDefault.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsAllDefault.Name = "MiscFormsAllDefault"
        Me.MiscFormsAllDefault.Size = New System.Drawing.Size(169, 22)
        Me.MiscFormsAllDefault.Tag = "all"
        Me.MiscFormsAllDefault.Text = "&All / Default"
        '
        'MiscFormsApplications
        '
        Me.MiscFormsApplications.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsApplications.Name = "MiscFormsApplications"
        Me.MiscFormsApplications.Size = New System.Drawing.Size(169, 22)
        Me.MiscFormsApplications.Tag = "applications"
        Me.MiscFormsApplications.Text = "A&pplications"
        '
        'MiscFormsCSTForms
        '
        Me.MiscFormsCSTForms.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsCSTForms.Name = "MiscFormsCSTForms"
        Me.MiscFormsCSTForms.Size = New System.Drawing.Size(169, 22)
        Me.MiscFormsCSTForms.Tag = "CST Forms"
        Me.MiscFormsCSTForms.Text = "&CST Forms"
        '
        'MiscFormsLuxuryTax
        '
        Me.MiscFormsLuxuryTax.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsLuxuryTax.Name = "MiscFormsLuxuryTax"
        Me.MiscFormsLuxuryTax.Size = New System.Drawing.Size(169, 22)
        Me.MiscFormsLuxuryTax.Tag = "luxury Tax"
        Me.MiscFormsLuxuryTax.Text = "&Luxury Tax"
        '
        'MiscFormsPTForms
        '
        Me.MiscFormsPTForms.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsPTForms.Name = "MiscFormsPTForms"
        Me.MiscFormsPTForms.Size = New System.Drawing.Size(169, 22)
        Me.MiscFormsPTForms.Tag = "PT forms"
        Me.MiscFormsPTForms.Text = "&PT Forms"
        '
        'MiscFormsOtherMISCForm
        '
        Me.MiscFormsOtherMISCForm.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MiscFormsOtherMISCForm.Name = "MiscFormsOtherMISCForm"
        Me.MiscFormsOtherMISCForm.Size = New System.Drawing.Size(169, 22)
        Me.MiscFormsOtherMISCForm.Tag = "Other misc. Form"
        Me.MiscFormsOtherMISCForm.Text = "&Other MISC. Form"
        '
        'Lists
        '
        Me.Lists.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Lists.Name = "Lists"
        Me.Lists.Size = New System.Drawing.Size(173, 22)
        Me.Lists.Text = "&Lists"
        '
        'DDQs
        '
        Me.DDQs.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DDQs.Name = "DDQs"
        Me.DDQs.Size = New System.Drawing.Size(173, 22)
        Me.DDQs.Text = "&DDQs"
        '
        'AlphabeticalIndex
        '
        Me.AlphabeticalIndex.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.AlphabeticalIndex.Name = "AlphabeticalIndex"
        Me.AlphabeticalIndex.Size = New System.Drawing.Size(173, 22)
        Me.AlphabeticalIndex.Text = "Al&phabetical Index"
        '
        'UtilitiesToolStripMenuItem
        '
        Me.UtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UtilitiesUserInformation, Me.UtilitiesEntireView, Me.UtilitiesViewExplorer})
        Me.UtilitiesToolStripMenuItem.Name = "UtilitiesToolStripMenuItem"
        Me.UtilitiesToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.UtilitiesToolStripMenuItem.Text = "&Utilities"
        '
        'UtilitiesUserInformation
        '
        Me.UtilitiesUserInformation.Name = "UtilitiesUserInformation"
        Me.UtilitiesUserInformation.Size = New System.Drawing.Size(163, 22)
        Me.UtilitiesUserInformation.Text = "User Information"
        '
        'UtilitiesEntireView
        '
        Me.UtilitiesEntireView.Name = "UtilitiesEntireView"
        Me.UtilitiesEntireView.Size = New System.Drawing.Size(163, 22)
        Me.UtilitiesEntireView.Text = "Entire View"
        '
        'UtilitiesViewExplorer
        '
        Me.UtilitiesViewExplorer.Name = "UtilitiesViewExplorer"
        Me.UtilitiesViewExplorer.Size = New System.Drawing.Size(163, 22)
        Me.UtilitiesViewExplorer.Text = "View Explorer"
        '
        'WindowsToolStripMenuItem
        '
        Me.WindowsToolStripMenuItem.Name = "WindowsToolStripMenuItem"
        Me.WindowsToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.WindowsToolStripMenuItem.Text = "&Windows"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Help, Me.AboutUs, Me.CheckUpdatesToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'Help
        '
        Me.Help.Name = "Help"
        Me.Help.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.Help.Size = New System.Drawing.Size(153, 22)
        Me.Help.Text = "Help"
        '
        'AboutUs
        '
        Me.AboutUs.Name = "AboutUs"
        Me.AboutUs.Size = New System.Drawing.Size(153, 22)
        Me.AboutUs.Text = "About us"
        '
        'CheckUpdatesToolStripMenuItem
        '
        Me.CheckUpdatesToolStripMenuItem.Name = "CheckUpdatesToolStripMenuItem"
        Me.CheckUpdatesToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CheckUpdatesToolStripMenuItem.Text = "Check Updates"
        Me.CheckUpdatesToolStripMenuItem.Visible = False
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStrip})
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ExitToolStrip
        '
        Me.ExitToolStrip.Name = "ExitToolStrip"
        Me.ExitToolStrip.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStrip.Text = "Exit"
        '
        'StatusStrip
        '
        Me.StatusStrip.Location = New System.Drawing.Point(0, 708)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolBar
        '
        Me.ToolBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolBar.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolBar.GripMargin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.ImageScalingSize = New System.Drawing.Size(25, 20)
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolshedule, Me.ToolStripSeparator1, Me.toolacts, Me.ToolStripSeparator2, Me.toolrules, Me.ToolStripSeparator3, Me.toolNotification, Me.ToolStripSeparator4, Me.toolCircular, Me.ToolStripSeparator5, Me.toolIntCirculars, Me.ToolStripSeparator12, Me.toolRulesForms, Me.ToolStripSeparator6, Me.ToolNotiForms, Me.ToolStripSeparator7, Me.toolMiscForms, Me.ToolStripSeparator8, Me.ToolLists, Me.ToolStripSeparator9, Me.ToolDDQs, Me.ToolStripSeparator10, Me.ToolAlphaindex, Me.ToolStripSeparator11, Me.ToolStripButton1, Me.ToolStripSeparator13, Me.ToolStripButton2, Me.ToolStripSeparator14, Me.ToolStripButton3, Me.ToolStripSeparator15})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Margin = New System.Windows.Forms.Padding(2)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolBar.Size = New System.Drawing.Size(1008, 53)
        Me.ToolBar.Stretch = True
        Me.ToolBar.TabIndex = 12
        Me.ToolBar.TabStop = True
        '
        'toolshedule
        '
        Me.toolshedule.AutoSize = False
        Me.toolshedule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolshedule.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolshedule.Name = "toolshedule"
        Me.toolshedule.ShowDropDownArrow = False
        Me.toolshedule.Size = New System.Drawing.Size(60, 50)
        Me.toolshedule.Text = "Shedules"
        Me.toolshedule.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 53)
        '
        'toolacts
        '
        Me.toolacts.AutoSize = False
        Me.toolacts.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolacts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolacts.Margin = New System.Windows.Forms.Padding(0)
        Me.toolacts.Name = "toolacts"
        Me.toolacts.ShowDropDownArrow = False
        Me.toolacts.Size = New System.Drawing.Size(60, 50)
        Me.toolacts.Text = "Acts"
        Me.toolacts.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 53)
        '
        'toolrules
        '
        Me.toolrules.AutoSize = False
        Me.toolrules.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolrules.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolrules.Name = "toolrules"
        Me.toolrules.ShowDropDownArrow = False
        Me.toolrules.Size = New System.Drawing.Size(60, 50)
        Me.toolrules.Text = "Rules"
        Me.toolrules.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.toolrules.ToolTipText = "Rules"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 53)
        '
        'toolNotification
        '
        Me.toolNotification.AutoSize = False
        Me.toolNotification.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolNotification.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolNotification.Name = "toolNotification"
        Me.toolNotification.ShowDropDownArrow = False
        Me.toolNotification.Size = New System.Drawing.Size(60, 50)
        Me.toolNotification.Text = "Notification"
        Me.toolNotification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.toolNotification.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 53)
        '
        'toolCircular
        '
        Me.toolCircular.AutoSize = False
        Me.toolCircular.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolCircular.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolCircular.Name = "toolCircular"
        Me.toolCircular.ShowDropDownArrow = False
        Me.toolCircular.Size = New System.Drawing.Size(60, 50)
        Me.toolCircular.Text = "Circular"
        Me.toolCircular.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 53)
        '
        'toolIntCirculars
        '
        Me.toolIntCirculars.AutoSize = False
        Me.toolIntCirculars.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolIntCirculars.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolIntCirculars.Name = "toolIntCirculars"
        Me.toolIntCirculars.Size = New System.Drawing.Size(60, 50)
        Me.toolIntCirculars.Text = "Int.Circulars"
        Me.toolIntCirculars.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 53)
        '
        'toolRulesForms
        '
        Me.toolRulesForms.AutoSize = False
        Me.toolRulesForms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolRulesForms.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolRulesForms.Name = "toolRulesForms"
        Me.toolRulesForms.ShowDropDownArrow = False
        Me.toolRulesForms.Size = New System.Drawing.Size(60, 50)
        Me.toolRulesForms.Text = "Rule Forms"
        Me.toolRulesForms.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 53)
        '
        'ToolNotiForms
        '
        Me.ToolNotiForms.AutoSize = False
        Me.ToolNotiForms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolNotiForms.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolNotiForms.Name = "ToolNotiForms"
        Me.ToolNotiForms.Size = New System.Drawing.Size(60, 50)
        Me.ToolNotiForms.Text = "Noti. Forms"
        Me.ToolNotiForms.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 53)
        '
        'toolMiscForms
        '
        Me.toolMiscForms.AutoSize = False
        Me.toolMiscForms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolMiscForms.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolMiscForms.Name = "toolMiscForms"
        Me.toolMiscForms.ShowDropDownArrow = False
        Me.toolMiscForms.Size = New System.Drawing.Size(60, 50)
        Me.toolMiscForms.Text = "Misc.Forms"
        Me.toolMiscForms.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 53)
        '
        'ToolLists
        '
        Me.ToolLists.AutoSize = False
        Me.ToolLists.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolLists.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolLists.Name = "ToolLists"
        Me.ToolLists.Size = New System.Drawing.Size(60, 50)
        Me.ToolLists.Text = "Lists"
        Me.ToolLists.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 53)
        '
        'ToolDDQs
        '
        Me.ToolDDQs.AutoSize = False
        Me.ToolDDQs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolDDQs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolDDQs.Name = "ToolDDQs"
        Me.ToolDDQs.Size = New System.Drawing.Size(60, 50)
        Me.ToolDDQs.Text = "DDQ's"
        Me.ToolDDQs.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 53)
        '
        'ToolAlphaindex
        '
        Me.ToolAlphaindex.AutoSize = False
        Me.ToolAlphaindex.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolAlphaindex.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolAlphaindex.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolAlphaindex.Name = "ToolAlphaindex"
        Me.ToolAlphaindex.Size = New System.Drawing.Size(60, 50)
        Me.ToolAlphaindex.Text = "Alpha.Index"
        Me.ToolAlphaindex.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 53)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.AboutUsToolStripMenuItem, Me.CheckUpdatesToolStripMenuItem1, Me.SoftwareDetailsToolStripMenuItem})
        Me.ToolStripButton1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(60, 50)
        Me.ToolStripButton1.Text = "&Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'AboutUsToolStripMenuItem
        '
        Me.AboutUsToolStripMenuItem.Name = "AboutUsToolStripMenuItem"
        Me.AboutUsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.AboutUsToolStripMenuItem.Text = "About Us"
        '
        'CheckUpdatesToolStripMenuItem1
        '
        Me.CheckUpdatesToolStripMenuItem1.Name = "CheckUpdatesToolStripMenuItem1"
        Me.CheckUpdatesToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.CheckUpdatesToolStripMenuItem1.Text = "Check Updates"
        '
        'SoftwareDetailsToolStripMenuItem
        '
        Me.SoftwareDetailsToolStripMenuItem.Name = "SoftwareDetailsToolStripMenuItem"
        Me.SoftwareDetailsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.SoftwareDetailsToolStripMenuItem.Text = "Software Details"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 53)
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 53)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.AutoSize = False
        Me.ToolStripButton3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton3.Image = My.Resources.Resources.stock_exit
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(60, 50)
        Me.ToolStripButton3.Text = "&Close"
        Me.ToolStripButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 53)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Location = New System.Drawing.Point(800, 710)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(114, 20)
        Me.Panel1.TabIndex = 14
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 3)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(104, 13)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.statusText)
        Me.Panel2.Location = New System.Drawing.Point(0, 710)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(799, 20)
        Me.Panel2.TabIndex = 15
        '
        'statusText
        '
        Me.statusText.AutoSize = True
        Me.statusText.Location = New System.Drawing.Point(3, 3)
        Me.statusText.Name = "statusText"
        Me.statusText.Size = New System.Drawing.Size(37, 13)
        Me.statusText.TabIndex = 0
        Me.statusText.Text = "Status"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.lblDate)
        Me.Panel3.Location = New System.Drawing.Point(914, 710)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(94, 20)
        Me.Panel3.TabIndex = 16
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(27, 2)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(0, 13)
        Me.lblDate.TabIndex = 1
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "F:\Altanix Infosystem\VB.NET\MVatViewer 14102013\MVatViewer\bin\Debug\VATViewerHelp.c" & _
            "hm"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Text = "ST Dalvemex's M-VAT Viewer"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MinimiseToolStripMenuItem, Me.ToolStripMenuItem1, Me.CloseMeToolStripMenuItem, Me.ToolStripSeparator17, Me.HelpToolStripMenuItem2, Me.CheckUpdatesToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(154, 120)
        '
        'MinimiseToolStripMenuItem
        '
        Me.MinimiseToolStripMenuItem.Name = "MinimiseToolStripMenuItem"
        Me.MinimiseToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.MinimiseToolStripMenuItem.Text = "Minimize"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(153, 22)
        Me.ToolStripMenuItem1.Text = "Maximize"
        '
        'CloseMeToolStripMenuItem
        '
        Me.CloseMeToolStripMenuItem.Name = "CloseMeToolStripMenuItem"
        Me.CloseMeToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CloseMeToolStripMenuItem.Text = "Close"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(150, 6)
        '
        'HelpToolStripMenuItem2
        '
        Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
        Me.HelpToolStripMenuItem2.Size = New System.Drawing.Size(153, 22)
        Me.HelpToolStripMenuItem2.Text = "Help"
        '
        'CheckUpdatesToolStripMenuItem2
        '
        Me.CheckUpdatesToolStripMenuItem2.Name = "CheckUpdatesToolStripMenuItem2"
        Me.CheckUpdatesToolStripMenuItem2.Size = New System.Drawing.Size(153, 22)
        Me.CheckUpdatesToolStripMenuItem2.Text = "Check Updates"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WwwsteasycomToolStripMenuItem, Me.WwwsteasylicenseinToolStripMenuItem})
        Me.ToolStripButton2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripButton2.Image = My.Resources.Resources.red_rotating_globe
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(60, 50)
        Me.ToolStripButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolStripButton2.ToolTipText = "www.renbevan.com"
        '
        'WwwsteasycomToolStripMenuItem
        '
        Me.WwwsteasycomToolStripMenuItem.Name = "WwwsteasycomToolStripMenuItem"
        Me.WwwsteasycomToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.WwwsteasycomToolStripMenuItem.Text = "www.renbevan.com"
        '
        'WwwsteasylicenseinToolStripMenuItem
        '
        Me.WwwsteasylicenseinToolStripMenuItem.Name = "WwwsteasylicenseinToolStripMenuItem"
        Me.WwwsteasylicenseinToolStripMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.WwwsteasylicenseinToolStripMenuItem.Text = "www.steasylicense.in"
        '
        'frmMainMDI
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMainMDI"
        Me.Text = "MVAT  Viewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
