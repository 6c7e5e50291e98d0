' Option handlers for the form copy each control's state into the settings objects MyInTextT,
' MyEffect, MyPHEstablish and MyNewFNameT. Handlers that change how the picture looks then call
' NewPreview so the preview matches the settings; the output-path, format and naming handlers do
' not. Each group of radio buttons shares one handler, which acts only for the button that became
' checked and turns the control's name into a number code. Changing the selection in ListView1
' updates the status text and loads the focused file into PictureBox1 and PreviewF. Dropping onto
' the list either moves dragged list items or adds files, at the cursor position or at the end.
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '响应操作部分----------------------------------------------------------------------------------
    Private Sub RBResultInT1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBResultInT1.CheckedChanged, RBResultInT2.CheckedChanged, RBResultInT3.CheckedChanged, RBResultInT4.CheckedChanged
        ' sender is an untyped Object, so Checked and name are resolved at run time. Switching
        ' buttons raises CheckedChanged twice, once for the button being cleared and once for the
        ' one being set, and this guard keeps it to one settings update and one preview.
        If sender.Checked Then
            Select Case sender.name
                Case "RBResultInT1"
                    ' The codes follow the button order, so RBResultInT1 gives 1 and RBResultInT4
                    ' gives 4.
                    MyInTextT.ResultInT = 1
                Case "RBResultInT2"
                    MyInTextT.ResultInT = 2
                Case "RBResultInT3"
                    MyInTextT.ResultInT = 3
                Case "RBResultInT4"
                    MyInTextT.ResultInT = 4
            End Select
            NewPreview()
        End If
    End Sub


    Private Sub RBTextLT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBTextCT.CheckedChanged, RBTextCB.CheckedChanged, RBTextLT.CheckedChanged, RBTextLB.CheckedChanged, RBTextRT.CheckedChanged, RBTextRB.CheckedChanged, RBTextC.CheckedChanged
        ' TextPosi numbers the spots row by row: 1 to 3 are top left, centre and right, 4 is the
        ' middle, and 5 to 7 are bottom left, centre and right. The centred spots disable the
        ' horizontal offset box, and the middle spot disables both boxes. A disabled box's label
        ' is left unchanged.
        If sender.Checked Then
            Select Case sender.name
                Case "RBTextLT"
                    MyInTextT.TextPosi = 1
                    LInText1.Text = "左边距离"
                    LInText2.Text = "上边距离"
                    NUDInText1.Enabled = True
                    NUDInText2.Enabled = True
                Case "RBTextCT"
                    MyInTextT.TextPosi = 2
                    LInText2.Text = "上边距离"
                    NUDInText1.Enabled = False
                    NUDInText2.Enabled = True
                Case "RBTextRT"
                    MyInTextT.TextPosi = 3
                    LInText1.Text = "右边距离"
                    LInText2.Text = "上边距离"
                    NUDInText1.Enabled = True
                    NUDInText2.Enabled = True
                Case "RBTextC"
                    MyInTextT.TextPosi = 4
                    NUDInText1.Enabled = False
                    NUDInText2.Enabled = False
                Case "RBTextLB"
                    MyInTextT.TextPosi = 5
                    LInText1.Text = "左边距离"
                    LInText2.Text = "下边距离"
                    NUDInText1.Enabled = True
                    NUDInText2.Enabled = True
                Case "RBTextCB"
                    MyInTextT.TextPosi = 6
                    LInText2.Text = "下边距离"
                    NUDInText1.Enabled = False
                    NUDInText2.Enabled = True
                Case "RBTextRB"
                    MyInTextT.TextPosi = 7
                    LInText1.Text = "右边距离"
                    LInText2.Text = "下边距离"
                    NUDInText1.Enabled = True
                    NUDInText2.Enabled = True
            End Select
            NewPreview()
        End If
    End Sub

    Private Sub NUDInText1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInText1.ValueChanged
        ' NumericUpDown.Value is a Decimal, and the assignment converts it implicitly to the type
        ' of TextPosiP1.
        MyInTextT.TextPosiP1 = NUDInText1.Value
        NewPreview()
    End Sub

    Private Sub NUDInText2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInText2.ValueChanged
        MyInTextT.TextPosiP2 = NUDInText2.Value
        NewPreview()
    End Sub

    Private Sub NUDInText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NUDInText1.LostFocus, NUDInText2.LostFocus
        ' Reading Value makes the NumericUpDown parse text that was typed but not yet committed.
        ' Writing it back applies that edit when focus leaves, which raises ValueChanged and the
        ' preview update above.
        sender.Value = sender.Value
    End Sub

    Private Sub CBAddRect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBAddRect.CheckedChanged
        ' A checked CBAddRect hands positioning to the band settings: it enables CBRectAlign and
        ' Panel6 and disables all seven text-position buttons and both offset boxes. Clearing it
        ' reverses every one of these flags.
        Dim IsR As Boolean = CBAddRect.Checked
        MyInTextT.IsAddRect = IsR
        CBRectAlign.Enabled = IsR
        Panel6.Enabled = IsR
        RBTextLT.Enabled = Not IsR
        RBTextCT.Enabled = Not IsR
        RBTextRT.Enabled = Not IsR
        RBTextC.Enabled = Not IsR
        RBTextLB.Enabled = Not IsR
        RBTextCB.Enabled = Not IsR
        RBTextRB.Enabled = Not IsR
        NUDInText1.Enabled = Not IsR
        NUDInText2.Enabled = Not IsR
        If IsR Then
            ' When nothing is chosen yet, setting index 1 picks the middle item. This raises
            ' SelectedIndexChanged, which stores RectAlign = 2 and refreshes the preview before
            ' the NewPreview call below runs.
            If CBRectAlign.SelectedIndex = -1 Then
                CBRectAlign.SelectedIndex = 1
            End If
        End If
        NewPreview()
    End Sub

    Private Sub CBRectAlign_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBRectAlign.SelectedIndexChanged
        ' RectAlign is one-based, so index 0 gives 1 and index 2 gives 3. With no selection, index
        ' -1 stores 0.
        MyInTextT.RectAlign = CBRectAlign.SelectedIndex + 1
        NewPreview()
    End Sub

    Private Sub RBRectT_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBRectT.CheckedChanged, RBRectB.CheckedChanged, RBRectL.CheckedChanged, RBRectR.CheckedChanged
        ' RectPosi codes are 1 top, 2 bottom, 3 left and 4 right. Top and bottom bands align along
        ' the horizontal, so the three items read left, centre and right. Side bands use up,
        ' centre and down. Only the item text is replaced, so SelectedIndex and RectAlign keep
        ' their values.
        If sender.Checked Then
            Select Case sender.name
                Case "RBRectT"
                    MyInTextT.RectPosi = 1
                    CBRectAlign.Items(0) = "向左对齐"
                    CBRectAlign.Items(1) = "居中对齐"
                    CBRectAlign.Items(2) = "向右对齐"
                Case "RBRectB"
                    MyInTextT.RectPosi = 2
                    CBRectAlign.Items(0) = "向左对齐"
                    CBRectAlign.Items(1) = "居中对齐"
                    CBRectAlign.Items(2) = "向右对齐"
                Case "RBRectL"
                    MyInTextT.RectPosi = 3
                    CBRectAlign.Items(0) = "向上对齐"
                    CBRectAlign.Items(1) = "居中对齐"
                    CBRectAlign.Items(2) = "向下对齐"
                Case "RBRectR"
                    MyInTextT.RectPosi = 4
                    CBRectAlign.Items(0) = "向上对齐"
                    CBRectAlign.Items(1) = "居中对齐"
                    CBRectAlign.Items(2) = "向下对齐"
            End Select
            NewPreview()
        End If
    End Sub

    Private Sub RBEffect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBEffect2.CheckedChanged, RBEffect1.CheckedChanged, RBEffect3.CheckedChanged, RBEffect4.CheckedChanged, RBEffect5.CheckedChanged, RBEffect6.CheckedChanged
        If sender.Checked Then
            Select Case sender.name
                Case "RBEffect1"
                    ' EffectMethod is zero-based, unlike the other codes in this file, so
                    ' RBEffect1 gives 0 and RBEffect6 gives 5.
                    MyEffect.EffectMethod = 0
                Case "RBEffect2"
                    MyEffect.EffectMethod = 1
                Case "RBEffect3"
                    MyEffect.EffectMethod = 2
                Case "RBEffect4"
                    MyEffect.EffectMethod = 3
                Case "RBEffect5"
                    MyEffect.EffectMethod = 4
                Case "RBEffect6"
                    MyEffect.EffectMethod = 5
            End Select
            NewPreview()
        End If
    End Sub

    Private Sub BPrefUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BPrefUp.Click
        ' An index above 0 rules out both "no selection" (-1) and the first item, which has
        ' nothing above it to swap with.
        If LBPreface.SelectedIndex > 0 Then
            Dim i As Integer = LBPreface.SelectedIndex
            ' The items are step captions, and the selected one is swapped with its neighbour
            ' through S. The selection then moves with the item, so repeated clicks keep moving
            ' the same step.
            Dim S As String = LBPreface.Items(i)
            LBPreface.Items(i) = LBPreface.Items(i - 1)
            LBPreface.Items(i - 1) = S
            LBPreface.SelectedIndex = i - 1
            ' After each swap ToPreface rewrites the whole order, so Preface always matches the
            ' list.
            Call ToPreface()
            NewPreview()
        End If
    End Sub

    Private Sub BPrefDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BPrefDown.Click
        ' With no selection or with the last item selected there is nothing below to swap with.
        ' The And is not short-circuiting, but both tests are plain comparisons, so evaluating
        ' both is harmless.
        If LBPreface.SelectedIndex <> -1 And LBPreface.SelectedIndex <> LBPreface.Items.Count - 1 Then
            Dim i As Integer = LBPreface.SelectedIndex
            Dim S As String = LBPreface.Items(i)
            LBPreface.Items(i) = LBPreface.Items(i + 1)
            LBPreface.Items(i + 1) = S
            LBPreface.SelectedIndex = i + 1
            Call ToPreface()
            NewPreview()
        End If
    End Sub

    ''' <summary>
    ''' Each caption's position in LBPreface becomes the slot in Preface, and its code 1 to 4
    ''' becomes the value. For example, the list 插入文字, 图片大小, 插入图片, 特效处理 gives Preface(0)=3,
    ''' Preface(1)=1, Preface(2)=2 and Preface(3)=4. A caption matching none of the four cases
    ''' leaves its slot unchanged.
    ''' </summary>
    Private Sub ToPreface()
        Dim i As Integer
        For i = 0 To LBPreface.Items.Count - 1
            Select Case LBPreface.Items(i)
                Case "图片大小"
                    MyPHEstablish.Preface(i) = 1
                Case "插入图片"
                    MyPHEstablish.Preface(i) = 2
                Case "插入文字"
                    MyPHEstablish.Preface(i) = 3
                Case "特效处理"
                    MyPHEstablish.Preface(i) = 4
            End Select
        Next
    End Sub

    Private Sub CBShortForWeb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBShortForWeb.CheckedChanged
        MyPHEstablish.IsToWeb = CBShortForWeb.Checked
    End Sub

    Private Sub CBAnotSPic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBAnotSPic.CheckedChanged
        ' The path box and browse button are usable only while this option is checked.
        Dim IsN As Boolean = CBAnotSPic.Checked
        MyPHEstablish.ToNewPath = IsN
        TBPath2.Enabled = IsN
        BView2.Enabled = IsN
        If IsN Then
            ' Checking the option with an empty path opens the folder dialog at once. If the
            ' dialog is cancelled, the box stays empty and the box is unchecked again. That
            ' re-enters this handler with IsN False, which disables the controls and clears
            ' ToNewPath.
            If Trim(TBPath2.Text) = "" Then
                BView2.PerformClick()
                CBAnotSPic.Checked = Not (TBPath2.Text = "")
            Else
                MyPHEstablish.NewPath = TBPath2.Text
            End If
        End If
    End Sub

    Private Sub BView2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BView2.Click
        FolderBrowserDialog1.Description = "请选择要保存图片的文件夹:"
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            ' The chosen folder goes into both the box and NewPath, so a later Validating sees the
            ' same value that is stored.
            TBPath2.Text = FolderBrowserDialog1.SelectedPath
            MyPHEstablish.NewPath = TBPath2.Text
        End If
    End Sub

    Private Sub TBPath2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBPath2.Validating
        ' An empty path is refused by putting back the last accepted NewPath. A valid path is
        ' stored trimmed. Mono's Form.Close validates disabled boxes too; Windows never.
        If Not TBPath2.Enabled Then Exit Sub
        ' Text made only of spaces counts as empty, because it is trimmed before the test.
        If Trim(TBPath2.Text) = "" Then
            MessageBox.Show("请不要指定空另存路径!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TBPath2.Text = MyPHEstablish.NewPath
            TBPath2.Focus()
            TBPath2.SelectAll()
        Else
            MyPHEstablish.NewPath = Trim(TBPath2.Text)
        End If
    End Sub

    Private Sub RBSaveFormat1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBSaveFormat1.CheckedChanged, RBSaveFormat2.CheckedChanged, RBSaveFormat3.CheckedChanged, RBSaveFormat4.CheckedChanged
        If sender.Checked Then
            Select Case sender.name
                Case "RBSaveFormat1"
                    ' SaveFormat follows the button order, 1 to 4.
                    MyPHEstablish.SaveFormat = 1
                Case "RBSaveFormat2"
                    MyPHEstablish.SaveFormat = 2
                Case "RBSaveFormat3"
                    MyPHEstablish.SaveFormat = 3
                Case "RBSaveFormat4"
                    MyPHEstablish.SaveFormat = 4
            End Select
        End If
    End Sub

    Private Sub CBNewName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBNewName.CheckedChanged
        MyPHEstablish.IsNewFN = CBNewName.Checked
    End Sub

    Private Sub BNameEstab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BNameEstab.Click
        ' The dialog is filled from the current MyNewFNameT settings. After OK, only the group
        ' chosen by CheckBox1 is copied back: the nine TB texts when it is checked, otherwise the
        ' name, start and count.
        Dim MyNFName As New NFNameOpti
        AddOwnedForm(MyNFName)
        MyNFName.CheckBox1.Checked = MyNewFNameT.IsFromText
        MyNFName.TB1.Text = MyNewFNameT.IllegText1
        MyNFName.TB2.Text = MyNewFNameT.IllegText2
        MyNFName.TB3.Text = MyNewFNameT.IllegText3
        MyNFName.TB4.Text = MyNewFNameT.IllegText4
        MyNFName.TB5.Text = MyNewFNameT.IllegText5
        MyNFName.TB6.Text = MyNewFNameT.IllegText6
        MyNFName.TB7.Text = MyNewFNameT.IllegText7
        MyNFName.TB8.Text = MyNewFNameT.IllegText8
        MyNFName.TB9.Text = MyNewFNameT.IllegText9
        MyNFName.TextBox1.Text = MyNewFNameT.NewFName
        ' Assigning a NumericUpDown value outside its Minimum to Maximum range throws
        ' ArgumentOutOfRangeException, so stored FNStart and FNNumber must fit the dialog's
        ' limits.
        MyNFName.NUDStart.Value = MyNewFNameT.FNStart
        MyNFName.NUDNumber.Value = MyNewFNameT.FNNumber
        If MyNFName.ShowDialog = DialogResult.OK Then
            ' IsChange is set only when a value actually differs, so SetAllNFName runs only after
            ' a real change. A mode switch alone also counts as a change.
            Dim IsChange As Boolean = False
            If MyNewFNameT.IsFromText <> MyNFName.CheckBox1.Checked Then
                IsChange = True
                MyNewFNameT.IsFromText = MyNFName.CheckBox1.Checked
            End If
            If MyNFName.CheckBox1.Checked Then
                If MyNewFNameT.IllegText1 <> MyNFName.TB1.Text Or _
                MyNewFNameT.IllegText2 <> MyNFName.TB2.Text Or _
                MyNewFNameT.IllegText3 <> MyNFName.TB3.Text Or _
                MyNewFNameT.IllegText4 <> MyNFName.TB4.Text Or _
                MyNewFNameT.IllegText5 <> MyNFName.TB5.Text Or _
                MyNewFNameT.IllegText6 <> MyNFName.TB6.Text Or _
                MyNewFNameT.IllegText7 <> MyNFName.TB7.Text Or _
                MyNewFNameT.IllegText8 <> MyNFName.TB8.Text Or _
                MyNewFNameT.IllegText9 <> MyNFName.TB9.Text Then
                    MyNewFNameT.IllegText1 = MyNFName.TB1.Text
                    MyNewFNameT.IllegText2 = MyNFName.TB2.Text
                    MyNewFNameT.IllegText3 = MyNFName.TB3.Text
                    MyNewFNameT.IllegText4 = MyNFName.TB4.Text
                    MyNewFNameT.IllegText5 = MyNFName.TB5.Text
                    MyNewFNameT.IllegText6 = MyNFName.TB6.Text
                    MyNewFNameT.IllegText7 = MyNFName.TB7.Text
                    MyNewFNameT.IllegText8 = MyNFName.TB8.Text
                    MyNewFNameT.IllegText9 = MyNFName.TB9.Text
                    IsChange = True
                End If
            Else
                ' The name is trimmed before comparing, so adding or removing only surrounding
                ' spaces is not a change.
                If MyNewFNameT.NewFName <> Trim(MyNFName.TextBox1.Text) Or _
                MyNewFNameT.FNStart <> MyNFName.NUDStart.Value Or _
                MyNewFNameT.FNNumber <> MyNFName.NUDNumber.Value Then
                    MyNewFNameT.NewFName = Trim(MyNFName.TextBox1.Text)
                    MyNewFNameT.FNStart = MyNFName.NUDStart.Value
                    MyNewFNameT.FNNumber = MyNFName.NUDNumber.Value
                    IsChange = True
                End If
            End If
            If IsChange Then
                Call SetAllNFName()
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here on
        ' every path, whether or not OK was chosen.
        MyNFName.Dispose()
    End Sub

    Private Sub BNewName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BNewName.Click
        If ListView1.Items.Count > 0 Then
            If MessageBox.Show("确定要对所有文件进行重命名吗?", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The rename form receives the ListView itself together with the argument 1.
                Dim MyRFName As New SaveFileNameF(ListView1, 1)
                AddOwnedForm(MyRFName)
                MyRFName.ShowDialog()
                MyRFName.Dispose()
            End If
        Else
            MessageBox.Show("请打开要处理的文件,再进行重命名!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Try
            ' tTate becomes the status text. Sub-item 1 holds the file name, and its extension is
            ' upper-cased so that .jpg and .JPG count the same.
            Dim tTate As String
            Dim SelNumber As Integer = ListView1.SelectedItems.Count
            If SelNumber = 0 Then
                tTate = "没有选中文件!"
            ElseIf SelNumber = 1 Then
                Dim tType As String = Path.GetExtension(ListView1.SelectedItems(0).SubItems.Item(1).Text).ToUpper
                ' A single file whose extension matches none of these cases leaves tTate as
                ' Nothing, so the status panel shows empty text.
                If tType = ".JPG" Then
                    tTate = "选中1个JPG文件"
                ElseIf tType = ".JPEG" Then
                    tTate = "选中1个JPG文件"
                ElseIf tType = ".GIF" Then
                    tTate = "选中1个GIF文件"
                ElseIf tType = ".BMP" Then
                    tTate = "选中1个BMP文件"
                End If
            ElseIf SelNumber > 1 Then
                Dim JPGNum As Integer = 0, GIFNum As Integer = 0, BMPNum As Integer = 0
                For Each ItemA As ListViewItem In ListView1.SelectedItems
                    Dim tType As String = Path.GetExtension(ItemA.SubItems.Item(1).Text).ToUpper
                    If tType = ".JPG" Then
                        JPGNum += 1
                    ElseIf tType = ".JPEG" Then
                        JPGNum += 1
                    ElseIf tType = ".GIF" Then
                        GIFNum += 1
                    ElseIf tType = ".BMP" Then
                        BMPNum += 1
                    End If
                Next
                ' Per-type counts are added only for a mixed selection. Selecting 5 with 3 JPG and
                ' 2 GIF gives "选中5个文件,3个JPG文件,2个GIF文件", while 5 JPG files give just "选中5个文件".
                tTate = "选中" & SelNumber & "个文件"
                If (JPGNum <> 0) And (JPGNum <> SelNumber) Then
                    tTate = tTate & "," & JPGNum & "个JPG文件"
                End If
                If (GIFNum <> 0) And (GIFNum <> SelNumber) Then
                    tTate = tTate & "," & GIFNum & "个GIF文件"
                End If
                If (BMPNum <> 0) And (BMPNum <> SelNumber) Then
                    tTate = tTate & "," & BMPNum & "个BMP文件"
                End If
            End If

            If ListView1.FocusedItem IsNot Nothing Then
                ' The picture is reloaded only when the focused index differs from the cached
                ' FocusedItem and the item really holds focus. The cache is updated before
                ' loading, so a file that fails with a general error is not reloaded on every
                ' selection event until focus moves.
                If (ListView1.FocusedItem.Index <> FocusedItem) And ListView1.FocusedItem.Focused Then
                    FocusedItem = ListView1.FocusedItem.Index
                    ' The full path joins sub-item 7 and the file name by plain concatenation, so
                    ' the folder text must already end with a separator.
                    Dim MyStream As New FileStream(ListView1.FocusedItem.SubItems.Item(7).Text & ListView1.FocusedItem.SubItems.Item(1).Text, FileMode.Open, FileAccess.Read) '刷新
                    Dim MBitmap As Bitmap
                    Try
                        MBitmap = New Bitmap(MyStream)
                    Catch
                        ' A file that is no picture leaves no stream open.
                        MyStream.Close()
                        Throw
                    End Try
                    ' Every picture, not only a GIF, is copied into a new Bitmap, so the preview
                    ' holds its own image rather than one bound to the stream closed below. The
                    ' stream's Bitmap and the picture shown before are released.
                    Dim MBitmap2 As New Bitmap(MBitmap)
                    MBitmap.Dispose()
                    MBitmap = MBitmap2
                    ' The previous image is disposed before the new one is assigned, so images are
                    ' not left holding memory as the focus moves.
                    If Not PictureBox1.Image Is Nothing Then PictureBox1.Image.Dispose()
                    PictureBox1.Image = Nothing
                    PictureBox1.Image = MBitmap
                    MyStream.Close()
                    MyStream = Nothing
                    PreviewF.GetPreviewImage(ListView1.FocusedItem)

                End If
            Else
                ' With no focused item the cache is reset, so the next item to gain focus is
                ' always loaded, even if it has the same index as before.
                FocusedItem = -1
                PictureBox1.Image = Nothing
            End If
            StatusBarPanel3.Text = tTate
        Catch tmpError As FileNotFoundException
            ' A missing file is reported with its full path, then removed from the list through
            ' DelItem. The cache and preview are then reset.
            If ListView1.FocusedItem.Index <> -1 Then
                MessageBox.Show("无法找到""" & ListView1.FocusedItem.SubItems.Item(7).Text & ListView1.FocusedItem.SubItems.Item(1).Text & """文件,请确定正确位置" & vbCrLf & "注:文件将从列表中删除", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DelItem(ListView1.FocusedItem.Index)
                StatusBarPanel5.Text = "找不到文件"
            End If
            FocusedItem = -1
            PictureBox1.Image = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "出现未知错误!"
        End Try

    End Sub

    '拖动操作-------------------------------------------------------------------
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        ' Finishing a drop stops Timer1, sets its interval back to 500 and clears TimeInt. It also
        ' hides the HintW hint before anything is added.
        ClearInvert()
        Timer1.Enabled = False
        Timer1.Interval = 500
        TimeInt = 0
        StatusBarPanel5.Text = "对拖入对象添加"
        HintW.Visible = False
        HintWShow = False
        If IsDragOk Then
            ' GetItemAt returns Nothing when no item is under CursorP, and IndexOf(Nothing) gives
            ' -1. The files are then appended with InFileS instead of inserted at LB.
            Dim LB As Integer = ListView1.Items.IndexOf(ListView1.GetItemAt(CursorP.X, CursorP.Y))
            Dim OK As Boolean = False
            ' Data in the "PhotoHandleListItem" format with IsMeDrag set is a move of list items
            ' to LB through DragLItem. The same format without IsMeDrag, or any other data, is
            ' added as files from AddSFName.
            If e.Data.GetDataPresent("PhotoHandleListItem") Then
                If IsMeDrag Then
                    DragLItem(LB)
                Else
                    OK = True
                End If
            Else
                OK = True
            End If
            If OK Then
                If LB = -1 Then
                    InFileS(AddSFName)
                Else
                    InsertFileS(AddSFName, LB)
                End If
            End If
        End If
    End Sub

End Class
