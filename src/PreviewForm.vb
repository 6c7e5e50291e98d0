''' <summary>
''' The preview window. Form1 keeps one instance and hands it the focused row whenever the row or
''' a processing setting changes; the row is run through CPerson.HandleImage only while the
''' window is shown.
''' </summary>
Public Class PreviewForm

    '最后一次要预览的行
    Private PreviewItem As ListViewItem

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    '生成预览图片
    Public Sub GetPreviewImage(ByVal LVItem As ListViewItem)
        PreviewItem = LVItem
        ' A hidden window only remembers the row; VisibleChanged builds it when the window opens.
        If Not Visible Or LVItem Is Nothing Then Exit Sub

        Dim ImageW As Integer, ImageH As Integer
        Label1.Text = "正在处理:" & LVItem.SubItems(1).Text & "..."
        ProgressBar1.Value = 0
        Try
            PictureBox1.Image = CPerson.HandleImage(LVItem, AddressOf PreviewProg, ImageW, ImageH)
            Label1.Text = LVItem.SubItems(1).Text & "  原图:" & ImageW & "x" & ImageH & _
                          "  处理后:" & PictureBox1.Image.Width & "x" & PictureBox1.Image.Height
        Catch ex As Exception
            PictureBox1.Image = Nothing
            Label1.Text = "无法预览:" & ex.Message
        End Try
    End Sub

    Private Sub PreviewProg(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        ProgressBar1.Value = ProgInte
    End Sub

    Private Sub PreviewForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Visible Then GetPreviewImage(PreviewItem)
    End Sub

    Private Sub PreviewForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The title bar's close only hides the window, so Form1 opens the same one again. Any
        ' other reason, such as the main window closing, is let through.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
