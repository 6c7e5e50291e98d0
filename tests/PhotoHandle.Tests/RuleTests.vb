Imports System.Drawing.Imaging

''' <summary>
''' The rules, branches and error paths the jobs rest on.
''' </summary>
Public Class RuleTests
    Inherits ProgramTest

    ''' <summary>
    ''' Progress callback shared by the image tests: it ignores both arguments and only pumps the
    ''' message loop, so forms stay responsive while HandleImage and HandleEffect run.
    ''' </summary>
    Private Shared ReadOnly NoProgress As New CPerson.Progress(Sub(T, P) Application.DoEvents())

    <Fact>
    Public Sub TemplateCheckRefusesBrokenLoopsAndOnlyWarnsOfStrayFields()
        ' Errors and Code are reused by every call below, so each assert reads what the most
        ' recent AnalysisWebText call left in them.
        Dim Errors As String = Nothing, Code As New CodePredicable
        Dim PictureLoop As String = "<!-- 图片循环 图片数量=2 循环数量=1 -->" & vbCrLf & "<!-- 图片路径01 -->" & vbCrLf & "<!-- /图片循环 -->"

        ' Six templates that must each be refused: a page-count field with no loop, a loop start
        ' with no end, a loop without its counts, a picture count of zero, two loops whose picture
        ' counts differ (2, then 3), and a loop start after other text with no end.
        Assert.False(CPerson.AnalysisWebText("<html><!-- 总页数 --></html>", Errors, Code))
        Assert.False(CPerson.AnalysisWebText("<!-- 图片循环 图片数量=2 循环数量=1 --><p>x</p>", Errors, Code))
        Assert.False(CPerson.AnalysisWebText("<!-- 图片循环 --><!-- /图片循环 -->", Errors, Code))
        Assert.False(CPerson.AnalysisWebText("<!-- 图片循环 图片数量=0 循环数量=1 --><!-- /图片循环 -->", Errors, Code))
        Assert.False(CPerson.AnalysisWebText(PictureLoop & PictureLoop.Replace("图片数量=2", "图片数量=3"), Errors, Code))
        Assert.False(CPerson.AnalysisWebText("<p>x</p>" & vbCrLf & "<!-- 图片循环 图片数量=2 循环数量=1 -->", Errors, Code))
        ' Only the last refusal's message is checked, because Errors holds what the latest call
        ' wrote.
        Assert.Contains("无法找到 <图片循环> 的循环结束符", Errors)

        ' A width field placed before a well-formed loop is accepted with a warning about 循环之外,
        ' and Code takes the loop's counts: 图片数量=2 gives PictureInt 2 and 循环数量=1 gives PictureCI
        ' 1.
        Assert.True(CPerson.AnalysisWebText("<!-- 图片宽度01 -->" & vbCrLf & PictureLoop, Errors, Code))
        Assert.Contains("循环之外", Errors)
        Assert.Equal({2, 1}, {Code.PictureInt, Code.PictureCI})
    End Sub

    <Fact>
    Public Sub PictureLoopTagTakesTheNumberTypedOverTheOldOne()
        Dim Editor As New EstablishWeb
        ' The editor is shown and the queue pumped so its controls have handles before the caret
        ' is moved and the insert button is pressed.
        Editor.Show()
        Application.DoEvents()
        Editor.TextBox1.SelectionStart = Editor.TextBox1.Text.Length

        ' Unused is asserted to be 0 inside the block, so the test fails if the InsertEditF dialog
        ' never opened and the reply went unused.
        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("InsertEditF",
            Sub(D)
                ' 循环数量 is selected and 3 is typed over its 0, as a key press reaches the box.
                Dim Box As TextBox = CType(D, InsertEditF).NumericUpDown2.Controls.OfType(Of TextBox)().First()
                Box.Focus()
                Box.SelectAll()
                ' &H102 is the Windows WM_CHAR message, sent straight to the inner box's private
                ' WndProc so the 3 arrives as a typed character rather than through the Value
                ' property.
                CallPrivate(Box, "WndProc", Message.Create(Box.Handle, &H102, New IntPtr(AscW("3"c)), IntPtr.Zero))
                CType(D, InsertEditF).Button1.PerformClick()
            End Sub)
            Editor.Button1.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using
        ' The picture count stays 1 while the loop count carries the typed 3, so the value typed
        ' over the old 0 is the one the tag uses.
        Assert.Contains("<!-- 图片循环 图片数量=1 循环数量=3 -->", Editor.TextBox1.Text)

        CloseForm(Editor, DialogResult.No)
    End Sub

    <Fact>
    Public Sub AFontChoiceCancelledInTheTextEditorIsNotTaken()
        F = StartForm()
        F.CBInText.Checked = True
        ' Captured after CBInText is ticked, so the comparison is against the font the editor
        ' opens with.
        Dim Before As Font = CPerson.MyInTextT.TextFont

        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("EstablishText",
            Sub(D)
                ' BFont brings up the font dialog answered below; BuOK then closes the editor with
                ' its OK button.
                CType(D, EstablishText).BFont.PerformClick()
                CType(D, EstablishText).BuOK.PerformClick()
            End Sub).Reply("DialogForm",
            Sub(D)
                ' Bold and another size are picked in the lists, then the choice is cancelled.
                Dim Lists As IEnumerable(Of ListBox) = D.Controls.OfType(Of ListBox)()
                Lists.First(Function(L) L.Items.Contains("Bold")).SelectedItem = "Bold"
                Dim Sizes As ListBox = Lists.First(Function(L) IsNumeric(L.Items(0)))
                ' Picks whichever of the first two sizes is not selected: index 0 becomes 1,
                ' anything else becomes 0, so the size always changes before the cancel.
                Sizes.SelectedIndex = If(Sizes.SelectedIndex = 0, 1, 0)
                D.Controls.OfType(Of Button)().First(Function(B) B.Text = "Cancel").PerformClick()
            End Sub)
            F.BEstablish.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using
        ' 确定 keeps the font the editor opened with, the first start's 10.5 points among it.
        Assert.Equal(Before, CPerson.MyInTextT.TextFont)
    End Sub

    <Fact>
    Public Sub FileNamesRefuseTheNineWindowsCharactersAndFoldersEndWithOneSeparator()
        ' Each of the nine characters \ / : * ? " < > | is put between two letters; IFStr returns
        ' True when a name holds a forbidden character.
        For Each C As Char In "\/:*?""<>|"
            ' The character is passed as the user message, so a failure names the one that was let
            ' through.
            Assert.True(CPerson.IFStr("a" & C & "b"), C)
        Next
        ' Chinese letters, a space and a dot are all allowed in a name.
        Assert.False(CPerson.IFStr("照片 01.jpg"))

        Dim Sep As String = Path.DirectorySeparatorChar
        ' GetIncPath trims surrounding spaces and adds one trailing separator: " /tmp " gives
        ' "/tmp/", while "/tmp/" stays "/tmp/" with no second separator.
        Assert.Equal(Sep & "tmp" & Sep, CPerson.GetIncPath(" " & Sep & "tmp "))
        Assert.Equal(Sep & "tmp" & Sep, CPerson.GetIncPath(Sep & "tmp" & Sep))
    End Sub

    <Fact>
    Public Sub SettingsFileKeepsTheCurrentValueForADamagedLine()
        Dim Settings As String = NewFolder() & "a.phia"
        ' Four lines: a value that is not a number, a valid number, a line without '=', and a
        ' value that itself contains '='.
        File.WriteAllLines(Settings, {"PicComp=abc", "PicWidth=300", "no setting here", "InText=a=b"})

        Assert.True(CPerson.ReaderInstallFile(Settings))

        ' "abc" cannot be read as a number, so PicComp keeps the value it held before loading.
        Assert.Equal(100, CPerson.MyPicSizeT.PicComp)
        Assert.Equal(300, CPerson.MyPicSizeT.PicWidth)
        ' Only the first '=' splits name from value, so "InText=a=b" yields "a=b".
        Assert.Equal("a=b", CPerson.MyInTextT.InText)
        ' A settings file that does not exist makes the reader return False.
        Assert.False(CPerson.ReaderInstallFile(Settings & ".gone"))
    End Sub

    <Fact>
    Public Sub KeepRatioSizeFitsTheLimitingSide()
        Dim Folder As String = NewFolder()
        MakePicture(Folder, "wide.bmp", 100, 50, Color.Red)
        MakePicture(Folder, "tall.bmp", 60, 90, Color.Red)
        ' PicSize 3 selects fitting inside a 40x30 box while keeping the ratio.
        CPerson.MyPicSizeT.PicSize = 3
        CPerson.MyPicSizeT.PicWidth = 40
        CPerson.MyPicSizeT.PicHeight = 30

        Dim Wide As New HandleFileL With {.PathName = Folder, .FileName = "wide.bmp"}
        Dim Tall As New HandleFileL With {.PathName = Folder, .FileName = "tall.bmp"}
        ' 100x50 scaled by the width, 40/100 = 0.4, gives 40x20, which fits under 30; 60x90 scaled
        ' by the height, 30/90, gives 20x30, since scaling by the width would make it 40x60.
        Assert.Equal(New Size(40, 20), CPerson.HandleImage(Wide, NoProgress).Size)
        Assert.Equal(New Size(20, 30), CPerson.HandleImage(Tall, NoProgress).Size)
    End Sub

    <Fact>
    Public Sub EffectsMapEachColourAsDescribed()
        ' Source pixel (200,100,50): method 3 inverts each channel (255-200=55, 255-100=155,
        ' 255-50=205); method 2's 124 matches 0.299*200+0.587*100+0.114*50 = 124.2.
        Dim Expected As Color() = {Color.FromArgb(255, 255, 255), Color.FromArgb(124, 124, 124),
                                   Color.FromArgb(55, 155, 205), Color.FromArgb(130, 130, 130)}
        For Method As Integer = 1 To 4
            ' A fresh one-pixel bitmap each pass, so one effect's output never feeds the next.
            Dim B As New Bitmap(1, 1, PixelFormat.Format32bppArgb)
            B.SetPixel(0, 0, Color.FromArgb(200, 100, 50))
            CPerson.MyEffect.EffectMethod = Method
            CPerson.HandleEffect(B, 0, NoProgress)
            Assert.Equal(Expected(Method - 1).ToArgb(), B.GetPixel(0, 0).ToArgb())
        Next
    End Sub

    <Fact>
    Public Sub AddingAFileThatIsGoneReportsItAndListsNothing()
        F = StartForm()
        Using Answers As New ModalAnswers()
            ' A path to a file that was never created: exactly one error box, captioned 错误提示, is
            ' expected, then an empty list and a status counting one opened and one failed.
            AddFiles(F, NewFolder() & "gone.jpg")
            Assert.Equal({"错误提示"}, Answers.Captions)
        End Using
        Assert.Equal(0, F.ListView1.Items.Count)
        Assert.Equal("一共打开1个文件,1文件添加失败", F.StatusBarPanel5.Text)
    End Sub

    <Fact>
    Public Sub ADropWithoutPicturesIsRefused()
        Dim Text As String = NewFolder() & "notes.txt"
        File.WriteAllText(Text, "x")
        F = StartForm()
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, New String() {Text}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)

        ' The private drag handlers are called in the order a real drag raises them, all with the
        ' same event object, so Effect ends as whatever the last handler left.
        CallPrivate(F, "ListView1_DragEnter", F.ListView1, e)
        CallPrivate(F, "ListView1_DragOver", F.ListView1, e)
        CallPrivate(F, "ListView1_DragDrop", F.ListView1, e)

        Assert.Equal(DragDropEffects.None, e.Effect)
        Assert.Equal(0, F.ListView1.Items.Count)
    End Sub

    <Fact>
    Public Sub NewNameOptionsRefuseANumberedNameWithoutItsMark()
        F = StartForm()
        Dim Stayed As Boolean
        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("NFNameOpti",
            Sub(D)
                Dim N As NFNameOpti = CType(D, NFNameOpti)
                ' The numbering option is unticked and the text has no /N mark, so the first OK
                ' must be refused with a 提示 box.
                N.CheckBox1.Checked = False
                N.TextBox1.Text = "Photo"
                N.Button1.PerformClick()
                ' The dialog must still be open with no result after OK; Button2 then closes it.
                Stayed = N.Visible And N.DialogResult = DialogResult.None
                N.Button2.PerformClick()
            End Sub)
            F.BNameEstab.PerformClick()
            Assert.Equal({"重命名详细设置", "提示"}, Answers.Captions)
        End Using
        Assert.True(Stayed)
        ' The settings still hold "Photo /N", so the refused "Photo" was not stored.
        Assert.True(CPerson.MyNewFNameT.IsFromText)
        Assert.Equal("Photo /N", CPerson.MyNewFNameT.NewFName)
    End Sub

    <Fact>
    Public Sub ExistingFilesDialogRefusesEmptyIllegalOrFolderNames()
        ' Elements are assigned without New, so HandleFileL is a structure and each array slot
        ' already exists.
        Dim Rows(1) As HandleFileL
        Rows(0).NewFName = "a.jpg"
        Rows(1).NewFName = "b.jpg"
        ' One existing-file entry for row 1: a folder named b stands where b.jpg would be written.
        Dim Existing() As ExsitFile = {New ExsitFile With {.NewFName = "b", .NewPName = NewFolder(), .LVIndex = 1, .ExtensionN = ".jpg", .IsDir = True}}
        ' Rows is passed in and receives the accepted names, as the asserts below check.
        Dim D As New RepetitionF(Nothing, Existing, Rows, False)
        D.Show()

        ' Empty, with a forbidden character, and still the name of the folder in the way.
        For Each Name As String In {" ", "b?", "B"}
            D.ListView1.Items(0).Text = Name
            Using Answers As New ModalAnswers()
                D.Button1.PerformClick()
                Assert.Equal({"提示"}, Answers.Captions)
            End Using
            Assert.Equal(DialogResult.None, D.DialogResult)
            Assert.Equal("b.jpg", Rows(1).NewFName)
        Next

        ' "c" is accepted, ExtensionN is added to give c.jpg for row 1, and row 0 keeps a.jpg.
        D.ListView1.Items(0).Text = "c"
        D.Button1.PerformClick()
        Assert.Equal(DialogResult.OK, D.DialogResult)
        Assert.Equal({"a.jpg", "c.jpg"}, {Rows(0).NewFName, Rows(1).NewFName})
        D.Dispose()
    End Sub

    <Fact>
    Public Sub ProcessingGivesUpWhenAnExistingFileMayNotBeReplaced()
        Dim Folder As String = NewFolder(), Out As String = NewFolder()
        ' A small file already sits in the output folder under the name the processed picture will
        ' take.
        Dim Kept As String = MakePicture(Out, "a.jpg", 8, 8, Color.Green)
        Dim KeptBytes As Byte() = File.ReadAllBytes(Kept)
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 80, 60, Color.Red))
        F.TBPath2.Text = Out
        F.CBAnotSPic.Checked = True

        Dim Log As String() = Nothing
        ' Yes answers the opening question, Button2 in RepetitionF declines replacing, and BornF
        ' is read only once Button1 is enabled again.
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes) _
                .Reply("RepetitionF", Sub(D) CType(D, RepetitionF).Button2.PerformClick()) _
                .Reply("BornF",
                    Sub(D)
                        Log = CType(D, BornF).ListBox1.Items.Cast(Of String).ToArray()
                        D.Close()
                    End Sub, Function(D) CType(D, BornF).Button1.Enabled)
            PressToolbar(F, 3)
            Assert.Equal(0, Answers.Unused)
        End Using

        Assert.Contains("**要保存文件中发现有文件已存在,放弃处理图片", Log)
        ' The bytes on disk are unchanged, so the existing file was not overwritten.
        Assert.Equal(KeptBytes, File.ReadAllBytes(Kept))
    End Sub

    <Fact>
    Public Sub ProcessingPausesAfterThePictureAtHandAndContinuesWithTheNext()
        Dim Out As String = StartSlowProcessing()
        Dim Paused As String = Nothing
        ' The first reply pauses while the first picture is still in hand; the second waits until
        ' Button2 reads 继 续, reads the label, then resumes.
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes) _
                .Reply("BornF", Sub(D) CType(D, BornF).Button2.PerformClick(), AddressOf AtFirstPicture) _
                .Reply("BornF",
                    Sub(D)
                        Paused = CType(D, BornF).Label1.Text
                        CType(D, BornF).Button2.PerformClick()
                    End Sub, Function(D) CType(D, BornF).Button2.Text = "继 续") _
                .Message(DialogResult.OK).Finish("BornF")
            PressToolbar(F, 3)
            Assert.Equal(0, Answers.Unused)
        End Using

        ' One picture done out of three: the picture at hand is finished before the pause takes
        ' effect, and all three are written after resuming.
        Assert.Equal("暂停处理图片,己处理1张图片,共要处理3张图片!", Paused)
        Assert.Equal(3, Directory.GetFiles(Out).Length)
    End Sub

    <Fact>
    Public Sub ProcessingStopsAfterThePictureAtHand()
        Dim Out As String = StartSlowProcessing()
        Dim Stopped As String = Nothing
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes) _
                .Reply("BornF", Sub(D) CType(D, BornF).Button3.PerformClick(), AddressOf AtFirstPicture) _
                .Reply("BornF",
                    Sub(D)
                        Stopped = CType(D, BornF).Label1.Text
                        D.Close()
                    End Sub, Function(D) CType(D, BornF).Button1.Enabled)
            PressToolbar(F, 3)
            Assert.Equal(0, Answers.Unused)
        End Using

        Assert.Equal("停止处理图片,己处理1张图片,共要处理3张图片!", Stopped)
        ' Only the picture that was at hand was saved.
        Assert.Equal(1, Directory.GetFiles(Out).Length)
    End Sub

    ''' <summary>
    ''' Three pictures to emboss into another folder. The first is as large as a photo, so that it
    ''' is still at hand when ModalAnswers' clock next ticks and presses the button: small ones
    ''' were all done between two ticks, the press never came and the test waited for ever.
    ''' </summary>
    Private Function StartSlowProcessing() As String
        Dim Folder As String = NewFolder(), Out As String = NewFolder()
        F = StartForm()
        AddFiles(F, {"p1.jpg", "p2.jpg", "p3.jpg"}.Select(Function(N, I) MakePicture(Folder, N, If(I = 0, 2000, 120), If(I = 0, 1500, 90), Color.Red)).ToArray())
        F.RBEffect6.Checked = True
        F.TBPath2.Text = Out
        F.CBAnotSPic.Checked = True
        Return Out
    End Function

    Private Shared Function AtFirstPicture(ByVal D As Form) As Boolean
        ' The label before any picture is done, so the reply fires while the first one is being
        ' processed.
        Return CType(D, BornF).Label1.Text = "正在处理并保存图片(0/3)..."
    End Function

    <Fact>
    Public Sub ProcessingThenWritesThePagesOfTheSavedPictures()
        Dim Folder As String = NewFolder(), Out As String = NewFolder(), Web As String = NewFolder()
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 80, 60, Color.Red))
        F.RBPicSize1.Checked = True
        ' 50 percent of 80x60 gives 40x30, the size the page's caption must show.
        F.NUDPicSize1.Value = 50
        F.TBPath2.Text = Out
        F.CBAnotSPic.Checked = True
        F.CBShortForWeb.Checked = True

        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes) _
                .Reply("DialogForm", Sub(D) ChooseFile(D, Web & "index.htm")).Message(DialogResult.OK) _
                .Finish("BornF")
            PressToolbar(F, 3)
            Assert.Equal(0, Answers.Unused)
        End Using

        Dim Page As String = File.ReadAllText(Web & "index.htm")
        ' The image link uses the output folder's full path joined to the saved file name.
        Assert.Contains("<img src=""" & Out & "a.jpg""", Page)
        Assert.Contains("<br>a 40x30</td>", Page)
    End Sub

    <Fact>
    Public Sub RenameFindsNoClashBetweenTheSameNameInTwoFolders()
        Dim Folder As String = NewFolder(), Other As String = NewFolder()
        F = StartForm()
        ' Two files with different names in different folders; both are renamed to the same new
        ' name.
        AddFiles(F, MakePicture(Folder, "x.jpg", 8, 8, Color.Red), MakePicture(Other, "y.jpg", 8, 8, Color.Red))

        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes).Finish("SaveFileNameF")
            F.BNewName.PerformClick()
            ' One 提示 question then the rename window; no clash box appears, since the folders
            ' differ.
            Assert.Equal({"提示", "重命名"}, Answers.Captions)
        End Using

        Assert.True(File.Exists(Folder & "插入文字.jpg") And File.Exists(Other & "插入文字.jpg"))
    End Sub

    <Fact>
    Public Sub RenameOntoAnExistingFileLeavesTheFileWhenNoOtherNameIsGiven()
        Dim Folder As String = NewFolder()
        MakePicture(Folder, "y.jpg", 8, 8, Color.Green)
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "x.jpg", 8, 8, Color.Red))
        F.TBText.Text = "y"
        ' The private Validating handler is called so the typed "y" is taken as the new name,
        ' clashing with the existing y.jpg.
        CallPrivate(F, "TBText_Validating", F.TBText, New System.ComponentModel.CancelEventArgs())

        ' Yes confirms the rename; No declines giving another name for the clashing file.
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes).Message(DialogResult.No) _
                .Finish("SaveFileNameF")
            F.BNewName.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using

        Assert.True(File.Exists(Folder & "x.jpg"))
        ' The list's second column still shows the old name, matching the file left on disk.
        Assert.Equal("x.jpg", F.ListView1.Items(0).SubItems(1).Text)
    End Sub
End Class
