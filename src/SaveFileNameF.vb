''' <summary>
''' Runs either a batch rename (CateI 1) or web page generation (CateI 2) as soon as it is shown.
''' Any other CateI value does nothing but enable the button.
''' </summary>
Public Class SaveFileNameF
    '保存重名命方案
    Private BLV As ListView, CateI As Integer, HFileL() As HandleFileL
    '加入进度条的变量:%比
    Private ProgInte1 As Integer, ProgInte2 As Integer, ProgInte3 As Integer
    '那工作的%比
    Private AllProg1 As Integer
    ''' <summary>
    ''' Stores the ListView whose rows are read later. Columns 1, 4 and 7 give the original name,
    ''' the new name and the folder. The folder is joined to the names by plain concatenation, so it
    ''' must already end in a separator.
    ''' </summary>
    Public Sub New(ByVal LV As ListView, ByVal CateInt As Integer)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        BLV = LV
        CateI = CateInt
    End Sub
    ''' <summary>
    ''' Finds rows that would end up at the same target and passes the groups to RepetitionF. It
    ''' repeats until no clash is left: True lets the renaming go ahead, and False means the user
    ''' gave up. HFileL is built from the ListView only on the first pass, so names written into
    ''' HFileL during the dialog are checked again on the next pass.
    ''' </summary>
    Private Function FListview() As Boolean
        Label1.Text = "正在分析文件是否有重复或己存在..."
        Label2.Text = ""
        Dim I As Integer, J As Integer, K() As RepetitionFile
        '取ListView的数据
        If HFileL Is Nothing Then
            ReDim HFileL(BLV.Items.Count - 1)
            For I = 0 To BLV.Items.Count - 1
                '原文件名
                HFileL(I).FileName = BLV.Items(I).SubItems(1).Text
                '新文件名
                HFileL(I).NewFName = BLV.Items(I).SubItems(4).Text
                '原文件名路径
                HFileL(I).PathName = BLV.Items(I).SubItems(7).Text
                '取得新文件的扩展名
                HFileL(I).FileEName = IO.Path.GetExtension(HFileL(I).NewFName)
                '是否己重复
                HFileL(I).IsRF = False
            Next
        Else
            For I = 0 To HFileL.Length - 1
                '是否己重复
                HFileL(I).IsRF = False
            Next
        End If

        '获遍HFileL,找出重名的文件
        For I = 0 To HFileL.Length - 2
            ' Rows already marked belong to an earlier group, so each group is built once,
            ' starting from its lowest index.
            If HFileL(I).IsRF = False Then
                Dim RepF As RepetitionFile = Nothing, HFPath As String, NExName As String
                ' Upper-casing makes names that differ only in case collide, e.g. C:\A\x.JPG and
                ' c:\a\X.jpg.
                HFPath = (HFileL(I).PathName & HFileL(I).NewFName).ToUpper
                NExName = IO.Path.GetFileNameWithoutExtension(HFileL(I).NewFName)
                For J = I + 1 To HFileL.Length - 1
                    If HFPath = (HFileL(J).PathName & HFileL(J).NewFName).ToUpper Then
                        '己与条目I重复
                        HFileL(J).IsRF = True
                        If RepF Is Nothing Then
                            RepF = New RepetitionFile
                            '重复的文件名
                            RepF.FileName = HFileL(I).NewFName
                            '重复文件的扩展名
                            RepF.ExtensionN = HFileL(I).FileEName
                            '重复文件的路径名
                            RepF.PathName = HFileL(I).PathName
                            HFileL(I).IsRF = True
                            '指向ListView的索引号（数组）
                            ReDim RepF.LVIndex(1)
                            ReDim RepF.NewFName(1)
                            '指向ListView
                            RepF.LVIndex(0) = I
                            RepF.NewFName(0) = NExName
                            '指向ListView
                            RepF.LVIndex(1) = J
                            RepF.NewFName(1) = NExName
                        Else
                            ' Both arrays grow by one and keep the same length, so rows 0, 2 and 5
                            ' sharing a target give LVIndex {0, 2, 5}.
                            ReDim Preserve RepF.LVIndex(RepF.LVIndex.Length)
                            ReDim Preserve RepF.NewFName(RepF.LVIndex.Length - 1)
                            '指向ListView
                            RepF.LVIndex(RepF.LVIndex.Length - 1) = J
                            RepF.NewFName(RepF.LVIndex.Length - 1) = NExName
                        End If
                    End If
                Next
                If RepF Is Nothing = False Then
                    If K Is Nothing Then
                        ReDim K(0)
                        K(0) = RepF
                    Else
                        ReDim Preserve K(K.Length)
                        K(K.Length - 1) = RepF
                    End If
                End If
            End If
        Next
        If K Is Nothing = False Then
            Dim RepFForm As New RepetitionF(K, Nothing, HFileL, True)
            Me.AddOwnedForm(RepFForm)
            If RepFForm.ShowDialog = DialogResult.OK Then
                Return FListview()
            Else
                Label1.Text = "放弃重命名!"
                Return False
            End If
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Prepares HFileL for page generation. Each file keeps its own name and folder as the new
    ''' ones, the extension is upper-cased, and the image size is read. An existing HFileL is reused
    ''' as it is, but this stage's share is still added to AllProg1.
    ''' </summary>
    Private Function FListview01() As Boolean
        '生成文件列表
        Label1.Text = "正在生成文件列表..."
        Label2.Text = ""
        If HFileL Is Nothing Then
            Dim Lint As Integer = BLV.Items.Count
            ReDim HFileL(Lint - 1)
            Dim I As Integer
            For I = 0 To Lint - 1
                '原文件名
                HFileL(I).FileName = BLV.Items(I).SubItems(1).Text
                '取得扩展名
                HFileL(I).FileEName = IO.Path.GetExtension(HFileL(I).FileName).ToUpper
                '新文件名
                HFileL(I).NewFName = HFileL(I).FileName
                '原文件名路径
                HFileL(I).PathName = BLV.Items(I).SubItems(7).Text
                '新文件名路径
                HFileL(I).NewPName = BLV.Items(I).SubItems(7).Text
                '得取图象的宽度和高度
                If CPerson.GetImageSize(HFileL(I).PathName & HFileL(I).FileName, HFileL(I).ImageW, HFileL(I).ImageH) = False Then
                    ' When GetImageSize reports failure, width 10 and height 20 are used instead.
                    HFileL(I).ImageW = 10
                    HFileL(I).ImageH = 20
                End If
                ' Passes the percent of rows done, rounded to Integer. With 4 rows, row 0 gives
                ' 25, shown as 3 + 25*49*0.01 = 15.25, so 15.
                AllProg(2, 100 / Lint * (I + 1))
            Next
        End If
        AllProg1 += ProgInte2
        Return True
    End Function

    ''' <summary>
    ''' Callback handed to CPerson.SaveWebFile. TypeI is ignored, and every report counts as the
    ''' third stage.
    ''' </summary>
    Private Sub Prog1(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        AllProg(3, ProgInte)
    End Sub
    ''' <summary>
    ''' Turns a stage-local percent into an overall bar value. AllProg1 holds the shares of finished
    ''' stages, and ProgInte1 to ProgInte3 hold each stage's share. With AllProg1 = 52 and stage 3
    ''' at 50%, the bar shows 52 + 50*48*0.01 = 76.
    ''' </summary>
    Private Sub AllProg(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        Select Case TypeI
            Case 1 '扫描原文件
                ProgressBar1.Value = AllProg1 + ProgInte * ProgInte1 * 0.01
            Case 2 '分析文件
                ProgressBar1.Value = AllProg1 + ProgInte * ProgInte2 * 0.01
            Case 3 '写入文件名
                ProgressBar1.Value = AllProg1 + ProgInte * ProgInte3 * 0.01
            Case 4 '100%
                ProgressBar1.Value = 100
            Case 5
                ProgressBar1.Value = ProgInte
        End Select
        ' All work runs on the UI thread, so DoEvents lets the labels and bar repaint between
        ' steps.
        Application.DoEvents()
    End Sub
    Private Function SvaeFNameS() As Boolean
        Button1.Enabled = False
        Label1.Text = "正在开始对文件重命名..."
        Dim I As Integer
        For I = 0 To HFileL.Length - 1
            Label2.Text = "正在保存新文件名(" & I + 1 & "/" & HFileL.Length & ")..."
            SvaeFName(Me.BLV.Items.Item(I), HFileL(I))
            ProgressBar1.Value = (I + 1) / HFileL.Length * 100
            Application.DoEvents()
        Next
        Label1.Text = "完成对所有文件的重命名!"
        Label2.Text = "一共对 " & HFileL.Length & " 文件重命名!"
        Button1.Text = "完 成"
        Button1.Enabled = True
    End Function
    ''' <summary>
    ''' Renames one file within PathName and shows the result in column 1 of its row. HFL is ByRef,
    ''' so a name typed after a clash stays in HFileL.
    ''' </summary>
    Private Function SvaeFName(ByVal SLV As ListViewItem, ByRef HFL As HandleFileL) As Boolean
        Try
            '重命名
            '找到文件完全路径
            Dim FileN As String = HFL.PathName & HFL.NewFName, OFileNe As String = HFL.PathName & HFL.FileName
            '得到文件的属性
            Dim Fileatt As IO.FileAttributes = IO.File.GetAttributes(OFileNe), ChangeB As Boolean = False
            ' Read-only is cleared only for files, by replacing all attributes with Archive.
            ' ChangeB records that the original attributes must be written back.
            If (Fileatt And IO.FileAttributes.Directory) = 0 Then
                If (Fileatt And IO.FileAttributes.ReadOnly) <> 0 Then
                    IO.File.SetAttributes(OFileNe, IO.FileAttributes.Archive)
                    ChangeB = True
                End If
            End If
            '重命名
            Try
                ' File.Move throws IOException when the target exists. A missing source already
                ' fails at GetAttributes and reaches the outer FileNotFoundException handler.
                IO.File.Move(OFileNe, FileN)
                If ChangeB Then
                    '还原文件属性
                    IO.File.SetAttributes(FileN, Fileatt)
                End If
                '更改ListView的内容
                SLV.SubItems(1).Text = HFL.NewFName
                Return True
            Catch ex As IO.IOException
                ' The attributes are restored on the old path, since the file did not move.
                If ChangeB Then
                    '还原文件属性
                    IO.File.SetAttributes(OFileNe, Fileatt)
                End If
                'File 己存在
                If MessageBox.Show("文件: " & OFileNe & vbCrLf & "重命名为: " & FileN & vbCrLf & "的文件己存在,是否重新输入文件名(否则放弃重命名)", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    '重新输入文件名
                    Dim NameS As String = IO.Path.GetFileNameWithoutExtension(OFileNe)
                    ' Asks until a usable name is given. Cancel or an empty box returns False,
                    ' while blank input or characters flagged by CPerson.IFStr show an error and
                    ' ask again.
                    Do
                        NameS = InputBox("请输入文件:" & OFileNe & vbCrLf & "的新文件名", "重命名", NameS)
                        If NameS = "" Then Return False
                        '检查新文件名是否符合要求
                        Dim msg As String = ""
                        If Trim(NameS) = "" Then
                            msg = "请勿输入空文件名!"
                        Else
                            If CPerson.IFStr(NameS) Then msg = "文件名不能包含下列字符: \/:*?""<>|"
                        End If
                        If msg = "" Then
                            ' The current extension is kept, e.g. NewFName x.jpg and input " y "
                            ' give y.jpg. The recursive call retries, so another clash asks again.
                            HFL.NewFName = Trim(NameS) & IO.Path.GetExtension(HFL.NewFName)
                            Return SvaeFName(SLV, HFL)
                        Else
                            MessageBox.Show(msg, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Loop
                Else
                    Return False
                End If
            End Try
        Catch ex As IO.FileNotFoundException
            '文件没有找到,没有能力对文件重命名
            MessageBox.Show("无法找到文件(" & HFL.PathName & HFL.FileName & "),请确定该文件是否存在!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Private Sub SaveFileNameF_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The whole job runs once the form is on screen, so its progress shows; under Mono,
        ' Visible = True inside Load does not put the form on screen yet, hence Shown.
        Visible = True
        ' The button stays disabled while the work runs and is enabled again at the end for any
        ' CateI.
        Button1.Enabled = False
        Dim IsOK As Boolean = True
        Select Case CateI
            Case 1 '重命名功能
                If FListview() Then SvaeFNameS()
            Case 2 '生成网页
                ' Stage shares of the bar: template check 3, file listing 49, page writing 48,
                ' summing to 100.
                ProgInte1 = 3
                ProgInte2 = 49
                ProgInte3 = 48
                AllProg1 = 0
                Text = "生成网页"
                '分析网页模版
                Dim CP As CodePredicable
                Dim HTML As String(), PageSize As Integer
                Label1.Text = "正在分析网页模版是否正常..."
                Label2.Text = ""
                Application.DoEvents()
                ' HTML, PageSize and CP are passed on unchanged to SaveWebFile. A False result
                ' skips both later stages.
                IsOK = CPerson.AnalysisSaveWeb(BLV.Items.Count, HTML, PageSize, CP)
                If IsOK Then
                    AllProg(1, 100)
                    AllProg1 += ProgInte1
                    Application.DoEvents()
                    '取得数据
                    IsOK = FListview01()
                    ' Snaps the bar to the finished total, 52, since per-row rounding may leave it
                    ' lower.
                    ProgressBar1.Value = AllProg1
                    Application.DoEvents()
                    If IsOK Then
                        Label1.Text = "正在保存网页文件..."
                        Label2.Text = "正在分析生成网页文件..."
                        Application.DoEvents()
                        ' Prog1 reports this last stage, which moves the bar from 52 to 100.
                        IsOK = CPerson.SaveWebFile(HFileL, HFileL.Length, HTML, PageSize, CP, AddressOf Prog1)
                    End If
                End If
                Label1.Text = "成功保存网页文件。"
                Label2.Text = ""
                AllProg(4, 100)
                ' If any step failed, the form closes itself.
                If IsOK = False Then
                    AllProg(4, 100)
                    Close()
                End If
        End Select
        Button1.Enabled = True
    End Sub
End Class
