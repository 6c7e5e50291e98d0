Partial Public Class NFNameOpti
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NUDStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TB1 As System.Windows.Forms.TextBox
    Friend WithEvents TB2 As System.Windows.Forms.TextBox
    Friend WithEvents TB3 As System.Windows.Forms.TextBox
    Friend WithEvents TB4 As System.Windows.Forms.TextBox
    Friend WithEvents TB5 As System.Windows.Forms.TextBox
    Friend WithEvents TB6 As System.Windows.Forms.TextBox
    Friend WithEvents TB7 As System.Windows.Forms.TextBox
    Friend WithEvents TB8 As System.Windows.Forms.TextBox
    Friend WithEvents TB9 As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.NUDStart = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.NUDNumber = New System.Windows.Forms.NumericUpDown
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TB9 = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TB8 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TB7 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TB6 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TB5 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TB4 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TB3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TB2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TB1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        CType(Me.NUDStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(16, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(168, 24)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "按插入文字重命名"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "文件名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(72, 40)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(112, 21)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "起始数"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUDStart
        '
        Me.NUDStart.Location = New System.Drawing.Point(72, 64)
        Me.NUDStart.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUDStart.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.NUDStart.Name = "NUDStart"
        Me.NUDStart.Size = New System.Drawing.Size(56, 21)
        Me.NUDStart.TabIndex = 2
        Me.NUDStart.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 24)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "序号位数"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUDNumber
        '
        Me.NUDNumber.Location = New System.Drawing.Point(72, 88)
        Me.NUDNumber.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUDNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDNumber.Name = "NUDNumber"
        Me.NUDNumber.Size = New System.Drawing.Size(56, 21)
        Me.NUDNumber.TabIndex = 3
        Me.NUDNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(1, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(192, 8)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(32, 168)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "确定 "
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(112, 168)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 24)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "取消"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(8, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(176, 30)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "注:文件名用""/N""来设置序号插入点,可设多个插入点"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TB9)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.TB8)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TB7)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.TB6)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.TB5)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TB4)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TB3)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.TB2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TB1)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(5, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 88)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "非法字符替换"
        Me.GroupBox2.Visible = False
        '
        'TB9
        '
        Me.TB9.Location = New System.Drawing.Point(146, 64)
        Me.TB9.MaxLength = 1
        Me.TB9.Name = "TB9"
        Me.TB9.Size = New System.Drawing.Size(21, 21)
        Me.TB9.TabIndex = 17
        Me.TB9.Text = "|"
        Me.TB9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(130, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(16, 22)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "|"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB8
        '
        Me.TB8.Location = New System.Drawing.Point(90, 64)
        Me.TB8.MaxLength = 1
        Me.TB8.Name = "TB8"
        Me.TB8.Size = New System.Drawing.Size(21, 21)
        Me.TB8.TabIndex = 15
        Me.TB8.Text = ">"
        Me.TB8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(74, 64)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(16, 22)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = ">"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB7
        '
        Me.TB7.Location = New System.Drawing.Point(34, 64)
        Me.TB7.MaxLength = 1
        Me.TB7.Name = "TB7"
        Me.TB7.Size = New System.Drawing.Size(21, 21)
        Me.TB7.TabIndex = 13
        Me.TB7.Text = "<"
        Me.TB7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(18, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(16, 22)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "<"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB6
        '
        Me.TB6.Location = New System.Drawing.Point(146, 40)
        Me.TB6.MaxLength = 1
        Me.TB6.Name = "TB6"
        Me.TB6.Size = New System.Drawing.Size(21, 21)
        Me.TB6.TabIndex = 11
        Me.TB6.Text = """"
        Me.TB6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(130, 40)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(16, 24)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = """"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB5
        '
        Me.TB5.Location = New System.Drawing.Point(90, 40)
        Me.TB5.MaxLength = 1
        Me.TB5.Name = "TB5"
        Me.TB5.Size = New System.Drawing.Size(21, 21)
        Me.TB5.TabIndex = 9
        Me.TB5.Text = "?"
        Me.TB5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(74, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(16, 24)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "?"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB4
        '
        Me.TB4.Location = New System.Drawing.Point(34, 40)
        Me.TB4.MaxLength = 1
        Me.TB4.Name = "TB4"
        Me.TB4.Size = New System.Drawing.Size(21, 21)
        Me.TB4.TabIndex = 7
        Me.TB4.Text = "*"
        Me.TB4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(18, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 24)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "*"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB3
        '
        Me.TB3.Location = New System.Drawing.Point(146, 16)
        Me.TB3.MaxLength = 1
        Me.TB3.Name = "TB3"
        Me.TB3.Size = New System.Drawing.Size(21, 21)
        Me.TB3.TabIndex = 5
        Me.TB3.Text = ":"
        Me.TB3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(130, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 24)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = ":"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB2
        '
        Me.TB2.Location = New System.Drawing.Point(90, 16)
        Me.TB2.MaxLength = 1
        Me.TB2.Name = "TB2"
        Me.TB2.Size = New System.Drawing.Size(21, 21)
        Me.TB2.TabIndex = 3
        Me.TB2.Text = "/"
        Me.TB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(74, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 24)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "/"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB1
        '
        Me.TB1.Location = New System.Drawing.Point(34, 17)
        Me.TB1.MaxLength = 1
        Me.TB1.Name = "TB1"
        Me.TB1.Size = New System.Drawing.Size(21, 21)
        Me.TB1.TabIndex = 1
        Me.TB1.Text = "\"
        Me.TB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(18, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 24)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "\"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NFNameOpti
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(194, 200)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.NUDNumber)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NUDStart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NFNameOpti"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "重命名详细设置"
        CType(Me.NUDStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
