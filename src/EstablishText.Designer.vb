Partial Public Class EstablishText
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
          If Not (components Is Nothing) Then
             components.Dispose()
          End If
       End If
       MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    'Windows 窗体设计器所必需的
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BuOK As System.Windows.Forms.Button
    Friend WithEvents BuCancel As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents BFont As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BColor As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BDStyle As System.Windows.Forms.Button
    Friend WithEvents BSStyle As System.Windows.Forms.Button
    Friend WithEvents CBStyle As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents RColor As System.Windows.Forms.Button
    Friend WithEvents LRColor As System.Windows.Forms.Label

    '注意:以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '它可以在 Windows 窗体设计保持自由状态。不要使用代码编辑器来修改它。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BDStyle = New System.Windows.Forms.Button
        Me.BSStyle = New System.Windows.Forms.Button
        Me.CBStyle = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.BFont = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.BuOK = New System.Windows.Forms.Button
        Me.BuCancel = New System.Windows.Forms.Button
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.BColor = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.RColor = New System.Windows.Forms.Button
        Me.LRColor = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BDStyle)
        Me.GroupBox1.Controls.Add(Me.BSStyle)
        Me.GroupBox1.Controls.Add(Me.CBStyle)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Button6)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 136)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "插入文字表达式"
        '
        'BDStyle
        '
        Me.BDStyle.Location = New System.Drawing.Point(288, 104)
        Me.BDStyle.Name = "BDStyle"
        Me.BDStyle.Size = New System.Drawing.Size(40, 24)
        Me.BDStyle.TabIndex = 12
        Me.BDStyle.Text = "删除"
        '
        'BSStyle
        '
        Me.BSStyle.Location = New System.Drawing.Point(248, 104)
        Me.BSStyle.Name = "BSStyle"
        Me.BSStyle.Size = New System.Drawing.Size(40, 24)
        Me.BSStyle.TabIndex = 11
        Me.BSStyle.Text = "保存"
        '
        'CBStyle
        '
        Me.CBStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBStyle.Location = New System.Drawing.Point(40, 104)
        Me.CBStyle.Name = "CBStyle"
        Me.CBStyle.Size = New System.Drawing.Size(200, 20)
        Me.CBStyle.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 24)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "样式"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(12, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(64, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "行号"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 24)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(328, 21)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = ""
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(76, 48)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(64, 24)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "文件名"
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Location = New System.Drawing.Point(140, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(64, 24)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "扩展文"
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Location = New System.Drawing.Point(204, 48)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(64, 24)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "创建日期"
        '
        'Button5
        '
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Location = New System.Drawing.Point(268, 48)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(64, 24)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "创建时间"
        '
        'Button6
        '
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Location = New System.Drawing.Point(12, 72)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(64, 24)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "修改日期"
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Location = New System.Drawing.Point(76, 72)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(64, 24)
        Me.Button7.TabIndex = 7
        Me.Button7.Text = "修改时间"
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Location = New System.Drawing.Point(140, 72)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(64, 24)
        Me.Button8.TabIndex = 8
        Me.Button8.Text = "当前日期"
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Location = New System.Drawing.Point(204, 72)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(64, 24)
        Me.Button9.TabIndex = 9
        Me.Button9.Text = "当前时间"
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(9, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(336, 8)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'BFont
        '
        Me.BFont.Location = New System.Drawing.Point(296, 160)
        Me.BFont.Name = "BFont"
        Me.BFont.Size = New System.Drawing.Size(48, 24)
        Me.BFont.TabIndex = 2
        Me.BFont.Text = "字体"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(8, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "注:请尽量不要使用多行文字"
        Me.Label1.Visible = False
        '
        'BuOK
        '
        Me.BuOK.Location = New System.Drawing.Point(81, 272)
        Me.BuOK.Name = "BuOK"
        Me.BuOK.Size = New System.Drawing.Size(56, 24)
        Me.BuOK.TabIndex = 4
        Me.BuOK.Text = "确 定"
        '
        'BuCancel
        '
        Me.BuCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BuCancel.Location = New System.Drawing.Point(217, 272)
        Me.BuCancel.Name = "BuCancel"
        Me.BuCancel.Size = New System.Drawing.Size(56, 24)
        Me.BuCancel.TabIndex = 5
        Me.BuCancel.Text = "取 消"
        '
        'BColor
        '
        Me.BColor.Location = New System.Drawing.Point(240, 160)
        Me.BColor.Name = "BColor"
        Me.BColor.Size = New System.Drawing.Size(48, 24)
        Me.BColor.TabIndex = 1
        Me.BColor.Text = "颜色"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(5, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(344, 64)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "文字字体,颜色"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.UseMnemonic = False
        '
        'RColor
        '
        Me.RColor.Location = New System.Drawing.Point(120, 160)
        Me.RColor.Name = "RColor"
        Me.RColor.Size = New System.Drawing.Size(72, 24)
        Me.RColor.TabIndex = 6
        Me.RColor.Text = "矩形颜色"
        '
        'LRColor
        '
        Me.LRColor.Location = New System.Drawing.Point(194, 160)
        Me.LRColor.Name = "LRColor"
        Me.LRColor.Size = New System.Drawing.Size(24, 24)
        Me.LRColor.TabIndex = 7
        '
        'EstablishText
        '
        Me.AcceptButton = Me.BuOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.BuCancel
        Me.ClientSize = New System.Drawing.Size(354, 304)
        Me.Controls.Add(Me.LRColor)
        Me.Controls.Add(Me.RColor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BColor)
        Me.Controls.Add(Me.BuOK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BFont)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BuCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EstablishText"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "插入文字详细设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
