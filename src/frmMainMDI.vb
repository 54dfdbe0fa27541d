' Defines the designer-managed part of a Windows Forms main window that holds a label, toolbar
' buttons, menu items, a help provider, a timer, a tray icon and a context menu. It also holds an
' OLE DB connection and several string fields. The constructor builds the controls, and Dispose
' releases the component container before the base form cleans up.
Imports System.Data.OleDb

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent has to run first so that the control fields exist before any setup code
    ''' added below touches them.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' When disposing is False the call comes from finalization, so only the base class cleanup
    ''' runs and the managed container is left alone.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        Try
            ' The container stays Nothing if it was never created, so this check avoids a null
            ' call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "MainMDI"
    ''' <summary>
    ''' Disposing this container also disposes every component registered in it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles-clause handlers attach whenever a
    ''' field is assigned and detach when it is reassigned.
    ''' </summary>
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolIntCirculars As System.Windows.Forms.ToolStripButton
    Friend WithEvents menuIntCirculars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutUsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckUpdatesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CloseMeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinimiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckUpdatesToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoftwareDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents WwwsteasycomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WwwsteasylicenseinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#End Region

    ''' <summary>
    ''' The connection is created with no connection string and is not opened here; it must be
    ''' configured before use.
    ''' </summary>
    Private con As New OleDbConnection()
    ''' <summary>
    ''' These string fields stay Nothing until something assigns them.
    ''' </summary>
    Private LoginUser As String
    Private readValue As String
    Private readValueTestSetup As String
    Private readValueLicenseSetup As String
    Private value1 As String
    Private value2 As String

End Class
