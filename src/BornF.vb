' Runs a batch picture job on the files listed in a ListView, inside a form that shows two
' progress bars and a log. When the form is shown, it first builds one HandleFileL entry per list
' row, working out each target folder and name from the MyPHEstablish settings. It goes no further
' unless duplicate targets and already-existing files are cleared through RepetitionF dialogs. It
' then processes and saves the pictures one at a time, and can then generate web pages from the
' results. The pause and stop buttons only set IsPause or IsStop, which the loop reads between
' files; the Application.DoEvents calls in the progress code are what let those clicks through
' while work runs.
Imports System.IO

Public Class BornF

    ''' <summary>
    ''' ListView whose rows supply the files; SubItems 1, 2, 3, 4 and 7 of each row are read into
    ''' the matching HFileL entry.
    ''' </summary>
    Private BLV As ListView
    ''' <summary>
    ''' One entry per ListView row, built only on the first FListview call; a repeat call after a
    ''' duplicate dialog keeps the entries and only clears their IsRF flags. HandleF walks it by
    ''' index, so entry i matches row i.
    ''' </summary>
    Private HFileL() As HandleFileL

    ''' <summary>
    ''' Shares of the overall bar, in percent, for analysis, picture processing and web generation;
    ''' BornF_Shown sets them to 3/92/5 or 3/97/0, each set summing to 100.
    ''' </summary>
    Private ProgInte1 As Integer
    Private ProgInte2 As Integer
    Private ProgInte3 As Integer
    ''' <summary>
    ''' Overall percent already done before the current phase or file; AllProg adds the current
    ''' phase's share on top of it.
    ''' </summary>
    Private AllProg1 As Integer

    ''' <summary>
    ''' Set by the stop and pause buttons and read by HandleF before each file, so the file in
    ''' progress always finishes first. PauseInt is the index to resume from.
    ''' </summary>
    Private IsStop As Boolean
    Private IsPause As Boolean
    Private PauseInt As Integer

    ''' <summary>
    ''' Counts of pictures saved and failed, reset in BornF_Shown and kept across pauses.
    ''' </summary>
    Private SaveOKI As Integer
    Private SaveNoI As Integer

    ''' <summary>
    ''' Only stores the list; the work starts in BornF_Shown.
    ''' </summary>
    Public Sub New(ByVal LV As ListView)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        BLV = LV

    End Sub

    ''' <summary>
    ''' Builds or refreshes HFileL and checks every target before processing; returns True only when
    ''' processing may start. All three buttons are disabled here, and on False the caller
    ''' re-enables Close.
    ''' </summary>
    Private Function FListview() As Boolean

        Dim i As Integer

        Label1.Text = "正在分析文件是否有重复或己存在..."
        Label2.Text = "正在分析文件列表..."
        ListBox1.Items.Add("开始分析文件列表")
        Application.DoEvents()

        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False

        ' File.GetAttributes checks two things: that the new folder exists (a missing path throws
        ' one of the two caught not-found exceptions) and that it is a folder rather than a file.
        If MyPHEstablish.ToNewPath Then
            Try
                Dim PathAttr As FileAttributes = File.GetAttributes(MyPHEstablish.NewPath)
                If (PathAttr And FileAttributes.Directory) = 0 Then
                    MessageBox.Show("另存文件夹: " & MyPHEstablish.NewPath & ControlChars.CrLf & "是一个文件,不可保存!", "提示", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ListBox1.Items.Add("**另存文件夹是一个文件,退出处理")
                    Return False
                End If
            Catch er As System.IO.IOException When TypeOf er Is System.IO.FileNotFoundException OrElse TypeOf er Is System.IO.DirectoryNotFoundException
                If MessageBox.Show("找不到文件夹: " & MyPHEstablish.NewPath & ControlChars.CrLf & "是否创该文件夹?", "提示", _
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Directory.CreateDirectory(MyPHEstablish.NewPath)
                Else
                    ListBox1.Items.Add("**找不到另存文件夹,放弃处理")
                    Return False
                End If
            End Try
        End If

        If MyInPicT.InPic Then
            If Not File.Exists(MyInPicT.PicPath) Then
                MessageBox.Show("插入图片:无法找到""" & MyInPicT.PicPath & """文件,请确定正确位置", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If


        ' SaveFormat 2, 3 and 4 force a new extension; any other value leaves FileExt empty, so
        ' each file keeps its own format.
        Dim FileExt As String = ""
        Select Case MyPHEstablish.SaveFormat
            Case 2
                FileExt = ".JPG"
            Case 3
                FileExt = ".GIF"
            Case 4
                FileExt = ".BMP"
        End Select

        ' A call that comes back from the duplicate dialog reuses the existing entries instead of
        ' rebuilding them from the ListView. An empty list gives ReDim(-1), a zero-length array.
        If HFileL Is Nothing Then
            ReDim HFileL(BLV.Items.Count - 1)

            ' Select Case True takes the first case that holds. New format plus new name gives the
            ' column-4 name with FileExt, and new format alone gives the original base name with
            ' FileExt. New name alone uses column 4 as it is; otherwise the original name is kept.
            ' Example: a.png with new name b.png and SaveFormat 2 becomes b.JPG.
            Select Case True
                Case FileExt <> "" And MyPHEstablish.IsNewFN
                    For i = 0 To BLV.Items.Count - 1
                        HFileL(i).FileName = BLV.Items(i).SubItems(1).Text
                        HFileL(i).FileEName = FileExt
                        HFileL(i).NewFName = Path.GetFileNameWithoutExtension(BLV.Items(i).SubItems(4).Text) & FileExt
                        HFileL(i).NewPName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).PathName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).InTextS = BLV.Items(i).SubItems(2).Text
                        HFileL(i).IsInPicB = (BLV.Items(i).SubItems(3).Text = "是")
                        HFileL(i).IsRF = False
                        ' Building the list fills 0 to 25 of the phase bar. Example: row 2 of 8
                        ' gives 25*3/8 = 9.375, passed on as 9.
                        Prog1(1, 25 * (i + 1) / BLV.Items.Count)
                    Next
                Case FileExt <> ""
                    For i = 0 To BLV.Items.Count - 1
                        HFileL(i).FileName = BLV.Items(i).SubItems(1).Text
                        HFileL(i).FileEName = FileExt
                        HFileL(i).NewFName = Path.GetFileNameWithoutExtension(HFileL(i).FileName) & FileExt
                        HFileL(i).NewPName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).PathName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).InTextS = BLV.Items(i).SubItems(2).Text
                        HFileL(i).IsInPicB = (BLV.Items(i).SubItems(3).Text = "是")
                        HFileL(i).IsRF = False
                        Prog1(1, 25 * (i + 1) / BLV.Items.Count)
                    Next
                Case MyPHEstablish.IsNewFN
                    For i = 0 To BLV.Items.Count - 1
                        HFileL(i).FileName = BLV.Items(i).SubItems(1).Text
                        HFileL(i).FileEName = Path.GetExtension(HFileL(i).FileName).ToUpper
                        HFileL(i).NewFName = BLV.Items(i).SubItems(4).Text
                        HFileL(i).NewPName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).PathName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).InTextS = BLV.Items(i).SubItems(2).Text
                        HFileL(i).IsInPicB = (BLV.Items(i).SubItems(3).Text = "是")
                        HFileL(i).IsRF = False
                        Prog1(1, 25 * (i + 1) / BLV.Items.Count)
                    Next
                Case Else
                    For i = 0 To BLV.Items.Count - 1
                        HFileL(i).FileName = BLV.Items(i).SubItems(1).Text
                        HFileL(i).FileEName = Path.GetExtension(HFileL(i).FileName).ToUpper
                        HFileL(i).NewFName = HFileL(i).FileName
                        HFileL(i).PathName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).NewPName = BLV.Items(i).SubItems(7).Text
                        HFileL(i).InTextS = BLV.Items(i).SubItems(2).Text
                        HFileL(i).IsInPicB = (BLV.Items(i).SubItems(3).Text = "是")
                        HFileL(i).IsRF = False
                        Prog1(1, 25 * (i + 1) / BLV.Items.Count)
                    Next
            End Select
            ' With a new folder, every entry gets the same folder from GetIncPath, replacing the
            ' row folders set above.
            If MyPHEstablish.ToNewPath Then
                Dim NNPath As String = GetIncPath(MyPHEstablish.NewPath)
                For i = 0 To BLV.Items.Count - 1
                    HFileL(i).NewPName = NNPath
                Next
            End If
        Else
            ' Clears the duplicate flags from the previous pass so the scan below starts fresh.
            For i = 0 To HFileL.Length() - 1
                HFileL(i).IsRF = False
            Next
        End If

        ' If format, name and folder are all unchanged, every target is its own source file. So
        ' instead of the duplicate and existence checks, the user only confirms overwriting.
        If (FileExt <> "" Or MyPHEstablish.IsNewFN Or MyPHEstablish.ToNewPath) Then

            Dim RFS, LFILEEE As Integer
            Dim LFNAME, TFNAME As String
            Dim RFL As RepetitionFile()
            Dim RFT As RepetitionFile
            ListBox1.Items.Add("分析列表中是否出现重复的保存文件")

            ' Pairwise scan: each entry not yet flagged is compared with every later entry by
            ' upper-cased folder plus name. Matches are flagged so they never open groups of their
            ' own. Example: entries 0, 2 and 5 with one target form a single group with LVIndex
            ' {0, 2, 5}, and 2 and 5 are then skipped as starting points.
            For RFS = 0 To HFileL.Length() - 2
                If HFileL(RFS).IsRF = False Then
                    RFT = Nothing
                    TFNAME = (HFileL(RFS).NewPName & HFileL(RFS).NewFName).ToUpper
                    LFNAME = Path.GetFileNameWithoutExtension(HFileL(RFS).NewFName)
                    For LFILEEE = RFS + 1 To HFileL.Length() - 1
                        If TFNAME = (HFileL(LFILEEE).NewPName & HFileL(LFILEEE).NewFName).ToUpper Then
                            HFileL(LFILEEE).IsRF = True
                            ' The first match opens a group holding both indices; both NewFName
                            ' slots start as the shared base name without extension.
                            If RFT Is Nothing Then
                                RFT = New RepetitionFile
                                RFT.FileName = HFileL(RFS).NewFName
                                RFT.ExtensionN = HFileL(RFS).FileEName
                                RFT.PathName = HFileL(RFS).NewPName
                                HFileL(RFS).IsRF = True
                                ReDim RFT.LVIndex(1)
                                ReDim RFT.NewFName(1)
                                RFT.LVIndex(0) = RFS
                                RFT.NewFName(0) = LFNAME
                                RFT.LVIndex(1) = LFILEEE
                                RFT.NewFName(1) = LFNAME
                            Else
                                ' Grows LVIndex by one, then NewFName to the same new length, so
                                ' the two arrays stay index-aligned.
                                ReDim Preserve RFT.LVIndex(RFT.LVIndex.Length())
                                ReDim Preserve RFT.NewFName(RFT.LVIndex.Length() - 1)
                                RFT.LVIndex(RFT.LVIndex.Length() - 1) = LFILEEE
                                RFT.NewFName(RFT.LVIndex.Length() - 1) = LFNAME
                            End If
                        End If

                    Next
                    If Not (RFT Is Nothing) Then
                        If RFL Is Nothing Then
                            ReDim RFL(0)
                            RFL(0) = RFT
                        Else
                            ReDim Preserve RFL(RFL.Length())
                            RFL(RFL.Length() - 1) = RFT
                        End If
                    End If
                End If
                ' The duplicate scan fills 25 to 75 of the phase bar. Dividing by Count - 1 makes
                ' the last pass, RFS = Count - 2, land exactly on 75.
                Prog1(2, CInt(25 + (50 * (RFS + 1)) / (BLV.Items.Count - 1)))
            Next

            ' Any duplicate group opens RepetitionF. On OK the whole analysis runs again on the
            ' same entries, and this repeats until no duplicates remain or the user cancels.
            If Not (RFL Is Nothing) Then
                Dim RepetF As New RepetitionF(RFL, Nothing, HFileL, True)
                AddOwnedForm(RepetF)

                If RepetF.ShowDialog() = DialogResult.OK Then
                    Return FListview()
                Else
                    ListBox1.Items.Add("**出现重复保存文件,放弃处理图片")
                    Return False
                End If
            Else
                ListBox1.Items.Add("分析保存文件是否有己存的文件")

                ' A target counts as existing when File.GetAttributes succeeds.
                ' FileNotFoundException is swallowed, so missing targets are skipped. Existing
                ' folders are collected too, marked by IsDir.
                Dim PathAttr As FileAttributes
                Dim EFL As ExsitFile()

                For i = 0 To HFileL.Length() - 1
                    Try
                        PathAttr = File.GetAttributes(HFileL(i).NewPName & HFileL(i).NewFName)
                        If EFL Is Nothing Then
                            ReDim EFL(0)
                        Else
                            ReDim Preserve EFL(EFL.Length())
                        End If
                        EFL(EFL.Length() - 1).ExtensionN = HFileL(i).FileEName
                        EFL(EFL.Length() - 1).NewFName = Path.GetFileNameWithoutExtension(HFileL(i).NewFName)
                        EFL(EFL.Length() - 1).NewPName = HFileL(i).NewPName
                        EFL(EFL.Length() - 1).LVIndex = i
                        If (PathAttr And FileAttributes.Directory) = 0 Then
                            EFL(EFL.Length() - 1).IsDir = False
                        Else
                            EFL(EFL.Length() - 1).IsDir = True
                        End If
                    Catch er As IO.FileNotFoundException
                    End Try
                    ' The existence check fills 75 to 100 of the phase bar.
                    Prog1(3, 75 + (25 * (i + 1)) / BLV.Items.Count)
                Next
                ' With no existing targets, processing starts at once; otherwise RepetitionF
                ' decides, and only OK lets it start.
                If EFL Is Nothing Then
                    Return True
                Else
                    Dim ExistF As New RepetitionF(Nothing, EFL, HFileL, False)
                    AddOwnedForm(ExistF)
                    If ExistF.ShowDialog() = DialogResult.OK Then
                        Return True
                    Else
                        ListBox1.Items.Add("**要保存文件中发现有文件已存在,放弃处理图片")
                        Return False
                    End If
                End If
            End If
        Else
            If MessageBox.Show("确定将处理文件覆盖原文件吗?", "提示", _
                          MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Return True
            Else
                ListBox1.Items.Add("**放弃处理")
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Processes HFileL from PauseInt to the end, one picture at a time. Returns False when paused
    ''' or stopped, and True when the loop completes even if some files failed. BasePL is AllProg1
    ''' on entry, the overall percent where this phase starts.
    ''' </summary>
    Private Function HandleF() As Boolean
        Dim BasePL As Integer = AllProg1

        ' Prog2 is handed to HandleImage as the per-picture progress callback.
        Dim ProgE As New Progress(AddressOf Prog2)
        Dim AllLL As Integer = HFileL.Length

        Button1.Enabled = False
        Button2.Enabled = True
        Button3.Enabled = True

        ' On resume, the overall base moves past the files already done. Example: BasePL 3, share
        ' 92, 10 files, paused at 4: 3 + 92*4/10 = 39.8, stored as 40.
        If PauseInt > 0 Then
            ListBox1.Items.Add("----------  继续处理图片  ----------")

            AllProg1 = BasePL + ProgInte2 * PauseInt / AllLL
        End If
        Dim Ib As Integer
        ' Stop and pause are checked before each file, so a click waits for the current picture to
        ' finish; the DoEvents in AllProg is what lets the click be handled at all.
        For Ib = PauseInt To AllLL - 1
            If IsStop = True Then
                Label1.Text = "停止处理图片,己处理" & Ib & "张图片,共要处理" & AllLL & "张图片!"
                Label2.Text = "己经停止!"
                ProgressBar2.Value = 100
                AllProg(5, 100)
                Button1.Enabled = True
                Button2.Enabled = False
                Button3.Enabled = False

                ListBox1.Items.Add("-------------- 停止处理 --------------")
                ListBox1.Items.Add("己处理" & Ib & "张图片,共要处理" & AllLL & "张图片!")
                ListBox1.Items.Add(SaveOKI & "张图片成功处理," & SaveNoI & "张图片处理失败!")
                ListBox1.Items.Add("--------------------------------------")
                ListBoxL()
                Return False
            End If
            ' Pause records the next index and resets AllProg1 to the phase start, because the
            ' resume path recomputes it from BasePL and PauseInt. Button2 becomes the continue
            ' button.
            If IsPause = True Then
                PauseInt = Ib
                AllProg1 = BasePL
                Label1.Text = "暂停处理图片,己处理" & Ib & "张图片,共要处理" & AllLL & "张图片!"
                Label2.Text = "己经暂停!"
                ProgressBar2.Value = 100
                Button1.Enabled = True
                Button2.Enabled = True
                Button2.Text = "继 续"
                Button3.Enabled = False

                ListBox1.Items.Add("------------ 暂停处理图片 ------------")
                ListBox1.Items.Add("己处理" & Ib & "张图片,共要处理" & AllLL & "张图片!")
                ListBox1.Items.Add(SaveOKI & "张图片成功处理," & SaveNoI & "张图片处理失败!")
                ListBox1.Items.Add("--------------------------------------")
                ListBoxL()
                Return False
            End If

            ' Any exception from HandleImage or SaveImage is logged and counted as a failure, and
            ' the loop goes on with the next file.
            Try
                Label1.Text = "正在处理并保存图片(" & Ib & "/" & AllLL & ")..."
                Label2.Text = "正在处理文件(" & HFileL(Ib).PathName & HFileL(Ib).FileName & ")..."
                ProgressBar2.Value = 0

                ListBox1.Items.Add("处理文件:" & HFileL(Ib).PathName & HFileL(Ib).FileName)
                Dim TImage As Bitmap = HandleImage(HFileL(Ib), ProgE)
                SaveImage(HFileL(Ib), TImage)

                ' Width and height are kept in the entry, and the whole array is later passed to
                ' SaveWebFile.
                HFileL(Ib).ImageW = TImage.Width
                HFileL(Ib).ImageH = TImage.Height
                TImage.Dispose()
                ListBox1.Items.Add("文件处理完成并保存")
                SaveOKI += 1
            Catch er As Exception
                ListBox1.Items.Add("**出现错误:" & er.Message)
                ListBox1.Items.Add("**放弃处理文件:" & HFileL(Ib).PathName & HFileL(Ib).FileName)
                SaveNoI += 1
            End Try
            ListBox1.Items.Add("    -----------")
            ListBoxL()
            ' Overall base after file Ib. Example: BasePL 3, share 92, 4 files; after the second
            ' file, 3 + 92*2/4 = 49.
            AllProg1 = BasePL + ProgInte2 * (Ib + 1) / AllLL
        Next

        Return True
    End Function

    ''' <summary>
    ''' Toggles between running and pausing. When IsPause is set, it clears it and runs HandleF;
    ''' BornF_Shown sets IsPause first, so the first call starts processing. When not paused, it
    ''' only sets IsPause and disables the buttons until HandleF reaches its next check.
    ''' </summary>
    Private Function PauseHandF()
        If IsPause = True Then
            IsPause = False
            Button2.Text = "暂 停"
            If HandleF() = True Then
                ' Web pages are generated only after a completed pass, not after a pause or stop.
                ' The phase bar goes 0 to 4 for template analysis, then Prog3 maps SaveWebFile's
                ' progress onto 4 to 100.
                If MyPHEstablish.IsToWeb Then
                    Button1.Enabled = False
                    Button2.Enabled = False
                    Button3.Enabled = False

                    Label1.Text = "准备生成网页缩略..."
                    Label2.Text = "正在生成网页..."
                    ListBox1.Items.Add("----------  图片处理完成  ----------")
                    ListBox1.Items.Add(" ")
                    ListBox1.Items.Add("----------  开始生成网页  ----------")
                    ListBox1.Items.Add("正在分析网页模版是否正常...")
                    ListBoxL()
                    ProgressBar2.Value = 0
                    Application.DoEvents()

                    ' WebFile, ListX and ImageFmlt are declared empty here and passed to
                    ' AnalysisSaveWeb before SaveWebFile uses them.
                    Dim WebFile() As String
                    Dim ListX As Integer
                    Dim ImageFmlt As CodePredicable

                    If AnalysisSaveWeb(BLV.Items.Count, WebFile, ListX, ImageFmlt) Then
                        ProgressBar2.Value = 4
                        AllProg(3, 4)
                        Label1.Text = "正在生成网页缩略..."
                        ListBoxL()
                        Application.DoEvents()

                        If SaveWebFile(HFileL, HFileL.Length, WebFile, ListX, ImageFmlt, AddressOf Prog3) Then
                            ListBox1.Items.Add("生成网页缩略完成!")
                        Else
                            ListBox1.Items.Add("网页模版出现错误,放弃生成网页!")
                        End If
                    Else
                        ListBox1.Items.Add("网页模版出现错误,放弃生成网页!")
                    End If
                    ListBox1.Items.Add("------------------------------------")
                End If
                ' The total comes from the length of HFileL, so it counts failed files too.
                Label1.Text = "一共处理了 " & HFileL.Length & " 张图片," & SaveNoI & "张处理失败!"
                Label2.Text = "处理完成!"
                ListBox1.Items.Add("------------  处理完成  ------------")
                ListBox1.Items.Add("一共处理了 " & HFileL.Length & " 张图片!")
                ListBox1.Items.Add(SaveOKI & "张图片成功处理," & SaveNoI & "张图片处理失败!")
                ListBox1.Items.Add("------------------------------------")
                ListBoxL()
                AllProg(5, 100)
                Application.DoEvents()
                MessageBox.Show("处理完成!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Button1.Enabled = True
                Button2.Enabled = False
                Button3.Enabled = False
            End If
        Else
            Label1.Text = "正在暂停处理..."
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            IsPause = True
            Application.DoEvents()
        End If
    End Function

    '----  进度处理:
    Private Sub Prog1(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        SetBar(ProgressBar2, ProgInte)
        AllProg(1, ProgInte)
    End Sub

    ''' <summary>
    ''' Per-picture callback. The phase bar shows 98 percent of the reported value, and the overall
    ''' bar gets that bar value divided by the file count, so one file adds at most its own slice.
    ''' Example: 4 files, callback 100 gives bar 98; 98/4 = 24.5 is passed as 24, adding 24*92*0.01
    ''' = 22 to AllProg1.
    ''' </summary>
    Private Sub Prog2(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        SetBar(ProgressBar2, ProgInte * 0.98)
        AllProg(2, ProgressBar2.Value / HFileL.Length())
    End Sub

    ''' <summary>
    ''' Web callback: maps 0 to 100 onto 4 to 100 of the phase bar, continuing from the 4 set after
    ''' template analysis. The overall bar gets that value divided by the file count.
    ''' </summary>
    Private Sub Prog3(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        SetBar(ProgressBar2, ProgInte * 0.96 + 4)
        AllProg(3, ProgressBar2.Value / HFileL.Length())
    End Sub

    ''' <summary>
    ''' Overall bar = AllProg1 plus the phase percent times that phase's share. Example: AllProg1 3,
    ''' share 92, value 50 gives 3 + 46 = 49. Type 4 marks an abandoned run, and type 5 sets both
    ''' bars directly. Its DoEvents runs on every progress report, which is what lets pause and stop
    ''' clicks be handled during processing.
    ''' </summary>
    Private Sub AllProg(ByVal TypeI As Integer, ByVal ProgInte As Integer)
        Select Case TypeI
            Case 1
                SetBar(ProgressBar1, AllProg1 + ProgInte * ProgInte1 * 0.01)

            Case 2
                SetBar(ProgressBar1, AllProg1 + ProgInte * ProgInte2 * 0.01)

            Case 3
                SetBar(ProgressBar1, AllProg1 + ProgInte * ProgInte3 * 0.01)

            Case 4
                Label1.Text = "用户放弃处理图片"
                Label2.Text = "用户放弃处理图片"
                ProgressBar1.Value = 100
                ProgressBar2.Value = 100

            Case 5
                ProgressBar1.Value = ProgInte
                ProgressBar2.Value = ProgInte
        End Select
        Label3.Text = "总进度: " & ProgressBar1.Value & "%"
        Application.DoEvents()
    End Sub

    Private Sub SetBar(ByVal Bar As ProgressBar, ByVal Value As Integer)
        ' Mono's ProgressBar repaints at once each time Value is set, even to the same value, and
        ' Mono's DoEvents then waits 15 ms for a message that the repaint's X events never bring:
        ' after a click on pause or stop a large picture took minutes. Windows repaints only on a
        ' change.
        If Bar.Value <> Value Then Bar.Value = Value
    End Sub

    ''' <summary>
    ''' Selecting and then deselecting the last log line scrolls it into view without leaving it
    ''' highlighted.
    ''' </summary>
    Private Sub ListBoxL()
        ListBox1.SetSelected(ListBox1.Items.Count - 1, True)
        ListBox1.SetSelected(ListBox1.Items.Count - 1, False)
    End Sub

#Region "  按钮触发事件:"

    Private Sub BornF_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The long analysis and processing run once the form is on screen, so progress, pause and
        ' stop are there while they run. Under Mono, Visible = True inside Load does not put the
        ' form on screen yet, hence Shown.
        Me.Visible = True

        ' Phase shares of the overall bar; without web output the web share is 0, and its part
        ' goes to processing.
        ProgInte1 = 3

        If MyPHEstablish.IsToWeb Then
            ProgInte2 = 92
            ProgInte3 = 5
        Else
            ProgInte2 = 97
            ProgInte3 = 0
        End If

        AllProg1 = 0
        ' On success, analysis counts as finished, with its full share added to AllProg1. The
        ' counters are reset, and IsPause is set so PauseHandF takes its resume branch and starts
        ' HandleF.
        Select Case FListview()
            Case True
                Prog1(3, 100)
                AllProg1 += ProgInte1

                PauseInt = 0
                SaveOKI = 0
                SaveNoI = 0
                IsPause = True
                IsStop = False
                PauseHandF()
            Case False
                ' Type 4 fills both bars and shows that processing was abandoned.
                AllProg(4, 100)

                Button1.Enabled = True
                Button2.Enabled = False
                Button3.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Button1 closes the form; it is enabled only while no analysis or processing is running.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Pause and continue share this button; PauseHandF picks the action from IsPause.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call PauseHandF()
    End Sub

    ''' <summary>
    ''' Stop only sets IsStop and disables the buttons; HandleF sees the flag before its next file
    ''' and ends the run there.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Label1.Text = "正在停止处理..."
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        IsStop = True
        Application.DoEvents()
    End Sub
#End Region

End Class
