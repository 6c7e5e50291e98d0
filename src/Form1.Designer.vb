Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton16 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.CBShortForWeb = New System.Windows.Forms.CheckBox
        Me.BView2 = New System.Windows.Forms.Button
        Me.TBPath2 = New System.Windows.Forms.TextBox
        Me.CBAnotSPic = New System.Windows.Forms.CheckBox
        Me.BPrefDown = New System.Windows.Forms.Label
        Me.BPrefUp = New System.Windows.Forms.Label
        Me.LBPreface = New System.Windows.Forms.ListBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.RBEffect5 = New System.Windows.Forms.RadioButton
        Me.RBEffect6 = New System.Windows.Forms.RadioButton
        Me.RBEffect4 = New System.Windows.Forms.RadioButton
        Me.RBEffect3 = New System.Windows.Forms.RadioButton
        Me.RBEffect2 = New System.Windows.Forms.RadioButton
        Me.RBEffect1 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.RBRectR = New System.Windows.Forms.RadioButton
        Me.RBRectL = New System.Windows.Forms.RadioButton
        Me.RBRectB = New System.Windows.Forms.RadioButton
        Me.RBRectT = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.RBResultInT4 = New System.Windows.Forms.RadioButton
        Me.RBResultInT3 = New System.Windows.Forms.RadioButton
        Me.RBResultInT2 = New System.Windows.Forms.RadioButton
        Me.RBResultInT1 = New System.Windows.Forms.RadioButton
        Me.CBRectAlign = New System.Windows.Forms.ComboBox
        Me.CBAddRect = New System.Windows.Forms.CheckBox
        Me.NUDInText2 = New System.Windows.Forms.NumericUpDown
        Me.LInText2 = New System.Windows.Forms.Label
        Me.NUDInText1 = New System.Windows.Forms.NumericUpDown
        Me.LInText1 = New System.Windows.Forms.Label
        Me.RBTextCB = New System.Windows.Forms.RadioButton
        Me.RBTextCT = New System.Windows.Forms.RadioButton
        Me.RBTextRB = New System.Windows.Forms.RadioButton
        Me.RBTextLB = New System.Windows.Forms.RadioButton
        Me.RBTextC = New System.Windows.Forms.RadioButton
        Me.RBTextRT = New System.Windows.Forms.RadioButton
        Me.RBTextLT = New System.Windows.Forms.RadioButton
        Me.Label11 = New System.Windows.Forms.Label
        Me.BEstablish = New System.Windows.Forms.Button
        Me.TBText = New System.Windows.Forms.TextBox
        Me.CBInText = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CBWaterPic = New System.Windows.Forms.CheckBox
        Me.NUDInPic2 = New System.Windows.Forms.NumericUpDown
        Me.LInPic2 = New System.Windows.Forms.Label
        Me.NUDInPic1 = New System.Windows.Forms.NumericUpDown
        Me.LInPic1 = New System.Windows.Forms.Label
        Me.RBPicCB = New System.Windows.Forms.RadioButton
        Me.RBPicCT = New System.Windows.Forms.RadioButton
        Me.RBPicRB = New System.Windows.Forms.RadioButton
        Me.RBPicLB = New System.Windows.Forms.RadioButton
        Me.RBPicC = New System.Windows.Forms.RadioButton
        Me.RBPicRT = New System.Windows.Forms.RadioButton
        Me.RBPicLT = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.TBPath1 = New System.Windows.Forms.TextBox
        Me.BView1 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.CBInPic = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RBPicSize4 = New System.Windows.Forms.RadioButton
        Me.RBPicSize3 = New System.Windows.Forms.RadioButton
        Me.NUDPicSize3 = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.NUDPicSize2 = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.RBPicSize2 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.NUDPicSize1 = New System.Windows.Forms.NumericUpDown
        Me.RBPicSize1 = New System.Windows.Forms.RadioButton
        Me.RBSaveFormat1 = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.LListDel = New System.Windows.Forms.Label
        Me.LListDown = New System.Windows.Forms.Label
        Me.LListUp = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.CBNewName = New System.Windows.Forms.CheckBox
        Me.BNameEstab = New System.Windows.Forms.Button
        Me.BNewName = New System.Windows.Forms.Button
        Me.RBSaveFormat2 = New System.Windows.Forms.RadioButton
        Me.RBSaveFormat3 = New System.Windows.Forms.RadioButton
        Me.RBSaveFormat4 = New System.Windows.Forms.RadioButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.NUDInText2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDInText1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NUDInPic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDInPic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUDPicSize3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDPicSize2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDPicSize1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton16, Me.ToolBarButton6, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9, Me.ToolBarButton10, Me.ToolBarButton11, Me.ToolBarButton12, Me.ToolBarButton14, Me.ToolBarButton15, Me.ToolBarButton13})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(50, 70)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(772, 85)
        Me.ToolBar1.TabIndex = 0
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 2
        Me.ToolBarButton1.Text = "打开"
        Me.ToolBarButton1.ToolTipText = "打开一个或多个文件"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.Text = "打开文件夹"
        Me.ToolBarButton2.ToolTipText = "打开文件夹里的所有图片文件"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 4
        Me.ToolBarButton4.Text = "开始处理"
        Me.ToolBarButton4.ToolTipText = "开始处理图片"
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Text = "处理所选"
        Me.ToolBarButton5.ToolTipText = "处理列表中选中的文件"
        Me.ToolBarButton5.Visible = False
        '
        'ToolBarButton16
        '
        Me.ToolBarButton16.ImageIndex = 0
        Me.ToolBarButton16.Text = "刷新"
        Me.ToolBarButton16.ToolTipText = "重新分析文件和生成插入文字,重命名"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 7
        Me.ToolBarButton7.Text = "导出"
        Me.ToolBarButton7.ToolTipText = "导出当前的配置"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 8
        Me.ToolBarButton8.Text = "导入"
        Me.ToolBarButton8.ToolTipText = "导入配置文件"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.ImageIndex = 3
        Me.ToolBarButton10.Text = "网页生成"
        Me.ToolBarButton10.ToolTipText = "对指定文件或文件夹生成网页缩略页面"
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.ImageIndex = 5
        Me.ToolBarButton11.Text = "网页设置"
        Me.ToolBarButton11.ToolTipText = "设置对生成网页缩略页面的设置"
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.ImageIndex = 9
        Me.ToolBarButton14.Text = "预览窗口"
        Me.ToolBarButton14.ToolTipText = "打一个窗口查看选中文件的处理所的效果"
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.ImageIndex = 6
        Me.ToolBarButton13.Text = "退出"
        Me.ToolBarButton13.ToolTipText = "退出"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(60, 60)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 484)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(772, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 1
        Me.StatusBar1.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel1.Text = "待处理统计"
        Me.StatusBarPanel1.Width = 76
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel2.Text = "还未打开任何文件!"
        Me.StatusBarPanel2.ToolTipText = "待处理文件数量"
        Me.StatusBarPanel2.Width = 120
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel3.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel3.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.Raised
        Me.StatusBarPanel3.Text = "没有选中文件!"
        Me.StatusBarPanel3.ToolTipText = "当前选中文件状态"
        Me.StatusBarPanel3.Width = 95
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel4.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel4.Text = "状态"
        Me.StatusBarPanel4.Width = 39
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel5.Text = "软件有问题登陆:Http://www.photosoft.example"
        Me.StatusBarPanel5.ToolTipText = "程序使用状态"
        Me.StatusBarPanel5.Width = 442
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CBShortForWeb)
        Me.Panel1.Controls.Add(Me.BView2)
        Me.Panel1.Controls.Add(Me.TBPath2)
        Me.Panel1.Controls.Add(Me.CBAnotSPic)
        Me.Panel1.Controls.Add(Me.BPrefDown)
        Me.Panel1.Controls.Add(Me.BPrefUp)
        Me.Panel1.Controls.Add(Me.LBPreface)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 85)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(772, 270)
        Me.Panel1.TabIndex = 2
        '
        'CBShortForWeb
        '
        Me.CBShortForWeb.Location = New System.Drawing.Point(392, 208)
        Me.CBShortForWeb.Name = "CBShortForWeb"
        Me.CBShortForWeb.Size = New System.Drawing.Size(112, 24)
        Me.CBShortForWeb.TabIndex = 5
        Me.CBShortForWeb.Text = "生成网页缩略"
        '
        'BView2
        '
        Me.BView2.Enabled = False
        Me.BView2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BView2.Location = New System.Drawing.Point(704, 240)
        Me.BView2.Name = "BView2"
        Me.BView2.Size = New System.Drawing.Size(56, 22)
        Me.BView2.TabIndex = 8
        Me.BView2.Text = "浏览"
        '
        'TBPath2
        '
        Me.TBPath2.Enabled = False
        Me.TBPath2.Location = New System.Drawing.Point(512, 240)
        Me.TBPath2.Name = "TBPath2"
        Me.TBPath2.Size = New System.Drawing.Size(184, 21)
        Me.TBPath2.TabIndex = 7
        Me.TBPath2.Text = ""
        '
        'CBAnotSPic
        '
        Me.CBAnotSPic.Location = New System.Drawing.Point(392, 240)
        Me.CBAnotSPic.Name = "CBAnotSPic"
        Me.CBAnotSPic.Size = New System.Drawing.Size(112, 24)
        Me.CBAnotSPic.TabIndex = 6
        Me.CBAnotSPic.Text = "将处理图片另存"
        '
        'BPrefDown
        '
        Me.BPrefDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BPrefDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BPrefDown.Location = New System.Drawing.Point(360, 232)
        Me.BPrefDown.Name = "BPrefDown"
        Me.BPrefDown.Size = New System.Drawing.Size(16, 24)
        Me.BPrefDown.TabIndex = 7
        Me.BPrefDown.Text = "∨"
        Me.BPrefDown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.BPrefDown, "下移")
        '
        'BPrefUp
        '
        Me.BPrefUp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BPrefUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BPrefUp.Location = New System.Drawing.Point(360, 208)
        Me.BPrefUp.Name = "BPrefUp"
        Me.BPrefUp.Size = New System.Drawing.Size(16, 24)
        Me.BPrefUp.TabIndex = 6
        Me.BPrefUp.Text = "∧"
        Me.BPrefUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.BPrefUp, "上移")
        '
        'LBPreface
        '
        Me.LBPreface.ItemHeight = 12
        Me.LBPreface.Items.AddRange(New Object() {"图片大小", "插入图片", "插入文字", "特效处理"})
        Me.LBPreface.Location = New System.Drawing.Point(288, 208)
        Me.LBPreface.Name = "LBPreface"
        Me.LBPreface.Size = New System.Drawing.Size(72, 52)
        Me.LBPreface.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(264, 208)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 56)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "处理顺序"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RBEffect5)
        Me.GroupBox4.Controls.Add(Me.RBEffect6)
        Me.GroupBox4.Controls.Add(Me.RBEffect4)
        Me.GroupBox4.Controls.Add(Me.RBEffect3)
        Me.GroupBox4.Controls.Add(Me.RBEffect2)
        Me.GroupBox4.Controls.Add(Me.RBEffect1)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 168)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(240, 88)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "特效处理"
        '
        'RBEffect5
        '
        Me.RBEffect5.Location = New System.Drawing.Point(16, 63)
        Me.RBEffect5.Name = "RBEffect5"
        Me.RBEffect5.Size = New System.Drawing.Size(104, 23)
        Me.RBEffect5.TabIndex = 4
        Me.RBEffect5.Text = "灰白底片效果"
        '
        'RBEffect6
        '
        Me.RBEffect6.Location = New System.Drawing.Point(128, 63)
        Me.RBEffect6.Name = "RBEffect6"
        Me.RBEffect6.Size = New System.Drawing.Size(104, 23)
        Me.RBEffect6.TabIndex = 5
        Me.RBEffect6.Text = "浮雕效果"
        '
        'RBEffect4
        '
        Me.RBEffect4.Location = New System.Drawing.Point(128, 39)
        Me.RBEffect4.Name = "RBEffect4"
        Me.RBEffect4.Size = New System.Drawing.Size(104, 23)
        Me.RBEffect4.TabIndex = 3
        Me.RBEffect4.Text = "底片效果"
        '
        'RBEffect3
        '
        Me.RBEffect3.Location = New System.Drawing.Point(16, 39)
        Me.RBEffect3.Name = "RBEffect3"
        Me.RBEffect3.Size = New System.Drawing.Size(104, 23)
        Me.RBEffect3.TabIndex = 2
        Me.RBEffect3.Text = "灰白效果"
        '
        'RBEffect2
        '
        Me.RBEffect2.Location = New System.Drawing.Point(128, 15)
        Me.RBEffect2.Name = "RBEffect2"
        Me.RBEffect2.Size = New System.Drawing.Size(104, 23)
        Me.RBEffect2.TabIndex = 1
        Me.RBEffect2.Text = "黑白效果"
        '
        'RBEffect1
        '
        Me.RBEffect1.Checked = True
        Me.RBEffect1.Location = New System.Drawing.Point(16, 15)
        Me.RBEffect1.Name = "RBEffect1"
        Me.RBEffect1.Size = New System.Drawing.Size(104, 23)
        Me.RBEffect1.TabIndex = 0
        Me.RBEffect1.TabStop = True
        Me.RBEffect1.Text = "无特效"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel6)
        Me.GroupBox3.Controls.Add(Me.Panel4)
        Me.GroupBox3.Controls.Add(Me.CBRectAlign)
        Me.GroupBox3.Controls.Add(Me.CBAddRect)
        Me.GroupBox3.Controls.Add(Me.NUDInText2)
        Me.GroupBox3.Controls.Add(Me.LInText2)
        Me.GroupBox3.Controls.Add(Me.NUDInText1)
        Me.GroupBox3.Controls.Add(Me.LInText1)
        Me.GroupBox3.Controls.Add(Me.RBTextCB)
        Me.GroupBox3.Controls.Add(Me.RBTextCT)
        Me.GroupBox3.Controls.Add(Me.RBTextRB)
        Me.GroupBox3.Controls.Add(Me.RBTextLB)
        Me.GroupBox3.Controls.Add(Me.RBTextC)
        Me.GroupBox3.Controls.Add(Me.RBTextRT)
        Me.GroupBox3.Controls.Add(Me.RBTextLT)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.BEstablish)
        Me.GroupBox3.Controls.Add(Me.TBText)
        Me.GroupBox3.Controls.Add(Me.CBInText)
        Me.GroupBox3.Location = New System.Drawing.Point(512, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(248, 224)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "插入文字"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.RBRectR)
        Me.Panel6.Controls.Add(Me.RBRectL)
        Me.Panel6.Controls.Add(Me.RBRectB)
        Me.Panel6.Controls.Add(Me.RBRectT)
        Me.Panel6.Enabled = False
        Me.Panel6.Location = New System.Drawing.Point(8, 200)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(232, 22)
        Me.Panel6.TabIndex = 14
        '
        'RBRectR
        '
        Me.RBRectR.Location = New System.Drawing.Point(184, 0)
        Me.RBRectR.Name = "RBRectR"
        Me.RBRectR.Size = New System.Drawing.Size(56, 24)
        Me.RBRectR.TabIndex = 3
        Me.RBRectR.Text = "右边"
        '
        'RBRectL
        '
        Me.RBRectL.Location = New System.Drawing.Point(128, 0)
        Me.RBRectL.Name = "RBRectL"
        Me.RBRectL.Size = New System.Drawing.Size(48, 24)
        Me.RBRectL.TabIndex = 2
        Me.RBRectL.Text = "左边"
        '
        'RBRectB
        '
        Me.RBRectB.Checked = True
        Me.RBRectB.Location = New System.Drawing.Point(64, 0)
        Me.RBRectB.Name = "RBRectB"
        Me.RBRectB.Size = New System.Drawing.Size(56, 24)
        Me.RBRectB.TabIndex = 1
        Me.RBRectB.TabStop = True
        Me.RBRectB.Text = "下面"
        '
        'RBRectT
        '
        Me.RBRectT.Location = New System.Drawing.Point(0, 0)
        Me.RBRectT.Name = "RBRectT"
        Me.RBRectT.Size = New System.Drawing.Size(56, 24)
        Me.RBRectT.TabIndex = 0
        Me.RBRectT.Text = "上面"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.RBResultInT4)
        Me.Panel4.Controls.Add(Me.RBResultInT3)
        Me.Panel4.Controls.Add(Me.RBResultInT2)
        Me.Panel4.Controls.Add(Me.RBResultInT1)
        Me.Panel4.Enabled = False
        Me.Panel4.Location = New System.Drawing.Point(8, 40)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(232, 40)
        Me.Panel4.TabIndex = 2
        '
        'RBResultInT4
        '
        Me.RBResultInT4.Location = New System.Drawing.Point(128, 16)
        Me.RBResultInT4.Name = "RBResultInT4"
        Me.RBResultInT4.Size = New System.Drawing.Size(72, 24)
        Me.RBResultInT4.TabIndex = 3
        Me.RBResultInT4.Text = "水印效果"
        '
        'RBResultInT3
        '
        Me.RBResultInT3.Location = New System.Drawing.Point(8, 16)
        Me.RBResultInT3.Name = "RBResultInT3"
        Me.RBResultInT3.Size = New System.Drawing.Size(72, 24)
        Me.RBResultInT3.TabIndex = 2
        Me.RBResultInT3.Text = "立体效果"
        '
        'RBResultInT2
        '
        Me.RBResultInT2.Location = New System.Drawing.Point(128, 0)
        Me.RBResultInT2.Name = "RBResultInT2"
        Me.RBResultInT2.Size = New System.Drawing.Size(72, 24)
        Me.RBResultInT2.TabIndex = 1
        Me.RBResultInT2.Text = "阴影效果"
        '
        'RBResultInT1
        '
        Me.RBResultInT1.Checked = True
        Me.RBResultInT1.Location = New System.Drawing.Point(8, 0)
        Me.RBResultInT1.Name = "RBResultInT1"
        Me.RBResultInT1.Size = New System.Drawing.Size(72, 24)
        Me.RBResultInT1.TabIndex = 0
        Me.RBResultInT1.TabStop = True
        Me.RBResultInT1.Text = "一般效果"
        '
        'CBRectAlign
        '
        Me.CBRectAlign.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBRectAlign.Enabled = False
        Me.CBRectAlign.Items.AddRange(New Object() {"向左对齐", "居中对齐", "向右对齐"})
        Me.CBRectAlign.Location = New System.Drawing.Point(144, 176)
        Me.CBRectAlign.Name = "CBRectAlign"
        Me.CBRectAlign.Size = New System.Drawing.Size(96, 20)
        Me.CBRectAlign.TabIndex = 13
        '
        'CBAddRect
        '
        Me.CBAddRect.Enabled = False
        Me.CBAddRect.Location = New System.Drawing.Point(8, 176)
        Me.CBAddRect.Name = "CBAddRect"
        Me.CBAddRect.TabIndex = 12
        Me.CBAddRect.Text = "添加文字矩形"
        '
        'NUDInText2
        '
        Me.NUDInText2.Enabled = False
        Me.NUDInText2.Location = New System.Drawing.Point(184, 144)
        Me.NUDInText2.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.NUDInText2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDInText2.Name = "NUDInText2"
        Me.NUDInText2.Size = New System.Drawing.Size(48, 21)
        Me.NUDInText2.TabIndex = 11
        Me.NUDInText2.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LInText2
        '
        Me.LInText2.Location = New System.Drawing.Point(184, 128)
        Me.LInText2.Name = "LInText2"
        Me.LInText2.Size = New System.Drawing.Size(56, 16)
        Me.LInText2.TabIndex = 26
        Me.LInText2.Text = "上边距离"
        '
        'NUDInText1
        '
        Me.NUDInText1.Enabled = False
        Me.NUDInText1.Location = New System.Drawing.Point(184, 104)
        Me.NUDInText1.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.NUDInText1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDInText1.Name = "NUDInText1"
        Me.NUDInText1.Size = New System.Drawing.Size(48, 21)
        Me.NUDInText1.TabIndex = 10
        Me.NUDInText1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LInText1
        '
        Me.LInText1.Location = New System.Drawing.Point(184, 88)
        Me.LInText1.Name = "LInText1"
        Me.LInText1.Size = New System.Drawing.Size(56, 16)
        Me.LInText1.TabIndex = 24
        Me.LInText1.Text = "左边距离"
        '
        'RBTextCB
        '
        Me.RBTextCB.Enabled = False
        Me.RBTextCB.Location = New System.Drawing.Point(64, 144)
        Me.RBTextCB.Name = "RBTextCB"
        Me.RBTextCB.Size = New System.Drawing.Size(48, 18)
        Me.RBTextCB.TabIndex = 8
        Me.RBTextCB.Text = "下中"
        '
        'RBTextCT
        '
        Me.RBTextCT.Enabled = False
        Me.RBTextCT.Location = New System.Drawing.Point(64, 96)
        Me.RBTextCT.Name = "RBTextCT"
        Me.RBTextCT.Size = New System.Drawing.Size(48, 18)
        Me.RBTextCT.TabIndex = 4
        Me.RBTextCT.Text = "上中"
        '
        'RBTextRB
        '
        Me.RBTextRB.Enabled = False
        Me.RBTextRB.Location = New System.Drawing.Point(120, 144)
        Me.RBTextRB.Name = "RBTextRB"
        Me.RBTextRB.Size = New System.Drawing.Size(48, 18)
        Me.RBTextRB.TabIndex = 9
        Me.RBTextRB.Text = "右下"
        '
        'RBTextLB
        '
        Me.RBTextLB.Enabled = False
        Me.RBTextLB.Location = New System.Drawing.Point(8, 144)
        Me.RBTextLB.Name = "RBTextLB"
        Me.RBTextLB.Size = New System.Drawing.Size(48, 18)
        Me.RBTextLB.TabIndex = 7
        Me.RBTextLB.Text = "左下"
        '
        'RBTextC
        '
        Me.RBTextC.Enabled = False
        Me.RBTextC.Location = New System.Drawing.Point(64, 120)
        Me.RBTextC.Name = "RBTextC"
        Me.RBTextC.Size = New System.Drawing.Size(48, 18)
        Me.RBTextC.TabIndex = 6
        Me.RBTextC.Text = "正中"
        '
        'RBTextRT
        '
        Me.RBTextRT.Enabled = False
        Me.RBTextRT.Location = New System.Drawing.Point(120, 96)
        Me.RBTextRT.Name = "RBTextRT"
        Me.RBTextRT.Size = New System.Drawing.Size(48, 18)
        Me.RBTextRT.TabIndex = 5
        Me.RBTextRT.Text = "右上"
        '
        'RBTextLT
        '
        Me.RBTextLT.Checked = True
        Me.RBTextLT.Enabled = False
        Me.RBTextLT.Location = New System.Drawing.Point(8, 96)
        Me.RBTextLT.Name = "RBTextLT"
        Me.RBTextLT.Size = New System.Drawing.Size(48, 18)
        Me.RBTextLT.TabIndex = 3
        Me.RBTextLT.TabStop = True
        Me.RBTextLT.Text = "左上"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 16)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "位置"
        '
        'BEstablish
        '
        Me.BEstablish.Enabled = False
        Me.BEstablish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BEstablish.Location = New System.Drawing.Point(192, 16)
        Me.BEstablish.Name = "BEstablish"
        Me.BEstablish.Size = New System.Drawing.Size(48, 24)
        Me.BEstablish.TabIndex = 1
        Me.BEstablish.Text = "设置"
        Me.ToolTip1.SetToolTip(Me.BEstablish, "详细设置插入文字")
        '
        'TBText
        '
        Me.TBText.Enabled = False
        Me.TBText.Location = New System.Drawing.Point(88, 16)
        Me.TBText.Name = "TBText"
        Me.TBText.Size = New System.Drawing.Size(104, 21)
        Me.TBText.TabIndex = 0
        Me.TBText.Text = "插入文字"
        '
        'CBInText
        '
        Me.CBInText.Location = New System.Drawing.Point(8, 17)
        Me.CBInText.Name = "CBInText"
        Me.CBInText.Size = New System.Drawing.Size(80, 23)
        Me.CBInText.TabIndex = 0
        Me.CBInText.Text = "插入文字"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CBWaterPic)
        Me.GroupBox2.Controls.Add(Me.NUDInPic2)
        Me.GroupBox2.Controls.Add(Me.LInPic2)
        Me.GroupBox2.Controls.Add(Me.NUDInPic1)
        Me.GroupBox2.Controls.Add(Me.LInPic1)
        Me.GroupBox2.Controls.Add(Me.RBPicCB)
        Me.GroupBox2.Controls.Add(Me.RBPicCT)
        Me.GroupBox2.Controls.Add(Me.RBPicRB)
        Me.GroupBox2.Controls.Add(Me.RBPicLB)
        Me.GroupBox2.Controls.Add(Me.RBPicC)
        Me.GroupBox2.Controls.Add(Me.RBPicRT)
        Me.GroupBox2.Controls.Add(Me.RBPicLT)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TBPath1)
        Me.GroupBox2.Controls.Add(Me.BView1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CBInPic)
        Me.GroupBox2.Location = New System.Drawing.Point(256, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 192)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "插入图片"
        '
        'CBWaterPic
        '
        Me.CBWaterPic.Enabled = False
        Me.CBWaterPic.Location = New System.Drawing.Point(136, 16)
        Me.CBWaterPic.Name = "CBWaterPic"
        Me.CBWaterPic.TabIndex = 1
        Me.CBWaterPic.Text = "水印处理"
        '
        'NUDInPic2
        '
        Me.NUDInPic2.Enabled = False
        Me.NUDInPic2.Location = New System.Drawing.Point(184, 168)
        Me.NUDInPic2.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.NUDInPic2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDInPic2.Name = "NUDInPic2"
        Me.NUDInPic2.Size = New System.Drawing.Size(48, 21)
        Me.NUDInPic2.TabIndex = 12
        Me.NUDInPic2.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LInPic2
        '
        Me.LInPic2.Location = New System.Drawing.Point(184, 152)
        Me.LInPic2.Name = "LInPic2"
        Me.LInPic2.Size = New System.Drawing.Size(56, 16)
        Me.LInPic2.TabIndex = 14
        Me.LInPic2.Text = "上边距离"
        '
        'NUDInPic1
        '
        Me.NUDInPic1.Enabled = False
        Me.NUDInPic1.Location = New System.Drawing.Point(184, 120)
        Me.NUDInPic1.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.NUDInPic1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDInPic1.Name = "NUDInPic1"
        Me.NUDInPic1.Size = New System.Drawing.Size(48, 21)
        Me.NUDInPic1.TabIndex = 11
        Me.NUDInPic1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'LInPic1
        '
        Me.LInPic1.Location = New System.Drawing.Point(184, 104)
        Me.LInPic1.Name = "LInPic1"
        Me.LInPic1.Size = New System.Drawing.Size(56, 16)
        Me.LInPic1.TabIndex = 12
        Me.LInPic1.Text = "左边距离"
        '
        'RBPicCB
        '
        Me.RBPicCB.Enabled = False
        Me.RBPicCB.Location = New System.Drawing.Point(64, 168)
        Me.RBPicCB.Name = "RBPicCB"
        Me.RBPicCB.Size = New System.Drawing.Size(48, 18)
        Me.RBPicCB.TabIndex = 9
        Me.RBPicCB.Text = "下中"
        '
        'RBPicCT
        '
        Me.RBPicCT.Enabled = False
        Me.RBPicCT.Location = New System.Drawing.Point(64, 120)
        Me.RBPicCT.Name = "RBPicCT"
        Me.RBPicCT.Size = New System.Drawing.Size(48, 18)
        Me.RBPicCT.TabIndex = 5
        Me.RBPicCT.Text = "上中"
        '
        'RBPicRB
        '
        Me.RBPicRB.Enabled = False
        Me.RBPicRB.Location = New System.Drawing.Point(120, 168)
        Me.RBPicRB.Name = "RBPicRB"
        Me.RBPicRB.Size = New System.Drawing.Size(48, 18)
        Me.RBPicRB.TabIndex = 10
        Me.RBPicRB.Text = "右下"
        '
        'RBPicLB
        '
        Me.RBPicLB.Enabled = False
        Me.RBPicLB.Location = New System.Drawing.Point(8, 168)
        Me.RBPicLB.Name = "RBPicLB"
        Me.RBPicLB.Size = New System.Drawing.Size(48, 18)
        Me.RBPicLB.TabIndex = 8
        Me.RBPicLB.Text = "左下"
        '
        'RBPicC
        '
        Me.RBPicC.Enabled = False
        Me.RBPicC.Location = New System.Drawing.Point(64, 144)
        Me.RBPicC.Name = "RBPicC"
        Me.RBPicC.Size = New System.Drawing.Size(48, 18)
        Me.RBPicC.TabIndex = 7
        Me.RBPicC.Text = "正中"
        '
        'RBPicRT
        '
        Me.RBPicRT.Enabled = False
        Me.RBPicRT.Location = New System.Drawing.Point(120, 120)
        Me.RBPicRT.Name = "RBPicRT"
        Me.RBPicRT.Size = New System.Drawing.Size(48, 18)
        Me.RBPicRT.TabIndex = 6
        Me.RBPicRT.Text = "右上"
        '
        'RBPicLT
        '
        Me.RBPicLT.Checked = True
        Me.RBPicLT.Enabled = False
        Me.RBPicLT.Location = New System.Drawing.Point(8, 120)
        Me.RBPicLT.Name = "RBPicLT"
        Me.RBPicLT.Size = New System.Drawing.Size(48, 18)
        Me.RBPicLT.TabIndex = 4
        Me.RBPicLT.TabStop = True
        Me.RBPicLT.Text = "左上"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "位置"
        '
        'TBPath1
        '
        Me.TBPath1.Enabled = False
        Me.TBPath1.Location = New System.Drawing.Point(8, 72)
        Me.TBPath1.Name = "TBPath1"
        Me.TBPath1.Size = New System.Drawing.Size(232, 21)
        Me.TBPath1.TabIndex = 2
        Me.TBPath1.Text = ""
        '
        'BView1
        '
        Me.BView1.Enabled = False
        Me.BView1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BView1.Location = New System.Drawing.Point(184, 48)
        Me.BView1.Name = "BView1"
        Me.BView1.Size = New System.Drawing.Size(56, 22)
        Me.BView1.TabIndex = 3
        Me.BView1.Text = "浏览"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "路径"
        '
        'CBInPic
        '
        Me.CBInPic.Location = New System.Drawing.Point(8, 17)
        Me.CBInPic.Name = "CBInPic"
        Me.CBInPic.Size = New System.Drawing.Size(104, 23)
        Me.CBInPic.TabIndex = 0
        Me.CBInPic.Text = "插入图片"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBPicSize4)
        Me.GroupBox1.Controls.Add(Me.RBPicSize3)
        Me.GroupBox1.Controls.Add(Me.NUDPicSize3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.NUDPicSize2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.RBPicSize2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.NUDPicSize1)
        Me.GroupBox1.Controls.Add(Me.RBPicSize1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 152)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "图片大小处理"
        '
        'RBPicSize4
        '
        Me.RBPicSize4.Checked = True
        Me.RBPicSize4.Location = New System.Drawing.Point(8, 120)
        Me.RBPicSize4.Name = "RBPicSize4"
        Me.RBPicSize4.Size = New System.Drawing.Size(120, 24)
        Me.RBPicSize4.TabIndex = 3
        Me.RBPicSize4.TabStop = True
        Me.RBPicSize4.Text = "不改变图片大小"
        '
        'RBPicSize3
        '
        Me.RBPicSize3.Location = New System.Drawing.Point(8, 88)
        Me.RBPicSize3.Name = "RBPicSize3"
        Me.RBPicSize3.Size = New System.Drawing.Size(112, 24)
        Me.RBPicSize3.TabIndex = 2
        Me.RBPicSize3.Text = "按指定大小比例"
        '
        'NUDPicSize3
        '
        Me.NUDPicSize3.Enabled = False
        Me.NUDPicSize3.Location = New System.Drawing.Point(176, 88)
        Me.NUDPicSize3.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUDPicSize3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDPicSize3.Name = "NUDPicSize3"
        Me.NUDPicSize3.Size = New System.Drawing.Size(48, 21)
        Me.NUDPicSize3.TabIndex = 6
        Me.NUDPicSize3.Value = New Decimal(New Integer() {1024, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(136, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "高度"
        '
        'NUDPicSize2
        '
        Me.NUDPicSize2.Enabled = False
        Me.NUDPicSize2.Location = New System.Drawing.Point(176, 56)
        Me.NUDPicSize2.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUDPicSize2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDPicSize2.Name = "NUDPicSize2"
        Me.NUDPicSize2.Size = New System.Drawing.Size(48, 21)
        Me.NUDPicSize2.TabIndex = 5
        Me.NUDPicSize2.Value = New Decimal(New Integer() {1024, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(136, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "宽度"
        '
        'RBPicSize2
        '
        Me.RBPicSize2.Location = New System.Drawing.Point(8, 56)
        Me.RBPicSize2.Name = "RBPicSize2"
        Me.RBPicSize2.Size = New System.Drawing.Size(88, 24)
        Me.RBPicSize2.TabIndex = 1
        Me.RBPicSize2.Text = "按指定大小"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(216, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "%"
        '
        'NUDPicSize1
        '
        Me.NUDPicSize1.Enabled = False
        Me.NUDPicSize1.Location = New System.Drawing.Point(176, 24)
        Me.NUDPicSize1.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.NUDPicSize1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUDPicSize1.Name = "NUDPicSize1"
        Me.NUDPicSize1.Size = New System.Drawing.Size(40, 21)
        Me.NUDPicSize1.TabIndex = 4
        Me.NUDPicSize1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'RBPicSize1
        '
        Me.RBPicSize1.Location = New System.Drawing.Point(8, 24)
        Me.RBPicSize1.Name = "RBPicSize1"
        Me.RBPicSize1.Size = New System.Drawing.Size(136, 24)
        Me.RBPicSize1.TabIndex = 0
        Me.RBPicSize1.Text = "按比例修改图片大小"
        '
        'RBSaveFormat1
        '
        Me.RBSaveFormat1.Checked = True
        Me.RBSaveFormat1.Location = New System.Drawing.Point(8, 4)
        Me.RBSaveFormat1.Name = "RBSaveFormat1"
        Me.RBSaveFormat1.TabIndex = 0
        Me.RBSaveFormat1.TabStop = True
        Me.RBSaveFormat1.Text = "保存原图格式"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ListView1)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Splitter1)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 355)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(772, 129)
        Me.Panel2.TabIndex = 0
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.ListView1.ContextMenu = Me.ContextMenu1
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(195, 32)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(553, 97)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "行号"
        Me.ColumnHeader1.Width = 36
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "文件名"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "插入文字"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "插入图片"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "重命名"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "创建时间"
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "修改时间"
        Me.ColumnHeader7.Width = 70
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "文件夹"
        Me.ColumnHeader8.Width = 130
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12, Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10})
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "修改"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "-"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "打开文件"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.Text = "打开文件夹"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 5
        Me.MenuItem4.Text = "添加文件"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 6
        Me.MenuItem5.Text = "插入文件"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 8
        Me.MenuItem7.Text = "向上移"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 9
        Me.MenuItem8.Text = "向下移"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 10
        Me.MenuItem9.Text = "-"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 11
        Me.MenuItem10.Text = "删除"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.LListDel)
        Me.Panel5.Controls.Add(Me.LListDown)
        Me.Panel5.Controls.Add(Me.LListUp)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(748, 32)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(24, 97)
        Me.Panel5.TabIndex = 4
        '
        'LListDel
        '
        Me.LListDel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LListDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LListDel.Location = New System.Drawing.Point(4, 70)
        Me.LListDel.Name = "LListDel"
        Me.LListDel.Size = New System.Drawing.Size(16, 22)
        Me.LListDel.TabIndex = 10
        Me.LListDel.Text = "删"
        Me.LListDel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LListDel, "删除所选文件")
        '
        'LListDown
        '
        Me.LListDown.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LListDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LListDown.Location = New System.Drawing.Point(4, 40)
        Me.LListDown.Name = "LListDown"
        Me.LListDown.Size = New System.Drawing.Size(16, 22)
        Me.LListDown.TabIndex = 9
        Me.LListDown.Text = "∨"
        Me.LListDown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LListDown, "将选中文件向下移")
        '
        'LListUp
        '
        Me.LListUp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LListUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LListUp.Location = New System.Drawing.Point(4, 16)
        Me.LListUp.Name = "LListUp"
        Me.LListUp.Size = New System.Drawing.Size(16, 22)
        Me.LListUp.TabIndex = 8
        Me.LListUp.Text = "∧"
        Me.LListUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.LListUp, "将选中文件向上移")
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(192, 32)
        Me.Splitter1.MinExtra = 150
        Me.Splitter1.MinSize = 150
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 97)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Location = New System.Drawing.Point(0, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(192, 97)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.CBNewName)
        Me.Panel3.Controls.Add(Me.BNameEstab)
        Me.Panel3.Controls.Add(Me.BNewName)
        Me.Panel3.Controls.Add(Me.RBSaveFormat1)
        Me.Panel3.Controls.Add(Me.RBSaveFormat2)
        Me.Panel3.Controls.Add(Me.RBSaveFormat3)
        Me.Panel3.Controls.Add(Me.RBSaveFormat4)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(772, 32)
        Me.Panel3.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(350, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 5)
        Me.Button1.TabIndex = 7
        Me.Button1.TabStop = False
        Me.Button1.Text = "∧"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CBNewName
        '
        Me.CBNewName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBNewName.Location = New System.Drawing.Point(512, 4)
        Me.CBNewName.Name = "CBNewName"
        Me.CBNewName.Size = New System.Drawing.Size(128, 24)
        Me.CBNewName.TabIndex = 4
        Me.CBNewName.Text = "生成保存新文件名"
        '
        'BNameEstab
        '
        Me.BNameEstab.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BNameEstab.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BNameEstab.Location = New System.Drawing.Point(640, 4)
        Me.BNameEstab.Name = "BNameEstab"
        Me.BNameEstab.Size = New System.Drawing.Size(40, 24)
        Me.BNameEstab.TabIndex = 5
        Me.BNameEstab.Text = "设置"
        Me.ToolTip1.SetToolTip(Me.BNameEstab, "设置重命名的格式")
        '
        'BNewName
        '
        Me.BNewName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BNewName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BNewName.Location = New System.Drawing.Point(688, 4)
        Me.BNewName.Name = "BNewName"
        Me.BNewName.Size = New System.Drawing.Size(56, 24)
        Me.BNewName.TabIndex = 6
        Me.BNewName.Text = "重命名"
        '
        'RBSaveFormat2
        '
        Me.RBSaveFormat2.Location = New System.Drawing.Point(120, 4)
        Me.RBSaveFormat2.Name = "RBSaveFormat2"
        Me.RBSaveFormat2.TabIndex = 1
        Me.RBSaveFormat2.Text = "保存JPG格式"
        '
        'RBSaveFormat3
        '
        Me.RBSaveFormat3.Location = New System.Drawing.Point(232, 4)
        Me.RBSaveFormat3.Name = "RBSaveFormat3"
        Me.RBSaveFormat3.TabIndex = 2
        Me.RBSaveFormat3.Text = "保存GIF格式"
        '
        'RBSaveFormat4
        '
        Me.RBSaveFormat4.Location = New System.Drawing.Point(344, 4)
        Me.RBSaveFormat4.Name = "RBSaveFormat4"
        Me.RBSaveFormat4.TabIndex = 3
        Me.RBSaveFormat4.Text = "保存BMP格式"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "JPG图片(*.jpg;*.jpeg)|*.jpg;*.jpeg|GIF图片(*.gif)|*.gif|BMP图片(*.bmp)|*.bmp|所有支持图片|*.jpg" & _
        ";*.jpeg;*.gif;*.bmp"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(772, 506)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(780, 540)
        Me.Name = "Form1"
        Me.Text = "图片批量处理 V1.00--示例科技有限公司开发(www.photosoft.example)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.NUDInText2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDInText1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.NUDInPic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDInPic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.NUDPicSize3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDPicSize2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDPicSize1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
