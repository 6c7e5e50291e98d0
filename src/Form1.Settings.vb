' Connects the main window's option controls to the settings held in CPerson, and dispatches the
' toolbar commands. On load, settings are read from the install file and SetIToForm copies them
' into the controls; on close, they are written back to that file. While the window is open, each
' control's handler writes its new value into CPerson and calls NewPreview, so the preview window
' redraws the focused list item. Setting a control in code raises the same handlers, so SetIToForm
' also rewrites CPerson with the values it reads and triggers previews. StatisticsLV refreshes the
' status-bar summary after files are added to ListView1.
Imports System.ComponentModel
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "类成员声明"

    ''' <summary>
    ''' Counts files by the extension of the path in sub-item 1, compared in upper case, so ".jpg"
    ''' and ".JPEG" both count as JPG. Other extensions count only toward the total. A type's count
    ''' is shown only when it is neither zero nor the whole list. For example, 5 files with 2 JPG
    ''' and 3 GIF give "已打开5个文件,2个JPG文件,3个GIF文件", while 3 JPG files alone give "已打开3个文件". An item
    ''' with fewer than two sub-items throws, and the Catch reports it.
    ''' </summary>
    Private Sub StatisticsLV()
        '-------------------------------------------------------------------------------
        ' 统计LISTVIEW中的文件类型和个数
        '-------------------------------------------------------------------------------
        Dim OText As String
        Dim OAll As Integer, ONJPG As Integer, ONGIF As Integer, ONBMP As Integer
        Dim I As ListViewItem
        Dim ex As Exception
        Dim OPath As String
        Try
            ' 如果LISTVIEW中没有文件
            If ListView1.Items.Count < 1 Then
                OText = "还未打开任何文件!"
            Else
                ONJPG = 0 : ONGIF = 0 : ONBMP = 0
                OAll = ListView1.Items.Count
                For Each I In ListView1.Items
                    OPath = Path.GetExtension(I.SubItems(1).Text).ToUpper
                    If OPath = ".JPG" Then
                        ONJPG += 1
                    ElseIf OPath = ".JPEG" Then
                        ONJPG += 1
                    ElseIf OPath = ".GIF" Then
                        ONGIF += 1
                    ElseIf OPath = ".BMP" Then
                        ONBMP += 1
                    End If
                Next
                OText = "已打开" & OAll & "个文件"
                If ((Not ONJPG = 0) And (Not ONJPG = OAll)) Then
                    OText &= "," & ONJPG & "个JPG文件"
                End If
                If ((Not ONGIF = 0) And (Not ONGIF = OAll)) Then
                    OText &= "," & ONGIF & "个GIF文件"
                End If
                If ((Not ONBMP = 0) And (Not ONBMP = OAll)) Then
                    OText &= "," & ONBMP & "个BMP文件"
                End If
            End If
            ' OText is assigned on both branches, so the panel always gets the empty-list text or
            ' the summary.
            StatusBarPanel2.Text = OText
        Catch ex
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel2.Text = "出现未知错语,无法对文件分析!"
            StatusBarPanel5.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when no list item has focus, so every handler below can call it
    ''' unconditionally, even with an empty list.
    ''' </summary>
    Private Sub NewPreview()
        '-------------------------------------------------------------------------------
        '   重构预览窗体的图片
        '-------------------------------------------------------------------------------
        If ListView1.FocusedItem Is Nothing Then Exit Sub
        PreviewF.GetPreviewImage(ListView1.FocusedItem)
    End Sub

    ''' <summary>
    ''' Each Checked or Value assignment raises that control's handler below, which stores the value
    ''' back into CPerson and redraws the preview. A stored code outside a Select's cases leaves
    ''' that group's buttons as they were. Assigning a NumericUpDown a value outside its
    ''' Minimum..Maximum throws.
    ''' </summary>
    Public Sub SetIToForm()
        '--------------------------------------------------------------
        '   将SetI中的参数应用到窗口上
        '----------------------------------------------------------------
        ListView1.Focus()

        ' 设置页面
        Select Case CPerson.MyPicSizeT.PicSize
            ' Code 0 maps to the fourth button; RBPicSize_CheckedChanged maps RBPicSize4 back to
            ' 0, so the round trip keeps the value.
            Case 0
                RBPicSize4.Checked = True
            Case 1
                RBPicSize1.Checked = True
            Case 2
                RBPicSize2.Checked = True
            Case 3
                RBPicSize3.Checked = True
        End Select
        ' The radio buttons above are set first, because their handlers enable or disable these
        ' boxes.
        NUDPicSize1.Value = CPerson.MyPicSizeT.PicComp
        NUDPicSize2.Value = CPerson.MyPicSizeT.PicWidth
        NUDPicSize3.Value = CPerson.MyPicSizeT.PicHeight

        ' 图片页
        CBWaterPic.Checked = CPerson.MyInPicT.WatePic
        TBPath1.Text = CPerson.MyInPicT.PicPath
        Select Case CPerson.MyInPicT.PicPosi
            Case 1
                RBPicLT.Checked = True
            Case 2
                RBPicCT.Checked = True
            Case 3
                RBPicRT.Checked = True
            Case 4
                RBPicC.Checked = True
            Case 5
                RBPicLB.Checked = True
            Case 6
                RBPicCB.Checked = True
            Case 7
                RBPicRB.Checked = True
        End Select
        NUDInPic1.Value = CPerson.MyInPicT.PicPosiP1
        NUDInPic2.Value = CPerson.MyInPicT.PicPosiP2
        CBInPic.Checked = CPerson.MyInPicT.InPic

        ' 文字页
        TBText.Text = CPerson.MyInTextT.InText
        Select Case CPerson.MyInTextT.ResultInT
            Case 1
                RBResultInT1.Checked = True
            Case 2
                RBResultInT2.Checked = True
            Case 3
                RBResultInT3.Checked = True
            Case 4
                RBResultInT4.Checked = True
        End Select
        Select Case CPerson.MyInTextT.TextPosi
            Case 1
                RBTextLT.Checked = True
            Case 2
                RBTextCT.Checked = True
            Case 3
                RBTextRT.Checked = True
            Case 4
                RBTextC.Checked = True
            Case 5
                RBTextLB.Checked = True
            Case 6
                RBTextCB.Checked = True
            Case 7
                RBTextRB.Checked = True
        End Select
        NUDInText1.Value = CPerson.MyInTextT.TextPosiP1
        NUDInText2.Value = CPerson.MyInTextT.TextPosiP2
        CBInText.Checked = CPerson.MyInTextT.IsInText
        CBAddRect.Checked = CPerson.MyInTextT.IsAddRect
        ' RectAlign is 1-based and the combo index is 0-based, so RectAlign 1 selects the first
        ' entry, and 0 gives -1, which clears the selection.
        CBRectAlign.SelectedIndex = CPerson.MyInTextT.RectAlign - 1
        Select Case CPerson.MyInTextT.RectPosi
            Case 1
                RBRectT.Checked = True
            Case 2
                RBRectB.Checked = True
            Case 3
                RBRectL.Checked = True
            Case 4
                RBRectR.Checked = True
        End Select

        '特效页
        Select Case CPerson.MyEffect.EffectMethod
            Case 0
                RBEffect1.Checked = True
            Case 1
                RBEffect2.Checked = True
            Case 2
                RBEffect3.Checked = True
            Case 3
                RBEffect4.Checked = True
            Case 4
                RBEffect5.Checked = True
            Case 5
                RBEffect6.Checked = True
        End Select

        ' 生成页
        LBPreface.Items.Clear()
        For I As Integer = 0 To 3
            Select Case CPerson.MyPHEstablish.Preface(I)
                Case 1
                    LBPreface.Items.Add("图片大小")
                Case 2
                    LBPreface.Items.Add("插入图片")
                Case 3
                    LBPreface.Items.Add("插入文字")
                Case 4
                    LBPreface.Items.Add("特效处理")
            End Select
        Next
        CBShortForWeb.Checked = CPerson.MyPHEstablish.IsToWeb
        TBPath2.Text = CPerson.MyPHEstablish.NewPath
        CBAnotSPic.Checked = CPerson.MyPHEstablish.ToNewPath
        Select Case CPerson.MyPHEstablish.SaveFormat
            Case 1
                RBSaveFormat1.Checked = True
            Case 2
                RBSaveFormat2.Checked = True
            Case 3
                RBSaveFormat3.Checked = True
            Case 4
                RBSaveFormat4.Checked = True
        End Select
        CBNewName.Checked = CPerson.MyPHEstablish.IsNewFN
    End Sub

#End Region

#Region "窗体事件"

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-------------------------------------------------------------------
        ' 载入窗体
        '-------------------------------------------------------------------
        HintWH32 = HintW.Handle.ToInt32 '获得提示消息窗体的32位句柄
        ' 设置预览窗体为该窗体的附属窗体
        Me.AddOwnedForm(PreviewF)

        ' When reading fails, the controls keep their designer defaults and SetIToForm is not run.
        If CPerson.ReaderInstallFile(CPerson.MyDir & CPerson.MyInstallFN) Then
            SetIToForm()
        End If
    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Closed is raised only when Closing was not cancelled, so the current settings, including
        ' any imported ones, are saved on every real exit.
        CPerson.WriterInstallFile(CPerson.MyDir & CPerson.MyInstallFN) '保存默认设置至安装文件
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        '-------------------------------------------------------------------------------------------
        ' 窗口关闭时的事件:确认是否退出
        '-------------------------------------------------------------------------------------------
        If MessageBox.Show("确定要退出软件吗?", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.No Then
            ' Cancelling stops the close, so Form1_Closed does not run and nothing is saved.
            e.Cancel = True
            Exit Sub
        End If

    End Sub

#End Region

#Region "窗体组态"

    '-------------------------------------------------------------------
    ' 工具栏的按钮点击事件
    '-------------------------------------------------------------------
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        ' Commands are chosen by the button's position in the Buttons collection, so reordering or
        ' inserting toolbar buttons changes which branch runs.
        Select Case ToolBar1.Buttons.IndexOf(e.Button)
            '-------------------------------------------------------------------
            ' 搜索按钮的事件
            '-------------------------------------------------------------------
            Case 0
                MenuItem4.PerformClick()
            Case 1
                FolderBrowserDialog1.Description = "请选择要搜索的文件夹:"
                '-------------------------------------------------------------------
                ' 点击文件夹对话框中的确认按钮则打开文件夹
                '-------------------------------------------------------------------
                If FolderBrowserDialog1.ShowDialog = MsgBoxResult.Ok Then
                    ' 新建窗口设置搜索条件
                    Dim OForm As New PathType
                    Me.AddOwnedForm(OForm)
                    '-------------------------------------------------------------------
                    ' 点击设置搜素条件的窗口的“OK”按钮
                    '-------------------------------------------------------------------
                    If OForm.ShowDialog = MsgBoxResult.Ok Then
                        Dim OAll As Integer, OAddAll As Integer, OFail As Integer
                        OAddAll = 0 : OFail = 0 : OAll = 0
                        ' The three counters start at zero and are read after the call to build
                        ' the status text.
                        OpenPathF(FolderBrowserDialog1.SelectedPath, OForm.CBSon.Checked, OForm.CB1.Checked, OForm.CB2.Checked, OForm.CB3.Checked, OAddAll, OFail, OAll)
                        Dim ss As String
                        ' For example, OAll 10, OAddAll 8 and OFail 2 give
                        ' "一共打开10个文件,成功添加8文件,2文件添加失败". The added count is omitted when it equals
                        ' OAll.
                        If OAll = 0 Then
                            ss = "没有搜索到合适的文件!"
                        Else
                            ss = "一共打开" & OAll & "个文件"
                            If ((OAddAll > 0) And (Not OAll = OAddAll)) Then ss += ",成功添加" & OAddAll & "文件"
                            If OFail > 0 Then ss += "," & OFail & "文件添加失败"
                        End If
                        StatusBarPanel5.Text = ss
                        ' Refreshes the type summary in panel 2, while panel 5 keeps the search
                        ' result.
                        StatisticsLV()
                    End If
                End If
            Case 2
            Case 3 '开始处理文件
                ListView1.Focus()
                If ListView1.Items.Count > 0 Then
                    If MessageBox.Show("确定要开始处理文件吗?", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                        ' Processing proceeds if the picture to insert exists, or if picture
                        ' insertion is off, in which case the path is not needed.
                        If (File.Exists(CPerson.MyInPicT.PicPath)) Or (Not CPerson.MyInPicT.InPic) Then
                            Dim OForm As Form = New BornF(ListView1)
                            Me.AddOwnedForm(OForm)

                            OForm.ShowDialog()
                        Else
                            MessageBox.Show("无法找到插入图片所指定的文件,请确定正确位置", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Select
                        End If
                    End If
                Else
                    MessageBox.Show("请打开要处理的文件,再进行处理!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case 4
            Case 5
                ListView1.Focus()
                BreakItem()
            Case 7
                ListView1.Focus()
                With SaveFileDialog1
                    .Title = "选择导出配置文件名称..."
                    .Filter = "配置文件(*.PHIA)|*.phia"
                    .FileName = "导出文件.phia"
                    .FilterIndex = 1
                End With
                If SaveFileDialog1.ShowDialog = MsgBoxResult.Ok Then
                    ' Uses the same writer as the one that saves settings on close, so an exported
                    ' file holds the current CPerson settings.
                    If CPerson.WriterInstallFile(SaveFileDialog1.FileName) Then
                        StatusBarPanel5.Text = "成功导出配置文件!"
                    Else
                        StatusBarPanel5.Text = "导出配置文件失败!"
                    End If
                End If
            Case 8
                OpenFileDialog1.Multiselect = False
                With OpenFileDialog1
                    .Title = "选择导入配置文件..."
                    .Filter = "配置文件(*.PHIA)|*.phia"
                    .FileName = ""
                    .FilterIndex = 1
                End With
                If OpenFileDialog1.ShowDialog = MsgBoxResult.Ok Then
                    If CPerson.ReaderInstallFile(OpenFileDialog1.FileName) Then
                        ' SetIToForm fires many handlers that each call NewPreview, so the preview
                        ' is hidden during the update and its earlier visibility is then restored.
                        Dim PreviewFShowS As Boolean = PreviewF.Visible
                        PreviewF.Visible = False
                        SetIToForm()
                        BreakItem()
                        PreviewF.Visible = PreviewFShowS
                        StatusBarPanel5.Text = "导入配置文件完成!"
                    Else
                        StatusBarPanel5.Text = "导入配置文件失败!"
                        MessageBox.Show("导入配置文件失败!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Case 9
                '预留
            Case 10
                ' Reading a NumericUpDown's Value commits text the user typed but has not
                ' confirmed, which raises ValueChanged and stores the number in CPerson before the
                ' thumbnail dialog runs. The same applies to each line in this group.
                NUDPicSize1.Value = NUDPicSize1.Value
                NUDPicSize2.Value = NUDPicSize2.Value
                NUDPicSize3.Value = NUDPicSize3.Value
                NUDInPic1.Value = NUDInPic1.Value
                NUDInPic2.Value = NUDInPic2.Value
                NUDInText1.Value = NUDInText1.Value
                NUDInText2.Value = NUDInText2.Value

                If ListView1.Items.Count > 0 Then
                    If MessageBox.Show("确定要生成网页缩略图吗?", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = MsgBoxResult.Yes Then
                        ' Passes the whole list and the mode value 2 to the save-name dialog,
                        ' which is disposed when it is garbage-collected rather than here.
                        Dim OFormF As New SaveFileNameF(ListView1, 2)
                        Me.AddOwnedForm(OFormF)
                        OFormF.ShowDialog()
                    End If
                Else
                    MessageBox.Show("请打开要处理的文件,再生成网页缩略图!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case 11
                Dim WebF As New EstablishWeb
                Me.AddOwnedForm(WebF)
                WebF.ShowDialog()
            Case 12
                '预留
            Case 13
                If Not PreviewF.Visible Then PreviewF.Visible = True
            Case 14
                '预留
            Case 15
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Both the button being unchecked and the one being checked raise this event; only the checked
    ''' one acts, and the name is read late-bound from sender. Code 1 enables only the PicComp box,
    ''' codes 2 and 3 enable width and height, and code 0 disables all three.
    ''' </summary>
    Private Sub RBPicSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBPicSize4.CheckedChanged, RBPicSize3.CheckedChanged, RBPicSize2.CheckedChanged, RBPicSize1.CheckedChanged
        If sender.Checked Then
            Select Case sender.name
                Case "RBPicSize1"
                    CPerson.MyPicSizeT.PicSize = 1
                    NUDPicSize1.Enabled = True
                    NUDPicSize2.Enabled = False
                    NUDPicSize3.Enabled = False
                Case "RBPicSize2"
                    CPerson.MyPicSizeT.PicSize = 2
                    NUDPicSize1.Enabled = False
                    NUDPicSize2.Enabled = True
                    NUDPicSize3.Enabled = True
                Case "RBPicSize3"
                    CPerson.MyPicSizeT.PicSize = 3
                    NUDPicSize1.Enabled = False
                    NUDPicSize2.Enabled = True
                    NUDPicSize3.Enabled = True
                Case "RBPicSize4"
                    CPerson.MyPicSizeT.PicSize = 0
                    NUDPicSize1.Enabled = False
                    NUDPicSize2.Enabled = False
                    NUDPicSize3.Enabled = False
            End Select
            NewPreview()
        End If
    End Sub


    Private Sub NUDPicSize1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDPicSize1.ValueChanged
        ' Convert.ToInt32 of a Decimal rounds to the nearest integer, with ties to even, so 2.5
        ' would be stored as 2.
        CPerson.MyPicSizeT.PicComp = System.Convert.ToInt32(NUDPicSize1.Value)
        NewPreview()
    End Sub

    Private Sub NUDPicSize1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDPicSize1.LostFocus
        ' Assigning Value to itself reads it first, which commits typed text that the control has
        ' not accepted yet, so CPerson is updated when focus leaves. The other LostFocus handlers
        ' do the same.
        NUDPicSize1.Value = NUDPicSize1.Value
    End Sub

    Private Sub NUDPicSize2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDPicSize2.ValueChanged
        CPerson.MyPicSizeT.PicWidth = System.Convert.ToInt32(NUDPicSize2.Value)
        NewPreview()
    End Sub

    Private Sub NUDPicSize2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDPicSize2.LostFocus
        NUDPicSize2.Value = NUDPicSize2.Value
    End Sub

    Private Sub NUDPicSize3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDPicSize3.ValueChanged
        CPerson.MyPicSizeT.PicHeight = System.Convert.ToInt32(NUDPicSize3.Value)
        NewPreview()
    End Sub

    Private Sub NUDPicSize3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDPicSize3.LostFocus
        NUDPicSize3.Value = NUDPicSize3.Value
    End Sub

    ''' <summary>
    ''' Turning picture insertion on enables the path, browse, position and offset controls; turning
    ''' it off disables them and redraws without the inserted picture.
    ''' </summary>
    Private Sub CBInPic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBInPic.CheckedChanged
        Dim OB As Boolean = CBInPic.Checked
        CPerson.MyInPicT.InPic = OB
        CBWaterPic.Enabled = OB
        BView1.Enabled = OB
        TBPath1.Enabled = OB
        RBPicLT.Enabled = OB
        RBPicCT.Enabled = OB
        RBPicRT.Enabled = OB
        RBPicC.Enabled = OB
        RBPicLB.Enabled = OB
        RBPicCB.Enabled = OB
        RBPicRB.Enabled = OB
        NUDInPic1.Enabled = OB
        NUDInPic2.Enabled = OB
        If OB Then
            ' BView1 is enabled above before this call, because a disabled button ignores
            ' PerformClick. If the user cancels the file dialog, the box stays empty and the check
            ' is cleared, which re-enters this handler with False and redraws. The line below then
            ' skips a second preview.
            If Trim(TBPath1.Text) = "" Then
                BView1.PerformClick()
                CBInPic.Checked = (Not TBPath1.Text = "")
            Else
                CPerson.MyInPicT.PicPath = TBPath1.Text
            End If
            '预览
            If CBInPic.Checked Then NewPreview()
        Else
            NewPreview()
        End If
    End Sub

    Private Sub CBWaterPic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBWaterPic.CheckedChanged
        CPerson.MyInPicT.WatePic = CBWaterPic.Checked
        NewPreview()
    End Sub

    Private Sub BView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BView1.Click
        OpenFileDialog1.Multiselect = False
        With OpenFileDialog1
            .Title = "请选择图片文件..."
            .Filter = "JPG图片(*.jpg;*.jpeg)|*.jpg;*.jpeg|GIF图片(*.gif)|*.gif|BMP图片(*.bmp)|*.bmp|所有支持图片|*.jpg;*.jpeg;*.gif;*.bmp"
            .FileName = ""
            .FilterIndex = 1
        End With
        If OpenFileDialog1.ShowDialog = MsgBoxResult.Ok Then
            ' Choosing the same file that is already stored changes nothing and does not redraw
            ' the preview.
            If Not CPerson.MyInPicT.PicPath = OpenFileDialog1.FileName Then
                TBPath1.Text = OpenFileDialog1.FileName
                CPerson.MyInPicT.PicPath = Trim(TBPath1.Text)
                NewPreview()
            End If
        End If
    End Sub

    Private Sub TBPath1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBPath1.Validating
        ' The stored path changes only to an existing file. Empty or missing entries revert the
        ' box to the stored path. Mono's Form.Close validates disabled boxes too; Windows never.
        If Not TBPath1.Enabled Then Exit Sub
        If Trim(TBPath1.Text) = "" Then
            MessageBox.Show("不可以插入空图片,请选择插入图片!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TBPath1.Text = CPerson.MyInPicT.PicPath
            TBPath1.Focus()
            TBPath1.SelectAll()
        Else
            ' The comparison is an exact, case-sensitive string match after trimming, so a path
            ' that differs only in letter case is treated as new and checked on disk.
            If Not CPerson.MyInPicT.PicPath = Trim(TBPath1.Text) Then
                Dim OS As String = Trim(TBPath1.Text)
                If File.Exists(OS) Then
                    CPerson.MyInPicT.PicPath = Trim(TBPath1.Text)
                    NewPreview()
                Else
                    ' e.Cancel is never set, so focus may still move; Focus and SelectAll pull the
                    ' user back to the restored text.
                    MessageBox.Show("无法找到""" & OS & """文件,请确定正确位置", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TBPath1.Text = CPerson.MyInPicT.PicPath
                    TBPath1.Focus()
                    TBPath1.SelectAll()
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Positions 1 to 7 are top-left, top-center, top-right, center, bottom-left, bottom-center and
    ''' bottom-right. The center column (2, 6) disables the horizontal offset and relabels only the
    ''' vertical one; center (4) disables both offsets.
    ''' </summary>
    Private Sub RBPicLT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBPicCB.CheckedChanged, RBPicCT.CheckedChanged, RBPicRB.CheckedChanged, RBPicLB.CheckedChanged, RBPicC.CheckedChanged, RBPicRT.CheckedChanged, RBPicLT.CheckedChanged
        If sender.Checked Then
            Select Case sender.name
                Case "RBPicLT"
                    CPerson.MyInPicT.PicPosi = 1
                    LInPic1.Text = "左边距离"
                    LInPic2.Text = "上边距离"
                    NUDInPic1.Enabled = True
                    NUDInPic2.Enabled = True
                Case "RBPicCT"
                    CPerson.MyInPicT.PicPosi = 2
                    LInPic2.Text = "上边距离"
                    NUDInPic1.Enabled = False
                    NUDInPic2.Enabled = True
                Case "RBPicRT"
                    CPerson.MyInPicT.PicPosi = 3
                    LInPic1.Text = "右边距离"
                    LInPic2.Text = "上边距离"
                    NUDInPic1.Enabled = True
                    NUDInPic2.Enabled = True
                Case "RBPicC"
                    CPerson.MyInPicT.PicPosi = 4
                    NUDInPic1.Enabled = False
                    NUDInPic2.Enabled = False
                Case "RBPicLB"
                    CPerson.MyInPicT.PicPosi = 5
                    LInPic1.Text = "左边距离"
                    LInPic2.Text = "下边距离"
                    NUDInPic1.Enabled = True
                    NUDInPic2.Enabled = True
                Case "RBPicCB"
                    CPerson.MyInPicT.PicPosi = 6
                    LInPic2.Text = "下边距离"
                    NUDInPic1.Enabled = False
                    NUDInPic2.Enabled = True
                Case "RBPicRB"
                    CPerson.MyInPicT.PicPosi = 7
                    LInPic1.Text = "右边距离"
                    LInPic2.Text = "下边距离"
                    NUDInPic1.Enabled = True
                    NUDInPic2.Enabled = True
            End Select
            NewPreview()
        End If
    End Sub

    Private Sub NUDInPic1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInPic1.ValueChanged
        ' Both offsets are stored whether or not their boxes are enabled; the PicPosi code decides
        ' which of them apply.
        CPerson.MyInPicT.PicPosiP1 = System.Convert.ToInt32(NUDInPic1.Value)
        NewPreview()
    End Sub

    Private Sub NUDInPic1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInPic1.LostFocus
        NUDInPic1.Value = NUDInPic1.Value
    End Sub

    Private Sub NUDInPic2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInPic2.ValueChanged
        CPerson.MyInPicT.PicPosiP2 = System.Convert.ToInt32(NUDInPic2.Value)
        NewPreview()
    End Sub
    Private Sub NUDInPic2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInPic2.LostFocus
        NUDInPic2.Value = NUDInPic2.Value
    End Sub

    Private Sub CBInText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBInText.CheckedChanged
        Dim OB As Boolean = CBInText.Checked
        CPerson.MyInTextT.IsInText = OB
        ' Clearing the rectangle option when text is turned off keeps it from staying on without
        ' any text.
        If Not OB Then CBAddRect.Checked = False
        TBText.Enabled = OB
        BEstablish.Enabled = OB
        Panel4.Enabled = OB
        RBTextLT.Enabled = OB
        RBTextCT.Enabled = OB
        RBTextRT.Enabled = OB
        RBTextC.Enabled = OB
        RBTextLB.Enabled = OB
        RBTextCB.Enabled = OB
        RBTextRB.Enabled = OB
        NUDInText1.Enabled = OB
        NUDInText2.Enabled = OB
        CBAddRect.Enabled = OB
        NewPreview()
    End Sub

    Private Sub TBText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBText.TextChanged
    End Sub

    Private Sub TBText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBText.Validating
        ' The trimmed text is written back to the box, so the comparison and the stored value both
        ' ignore leading and trailing spaces.
        TBText.Text = Trim(TBText.Text)
        If Not TBText.Text = CPerson.MyInTextT.InText Then
            CPerson.MyInTextT.InText = Trim(TBText.Text)
            ' SetAllText runs only when the stored text actually changed, before the preview
            ' redraws.
            SetAllText()
            NewPreview()
        End If
    End Sub

    Private Sub BEstablish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BEstablish.Click
        '-------------------------------------------------------------------------------------------
        ' 新建窗体
        '-------------------------------------------------------------------------------------------
        Dim OForm As EstablishText = New EstablishText
        Me.AddOwnedForm(OForm)

        With OForm
            .TextBox1.Text = CPerson.MyInTextT.InText
            ' Assigning the font twice only under Mono relies on the existing note above; under
            ' Windows a single assignment is used.
            .FontDialog1.Font = CPerson.MyInTextT.TextFont
            ' Mono's FontDialog rounds the size of a Font it is given (10.5 to 10) unless its size
            ' list already shows that size: given twice, it keeps the font as Windows' does.
            If Not Type.GetType("Mono.Runtime") Is Nothing Then .FontDialog1.Font = CPerson.MyInTextT.TextFont
            .Label2.ForeColor = CPerson.MyInTextT.TextColor
            .LRColor.BackColor = CPerson.MyInTextT.RectColor
            If .ShowDialog = MsgBoxResult.Ok Then
                '设置已更改标记
                Dim IsChange As Boolean = False
                TBText.Text = Trim(.TextBox1.Text)
                If Not TBText.Text = CPerson.MyInTextT.InText Then
                    CPerson.MyInTextT.InText = TBText.Text
                    SetAllText()
                    IsChange = True
                End If
                ' Fonts are compared by reference, so any Font object that the dialog returns that
                ' is not the stored instance counts as a change, even if its properties are equal.
                If Not CPerson.MyInTextT.TextFont Is .FontDialog1.Font Then
                    CPerson.MyInTextT.TextFont = .FontDialog1.Font
                    IsChange = True
                End If
                ' Colors are compared through ToArgb, so a named color and an ARGB color with the
                ' same value count as equal, which Color equality alone would not do.
                If Not CPerson.MyInTextT.TextColor.ToArgb = .Label2.ForeColor.ToArgb Then
                    CPerson.MyInTextT.TextColor = .Label2.ForeColor
                    IsChange = True
                End If
                If Not CPerson.MyInTextT.RectColor.ToArgb = .LRColor.BackColor.ToArgb Then
                    CPerson.MyInTextT.RectColor = .LRColor.BackColor
                    IsChange = True
                End If
                If IsChange Then NewPreview()
            End If
        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' its values have been read.
        OForm.Dispose()
    End Sub

#End Region

End Class
