<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHTMLPreview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHTMLPreview))
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnOpen = New System.Windows.Forms.ToolStripButton
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.btnprint = New System.Windows.Forms.ToolStripButton
        Me.btntext = New System.Windows.Forms.ToolStripDropDownButton
        Me.SmallestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SmallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MediemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LargerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LargestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnclose = New System.Windows.Forms.ToolStripButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 32)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(748, 457)
        Me.WebBrowser1.TabIndex = 3
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(25, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnOpen, Me.btnSave, Me.btnprint, Me.btntext, Me.btnclose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(2)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(748, 31)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 19
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnOpen
        '
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(64, 28)
        Me.btnOpen.Text = "Open"
        '
        'btnSave
        '
        Me.btnSave.Image = My.Resources.Resources.sa_svn_save_button
        Me.btnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 28)
        Me.btnSave.Text = "Save"
        '
        'btnprint
        '
        Me.btnprint.Image = My.Resources.Resources.printer
        Me.btnprint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnprint.Name = "btnprint"
        Me.btnprint.Size = New System.Drawing.Size(60, 28)
        Me.btnprint.Text = "Print"
        '
        'btntext
        '
        Me.btntext.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SmallestToolStripMenuItem, Me.SmallerToolStripMenuItem, Me.MediemToolStripMenuItem, Me.LargerToolStripMenuItem, Me.LargestToolStripMenuItem})
        Me.btntext.Image = My.Resources.Resources.a_police_letter_icone_4408_96
        Me.btntext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btntext.Name = "btntext"
        Me.btntext.Size = New System.Drawing.Size(67, 28)
        Me.btntext.Text = "Text"
        '
        'SmallestToolStripMenuItem
        '
        Me.SmallestToolStripMenuItem.Name = "SmallestToolStripMenuItem"
        Me.SmallestToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.SmallestToolStripMenuItem.Text = "Smallest"
        '
        'SmallerToolStripMenuItem
        '
        Me.SmallerToolStripMenuItem.Name = "SmallerToolStripMenuItem"
        Me.SmallerToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.SmallerToolStripMenuItem.Text = "Smaller"
        '
        'MediemToolStripMenuItem
        '
        Me.MediemToolStripMenuItem.Name = "MediemToolStripMenuItem"
        Me.MediemToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.MediemToolStripMenuItem.Text = "Medium"
        '
        'LargerToolStripMenuItem
        '
        Me.LargerToolStripMenuItem.Name = "LargerToolStripMenuItem"
        Me.LargerToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.LargerToolStripMenuItem.Text = "Larger"
        '
        'LargestToolStripMenuItem
        '
        Me.LargestToolStripMenuItem.Name = "LargestToolStripMenuItem"
        Me.LargestToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.LargestToolStripMenuItem.Text = "Largest"
        '
        'btnclose
        '
        Me.btnclose.Image = My.Resources.Resources.stock_exit
        Me.btnclose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnclose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(56, 28)
        Me.btnclose.Text = "Close"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmHTMLPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 489)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Name = "frmHTMLPreview"
        Me.Text = "HTML Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btntext As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SmallestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnclose As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
