Imports System.ComponentModel
Imports System.Drawing.Imaging

''' <summary>
''' One test for each job in shared/JOBS.md, run through Form1 and its dialogs as the program
''' joins them.
''' </summary>
Public Class JobTests
    Inherits ProgramTest

    <Fact>
    Public Sub J1_StartShowsTheSettingsSavedBesideTheProgram()
        ' The settings file is written before StartForm because Form1_Load reads it when the form
        ' is shown, and ResetProgram has already deleted any earlier copy.
        File.WriteAllLines(CPerson.MyDir & CPerson.MyInstallFN, {"PicSize=3", "PicWidth=400", "PicHeight=300",
            "IsInText=-1", "InText=标题", "EffectMethod=2", "Preface01=4", "Preface04=1", "SaveFormat=4", "IsNewFN=-1"})

        F = StartForm()

        Assert.True(F.RBPicSize3.Checked)
        Assert.Equal(400D, F.NUDPicSize2.Value)
        Assert.Equal(300D, F.NUDPicSize3.Value)
        Assert.True(F.CBInText.Checked)
        Assert.Equal("标题", F.TBText.Text)
        Assert.True(F.RBEffect3.Checked)
        ' The list follows the Preface numbers: Preface01=4 puts the fourth entry, 特效处理, first,
        ' and Preface04=1 puts 图片大小 last, while the entries in between keep their places.
        Assert.Equal({"特效处理", "插入图片", "插入文字", "图片大小"}, F.LBPreface.Items.Cast(Of String).ToArray())
        Assert.True(F.RBSaveFormat4.Checked)
        Assert.True(F.CBNewName.Checked)
    End Sub

    <Fact>
    Public Sub J2_AddPicturesListsEachFileOnceAndCountsThem()
        Dim Folder As String = NewFolder()
        Dim A As String = MakePicture(Folder, "a.jpg", 80, 60, Color.Red)
        Dim B As String = MakePicture(Folder, "b.gif", 40, 30, Color.Blue)
        F = StartForm()

        ' The second call offers a.jpg again while it is already listed, so the list keeps two
        ' rows and that call reports one file opened and one that failed.
        AddFiles(F, A, B)
        AddFiles(F, A)

        Assert.Equal(2, F.ListView1.Items.Count)
        Dim Row As ListViewItem = F.ListView1.Items(0)
        ' Columns 0, 1, 2, 3, 4 and 7 of the first row are its number, file name, insert text,
        ' yes/no column, new name and folder. With nothing set, the insert text is 插入文字, and the
        ' new name is that text with the file's own extension. The folder keeps its trailing
        ' separator, as NewFolder makes it.
        Assert.Equal({"1", "a.jpg", "插入文字", "是", "插入文字.jpg", Folder},
                     {Row.Text, Row.SubItems(1).Text, Row.SubItems(2).Text, Row.SubItems(3).Text, Row.SubItems(4).Text, Row.SubItems(7).Text})
        ' StatusBarPanel5 speaks only of the last AddFiles call; StatusBarPanel2 counts the whole
        ' list by type.
        Assert.Equal("一共打开1个文件,1文件添加失败", F.StatusBarPanel5.Text)
        Assert.Equal("已打开2个文件,1个JPG文件,1个GIF文件", F.StatusBarPanel2.Text)
    End Sub

    <Fact>
    Public Sub J3_OpenFolderTakesTheChosenTypesFromSubfoldersToo()
        Dim Folder As String = NewFolder()
        MakePicture(Folder, "A.JPG", 8, 8, Color.Red)
        MakePicture(Folder, "B.GIF", 8, 8, Color.Red)
        MakePicture(Folder, "sub/C.JPG", 8, 8, Color.Red)
        F = StartForm()

        ' As the toolbar hands over the chosen folder and PathType's boxes: subfolders and JPG only.
        Dim Args() As Object = {Folder.TrimEnd(Path.DirectorySeparatorChar), True, True, False, False, 0, 0, 0}
        ' Args is passed as the parameter array itself, so Invoke writes any ByRef results back
        ' into it. Slots 5 and 7 start at 0 and are read after the call.
        CallPrivate(F, "OpenPathF", Args)

        ' B.GIF is left out because only JPG is chosen, and sub/C.JPG is found because subfolders
        ' are searched.
        Assert.Equal({"A.JPG", "C.JPG"}, F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text).ToArray())
        Assert.Equal(2, Args(5))
        Assert.Equal(2, Args(7))
    End Sub

    <Fact>
    Public Sub J4_InsertPutsPicturesAtTheRowRightClicked()
        Dim Folder As String = NewFolder()
        Dim C As String = MakePicture(Folder, "c.jpg", 8, 8, Color.Red), D As String = MakePicture(Folder, "d.jpg", 8, 8, Color.Red)
        F = StartForm()
        ' The insert text is set on CPerson directly, so each inserted row's text becomes its own
        ' row number.
        CPerson.MyInTextT.InText = "&<行号>&"
        ' The added rows stay selected with none focused; the right click is on the second.
        AddFiles(F, MakePicture(Folder, "a.jpg", 8, 8, Color.Red), MakePicture(Folder, "b.jpg", 8, 8, Color.Red))
        Dim Row As Rectangle = F.ListView1.Items(1).Bounds
        ' The click point lies a few pixels inside row 1's bounds, so the right click lands on the
        ' second row, b.jpg.
        CallPrivate(F, "ListView1_MouseDown", F.ListView1, New MouseEventArgs(MouseButtons.Right, 1, Row.X + 5, Row.Y + 2, 0))

        ' The open dialog gets both quoted paths in its one file name box, which is how several
        ' files are chosen at once.
        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("DialogForm", Sub(Dialog) ChooseFile(Dialog, """" & C & """ """ & D & """"))
            F.MenuItem5.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using

        ' RowNames joins the number column and the name, so "2c.jpg" means c.jpg was put at row 2
        ' and the rows after it were renumbered. b.jpg moves from 2 to 4.
        Assert.Equal({"1a.jpg", "2c.jpg", "3d.jpg", "4b.jpg"}, RowNames(F))
        ' The inserted rows' insert texts number them by the rows they stand in.
        Assert.Equal({"2", "3"}, {F.ListView1.Items(1).SubItems(2).Text, F.ListView1.Items(2).SubItems(2).Text})
        ' The row that was right-clicked stays selected after the insert.
        Assert.True(F.ListView1.Items(1).Selected)
    End Sub

    <Fact>
    Public Sub J5_RowsMoveUpAndDownAreDeletedAndDroppedFilesAreAdded()
        Dim Folder As String = NewFolder()
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 8, 8, Color.Red), MakePicture(Folder, "b.jpg", 8, 8, Color.Red),
                 MakePicture(Folder, "c.jpg", 8, 8, Color.Red))

        SelectRow(F, 2)
        ' MenuItem7 moves the selected row c.jpg up one place, and its number changes with it.
        ' MenuItem8 then moves it back down.
        F.MenuItem7.PerformClick()
        Assert.Equal({"1a.jpg", "2c.jpg", "3b.jpg"}, RowNames(F))
        F.MenuItem8.PerformClick()
        Assert.Equal({"1a.jpg", "2b.jpg", "3c.jpg"}, RowNames(F))

        SelectRow(F, 1)
        ' The deletion asks a question first, and the queued Yes lets it go ahead.
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes)
            F.MenuItem10.PerformClick()
        End Using
        Assert.Equal({"1a.jpg", "2c.jpg"}, RowNames(F))

        ' A file dropped from another program below the last row is added at the end.
        Dim Drop As New DataObject(DataFormats.FileDrop, New String() {MakePicture(Folder, "d.jpg", 8, 8, Color.Red)})
        ' DragEventArgs carries screen coordinates, so a point 5 pixels above the client area's
        ' bottom edge is converted. It lies below the last of the two rows.
        Dim Below As Point = F.ListView1.PointToScreen(New Point(5, F.ListView1.ClientSize.Height - 5))
        Dim e As New DragEventArgs(Drop, 0, Below.X, Below.Y, DragDropEffects.Copy, DragDropEffects.None)
        ' The three handlers are called in the order a real drag raises them, since the drop
        ' relies on what the earlier two set up.
        CallPrivate(F, "ListView1_DragEnter", F.ListView1, e)
        CallPrivate(F, "ListView1_DragOver", F.ListView1, e)
        CallPrivate(F, "ListView1_DragDrop", F.ListView1, e)
        Assert.Equal({"1a.jpg", "2c.jpg", "3d.jpg"}, RowNames(F))
    End Sub

    <Fact>
    Public Sub J6_RowPropertiesChangeTheRowAndKeepTheExtension()
        F = StartForm()
        AddFiles(F, MakePicture(NewFolder(), "a.jpg", 8, 8, Color.Red))
        SelectRow(F, 0)

        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("ModificationLF",
            Sub(D)
                Dim M As ModificationLF = CType(D, ModificationLF)
                ' The dialog shows the new name without its extension, so the default 插入文字.jpg
                ' appears as 插入文字.
                Assert.Equal("插入文字", M.TextBox2.Text)
                M.TextBox1.Text = "新标题"
                M.CheckBox1.Checked = False
                M.TextBox2.Text = "newname"
                M.Button1.PerformClick()
            End Sub)
            F.MenuItem11.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using

        Dim Row As ListViewItem = F.ListView1.Items(0)
        ' Unticking CheckBox1 turns column 3 into 否, and the row keeps the .jpg extension although
        ' the dialog's name had none.
        Assert.Equal({"新标题", "否", "newname.jpg"}, {Row.SubItems(2).Text, Row.SubItems(3).Text, Row.SubItems(4).Text})
    End Sub

    <Fact>
    Public Sub J7_OpeningAPictureThatIsGoneReportsItAndDropsTheRow()
        Dim A As String = MakePicture(NewFolder(), "a.jpg", 8, 8, Color.Red)
        F = StartForm()
        AddFiles(F, A)
        SelectRow(F, 0)
        ' The file disappears only after its row was added, so the error comes from opening it,
        ' not from listing it.
        File.Delete(A)

        ' The ModalAnswers here has no queued reply, so the one error message gets the default
        ' Cancel, and Captions records that only one box appeared.
        Using Answers As New ModalAnswers()
            F.MenuItem1.PerformClick()
            Assert.Equal({"错误提示"}, Answers.Captions)
        End Using

        Assert.Equal(0, F.ListView1.Items.Count)
    End Sub

    <Fact>
    Public Sub J8_SelectingARowShowsItsPictureAndCountsTheSelection()
        Dim Folder As String = NewFolder()
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 80, 60, Color.Red), MakePicture(Folder, "b.gif", 40, 30, Color.Blue))

        SelectRow(F, 1)
        ' The picture box shows the focused file at its own size: b.gif is 40x30.
        Assert.Equal(New Size(40, 30), F.PictureBox1.Image.Size)
        Assert.Equal("选中1个GIF文件", F.StatusBarPanel3.Text)

        ' Selecting a second row without focusing it still updates the selection count, now one
        ' JPG and one GIF.
        F.ListView1.Items(0).Selected = True
        Assert.Equal("选中2个文件,1个JPG文件,1个GIF文件", F.StatusBarPanel3.Text)

        ' The arrow keys move the picture with the focused row: down, down, up.
        AddFiles(F, MakePicture(Folder, "c.bmp", 20, 10, Color.Green))
        SelectRow(F, 0)
        Dim Shown As New List(Of Size)
        For Each Key As Keys In {Keys.Down, Keys.Down, Keys.Up}
            ' &H100 is WM_KEYDOWN. PreProcessMessage makes the list move its focus as a key press
            ' would, and OnKeyUp is then called directly because the control does not raise it
            ' from that message.
            F.ListView1.PreProcessMessage(Message.Create(F.ListView1.Handle, &H100, New IntPtr(Key), IntPtr.Zero))
            CallPrivate(F.ListView1, "OnKeyUp", New KeyEventArgs(Key))
            Shown.Add(F.PictureBox1.Image.Size)
        Next
        ' Starting on a.jpg at 80x60, Down goes to b.gif at 40x30, Down again to c.bmp at 20x10,
        ' and Up back to b.gif.
        Assert.Equal({New Size(40, 30), New Size(20, 10), New Size(40, 30)}, Shown)
    End Sub

    <Fact>
    Public Sub J9_PreviewShowsTheFocusedRowProcessedWithTheCurrentSettings()
        F = StartForm()
        AddFiles(F, MakePicture(NewFolder(), "a.jpg", 80, 60, Color.Red))
        SelectRow(F, 0)
        Dim Preview As PreviewForm = CType(GetPrivate(F, "PreviewF"), PreviewForm)
        ' The preview window is not shown yet, so selecting the row only stored it in PreviewItem
        ' and no picture was built.
        Assert.Null(Preview.PictureBox1.Image)

        PressToolbar(F, 13)
        ' With the settings of a first start the processed picture keeps its size of 80x60.
        Assert.Equal(New Size(80, 60), Preview.PictureBox1.Image.Size)

        F.RBPicSize1.Checked = True
        F.NUDPicSize1.Value = 50
        ' Changing a setting while the preview is open rebuilds it at once. At 50, 80x60 becomes
        ' 40x30.
        Assert.Equal(New Size(40, 30), Preview.PictureBox1.Image.Size)

        ' Its title bar's close only hides it, and the toolbar shows the same window again.
        Preview.Close()
        ' The close is cancelled in FormClosing and replaced by Hide. DoEvents lets that finish
        ' before Visible is checked.
        Application.DoEvents()
        Assert.False(Preview.Visible)
        PressToolbar(F, 13)
        Assert.True(Preview.Visible)
        ' The toolbar showed the same hidden instance again, not a new one.
        Assert.Same(Preview, GetPrivate(F, "PreviewF"))
    End Sub

    <Fact>
    Public Sub J10_EachSettingGroupReachesThePipeline()
        Dim Folder As String = NewFolder()
        Dim Logo As String = MakePicture(Folder, "logo.bmp", 10, 10, Color.Red)
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.bmp", 80, 60, Color.Blue))

        F.RBPicSize2.Checked = True
        F.NUDPicSize2.Value = 40
        F.NUDPicSize3.Value = 30
        F.TBPath1.Text = Logo
        F.CBInPic.Checked = True
        F.RBPicRB.Checked = True
        F.NUDInPic1.Value = 1
        F.NUDInPic2.Value = 1
        F.CBInText.Checked = True
        F.CBAddRect.Checked = True
        F.RBRectB.Checked = True
        F.RBEffect3.Checked = True
        ' The effect moves up before the text, so the text strip keeps its colour.
        F.LBPreface.SelectedIndex = 3
        ' Moving index 3 up swaps the last two entries, so the default order 1,2,3,4 becomes
        ' 1,2,4,3, which the Preface check below expects.
        CallPrivate(F, "BPrefUp_Click", F.BPrefUp, EventArgs.Empty)
        F.RBSaveFormat4.Checked = True
        F.TBPath2.Text = Folder
        F.CBAnotSPic.Checked = True

        Assert.Equal({2, 40, 30}, {CPerson.MyPicSizeT.PicSize, CPerson.MyPicSizeT.PicWidth, CPerson.MyPicSizeT.PicHeight})
        Assert.True(CPerson.MyInPicT.InPic)
        Assert.Equal(Logo, CPerson.MyInPicT.PicPath)
        ' The numbers 7 and 2 are simply what Form1 stores for the chosen radio buttons; the test
        ' only checks that the choice reached CPerson.
        Assert.Equal(7, CPerson.MyInPicT.PicPosi)
        Assert.True(CPerson.MyInTextT.IsInText And CPerson.MyInTextT.IsAddRect)
        Assert.Equal(2, CPerson.MyInTextT.RectPosi)
        Assert.Equal(2, CPerson.MyEffect.EffectMethod)
        Assert.Equal({1, 2, 4, 3}, CPerson.MyPHEstablish.Preface)
        Assert.Equal(4, CPerson.MyPHEstablish.SaveFormat)
        Assert.True(CPerson.MyPHEstablish.ToNewPath)
        Assert.Equal(Folder, CPerson.MyPHEstablish.NewPath)

        Dim Reports As New List(Of Integer), W As Integer, H As Integer
        ' HandleImage is called directly with a callback that records each progress value. W and H
        ' come back as the size of the original picture.
        Dim Result As Bitmap = CPerson.HandleImage(F.ListView1.Items(0), Sub(T, P) Reports.Add(P), W, H)

        Assert.Equal({80, 60}, {W, H})
        ' The last progress report is 100, which marks the end of the pipeline.
        Assert.Equal(100, Reports.Last())
        Assert.Equal(40, Result.Width)
        ' Width 40 comes from the set size. The extra height is the text strip added below the 30
        ' rows of the resized picture.
        Assert.True(Result.Height > 30)
        ' The effect runs after the logo is inserted, so both the picture pixel and the logo pixel
        ' near the lower right corner come out grey, though in different greys.
        Dim Picture As Color = Result.GetPixel(5, 5), Stamp As Color = Result.GetPixel(34, 24)
        Assert.True(Picture.R = Picture.G And Picture.G = Picture.B)
        Assert.True(Stamp.R = Stamp.G And Stamp.G = Stamp.B And Stamp.R <> Picture.R)
        ' Row 30, the first row below the picture, is the strip. Because the text step runs after
        ' the effect, the strip keeps RectColor.
        Assert.Equal(CPerson.MyInTextT.RectColor.ToArgb(), Result.GetPixel(0, 30).ToArgb())
    End Sub

    <Fact>
    Public Sub J11_TextTemplateEditorFillsTheRowsAndSavesItsStyle()
        F = StartForm()
        AddFiles(F, MakePicture(NewFolder(), "a.jpg", 8, 8, Color.Red))
        F.CBInText.Checked = True

        Dim Chosen As String = Nothing, FirstPreview As Font = Nothing, Preview As Font = Nothing
        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("EstablishText",
            Sub(D)
                Dim E As EstablishText = CType(D, EstablishText)
                E.TextBox1.Text = "图-"
                ' The caret is placed after the two typed characters, so the tag that Button2
                ' inserts goes at the end.
                E.TextBox1.SelectionStart = 2
                E.Button2.PerformClick()
                ' This font is kept to show later that it can still be drawn after the font dialog
                ' has replaced the label's font.
                FirstPreview = E.Label2.Font
                E.BFont.PerformClick()
                Preview = E.Label2.Font
                E.BSStyle.PerformClick()
                E.BuOK.PerformClick()
            End Sub).Reply("DialogForm",
            Sub(D)
                ' Another family, in bold: the lists are of families, styles and sizes.
                Dim Lists As IEnumerable(Of ListBox) = D.Controls.OfType(Of ListBox)()
                ' The family list is the one without "Bold" whose first item is not a number. The
                ' size list fails the second test.
                Dim Families As ListBox = Lists.First(Function(L) Not L.Items.Contains("Bold") And Not IsNumeric(L.Items(0)))
                ' Another index is chosen than the selected one, so the new family always differs
                ' from the current one.
                Families.SelectedIndex = If(Families.SelectedIndex = 0, 1, 0)
                Chosen = Families.GetItemText(Families.SelectedItem)
                Lists.First(Function(L) L.Items.Contains("Bold")).SelectedItem = "Bold"
                D.Controls.OfType(Of Button)().First(Function(B) B.Text = "OK").PerformClick()
            End Sub)
            F.BEstablish.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using

        Assert.Equal("图-&<文件名>&", F.TBText.Text)
        ' The 文件名 tag is filled with the file name without its extension, so a.jpg gives 图-a.
        Assert.Equal("图-a", F.ListView1.Items(0).SubItems(2).Text)
        ' BSStyle saved the text as the only line of the style file.
        Assert.Equal({"图-&<文件名>&"}, File.ReadAllLines(CPerson.MyDir & CPerson.StyleFN))
        ' The preview's fonts can still be drawn after the dialog changed its own, and the chosen
        ' one is the insert text's.
        Assert.True(FirstPreview.GetHeight() > 0)
        Assert.Equal({Chosen, "True"}, {Preview.Name, Preview.Bold.ToString()})
        Assert.Equal({Chosen, "True"}, {CPerson.MyInTextT.TextFont.Name, CPerson.MyInTextT.TextFont.Bold.ToString()})
    End Sub

    <Fact>
    Public Sub J12_NewNameOptionsSubstituteCharactersOrNumberTheRows()
        Dim Folder As String = NewFolder()
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 8, 8, Color.Red), MakePicture(Folder, "b.gif", 8, 8, Color.Red))
        F.TBText.Text = "a:b"
        ' Validating is called directly because only it applies the typed text to the rows. The
        ' colon is not allowed in a file name, and by default it is dropped, so a:b gives ab.
        CallPrivate(F, "TBText_Validating", F.TBText, New CancelEventArgs())
        Assert.Equal("ab.jpg", F.ListView1.Items(0).SubItems(4).Text)

        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("NFNameOpti",
            Sub(D)
                ' TB3 sets what replaces a character that cannot stand in a name, so a:b now
                ' becomes a-b for both rows.
                CType(D, NFNameOpti).TB3.Text = "-"
                CType(D, NFNameOpti).Button1.PerformClick()
            End Sub)
            F.BNameEstab.PerformClick()
        End Using
        Assert.Equal({"a-b.jpg", "a-b.gif"}, NewNames(F))

        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("NFNameOpti",
            Sub(D)
                Dim N As NFNameOpti = CType(D, NFNameOpti)
                N.CheckBox1.Checked = False
                N.TextBox1.Text = "P/N"
                ' With CheckBox1 off the rows are numbered instead. From 7 with 2 digits, the
                ' first row gets 07 and the second 08.
                N.NUDStart.Value = 7
                N.NUDNumber.Value = 2
                N.Button1.PerformClick()
            End Sub)
            F.BNameEstab.PerformClick()
        End Using
        Assert.Equal({"P07.jpg", "P08.gif"}, NewNames(F))
    End Sub

    <Fact>
    Public Sub J13_RefreshRebuildsInsertTextsAndNewNames()
        Dim Folder As String = NewFolder()
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 8, 8, Color.Red), MakePicture(Folder, "b.gif", 8, 8, Color.Red))
        ' The template is set on CPerson without touching the text box, so only the refresh can
        ' bring it to the rows.
        CPerson.MyInTextT.InText = "&<行号>&-&<文件名>&"

        PressToolbar(F, 5)

        Assert.Equal({"1-a", "2-b"}, F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(2).Text).ToArray())
        ' The refresh also rebuilds the new names from the new insert texts, each with its own
        ' file's extension.
        Assert.Equal({"1-a.jpg", "2-b.gif"}, NewNames(F))
    End Sub

    <Fact>
    Public Sub J14_ProcessingSavesEveryRowAndResolvesAClash()
        Dim Folder As String = NewFolder(), Out As String = NewFolder()
        F = StartForm()
        AddFiles(F, MakePicture(Folder, "a.jpg", 80, 60, Color.Red), MakePicture(Folder, "a.gif", 40, 20, Color.Blue))
        ' At 50 percent, a.jpg at 80x60 becomes 40x30 and a.gif at 40x20 becomes 20x10. The sizes
        ' below tell the two saved files apart.
        F.RBPicSize1.Checked = True
        F.NUDPicSize1.Value = 50
        F.RBSaveFormat4.Checked = True
        F.TBPath2.Text = Out
        F.CBAnotSPic.Checked = True

        ' Both rows would be saved as A.BMP in the other folder: the second one is renamed.
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes).Reply("RepetitionF",
            Sub(D)
                Dim R As RepetitionF = CType(D, RepetitionF)
                ' Both members of the clashing group are listed, one row each.
                Assert.Equal(2, R.ListView1.Items.Count)
                R.ListView1.Items(1).Text = "a2"
                R.Button1.PerformClick()
            End Sub).Message(DialogResult.OK).Finish("BornF")
            ' The replies come in queue order: Yes to the first question, the rename dialog, OK to
            ' the next message, and the progress window closed once its Button1 is enabled.
            PressToolbar(F, 3)
            Assert.Equal(0, Answers.Unused)
        End Using

        Dim Saved As String() = Directory.GetFiles(Out).OrderBy(Function(N) N).ToArray()
        ' Names are upper-cased before they are compared, so the test does not depend on the case
        ' the program writes.
        Assert.Equal({"A.BMP", "A2.BMP"}, Saved.Select(Function(N) Path.GetFileName(N).ToUpper()).ToArray())
        Using S As New FileStream(Saved(0), FileMode.Open, FileAccess.Read), First As New Bitmap(S)
            Assert.Equal(New Size(40, 30), First.Size)
            ' Saving format 4 produces a real BMP file, checked through the image's raw format and
            ' not by its extension.
            Assert.Equal(ImageFormat.Bmp.Guid, First.RawFormat.Guid)
        End Using
        Using S As New FileStream(Saved(1), FileMode.Open, FileAccess.Read), Second As New Bitmap(S)
            Assert.Equal(New Size(20, 10), Second.Size)
        End Using
    End Sub

    <Fact>
    Public Sub J15_BatchRenameRenamesOnDiskAfterTheClashIsResolved()
        Dim Folder As String = NewFolder()
        F = StartForm()
        ' All three rows get the default insert text, so all would be renamed 插入文字.jpg.
        AddFiles(F, MakePicture(Folder, "x.jpg", 8, 8, Color.Red), MakePicture(Folder, "y.jpg", 8, 8, Color.Red),
                 MakePicture(Folder, "z.jpg", 8, 8, Color.Red))

        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes).Reply("RepetitionF",
            Sub(D)
                Dim R As RepetitionF = CType(D, RepetitionF)
                ' All three rows are listed, because they share one new name.
                Assert.Equal(3, R.ListView1.Items.Count)
                R.ListView1.Items(0).Text = "one"
                R.ListView1.Items(1).Text = "two"
                R.ListView1.Items(2).Text = "three"
                R.Button1.PerformClick()
            End Sub).Finish("SaveFileNameF")
            F.BNewName.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using

        ' On disk the names are sorted, which puts three before two.
        Assert.Equal({"one.jpg", "three.jpg", "two.jpg"}, Directory.GetFiles(Folder).Select(Function(N) Path.GetFileName(N)).OrderBy(Function(N) N).ToArray())
        ' The rows show the new names in their own order, since the renamed files replace the old
        ' names in column 1.
        Assert.Equal({"one.jpg", "two.jpg", "three.jpg"}, F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(1).Text).ToArray())
    End Sub

    <Fact>
    Public Sub J16_WebPagesHoldEachPictureAndLinkTheirNeighbours()
        Dim Folder As String = NewFolder(), Web As String = NewFolder()
        F = StartForm()
        ' The shipped template holds twelve pictures a page, so eighteen make two pages.
        AddFiles(F, Enumerable.Range(1, 18).Select(Function(I) MakePicture(Folder, "p" & I.ToString("00") & ".jpg", 8, 6, Color.Red)).ToArray())

        ' The save dialog receives a path in the new folder, and each further page is named from
        ' index.htm.
        Using Answers As ModalAnswers = (New ModalAnswers()).Message(DialogResult.Yes) _
                .Reply("DialogForm", Sub(D) ChooseFile(D, Web & "index.htm")).Finish("SaveFileNameF")
            PressToolbar(F, 10)
            Assert.Equal(0, Answers.Unused)
        End Using

        Assert.Equal({"index.htm", "index002.htm"}, Directory.GetFiles(Web).Select(Function(N) Path.GetFileName(N)).OrderBy(Function(N) N).ToArray())
        Dim First As String = File.ReadAllText(Web & "index.htm"), Second As String = File.ReadAllText(Web & "index002.htm")
        For I As Integer = 1 To 12
            ' Each picture is linked by its full original path in the first page.
            Assert.Contains("<img src=""" & Folder & "p" & I.ToString("00") & ".jpg""", First)
        Next
        Assert.Contains("<br>p12 8x6</td>", First)
        ' The first page has no previous page, so that link points to #, and its next link names
        ' the second file.
        Assert.Contains("<a href=""#"">上一页</a> 第1页/共2页 <a href=""" & Web & "index002.htm"">下一页</a>", First)
        For I As Integer = 13 To 18
            Assert.Contains("<br>p" & I & " 8x6</td>", Second)
        Next
        ' Split returns one piece more than there are matches. The second page holds exactly two
        ' empty picture slots whose source is #.
        Assert.Equal(2, Split(Second, "<img src=""#""").Length - 1)
        ' The last page links back to the first file and has no next page.
        Assert.Contains("<a href=""" & Web & "index.htm"">上一页</a> 第2页/共2页 <a href=""#"">下一页</a>", Second)
    End Sub

    <Fact>
    Public Sub J17_TemplateEditorInsertsATagThatItsCheckAccepts()
        Dim Editor As New EstablishWeb
        Editor.Show()
        Application.DoEvents()
        ' The caret is placed right before the closing loop tag, inside the loop, so that is where
        ' the inserted tag ends up.
        Editor.TextBox1.SelectionStart = Editor.TextBox1.Text.IndexOf("<!-- /图片循环 -->")
        Editor.TextBox1.SelectionLength = 0

        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("InsertEditF",
            Sub(D)
                Dim I As InsertEditF = CType(D, InsertEditF)
                ' InsertEditF is opened as a picture field, so the second box is hidden.
                Assert.False(I.NumericUpDown2.Visible)
                I.NumericUpDown1.Value = 3
                I.Button1.PerformClick()
            End Sub)
            Editor.Button3.PerformClick()
            Assert.Equal(0, Answers.Unused)
        End Using
        ' The index is written with two digits: 3 becomes 03.
        Assert.Contains("<!-- 图片文件名03 --><!-- /图片循环 -->", Editor.TextBox1.Text)

        CallPrivate(Editor, "Analysis_Click", Editor.Analysis, EventArgs.Empty)
        Assert.Equal("代码没有任何错误!", Editor.Label1.Text)

        ' While a folder stands in the template's place, neither 保存 nor Yes on closing loses the
        ' edits.
        Dim Template As String = CPerson.MyDir & CPerson.WebTemplateFN, Kept() As Byte = File.ReadAllBytes(Template)
        ' A folder takes the template file's name so that writing it fails. The bytes are kept to
        ' restore it afterwards.
        File.Delete(Template)
        Directory.CreateDirectory(Template)
        Try
            Using Answers As New ModalAnswers(DialogResult.Yes)
                Editor.OKSave.PerformClick()
                Editor.Close()
                ' The first 错误提示 is from 保存. 提示 asks whether to save on closing, and is answered
                ' Yes, and that save fails again.
                Assert.Equal({"错误提示", "提示", "错误提示"}, Answers.Captions)
            End Using
            ' A failed save keeps the editor open, so the edits are not lost.
            Assert.True(Editor.Visible)
        Finally
            ' This runs even when an assertion fails, so the template is always back in place for
            ' the following tests.
            Directory.Delete(Template)
            File.WriteAllBytes(Template, Kept)
        End Try

        ' No is the answer to the save question, so closing discards the edits and the restored
        ' template stays unchanged.
        CloseForm(Editor, DialogResult.No)
    End Sub

    <Fact>
    Public Sub J18_ExportThenImportRestoresEverySetting()
        Dim Settings As String = NewFolder() & "设置.phia"
        F = StartForm()
        F.RBPicSize3.Checked = True
        F.NUDPicSize2.Value = 640
        F.RBEffect6.Checked = True
        F.CBInText.Checked = True
        F.RBResultInT3.Checked = True
        F.CBNewName.Checked = True
        ' IllegText3 has no control on the form, so it is set on CPerson to show that it is
        ' exported as well.
        CPerson.MyNewFNameT.IllegText3 = " "c
        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("DialogForm", Sub(D) ChooseFile(D, Settings))
            PressToolbar(F, 7)
        End Using
        Dim Exported As String = File.ReadAllText(Settings)

        F.RBPicSize4.Checked = True
        F.NUDPicSize2.Value = 100
        F.RBEffect1.Checked = True
        F.CBInText.Checked = False
        F.RBResultInT1.Checked = True
        F.CBNewName.Checked = False
        CPerson.MyNewFNameT.IllegText3 = ":"c
        Using Answers As ModalAnswers = (New ModalAnswers()).Reply("DialogForm", Sub(D) ChooseFile(D, Settings))
            ' Every setting was changed before the import, so each check below can only pass if
            ' the file brought it back.
            PressToolbar(F, 8)
        End Using

        Assert.Equal("导入配置文件完成!", F.StatusBarPanel5.Text)
        Assert.True(F.RBPicSize3.Checked And F.RBEffect6.Checked And F.CBInText.Checked And F.RBResultInT3.Checked And F.CBNewName.Checked)
        Assert.Equal(640D, F.NUDPicSize2.Value)
        Assert.Equal(" "c, CPerson.MyNewFNameT.IllegText3)
        Dim Again As String = NewFolder() & "again.phia"
        CPerson.WriterInstallFile(Again)
        ' Writing the settings again gives the same text, so nothing was lost or changed on the
        ' way through the file.
        Assert.Equal(Exported, File.ReadAllText(Again))
    End Sub

    <Fact>
    Public Sub J19_ExitAsksFirstAndThenWritesTheSettings()
        Dim Install As String = CPerson.MyDir & CPerson.MyInstallFN
        F = StartForm()
        F.NUDPicSize1.Value = 42

        ' Only the question is asked, with both path boxes empty and off as on a first start.
        Using Answers As New ModalAnswers(DialogResult.No)
            ' The answer No cancels the exit. The form stays open and nothing is written.
            F.Close()
            Assert.Equal({"提示"}, Answers.Captions)
        End Using
        Assert.True(F.Visible)
        ' The settings file is written only after Yes. ResetProgram removed any earlier copy
        ' before the test.
        Assert.False(File.Exists(Install))

        Using Answers As New ModalAnswers(DialogResult.Yes)
            F.Close()
            Assert.Equal({"提示"}, Answers.Captions)
        End Using
        Assert.False(F.Visible)
        ' The value of NUDPicSize1 is written under the key PicComp.
        Assert.Contains("PicComp=42", File.ReadAllLines(Install))
    End Sub

    Private Shared Function RowNames(ByVal F As Form1) As String()
        ' Each entry joins the number column and the file name, such as "2c.jpg", so one check
        ' covers both order and numbering.
        Return F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text & I.SubItems(1).Text).ToArray()
    End Function

    Private Shared Function NewNames(ByVal F As Form1) As String()
        ' Column 4 holds each row's new file name with its extension.
        Return F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.SubItems(4).Text).ToArray()
    End Function
End Class
