' Defines the main window's class: the controls it shows, the entry point that runs it, its
' creation and disposal, and the private state that its event handlers share. Control starts in
' Main, which builds one form and runs the message loop until the window closes. Construction runs
' the base form constructor, then the field initializers (creating the hint and preview windows),
' then InitializeComponent. The private fields at the end hold values that must outlive a single
' event, such as mouse positions, drag flags, the focused list item and the list of added picture
' files.
#Region "Imports"

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Threading
#End Region

Partial Public Class Form1
    Inherits Form
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Every control is declared Friend WithEvents. Procedures with Handles clauses therefore stay
    ''' attached when a new instance is assigned to the field, and code elsewhere in the assembly
    ''' can reach the controls directly. Each field is Nothing until something assigns it.
    ''' </summary>
    Friend WithEvents RBTextLT As System.Windows.Forms.RadioButton
    Friend WithEvents RBPicRB As System.Windows.Forms.RadioButton
    Friend WithEvents RBPicLB As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' ColumnHeader is the Windows Forms type for a ListView column, so these numbered fields are
    ''' columns of a list view rather than free-standing controls.
    ''' </summary>
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents RBPicCT As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents RBPicC As System.Windows.Forms.RadioButton
    Friend WithEvents RBPicCB As System.Windows.Forms.RadioButton
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' FolderBrowserDialog, OpenFileDialog and SaveFileDialog are common dialogs that need the
    ''' single-threaded apartment that the STAThread attribute on Main sets up.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents RBPicRT As System.Windows.Forms.RadioButton
    Friend WithEvents NUDInPic1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RBPicLT As System.Windows.Forms.RadioButton
    Friend WithEvents NUDInPic2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LInPic2 As System.Windows.Forms.Label
    Friend WithEvents TBPath1 As System.Windows.Forms.TextBox
    Friend WithEvents CBWaterPic As System.Windows.Forms.CheckBox
    Friend WithEvents CBInText As System.Windows.Forms.CheckBox
    Friend WithEvents TBText As System.Windows.Forms.TextBox
    Friend WithEvents BEstablish As System.Windows.Forms.Button
    Friend WithEvents CBAddRect As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' MenuItem, ContextMenu, ToolBarButton and StatusBarPanel belong to the older Windows Forms
    ''' menu, toolbar and status bar model, not to the MenuStrip and ToolStrip family, so their
    ''' events and properties follow that older API.
    ''' </summary>
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents RBEffect1 As System.Windows.Forms.RadioButton
    Friend WithEvents RBResultInT1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RBEffect2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents RBResultInT2 As System.Windows.Forms.RadioButton
    Friend WithEvents BView1 As System.Windows.Forms.Button
    Friend WithEvents RBResultInT3 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread through the message loop, so its
    ''' handler may touch controls directly without Invoke.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CBInPic As System.Windows.Forms.CheckBox
    Friend WithEvents RBResultInT4 As System.Windows.Forms.RadioButton
    Friend WithEvents RBSaveFormat4 As System.Windows.Forms.RadioButton
    Friend WithEvents RBPicSize4 As System.Windows.Forms.RadioButton
    Friend WithEvents RBPicSize3 As System.Windows.Forms.RadioButton
    Friend WithEvents TBPath2 As System.Windows.Forms.TextBox
    Friend WithEvents NUDPicSize3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUDPicSize2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents BView2 As System.Windows.Forms.Button
    Friend WithEvents RBPicSize2 As System.Windows.Forms.RadioButton
    Friend WithEvents NUDPicSize1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents RBSaveFormat3 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolBarButton14 As System.Windows.Forms.ToolBarButton
    Friend WithEvents RBPicSize1 As System.Windows.Forms.RadioButton
    Friend WithEvents RBSaveFormat2 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents BNameEstab As System.Windows.Forms.Button
    Friend WithEvents CBRectAlign As System.Windows.Forms.ComboBox
    Friend WithEvents BNewName As System.Windows.Forms.Button
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CBNewName As System.Windows.Forms.CheckBox
    Friend WithEvents NUDInText2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents LInText2 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents NUDInText1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents LInText1 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents RBTextCB As System.Windows.Forms.RadioButton
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents RBTextCT As System.Windows.Forms.RadioButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents RBTextRB As System.Windows.Forms.RadioButton
    Friend WithEvents RBTextLB As System.Windows.Forms.RadioButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolBarButton16 As System.Windows.Forms.ToolBarButton
    Friend WithEvents RBTextC As System.Windows.Forms.RadioButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents RBTextRT As System.Windows.Forms.RadioButton
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents LListDel As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LInPic1 As System.Windows.Forms.Label
    Friend WithEvents RBRectT As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RBRectB As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RBRectL As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents RBRectR As System.Windows.Forms.RadioButton
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents BPrefDown As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BPrefUp As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LBPreface As System.Windows.Forms.ListBox
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents CBShortForWeb As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CBAnotSPic As System.Windows.Forms.CheckBox
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents RBEffect3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RBEffect6 As System.Windows.Forms.RadioButton
    Friend WithEvents RBEffect4 As System.Windows.Forms.RadioButton
    Friend WithEvents RBEffect5 As System.Windows.Forms.RadioButton
    Friend WithEvents RBSaveFormat1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LListDown As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents LListUp As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu

    ''' <summary>
    ''' This container owns the components registered with it. Dispose below releases them all at
    ''' once when the form is torn down.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' STAThread is required because Windows Forms drag-and-drop, the clipboard and the common
    ''' dialogs rely on COM in a single-threaded apartment. Without it, registering a control as a
    ''' drop target fails.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' Application.Run shows the form, pumps messages on this thread and returns only when that
        ' form closes, which also ends the process.
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' In Visual Basic, instance field initializers run right after the MyBase.New call and before
    ''' the rest of this body. HintW and PreviewF are therefore already constructed when
    ''' InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The disposing flag is True for an explicit Dispose call and False from finalization. Managed
    ''' components are released only in the first case, because in the second they may already have
    ''' been finalized.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whatever the flag is, so the base form always gets to release its
        ' window handle and its own resources.
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "公共定义和申明"
    ''' <summary>
    ''' Class-level Dim fields are Private to this class and exist once per form instance. Zero is
    ''' the starting count before any press-and-release timing has happened.
    ''' </summary>
    Dim TimeInt As Integer = 0                      '鼠标刚按下就弹起的计时器
    ''' <summary>
    ''' Point is a structure, so it starts at (0, 0) rather than Nothing and always holds a usable
    ''' value, even before the first mouse event stores one.
    ''' </summary>
    Dim CursorP As Point                            '定位鼠标离ToolBar左上角的位置
    ''' <summary>
    ''' Although it is used as a flag, this is an Integer and starts at 0. Tests against it compare
    ''' numbers, not Boolean values.
    ''' </summary>
    Dim IsTB As Integer                             '当前鼠标是否处在ToolBar上
    ''' <summary>
    ''' It starts at 0, which is also a valid item index. The value means nothing until a mouse
    ''' position has actually been mapped to an item.
    ''' </summary>
    Dim VItem As Integer                            '[当前位置]所得的[ListView.item索引号]
    ''' <summary>
    ''' The window object is created once with the form and reused for every hint. HintWShow tracks
    ''' whether it is currently visible, so a show or hide is not repeated needlessly.
    ''' </summary>
    Dim HintW As New HintWin                         '提示用的详细信息窗口
    Dim HintWH32 As Integer                         '当前提示窗口出现的点距底边的距离
    Dim HintWShow As Boolean                        '当前提示框是否显示
    ''' <summary>
    ''' An uninitialized DragDropEffects value equals DragDropEffects.None (0), so until a drag sets
    ''' it, no move or copy effect is selected.
    ''' </summary>
    Dim DragType As DragDropEffects                 '拖拽的类型(移动或拷贝)
    Dim IsDragOk As Boolean                         '用在DragEnter和DragDrop之间用于保证拖拽者不是自己
    ''' <summary>
    ''' The array is declared without bounds and is Nothing until it is first sized with ReDim. Code
    ''' must test it with Is Nothing before reading Length or UBound, or an exception follows.
    ''' </summary>
    Dim AddSFName() As String                       '所有添加的图片文件名
    Dim IsMeDrag As Boolean = False                 '判断拖拽者是否是自己
    ''' <summary>
    ''' -1 lies outside the valid item indexes, which start at 0, so it marks that no item has focus
    ''' yet. Any use as an index must first check for it.
    ''' </summary>
    Dim FocusedItem As Integer = -1                 '当前聚焦的项
    Dim PreviewF As New PreviewForm                 '预览窗口
    ''' <summary>
    ''' The right-hand panel starts visible (True), so the first toggle hides it.
    ''' </summary>
    Dim SZPanelVB As Boolean = True                 '右边的那个Panel的可视不可视
    ''' <summary>
    ''' It starts False, so a mouse-down counts as happening off a button until a handler records
    ''' otherwise.
    ''' </summary>
    Dim ButtonP As Boolean = False                  '是否是在Button上鼠标按下(true)还是其他地方鼠标按下(false)
#End Region

End Class
