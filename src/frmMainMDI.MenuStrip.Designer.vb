Partial Class frmMainMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MvatSchedule As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScheduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MvatScheduleA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MvatScheduleB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MvatScheduleC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MvatScheduleD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MvatScheduleE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationForms As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiscFormsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Lists As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DDQs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlphabeticalIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActsSectionWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActsAlphabetical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulesSectionWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RulesAlphabetical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationAllDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationActWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationRuleWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationCircularWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationScheduleWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationListWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationDDQWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationFormWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularAllDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularActWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularRuleWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularNotificationWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularScheduleWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularListWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularDDQWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CircularFormWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsAllDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsAcknowledgement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsMenuItemAgent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsAppeal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsApplications As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsAssessmentOrder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsCancellationOfRegistration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuleFormsDeclarations As System.Windows.Forms.ToolStripMenuItem

End Class
