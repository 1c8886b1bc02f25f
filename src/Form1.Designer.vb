<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DO5 = New System.Windows.Forms.PictureBox()
        Me.DO6 = New System.Windows.Forms.PictureBox()
        Me.DO7 = New System.Windows.Forms.PictureBox()
        Me.DO4 = New System.Windows.Forms.PictureBox()
        Me.DO3 = New System.Windows.Forms.PictureBox()
        Me.DI7 = New System.Windows.Forms.PictureBox()
        Me.DI6 = New System.Windows.Forms.PictureBox()
        Me.DI5 = New System.Windows.Forms.PictureBox()
        Me.DI4 = New System.Windows.Forms.PictureBox()
        Me.DO2 = New System.Windows.Forms.PictureBox()
        Me.DO1 = New System.Windows.Forms.PictureBox()
        Me.timer1 = New System.Windows.Forms.Timer()
        Me.closebtn = New System.Windows.Forms.Button()
        Me.openbtn = New System.Windows.Forms.Button()
        Me.DO0 = New System.Windows.Forms.PictureBox()
        Me.DI3 = New System.Windows.Forms.PictureBox()
        Me.DI2 = New System.Windows.Forms.PictureBox()
        Me.DI1 = New System.Windows.Forms.PictureBox()
        Me.DI0 = New System.Windows.Forms.PictureBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.label9 = New System.Windows.Forms.Label()
        Me.sbcmb = New System.Windows.Forms.ComboBox()
        Me.ptycmb = New System.Windows.Forms.ComboBox()
        Me.dbcmb = New System.Windows.Forms.ComboBox()
        Me.baudcmb = New System.Windows.Forms.ComboBox()
        Me.comcmb = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'DO5
        '
        Me.DO5.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO5.Location = New System.Drawing.Point(344, 185)
        Me.DO5.Name = "DO5"
        Me.DO5.Size = New System.Drawing.Size(52, 49)
        Me.DO5.Tag = "5"
        '
        'DO6
        '
        Me.DO6.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO6.Location = New System.Drawing.Point(402, 185)
        Me.DO6.Name = "DO6"
        Me.DO6.Size = New System.Drawing.Size(52, 49)
        Me.DO6.Tag = "6"
        '
        'DO7
        '
        Me.DO7.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO7.Location = New System.Drawing.Point(460, 185)
        Me.DO7.Name = "DO7"
        Me.DO7.Size = New System.Drawing.Size(52, 49)
        Me.DO7.Tag = "7"
        '
        'DO4
        '
        Me.DO4.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO4.Location = New System.Drawing.Point(286, 185)
        Me.DO4.Name = "DO4"
        Me.DO4.Size = New System.Drawing.Size(52, 49)
        Me.DO4.Tag = "4"
        '
        'DO3
        '
        Me.DO3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO3.Location = New System.Drawing.Point(228, 185)
        Me.DO3.Name = "DO3"
        Me.DO3.Size = New System.Drawing.Size(52, 49)
        Me.DO3.Tag = "3"
        '
        'DI7
        '
        Me.DI7.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI7.Location = New System.Drawing.Point(460, 91)
        Me.DI7.Name = "DI7"
        Me.DI7.Size = New System.Drawing.Size(52, 49)
        '
        'DI6
        '
        Me.DI6.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI6.Location = New System.Drawing.Point(402, 91)
        Me.DI6.Name = "DI6"
        Me.DI6.Size = New System.Drawing.Size(52, 49)
        '
        'DI5
        '
        Me.DI5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI5.Location = New System.Drawing.Point(344, 91)
        Me.DI5.Name = "DI5"
        Me.DI5.Size = New System.Drawing.Size(52, 49)
        '
        'DI4
        '
        Me.DI4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI4.Location = New System.Drawing.Point(286, 91)
        Me.DI4.Name = "DI4"
        Me.DI4.Size = New System.Drawing.Size(52, 49)
        '
        'DO2
        '
        Me.DO2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO2.Location = New System.Drawing.Point(170, 185)
        Me.DO2.Name = "DO2"
        Me.DO2.Size = New System.Drawing.Size(52, 49)
        Me.DO2.Tag = "2"
        '
        'DO1
        '
        Me.DO1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO1.Location = New System.Drawing.Point(112, 185)
        Me.DO1.Name = "DO1"
        Me.DO1.Size = New System.Drawing.Size(52, 49)
        Me.DO1.Tag = "1"
        '
        'closebtn
        '
        Me.closebtn.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.closebtn.Location = New System.Drawing.Point(518, 185)
        Me.closebtn.Name = "closebtn"
        Me.closebtn.Size = New System.Drawing.Size(135, 41)
        Me.closebtn.TabIndex = 213
        Me.closebtn.Text = "Close COM"
        '
        'openbtn
        '
        Me.openbtn.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.openbtn.Location = New System.Drawing.Point(518, 91)
        Me.openbtn.Name = "openbtn"
        Me.openbtn.Size = New System.Drawing.Size(135, 43)
        Me.openbtn.TabIndex = 212
        Me.openbtn.Text = "Open COM"
        '
        'DO0
        '
        Me.DO0.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DO0.Location = New System.Drawing.Point(54, 185)
        Me.DO0.Name = "DO0"
        Me.DO0.Size = New System.Drawing.Size(52, 49)
        Me.DO0.Tag = "0"
        '
        'DI3
        '
        Me.DI3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI3.Location = New System.Drawing.Point(228, 91)
        Me.DI3.Name = "DI3"
        Me.DI3.Size = New System.Drawing.Size(52, 49)
        '
        'DI2
        '
        Me.DI2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI2.Location = New System.Drawing.Point(170, 91)
        Me.DI2.Name = "DI2"
        Me.DI2.Size = New System.Drawing.Size(52, 49)
        '
        'DI1
        '
        Me.DI1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI1.Location = New System.Drawing.Point(112, 91)
        Me.DI1.Name = "DI1"
        Me.DI1.Size = New System.Drawing.Size(52, 49)
        '
        'DI0
        '
        Me.DI0.BackColor = System.Drawing.SystemColors.ControlDark
        Me.DI0.Location = New System.Drawing.Point(54, 91)
        Me.DI0.Name = "DI0"
        Me.DI0.Size = New System.Drawing.Size(52, 49)
        '
        'label8
        '
        Me.label8.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.label8.Location = New System.Drawing.Point(7, 185)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(39, 23)
        Me.label8.Text = "DO"
        '
        'label9
        '
        Me.label9.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.label9.Location = New System.Drawing.Point(7, 91)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(33, 23)
        Me.label9.Text = "DI"
        '
        'sbcmb
        '
        Me.sbcmb.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.sbcmb.Items.Add("1")
        Me.sbcmb.Items.Add("2")
        Me.sbcmb.Location = New System.Drawing.Point(88, 53)
        Me.sbcmb.Name = "sbcmb"
        Me.sbcmb.Size = New System.Drawing.Size(66, 26)
        Me.sbcmb.TabIndex = 211
        '
        'ptycmb
        '
        Me.ptycmb.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ptycmb.Items.Add("None")
        Me.ptycmb.Items.Add("Even")
        Me.ptycmb.Items.Add("Odd")
        Me.ptycmb.Location = New System.Drawing.Point(522, 16)
        Me.ptycmb.Name = "ptycmb"
        Me.ptycmb.Size = New System.Drawing.Size(91, 26)
        Me.ptycmb.TabIndex = 210
        '
        'dbcmb
        '
        Me.dbcmb.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.dbcmb.Items.Add("8")
        Me.dbcmb.Location = New System.Drawing.Point(402, 19)
        Me.dbcmb.Name = "dbcmb"
        Me.dbcmb.Size = New System.Drawing.Size(52, 26)
        Me.dbcmb.TabIndex = 209
        '
        'baudcmb
        '
        Me.baudcmb.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.baudcmb.Items.Add("115200")
        Me.baudcmb.Location = New System.Drawing.Point(213, 20)
        Me.baudcmb.Name = "baudcmb"
        Me.baudcmb.Size = New System.Drawing.Size(100, 26)
        Me.baudcmb.TabIndex = 208
        '
        'comcmb
        '
        Me.comcmb.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.comcmb.Location = New System.Drawing.Point(62, 19)
        Me.comcmb.Name = "comcmb"
        Me.comcmb.Size = New System.Drawing.Size(93, 26)
        Me.comcmb.TabIndex = 207
        '
        'label5
        '
        Me.label5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label5.Location = New System.Drawing.Point(7, 57)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(75, 23)
        Me.label5.Text = "Stop Bit"
        '
        'label4
        '
        Me.label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label4.Location = New System.Drawing.Point(460, 19)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(56, 23)
        Me.label4.Text = "Parity"
        '
        'label3
        '
        Me.label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label3.Location = New System.Drawing.Point(320, 23)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(76, 23)
        Me.label3.Text = "Data Bit"
        '
        'label2
        '
        Me.label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label2.Location = New System.Drawing.Point(161, 22)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(59, 23)
        Me.label2.Text = "Baud."
        '
        'label1
        '
        Me.label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.label1.Location = New System.Drawing.Point(7, 22)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(47, 23)
        Me.label1.Text = "Com"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(660, 251)
        Me.Controls.Add(Me.DO5)
        Me.Controls.Add(Me.DO6)
        Me.Controls.Add(Me.DO7)
        Me.Controls.Add(Me.DO4)
        Me.Controls.Add(Me.DO3)
        Me.Controls.Add(Me.DI7)
        Me.Controls.Add(Me.DI6)
        Me.Controls.Add(Me.DI5)
        Me.Controls.Add(Me.DI4)
        Me.Controls.Add(Me.DO2)
        Me.Controls.Add(Me.DO1)
        Me.Controls.Add(Me.closebtn)
        Me.Controls.Add(Me.openbtn)
        Me.Controls.Add(Me.DO0)
        Me.Controls.Add(Me.DI3)
        Me.Controls.Add(Me.DI2)
        Me.Controls.Add(Me.DI1)
        Me.Controls.Add(Me.DI0)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.label9)
        Me.Controls.Add(Me.sbcmb)
        Me.Controls.Add(Me.ptycmb)
        Me.Controls.Add(Me.dbcmb)
        Me.Controls.Add(Me.baudcmb)
        Me.Controls.Add(Me.comcmb)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Name = "Form1"
        Me.Text = "XV107_Modbus_RTU_Master_VB_demo"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DO5 As System.Windows.Forms.PictureBox
    Private WithEvents DO6 As System.Windows.Forms.PictureBox
    Private WithEvents DO7 As System.Windows.Forms.PictureBox
    Private WithEvents DO4 As System.Windows.Forms.PictureBox
    Private WithEvents DO3 As System.Windows.Forms.PictureBox
    Private WithEvents DI7 As System.Windows.Forms.PictureBox
    Private WithEvents DI6 As System.Windows.Forms.PictureBox
    Private WithEvents DI5 As System.Windows.Forms.PictureBox
    Private WithEvents DI4 As System.Windows.Forms.PictureBox
    Private WithEvents DO2 As System.Windows.Forms.PictureBox
    Private WithEvents DO1 As System.Windows.Forms.PictureBox
    Private WithEvents timer1 As System.Windows.Forms.Timer
    Private WithEvents closebtn As System.Windows.Forms.Button
    Private WithEvents openbtn As System.Windows.Forms.Button
    Private WithEvents DO0 As System.Windows.Forms.PictureBox
    Private WithEvents DI3 As System.Windows.Forms.PictureBox
    Private WithEvents DI2 As System.Windows.Forms.PictureBox
    Private WithEvents DI1 As System.Windows.Forms.PictureBox
    Private WithEvents DI0 As System.Windows.Forms.PictureBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents sbcmb As System.Windows.Forms.ComboBox
    Private WithEvents ptycmb As System.Windows.Forms.ComboBox
    Private WithEvents dbcmb As System.Windows.Forms.ComboBox
    Private WithEvents baudcmb As System.Windows.Forms.ComboBox
    Private WithEvents comcmb As System.Windows.Forms.ComboBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label

End Class
