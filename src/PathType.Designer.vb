Partial Class PathType
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CBSon As System.Windows.Forms.CheckBox
    Friend WithEvents CB1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB3 As System.Windows.Forms.CheckBox

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CBSon = New System.Windows.Forms.CheckBox
        Me.CB1 = New System.Windows.Forms.CheckBox
        Me.CB2 = New System.Windows.Forms.CheckBox
        Me.CB3 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'CBSon
        '
        Me.CBSon.Location = New System.Drawing.Point(16, 8)
        Me.CBSon.Name = "CBSon"
        Me.CBSon.Size = New System.Drawing.Size(112, 24)
        Me.CBSon.TabIndex = 0
        Me.CBSon.Text = "搜索子文件夹"
        '
        'CB1
        '
        Me.CB1.Checked = True
        Me.CB1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB1.Location = New System.Drawing.Point(16, 40)
        Me.CB1.Name = "CB1"
        Me.CB1.Size = New System.Drawing.Size(112, 24)
        Me.CB1.TabIndex = 1
        Me.CB1.Text = "搜索JPG文件"
        '
        'CB2
        '
        Me.CB2.Location = New System.Drawing.Point(16, 64)
        Me.CB2.Name = "CB2"
        Me.CB2.Size = New System.Drawing.Size(112, 24)
        Me.CB2.TabIndex = 2
        Me.CB2.Text = "搜索GIF文件"
        '
        'CB3
        '
        Me.CB3.Location = New System.Drawing.Point(16, 88)
        Me.CB3.Name = "CB3"
        Me.CB3.Size = New System.Drawing.Size(112, 24)
        Me.CB3.TabIndex = 3
        Me.CB3.Text = "搜索BMP文件"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(1, 120)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 8)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(17, 136)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(40, 24)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "确定"
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(81, 136)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(40, 24)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "取消"
        '
        'PathType
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(138, 168)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CB3)
        Me.Controls.Add(Me.CB2)
        Me.Controls.Add(Me.CB1)
        Me.Controls.Add(Me.CBSon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PathType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "如何查找路径"
        Me.ResumeLayout(False)

    End Sub

End Class
