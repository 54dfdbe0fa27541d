<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductActivation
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
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtAct4 = New System.Windows.Forms.TextBox
        Me.txtAct3 = New System.Windows.Forms.TextBox
        Me.txtAct2 = New System.Windows.Forms.TextBox
        Me.txtAct1 = New System.Windows.Forms.TextBox
        Me.txtSerialNo2 = New System.Windows.Forms.TextBox
        Me.txtSerialNo1 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblInstallNo = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyProductNoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnBack)
        Me.GroupBox1.Controls.Add(Me.btnOK)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtAct4)
        Me.GroupBox1.Controls.Add(Me.txtAct3)
        Me.GroupBox1.Controls.Add(Me.txtAct2)
        Me.GroupBox1.Controls.Add(Me.txtAct1)
        Me.GroupBox1.Controls.Add(Me.txtSerialNo2)
        Me.GroupBox1.Controls.Add(Me.txtSerialNo1)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.lblInstallNo)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(523, 329)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "License Details - Activation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(6, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(187, 14)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "License Details - Activation"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(190, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 14)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Login ID :"
        '
        'btnBack
        '
        Me.btnBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnBack.Location = New System.Drawing.Point(305, 278)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(67, 35)
        Me.btnBack.TabIndex = 35
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Silver
        Me.btnOK.Location = New System.Drawing.Point(190, 278)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 35)
        Me.btnOK.TabIndex = 34
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(329, 235)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 14)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "--"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(410, 236)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 14)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "--"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(248, 236)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 14)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "--"
        '
        'txtAct4
        '
        Me.txtAct4.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAct4.Location = New System.Drawing.Point(433, 232)
        Me.txtAct4.MaxLength = 4
        Me.txtAct4.Name = "txtAct4"
        Me.txtAct4.Size = New System.Drawing.Size(52, 23)
        Me.txtAct4.TabIndex = 15
        '
        'txtAct3
        '
        Me.txtAct3.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAct3.Location = New System.Drawing.Point(352, 231)
        Me.txtAct3.MaxLength = 4
        Me.txtAct3.Name = "txtAct3"
        Me.txtAct3.Size = New System.Drawing.Size(52, 23)
        Me.txtAct3.TabIndex = 14
        '
        'txtAct2
        '
        Me.txtAct2.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAct2.Location = New System.Drawing.Point(271, 231)
        Me.txtAct2.MaxLength = 4
        Me.txtAct2.Name = "txtAct2"
        Me.txtAct2.Size = New System.Drawing.Size(52, 23)
        Me.txtAct2.TabIndex = 13
        '
        'txtAct1
        '
        Me.txtAct1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAct1.Location = New System.Drawing.Point(190, 231)
        Me.txtAct1.MaxLength = 4
        Me.txtAct1.Name = "txtAct1"
        Me.txtAct1.Size = New System.Drawing.Size(52, 23)
        Me.txtAct1.TabIndex = 12
        '
        'txtSerialNo2
        '
        Me.txtSerialNo2.Location = New System.Drawing.Point(352, 132)
        Me.txtSerialNo2.MaxLength = 7
        Me.txtSerialNo2.Name = "txtSerialNo2"
        Me.txtSerialNo2.Size = New System.Drawing.Size(133, 22)
        Me.txtSerialNo2.TabIndex = 11
        '
        'txtSerialNo1
        '
        Me.txtSerialNo1.Location = New System.Drawing.Point(190, 132)
        Me.txtSerialNo1.MaxLength = 8
        Me.txtSerialNo1.Name = "txtSerialNo1"
        Me.txtSerialNo1.Size = New System.Drawing.Size(133, 22)
        Me.txtSerialNo1.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(329, 135)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 14)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "--"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 185)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(164, 14)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Product Installation No. :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(53, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 14)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Product Serial No. :"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(27, 235)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(154, 14)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Product Activation No. :"
        '
        'lblInstallNo
        '
        Me.lblInstallNo.AutoSize = True
        Me.lblInstallNo.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblInstallNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallNo.Location = New System.Drawing.Point(187, 171)
        Me.lblInstallNo.Name = "lblInstallNo"
        Me.lblInstallNo.Size = New System.Drawing.Size(311, 31)
        Me.lblInstallNo.TabIndex = 5
        Me.lblInstallNo.Text = "Product Installation No. :"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyProductNoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(167, 26)
        '
        'CopyProductNoToolStripMenuItem
        '
        Me.CopyProductNoToolStripMenuItem.Name = "CopyProductNoToolStripMenuItem"
        Me.CopyProductNoToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.CopyProductNoToolStripMenuItem.Text = "Copy Product No"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(113, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 14)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Login ID :"
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(433, 35)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(57, 14)
        Me.lblDate.TabIndex = 3
        Me.lblDate.Text = "--/--/----"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(381, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Date :"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(187, 35)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(37, 14)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "------"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(158, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dear Valued Customer :"
        '
        'frmProductActivation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(536, 339)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmProductActivation"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Activation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblInstallNo As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAct4 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct3 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct2 As System.Windows.Forms.TextBox
    Friend WithEvents txtAct1 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtSerialNo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyProductNoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
