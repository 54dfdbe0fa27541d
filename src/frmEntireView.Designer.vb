<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntireView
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
        Me.WebBrowser = New System.Windows.Forms.WebBrowser
        Me.ToolBar = New System.Windows.Forms.ToolStrip
        Me.toolsave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.toolPrint = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btntext = New System.Windows.Forms.ToolStripDropDownButton
        Me.SmallestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SmallerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MediemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LargerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LargestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.toolclose = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnSchA = New System.Windows.Forms.Button
        Me.btnSchE = New System.Windows.Forms.Button
        Me.btnSchB = New System.Windows.Forms.Button
        Me.btnSchC = New System.Windows.Forms.Button
        Me.btnSchD = New System.Windows.Forms.Button
        Me.btnActs = New System.Windows.Forms.Button
        Me.BtnNotification = New System.Windows.Forms.Button
        Me.BtnRules = New System.Windows.Forms.Button
        Me.BtnDDQ = New System.Windows.Forms.Button
        Me.BtnCirculars = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.btnalpSch = New System.Windows.Forms.Button
        Me.BtnMforms = New System.Windows.Forms.Button
        Me.BtnAlpComm = New System.Windows.Forms.Button
        Me.BtnNForms = New System.Windows.Forms.Button
        Me.BtnLists = New System.Windows.Forms.Button
        Me.BtnRforms = New System.Windows.Forms.Button
        Me.btnIntCirculars = New System.Windows.Forms.Button
        Me.ToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser
        '
        Me.WebBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebBrowser.Location = New System.Drawing.Point(3, 46)
        Me.WebBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser.Name = "WebBrowser"
        Me.WebBrowser.Size = New System.Drawing.Size(906, 418)
        Me.WebBrowser.TabIndex = 2
        '
        'ToolBar
        '
        Me.ToolBar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolBar.GripMargin = New System.Windows.Forms.Padding(1, 2, 4, 2)
        Me.ToolBar.ImageScalingSize = New System.Drawing.Size(25, 20)
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolsave, Me.ToolStripSeparator2, Me.toolPrint, Me.ToolStripSeparator3, Me.btntext, Me.ToolStripSeparator1, Me.toolclose, Me.ToolStripSeparator4})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Margin = New System.Windows.Forms.Padding(2)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolBar.Size = New System.Drawing.Size(909, 40)
        Me.ToolBar.Stretch = True
        Me.ToolBar.TabIndex = 13
        Me.ToolBar.TabStop = True
        Me.ToolBar.Text = "ToolStrip1"
        '
        'toolsave
        '
        Me.toolsave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolsave.Image = My.Resources.Resources.sa_svn_save_button
        Me.toolsave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolsave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolsave.Name = "toolsave"
        Me.toolsave.Size = New System.Drawing.Size(40, 37)
        Me.toolsave.Text = "Save"
        Me.toolsave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 40)
        '
        'toolPrint
        '
        Me.toolPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolPrint.Image = My.Resources.Resources.printer
        Me.toolPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolPrint.Name = "toolPrint"
        Me.toolPrint.Size = New System.Drawing.Size(37, 37)
        Me.toolPrint.Text = "Print"
        Me.toolPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        '
        'btntext
        '
        Me.btntext.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SmallestToolStripMenuItem, Me.SmallerToolStripMenuItem, Me.MediemToolStripMenuItem, Me.LargerToolStripMenuItem, Me.LargestToolStripMenuItem})
        Me.btntext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btntext.Image = My.Resources.Resources.a_police_letter_icone_4408_96
        Me.btntext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btntext.Name = "btntext"
        Me.btntext.Size = New System.Drawing.Size(45, 37)
        Me.btntext.Text = "Text"
        Me.btntext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SmallestToolStripMenuItem
        '
        Me.SmallestToolStripMenuItem.Name = "SmallestToolStripMenuItem"
        Me.SmallestToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.SmallestToolStripMenuItem.Text = "Smallest"
        '
        'SmallerToolStripMenuItem
        '
        Me.SmallerToolStripMenuItem.Name = "SmallerToolStripMenuItem"
        Me.SmallerToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.SmallerToolStripMenuItem.Text = "Smaller"
        '
        'MediemToolStripMenuItem
        '
        Me.MediemToolStripMenuItem.Name = "MediemToolStripMenuItem"
        Me.MediemToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.MediemToolStripMenuItem.Text = "Medium"
        '
        'LargerToolStripMenuItem
        '
        Me.LargerToolStripMenuItem.Name = "LargerToolStripMenuItem"
        Me.LargerToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.LargerToolStripMenuItem.Text = "Larger"
        '
        'LargestToolStripMenuItem
        '
        Me.LargestToolStripMenuItem.Name = "LargestToolStripMenuItem"
        Me.LargestToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.LargestToolStripMenuItem.Text = "Largest"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'toolclose
        '
        Me.toolclose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.toolclose.Image = My.Resources.Resources.stock_exit
        Me.toolclose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.toolclose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolclose.Name = "toolclose"
        Me.toolclose.Size = New System.Drawing.Size(42, 37)
        Me.toolclose.Text = "Close"
        Me.toolclose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'btnSchA
        '
        Me.btnSchA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchA.Location = New System.Drawing.Point(202, 0)
        Me.btnSchA.Name = "btnSchA"
        Me.btnSchA.Size = New System.Drawing.Size(70, 20)
        Me.btnSchA.TabIndex = 21
        Me.btnSchA.Text = "Sch.A"
        Me.btnSchA.UseVisualStyleBackColor = True
        '
        'btnSchE
        '
        Me.btnSchE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchE.Location = New System.Drawing.Point(485, 0)
        Me.btnSchE.Name = "btnSchE"
        Me.btnSchE.Size = New System.Drawing.Size(70, 20)
        Me.btnSchE.TabIndex = 24
        Me.btnSchE.Text = "Sch.E"
        Me.btnSchE.UseVisualStyleBackColor = True
        '
        'btnSchB
        '
        Me.btnSchB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchB.Location = New System.Drawing.Point(272, 0)
        Me.btnSchB.Name = "btnSchB"
        Me.btnSchB.Size = New System.Drawing.Size(70, 20)
        Me.btnSchB.TabIndex = 20
        Me.btnSchB.Text = "Sch.B"
        Me.btnSchB.UseVisualStyleBackColor = True
        '
        'btnSchC
        '
        Me.btnSchC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchC.Location = New System.Drawing.Point(343, 0)
        Me.btnSchC.Name = "btnSchC"
        Me.btnSchC.Size = New System.Drawing.Size(70, 20)
        Me.btnSchC.TabIndex = 23
        Me.btnSchC.Text = "Sch.C"
        Me.btnSchC.UseVisualStyleBackColor = True
        '
        'btnSchD
        '
        Me.btnSchD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchD.Location = New System.Drawing.Point(414, 0)
        Me.btnSchD.Name = "btnSchD"
        Me.btnSchD.Size = New System.Drawing.Size(70, 20)
        Me.btnSchD.TabIndex = 22
        Me.btnSchD.Text = "Sch.D"
        Me.btnSchD.UseVisualStyleBackColor = True
        '
        'btnActs
        '
        Me.btnActs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnActs.Location = New System.Drawing.Point(202, 20)
        Me.btnActs.Name = "btnActs"
        Me.btnActs.Size = New System.Drawing.Size(70, 20)
        Me.btnActs.TabIndex = 26
        Me.btnActs.Text = "Acts"
        Me.btnActs.UseVisualStyleBackColor = True
        '
        'BtnNotification
        '
        Me.BtnNotification.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNotification.Location = New System.Drawing.Point(485, 20)
        Me.BtnNotification.Name = "BtnNotification"
        Me.BtnNotification.Size = New System.Drawing.Size(70, 20)
        Me.BtnNotification.TabIndex = 29
        Me.BtnNotification.Text = "Notification"
        Me.BtnNotification.UseVisualStyleBackColor = True
        '
        'BtnRules
        '
        Me.BtnRules.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRules.Location = New System.Drawing.Point(272, 20)
        Me.BtnRules.Name = "BtnRules"
        Me.BtnRules.Size = New System.Drawing.Size(70, 20)
        Me.BtnRules.TabIndex = 25
        Me.BtnRules.Text = "Rules"
        Me.BtnRules.UseVisualStyleBackColor = True
        '
        'BtnDDQ
        '
        Me.BtnDDQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDDQ.Location = New System.Drawing.Point(343, 20)
        Me.BtnDDQ.Name = "BtnDDQ"
        Me.BtnDDQ.Size = New System.Drawing.Size(70, 20)
        Me.BtnDDQ.TabIndex = 28
        Me.BtnDDQ.Text = "DDQs"
        Me.BtnDDQ.UseVisualStyleBackColor = True
        '
        'BtnCirculars
        '
        Me.BtnCirculars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnCirculars.Location = New System.Drawing.Point(414, 20)
        Me.BtnCirculars.Name = "BtnCirculars"
        Me.BtnCirculars.Size = New System.Drawing.Size(70, 20)
        Me.BtnCirculars.TabIndex = 27
        Me.BtnCirculars.Text = "Circular"
        Me.BtnCirculars.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.AddExtension = False
        Me.SaveFileDialog1.DefaultExt = "*.html"
        '
        'btnalpSch
        '
        Me.btnalpSch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnalpSch.Location = New System.Drawing.Point(554, 0)
        Me.btnalpSch.Name = "btnalpSch"
        Me.btnalpSch.Size = New System.Drawing.Size(109, 20)
        Me.btnalpSch.TabIndex = 31
        Me.btnalpSch.Text = "Alp.index(Schedule)"
        Me.btnalpSch.UseVisualStyleBackColor = True
        '
        'BtnMforms
        '
        Me.BtnMforms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnMforms.Location = New System.Drawing.Point(789, 20)
        Me.BtnMforms.Name = "BtnMforms"
        Me.BtnMforms.Size = New System.Drawing.Size(81, 20)
        Me.BtnMforms.TabIndex = 34
        Me.BtnMforms.Text = "Misc.Forms"
        Me.BtnMforms.UseVisualStyleBackColor = True
        '
        'BtnAlpComm
        '
        Me.BtnAlpComm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnAlpComm.Location = New System.Drawing.Point(663, 0)
        Me.BtnAlpComm.Name = "BtnAlpComm"
        Me.BtnAlpComm.Size = New System.Drawing.Size(115, 20)
        Me.BtnAlpComm.TabIndex = 30
        Me.BtnAlpComm.Text = "Alp.index(Commodity)"
        Me.BtnAlpComm.UseVisualStyleBackColor = True
        '
        'BtnNForms
        '
        Me.BtnNForms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNForms.Location = New System.Drawing.Point(705, 20)
        Me.BtnNForms.Name = "BtnNForms"
        Me.BtnNForms.Size = New System.Drawing.Size(84, 20)
        Me.BtnNForms.TabIndex = 35
        Me.BtnNForms.Text = "Forms(Noti)"
        Me.BtnNForms.UseVisualStyleBackColor = True
        '
        'BtnLists
        '
        Me.BtnLists.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnLists.Location = New System.Drawing.Point(554, 19)
        Me.BtnLists.Name = "BtnLists"
        Me.BtnLists.Size = New System.Drawing.Size(78, 20)
        Me.BtnLists.TabIndex = 36
        Me.BtnLists.Text = "Lists"
        Me.BtnLists.UseVisualStyleBackColor = True
        '
        'BtnRforms
        '
        Me.BtnRforms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnRforms.Location = New System.Drawing.Point(632, 19)
        Me.BtnRforms.Name = "BtnRforms"
        Me.BtnRforms.Size = New System.Drawing.Size(74, 20)
        Me.BtnRforms.TabIndex = 37
        Me.BtnRforms.Text = "Forms(Rules)"
        Me.BtnRforms.UseVisualStyleBackColor = True
        '
        'btnIntCirculars
        '
        Me.btnIntCirculars.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIntCirculars.Location = New System.Drawing.Point(777, 0)
        Me.btnIntCirculars.Name = "btnIntCirculars"
        Me.btnIntCirculars.Size = New System.Drawing.Size(93, 20)
        Me.btnIntCirculars.TabIndex = 38
        Me.btnIntCirculars.Text = "Internal Circulars"
        Me.btnIntCirculars.UseVisualStyleBackColor = True
        '
        'frmEntireView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(909, 467)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnIntCirculars)
        Me.Controls.Add(Me.BtnRforms)
        Me.Controls.Add(Me.BtnLists)
        Me.Controls.Add(Me.BtnNForms)
        Me.Controls.Add(Me.btnalpSch)
        Me.Controls.Add(Me.BtnMforms)
        Me.Controls.Add(Me.BtnAlpComm)
        Me.Controls.Add(Me.btnActs)
        Me.Controls.Add(Me.BtnNotification)
        Me.Controls.Add(Me.BtnRules)
        Me.Controls.Add(Me.BtnDDQ)
        Me.Controls.Add(Me.BtnCirculars)
        Me.Controls.Add(Me.btnSchA)
        Me.Controls.Add(Me.btnSchE)
        Me.Controls.Add(Me.btnSchB)
        Me.Controls.Add(Me.btnSchC)
        Me.Controls.Add(Me.btnSchD)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.WebBrowser)
        Me.Name = "frmEntireView"
        Me.Text = "Entire View"
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser As System.Windows.Forms.WebBrowser
    Public WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolsave As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolclose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSchA As System.Windows.Forms.Button
    Friend WithEvents btnSchE As System.Windows.Forms.Button
    Friend WithEvents btnSchB As System.Windows.Forms.Button
    Friend WithEvents btnSchC As System.Windows.Forms.Button
    Friend WithEvents btnSchD As System.Windows.Forms.Button
    Friend WithEvents btnActs As System.Windows.Forms.Button
    Friend WithEvents BtnNotification As System.Windows.Forms.Button
    Friend WithEvents BtnRules As System.Windows.Forms.Button
    Friend WithEvents BtnDDQ As System.Windows.Forms.Button
    Friend WithEvents BtnCirculars As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnalpSch As System.Windows.Forms.Button
    Friend WithEvents BtnMforms As System.Windows.Forms.Button
    Friend WithEvents BtnAlpComm As System.Windows.Forms.Button
    Friend WithEvents BtnNForms As System.Windows.Forms.Button
    Friend WithEvents BtnLists As System.Windows.Forms.Button
    Friend WithEvents BtnRforms As System.Windows.Forms.Button
    Friend WithEvents btntext As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SmallestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SmallerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MediemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LargestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnIntCirculars As System.Windows.Forms.Button
End Class
