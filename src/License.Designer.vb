<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class License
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtClientName = New System.Windows.Forms.TextBox()
        Me.txtNode = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.txtProductNo = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.lblmachineCode = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 49)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Client Name :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(82, 90)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nodes :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(47, 129)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Product No. :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 169)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Machine Code :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(44, 208)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "License Key :"
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(151, 46)
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Size = New System.Drawing.Size(265, 22)
        Me.txtClientName.TabIndex = 5
        '
        'txtNode
        '
        Me.txtNode.Location = New System.Drawing.Point(151, 87)
        Me.txtNode.Name = "txtNode"
        Me.txtNode.Size = New System.Drawing.Size(100, 22)
        Me.txtNode.TabIndex = 6
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(152, 205)
        Me.Text1.MaxLength = 4
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(54, 22)
        Me.Text1.TabIndex = 8
        '
        'txtProductNo
        '
        Me.txtProductNo.Location = New System.Drawing.Point(151, 126)
        Me.txtProductNo.Name = "txtProductNo"
        Me.txtProductNo.Size = New System.Drawing.Size(195, 22)
        Me.txtProductNo.TabIndex = 7
        '
        'Text3
        '
        Me.Text3.Location = New System.Drawing.Point(292, 205)
        Me.Text3.MaxLength = 4
        Me.Text3.Name = "Text3"
        Me.Text3.Size = New System.Drawing.Size(54, 22)
        Me.Text3.TabIndex = 10
        '
        'Text4
        '
        Me.Text4.Location = New System.Drawing.Point(362, 205)
        Me.Text4.MaxLength = 4
        Me.Text4.Name = "Text4"
        Me.Text4.Size = New System.Drawing.Size(54, 22)
        Me.Text4.TabIndex = 11
        '
        'Text5
        '
        Me.Text5.Location = New System.Drawing.Point(316, 272)
        Me.Text5.Name = "Text5"
        Me.Text5.Size = New System.Drawing.Size(100, 22)
        Me.Text5.TabIndex = 15
        Me.Text5.Visible = False
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(222, 205)
        Me.Text2.MaxLength = 4
        Me.Text2.Name = "Text2"
        Me.Text2.Size = New System.Drawing.Size(54, 22)
        Me.Text2.TabIndex = 9
        '
        'lblmachineCode
        '
        Me.lblmachineCode.AutoSize = True
        Me.lblmachineCode.Location = New System.Drawing.Point(151, 169)
        Me.lblmachineCode.Name = "lblmachineCode"
        Me.lblmachineCode.Size = New System.Drawing.Size(55, 16)
        Me.lblmachineCode.TabIndex = 13
        Me.lblmachineCode.Text = "Label6"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(176, 266)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 34)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'License
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 326)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblmachineCode)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.Text5)
        Me.Controls.Add(Me.Text4)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.txtProductNo)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.txtNode)
        Me.Controls.Add(Me.txtClientName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "License"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtClientName As System.Windows.Forms.TextBox
    Friend WithEvents txtNode As System.Windows.Forms.TextBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents txtProductNo As System.Windows.Forms.TextBox
    Friend WithEvents Text3 As System.Windows.Forms.TextBox
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Text2 As System.Windows.Forms.TextBox
    Friend WithEvents lblmachineCode As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
