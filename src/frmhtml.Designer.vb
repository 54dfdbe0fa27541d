<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmhtml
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmhtml))
        Me.WebBrowser = New System.Windows.Forms.WebBrowser()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.cbo2 = New System.Windows.Forms.ComboBox()
        Me.cbo1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnBack = New System.Windows.Forms.ToolStripButton()
        Me.btnforword = New System.Windows.Forms.ToolStripButton()
        Me.btnrecord = New System.Windows.Forms.ToolStripButton()
        Me.btnshow = New System.Windows.Forms.ToolStripButton()
        Me.btnclear = New System.Windows.Forms.ToolStripButton()
        Me.btnprint = New System.Windows.Forms.ToolStripButton()
        Me.btntext = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SmallestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnclose = New System.Windows.Forms.ToolStripButton()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser
        '
        Me.WebBrowser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.WebBrowser.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser.Location = New System.Drawing.Point(0, 86)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.ScriptErrorsSuppressed = True
        Me.WebBrowser.Size = New System.Drawing.Size(918, 422)
        Me.WebBrowser.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel1.Controls.Add(Me.btnGo)
        Me.Panel1.Controls.Add(Me.cbo2)
        Me.Panel1.Controls.Add(Me.cbo1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Location = New System.Drawing.Point(0, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(918, 54)
        Me.Panel1.TabIndex = 2
        '
        'btnGo
        '
        Me.btnGo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGo.Location = New System.Drawing.Point(763, 26)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(41, 23)
        Me.btnGo.TabIndex = 2
        Me.btnGo.Text = "Go"
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'cbo2
        '
        Me.cbo2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbo2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbo2.FormattingEnabled = True
        Me.cbo2.Location = New System.Drawing.Point(183, 29)
        Me.cbo2.Name = "cbo2"
        Me.cbo2.Size = New System.Drawing.Size(567, 21)
        Me.cbo2.TabIndex = 1
        '
        'cbo1
        '
        Me.cbo1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbo1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbo1.FormattingEnabled = True
        Me.cbo1.Location = New System.Drawing.Point(183, 4)
        Me.cbo1.Name = "cbo1"
        Me.cbo1.Size = New System.Drawing.Size(567, 21)
        Me.cbo1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(72, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Desc/Commodity"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(72, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Entry/Section No"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(25, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBack, Me.btnforword, Me.btnrecord, Me.btnshow, Me.btnclear, Me.btnprint, Me.btntext, Me.btnclose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(2)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(918, 27)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 18
        Me.ToolStrip1.TabStop = True
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnBack
        '
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(61, 24)
        Me.btnBack.Text = "Back"
        '
        'btnforword
        '
        Me.btnforword.Image = CType(resources.GetObject("btnforword.Image"), System.Drawing.Image)
        Me.btnforword.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnforword.Name = "btnforword"
        Me.btnforword.Size = New System.Drawing.Size(79, 24)
        Me.btnforword.Text = "Forward"
        '
        'btnrecord
        '
        Me.btnrecord.Image = CType(resources.GetObject("btnrecord.Image"), System.Drawing.Image)
        Me.btnrecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnrecord.Name = "btnrecord"
        Me.btnrecord.Size = New System.Drawing.Size(73, 24)
        Me.btnrecord.Text = "Record"
        '
        'btnshow
        '
        Me.btnshow.Image = My.Resources.Resources.search
        Me.btnshow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnshow.Name = "btnshow"
        Me.btnshow.Size = New System.Drawing.Size(65, 24)
        Me.btnshow.Text = "Show"
        '
        'btnclear
        '
        Me.btnclear.Image = My.Resources.Resources.FormCancel
        Me.btnclear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnclear.Name = "btnclear"
        Me.btnclear.Size = New System.Drawing.Size(63, 24)
        Me.btnclear.Text = "Clear"
        '
        'btnprint
        '
        Me.btnprint.Image = My.Resources.Resources.printer
        Me.btnprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnprint.Name = "btnprint"
        Me.btnprint.Size = New System.Drawing.Size(61, 24)
        Me.btnprint.Text = "Print"
        '
        'btntext
        '
        Me.btntext.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SmallestToolStripMenuItem, Me.SmallerToolStripMenuItem, Me.MediemToolStripMenuItem, Me.LargerToolStripMenuItem, Me.LargestToolStripMenuItem})
        Me.btntext.Image = My.Resources.Resources.a_police_letter_icone_4408_96
        Me.btntext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btntext.Name = "btntext"
        Me.btntext.ShowDropDownArrow = False
        Me.btntext.Size = New System.Drawing.Size(58, 24)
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
        Me.btnclose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnclose.Name = "btnclose"
        Me.btnclose.Size = New System.Drawing.Size(65, 24)
        Me.btnclose.Text = "Close"
        '
        'frmhtml
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(918, 508)
        Me.ControlBox = False
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WebBrowser)
        Me.KeyPreview = True
        Me.Name = "frmhtml"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VAT Browser"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbo2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Public WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnforword As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnrecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnshow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnclear As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btntext As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SmallestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnclose As System.Windows.Forms.ToolStripButton
End Class
