' Manages the photo list view: dragging files in and out, scrolling the list automatically during
' a drag, the list's context menu, and the sliding panel button. When a drag enters the list,
' DragEnter reads file names from one of four data formats and passes each name to FileNameAnaly.
' Names that get result 1, 2 or 3 are collected in AddSFName through AddDF, and IsDragOk records
' whether the drag is accepted. DragOver then moves the hint window and calls LVDragI, which draws
' the insertion marker and starts Timer1 to scroll near the list edges. DragLeave resets that
' timer and marker state.
Imports PhotoHandle.APIFunction
Imports System.Drawing.Imaging
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '拖放

    Private Sub ListView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        '接收
        Dim IsOK As Boolean = False
        ' Cleared first so each drag collects only its own accepted names.
        AddSFName = Nothing
        Dim DragFName() As String
        ' The formats are tried in this order and the first one present wins, so the list's own
        ' format takes priority over FileDrop, which drags started from this list also carry.
        If e.Data.GetDataPresent("PhotoHandleListItem") Then
            DragType = DragDropEffects.Copy
            DragFName = e.Data.GetData("PhotoHandleListItem")
            IsOK = True
        ElseIf e.Data.GetDataPresent("FileDrop") Then
            DragType = DragDropEffects.Copy
            DragFName = e.Data.GetData("FileDrop")
            IsOK = True
        ElseIf e.Data.GetDataPresent("FileName") Then
            DragType = DragDropEffects.Copy
            DragFName = e.Data.GetData("FileName")
            IsOK = True
        ElseIf e.Data.GetDataPresent("FileNameW") Then
            DragType = DragDropEffects.Copy
            DragFName = e.Data.GetData("FileNameW")
            IsOK = True
        End If

        ' CountS is the total, CountJ, CountG and CountT count FileNameAnaly results 1, 2 and 3
        ' (reported as JPG, GIF and BMP), and CountB counts every other result.
        Dim CountS, CountJ, CountG, CountT, CountB As Integer
        Dim tx1, tx2 As String
        Dim i As Integer
        If IsOK Then
            StatusBarPanel5.Text = "拖入" & DragFName.Length & "个对像。"
            HintWShow = True
            tx1 = ""
            ' The separator stays empty until the first part is written. For example, 2 JPG and 1
            ' unknown out of 3 gives the second line "2个JPG,1个格式错误".
            tx2 = "" '分割符
            CountS = DragFName.Length
            CountB = 0
            CountJ = 0
            CountG = 0
            CountT = 0
            ' Only results 1 to 3 are added to AddSFName; any other result is only counted.
            For i = 0 To DragFName.Length - 1
                Select Case FileNameAnaly(DragFName(i))
                    Case 1
                        CountJ += 1
                        AddDF(DragFName(i))
                    Case 2
                        CountG += 1
                        AddDF(DragFName(i))
                    Case 3
                        CountT += 1
                        AddDF(DragFName(i))
                    Case Else
                        CountB += 1
                End Select
            Next
            tx1 = "拖入 " & CountS & " 个文件" & vbCrLf
            ' When every file falls into one category, no breakdown is needed and the hint is
            ' suppressed. An empty name array makes all counts 0, which also suppresses the hint
            ' and rejects the drag at the CountB check.
            If CountJ = CountS Then
                HintWShow = False
            Else
                If CountJ <> 0 Then
                    tx1 &= CountJ & "个JPG"
                    tx2 = ","
                End If
            End If
            If CountG = CountS Then
                HintWShow = False
            Else
                If CountG <> 0 Then
                    tx1 &= tx2 & CountG & "个GIF"
                    tx2 = ","
                End If
            End If
            If CountT = CountS Then
                HintWShow = False
            Else
                If CountT <> 0 Then
                    tx1 &= tx2 & CountT & "个BMP"
                    tx2 = ","
                End If
            End If
            ' If all names are unrecognised, the drag is rejected and this message replaces the
            ' breakdown, but the hint is still shown.
            If CountB = CountS Then
                IsOK = False
                tx1 = "拖入文件格式错误！"
            Else
                If CountB <> 0 Then
                    tx1 &= tx2 & CountB & "个格式错误"
                    tx2 = ","
                End If
            End If
            ' Only the text and size are set here; DragOver places and shows the window.
            If HintWShow Then
                HintW.InText = tx1
                HintW.GetMeSize()
            End If
        End If
        ' DragOver sets an effect only while this flag is True.
        IsDragOk = IsOK
    End Sub

    ''' <summary>
    ''' Stops auto-scrolling and restores the 500 ms interval and the tick counter, so the next drag
    ''' starts scrolling slowly again.
    ''' </summary>
    Private Sub ListView1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DragLeave
        ClearInvert()
        Timer1.Enabled = False
        Timer1.Interval = 500
        TimeInt = 0 '时间计数器
        IsDragOk = False
        StatusBarPanel5.Text = "拖出对象"
        HintW.Visible = False
        HintWShow = False
    End Sub

    Private Sub ListView1_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragOver
        Dim dg, dh As Integer
        If HintWShow Then
            ' The drag coordinates are screen coordinates. The hint sits 14 px right of and 6 px
            ' below the pointer; it flips above the pointer near the bottom of the working area
            ' and to its left near the right edge.
            dg = e.X + 14
            dh = e.Y + 6
            If dh + HintW.Height > SystemInformation.WorkingArea.Height Then
                dg = e.X + 4
                dh = e.Y - 2 - HintW.Height
            End If
            If dg + HintW.Width > SystemInformation.WorkingArea.Width Then
                dg = e.X - 2 - HintW.Width
            End If
            ' SWP_NOSIZE keeps the size that GetMeSize computed, and SWP_NOACTIVATE leaves focus
            ' with the drag.
            SetWindowPos(HintWH32, HWND_TOPMOST, dg, dh, 0, 0, SWP_NOSIZE Or SWP_NOACTIVATE Or SWP_SHOWWINDOW)
        End If
        If IsDragOk Then
            e.Effect = DragType
            ' Converted to client coordinates because LVDragI hit-tests rows with GetItemAt.
            CursorP = ListView1.PointToClient(New Point(e.X, e.Y))
            LVDragI(CursorP)
        End If
    End Sub

    Private Sub ListView1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseMove
        ' DoDragDrop blocks until the drop ends, so one drag runs per press.
        If e.Button = MouseButtons.Left And ListView1.SelectedItems.Count > 0 Then
            Dim ddo As New DataObject
            Dim DragFiles(ListView1.SelectedItems.Count - 1) As String
            Dim i As Integer
            For i = 0 To ListView1.SelectedItems.Count - 1
                ' The full path is CPerson.GetIncPath applied to the folder in column 7, followed
                ' by the file name in column 1.
                DragFiles(i) = CPerson.GetIncPath(ListView1.SelectedItems(i).SubItems(7).Text) & ListView1.SelectedItems(i).SubItems(1).Text
            Next
            ddo.SetData("PhotoHandleListItem", DragFiles)
            ' Also offered as FileDrop so other programs such as Explorer can accept the files.
            ddo.SetData(DataFormats.FileDrop, DragFiles)
            StatusBarPanel5.Text = "拖动选中对象"
            ' True only while the blocking DoDragDrop call runs.
            IsMeDrag = True
            ListView1.DoDragDrop(ddo, DragDropEffects.Copy)
            IsMeDrag = False
            StatusBarPanel5.Text = "就绪."
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' A double click opens the properties dialog, which itself requires exactly one selected
        ' item. It opens once the second click is released: opened on the press, the release went
        ' to the dialog and Mono then counted every later click on the list as a double click.
        MenuItem11.PerformClick()
    End Sub

    Private Sub ListView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDown
        ' 插入 inserts at the focused row. Windows focuses the row under a right click, selected or
        ' not; Mono only a row that was not selected yet.
        Dim Row As ListViewItem = ListView1.GetItemAt(e.X, e.Y)
        If e.Button = MouseButtons.Right And Not Row Is Nothing Then Row.Focused = True
    End Sub

    Private Sub ListView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp
        ' Mono raises SelectedIndexChanged for an arrow key before it moves the focus, so the
        ' focused row's picture is looked at again once the key is up; Windows already shows it.
        ListView1_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Speeds up auto-scrolling. From 500 ms the second tick and every later tick subtract 40 ms
    ''' (500, 460, 420 … 60, 20), and the interval stops changing once it is no longer above 40.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        '拖动
        TimeInt += 1
        If TimeInt = 2 And Timer1.Interval > 40 Then '每一秒把时间器动态延迟
            Timer1.Interval -= 40
            TimeInt = 1
        End If
        ' The marker is cleared before rows move beneath it; LVDragI draws it again on a later
        ' DragOver.
        ClearInvert()
        ' IsTB is set by LVDragI: 1 scrolls up and 2 scrolls down. VItem is the next row to bring
        ' into view. It is clamped to the first or last row, where the timer stops.
        Select Case IsTB
            Case 1
                If VItem <= 0 Then
                    Timer1.Enabled = False
                    VItem = 0
                End If
                ListView1.EnsureVisible(VItem)
                VItem -= 1
            Case 2
                If VItem >= ListView1.Items.Count - 1 Then
                    Timer1.Enabled = False
                    VItem = ListView1.Items.Count - 1
                End If
                ListView1.EnsureVisible(VItem)
                VItem += 1
        End Select
    End Sub

    ''' <summary>
    ''' Finds the row under the client point P. If there is none, the marker is cleared. Otherwise
    ''' it chooses whether to auto-scroll, and draws a 2 px inverted line along the row's top edge
    ''' in screen coordinates, no wider than the client area.
    ''' </summary>
    Private Sub LVDragI(ByVal P As Point)
        '拖动指标
        Dim wv As Boolean
        Dim i As Integer
        '寻找Item
        Dim ni As ListViewItem
        ni = ListView1.GetItemAt(P.X, P.Y)
        i = ListView1.Items.IndexOf(ni)
        If i = -1 Then
            ClearInvert()
            Exit Sub
        End If

        wv = True
        '拖动指标

        Dim rec As Rectangle
        rec = ListView1.GetItemRect(i)
        Dim rac As Point
        rac = ListView1.PointToScreen(New Point(0, rec.Y))
        Select Case True
            ' Select Case True runs the first case whose condition holds. This case applies to the
            ' top visible row, or a row above it, while earlier rows exist. For a row above the
            ' top one, no marker is drawn.
            Case ListView1.TopItem.Index >= i And ListView1.TopItem.Index > 0
                If ListView1.TopItem.Index > i Then
                    wv = False
                End If
                IsTB = 1
                VItem = ListView1.TopItem.Index - 1
                Timer1.Enabled = True
            ' The row is cut off by the bottom edge and is not the last row, so scrolling down
            ' starts at it. For example, client height 300 with a row at Y 285 and height 20 gives
            ' 305 > 300.
            Case ListView1.ClientSize.Height < rec.Y + rec.Height And i <> ListView1.Items.Count - 1
                IsTB = 2
                VItem = i
                Timer1.Enabled = True
            ' The row ends exactly at the bottom edge, so the row after it is the first to reveal.
            Case ListView1.ClientSize.Height = rec.Y + rec.Height And i <> ListView1.Items.Count - 1
                IsTB = 2
                VItem = i + 1

                Timer1.Enabled = True
            Case Else
                ' The pointer is in the middle rows, so scrolling stops and the timer returns to
                ' its slow starting state.
                Timer1.Enabled = False
                Timer1.Interval = 500
                TimeInt = 0
        End Select
        If wv Then
            SetInvert(rac.X, rac.Y, Math.Min(ListView1.ClientSize.Width, rec.Width), 2)
        End If
    End Sub

    ''' <summary>
    ''' Grows AddSFName by one slot per call and keeps the drop order. When the array is Nothing, a
    ''' one-element array is created.
    ''' </summary>
    Private Sub AddDF(ByVal FName As String)
        '添加下一个文件
        If AddSFName Is Nothing Then
            ReDim AddSFName(0)
        Else
            ReDim Preserve AddSFName(AddSFName.Length)
        End If
        AddSFName(AddSFName.Length - 1) = FName
    End Sub

    '--------------------------------------------------
    Private Sub LListUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LListUp.Click
        ' The buttons reuse the context-menu handlers so both paths behave the same.
        MenuItem7.PerformClick()
    End Sub

    Private Sub LListDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LListDown.Click
        MenuItem8.PerformClick()
    End Sub

    Private Sub LListDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LListDel.Click
        DelSeleItems()
    End Sub

#Region "列表菜单-------------------"

    ''' <summary>
    ''' Enables items by selection count. With nothing selected only Add (MenuItem4) is available;
    ''' with one item every item is enabled; with several, Properties, Open and Open folder (11, 1,
    ''' 2) are disabled.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        Select Case ListView1.SelectedItems.Count
            Case 0
                MenuItem11.Enabled = False
                MenuItem1.Enabled = False
                MenuItem2.Enabled = False
                MenuItem4.Enabled = True
                MenuItem5.Enabled = False
                MenuItem7.Enabled = False
                MenuItem8.Enabled = False
                MenuItem10.Enabled = False
            Case 1
                MenuItem11.Enabled = True
                MenuItem1.Enabled = True
                MenuItem2.Enabled = True
                MenuItem4.Enabled = True
                MenuItem5.Enabled = True
                MenuItem7.Enabled = True
                MenuItem8.Enabled = True
                MenuItem10.Enabled = True
            Case Is > 1
                MenuItem11.Enabled = False
                MenuItem1.Enabled = False
                MenuItem2.Enabled = False
                MenuItem4.Enabled = True
                MenuItem5.Enabled = True
                MenuItem7.Enabled = True
                MenuItem8.Enabled = True
                MenuItem10.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Edits columns 2, 3 and 4 in the dialog. Column 3 stores "是" or "否" and maps to the checkbox.
    ''' Column 4 is edited without its extension, and the preview is rebuilt only when CPerson uses
    ''' the changed field.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        '文件属性
        If ListView1.SelectedItems.Count <> 1 Then Exit Sub
        Dim tg As ModificationLF
        '初始化
        Dim itms As ListViewItem
        tg = New ModificationLF
        itms = ListView1.SelectedItems(0)
        AddOwnedForm(tg)
        tg.TextBox1.Text = itms.SubItems(2).Text
        tg.CheckBox1.Checked = (itms.SubItems(3).Text = "是")
        tg.TextBox2.Text = System.IO.Path.GetFileNameWithoutExtension(itms.SubItems(4).Text)
        If tg.ShowDialog = DialogResult.OK Then
            Dim IsChange As Boolean = False
            ' The new text is compared before trimming, so an edit that only adds spaces still
            ' takes this branch.
            If tg.TextBox1.Text <> itms.SubItems(2).Text Then
                itms.SubItems(2).Text = Trim(tg.TextBox1.Text)
                IsChange = CPerson.MyInTextT.IsInText
            End If
            If tg.CheckBox1.Checked <> (itms.SubItems(3).Text = "是") Then
                If tg.CheckBox1.Checked Then
                    itms.SubItems(3).Text = "是"
                Else
                    itms.SubItems(3).Text = "否"
                End If
                If CPerson.MyInPicT.InPic Then IsChange = True
            End If
            ' The old extension is kept. For example, "photo2" typed for "a.jpg" becomes
            ' "photo2.jpg".
            itms.SubItems(4).Text = tg.TextBox2.Text & System.IO.Path.GetExtension(itms.SubItems(4).Text)
            If IsChange Then NewPreview()
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        tg.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the file with its associated program, quoting the path so that spaces work. If the
    ''' file is missing, its row is removed after the message.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim EnPath As String
        Try
            If ListView1.SelectedItems.Count = 1 Then
                EnPath = ListView1.SelectedItems(0).SubItems(7).Text & ListView1.SelectedItems(0).SubItems(1).Text
                If System.IO.File.Exists(EnPath) Then
                    ShellExecute(0, "open", """" & EnPath & """", "", "", SW_SHOW)
                Else
                    MessageBox.Show("无法找到""" & EnPath & """文件,请确定正确位置" & vbCrLf & "注:文件将从列表中删除", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    StatusBarPanel5.Text = "找不到文件"
                    DelItem(ListView1.SelectedItems(0).Index)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "出现未知错误!"
        End Try
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        '打开所在目录
        Dim EnPath As String
        Try
            If ListView1.SelectedItems.Count = 1 Then
                EnPath = ListView1.SelectedItems(0).SubItems(7).Text & ListView1.SelectedItems(0).SubItems(1).Text
                If System.IO.File.Exists(EnPath) Then
                    ' Explorer's /select opens the folder with this file highlighted.
                    Shell("Explorer /n, /select, """ & EnPath & """", AppWinStyle.MaximizedFocus)
                Else
                    MessageBox.Show("无法找到""" & EnPath & """文件,请确定正确位置" & vbCrLf & "注:文件将从列表中删除", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    StatusBarPanel5.Text = "找不到文件"
                    DelItem(ListView1.SelectedItems(0).Index)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "出现未知错误!"
        End Try
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        '添加
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "请选择图片文件..."
        OpenFileDialog1.Filter = "JPG图片(*.jpg;*.jpeg)|*.jpg;*.jpeg|GIF图片(*.gif)|*.gif|BMP图片(*.bmp)|*.bmp|所有支持图片|*.jpg;*.jpeg;*.gif;*.bmp"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.FilterIndex = 1
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Every chosen name is passed in one call.
            InFileS(OpenFileDialog1.FileNames)
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        '插入
        If ListView1.SelectedItems.Count <= 0 Then Exit Sub
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "请选择图片文件..."
        OpenFileDialog1.Filter = "JPG图片(*.jpg;*.jpeg)|*.jpg;*.jpeg|GIF图片(*.gif)|*.gif|BMP图片(*.bmp)|*.bmp|所有支持图片|*.jpg;*.jpeg;*.gif;*.bmp"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.FilterIndex = 1
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The focused row is the insertion point; the MouseDown handler makes a right-clicked
            ' row focused.
            ListView1.EnsureVisible(ListView1.FocusedItem.Index)
            InsertFileS(OpenFileDialog1.FileNames, ListView1.FocusedItem.Index)
        End If
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        '上移
        If ListView1.SelectedItems.Count <= 0 Then Exit Sub
        Dim FirI As Integer
        FirI = ListView1.SelectedItems(0).Index
        If FirI > 0 Then
            ' DragLItem gets the row just above the first selected row.
            DragLItem(FirI - 1)
            ListView1.EnsureVisible(FirI - 1)
        End If
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        '下移
        If ListView1.SelectedItems.Count <= 0 Then Exit Sub
        Dim EndI As Integer
        EndI = ListView1.SelectedIndices(ListView1.SelectedItems.Count - 1)
        If EndI + 1 < ListView1.Items.Count Then
            ' DragLItem gets the index two past the last selected row, so a selection ending at 4
            ' passes 6. This only runs when a row exists below the selection.
            DragLItem(EndI + 2)
            ListView1.EnsureVisible(EndI + 1)
        End If
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        '删除
        DelSeleItems()
    End Sub

#End Region

    Private Sub Panel3_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.Resize
        ' Keeps the toggle button centred horizontally.
        Button1.Left = (Panel3.Width - Button1.Width) \ 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SZPanelVB = Not SZPanelVB
        If SZPanelVB Then
            Button1.Text = "∧"
            ' Slides in 10 px steps up to 270 px. DoEvents repaints and lets a second click flip
            ' SZPanelVB, which stops this loop so the other direction can take over.
            While Panel1.Height < 270
                If Not SZPanelVB Then Exit While
                Panel1.Height += 10
                Application.DoEvents()
            End While
        Else
            Button1.Text = "∨"
            While Panel1.Height > 0
                If SZPanelVB Then Exit While
                Panel1.Height -= 10
                Application.DoEvents()
            End While
        End If
    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        ButtonP = False
        ' Shrinks by 1 px down to 5 px. If MouseEnter sets ButtonP during DoEvents, this loop
        ' stops and the growing loop takes over.
        While Button1.Height > 5
            If ButtonP Then Exit While
            Button1.Height -= 1
            Application.DoEvents()
        End While
    End Sub

    Private Sub Button1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseEnter
        ButtonP = True
        ' Grows by 1 px up to 20 px and stops as soon as MouseLeave clears ButtonP.
        While Button1.Height < 20
            If Not ButtonP Then Exit While
            Button1.Height += 1
            Application.DoEvents()
        End While
    End Sub

End Class
