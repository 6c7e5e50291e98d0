Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Module CPerson
    ''' <summary>
    ''' Callback for progress reports: TypeI is the stage (1 resize, also used by SaveWebFile for
    ''' page output; 2 overlay picture; 3 caption; 4 effect) and ProgInte is the overall percentage,
    ''' already scaled by Progress2 or computed directly in SaveWebFile.
    ''' </summary>
    Public Delegate Sub Progress(ByVal TypeI As Integer, ByVal ProgInte As Integer)

    '**************************************************************
    '* 全局变量
    '**************************************************************

    Public MyDir As String = GetIncPath(Application.StartupPath)    '程序所在路径
    ''' <summary>
    ''' Module fields are initialised in declaration order, so MyDir must stay above ImageDir.
    ''' GetIncPath makes sure MyDir ends in the path separator.
    ''' </summary>
    Public ImageDir As String = MyDir & "Image\"                    '程序所在路径下图片的位置
    Public StyleFN As String = "\TextStyle.PH"                      '记录防线与样式的数据的位置
    ''' <summary>
    ''' Template file name, appended to MyDir by AnalysisSaveWeb and SaveWebFile; both read it with
    ''' the system default encoding.
    ''' </summary>
    Public WebTemplateFN As String = "\WebTemplate.PH"              '程序所在路径下保存网页模版的文件
    Public MyInstallFN As String = "\Install.PH"                    '程序所在路径下保存设置信息的文件

    '图片大小设置样式
    Public MyPicSizeT As New PicSizeT

    '插入图片样式
    Public MyInPicT As New InPicT

    '插入文本样式
    Public MyInTextT As New InTextT

    '效果样式
    Public MyEffect As New Effect

    '前提设置
    Public MyPHEstablish As New PHEstablish

    '新文件名方式
    Public MyNewFNameT As New NewFNameT

    '**************************************************************
    '* 全局函数和过程
    '**************************************************************

    '==============================================================
    '* 函数名：IFStr
    '* 功 能：判断字符串是否有效(文件路径和文件名字符串)
    '* 参 数：
    '*     Str  - 要判断的字符串
    '* 返回值：如果返回 true,说明Str有非法字符,false则字符串Str为有效
    '==============================================================
    Public Function IFStr(ByVal Str As String) As Boolean
        Try
            ' Each IndexOf yields -1 when its character is absent and 0 or more when present, so
            ' the nine results add up to exactly -9 only when none of them occur. iFor2 builds
            ' that -9 target: -1 to start plus eight further -1 steps. For "a?b" the question mark
            ' sits at index 1, giving 1 + 8 × -1 = -7, so the function reports an illegal name.
            Dim iFor1, iFor2 As Integer
            iFor1 = Str.IndexOf(Chr(34)) '双引号
            iFor2 = -1
            iFor1 += Str.IndexOf("\") : iFor2 += -1  '反斜杠
            iFor1 += Str.IndexOf("/") : iFor2 += -1  '斜线
            iFor1 += Str.IndexOf("?") : iFor2 += -1  '问号
            iFor1 += Str.IndexOf(":") : iFor2 += -1  '冒号
            iFor1 += Str.IndexOf("*") : iFor2 += -1  '星号
            iFor1 += Str.IndexOf("<") : iFor2 += -1  '大于号
            iFor1 += Str.IndexOf(">") : iFor2 += -1  '小于号
            iFor1 += Str.IndexOf("|") : iFor2 += -1  '竖线
            If iFor1 = iFor2 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' A Nothing Str fails on the first IndexOf and lands here; after the message the
            ' function reaches End Function without a Return, so the caller receives the Boolean
            ' default, False.
            MessageBox.Show(ex.Message & ChrW(10) & Err.Description, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function

    '==============================================================
    '* 函数名：GetIncPath
    '* 功 能：在PathS末尾加上路径分隔符(Windows 为"\")
    '* 参 数：
    '*     PathS  - 要处理的绝对路径
    '* 返回值：返回处理过的路径
    '* 示  例：C:\Notes\Log
    '==============================================================
    Public Function GetIncPath(ByVal PathS As String) As String
        ' Trim runs first so a trailing space is not taken as the last character. An empty or
        ' all-blank PathS makes Substring(-1) throw. The separator is the platform's, so on
        ' Windows "C:\Notes\Log" becomes "C:\Notes\Log\", while "C:\Notes\" comes back unchanged.
        Dim strS As String = Trim(PathS)

        If strS.Substring(strS.Length - 1) <> Path.DirectorySeparatorChar Then
            strS = Trim(PathS) & Path.DirectorySeparatorChar
        End If

        Return strS
    End Function

    '==============================================================
    '* 过程名：InText
    '* 功 能：在光标处写入IT文本
    '* 参 数：
    '*     TBox  - 插入文本的目标文本框
    '*     IT    - 插入的文本
    '* 返回值：
    '* 示  例：Intext(My文本框,"王尼玛")
    '==============================================================
    Public Sub InText(ByRef TBox As TextBox, ByVal IT As String, _
    Optional ByRef FocusInt As Integer = -1)
        ' Selection is read before Text is reassigned, because setting Text resets the TextBox
        ' selection and the original start and length would be lost.
        Dim iStart As Integer = TBox.SelectionStart
        Dim iLength As Integer = TBox.SelectionLength

        Dim sBuffer As String = TBox.Text
        ' A non-empty selection is cut out so IT replaces it; with nothing selected IT goes in at
        ' the caret. For "abcdef" with "cd" selected (start 2, length 2) and IT "X", the text
        ' becomes "abXef".
        If iLength > 0 Then
            '删除选中的所有文本
            sBuffer = sBuffer.Remove(iStart, iLength)
        End If

        '插入文本
        TBox.Text = sBuffer.Insert(iStart, IT)
        '指定当前光标的位置
        TBox.Focus()
        ' With the default FocusInt of -1 the inserted text is left selected; any other value
        ' places a bare caret FocusInt characters after the insertion start, so start 2 with
        ' FocusInt 1 puts the caret at 3, just after the inserted "X".
        If FocusInt = -1 Then
            '选中之前选中的所有文本
            TBox.SelectionStart = iStart
            TBox.SelectionLength = IT.Length
        Else
            '未选中任何文本
            TBox.SelectionStart = iStart + FocusInt
            TBox.SelectionLength = 0
        End If
        '滚动到当前光标处
        TBox.ScrollToCaret()
    End Sub

    '==============================================================
    '* 函数名：GetImageSize
    '* 功 能：获取图片文件的尺寸
    '* 参 数：
    '*     FileName  - 文件名
    '*     ImageW    - 返回一个Ref整例，图片的宽度
    '*     ImageH    - 返回一个Ref整例，图片的高度
    '* 返回值：返回一个布尔值
    '*         true  - 获取成功
    '*         false - 获取失败
    '* 示  例：GetImageSize("ABC.JPG",x,y)
    '==============================================================
    Public Function GetImageSize(ByVal FileName As String, ByRef ImageW As Integer, ByRef ImageH As Integer) As Boolean
        Dim InpicSt As FileStream = Nothing
        Try
            ' The stream lives outside the Try block so the Catch can close it when the file
            ' opened but decoding failed.
            InpicSt = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            ' The size is obtained by decoding the whole image; a file that is not a readable
            ' image throws here and is reported by the Catch.
            Dim InpicBI As New Bitmap(InpicSt)
            ImageW = InpicBI.Width
            ImageH = InpicBI.Height
            InpicSt.Close()
            InpicBI = Nothing
            Return True
        Catch ex As Exception
            ' On any failure (missing file, access denied, not an image) the message is shown and
            ' False returned; ImageW and ImageH are then left as the caller passed them.
            If Not InpicSt Is Nothing Then InpicSt.Close()
            MessageBox.Show(ex.Message & ChrW(10) & Err.Description, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    '==============================================================
    '* 函数名：SaveImage
    '* 功 能：保存图片(图片格式根据扩展名自动识别)
    '* 参 数：
    '*     HFile   - 图片文件信息
    '*     BImage  - 图形信息
    '* 返回值：返回一个布尔值
    '*         true  - 保存成功
    '*         false - 保存失败
    '* 示  例：SaveImage("ABC.JPG",Bitmap对象)
    '==============================================================
    Public Function SaveImage(ByVal HFile As HandleFileL, ByVal BImage As Bitmap) As Boolean
        Dim HformatT As ImageFormat
        ' The match is exact and case-sensitive, so FileEName must arrive upper-case with its
        ' leading dot, e.g. ".JPG"; .JPG and .JPEG both save as JPEG.
        Select Case HFile.FileEName
            Case ".JPG"
                HformatT = ImageFormat.Jpeg
            Case ".JPEG"
                HformatT = ImageFormat.Jpeg
            Case ".GIF"
                HformatT = ImageFormat.Gif
            Case ".BMP"
                HformatT = ImageFormat.Bmp
        End Select

        ' NewPName is joined to NewFName with no separator added, so it must already end in one,
        ' e.g. "D:\Out\" plus "a.jpg".
        Dim FileN As String = HFile.NewPName & HFile.NewFName
        Dim FAttr As FileAttributes

        Try
            ' GetAttributes throws FileNotFoundException when nothing exists at FileN; only that
            ' exception is swallowed, so a first save simply writes a new file while any other I/O
            ' exception reaches the caller.
            FAttr = File.GetAttributes(FileN)
            ' For an existing file the attributes are reduced to Archive alone, which clears
            ' ReadOnly so Kill is allowed to delete it.
            If (FileAttributes.Directory And FAttr) = 0 Then
                File.SetAttributes(FileN, FileAttributes.Archive)
            End If
            ' Removing the old file first means Save writes into a newly created file rather than
            ' one still carrying its old attributes.
            Kill(FileN)
        Catch err As FileNotFoundException
        End Try

        ' Save throws on failure, so the function never returns False: callers see either True or
        ' an exception.
        BImage.Save(FileN, HformatT)

        Return True
    End Function

    '==============================================================
    '* 函数名：SaveImage
    '* 功 能：保存图片(图片格式根据扩展名自动识别)
    '* 参 数：
    '*     FileName  - 文件名(可直接带有路径的文件名)
    '*     BImage  - 图形信息
    '* 返回值：返回一个布尔值
    '*         true  - 保存成功
    '*         false - 保存失败
    '* 示  例：SaveImage("H:ABC.JPG",Bitmap对象)
    '==============================================================
    Public Function SaveImage(ByVal FileName As String, ByVal BImage As Bitmap) As Boolean
        ' The extension is everything from the last dot, upper-cased, so "D:\pics\Photo.jpg"
        ' yields ".JPG" and this overload, unlike the HandleFileL one, accepts any letter case. A
        ' name with no dot makes LastIndexOf return -1 and Substring throw.
        Dim Hex As String = FileName.Substring(FileName.LastIndexOf(".")).ToUpper
        Dim HformatT As ImageFormat
        Select Case Hex
            Case ".JPG"
                HformatT = ImageFormat.Jpeg
            Case ".JPEG"
                HformatT = ImageFormat.Jpeg
            Case ".GIF"
                HformatT = ImageFormat.Gif
            Case ".BMP"
                HformatT = ImageFormat.Bmp
        End Select

        ' Same delete-then-save sequence as the HandleFileL overload, applied to FileName as
        ' given.
        Dim FileN As String = FileName
        Dim FAttr As FileAttributes

        Try
            FAttr = File.GetAttributes(FileN)
            If (FileAttributes.Directory And FAttr) = 0 Then
                File.SetAttributes(FileN, FileAttributes.Archive)
            End If
            Kill(FileN)
        Catch err As FileNotFoundException
        End Try

        BImage.Save(FileN, HformatT)

        Return True
    End Function

    '==============================================================
    '* 函数名：HandleImage
    '* 功 能：处理图片
    '* 参 数：
    '*     LVItem    - 图片文件信息
    '*     ProgDel   - 进度条代表
    '*     ImageW    - 返回一个Ref整例，图片的宽度
    '*     ImageH    - 返回一个Ref整例，图片的高度
    '* 返回值：返回一个处理过的图形信息
    '* 示  例：HandleImage(My文件列表的行,My进度条Delegate)
    '==============================================================
    Public Function HandleImage(ByVal LVItem As ListViewItem, _
    ByVal ProgDel As Progress, Optional ByRef ImageW As Integer = 0, _
    Optional ByRef ImageH As Integer = 0) As Bitmap
        ' Sub-item 7 (folder) and sub-item 1 (file name) are joined directly, so the folder text
        ' is expected to end with the path separator.
        Dim HStream As New FileStream(LVItem.SubItems(7).Text & LVItem.SubItems(1).Text, FileMode.Open, FileAccess.Read)
        ' The stream stays open until every stage has run, because a Bitmap decoded from a stream
        ' can go on reading from it.
        Dim HImage As New Bitmap(HStream)
        Dim I As Integer
        ' PInt is the overall progress already earned by finished stages. Each stage adds its
        ' fixed share after reporting (2 size, 3 overlay picture, 5 caption, 90 effect), so with
        ' all four stages the run ends at 100 whatever order Preface gives.
        Dim PInt As Integer = 0

        '记录图片宽度和高度
        ImageW = HImage.Width
        ' Width and height are taken before any stage runs, so the caller gets the source
        ' dimensions, not those of the resized or enlarged result.
        ImageH = HImage.Height

        ' Preface lists stage numbers in run order, filled from Preface01 to Preface04 by
        ' SetInStall. A value outside 1 to 4 runs nothing and adds nothing to PInt, and a repeated
        ' value runs that stage twice: {1, 4, 4, 3} applies the effect twice and never inserts the
        ' picture.
        For I = 0 To MyPHEstablish.Preface.Length - 1
            '####################################################
            '【调用DoEvents执行系统各个任务】
            '####################################################
            Application.DoEvents()

            Select Case MyPHEstablish.Preface(I)
                Case 1
                    HandlePicSize(HImage, PInt, ProgDel)
                Case 2
                    ' Sub-item 3 must read exactly "是" for this file to receive the overlay
                    ' picture; any other text skips it.
                    If LVItem.SubItems(3).Text = "是" Then
                        HandleInPic(HImage, PInt, ProgDel)
                    Else
                        ' A skipped overlay still reports its stage as complete and adds its 3
                        ' points, so later stages start from the same base as when the picture is
                        ' inserted.
                        Progress2(2, 100, PInt, ProgDel)
                        PInt += 3
                    End If
                Case 3
                    ' The caption comes from sub-item 2; HandleInText draws nothing when that text
                    ' is empty.
                    HandleInText(HImage, PInt, LVItem, ProgDel)
                Case 4
                    HandleEffect(HImage, PInt, ProgDel)
            End Select
        Next

        ' For PicSize modes 0 to 3 the resize stage builds a new Bitmap, so a result that passed
        ' through it no longer depends on HStream.
        HStream.Close()
        Return HImage
    End Function

    '==============================================================
    '* 函数名：HandleImage
    '* 功 能：处理图片
    '* 参 数：
    '*     HFile     - 图片文件信息
    '*     ProgDel   - 进度条代表
    '* 返回值：返回一个处理过的图形信息
    '* 示  例：HandleImage(My文件信息,My进度条Delegate)
    '==============================================================
    Public Function HandleImage(ByVal HFile As HandleFileL, _
    ByVal ProgDel As Progress) As Bitmap
        ' Same stage sequence as the ListViewItem overload, driven by a HandleFileL record: the
        ' source is PathName & FileName, the overlay switch is IsInPicB and the caption is
        ' InTextS. This overload neither yields to the message loop between stages nor reports the
        ' source size.
        Dim HStream As New FileStream(HFile.PathName & HFile.FileName, FileMode.Open, FileAccess.Read)
        Dim HImage As New Bitmap(HStream)
        Dim I As Integer
        Dim PInt As Integer = 0

        For I = 0 To MyPHEstablish.Preface.Length - 1
            Select Case MyPHEstablish.Preface(I)
                Case 1
                    HandlePicSize(HImage, PInt, ProgDel)
                Case 2
                    If HFile.IsInPicB Then
                        HandleInPic(HImage, PInt, ProgDel)
                    Else
                        Progress2(2, 100, PInt, ProgDel)
                        PInt += 3
                    End If
                Case 3
                    HandleInText(HImage, PInt, HFile, ProgDel)
                Case 4
                    HandleEffect(HImage, PInt, ProgDel)
            End Select
        Next

        HStream.Close()
        Return HImage
    End Function

    '==============================================================
    '* 过程名：HandlePicSize
    '* 功 能：处理图片大小
    '* 参 数：
    '*     HImage  - 要处理的图形信息
    '*     PInt    - 实际的进度值(Ref)
    '*     ProgDel - 进度条代表
    '* 返回值：
    '* 示  例：HandlePicSize(My图形信息,My实际进度值,My进度条Delegate)
    '==============================================================
    Public Function HandlePicSize(ByRef HImage As Bitmap, _
    ByRef PInt As Integer, ByVal ProgDel As Progress)
        ' PicSize picks the resize mode; any value other than 0 to 3 leaves HImage untouched, but
        ' the stage is still reported complete.
        Select Case MyPicSizeT.PicSize
            Case 0 '原始大小
                ' Mode 0 keeps the size but still copies the pixels into a new Bitmap, in the
                ' 32-bit ARGB format that New Bitmap(image) produces, which later drawing stages
                ' can use.
                HImage = New Bitmap(HImage)
            Case 1 '按比例缩放
                ' PicComp is a percentage: 50 gives a factor of 0.5, so an 800 × 600 image becomes
                ' 400 × 300. CInt rounds each side to the nearest integer, with halves going to
                ' the even neighbour.
                Dim PicC As Single = MyPicSizeT.PicComp * 0.01
                HImage = New Bitmap(HImage, CInt(HImage.Width * PicC), CInt(HImage.Height * PicC))
            Case 2 '指定宽度和高度
                ' Mode 2 stretches to exactly PicWidth × PicHeight, so the aspect ratio changes
                ' whenever the box's ratio differs from the image's.
                HImage = New Bitmap(HImage, MyPicSizeT.PicWidth, MyPicSizeT.PicHeight)
            Case 3 '在指定宽度和高度内保持比例
                Dim PicH, PicW As Integer
                ' Mode 3 fits the image inside a PicWidth × PicHeight box keeping its ratio, and
                ' enlarges small images too. The box ratio is compared with the image ratio to
                ' find the limiting side. Box 400 × 300 (1.33) and image 600 × 900 (0.67): the box
                ' is relatively wider, so height limits and the result is 200 × 300. Image 800 ×
                ' 400 (2.0): width limits, giving 400 × 200.
                Dim PicScale As Double = MyPicSizeT.PicWidth / MyPicSizeT.PicHeight
                If PicScale > HImage.Width / HImage.Height Then
                    PicW = CInt(HImage.Width * (MyPicSizeT.PicHeight / HImage.Height))
                    PicH = MyPicSizeT.PicHeight
                Else
                    PicW = MyPicSizeT.PicWidth
                    PicH = CInt(HImage.Height * (MyPicSizeT.PicWidth / HImage.Width))
                End If
                HImage = New Bitmap(HImage, PicW, PicH)
        End Select
        ' Reports this stage finished at PInt + 2 before PInt itself moves on by the same 2.
        Progress2(1, 100, PInt, ProgDel)
        PInt += 2
    End Function

    '==============================================================
    '* 过程名：HandleInPic
    '* 功 能：处理插入图片
    '* 参 数：
    '*     HImage  - 要处理的图形信息
    '*     PInt    - 实际的进度值(Ref)
    '*     ProgDel - 进度条代表
    '* 返回值：
    '* 示  例：HandleInPic(My图形信息,My实际进度值,My进度条Delegate)
    '==============================================================
    Public Function HandleInPic(ByRef HImage As Bitmap, _
    ByRef PInt As Integer, ByVal ProgDel As Progress)
        ' With overlay pictures switched off only the progress report below runs and HImage is not
        ' replaced.
        If MyInPicT.InPic Then
            Dim Rx, Ry As Integer '实际插入点

            ' GetGraphics swaps HImage for a drawable copy and returns a Graphics on that copy, so
            ' everything drawn below lands in the image the caller gets back.
            Dim HGs As Graphics = GetGraphics(HImage)

            ' The overlay file is opened afresh for every processed image; a missing or unreadable
            ' PicPath throws out of this function to the caller.
            Dim Input As New FileStream(MyInPicT.PicPath, FileMode.Open, FileAccess.Read)
            Dim InpicBI As New Bitmap(Input)

            ' Without the watermark option these attributes carry no colour matrix and the overlay
            ' is drawn with its own colours and alpha.
            Dim HIA As New System.Drawing.Imaging.ImageAttributes
            If MyInPicT.WatePic Then
                '水印效果
                '5X5 alpha 转换矩阵
                Dim colorMatrixElements As Single()() = { _
                    New Single() {1, 0, 0, 0, 0}, _
                    New Single() {0, 1, 0, 0, 0}, _
                    New Single() {0, 0, 1, 0, 0}, _
                    New Single() {0, 0, 0, 0.55F, 0}, _
                    New Single() {0, 0, 0, 0, 1} _
                   }
                ' The only change from the identity matrix is 0.55 on the alpha diagonal, so each
                ' overlay pixel keeps its colour and is drawn at 55 % of its own opacity: a fully
                ' opaque pixel ends up at about 140 of 255.
                Dim colorMatrix As New ColorMatrix(colorMatrixElements)
                '设置透明度
                HIA.SetColorMatrix(colorMatrix, ColorMatrixFlag.[Default], ColorAdjustType.Bitmap)
            End If

            ' PicPosi sets the anchor: 1 to 3 along the top (left, centre, right), 4 centred both
            ' ways, 5 to 7 along the bottom. PicPosiP1 is the margin from the left or right edge
            ' and PicPosiP2 from the top or bottom; centred axes ignore them. Image 800 × 600,
            ' overlay 100 × 50, P1 10, P2 20 in case 7 gives (690, 530). Any other value leaves Rx
            ' and Ry at 0, the top-left corner.
            Select Case MyInPicT.PicPosi
                Case 1
                    Rx = MyInPicT.PicPosiP1
                    Ry = MyInPicT.PicPosiP2
                Case 2
                    ' CInt rounds the half difference to the nearest integer with halves going to
                    ' even, so 701 / 2 = 350.5 becomes 350. An overlay larger than the image gives
                    ' a negative offset and is clipped on both sides.
                    Rx = CInt((HImage.Width - InpicBI.Width) / 2)
                    Ry = MyInPicT.PicPosiP2
                Case 3
                    Rx = HImage.Width - InpicBI.Width - MyInPicT.PicPosiP1
                    Ry = MyInPicT.PicPosiP2
                Case 4
                    Rx = CInt((HImage.Width - InpicBI.Width) / 2)
                    Ry = CInt((HImage.Height - InpicBI.Height) / 2)
                Case 5
                    Rx = MyInPicT.PicPosiP1
                    Ry = HImage.Height - InpicBI.Height - MyInPicT.PicPosiP2
                Case 6
                    Rx = CInt((HImage.Width - InpicBI.Width) / 2)
                    Ry = HImage.Height - InpicBI.Height - MyInPicT.PicPosiP2
                Case 7
                    Rx = HImage.Width - InpicBI.Width - MyInPicT.PicPosiP1
                    Ry = HImage.Height - InpicBI.Height - MyInPicT.PicPosiP2
            End Select

            ' Source and destination rectangles are the same size, so the overlay is placed
            ' without scaling; the attributes object is what applies the watermark alpha.
            HGs.DrawImage(InpicBI, New Rectangle(Rx, Ry, InpicBI.Width, InpicBI.Height), _
                        0, 0, InpicBI.Width, InpicBI.Height, _
                        GraphicsUnit.Pixel, HIA)
            ' Graphics, overlay bitmap and attributes are released for each image, and the overlay
            ' stream is closed only after the bitmap decoded from it has been disposed.
            HGs.Dispose()
            InpicBI.Dispose()
            HIA.Dispose()
            Input.Close()
            Input = Nothing
        End If
        Progress2(2, 100, PInt, ProgDel)
        PInt += 3
    End Function

    '==============================================================
    '* 过程名：HandleInText
    '* 功 能：处理插入文本
    '* 参 数：
    '*     HImage  - 要处理的图形信息
    '*     PInt    - 实际的进度值(Ref)
    '*     LVItem  - 文件列表的行(ListViewItem)
    '*     ProgDel - 进度条代表
    '* 返回值：
    '* 示  例：HandleInText(My图形信息,My实际进度值,My文件列表的行,My进度条Delegate)
    '==============================================================
    Public Function HandleInText(ByRef HImage As Bitmap, _
    ByRef PInt As Integer, ByVal LVItem As ListViewItem, ByVal ProgDel As Progress)
        ' Both conditions are evaluated because And does not short-circuit, so LVItem must have a
        ' sub-item 2 even when captions are off. A caption is drawn only when IsInText is on and
        ' the item's text is non-empty.
        If MyInTextT.IsInText _
        And (LVItem.SubItems(2).Text = "") = False Then
            Dim HGs As Graphics

            Dim Inte As String = LVItem.SubItems(2).Text
            Dim InSF As New StringFormat
            ' InSB carries the configured text colour and draws the top layer in every effect
            ' except the transparent one, which replaces it.
            Dim InSB As New SolidBrush(MyInTextT.TextColor)

            '文本的实际起点
            Dim LT As Integer = 0, WT As Integer = 0 '左边到实际写入点的距离，上边到写入点的距离

            '图片的初始高度和宽度
            Dim ImageH As Integer = HImage.Height
            ' Captured before GetGraphics can enlarge the canvas, so these are the original
            ' image's size and mark where the added band begins in the bottom and right cases.
            Dim ImageW As Integer = HImage.Width

            ' Band mode: the canvas is enlarged by a strip one font height plus RH thick on the
            ' RectPosi side, the strip is filled with RectColor and the caption is written inside
            ' it. Without it the caption is drawn over the image itself.
            If MyInTextT.IsAddRect Then
                Dim RH As Integer '矩形的加高

                ' RH is a tenth of the font height rounded up: a 25-pixel font gives 2 with
                ' remainder 5, so RH becomes 3 and the band is 28 pixels thick.
                RH = MyInTextT.TextFont.Height \ 10 '基本加高值(至少为整例的1/10)
                If (MyInTextT.TextFont.Height Mod 10) > 0 Then '如果有余数大于0
                    RH += 1
                End If

                ' After this call HImage is the enlarged copy, while ImageW and ImageH still hold
                ' the original size.
                HGs = GetGraphics(HImage, MyInTextT.TextFont.Height + RH, MyInTextT.RectPosi)

                '######################################################
                '修正1像素的必要误差
                '######################################################
                Select Case MyInTextT.RectPosi
                    ' Top band: the image has been pushed down by the band thickness and the
                    ' caption's y anchor is RH. Its x anchor is 1, the centre, or one pixel from
                    ' the right edge, matched by Near, Center or Far so the text starts at,
                    ' centres on or ends at that point. The fill starts at -1 and is 2 wider and 2
                    ' taller so no unfilled line remains at the band's edges.
                    Case 1 : '上
                        WT = RH
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : LT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : LT = CInt(HImage.Width / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : LT = HImage.Width - 1
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                        -1, -1, ImageW + 2, MyInTextT.TextFont.Height + RH + 2)
                    ' Bottom band: the band starts at the original height, so with a 600-pixel
                    ' image, a 25-pixel font and RH 3 the caption's top sits at 603 inside a band
                    ' covering rows 600 to 627.
                    Case 2 : '下
                        WT = ImageH + RH
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : LT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : LT = CInt(HImage.Width / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : LT = HImage.Width - 1
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                         -1, ImageH - 1, ImageW + 2, MyInTextT.TextFont.Height + RH + 2)
                    ' Left band: DirectionVertical turns the caption to run top to bottom, so the
                    ' roles swap: LT, half of RH in from the left, fixes the column, and RectAlign
                    ' picks the y anchor at the top, the middle or two pixels above the bottom.
                    Case 3 : '左
                        LT = RH \ 2
                        InSF.FormatFlags = StringFormatFlags.DirectionVertical '旋转90度
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : WT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : WT = CInt(HImage.Height / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : WT = HImage.Height - 2
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                         -1, -1, MyInTextT.TextFont.Height + RH + 1, ImageH + 2)
                    ' Right band: the same vertical layout, with the column RH / 2 past the
                    ' original right edge, inside the strip GetGraphics added there.
                    Case 4 : '右
                        LT = ImageW + RH \ 2
                        InSF.FormatFlags = StringFormatFlags.DirectionVertical '旋转90度
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : WT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : WT = CInt(HImage.Height / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : WT = HImage.Height - 2
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                         ImageW - 1, -1, MyInTextT.TextFont.Height + RH + 2, ImageH + 2)
                End Select
            Else
                '处理文本
                '=============================================
                HGs = GetGraphics(HImage)
                ' Without a band the caption is anchored inside the image. TextPosi follows the
                ' same 1 to 7 layout as PicPosi, but the anchor is a point and StringFormat aligns
                ' the text to it: case 7 on an 800 × 600 image with P1 10 and P2 20 gives the
                ' anchor (790, 580), and Far/Far puts the caption's bottom-right corner there. Any
                ' other value leaves the anchor at (0, 0) with default alignment.
                Select Case MyInTextT.TextPosi
                    Case 1
                        LT = MyInTextT.TextPosiP1
                        WT = MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Near
                        InSF.LineAlignment = StringAlignment.Near
                    Case 2
                        LT = CInt(HImage.Width / 2)
                        WT = MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Center
                        InSF.LineAlignment = StringAlignment.Near
                    Case 3
                        LT = HImage.Width - MyInTextT.TextPosiP1
                        WT = MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Far
                        InSF.LineAlignment = StringAlignment.Near
                    Case 4
                        LT = CInt(HImage.Width / 2)
                        WT = CInt(HImage.Height / 2)
                        InSF.Alignment = StringAlignment.Center
                        InSF.LineAlignment = StringAlignment.Center
                    Case 5
                        LT = MyInTextT.TextPosiP1
                        WT = HImage.Height - MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Near
                        InSF.LineAlignment = StringAlignment.Far
                    Case 6
                        LT = CInt(HImage.Width / 2)
                        WT = HImage.Height - MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Center
                        InSF.LineAlignment = StringAlignment.Far
                    Case 7
                        LT = HImage.Width - MyInTextT.TextPosiP1
                        WT = HImage.Height - MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Far
                        InSF.LineAlignment = StringAlignment.Far
                End Select
            End If

            ' Halfway report for this stage at PInt + 2.5, rounded by CInt: with PInt 5 that is
            ' 7.5, reported as 8.
            Progress2(3, 50, PInt, ProgDel)

            '插入文本
            Select Case MyInTextT.ResultInT
                Case 1
                    '普通效果
                    '######################################
                    '【一般效果】
                    '######################################
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
                ' Embossed caption: a second layer in a contrasting tone is drawn offset down and
                ' right, then the text colour on top. Each channel of that tone is halved when
                ' above its threshold (178 red, 105 green, 217 blue) and otherwise moved halfway
                ' to 255. Text colour (200, 50, 100) gives (100, 152, 178): 200 halves to 100, 50
                ' becomes 152.5 and 100 becomes 177.5, with halves rounding to even.
                Case 2
                    '浮雕效果
                    '######################################
                    '【立体效果】
                    '######################################
                    Dim HexRI, HexGI, HexBI As Integer '原色较亮的一层RGB值

                    '字体较亮的一层RGB值
                    If MyInTextT.TextColor.R > 178 Then
                        HexRI = CInt(MyInTextT.TextColor.R / 2)
                    Else
                        HexRI = CInt(255 - (255 - MyInTextT.TextColor.R) / 2)
                    End If

                    If MyInTextT.TextColor.G > 105 Then
                        HexGI = CInt(MyInTextT.TextColor.G / 2)
                    Else
                        HexGI = CInt(255 - (255 - MyInTextT.TextColor.G) / 2)
                    End If

                    If MyInTextT.TextColor.B > 217 Then
                        HexBI = CInt(MyInTextT.TextColor.B / 2)
                    Else
                        HexBI = CInt(255 - (255 - MyInTextT.TextColor.B) / 2)
                    End If

                    ' Font.Size is a Single that integer division rounds before dividing, so size
                    ' 24 gives a 2-pixel offset and sizes rounding below 10 give 0, leaving both
                    ' layers on top of each other.
                    Dim HIL As Integer = MyInTextT.TextFont.Size \ 10 '偏移值
                    Dim HIMC As New SolidBrush(Color.FromArgb(HexRI, HexGI, HexBI))
                    HGs.DrawString(Inte, MyInTextT.TextFont, HIMC, LT + HIL, WT + HIL, InSF)
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
                ' Engraved caption: dark grey (100, 100, 100) shifted right by the full offset,
                ' near-white shifted by half of it, then the text colour unshifted, all on the
                ' same baseline.
                Case 3
                    '凹印效果
                    '######################################
                    '【立体效果】
                    '######################################
                    Dim HIMC As New SolidBrush(Color.FromArgb(100, 100, 100))
                    Dim HIL As Integer = MyInTextT.TextFont.Size \ 10 '偏移值
                    HGs.DrawString(Inte, MyInTextT.TextFont, HIMC, LT + HIL, WT, InSF)
                    HIMC = New SolidBrush(Color.FromArgb(254, 254, 254))
                    HGs.DrawString(Inte, MyInTextT.TextFont, HIMC, LT + (HIL * 0.5), WT, InSF)
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
                ' Transparent caption: the text colour with alpha 128, about half opacity,
                ' replaces InSB. A ResultInT outside 1 to 4 draws no text at all, though a band is
                ' still added.
                Case 4
                    '透明效果
                    '######################################
                    '【设置透明效果】
                    '######################################
                    InSB = New SolidBrush(Color.FromArgb(128, MyInTextT.TextColor))
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
            End Select
            ' Only the Graphics is released here; HImage stays the copy GetGraphics produced and
            ' returns to the caller by reference.
            HGs.Dispose()

        End If
        ' Final report for this stage at PInt + 5, made whether or not a caption was drawn.
        Progress2(3, 100, PInt, ProgDel)
        PInt += 5
    End Function

    ''' <summary>
    ''' Identical layout and drawing to the ListViewItem overload, with the caption taken from
    ''' HFile.InTextS; the two bodies need to be changed together.
    ''' </summary>
    Public Function HandleInText(ByRef HImage As Bitmap, _
    ByRef PInt As Integer, ByVal HFile As HandleFileL, ByVal ProgDel As Progress)
        ' A Nothing InTextS compares equal to "" in Visual Basic, so it counts as an empty caption
        ' and nothing is drawn.
        If MyInTextT.IsInText _
        And (HFile.InTextS = "") = False Then
            Dim HGs As Graphics

            Dim Inte As String = HFile.InTextS
            Dim InSF As New StringFormat
            Dim InSB As New SolidBrush(MyInTextT.TextColor)

            '文本的实际起点
            Dim LT As Integer = 0, WT As Integer = 0 '左边到实际写入点的距离，上边到写入点的距离

            '图片的初始高度和宽度
            Dim ImageH As Integer = HImage.Height
            Dim ImageW As Integer = HImage.Width

            If MyInTextT.IsAddRect Then
                Dim RH As Integer '矩形的加高

                RH = MyInTextT.TextFont.Height \ 10 '基本加高值(至少为整例的1/10)
                If (MyInTextT.TextFont.Height Mod 10) > 0 Then '如果有余数大于0
                    RH += 1
                End If

                HGs = GetGraphics(HImage, MyInTextT.TextFont.Height + RH, MyInTextT.RectPosi)

                '######################################################
                '修正1像素的必要误差
                '######################################################
                Select Case MyInTextT.RectPosi
                    Case 1 : '上
                        WT = RH
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : LT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : LT = CInt(HImage.Width / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : LT = HImage.Width - 1
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                        -1, -1, ImageW + 2, MyInTextT.TextFont.Height + RH + 2)
                    Case 2 : '下
                        WT = ImageH + RH
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : LT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : LT = CInt(HImage.Width / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : LT = HImage.Width - 1
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                         -1, ImageH - 1, ImageW + 2, MyInTextT.TextFont.Height + RH + 2)
                    Case 3 : '左
                        LT = RH \ 2
                        InSF.FormatFlags = StringFormatFlags.DirectionVertical '旋转90度
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : WT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : WT = CInt(HImage.Height / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : WT = HImage.Height - 2
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                         -1, -1, MyInTextT.TextFont.Height + RH + 1, ImageH + 2)
                    Case 4 : '右
                        LT = ImageW + RH \ 2
                        InSF.FormatFlags = StringFormatFlags.DirectionVertical '旋转90度
                        Select Case MyInTextT.RectAlign
                            Case 1 : InSF.Alignment = StringAlignment.Near : WT = 1
                            Case 2 : InSF.Alignment = StringAlignment.Center : WT = CInt(HImage.Height / 2)
                            Case 3 : InSF.Alignment = StringAlignment.Far : WT = HImage.Height - 2
                        End Select
                        HGs.FillRectangle(New SolidBrush(MyInTextT.RectColor), _
                         ImageW - 1, -1, MyInTextT.TextFont.Height + RH + 2, ImageH + 2)
                End Select
            Else
                '处理文本
                '=============================================
                HGs = GetGraphics(HImage)
                Select Case MyInTextT.TextPosi
                    Case 1
                        LT = MyInTextT.TextPosiP1
                        WT = MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Near
                        InSF.LineAlignment = StringAlignment.Near
                    Case 2
                        LT = CInt(HImage.Width / 2)
                        WT = MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Center
                        InSF.LineAlignment = StringAlignment.Near
                    Case 3
                        LT = HImage.Width - MyInTextT.TextPosiP1
                        WT = MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Far
                        InSF.LineAlignment = StringAlignment.Near
                    Case 4
                        LT = CInt(HImage.Width / 2)
                        WT = CInt(HImage.Height / 2)
                        InSF.Alignment = StringAlignment.Center
                        InSF.LineAlignment = StringAlignment.Center
                    Case 5
                        LT = MyInTextT.TextPosiP1
                        WT = HImage.Height - MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Near
                        InSF.LineAlignment = StringAlignment.Far
                    Case 6
                        LT = CInt(HImage.Width / 2)
                        WT = HImage.Height - MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Center
                        InSF.LineAlignment = StringAlignment.Far
                    Case 7
                        LT = HImage.Width - MyInTextT.TextPosiP1
                        WT = HImage.Height - MyInTextT.TextPosiP2
                        InSF.Alignment = StringAlignment.Far
                        InSF.LineAlignment = StringAlignment.Far
                End Select
            End If

            ' Stage 3 midpoint report; PInt itself is not advanced until the end of the function.
            Progress2(3, 50, PInt, ProgDel)

            '插入文本
            Select Case MyInTextT.ResultInT
                Case 1
                    '普通效果
                    '######################################
                    '【一般效果】
                    '######################################
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
                Case 2
                    '浮雕效果
                    '######################################
                    '【立体效果】
                    '######################################
                    Dim HexRI, HexGI, HexBI As Integer '原色较亮的一层RGB值

                    '字体较亮的一层RGB值
                    If MyInTextT.TextColor.R > 178 Then
                        HexRI = CInt(MyInTextT.TextColor.R / 2)
                    Else
                        HexRI = CInt(255 - (255 - MyInTextT.TextColor.R) / 2)
                    End If

                    If MyInTextT.TextColor.G > 105 Then
                        HexGI = CInt(MyInTextT.TextColor.G / 2)
                    Else
                        HexGI = CInt(255 - (255 - MyInTextT.TextColor.G) / 2)
                    End If

                    If MyInTextT.TextColor.B > 217 Then
                        HexBI = CInt(MyInTextT.TextColor.B / 2)
                    Else
                        HexBI = CInt(255 - (255 - MyInTextT.TextColor.B) / 2)
                    End If

                    Dim HIL As Integer = MyInTextT.TextFont.Size \ 10 '偏移值
                    Dim HIMC As New SolidBrush(Color.FromArgb(HexRI, HexGI, HexBI))
                    HGs.DrawString(Inte, MyInTextT.TextFont, HIMC, LT + HIL, WT + HIL, InSF)
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
                Case 3
                    '凹印效果
                    '######################################
                    '【立体效果】
                    '######################################
                    Dim HIMC As New SolidBrush(Color.FromArgb(100, 100, 100))
                    Dim HIL As Integer = MyInTextT.TextFont.Size \ 10 '偏移值
                    HGs.DrawString(Inte, MyInTextT.TextFont, HIMC, LT + HIL, WT, InSF)
                    HIMC = New SolidBrush(Color.FromArgb(254, 254, 254))
                    HGs.DrawString(Inte, MyInTextT.TextFont, HIMC, LT + (HIL * 0.5), WT, InSF)
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
                Case 4
                    '透明效果
                    '######################################
                    '【设置透明效果】
                    '######################################
                    InSB = New SolidBrush(Color.FromArgb(128, MyInTextT.TextColor))
                    HGs.DrawString(Inte, MyInTextT.TextFont, InSB, LT, WT, InSF)
            End Select
            HGs.Dispose()

        End If
        Progress2(3, 100, PInt, ProgDel)
        PInt += 5
    End Function

    '==============================================================
    '* 过程名：HandleEffect
    '* 功 能：处理效果
    '* 参 数：
    '*     HImage  - 要处理的图形信息
    '*     PInt    - 实际的进度值(Ref)
    '*     ProgDel - 进度条代表
    '* 返回值：
    '* 示  例：HandleEffect(My图形信息,My实际进度值,My进度条Delegate)
    '==============================================================
    Public Function HandleEffect(ByRef HImage As Bitmap, ByRef PInt As Integer, _
    ByVal ProgDel As Progress)
        Dim I, J As Integer
        Dim HColor As Color
        Dim HNColor As Color '处理后的颜色
        Dim HT, HY, HH As Integer
        ' Total pixel count, the denominator for this stage's progress; at 1000 × 1000 a report
        ' goes out every 100 pixels, 10,000 times in all.
        Dim AllPI As Integer = HImage.Width * HImage.Height
        Dim CurrentPI As Integer = 0
        ' EffectMethod selects one per-pixel transform applied in place with GetPixel and
        ' SetPixel; other values leave the image unchanged and only the final report runs.
        ' SetPixel needs a non-indexed pixel format, which the copies made by HandlePicSize and
        ' GetGraphics have.
        Select Case MyEffect.EffectMethod
            Case 1 '黑白化
                '######################################################
                '【阈值黑白化】
                '这种计算方式是将色块与生活中黑白反差较大的所对应色区分为黑白两色
                '######################################################
                For I = 0 To HImage.Width - 1
                    For J = 0 To HImage.Height - 1
                        HColor = HImage.GetPixel(I, J)
                        ' Black only when all three channels are below 165: (160, 170, 10) becomes
                        ' white because green is 170. Alpha is not kept, and the result is fully
                        ' opaque.
                        If HColor.R < 165 And HColor.G < 165 And HColor.B < 165 Then
                            HNColor = Color.Black
                        Else
                            HNColor = Color.White
                        End If
                        HImage.SetPixel(I, J, HNColor)
                        CurrentPI += 1
                        ' Every 100th pixel sends the stage fraction: 250,000 of 1,000,000 pixels
                        ' gives 25, which Progress2 turns into PInt + 22.5, reported as 22 for a
                        ' PInt of 0.
                        If (CurrentPI Mod 100) = 0 Then
                            '=============================================
                            Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                            PInt, ProgDel)
                        End If
                    Next
                Next
            Case 2 '灰化
                '######################################################
                '【平均灰化】
                '传统的把彩色转成相应灰色的方案是将RGB三个色彩通道一视同仁，
                '各自取三分之一，混合成同一种灰色的方案。一般来说，人的肉眼敏感度是：绿色 > 红色 > 蓝色
                '问题就出在这里，采用1/3取平均值的方案，将三个通道的颜色一视同仁，
                '会造成蓝色的偏差很大，对于比较明亮的图片来说，效果尚可，但对于图片颜色反差比较大，
                '尤其是蓝色占大片的时候。
                '转换公式如下： L=R*0.3+G*0.59+B*0.11
                '######################################################
                Dim Lum As Integer '灰度值
                For I = 0 To HImage.Width - 1
                    For J = 0 To HImage.Height - 1
                        HColor = HImage.GetPixel(I, J)
                        ' Weighted luminance with the original alpha kept: (200, 100, 50) gives 60
                        ' + 59 + 5.5 = 124.5, which CInt rounds to the even 124.
                        Lum = CInt((HColor.R * 0.3) + (HColor.G * 0.59) + (HColor.B * 0.11))
                        HNColor = Color.FromArgb(HColor.A, Lum, Lum, Lum)
                        HImage.SetPixel(I, J, HNColor)
                        CurrentPI += 1
                        If (CurrentPI Mod 100) = 0 Then
                            '=============================================
                            Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                            PInt, ProgDel)
                        End If
                    Next
                Next
            Case 3 '负片
                '######################################################
                '【负片效果】
                '获得的颜色不是原始颜色的补色，因此不能得到完全的底片效果。
                '######################################################
                For I = 0 To HImage.Width - 1
                    For J = 0 To HImage.Height - 1
                        HColor = HImage.GetPixel(I, J)
                        ' Each channel is mirrored around 255 with alpha kept, so (200, 100, 50)
                        ' becomes (55, 155, 205).
                        HH = 255 - (HColor.R)
                        HY = 255 - (HColor.G)
                        HT = 255 - (HColor.B)
                        HNColor = Color.FromArgb(HColor.A, HH, HY, HT)
                        HImage.SetPixel(I, J, HNColor)
                        CurrentPI += 1
                        If (CurrentPI Mod 100) = 0 Then
                            '=============================================
                            Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                            PInt, ProgDel)
                        End If
                    Next
                Next
            Case 4 '底片
                '######################################################
                '【底片效果】
                '######################################################
                Dim Lum As Integer '灰度值
                For I = 0 To HImage.Width - 1
                    For J = 0 To HImage.Height - 1
                        HColor = HImage.GetPixel(I, J)
                        ' The grey case's luminance, inverted: (200, 100, 50) gives 255 - 124.5 =
                        ' 130.5, rounded to the even 130.
                        Lum = CInt(255 - ((HColor.R * 0.3) + (HColor.G * 0.59) + (HColor.B * 0.11)))
                        HNColor = Color.FromArgb(HColor.A, Lum, Lum, Lum)
                        HImage.SetPixel(I, J, HNColor)
                        CurrentPI += 1
                        If (CurrentPI Mod 100) = 0 Then
                            '=============================================
                            Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                            PInt, ProgDel)
                        End If
                    Next
                Next
            Case 5 '浮雕效果
                '######################################################
                '【浮雕效果】 ----新颖
                '######################################################
                Dim HFColor As Color '(反)
                Dim JI, JY, JT As Integer
                For I = 0 To HImage.Width - 2
                    For J = 0 To HImage.Height - 2
                        HColor = HImage.GetPixel(I, J)
                        HFColor = HImage.GetPixel(I + 1, J + 1)
                        ' The channel difference is offset by 128 before Abs, so equal neighbours
                        ' give mid grey 128. Red 200 against 100 gives 228; 50 against 200 gives
                        ' Abs(-22) = 22; results range from 0 to 383.
                        HH = System.Math.Abs(CInt(HColor.R) - HFColor.R + 128)
                        HY = System.Math.Abs(CInt(HColor.G) - HFColor.G + 128)
                        HT = System.Math.Abs(CInt(HColor.B) - HFColor.B + 128)
                        ' Any excess above 255 is carried into the next channel instead of being
                        ' dropped: red 300 becomes 255 and adds 45 to green, green's excess goes
                        ' to blue, and blue is finally capped at 255.
                        If HH > 255 Then
                            HY += (HH - 255)
                            HH = 255
                        End If
                        If HY > 255 Then
                            HT += (HY - 255)
                            HY = 255
                        End If
                        If HT > 255 Then
                            HT = 255
                        End If
                        HNColor = Color.FromArgb(HColor.A, HH, HY, HT)
                        HImage.SetPixel(I, J, HNColor)
                        CurrentPI += 1
                        If (CurrentPI Mod 100) = 0 Then
                            '=============================================
                            Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                            PInt, ProgDel)
                        End If
                    Next

                    '有亮点白边
                    HColor = HImage.GetPixel(I, J)
                    ' After the inner loop J is Height - 1, so this processes the bottom pixel of
                    ' column I, which has no lower-right neighbour: each channel becomes Abs(c -
                    ' 127), so 255 maps to 128 and 0 to 127.
                    JI = System.Math.Abs(HColor.R - 255 + 128)
                    JY = System.Math.Abs(HColor.G - 255 + 128)
                    JT = System.Math.Abs(HColor.B - 255 + 128)
                    HNColor = Color.FromArgb(HColor.A, JI, JY, JT)
                    HImage.SetPixel(I, J, HNColor)
                    CurrentPI += 1
                    If (CurrentPI Mod 100) = 0 Then
                        '=============================================
                        Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                        PInt, ProgDel)
                    End If
                Next
                For J = 0 To HImage.Height - 1
                    HColor = HImage.GetPixel(I, J)
                    JI = System.Math.Abs(HColor.R - 255 + 128)
                    JY = System.Math.Abs(HColor.G - 255 + 128)
                    JT = System.Math.Abs(HColor.B - 255 + 128)
                    HNColor = Color.FromArgb(HColor.A, JI, JY, JT)
                    HImage.SetPixel(I, J, HNColor)
                    CurrentPI += 1
                    If (CurrentPI Mod 100) = 0 Then
                        '=============================================
                        Progress2(4, CInt((CurrentPI / AllPI) * 100), _
                        PInt, ProgDel)
                    End If
                Next
        End Select


        ' Stage 4 completion at PInt + 90 and its share added, so the four stages together end at
        ' 100.
        Progress2(4, 100, PInt, ProgDel)
        PInt += 90
    End Function

    '==============================================================
    '* 过程名：Progress2
    '* 功 能：调用进度条
    '* 参 数：
    '*     TypeI     - 进行的阶段
    '*     ProgInte  - 1到100,阶段进度
    '*     PInt      - 整体进度
    '*     ProgDel   - 进度条代表
    '* 返回值：
    '* 示  例：Progress2(2,100,My整体进度,My进度条Delegate)
    '==============================================================
    Public Sub Progress2(ByVal TypeI As Integer, ByVal ProgInte As Integer, _
    ByVal PInt As Integer, ByVal ProgDel As Progress)
        Dim PI As Integer '实际进度
        ' The stage percentage is scaled by that stage's share and added to the progress already
        ' earned: stage 4 at 50 % with PInt 10 reports 10 + 45 = 55. A TypeI outside 1 to 4 leaves
        ' PI at 0.
        Select Case TypeI
            Case 1 '加载图片
                PI = CInt(PInt + (ProgInte * 0.02))
            Case 2 '是否图片和加载水印
                PI = CInt(PInt + (ProgInte * 0.03))
            Case 3 '加载文本
                PI = CInt(PInt + (ProgInte * 0.05))
            Case 4 '效果
                '######################################################
                '【占90过多了】
                '######################################################
                PI = CInt(PInt + (ProgInte * 0.9))
        End Select

        ' Invoked synchronously on the calling thread, so a handler that updates controls runs
        ' inside the processing loop; ProgDel must not be Nothing.
        ProgDel.Invoke(TypeI, PI)
    End Sub

    '==============================================================
    '* 函数名：GetGraphics
    '* 功 能：获取Bitmap的Graphics
    '* 参 数：
    '*     HImage - 处理的Bitmap(Ref)
    '* 返回值：返回一个Graphics
    '* 示  例：GetGraphics(My Bitmap)
    '==============================================================
    Public Function GetGraphics(ByRef HImage As Bitmap) As Graphics
        Dim HGs As Graphics
        Dim HI As Bitmap

        '判断Graphics的ColorDepth
        '==============================================================
        If HImage.PixelFormat = PixelFormat.Format1bppIndexed Or _
        HImage.PixelFormat = PixelFormat.Format4bppIndexed Or _
        HImage.PixelFormat = PixelFormat.Format8bppIndexed Or _
        HImage.PixelFormat = PixelFormat.Undefined Or _
        HImage.PixelFormat = PixelFormat.DontCare Or _
        HImage.PixelFormat = PixelFormat.Format16bppArgb1555 Or _
        HImage.PixelFormat = PixelFormat.Format16bppGrayScale Then
            ' Indexed images cannot be drawn on through Graphics.FromImage, and the other listed
            ' formats are handled the same way, so these are copied onto a 32-bit ARGB canvas
            ' instead of one in their own format.
            HI = New Bitmap(HImage.Width, HImage.Height, _
            System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Else
            ' Every other format keeps its own pixel format in the copy.
            HI = New Bitmap(HImage.Width, HImage.Height, HImage.PixelFormat)
        End If

        HGs = Graphics.FromImage(HI)
        HGs.SmoothingMode = SmoothingMode.AntiAlias
        ' The original is copied onto the new canvas at full size before the caller draws over it.
        HGs.DrawImage(HImage, 0, 0, HImage.Width, HImage.Height)
        ' The caller's variable now points at the copy and no longer refers to the bitmap that was
        ' passed in.
        HImage = HI
        ' The caller owns the returned Graphics and disposes it when drawing is done, as
        ' HandleInPic and HandleInText do.
        Return HGs
    End Function

    '==============================================================
    '* 函数名：GetGraphics
    '* 功 能：加大画布，获取加大过的Bitmap的Graphics
    '* 参 数：
    '*     HImage  - 处理的Bitmap(Ref)
    '*     RH      - 加宽或加高的宽度
    '*     RectPosi  - 加大画布的位置
    '* 返回值：返回一个Graphics
    '* 示  例：GetGraphics(My Bitmap,My加大画布的高度,My加大画布的位置)
    '==============================================================
    Public Function GetGraphics(ByRef HImage As Bitmap, ByVal RH As Integer, _
    ByVal RectPosi As Integer) As Graphics
        Dim HGs As Graphics
        Dim HI As Bitmap
        Dim HHeight As Integer, HWidth As Integer, HL As Integer, HT As Integer

        '判断方向
        '==============================================================
        Select Case MyInTextT.RectPosi
            ' The enlargement side is taken from MyInTextT.RectPosi. Top: the canvas grows by RH
            ' and the image is drawn RH lower, leaving the new strip at the top; 800 × 600 with RH
            ' 28 becomes 800 × 628 with the image at (0, 28).
            Case 1 '上
                HWidth = HImage.Width
                HHeight = HImage.Height + RH
                HL = 0
                HT = RH
            ' Bottom: same enlarged size, with the image kept at the origin so the strip lies
            ' below it.
            Case 2 '下
                HWidth = HImage.Width
                HHeight = HImage.Height + RH
                HL = 0
                HT = 0
            ' Left: the canvas is RH wider and the image shifted right by RH.
            Case 3 '左
                HWidth = HImage.Width + RH
                HHeight = HImage.Height
                HL = RH
                HT = 0
            ' Right: the canvas is RH wider and the image stays at the origin, so the strip lies
            ' on the right.
            Case 4 '右
                HWidth = HImage.Width + RH
                HHeight = HImage.Height
                HL = 0
                HT = 0
        End Select

        '判断Graphics的ColorDepth
        '==============================================================
        If HImage.PixelFormat = PixelFormat.Format1bppIndexed Or _
        HImage.PixelFormat = PixelFormat.Format4bppIndexed Or _
        HImage.PixelFormat = PixelFormat.Format8bppIndexed Or _
        HImage.PixelFormat = PixelFormat.Undefined Or _
        HImage.PixelFormat = PixelFormat.DontCare Or _
        HImage.PixelFormat = PixelFormat.Format16bppArgb1555 Or _
        HImage.PixelFormat = PixelFormat.Format16bppGrayScale Then
            HI = New Bitmap(HWidth, HHeight, _
            System.Drawing.Imaging.PixelFormat.Format32bppArgb)
        Else
            HI = New Bitmap(HWidth, HHeight, HImage.PixelFormat)
        End If

        HGs = Graphics.FromImage(HI)
        HGs.SmoothingMode = SmoothingMode.AntiAlias
        HGs.DrawImage(HImage, HL, HT, HImage.Width, HImage.Height)
        HImage = HI
        Return HGs
    End Function

    '==============================================================
    '* 函数名：AnalysisWebText
    '* 功 能：分析是否符合标准
    '* 参 数：
    '*     WebStr    - 语法代码
    '*     gEroStr   - 返回的结果
    '*     GetCodeP  - 返回获取到的关键信息
    '* 返回值：返回一个布尔值
    '*         true  - 符合标准，语法结构正确
    '*         false - 不符合标准，语法结构错误
    '* 示  例：AnalysisWebText(My语法代码,回返的结果,返回的关键信息)
    '==============================================================
    Public Function AnalysisWebText(ByVal WebStr As String, _
    ByRef gEroStr As String, ByRef GetCodeP As CodePredicable) As Boolean
        ' IsOK is the only pass/fail result; some messages in EroStr are plain warnings that leave
        ' it True.
        Dim IsOK As Boolean = True '是否可以保存的标记
        Dim EroStr As String, Wstr As String
        Dim CodeP As CodePredicable      '返回的关键信息

        '分析用到的变量
        '==============================================================
        Dim I As Integer
        ' LineInt is the 1-based line for messages, SlineInt the column within it and OZL the scan
        ' offset; the helpers take LineInt and SlineInt by reference and keep them current while
        ' they consume tags.
        Dim LineInt As Integer = 1
        Dim OZL As Integer = 0, SlineInt As Integer = 0
        Dim ReturnType As PredicableType


        ' CodeP starts empty; the first valid picture loop found by AnalyzeType fills in its
        ' counts, and later picture loops are checked against them.
        CodeP.IsCentPage = False
        CodeP.IsPicture = False
        CodeP.PictureCI = -1
        CodeP.PictureInt = -1

        ' Only "<!--" and CR LF matter at this level; every other character just advances the
        ' column by one.
        While (WebStr.Length > OZL)
            Wstr = WebStr.Substring(OZL, 1)
            I = 1
            SlineInt += 1

            Select Case Wstr
                Case "<"
                    ' Mid stops at the end of the text, where Substring would throw.
                    Wstr = Mid(WebStr, OZL + 1, 4)
                    If Wstr = "<!--" Then
                        SlineInt -= 1
                        ' The opening "<" was already counted in the column, so it is taken back
                        ' before the helper counts all four marker characters. The helper returns
                        ' how many characters it consumed, from "<!--" through the tag's "-->" or,
                        ' for a loop, through its closing tag, and the scan skips that many.
                        I = AnalysisWebText2(WebStr, OZL, LineInt, SlineInt, EroStr, IsOK, ReturnType, CodeP)

                        ' Top-level result: CodeType 4 (a numbered picture field) and 5 (a page
                        ' path or number) outside their loops only add warnings; 6 and 7 are
                        ' closing tags without an opener and fail the check.
                        Select Case ReturnType.CodeType
                            Case 4
                                EroStr = EroStr & "<图片循环> 里的值在其循环之外将被视为无效!(行:" & LineInt & ")" & Chr(13) & Chr(10)
                            Case 5
                                EroStr = EroStr & "<分页> 循环里的值在其循环之外将被视为无效!(行:" & LineInt & ")" & Chr(13) & Chr(10)
                            Case 6
                                EroStr = EroStr & "语法错误,没有 <图片循环> 的开头!" & Chr(13) & Chr(10)
                                IsOK = False
                            Case 7
                                EroStr = EroStr & "语法错误,没有 <分页循环> 的开头!" & Chr(13) & Chr(10)
                                IsOK = False
                        End Select
                    End If
                ' CR LF counts as one line break and is consumed as a pair; a lone CR is an
                ' ordinary character.
                Case Chr(13)
                    Wstr = Mid(WebStr, OZL + 1, 2)
                    If Wstr = Chr(13) & Chr(10) Then
                        I = 2
                        LineInt += 1
                        SlineInt = 0
                    End If
            End Select

            OZL += I
        End While

        ' A template must contain at least one picture loop to pass.
        If CodeP.IsPicture = False Then
            EroStr += "代码中没有找<图片循环>!" & Chr(13) & Chr(10)
            IsOK = False
        End If

        ' With no messages EroStr was never assigned, so gEroStr comes back Nothing.
        gEroStr = EroStr
        GetCodeP = CodeP
        Return IsOK
    End Function

    '==============================================================
    '* 函数名：AnalysisWebText2
    '* 功 能：过程预算图片和分页的循环
    '* 参 数：
    '*     WebStr    - 源语法代码
    '*     StartL    - 当前光标的位置
    '*     LineInt   - 记录进行到最大的行数(Ref)
    '*     SlineInt  - 记录每行进的列数(Ref)
    '*     EroStr    - 错误返回代码(Ref)
    '*     IsOK      - 是否可以保存(Ref)
    '*     GetPType  - 返回类型条件性定义
    '*     CodeP     - 需要返回的关键信息(Ref)
    '* 返回值：返回处理了的长度
    '* 示  例：
    '==============================================================
    Public Function AnalysisWebText2(ByVal WebStr As String, ByVal StartL As Integer, _
                                    ByRef LineInt As Integer, ByRef SlineInt As Integer, _
                                    ByRef EroStr As String, ByRef IsOK As Boolean, _
                                    ByRef GetPType As PredicableType, ByRef CodeP As CodePredicable) As Integer

        Dim Wstr As String '临时字符串

        '=============================================
        '临时或分析用到变量
        Dim I, ELD, OLD As Integer
        Dim Sc As Boolean '已经成功找到开头的循环符
        Dim ReturnType As PredicableType
        Dim ReturnT As PredicableType
        Dim Tmodel As String, IsOverBun As Boolean: Dim SInt As Integer

        I = LineInt
        ELD = LineInt
        SInt = SlineInt

        ' StartL moves past "<!--", and OLD, the consumed count returned to the caller, starts
        ' with those 4 characters.
        StartL += 4
        OLD += 4

        SlineInt += 4
        ' Searched from just after the opener, so "<!---->" holds an empty tag whose content is
        ' "".
        ELD = WebStr.IndexOf("-->", StartL)

        ' With no "-->" after the opener, the rest of the text is consumed so the caller's scan
        ' ends, and the check fails.
        If ELD = -1 Then
            EroStr += "找不到结束符 ""-->"" ! (行:" & LineInt & ")" & Chr(13) & Chr(10)
            ELD = WebStr.Length - (StartL)
            IsOK = False
            IsOverBun = False
        Else
            ' ELD becomes the content length between the markers, and AnalyzeType classifies that
            ' content while advancing LineInt and SlineInt through it.
            ELD -= StartL
            Tmodel = WebStr.Substring(StartL, ELD)
            ReturnType = AnalyzeType(Tmodel, LineInt, SlineInt, EroStr, IsOK, CodeP)
            ' Three more characters for "-->", so ELD now holds the tag's full remaining length.
            ELD += 3

            SlineInt += 3
        End If

        StartL += ELD
        OLD += ELD

        ' Only a picture loop (1) or a paging list (2) opens a block that must be scanned up to
        ' its closing tag; every other tag is already complete.
        IsOverBun = ReturnType.CodeType = 1 Or ReturnType.CodeType = 2
        ' Sc records whether the block was closed properly; a plain tag has nothing to close.
        Sc = Not IsOverBun

        '######################################################
        Dim LoopNS As String = ReturnType.NameS '循环符的名字
        ' An opening tag at the very end leaves nothing to scan, and the loop is reported open.
        While IsOverBun And StartL < WebStr.Length

            Wstr = WebStr.Substring(StartL, 1)
            ELD = 1
            SlineInt += 1

            Select Case Wstr
                Case "<"
                    ' Mid stops at the end of the text, where Substring would throw.
                    Wstr = Mid(WebStr, StartL + 1, 4)
                    If Wstr = "<!--" Then
                        SlineInt -= 1
                        ' Nested tags are handled by recursion, so loops may contain field tags
                        ' and other loops; ELD becomes the whole length consumed by the nested
                        ' call.
                        ELD = AnalysisWebText2(WebStr, StartL, LineInt, SlineInt, EroStr, IsOK, ReturnT, CodeP)
                        ' A closing tag ends this block. When it matches the opener, Sc is set;
                        ' when it closes the other kind, that closing type becomes this call's
                        ' result and Sc stays False, so this block is reported unclosed and the
                        ' close is handed up, where it can end a matching outer loop or be
                        ' reported as having no opener.
                        Select Case ReturnT.CodeType
                            Case 6
                                IsOverBun = False
                                If ReturnType.CodeType = 1 Then
                                    '和开头的循环符相反
                                    Sc = True
                                Else
                                    '找不到关闭的循环符
                                    ReturnType = ReturnT
                                End If
                            Case 7
                                IsOverBun = False
                                If ReturnType.CodeType = 2 Then
                                    '和开头的循环符相反
                                    Sc = True
                                Else
                                    '找不到关闭的循环符
                                    ReturnType = ReturnT
                                End If
                        End Select
                    End If
                Case Chr(13)
                    Wstr = Mid(WebStr, StartL + 1, 2)
                    If Wstr = Chr(13) & Chr(10) Then
                        ELD = 2
                        LineInt += 1
                        SlineInt = 0
                    End If
                Case Chr(10)
                    Wstr = Mid(WebStr, StartL + 1, 2)
            End Select

            StartL += ELD
            OLD += ELD

            ' The scan also stops at the end of the text, leaving Sc False when no closing tag was
            ' found.
            If IsOverBun Then
                IsOverBun = StartL < WebStr.Length
            End If

        End While
        '######################################################

        '判断是否找到相同的循环符
        If Sc = False Then
            ' The message points at where the loop opened, using the line and column saved on
            ' entry.
            EroStr &= "语法错误,无法找到 <" & LoopNS & "> 的循环结束符! (行:" & I & "," & _
                    " 列:" & SInt & ")" & Chr(13) & Chr(10)
            IsOK = False
        End If

        GetPType = ReturnType
        ' OLD counts every character consumed, including those of nested calls, so the caller
        ' skips the whole block at once.
        Return OLD
    End Function

    '==============================================================
    '* 函数名：AnalyzeType
    '* 功 能：分析类型(如果没有属性,就一定会产生错误)
    '* 参 数：
    '*     Str       - 源语法代码
    '*     LineInt   - 当前代码的所在行
    '*     SlineInt  - 当前代码的所在列
    '*     EroStr    - 错误返回代码(Ref)
    '*     IsOK      - 是否可以保存(Ref)
    '*     CodeP     - 需要返回的关键信息(Ref)
    '* 返回值：返回(PredicableType)
    '* 示  例：
    '==============================================================
    Public Function AnalyzeType(ByVal Str As String, ByRef LineInt As Integer, _
    ByRef SlineInt As Integer, ByRef EroStr As String, ByRef IsOK As Boolean, _
    ByRef CodeP As CodePredicable) As PredicableType


        '=============================================
        '临时或分析用到变量
        Dim Wstr, Jstr As String
        ' IPI is the scan index and BPI the content length; IPO holds the index of the pending
        ' "=", or -1 when none is waiting for its value.
        Dim BPI, IPI, IPO As Integer
        ' Pic and Loop1 collect the picture-count and loop-count attribute values; -1 means not
        ' yet given.
        Dim Pic, Loop1 As Integer
        Dim NoEro As Boolean '是否没有错误
        ' TPI counts the characters of the token being built in TypeN; ILineInt keeps the starting
        ' line for the missing-attribute message.
        Dim TPI As Integer: Dim ILineInt As Integer
        ILineInt = LineInt

        Pic = -1
        Loop1 = -1 : NoEro = True
        TPI = 0

        Dim II, SL, LSL As Integer
        ' CodeType -1 means no name token has been read; content made only of whitespace returns
        ' it unchanged, and callers then treat the tag as ordinary.
        Dim ReturnType As New PredicableType: Dim TypeN As String '前面的循环符字符
        ReturnType.CodeType = -1
        ' SL is the parser state: 0 reads the tag name, 1 an attribute name, 3 an attribute value,
        ' 4 rejects any further token and 5 ignores the rest after an error. LSL marks the index
        ' of the latest separator.
        SL = 0 : LSL = -1


        '=============================================
        IPI = 0
        IPO = -1
        BPI = Str.Length

        ' Walks the content once: spaces, tabs and "=" separate tokens, and every other character
        ' apart from CR LF belongs to the current token.
        While BPI > IPI
            Wstr = Str.Substring(IPI, 1)
            II = 1
            SlineInt += 1
            Select Case Wstr
                Case " "
                    LSL = IPI
                ' "=" always ends the current token. When a token is open and another "=" is
                ' already pending, II = 0 makes the loop read this "=" again on the next pass,
                ' after the open token has been finished with TPI back at 0, so it is then
                ' recorded as the new pending "=".
                Case "="
                    LSL = IPI
                    If IPO = -1 Or ReturnType.CodeType = 0 Or TPI = 0 Then
                        IPO = IPI
                    Else
                        II = 0
                        SlineInt -= 1
                    End If
                Case Chr(9)
                    LSL = IPI
                Case Chr(10)
                Case Chr(13)
                    Wstr = Str.Substring(IPI, 2)
                    If Wstr = Chr(13) & Chr(10) Then
                        II = 2
                        LineInt += 1
                        SlineInt = 0
                    End If
                Case Else
                    TPI += 1
                    TypeN &= Wstr
            End Select

            ' A token is finished at a separator or at the last character, provided it is
            ' non-empty and the tag has not been classed as type 0, whose content is not checked
            ' further.
            If (LSL = IPI Or BPI = IPI + 1) And TPI <> 0 And ReturnType.CodeType <> 0 Then
                Select Case SL
                    Case 0
                        TypeN = Trim(TypeN)
                        ReturnType.NameS = TypeN
                        ' When an "=" came before the name ended, as in "a=b", the tag counts as
                        ' attribute-like text and is classed as 0.
                        If IPO >= 0 Then
                            '如果是判断属性
                            ReturnType.CodeType = 0
                        Else
                            ' Every recognised name except the picture loop takes no attributes,
                            ' so SL 4 turns any extra token into an invalid-attribute error.
                            SL = 4
                            Select Case TypeN
                                Case "图片循环"
                                    ReturnType.CodeType = 1
                                    ' A picture loop continues in state 1 to read its two count
                                    ' attributes.
                                    SL = 1
                                Case "分页列表"
                                    ReturnType.CodeType = 2
                                    CodeP.IsCentPage = True
                                Case "/图片循环"
                                    ReturnType.CodeType = 6
                                Case "/分页列表"
                                    ReturnType.CodeType = 7
                                    '循环方式
                                Case "总页数", "当前页数", _
                                    "上一页", "下一页"
                                    ReturnType.CodeType = 3
                                    '循环里面的
                                Case "页面路径", "页码"
                                    ReturnType.CodeType = 5
                                ' Numbered picture fields carry a two-digit suffix, so the name
                                ' minus its last two characters is looked up: "图片宽度07" has 6
                                ' characters and its first 4 match a field name, giving type 4.
                                ' Names of 3 characters or fewer, and unknown names, are type 0
                                ' and pass through untouched.
                                Case Else
                                    If TPI > 3 Then
                                        Wstr = TypeN.Substring(0, TPI - 2)
                                        Select Case Wstr
                                            Case "图片路径", "图片文件名", "图片文件夹", _
                                            "图片扩展名", "图片类型", "图片高度", "图片宽度"
                                                ReturnType.CodeType = 4
                                            Case Else
                                                ReturnType.CodeType = 0
                                        End Select
                                    Else
                                        ReturnType.CodeType = 0
                                        '标记，对于<图片循环>需要剩余的属性
                                    End If
                            End Select
                        End If
                    Case 1 '判断属性
                        ' An "=" pending from before this name started means the attribute was
                        ' written like "=name", which is a syntax error.
                        If IPO < IPI And IPO >= 0 Then
                            EroStr &= "属性表示语法错误!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                            IsOK = False
                            SL = 5
                            NoEro = False
                        Else
                            ' Only the picture-count and loop-count attributes are allowed; either
                            ' one moves to state 3 to read its value, whether the "=" is attached
                            ' to the name or follows a space.
                            Jstr = Trim(TypeN)
                            Select Case Jstr
                                Case "图片数量", "循环数量"
                                    SL = 3
                                Case Else
                                    EroStr &= "无效属性!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                    IsOK = False
                                    SL = 5
                                    NoEro = False
                            End Select
                        End If
                    Case 2 '判断其后是否允许值
                        If TypeN = "=" Then
                            SL = 3
                        Else
                            EroStr &= "属性<" & Jstr & ">缺少""=""!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                            IsOK = False
                            SL = 5
                            NoEro = False
                        End If
                    ' The value must follow a pending "="; IPO is then cleared so the next
                    ' attribute needs its own.
                    Case 3 '提取值
                        If IPO >= 0 And IPO < IPI Then
                            IPO = -1
                            ' The value must be numeric, whole (Fix leaves it unchanged) and not
                            ' negative: "3" passes, "2.5" fails as not whole and "-1" as negative.
                            If IsNumeric(TypeN) Then
                                If Fix(TypeN) = TypeN Then
                                    If TypeN >= 0 Then
                                        SL = 1
                                        Select Case Jstr
                                            Case "图片数量"
                                                '记录图片
                                                If Pic = -1 Then
                                                    If TypeN > 0 Then
                                                        Pic = CInt(TypeN)
                                                    Else
                                                        EroStr &= "属性<图片数量>的值必须大于0!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                                        IsOK = False
                                                        SL = 5
                                                        NoEro = False
                                                    End If
                                                Else
                                                    ' A repeated attribute is reported but leaves SL at
                                                    ' 1, so parsing continues with the next attribute.
                                                    EroStr &= "同个属性值出现多次!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                                    IsOK = False
                                                    NoEro = False
                                                End If
                                            Case "循环数量"
                                                '记录循环数
                                                If Loop1 = -1 Then
                                                    Loop1 = CInt(TypeN)
                                                Else
                                                    EroStr &= "同个属性值出现多次!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                                    IsOK = False
                                                    NoEro = False
                                                End If
                                        End Select
                                    Else
                                        EroStr &= "属性值不可以小于0!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                        IsOK = False
                                        SL = 5
                                        NoEro = False
                                    End If
                                Else
                                    EroStr &= "属性值必须为整数值!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                    IsOK = False
                                    SL = 5
                                    NoEro = False
                                End If
                            Else
                                EroStr &= "属性值必须为数值!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                                IsOK = False
                                SL = 5
                                NoEro = False
                            End If
                        Else
                            EroStr &= "属性<" & Jstr & ">缺少""=""!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                            IsOK = False
                            SL = 5
                            NoEro = False
                        End If
                    ' State 4: any token after a name that takes no attributes is an error.
                    Case 4 '判断是否有属性
                        EroStr &= "无效属性!(行:" & LineInt & ", 列:" & (SlineInt - TPI - 2) & ")" & Chr(13) & Chr(10)
                        IsOK = False
                        SL = 5
                        NoEro = False
                    Case 5
                        ' 不用做任何事情
                End Select
                ' Each finished token resets the builder so the next one starts empty.
                TPI = 0
                TypeN = ""
            End If

            IPI += II
        End While

        '######################################################
        If ReturnType.CodeType = 1 And NoEro Then
            ' A picture loop needs a picture count above 0, an explicit loop count (0 allowed) and
            ' error-free parsing. Picture count 4 and loop count 3 are stored as PictureInt 4 and
            ' PictureCI 3, which SaveWebFile multiplies into 12 images per page.
            If Pic > 0 And Loop1 >= 0 Then
                '##############################################################
                If CodeP.IsPicture Then
                    ' All picture loops in one template must repeat the pair stored by the first
                    ' one.
                    If Not (CodeP.PictureCI = Loop1 And CodeP.PictureInt = Pic) Then
                        EroStr &= "在多个<图片循环>中,属性<图片数量>和<循环数量>的值必须保持相同!" & Chr(13) & Chr(10)
                        IsOK = False
                    End If
                Else
                    CodeP.IsPicture = True
                    CodeP.PictureCI = Loop1
                    CodeP.PictureInt = Pic
                End If
                '############################################################
            Else
                EroStr &= "<图片循环> 缺少属性!(行:" & ILineInt & ")" & Chr(13) & Chr(10)
                IsOK = False
            End If
        End If

        Return ReturnType
    End Function

    '==============================================================
    '* 函数名：SaveWebFile
    '* 功 能：另存为网页
    '* 参 数：
    '*     HFile     - 图片列表的文件参数
    '*     HFileC    - 图片列表的文件个数
    '*     gWebFile  - 图片列表的文件参数
    '*     gWebFileC - 图片列表的文件页数
    '*     GetCodeP  - 返回获取到的关键信息
    '*     ProgDel   - 进度条代表
    '* 返回值：
    '* 示  例：
    '==============================================================
    Public Function SaveWebFile(ByVal HFile As HandleFileL(), ByVal HFileC As Integer, _
    ByVal gWebFile As String(), ByVal gWebFileC As Integer, _
    ByVal GetCodeP As CodePredicable, ByVal ProgDel As Progress) As Boolean

        '语法分析代码
        Dim EroS As String, HeroS As String

        Dim II As Integer, IStr As String
        Dim OKInt As Integer    '实际进度

        '分析语法
        Dim WebStr As String '模版语法代码
        Dim IsOK As Boolean

        ' The template is read again here rather than passed in, so it has to be the same file
        ' AnalysisSaveWeb checked when producing GetCodeP and gWebFile.
        Dim SR As StreamReader = New StreamReader(MyDir & WebTemplateFN, System.Text.Encoding.Default)
        Dim SW As StreamWriter
        WebStr = SR.ReadToEnd
        SR.Close()

        ' YCS is the index in HFile of the last image written, -1 before the first, and it runs on
        ' across pages.
        Dim YCS As Integer = -1 '图片处理
        Dim LoopC As Integer
        Dim ImageTypeS As String
        Dim ILoopC, IHFileC As Integer
        ' TPageC counts full pages and YyPic the images left for a final partial page.
        Dim TPageC As Integer = 0 '总页数分配
        Dim YyPic As Integer = 0

        IsOK = True

        '记录总进度
        OKInt = 2
        ' 2 % once the template has been read.
        ProgDel.Invoke(1, OKInt)

        '是否有分页
        If GetCodeP.PictureCI > 0 Then
            ' Images per page are loop count × picture count: 3 × 4 = 12, so 30 files make 2 full
            ' pages and 6 left over, matching the 3 page names AnalysisSaveWeb prepared.
            ILoopC = (GetCodeP.PictureCI * GetCodeP.PictureInt)
            TPageC = HFileC \ ILoopC
            YyPic = HFileC Mod ILoopC

            ' IamCoun 0 asks SaveWebText for a full page: each picture loop repeated PictureCI
            ' times with placeholders numbered 01 to 12 in that example, and the paging list
            ' repeated once per page. The result HeroS serves every full page.
            IsOK = SaveWebText(WebStr, EroS, GetCodeP, HeroS, 0, gWebFile, gWebFileC)

            '记录总进度
            OKInt += 4
            ProgDel.Invoke(1, OKInt)

            If IsOK Then
                '整页
                For LoopC = 1 To TPageC
                    ' Each page starts from a fresh copy of the expanded template, since the
                    ' Replace calls below consume its placeholders.
                    Dim WebStr2 As String = HeroS
                    For II = 1 To ILoopC
                        ' II runs from 1 on every page, so placeholders are numbered per page from
                        ' 01 while YCS keeps counting through the file list.
                        IStr = II.ToString("00")   '记录放在其后的字符

                        YCS += 1
                        Select Case HFile(YCS).FileEName
                            Case ".JPG"
                                ImageTypeS = "JPG图片"
                            Case ".JPEG"
                                ImageTypeS = "JPG图片"
                            Case ".GIF"
                                ImageTypeS = "GIF图片"
                            Case ".BMP"
                                ImageTypeS = "BMP图片"
                        End Select

                        ' Placeholders are matched exactly in the form "<!-- 图片路径01 -->" with
                        ' single spaces, the normalised form SaveWebText01 and SaveWebText02 write
                        ' for every field tag.
                        WebStr2 = WebStr2.Replace("<!-- 图片路径" & IStr & " -->", HFile(YCS).NewPName & HFile(YCS).NewFName)
                        ' The file name without its extension, cut at the last dot; NewFName must
                        ' contain a dot.
                        WebStr2 = WebStr2.Replace("<!-- 图片文件名" & IStr & " -->", HFile(YCS).NewFName.Substring(0, HFile(YCS).NewFName.LastIndexOf(".")))
                        WebStr2 = WebStr2.Replace("<!-- 图片文件夹" & IStr & " -->", HFile(YCS).NewPName)
                        WebStr2 = WebStr2.Replace("<!-- 图片扩展名" & IStr & " -->", HFile(YCS).FileEName)
                        WebStr2 = WebStr2.Replace("<!-- 图片类型" & IStr & " -->", ImageTypeS)
                        WebStr2 = WebStr2.Replace("<!-- 图片高度" & IStr & " -->", HFile(YCS).ImageH)
                        WebStr2 = WebStr2.Replace("<!-- 图片宽度" & IStr & " -->", HFile(YCS).ImageW)

                        ' Page output spreads 90 points across all files: with 30 files the image
                        ' at index 14 reports OKInt + (90 / 30) × 14 = OKInt + 42.
                        IHFileC = (90 / HFileC) * YCS
                        ProgDel.Invoke(1, OKInt + IHFileC)
                    Next

                    ' Page n is written to gWebFile(n - 1), so the previous page is gWebFile(LoopC
                    ' - 2) and the next gWebFile(LoopC); the first page's previous link and the
                    ' last page's next link become "#".
                    WebStr2 = WebStr2.Replace("<!-- 总页数 -->", gWebFileC)
                    WebStr2 = WebStr2.Replace("<!-- 当前页数 -->", LoopC)
                    If LoopC = 1 Then
                        WebStr2 = WebStr2.Replace("<!-- 上一页 -->", "#")
                    Else
                        WebStr2 = WebStr2.Replace("<!-- 上一页 -->", gWebFile(LoopC - 2))
                    End If
                    If LoopC = gWebFileC Then
                        WebStr2 = WebStr2.Replace("<!-- 下一页 -->", "#")
                    Else
                        WebStr2 = WebStr2.Replace("<!-- 下一页 -->", gWebFile(LoopC))
                    End If

                    Dim FAttr As FileAttributes

                    Try
                        ' An existing page file is made deletable and removed before writing, the
                        ' same sequence SaveImage uses.
                        FAttr = File.GetAttributes(gWebFile(LoopC - 1))
                        If (FileAttributes.Directory And FAttr) = 0 Then
                            File.SetAttributes(gWebFile(LoopC - 1), FileAttributes.Archive)
                        End If
                        Kill(gWebFile(LoopC - 1))
                    Catch err As FileNotFoundException
                    End Try

                    ' Written with the system default encoding, the same one used to read the
                    ' template.
                    SW = New StreamWriter(gWebFile(LoopC - 1), False, System.Text.Encoding.Default)
                    SW.Write(WebStr2)

                    SW.Close()
                    SW = Nothing
                Next
            End If
        Else
            ' With a loop count of 0 there are no full pages and every image goes onto one partial
            ' page.
            YyPic = HFileC
        End If

        ' The last page is built from the template again with IamCoun set to the leftover count,
        ' so SaveWebText02 repeats the picture loop only as far as needed and blanks the slots
        ' past the last image.
        If YyPic > 0 And IsOK Then
            '不满一页
            IsOK = SaveWebText(WebStr, EroS, GetCodeP, HeroS, YyPic, gWebFile, gWebFileC)
            OKInt += 4
            ProgDel.Invoke(1, OKInt)
            If IsOK Then
                Dim WebStr2 As String = HeroS
                ' The remaining count is HFileC - YCS - 1: after 2 pages of 12 from 30 files YCS
                ' is 23, leaving 6.
                For II = 1 To (HFileC - YCS - 1)
                    IStr = II.ToString("00")   '记录放在其后的字符

                    YCS += 1
                    Select Case HFile(YCS).FileEName
                        Case ".JPG"
                            ImageTypeS = "JPG图片"
                        Case ".JPEG"
                            ImageTypeS = "JPG图片"
                        Case ".GIF"
                            ImageTypeS = "GIF图片"
                        Case ".BMP"
                            ImageTypeS = "BMP图片"
                    End Select

                    WebStr2 = WebStr2.Replace("<!-- 图片路径" & IStr & " -->", HFile(YCS).NewPName & HFile(YCS).NewFName)
                    WebStr2 = WebStr2.Replace("<!-- 图片文件名" & IStr & " -->", HFile(YCS).NewFName.Substring(0, HFile(YCS).NewFName.LastIndexOf(".")))
                    WebStr2 = WebStr2.Replace("<!-- 图片文件夹" & IStr & " -->", HFile(YCS).NewPName)
                    WebStr2 = WebStr2.Replace("<!-- 图片扩展名" & IStr & " -->", HFile(YCS).FileEName)
                    WebStr2 = WebStr2.Replace("<!-- 图片类型" & IStr & " -->", ImageTypeS)
                    WebStr2 = WebStr2.Replace("<!-- 图片高度" & IStr & " -->", HFile(YCS).ImageH)
                    WebStr2 = WebStr2.Replace("<!-- 图片宽度" & IStr & " -->", HFile(YCS).ImageW)

                    IHFileC = (90 / HFileC) * YCS
                    ProgDel.Invoke(1, OKInt + IHFileC)
                Next

                WebStr2 = WebStr2.Replace("<!-- 总页数 -->", gWebFileC)
                ' The partial page is always the last one, so the current page is gWebFileC and
                ' its next link is "#".
                WebStr2 = WebStr2.Replace("<!-- 当前页数 -->", gWebFileC)
                If gWebFileC = 1 Then
                    WebStr2 = WebStr2.Replace("<!-- 上一页 -->", "#")
                Else
                    WebStr2 = WebStr2.Replace("<!-- 上一页 -->", gWebFile(gWebFileC - 2))
                End If
                WebStr2 = WebStr2.Replace("<!-- 下一页 -->", "#")

                Dim FAttr As FileAttributes

                Try
                    FAttr = File.GetAttributes(gWebFile(gWebFileC - 1))
                    If (FileAttributes.Directory And FAttr) = 0 Then
                        File.SetAttributes(gWebFile(gWebFileC - 1), FileAttributes.Archive)
                    End If
                    Kill(gWebFile(gWebFileC - 1))
                Catch err As FileNotFoundException
                End Try

                SW = New StreamWriter(gWebFile(gWebFileC - 1), False, System.Text.Encoding.Default)
                SW.Write(WebStr2)

                SW.Close()
                SW = Nothing
            End If

            OKInt += IHFileC
        End If

        ' Progress is set to 100 at the end whatever happened.
        OKInt = 100
        ProgDel.Invoke(1, OKInt)

        ' Template errors found during expansion are shown here; the caller only receives False.
        If IsOK = False Then
            MessageBox.Show("网页模版代码出现以下错误(无法保存网页):" & Chr(13) & Chr(10) & EroS, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.DoEvents()
        End If
        Return IsOK
    End Function

    '==============================================================
    '* 函数名：AnalysisSaveWeb
    '* 功 能：分析是否方便另存网页
    '* 参 数：
    '*     FileCoun    - 传入文件的总数
    '*     gWebFile    - 图片列表的文件参数(Ref)
    '*     gWebFileC   - 图片列表的文件页数(Ref)
    '*     GetCodeP    - 返回获取到的关键信息(Ref)
    '* 返回值：返回一个布尔值
    '*         true  - 另存网页惊喜选择保存
    '*         false - 不进行保存
    '* 示  例：
    '==============================================================
    Public Function AnalysisSaveWeb(ByVal FileCoun As Integer, _
    ByRef gWebFile As String(), ByRef gWebFileC As Integer, _
    ByRef GetCodeP As CodePredicable) As Boolean
        Dim ESCC As SaveFileDialog = New SaveFileDialog()
        Dim WebDir, EroStr As String

        Try
            '###############################################
            '选择文件名和路径
            ESCC.Filter = "HTML 文档(*.htm;*.html)|*.htm;*.html"
            ESCC.FileName = "网页缩略文件名称.htm"
            ESCC.Title = "请选择保存网页缩略的文件..."
            ' Cancelling the dialog returns False without reading the template.
            If ESCC.ShowDialog() = DialogResult.OK Then
                '###############################################
                Application.DoEvents()
                WebDir = ESCC.FileName

                '模版语法代码
                '###############################################
                Dim SR As StreamReader = New StreamReader(MyDir & WebTemplateFN, System.Text.Encoding.Default)
                Dim WebStr As String = SR.ReadToEnd
                SR.Close()

                '分析是否含有图片的循环处理 WebStr
                '###############################################
                If AnalysisWebText(WebStr, EroStr, GetCodeP) Then

                    '独立处理
                    ReDim gWebFile(0)
                    ' The chosen file is always page 1; with a single page it is the only entry.
                    gWebFile(0) = WebDir
                    gWebFileC = 1

                    '分页处理
                    If (GetCodeP.PictureCI > 0) Then
                        ' The page count is the file count divided by images per page, rounded up:
                        ' 30 files at 12 per page give 2 with a remainder of 6, so 3 pages.
                        gWebFileC = FileCoun \ (GetCodeP.PictureCI * GetCodeP.PictureInt)   '页数
                        If (FileCoun Mod (GetCodeP.PictureCI * GetCodeP.PictureInt)) <> 0 Then
                            gWebFileC += 1
                        End If

                        If gWebFileC > 1 Then
                            Dim FHPP, FHPP2 As String
                            Dim IC As Integer
                            ' Extra pages take the chosen name with a three-digit page number
                            ' inserted before the last dot: "gallery.htm" gives "gallery002.htm"
                            ' and "gallery003.htm".
                            FHPP = WebDir.Substring(0, WebDir.LastIndexOf("."))
                            FHPP2 = WebDir.Substring(WebDir.LastIndexOf("."))
                            IC = 0
                            ' ReDim Preserve grows the array to one entry per page while keeping
                            ' page 1's name.
                            ReDim Preserve gWebFile(gWebFileC - 1)
                            For IC = 2 To gWebFileC
                                gWebFile(IC - 1) = FHPP & IC.ToString("000") & FHPP2
                            Next
                        End If
                    End If

                    Return True
                Else
                    MessageBox.Show("网页模版代码出现以下错误:" & Chr(13) & Chr(10) & EroStr, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Application.DoEvents()
                    Return False
                End If
                '###############################################
            End If
            ' Reached only when the dialog was cancelled.
            Return False
        Catch exc As Exception
            ' Any exception, such as a missing template file, is shown and treated as declining to
            ' save.
            MessageBox.Show(exc.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '==============================================================
    '* 函数名：SaveWebText
    '* 功 能：
    '* 参 数：
    '*     WebStr      - 语法代码
    '*     gEroStr     - 返回的结果
    '*     GetCodeP    - 返回获取到的关键信息
    '*     GetWebStr   - 返回的替换好的网页
    '*     IamCoun     - 本页的消化数量
    '*     gWebFile    - 图片列表的文件参数
    '*     gWebFileC   - 图片列表的文件页数
    '* 返回值：返回一个布尔值
    '*         true  - 符合标准，替换结果正确
    '*         false - 不符合标准，语法结构错误
    '* 示  例：
    '==============================================================
    Public Function SaveWebText(ByVal WebStr As String, _
    ByRef gEroStr As String, ByVal GetCodeP As CodePredicable, _
    ByRef GetWebStr As String, ByVal IamCoun As Integer, _
    ByVal gWebFile As String(), ByVal gWebFileC As Integer) As Boolean
        Dim IsOK As Boolean = True '是否可以保存的标记
        Dim EroStr As String, Wstr As String, Sstr As String
        Dim CodeP As CodePredicable '返回的关键信息

        '分析用到的变量
        '==============================================================
        Dim I As Integer
        Dim LineInt As Integer = 1
        Dim OZL As Integer = 0, SlineInt As Integer = 0
        Dim ReturnType As PredicableType
        ' The page is built by appending each scanned character or, for a tag, the text the helper
        ' returns in its place.
        GetWebStr = ""


        ' A fresh CodeP is filled by AnalyzeType during this scan, and SaveWebText01 and
        ' SaveWebText02 take their picture counts from it rather than from GetCodeP.
        CodeP.IsCentPage = False
        CodeP.IsPicture = False
        CodeP.PictureCI = -1
        CodeP.PictureInt = -1

        ' IamCoun 0 expands loops for a full page; a positive count expands them for a partial
        ' page holding just that many images.
        If IamCoun = 0 Then
            '----返回全部
            While (WebStr.Length > OZL)
                Wstr = WebStr.Substring(OZL, 1)
                I = 1
                SlineInt += 1

                Select Case Wstr
                    Case "<"
                        Sstr = WebStr.Substring(OZL, 4)
                        If Sstr = "<!--" Then
                            SlineInt -= 1
                            I = SaveWebText01(WebStr, OZL, LineInt, SlineInt, EroStr, IsOK, ReturnType, CodeP, Wstr, _
                            gWebFile, gWebFileC)

                            ' Closing tags without an opener make the page fail; field tags
                            ' outside their loops are not reported here.
                            Select Case ReturnType.CodeType
                                Case 6
                                    EroStr &= "语法错误,没有 <图片循环> 的开头!" & Chr(13) & Chr(10)
                                    IsOK = False
                                Case 7
                                    EroStr &= "语法错误,没有 <分页循环> 的开头!" & Chr(13) & Chr(10)
                                    IsOK = False
                            End Select
                        End If
                    Case Chr(13)
                        Sstr = WebStr.Substring(OZL, 2)
                        If Sstr = Chr(13) & Chr(10) Then
                            I = 2
                            LineInt += 1
                            SlineInt = 0
                            ' Both characters of CR LF are appended, since both were consumed.
                            Wstr = Sstr
                        End If
                End Select
                OZL += I

                GetWebStr &= Wstr
            End While
        Else
            '----返回又有数量限制的网页
            While (WebStr.Length > OZL)
                Wstr = WebStr.Substring(OZL, 1)
                I = 1
                SlineInt += 1

                Select Case Wstr
                    Case "<"
                        Sstr = WebStr.Substring(OZL, 4)
                        If Sstr = "<!--" Then
                            SlineInt -= 1
                            I = SaveWebText02(WebStr, OZL, LineInt, SlineInt, EroStr, IsOK, ReturnType, CodeP, Wstr, _
                            gWebFile, gWebFileC, IamCoun)

                            Select Case ReturnType.CodeType
                                Case 6
                                    EroStr &= "语法错误,没有 <图片循环> 的开头!" & Chr(13) & Chr(10)
                                    IsOK = False
                                Case 7
                                    EroStr &= "语法错误,没有 <分页循环> 的开头!" & Chr(13) & Chr(10)
                                    IsOK = False
                            End Select
                        End If
                    Case Chr(13)
                        Sstr = WebStr.Substring(OZL, 2)
                        If Sstr = Chr(13) & Chr(10) Then
                            I = 2
                            LineInt += 1
                            SlineInt = 0
                            Wstr = Sstr
                        End If
                End Select
                OZL += I

                GetWebStr &= Wstr
            End While
        End If


        ' Same picture-loop requirement as AnalysisWebText.
        If CodeP.IsPicture = False Then
            EroStr += "代码中没有找<图片循环>!" & Chr(13) & Chr(10)
            IsOK = False
        End If

        gEroStr = EroStr
        Return IsOK
    End Function

    '==============================================================
    '* 函数名：SaveWebText01
    '* 功 能：过程预算图片和分页的循环代码
    '* 参 数：
    '*     WebStr    - 源语法代码
    '*     StartL    - 当前光标的位置
    '*     LineInt   - 记录进行到最大的行数(Ref)
    '*     SlineInt  - 记录每行进的列数(Ref)
    '*     EroStr    - 错误返回代码(Ref)
    '*     IsOK      - 是否可以保存(Ref)
    '*     GetPType  - 返回类型条件性定义
    '*     CodeP     - 需要返回的关键信息(Ref)
    '*     GetWebStr - 返回的替换好的网页
    '*     gWebFile  - 图片列表的文件参数
    '*     gWebFileC - 图片列表的文件页数
    '* 返回值：返回处理了的长度
    '* 示  例：
    '==============================================================
    Public Function SaveWebText01(ByVal WebStr As String, ByVal StartL As Integer, _
    ByRef LineInt As Integer, ByRef SlineInt As Integer, ByRef EroStr As String, _
    ByRef IsOK As Boolean, ByRef GetPType As PredicableType, ByRef CodeP As CodePredicable, _
    ByRef GetWebStr As String, ByVal gWebFile As String(), ByVal gWebFileC As Integer) As Integer
        Dim Wstr As String '临时字符串
        Dim Sstr As String '临时字符串

        '=============================================
        '临时或分析用到变量
        Dim I, ELD, OLD As Integer
        Dim Sc As Boolean '已经成功找到开头的循环符
        Dim ReturnType As PredicableType
        Dim ReturnT As PredicableType
        Dim Tmodel As String: Dim IsOverBun As Boolean: Dim SInt As Integer

        I = LineInt
        ELD = LineInt
        SInt = SlineInt

        StartL += 4
        OLD += 4

        SlineInt += 4
        ' Header handling matches AnalysisWebText2; the difference is that the text each tag
        ' stands for is built into GetWebStr.
        ELD = WebStr.IndexOf("-->", StartL)

        If ELD = -1 Then
            EroStr += "找不到结束符 ""-->"" ! (行:" & LineInt & ")" & Chr(13) & Chr(10)
            ELD = WebStr.Length - (StartL)
            IsOK = False
            IsOverBun = False
        Else
            ELD -= StartL
            Tmodel = WebStr.Substring(StartL, ELD)
            ReturnType = AnalyzeType(Tmodel, LineInt, SlineInt, EroStr, IsOK, CodeP)
            ELD += 3

            SlineInt += 3
            ' A loop's opening tag produces no output of its own; the loop body is collected in
            ' CodeS and expanded once the closing tag is found.
            If ReturnType.CodeType = 1 Or ReturnType.CodeType = 2 Then
                IsOverBun = True
                GetWebStr = ""
            Else
                IsOverBun = False
                ' Field tags are rewritten in normalised form: content with CR LF removed and
                ' trimmed, between "<!-- " and " -->". "<!--图片路径01  -->" becomes "<!-- 图片路径01
                ' -->", which is what the exact Replace calls here and in SaveWebFile look for.
                If ReturnType.CodeType = 3 Or ReturnType.CodeType = 4 _
                Or ReturnType.CodeType = 5 Then
                    GetWebStr = WebStr.Substring(StartL, ELD - 3)
                    GetWebStr = Trim(GetWebStr.Replace(Chr(13) & Chr(10), ""))
                    GetWebStr = "<!-- " & GetWebStr & " -->"
                Else
                    ' Any other tag, including closing tags and plain comments, is copied
                    ' verbatim: StartL - 4 backs up to "<!--" and ELD + 4 spans to the end of
                    ' "-->".
                    GetWebStr = WebStr.Substring(StartL - 4, ELD + 4)
                End If
            End If
        End If

        StartL += ELD
        OLD += ELD

        Sc = Not IsOverBun

        '######################################################
        Dim LoopNS As String = ReturnType.NameS '循环符的名字
        Dim CodeS As String = "" '立即返回值

        ' Collects the loop body: each character or nested tag's output is appended to CodeS until
        ' the matching close or the end of the text.
        While IsOverBun

            Wstr = WebStr.Substring(StartL, 1)
            ELD = 1
            SlineInt += 1

            Select Case Wstr
                Case "<"
                    Sstr = WebStr.Substring(StartL, 4)
                    If Sstr = "<!--" Then
                        SlineInt -= 1
                        ' Nested tags are expanded first, so CodeS already holds normalised field
                        ' tags and fully expanded inner loops.
                        ELD = SaveWebText01(WebStr, StartL, LineInt, _
                        SlineInt, EroStr, IsOK, ReturnT, CodeP, Wstr, _
                        gWebFile, gWebFileC)
                        Select Case ReturnT.CodeType
                            Case 6
                                IsOverBun = False
                                If ReturnType.CodeType = 1 Then
                                    '和开头的循环符相反
                                    Sc = True
                                    ' The closing tag's own text is dropped so it does not end up
                                    ' in the repeated body.
                                    Wstr = ""
                                Else
                                    '找不到关闭的循环符
                                    ReturnType = ReturnT
                                End If
                            Case 7
                                IsOverBun = False
                                If ReturnType.CodeType = 2 Then
                                    '和开头的循环符相反
                                    Sc = True
                                    Wstr = ""
                                Else
                                    '找不到关闭的循环符
                                    ReturnType = ReturnT
                                End If
                        End Select
                    End If
                Case Chr(13)
                    Sstr = WebStr.Substring(StartL, 2)
                    If Sstr = Chr(13) & Chr(10) Then
                        ELD = 2
                        LineInt += 1
                        SlineInt = 0
                        Wstr = Sstr
                    End If
            End Select

            StartL += ELD
            OLD += ELD

            If IsOverBun Then
                IsOverBun = StartL < WebStr.Length
            End If
            CodeS &= Wstr
        End While

        '判断是否找到相同的循环符
        If Sc Then
            ' An empty body, or any error so far, leaves GetWebStr empty, so the loop produces no
            ' output.
            If CodeS <> "" And IsOK Then
                Select Case ReturnType.CodeType
                    Case 1
                        '-------------------------------
                        GetWebStr = CodeS
                        For I = 1 To CodeP.PictureCI - 1
                            Wstr = CodeS
                            Dim YI As Integer = (I * CodeP.PictureInt)
                            Dim YY As Integer
                            ' Renaming in ascending order is sound because every new number
                            ' exceeds PictureInt, so a field already renamed is never matched by a
                            ' later YY.
                            For YY = 1 To CodeP.PictureInt
                                Dim IStr As String = YY.ToString("00")
                                Dim IStr2 As String = (YI + YY).ToString("00")
                                Wstr = Wstr.Replace("<!-- 图片路径" & IStr & " -->", "<!-- 图片路径" & IStr2 & " -->")
                                Wstr = Wstr.Replace("<!-- 图片文件名" & IStr & " -->", "<!-- 图片文件名" & IStr2 & " -->")
                                Wstr = Wstr.Replace("<!-- 图片文件夹" & IStr & " -->", "<!-- 图片文件夹" & IStr2 & " -->")
                                Wstr = Wstr.Replace("<!-- 图片扩展名" & IStr & " -->", "<!-- 图片扩展名" & IStr2 & " -->")
                                Wstr = Wstr.Replace("<!-- 图片类型" & IStr & " -->", "<!-- 图片类型" & IStr2 & " -->")
                                Wstr = Wstr.Replace("<!-- 图片高度" & IStr & " -->", "<!-- 图片高度" & IStr2 & " -->")
                                Wstr = Wstr.Replace("<!-- 图片宽度" & IStr & " -->", "<!-- 图片宽度" & IStr2 & " -->")
                            Next
                            GetWebStr &= Wstr

                        Next
                    Case 2
                        '-------------------------------
                        Dim YI As Integer
                        ' The paging list body is repeated once per page, with that page's file
                        ' name and its 1-based number.
                        For YI = 1 To gWebFileC
                            Wstr = CodeS
                            Wstr = Wstr.Replace("<!-- 页面路径 -->", gWebFile(YI - 1))
                            Wstr = Wstr.Replace("<!-- 页码 -->", YI)
                            GetWebStr &= Wstr
                        Next
                End Select
            End If
        Else
            EroStr &= "语法错误,无法找到 <" & LoopNS & "> 的循环结束符! (行:" & _
            I & "," & " 列:" & SInt & ")" & Chr(13) & Chr(10)
            IsOK = False
        End If

        GetPType = ReturnType
        Return OLD
    End Function

    '==============================================================
    '* 函数名：SaveWebText02
    '* 功 能：过程预算图片和分页的循环代码
    '* 参 数：
    '*     WebStr    - 源语法代码
    '*     StartL    - 当前光标的位置
    '*     LineInt   - 记录进行到最大的行数(Ref)
    '*     SlineInt  - 记录每行进的列数(Ref)
    '*     EroStr    - 错误返回代码(Ref)
    '*     IsOK      - 是否可以保存(Ref)
    '*     GetPType  - 返回类型条件性定义
    '*     CodeP     - 需要返回的关键信息(Ref)
    '*     GetWebStr - 返回的替换好的网页
    '*     gWebFile  - 图片列表的文件参数
    '*     gWebFileC - 图片列表的文件页数
    '*     IamCoun   - 本页的消化数量
    '* 返回值：返回处理了的长度
    '* 示  例：
    '==============================================================
    Public Function SaveWebText02(ByVal WebStr As String, ByVal StartL As Integer, _
    ByRef LineInt As Integer, ByRef SlineInt As Integer, ByRef EroStr As String, _
    ByRef IsOK As Boolean, ByRef GetPType As PredicableType, ByRef CodeP As CodePredicable, _
    ByRef GetWebStr As String, ByVal gWebFile As String(), ByVal gWebFileC As Integer, _
    ByVal IamCoun As Integer) As Integer
        Dim Wstr As String '临时字符串
        Dim Sstr As String '临时字符串

        '=============================================
        '临时或分析用到变量
        Dim I, ELD, OLD As Integer
        Dim Sc As Boolean '已经成功找到开头的循环符
        Dim ReturnType As PredicableType
        Dim ReturnT As PredicableType
        Dim Tmodel As String: Dim IsOverBun As Boolean: Dim SInt As Integer

        I = LineInt
        ELD = LineInt
        SInt = SlineInt

        StartL += 4
        OLD += 4

        SlineInt += 4
        ELD = WebStr.IndexOf("-->", StartL)

        If ELD = -1 Then
            EroStr += "找不到结束符 ""-->"" ! (行:" & LineInt & ")" & Chr(13) & Chr(10)
            ELD = WebStr.Length - (StartL)
            IsOK = False
            IsOverBun = False
        Else
            ELD -= StartL
            Tmodel = WebStr.Substring(StartL, ELD)
            ReturnType = AnalyzeType(Tmodel, LineInt, SlineInt, EroStr, IsOK, CodeP)
            ELD += 3

            SlineInt += 3
            If ReturnType.CodeType = 1 Or ReturnType.CodeType = 2 Then
                IsOverBun = True
                GetWebStr = ""
            Else
                IsOverBun = False
                If ReturnType.CodeType = 3 Or ReturnType.CodeType = 4 Or ReturnType.CodeType = 5 Then
                    GetWebStr = WebStr.Substring(StartL, ELD - 3)
                    GetWebStr = Trim(GetWebStr.Replace(Chr(13) & Chr(10), ""))
                    GetWebStr = "<!-- " & GetWebStr & " -->"
                Else
                    GetWebStr = WebStr.Substring(StartL - 4, ELD + 4)
                End If
            End If
        End If

        StartL += ELD
        OLD += ELD

        Sc = Not IsOverBun

        '######################################################
        Dim LoopNS As String = ReturnType.NameS '循环符的名字
        Dim CodeS As String = "" '立即返回值

        ' Same body collection as SaveWebText01, recursing into this partial-page version so
        ' nested loops are trimmed the same way.
        While IsOverBun

            Wstr = WebStr.Substring(StartL, 1)
            ELD = 1
            SlineInt += 1

            Select Case Wstr
                Case "<"
                    Sstr = WebStr.Substring(StartL, 4)
                    If Sstr = "<!--" Then
                        SlineInt -= 1
                        ELD = SaveWebText02(WebStr, StartL, LineInt, SlineInt, _
                        EroStr, IsOK, ReturnT, CodeP, Wstr, gWebFile, gWebFileC, _
                        IamCoun)
                        Select Case ReturnT.CodeType
                            Case 6
                                IsOverBun = False
                                If ReturnType.CodeType = 1 Then
                                    '和开头的循环符相反
                                    Sc = True
                                    Wstr = ""
                                Else
                                    '找不到关闭的循环符
                                    ReturnType = ReturnT
                                End If
                            Case 7
                                IsOverBun = False
                                If ReturnType.CodeType = 2 Then
                                    '和开头的循环符相反
                                    Sc = True
                                    Wstr = ""
                                Else
                                    '找不到关闭的循环符
                                    ReturnType = ReturnT
                                End If
                        End Select
                    End If
                Case Chr(13)
                    Sstr = WebStr.Substring(StartL, 2)
                    If Sstr = Chr(13) & Chr(10) Then
                        ELD = 2
                        LineInt += 1
                        SlineInt = 0
                        Wstr = Sstr
                    End If
            End Select

            StartL += ELD
            OLD += ELD

            If IsOverBun Then
                IsOverBun = StartL < WebStr.Length
            End If
            CodeS &= Wstr
        End While

        '判断是否找到相同的循环符
        If Sc Then
            If CodeS <> "" And IsOK Then
                Select Case ReturnType.CodeType
                    Case 1
                        '-------------------------------
                        GetWebStr = CodeS
                        ' More images than one body copy holds: copies are added after copy 0
                        ' until IamCoun images are covered, so the number of copies follows
                        ' IamCoun rather than PictureCI.
                        If IamCoun > CodeP.PictureInt Then
                            IsOverBun = True
                            Dim YP As Integer = 0
                            While IsOverBun
                                YP += 1
                                '本页已经全部消化完
                                Wstr = CodeS
                                Dim YI As Integer = (YP * CodeP.PictureInt)
                                Dim YY As Integer

                                ' Copy YP starts at image YI + 1; once YI reaches IamCoun every
                                ' image is placed and no further copy is added. With PictureInt 4
                                ' and IamCoun 8, copy 1 holds 05 to 08 and copy 2 is never built.
                                If YI < IamCoun Then
                                    '依循环次数替换
                                    For YY = 1 To CodeP.PictureInt
                                        Dim IStr As String = YY.ToString("00")

                                        ' Slots up to IamCoun are renumbered; the rest of the last
                                        ' copy is blanked and the loop ends after it. With
                                        ' PictureInt 4 and IamCoun 6, copy 1 renumbers 01 and 02
                                        ' to 05 and 06 and blanks its 03 and 04.
                                        If (YI + YY) <= IamCoun Then
                                            Dim IStr2 As String = (YI + YY).ToString("00")
                                            Wstr = Wstr.Replace("<!-- 图片路径" & IStr & " -->", "<!-- 图片路径" & IStr2 & " -->")
                                            Wstr = Wstr.Replace("<!-- 图片文件名" & IStr & " -->", "<!-- 图片文件名" & IStr2 & " -->")
                                            Wstr = Wstr.Replace("<!-- 图片文件夹" & IStr & " -->", "<!-- 图片文件夹" & IStr2 & " -->")
                                            Wstr = Wstr.Replace("<!-- 图片扩展名" & IStr & " -->", "<!-- 图片扩展名" & IStr2 & " -->")
                                            Wstr = Wstr.Replace("<!-- 图片类型" & IStr & " -->", "<!-- 图片类型" & IStr2 & " -->")
                                            Wstr = Wstr.Replace("<!-- 图片高度" & IStr & " -->", "<!-- 图片高度" & IStr2 & " -->")
                                            Wstr = Wstr.Replace("<!-- 图片宽度" & IStr & " -->", "<!-- 图片宽度" & IStr2 & " -->")
                                        Else
                                            '########################################################

                                            Wstr = Wstr.Replace("<!-- 图片路径" & IStr & " -->", "#")
                                            ' Blank slot values: the path becomes "#", the text
                                            ' fields a single space and the sizes 0, so an empty
                                            ' slot leaves a dead link and zero size rather than a
                                            ' raw placeholder.
                                            Wstr = Wstr.Replace("<!-- 图片文件名" & IStr & " -->", " ")
                                            Wstr = Wstr.Replace("<!-- 图片文件夹" & IStr & " -->", " ")
                                            Wstr = Wstr.Replace("<!-- 图片扩展名" & IStr & " -->", " ")
                                            Wstr = Wstr.Replace("<!-- 图片类型" & IStr & " -->", " ")
                                            Wstr = Wstr.Replace("<!-- 图片高度" & IStr & " -->", "0")
                                            Wstr = Wstr.Replace("<!-- 图片宽度" & IStr & " -->", "0")
                                            IsOverBun = False
                                            '########################################################
                                        End If
                                    Next

                                    GetWebStr &= Wstr
                                Else
                                    '退出循环
                                    IsOverBun = False
                                End If
                            End While
                        Else
                            Dim YY As Integer
                            ' Fewer images than one body copy holds: the single copy keeps slots 1
                            ' to IamCoun and blanks the rest, so IamCoun 2 with PictureInt 4
                            ' blanks 03 and 04.
                            For YY = IamCoun + 1 To CodeP.PictureInt
                                Dim IStr As String = YY.ToString("00")
                                '########################################################
                                GetWebStr = GetWebStr.Replace("<!-- 图片路径" & IStr & " -->", "#")
                                GetWebStr = GetWebStr.Replace("<!-- 图片文件名" & IStr & " -->", " ")
                                GetWebStr = GetWebStr.Replace("<!-- 图片文件夹" & IStr & " -->", " ")
                                GetWebStr = GetWebStr.Replace("<!-- 图片扩展名" & IStr & " -->", " ")
                                GetWebStr = GetWebStr.Replace("<!-- 图片类型" & IStr & " -->", " ")
                                GetWebStr = GetWebStr.Replace("<!-- 图片高度" & IStr & " -->", "0")
                                GetWebStr = GetWebStr.Replace("<!-- 图片宽度" & IStr & " -->", "0")
                                '########################################################
                            Next
                        End If
                    Case 2
                        '-------------------------------
                        Dim YI As Integer
                        ' The paging list is expanded exactly as for a full page.
                        For YI = 1 To gWebFileC
                            Wstr = CodeS
                            Wstr = Wstr.Replace("<!-- 页面路径 -->", gWebFile(YI - 1))
                            Wstr = Wstr.Replace("<!-- 页码 -->", YI)
                            GetWebStr &= Wstr
                        Next
                End Select
            End If
        Else
            EroStr &= "语法错误,无法找到 <" & LoopNS & "> 的循环结束符! (行:" & _
            I & "," & " 列:" & SInt & ")" & Chr(13) & Chr(10)
            IsOK = False
        End If

        GetPType = ReturnType
        Return OLD
    End Function

    '==============================================================
    '* 函数名：ReaderInstallFile
    '* 功 能：读取设置文件
    '* 参 数：
    '*     FileName  - 设置文件的位置
    '* 返回值：返回一个布尔值
    '* 示  例：
    '==============================================================
    Public Function ReaderInstallFile(ByVal FileName As String) As Boolean
        Dim SR As StreamReader
        Dim T As String
        Try
            ' A missing file returns False quietly, leaving the current settings as they are.
            If File.Exists(FileName) Then
                Dim II As Integer
                SR = File.OpenText(FileName)
                T = SR.ReadLine()  '此读取方法是一行一行地从文件中读取数据 
                While Not (T Is Nothing) '#读取的行不为空
                    ' Split at the first "=", so a value may itself contain "="; a line without
                    ' one, or starting with it, is skipped.
                    II = T.IndexOf("=")
                    If II > 0 Then
                        ' Both sides are trimmed, so " PicSize = 2 " is read as name "PicSize" and
                        ' value "2", and a value that was only a space arrives empty.
                        SetInStall(Trim(T.Substring(0, II)), Trim(T.Substring(II + 1)))
                    End If
                    T = SR.ReadLine()
                End While
                SR.Close()
                Return True
            Else
                Return False
            End If
        Catch exc As Exception
            ' SR is Nothing when the failure happened before the file was opened.
            If Not SR Is Nothing Then SR.Close()
            MessageBox.Show(exc.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '==============================================================
    '* 函数名：SetInStall
    '* 功 能：给程序设置内容
    '* 参 数：
    '*     InstallN    - 设置名称
    '*     InstallStr  - 设置的内容
    '* 返回值：
    '* 示  例：SetInStall("InPic","True")
    '==============================================================
    Public Sub SetInStall(ByVal InstallN As String, ByVal InstallStr As String)
        ' Unknown names are ignored, and numeric settings are applied only when the value is
        ' numeric, so a damaged line leaves the current value in place. A replacement character is
        ' never empty: one that reads empty was a space, which ReaderInstallFile trimmed away.
        If InstallN.StartsWith("IllegText") And InstallStr = "" Then InstallStr = " "
        Select Case InstallN
            Case "PicSize"
                If IsNumeric(InstallStr) Then MyPicSizeT.PicSize = CInt(InstallStr)
            Case "PicComp"
                If IsNumeric(InstallStr) Then MyPicSizeT.PicComp = CInt(InstallStr)
            Case "PicWidth"
                If IsNumeric(InstallStr) Then MyPicSizeT.PicWidth = CInt(InstallStr)
            Case "PicHeight"
                If IsNumeric(InstallStr) Then MyPicSizeT.PicHeight = CInt(InstallStr)
            Case "InPic"
                ' Booleans are written as CInt(True) = -1 or 0; CBool turns any non-zero number
                ' back into True.
                If IsNumeric(InstallStr) Then MyInPicT.InPic = CBool(InstallStr)
            Case "WatePic"
                If IsNumeric(InstallStr) Then MyInPicT.WatePic = CBool(InstallStr)
            Case "PicPath"
                MyInPicT.PicPath = InstallStr
            Case "PicPosi"
                If IsNumeric(InstallStr) Then MyInPicT.PicPosi = CInt(InstallStr)
            Case "PicPosiP1"
                If IsNumeric(InstallStr) Then MyInPicT.PicPosiP1 = CInt(InstallStr)
            Case "PicPosiP2"
                If IsNumeric(InstallStr) Then MyInPicT.PicPosiP2 = CInt(InstallStr)
            Case "IsInText"
                If IsNumeric(InstallStr) Then MyInTextT.IsInText = CBool(InstallStr)
            Case "InText"
                MyInTextT.InText = InstallStr
            Case "TextFontName"
                ' Each font line rebuilds TextFont from the current one, so the file order written
                ' by WriterInstallFile matters: name, then size, then the style flags.
                MyInTextT.TextFont = New Font(InstallStr, MyInTextT.TextFont.Size, MyInTextT.TextFont.Style)
            Case "TextFontSize"
                If IsNumeric(InstallStr) Then MyInTextT.TextFont = New _
                Font(MyInTextT.TextFont.Name, CSng(InstallStr), MyInTextT.TextFont.Style)
            Case "TextFontBold"
                If IsNumeric(InstallStr) Then
                    ' Style lines can only add a style; a value of 0 leaves whatever style the
                    ' current font already has.
                    If CBool(InstallStr) Then MyInTextT.TextFont = New _
                    Font(MyInTextT.TextFont, MyInTextT.TextFont.Style Or FontStyle.Bold)
                End If
            Case "TextFontItalic"
                If IsNumeric(InstallStr) Then
                    If CBool(InstallStr) Then MyInTextT.TextFont = New _
                    Font(MyInTextT.TextFont, MyInTextT.TextFont.Style Or FontStyle.Italic)
                End If
            Case "TextFontStrikeout"
                If IsNumeric(InstallStr) Then
                    If CBool(InstallStr) Then MyInTextT.TextFont = New _
                    Font(MyInTextT.TextFont, MyInTextT.TextFont.Style Or FontStyle.Strikeout)
                End If
            Case "TextFontUnderline"
                If IsNumeric(InstallStr) Then
                    If CBool(InstallStr) Then MyInTextT.TextFont = New _
                    Font(MyInTextT.TextFont, MyInTextT.TextFont.Style Or FontStyle.Underline)
                End If
            Case "TextColor"
                ' Colours are stored as the signed ARGB integer, so opaque red is -65536, and
                ' restored with FromArgb.
                If IsNumeric(InstallStr) Then MyInTextT.TextColor = Color.FromArgb(CInt(InstallStr))
            Case "ResultInT"
                If IsNumeric(InstallStr) Then MyInTextT.ResultInT = CInt(InstallStr)
            Case "TextPosi"
                If IsNumeric(InstallStr) Then MyInTextT.TextPosi = CInt(InstallStr)
            Case "TextPosiP1"
                If IsNumeric(InstallStr) Then MyInTextT.TextPosiP1 = CInt(InstallStr)
            Case "TextPosiP2"
                If IsNumeric(InstallStr) Then MyInTextT.TextPosiP2 = CInt(InstallStr)
            Case "IsAddRect"
                If IsNumeric(InstallStr) Then MyInTextT.IsAddRect = CBool(InstallStr)
            Case "RectColor"
                If IsNumeric(InstallStr) Then MyInTextT.RectColor = Color.FromArgb(CInt(InstallStr))
            Case "RectAlign"
                If IsNumeric(InstallStr) Then MyInTextT.RectAlign = CInt(InstallStr)
            Case "RectPosi"
                If IsNumeric(InstallStr) Then MyInTextT.RectPosi = CInt(InstallStr)
            Case "EffectMethod"
                If IsNumeric(InstallStr) Then MyEffect.EffectMethod = CInt(InstallStr)
            Case "Preface01"
                ' Preface01 to Preface04 fill the four stage slots in run order with stage numbers
                ' 1 to 4.
                If IsNumeric(InstallStr) Then MyPHEstablish.Preface(0) = CInt(InstallStr)
            Case "Preface02"
                If IsNumeric(InstallStr) Then MyPHEstablish.Preface(1) = CInt(InstallStr)
            Case "Preface03"
                If IsNumeric(InstallStr) Then MyPHEstablish.Preface(2) = CInt(InstallStr)
            Case "Preface04"
                If IsNumeric(InstallStr) Then MyPHEstablish.Preface(3) = CInt(InstallStr)
            Case "IsToWeb"
                If IsNumeric(InstallStr) Then MyPHEstablish.IsToWeb = CBool(InstallStr)
            Case "ToNewPath"
                If IsNumeric(InstallStr) Then MyPHEstablish.ToNewPath = CBool(InstallStr)
            Case "NewPath"
                MyPHEstablish.NewPath = InstallStr
            Case "SaveFormat"
                If IsNumeric(InstallStr) Then MyPHEstablish.SaveFormat = CInt(InstallStr)
            Case "IsNewFN"
                If IsNumeric(InstallStr) Then MyPHEstablish.IsNewFN = CBool(InstallStr)
            Case "IsFromText"
                If IsNumeric(InstallStr) Then MyNewFNameT.IsFromText = CBool(InstallStr)
            Case "IllegText1"
                ' CChar keeps the first character of the value.
                MyNewFNameT.IllegText1 = CChar(InstallStr)
            Case "IllegText2"
                MyNewFNameT.IllegText2 = CChar(InstallStr)
            Case "IllegText3"
                MyNewFNameT.IllegText3 = CChar(InstallStr)
            Case "IllegText4"
                MyNewFNameT.IllegText4 = CChar(InstallStr)
            Case "IllegText5"
                MyNewFNameT.IllegText5 = CChar(InstallStr)
            Case "IllegText6"
                MyNewFNameT.IllegText6 = CChar(InstallStr)
            Case "IllegText7"
                MyNewFNameT.IllegText7 = CChar(InstallStr)
            Case "IllegText8"
                MyNewFNameT.IllegText8 = CChar(InstallStr)
            Case "IllegText9"
                MyNewFNameT.IllegText9 = CChar(InstallStr)
            Case "NewFName"
                MyNewFNameT.NewFName = InstallStr
            Case "FNStart"
                If IsNumeric(InstallStr) Then MyNewFNameT.FNStart = CInt(InstallStr)
            Case "FNNumber"
                If IsNumeric(InstallStr) Then MyNewFNameT.FNNumber = CInt(InstallStr)
        End Select
    End Sub

    '==============================================================
    '* 函数名：WriterInstallFile
    '* 功 能：生成并写入程序设置
    '* 参 数：
    '*     FileName  - 设置文件的位置
    '* 返回值：返回一个布尔值
    '*         true  - 设置写入成功
    '*         false - 设置写入失败
    '* 示  例：
    '==============================================================
    Public Function WriterInstallFile(ByVal FileName As String) As Boolean
        Dim FAttr As FileAttributes
        Dim SW As StreamWriter
        Try
            If File.Exists(FileName) Then
                FAttr = File.GetAttributes(FileName)
                If FAttr = FileAttributes.Directory Then
                    MessageBox.Show("请将""" & FileName & """文件夹删除或改变,否则无法保存样式", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                ElseIf (FAttr And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    File.SetAttributes(FileName, FileAttributes.Normal)
                End If
            End If

            ' False means the file is overwritten, not appended to; the default UTF-8 encoding
            ' matches File.OpenText in ReaderInstallFile.
            SW = New StreamWriter(FileName, False)
            SW.WriteLine("PicSize=" & MyPicSizeT.PicSize)
            SW.WriteLine("PicComp=" & MyPicSizeT.PicComp)
            SW.WriteLine("PicWidth=" & MyPicSizeT.PicWidth)
            SW.WriteLine("PicHeight=" & MyPicSizeT.PicHeight)

            ' Booleans are saved as integers (-1 or 0) because SetInStall applies a boolean only
            ' when IsNumeric accepts the value.
            SW.WriteLine("InPic=" & CInt(MyInPicT.InPic))
            SW.WriteLine("WatePic=" & CInt(MyInPicT.WatePic))
            SW.WriteLine("PicPath=" & MyInPicT.PicPath)
            SW.WriteLine("PicPosi=" & MyInPicT.PicPosi)
            SW.WriteLine("PicPosiP1=" & MyInPicT.PicPosiP1)
            SW.WriteLine("PicPosiP2=" & MyInPicT.PicPosiP2)

            SW.WriteLine("IsInText=" & CInt(MyInTextT.IsInText))
            SW.WriteLine("InText=" & MyInTextT.InText)
            ' Name, size and style lines must stay in this order, because SetInStall builds each
            ' font from the one made by the line before.
            SW.WriteLine("TextFontName=" & MyInTextT.TextFont.Name)
            SW.WriteLine("TextFontSize=" & MyInTextT.TextFont.Size)
            SW.WriteLine("TextFontBold=" & CInt(MyInTextT.TextFont.Bold))
            SW.WriteLine("TextFontItalic=" & CInt(MyInTextT.TextFont.Italic))
            SW.WriteLine("TextFontStrikeout=" & CInt(MyInTextT.TextFont.Strikeout))
            SW.WriteLine("TextFontUnderline=" & CInt(MyInTextT.TextFont.Underline))
            ' ToArgb gives the signed integer that SetInStall passes back to Color.FromArgb.
            SW.WriteLine("TextColor=" & MyInTextT.TextColor.ToArgb())
            SW.WriteLine("ResultInT=" & MyInTextT.ResultInT)
            SW.WriteLine("TextPosi=" & MyInTextT.TextPosi)
            SW.WriteLine("TextPosiP1=" & MyInTextT.TextPosiP1)
            SW.WriteLine("TextPosiP2=" & MyInTextT.TextPosiP2)
            SW.WriteLine("IsAddRect=" & CInt(MyInTextT.IsAddRect))
            SW.WriteLine("RectColor=" & MyInTextT.RectColor.ToArgb())
            SW.WriteLine("RectAlign=" & MyInTextT.RectAlign)
            SW.WriteLine("RectPosi=" & MyInTextT.RectPosi)

            SW.WriteLine("EffectMethod=" & MyEffect.EffectMethod)

            SW.WriteLine("Preface01=" & MyPHEstablish.Preface(0))
            SW.WriteLine("Preface02=" & MyPHEstablish.Preface(1))
            SW.WriteLine("Preface03=" & MyPHEstablish.Preface(2))
            SW.WriteLine("Preface04=" & MyPHEstablish.Preface(3))
            SW.WriteLine("IsToWeb=" & CInt(MyPHEstablish.IsToWeb))
            SW.WriteLine("ToNewPath=" & CInt(MyPHEstablish.ToNewPath))
            SW.WriteLine("NewPath=" & MyPHEstablish.NewPath)
            SW.WriteLine("SaveFormat=" & MyPHEstablish.SaveFormat)
            SW.WriteLine("IsNewFN=" & CInt(MyPHEstablish.IsNewFN))

            SW.WriteLine("IsFromText=" & CInt(MyNewFNameT.IsFromText))
            ' Characters are written as they are; a space becomes an empty value once
            ' ReaderInstallFile trims it, and SetInStall turns it back into a space.
            SW.WriteLine("IllegText1=" & MyNewFNameT.IllegText1)
            SW.WriteLine("IllegText2=" & MyNewFNameT.IllegText2)
            SW.WriteLine("IllegText3=" & MyNewFNameT.IllegText3)
            SW.WriteLine("IllegText4=" & MyNewFNameT.IllegText4)
            SW.WriteLine("IllegText5=" & MyNewFNameT.IllegText5)
            SW.WriteLine("IllegText6=" & MyNewFNameT.IllegText6)
            SW.WriteLine("IllegText7=" & MyNewFNameT.IllegText7)
            SW.WriteLine("IllegText8=" & MyNewFNameT.IllegText8)
            SW.WriteLine("IllegText9=" & MyNewFNameT.IllegText9)
            SW.WriteLine("NewFName=" & MyNewFNameT.NewFName)
            SW.WriteLine("FNStart=" & MyNewFNameT.FNStart)
            SW.WriteLine("FNNumber=" & MyNewFNameT.FNNumber)

            SW.Close()
            Return True
        Catch exc As Exception
            ' Any I/O failure is shown and reported as False.
            MessageBox.Show(exc.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Module
