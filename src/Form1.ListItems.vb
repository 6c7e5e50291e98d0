' Fills and maintains ListView1 as a list of image files, one row per file, with columns for the
' row number, file name, generated insert text, a fixed "是" flag, a computed new name, creation
' and modification times, and a path. Files enter through OpenPathF (folder scan), InFileS
' (append) or InsertFileS (insert at a row), and every row is built by InFile, which uses IsHaveF
' to reject paths already listed. DragLItem and MoveLItem reorder rows by moving only column text,
' so column 0 numbers stay in place, and deletions renumber through NewIndex. BreakItem
' regenerates insert texts and new names from the current CPerson settings, and StatusBarPanel5
' reports progress while Application.DoEvents keeps the form responsive.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '打开文件夹中的文件
    Private Sub OpenPathF(ByVal PathS As String, ByVal IsOpenSon As Boolean, _
                            ByVal IsJPG As Boolean, ByVal IsGIF As Boolean, _
                                ByVal IsBMP As Boolean, ByRef OKInt As Integer, _
                                    ByRef NoInt As Integer, ByRef AllInt As Integer)
        ' Scans PathS for the enabled image types and adds each match through the counting InFileS
        ' overload, recursing into every subfolder when IsOpenSon is set; OKInt, NoInt and AllInt
        ' are ByRef so the totals accumulate across the whole recursion for the caller to report.
        Dim I As Integer
        Dim NameS() As String
        ' Shows the folder being searched, and DoEvents lets the status bar repaint before the
        ' blocking directory calls.
        StatusBarPanel5.Text = "正在搜索:" & PathS
        Application.DoEvents()

        Try

            If IsJPG = True Then
                ' *.JPG and *.JPEG are searched separately; GetFiles matching ignores case on
                ' Windows, and a three-letter extension pattern such as *.JPG also matches longer
                ' extensions that begin with JPG, but not .JPEG.
                NameS = Directory.GetFiles(PathS, "*.JPG")

                If NameS.Length > 0 Then
                    InFileS(NameS, OKInt, NoInt, AllInt)
                End If

                NameS = Directory.GetFiles(PathS, "*.JPEG")

                If NameS.Length > 0 Then
                    InFileS(NameS, OKInt, NoInt, AllInt)
                End If
            End If

            Application.DoEvents()

            If IsGIF = True Then
                NameS = Directory.GetFiles(PathS, "*.GIF")

                If NameS.Length > 0 Then
                    InFileS(NameS, OKInt, NoInt, AllInt)
                End If
            End If

            Application.DoEvents()

            If IsBMP = True Then
                NameS = Directory.GetFiles(PathS, "*.BMP")

                If NameS.Length > 0 Then
                    InFileS(NameS, OKInt, NoInt, AllInt)
                End If
            End If

            Application.DoEvents()

            If IsOpenSon = True Then
                ' Each subfolder is scanned by a recursive call with its own Try, so a failure
                ' inside one subfolder is reported there and this loop goes on with the next one.
                NameS = Directory.GetDirectories(PathS)

                For I = 0 To NameS.Length - 1
                    OpenPathF(NameS(I), IsOpenSon, IsJPG, IsGIF, IsBMP, OKInt, NoInt, AllInt)
                Next
            End If

            Application.DoEvents()

        Catch ee As Exception

            ' An exception here ends the scan of this folder, including its remaining types and
            ' subfolders, while rows already added stay in the list.
            MessageBox.Show(ee.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "搜索路径出错..."

        End Try
    End Sub

    '添加文件
    Private Sub InFileS(ByVal FileName() As String)
        ' Appends the given paths as new rows at the end of the list, selects only the rows just
        ' added, and reports the outcome in the status bar; in this overload AllInt counts
        ' rejected files (missing, duplicate or failing), not the total.
        Dim I As Integer, AllInt As Integer, OKInt As Integer
        Dim tLVItem As ListViewItem, AllStr As String
        OKInt = 0
        AllInt = 0

        ' The bound is fixed at the starting selection count and each pass deselects whatever is
        ' currently first, so every earlier selection is cleared.
        For I = 0 To ListView1.SelectedItems.Count - 1
            Me.ListView1.SelectedItems(0).Selected = False

        Next

        For I = 0 To FileName.Length - 1

            ' Passing the current item count makes the row number and any row-number token match
            ' the position at which the row is appended.
            tLVItem = InFile(FileName(I), ListView1.Items.Count)

            If tLVItem Is Nothing Then

                AllInt = AllInt + 1

            Else

                Me.ListView1.Items.Add(tLVItem)
                tLVItem.Selected = True

                OKInt = OKInt + 1

            End If

            ' Yields to the UI on rows 0, 15, 30 and so on, keeping the form responsive during
            ' large batches.
            If I Mod 15 = 0 Then Application.DoEvents()

        Next

        ' Example: 10 paths with 8 added and 2 rejected give the total, then "成功添加8文件", then
        ' "2文件添加失败"; when all 10 succeed only the total is shown.
        AllStr = "一共打开" & FileName.Length & "个文件"

        If OKInt > 0 And FileName.Length <> OKInt Then
            AllStr = AllStr & ",成功添加" & OKInt & "文件"
        End If

        If AllInt > 0 Then
            AllStr = AllStr & "," & AllInt & "文件添加失败"

        End If

        StatusBarPanel5.Text = AllStr

        StatisticsLV()

    End Sub

    Private Sub InFileS(ByVal FileName() As String, ByRef OKInt As Integer, _
                            ByRef NoInt As Integer, ByRef AllInt As Integer)
        ' Counting variant used by OpenPathF: it adds rows like the other overload but leaves
        ' status text and StatisticsLV to the caller, and here AllInt counts every path seen,
        ' NoInt the rejected ones and OKInt the added ones, each added onto the caller's running
        ' totals.
        Dim I As Integer, tLVItem As ListViewItem

        ' Selections are cleared on every call, so after a folder scan only the rows added by the
        ' most recent call stay selected.
        For I = 0 To ListView1.SelectedItems.Count - 1
            Me.ListView1.SelectedItems(0).Selected = False

        Next

        For I = 0 To FileName.Length - 1
            AllInt = AllInt + 1

            tLVItem = InFile(FileName(I), ListView1.Items.Count)

            If tLVItem Is Nothing Then

                NoInt = NoInt + 1

            Else

                Me.ListView1.Items.Add(tLVItem)
                tLVItem.Selected = True

                OKInt = OKInt + 1

            End If

            If I Mod 15 = 0 Then Application.DoEvents()

        Next

    End Sub

    Private Sub InsertFileS(ByVal FileName() As String, ByVal InsertI As Integer)
        ' Inserts the given paths at row InsertI: items are built first, MoveLItem then shifts the
        ' column text of rows InsertI onward down by the number of successes, appending rows at
        ' the end, and the freed rows receive the new text; rows are not inserted directly, so
        ' column 0 numbers never move.
        Dim I As Integer, AllInt As Integer, OKInt As Integer, tLVItem() As ListViewItem
        Dim NewLVItem As ListViewItem, AllStr As String, J As Integer
        OKInt = 0
        AllInt = 0

        ' Holds only the successful items, packed at the front; slots past OKInt stay Nothing when
        ' some paths fail.
        ReDim tLVItem(FileName.Length - 1)

        For I = 0 To FileName.Length - 1

            ' InsertI + OKInt numbers each item by the row it will finally occupy, so a rejected
            ' path leaves no gap in row-number tokens or sequence names.
            NewLVItem = InFile(FileName(I), InsertI + OKInt)

            If NewLVItem Is Nothing Then

                AllInt = AllInt + 1

            Else

                tLVItem(OKInt) = NewLVItem

                OKInt = OKInt + 1

            End If

            If I Mod 15 = 0 Then Application.DoEvents()

        Next

        If OKInt > 0 Then
            ' Example: 5 rows and 2 successes at InsertI 1 append two rows holding old rows 3 and
            ' 4, then copy rows 2 and 1 down to 4 and 3, freeing rows 1 and 2; when InsertI equals
            ' the row count the appended rows are simply blank.
            MoveLItem(OKInt, InsertI, , False)

            For I = 0 To Me.ListView1.SelectedItems.Count - 1
                Me.ListView1.SelectedItems(0).Selected = False

            Next

            For I = 0 To OKInt - 1
                Me.ListView1.Items(InsertI + I).Selected = True

                For J = 1 To Me.ListView1.Columns.Count - 1
                    ' Only columns 1 onward are copied, so each row keeps its own number and the
                    ' built item objects themselves are discarded.
                    Me.ListView1.Items(InsertI + I).SubItems(J).Text = tLVItem(I).SubItems(J).Text
                Next
            Next

            Me.ListView1.Items(InsertI).Focused = True
        End If

        AllStr = "一共打开" & FileName.Length & "个文件"

        If OKInt > 0 And FileName.Length <> OKInt Then
            AllStr = AllStr & ",成功添加" & OKInt & "文件"
        End If

        If AllInt > 0 Then
            AllStr = AllStr & "," & AllInt & "文件添加失败"

        End If

        StatusBarPanel5.Text = AllStr

        StatisticsLV()

    End Sub

    Private Function InFile(ByVal FileName As String, _
                            ByVal AddIndex As Integer) As ListViewItem
        ' Builds one row for FileName, or returns Nothing: with a message when the file is missing
        ' or an exception occurs, and silently when IsHaveF finds the same path already listed;
        ' AddIndex is the zero-based row the item is meant for.
        Dim NewItem As ListViewItem, NewTime As DateTime, SaveT As DateTime

        StatusBarPanel5.Text = "正在添加文件..."

        Try

            If File.Exists(FileName) Then

                If (File.GetAttributes(FileName) And System.IO.FileAttributes.Directory) = _
                    System.IO.FileAttributes.Directory Then

                    MessageBox.Show("""" & FileName & """为文件夹,无法添加", "错误提示", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    StatusBarPanel5.Text = "添加文件为文件夹"
                    Return Nothing


                Else

                    ' Duplicates return Nothing without a message, so callers count them as
                    ' failures.
                    If IsHaveF(FileName) = -1 Then

                        NewItem = New ListViewItem()

                        '序号
                        NewItem.Text = CStr(AddIndex + 1)

                        ' Timestamps are read once and handed to the InTextS overload that takes
                        ' them, so the template fill does not touch the file again.
                        NewTime = File.GetCreationTime(FileName)
                        SaveT = File.GetLastWriteTime(FileName)

                        '原始文件
                        NewItem.SubItems.Add(Path.GetFileName(FileName))
                        NewItem.SubItems.Add(InTextS(FileName, AddIndex, NewTime, SaveT))
                        NewItem.SubItems.Add("是")
                        ' The new name is derived from column 1 and the insert text in column 2,
                        ' so both must already be added.
                        NewItem.SubItems.Add(SetNewFName(NewItem.SubItems(1).Text, _
                                                        NewItem.SubItems(2).Text, AddIndex))
                        ' The format "yyyy-M-d HH:mm:ss" writes month and day without leading
                        ' zeros and uses a 24-hour clock.
                        NewItem.SubItems.Add(NewTime.ToString("yyyy-M-d HH:mm:ss"))
                        NewItem.SubItems.Add(SaveT.ToString("yyyy-M-d HH:mm:ss"))
                        ' Column 7 must join with column 1 into the full path, because IsHaveF and
                        ' SetAllText rebuild the path by concatenating the two with nothing
                        ' between.
                        NewItem.SubItems.Add(CPerson.GetIncPath(Path.GetDirectoryName(FileName)))

                        StatusBarPanel5.Text = "成功添加文件"
                        Return NewItem

                    Else

                        Return Nothing


                    End If

                End If

            Else

                MessageBox.Show("无法找到""" & FileName & """文件,请确定正确位置", _
                                        "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                StatusBarPanel5.Text = "找不到文件"
                Return Nothing


            End If

        Catch ee As Exception

            MessageBox.Show(ee.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "添加文件失败"
            Return Nothing

        End Try

    End Function

    Private Sub BreakItem()

        ' SetAllText already rebuilds names when they come from the text, so the name pass below
        ' runs only in the other mode, giving exactly one name pass either way.
        SetAllText()

        If CPerson.MyNewFNameT.IsFromText = False Then

            SetAllNFName()

        End If
    End Sub

    Private Function SetAllText()
        Dim tLVIem As ListViewItem

        StatusBarPanel5.Text = "正在重新生成的插入文字..."

        For Each tLVIem In ListView1.Items

            ' The path is rebuilt from column 7 plus column 1, and the two-argument InTextS
            ' rereads timestamps from disk for each row.
            tLVIem.SubItems(2).Text = InTextS(tLVIem.SubItems(7).Text & tLVIem.SubItems(1).Text, tLVIem.Index)
            StatusBarPanel5.Text = "正在重新生成的插入文字,第" & tLVIem.Index + 1 & "个..."
            If tLVIem.Index Mod 15 = 0 Then Application.DoEvents()

        Next

        StatusBarPanel5.Text = "重新生成的插入文字完成"


        Application.DoEvents()

        ' Names follow the insert text only in this mode, so they must be rebuilt after the texts
        ' change.
        If CPerson.MyNewFNameT.IsFromText = True Then

            SetAllNFName()

        End If
    End Function

    '计算插入文本
    Private Function InTextS(ByVal FileName As String, ByVal ItemIndex As Integer) As String
        ' Fills the insert-text template from CPerson.MyInTextT.InText, reading creation or
        ' modification times from disk only when their tokens appear; an empty template is
        ' returned as is. Example: template "&<行号>&-&<文件名>&&<扩展文>&" for photo.jpg at ItemIndex 2
        ' gives "3-photo.JPG".
        Dim NewTime As DateTime, StrInT As String
        StatusBarPanel5.Text = "正在处理插入文字..."

        Try

            If File.Exists(FileName) Then

                StrInT = CPerson.MyInTextT.InText

                If StrInT <> "" Then

                    ' The row token uses the one-based number, matching column 0.
                    StrInT = StrInT.Replace("&<行号>&", CStr(ItemIndex + 1))

                    If StrInT.LastIndexOf("&<文件名>&") <> -1 Then
                        StrInT = StrInT.Replace("&<文件名>&", Path.GetFileNameWithoutExtension(FileName))
                    End If

                    If StrInT.LastIndexOf("&<扩展文>&") <> -1 Then
                        StrInT = StrInT.Replace("&<扩展文>&", Path.GetExtension(FileName).ToUpper())
                    End If

                    If StrInT.LastIndexOf("&<创建日期>&") <> -1 Or StrInT.LastIndexOf("&<创建时间>&") <> -1 Then
                        ' Date and time tokens share a single disk read of the creation time.
                        NewTime = File.GetCreationTime(FileName)
                        StrInT = StrInT.Replace("&<创建日期>&", NewTime.ToString("yyyy-M-d"))
                        StrInT = StrInT.Replace("&<创建时间>&", NewTime.ToString("HH:mm:ss"))
                    End If

                    If StrInT.LastIndexOf("&<修改日期>&") <> -1 Or StrInT.LastIndexOf("&<修改时间>&") <> -1 Then
                        NewTime = File.GetLastWriteTime(FileName)
                        StrInT = StrInT.Replace("&<修改日期>&", NewTime.ToString("yyyy-M-d"))
                        StrInT = StrInT.Replace("&<修改时间>&", NewTime.ToString("HH:mm:ss"))
                    End If

                    ' Current date and time tokens are filled on every call, so regenerating later
                    ' can produce different text.
                    StrInT = StrInT.Replace("&<当前日期>&", Date.Today.ToString("yyyy-M-d"))
                    StrInT = StrInT.Replace("&<当前时间>&", Now.ToString("HH:mm:ss"))
                End If

                StatusBarPanel5.Text = "插入文字处理完成"
                Return StrInT


            Else

                MessageBox.Show("无法找到""" & FileName & """文件,请确定正确位置" & Chr(13) & Chr(10) & _
                                "注:文件将从列表中删除", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                StatusBarPanel5.Text = "找不到文件"
                ' A file that no longer exists is removed from the list by DelItem, which also
                ' renumbers the rows below it.
                DelItem(ItemIndex)

            End If

        Catch ee As Exception

            MessageBox.Show(ee.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "无法处理插入文字"
            Return ""

        End Try

    End Function

    Private Function InTextS(ByVal FileName As String, ByVal ItemIndex As Integer, _
                                 ByVal NewFT As DateTime, ByVal SaveFT As DateTime) As String
        ' Same token rules as the other overload, but the times come from NewFT and SaveFT, so
        ' this overload neither checks that the file exists nor reads it; any exception yields an
        ' empty string.
        Dim StrInT As String
        StatusBarPanel5.Text = "正在处理插入文字..."

        Try
            StrInT = CPerson.MyInTextT.InText

            If StrInT <> "" Then

                StrInT = StrInT.Replace("&<行号>&", CStr(ItemIndex + 1))

                If StrInT.LastIndexOf("&<文件名>&") <> -1 Then
                    StrInT = StrInT.Replace("&<文件名>&", Path.GetFileNameWithoutExtension(FileName))
                End If

                If StrInT.LastIndexOf("&<扩展文>&") <> -1 Then
                    StrInT = StrInT.Replace("&<扩展文>&", Path.GetExtension(FileName).ToUpper())
                End If

                StrInT = StrInT.Replace("&<创建日期>&", NewFT.ToString("yyyy-M-d"))
                StrInT = StrInT.Replace("&<创建时间>&", NewFT.ToString("HH:mm:ss"))

                StrInT = StrInT.Replace("&<修改日期>&", SaveFT.ToString("yyyy-M-d"))
                StrInT = StrInT.Replace("&<修改时间>&", SaveFT.ToString("HH:mm:ss"))

                StrInT = StrInT.Replace("&<当前日期>&", Date.Today.ToString("yyyy-M-d"))
                StrInT = StrInT.Replace("&<当前时间>&", Now.ToString("HH:mm:ss"))

            End If

            StatusBarPanel5.Text = "插入文字处理完成"

            Return StrInT


        Catch ee As Exception

            MessageBox.Show(ee.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            StatusBarPanel5.Text = "无法处理插入文字"
            Return ""

        End Try

    End Function

    '计算新文件名
    Private Function SetAllNFName()
        ' Recomputes column 4 for every row from its file name, its current insert text and its
        ' position, so sequence numbers follow the present row order.
        Dim I As Integer

        StatusBarPanel5.Text = "正在重新生成的文件名..."

        For I = 0 To Me.ListView1.Items.Count - 1
            Me.ListView1.Items(I).SubItems(4).Text = _
                            SetNewFName(Me.ListView1.Items(I).SubItems(1).Text, _
                            Me.ListView1.Items(I).SubItems(2).Text, I)
            StatusBarPanel5.Text = "正在重新生成的文件名,第" & I + 1 & "个..."
            If I Mod 15 = 0 Then Application.DoEvents()

        Next

        StatusBarPanel5.Text = "重新生成的文件名完成"

    End Function

    Private Function SetNewFName(ByVal FileName As String, _
                                    ByVal SInTextS As String, ByVal ItemIndex As Integer) As String
        ' Returns a new name plus the original extension of FileName in its original case: with
        ' IsFromText set and a non-empty template the name is the insert text made usable,
        ' otherwise the NewFName pattern with a sequence number.
        Dim KzmS, NewFName As String

        KzmS = Path.GetExtension(FileName)
        NewFName = ""

        If CPerson.MyNewFNameT.IsFromText = True And _
                CPerson.MyInTextT.InText <> "" Then
            NewFName = SInTextS

            ' Each of the nine characters Windows forbids in file names (\ / : * ? " < > |) is
            ' replaced by its configured substitute, and a substitute equal to the character
            ' itself means it is removed; the steps run in this fixed order, each on the previous
            ' result.
            If CPerson.MyNewFNameT.IllegText1 = Chr(92) Then
                NewFName = NewFName.Replace(Chr(92), "")
            Else
                NewFName = NewFName.Replace(Chr(92), CPerson.MyNewFNameT.IllegText1)
            End If

            If CPerson.MyNewFNameT.IllegText2 = Chr(47) Then

                NewFName = NewFName.Replace(Chr(47), "")
            Else
                NewFName = NewFName.Replace(Chr(47), CPerson.MyNewFNameT.IllegText2)

            End If

            If CPerson.MyNewFNameT.IllegText3 = Chr(58) Then

                NewFName = NewFName.Replace(Chr(58), "")
            Else
                NewFName = NewFName.Replace(Chr(58), CPerson.MyNewFNameT.IllegText3)

            End If

            If CPerson.MyNewFNameT.IllegText4 = Chr(42) Then

                NewFName = NewFName.Replace(Chr(42), "")
            Else
                NewFName = NewFName.Replace(Chr(42), CPerson.MyNewFNameT.IllegText4)

            End If

            If CPerson.MyNewFNameT.IllegText5 = Chr(63) Then

                NewFName = NewFName.Replace(Chr(63), "")
            Else
                NewFName = NewFName.Replace(Chr(63), CPerson.MyNewFNameT.IllegText5)

            End If

            If CPerson.MyNewFNameT.IllegText6 = Chr(34) Then

                NewFName = NewFName.Replace(Chr(34), "")
            Else
                NewFName = NewFName.Replace(Chr(34), CPerson.MyNewFNameT.IllegText6)

            End If

            If CPerson.MyNewFNameT.IllegText7 = Chr(60) Then

                NewFName = NewFName.Replace(Chr(60), "")
            Else
                NewFName = NewFName.Replace(Chr(60), CPerson.MyNewFNameT.IllegText7)

            End If

            If CPerson.MyNewFNameT.IllegText8 = Chr(62) Then

                NewFName = NewFName.Replace(Chr(62), "")
            Else
                NewFName = NewFName.Replace(Chr(62), CPerson.MyNewFNameT.IllegText8)

            End If

            If CPerson.MyNewFNameT.IllegText9 = Chr(124) Then

                NewFName = NewFName.Replace(Chr(124), "")
            Else
                NewFName = NewFName.Replace(Chr(124), CPerson.MyNewFNameT.IllegText9)

            End If

        Else


            ' This branch also runs when IsFromText is set but the insert-text template is empty.
            NewFName = CPerson.MyNewFNameT.NewFName

            Dim FNStr As String, FNNoI As Integer

            FNStr = ""

            ' FNNumber zeros form a custom numeric format that pads the sequence number.
            For FNNoI = 1 To CPerson.MyNewFNameT.FNNumber

                FNStr = FNStr & "0"

            Next

            ' Example: pattern "IMG_/N", FNNumber 3, FNStart 1 and ItemIndex 4 give "IMG_005"
            ' before the extension; a number longer than the zeros prints in full, and FNNumber 0
            ' leaves an empty format that prints the plain number.
            FNNoI = CPerson.MyNewFNameT.FNStart + ItemIndex
            NewFName = NewFName.Replace("/N", FNNoI.ToString(FNStr))
        End If

        Return NewFName & KzmS

    End Function

    '列表项移动
    Private Function DragLItem(ByVal DragI As Integer)
        ' Moves all selected rows into one consecutive block landing just before row DragI, or at
        ' the end when DragI is -1, keeping their order. It walks the selection by index, shifts
        ' the unselected rows lying between selected ones with MoveLItem, clones each selected
        ' row, and finally writes the clones' text into the block. Example: rows A to E with B
        ' selected and DragI 4 give A C D B E.
        Dim TLItem As ListViewItem, IIndex As Integer, DragISURi As Integer, TLVItemR() As ListViewItem
        Dim TargetTIRI As Integer, SelectedI As Integer, J As Integer, AllI As Integer, K As Integer
        Dim SIIInsertB As Boolean, MoveUpB As Boolean, SIIEnd As Integer

        ' DragISURi is the landing row, lowered once per selected row above it because removing
        ' that row pulls the landing point up; SelectedI counts rows gathered; AllI is the length
        ' of the current run; TargetTIRI and SIIEnd mark unselected rows awaiting a shift; MoveUpB
        ' gives its direction; SIIInsertB says one is pending.
        SIIInsertB = False

        If DragI = -1 Then
            DragISURi = Me.ListView1.Items.Count
        Else
            DragISURi = DragI
        End If

        TargetTIRI = DragISURi

        MoveUpB = False
        SIIEnd = -1

        ReDim TLVItemR(Me.ListView1.SelectedItems.Count - 1)

        For Each TLItem In Me.ListView1.SelectedItems

            IIndex = TLItem.Index

            ' Selected row above the landing point: a consecutive one extends the run, while a gap
            ' first flushes the previous run by shifting the rows between them up.
            If IIndex < DragISURi + SelectedI Then
                TLItem.Selected = False

                If TargetTIRI + AllI = TLItem.Index Then

                    AllI = AllI + 1

                Else

                    If SIIInsertB = True Then

                        MoveLItem(SelectedI, TargetTIRI + AllI, TLItem.Index - 1, MoveUpB)
                        AllI = 0

                    End If

                    SIIInsertB = True
                    MoveUpB = True
                    TargetTIRI = TLItem.Index
                    AllI = AllI + 1
                End If

                TLVItemR(SelectedI) = TLItem.Clone

                SelectedI = SelectedI + 1
                DragISURi = DragISURi - 1

            ElseIf IIndex = DragISURi + SelectedI Then

                ' A row already at the landing point while nothing is gathered stays put and the
                ' landing point moves past it; otherwise it joins the block after any pending
                ' upward shift is flushed.
                If SelectedI = 0 Then

                    DragISURi = DragISURi + 1

                Else

                    If SIIInsertB = True Then

                        MoveLItem(SelectedI, TargetTIRI + AllI, TLItem.Index - 1, MoveUpB)
                        SIIInsertB = False
                        AllI = 0

                    End If

                    TLVItemR(SelectedI) = TLItem.Clone
                    SelectedI = SelectedI + 1

                End If

                TargetTIRI = DragISURi + SelectedI

            ElseIf IIndex > DragISURi + SelectedI Then
                ' Selected row below the landing point: the unselected rows between the landing
                ' point and it must shift down to make room.
                TLItem.Selected = False

                If SIIEnd + AllI + 1 = TLItem.Index Then

                    AllI = AllI + 1

                Else

                    If SIIInsertB = True Then

                        If MoveUpB = True Then

                            ' An upward shift left pending by rows above is flushed before
                            ' switching to downward mode.
                            MoveLItem(SelectedI, TargetTIRI + AllI, DragISURi + SelectedI - 1, MoveUpB)
                            TargetTIRI = DragISURi + SelectedI
                            AllI = 0
                        Else

                            MoveLItem(AllI, TargetTIRI, SIIEnd, MoveUpB)
                            TargetTIRI = TargetTIRI + AllI
                            AllI = 0
                        End If

                    End If

                    SIIInsertB = True
                    SIIEnd = TLItem.Index - 1
                    MoveUpB = False
                    AllI = AllI + 1

                End If

                TLVItemR(SelectedI) = TLItem.Clone
                SelectedI = SelectedI + 1

            End If

        Next

        ' Flushes the last pending shift in whichever direction is still open.
        If SIIInsertB = True Then

            If MoveUpB = True Then

                MoveLItem(SelectedI, TargetTIRI + AllI, DragISURi + SelectedI - 1, MoveUpB)
            Else

                ' Example: rows A to E with D selected and DragI 1 shift rows 1 and 2 down to 2
                ' and 3, then D's text lands in row 1, giving A D B C E.
                MoveLItem(AllI, TargetTIRI, SIIEnd, MoveUpB)
            End If

        End If

        If SelectedI > 0 Then
            ' J is still 0 here, so focus goes to the first row of the landed block.
            Me.ListView1.Items(DragISURi + J).Focused = True

            For J = 0 To SelectedI - 1
                For K = 1 To Me.ListView1.Columns.Count - 1
                    ' Only columns 1 onward are written, so the column 0 numbers keep running down
                    ' the list unchanged.
                    Me.ListView1.Items(DragISURi + J).SubItems(K).Text = TLVItemR(J).SubItems(K).Text

                Next

                Me.ListView1.Items(DragISURi + J).Selected = True

            Next

        End If

    End Function

    '列表项移动
    Private Function MoveLItem(ByVal MoveI As Integer, ByVal SItemI As Integer, _
                                Optional ByVal EItemI As Integer = -1, _
                                 Optional ByVal MoveUp As Boolean = False)
        ' Copies the column text of rows SItemI to EItemI by MoveI positions, up when MoveUp is
        ' set and down otherwise, with EItemI -1 meaning the last row; row objects and column 0
        ' stay put, and vacated rows keep their old text for the caller to overwrite. Nothing
        ' happens when MoveI is 0 or the range is reversed.
        Dim I As Integer, MoveC As Integer, J As Integer, SItem As ListViewItem, CItem As ListViewItem
        Dim ItemC As Integer
        If (SItemI > EItemI And EItemI <> -1) Or MoveI = 0 Then Exit Function

        If MoveUp = True Then
            ' Moving up needs a row above SItemI, and the shift is then capped at SItemI + 1.
            If SItemI <= 0 Then Exit Function
            If EItemI = -1 Then EItemI = Me.ListView1.Items.Count - 1

            If MoveI - SItemI - 1 > 0 Then
                MoveI = MoveI - (MoveI - SItemI - 1)
            End If

            ' Ascending order works because every destination lies above its source, so each row
            ' is read before a later step overwrites it.
            For I = SItemI To EItemI
                SItem = Me.ListView1.Items(I - MoveI)
                CItem = Me.ListView1.Items(I)

                For J = 1 To CItem.SubItems.Count - 1
                    SItem.SubItems(J).Text = CItem.SubItems(J).Text
                Next

            Next

        Else

            ' Moving down past the last row appends rows first: MoveC is MoveI when EItemI is -1,
            ' else MoveI minus the free rows below EItemI. Example: 5 rows, rows 1 to 3 down by 2
            ' give MoveC 1 and EItemI 2; row 5 is appended holding row 3, then rows 2 and 1 go to
            ' 4 and 3.
            If EItemI = -1 Or EItemI + MoveI >= Me.ListView1.Items.Count Then

                If EItemI = -1 Then

                    MoveC = MoveI
                    EItemI = Me.ListView1.Items.Count - MoveI - 1

                Else

                    MoveC = MoveI - (Me.ListView1.Items.Count - EItemI - 1)
                    EItemI = EItemI - MoveC

                End If

                For I = 1 To MoveC
                    ItemC = Me.ListView1.Items.Count
                    ' An appended row is numbered Count + 1 in column 0 and takes the text of the
                    ' row MoveI above it, or blanks when that row lies before SItemI.
                    CItem = Me.ListView1.Items.Add(CStr(ItemC + 1))

                    If ItemC - MoveI >= SItemI Then

                        SItem = Me.ListView1.Items(ItemC - MoveI)

                        For J = 1 To Me.ListView1.Columns.Count - 1
                            CItem.SubItems.Add(SItem.SubItems(J).Text)
                        Next

                    Else

                        For J = 1 To Me.ListView1.Columns.Count - 1
                            CItem.SubItems.Add("")
                        Next

                    End If
                Next

            End If


            ' Descending order reads each source row before a copy lands on it.
            For I = EItemI To SItemI Step -1
                CItem = Me.ListView1.Items(I + MoveI)
                SItem = Me.ListView1.Items(I)

                For J = 1 To Me.ListView1.Columns.Count - 1
                    CItem.SubItems(J).Text = SItem.SubItems(J).Text
                Next

            Next

        End If

    End Function

    Private Sub DelItem(ByVal DelInt As Integer)

        ' Removes the row at DelInt, renumbers the rows from that position and refreshes the
        ' statistics.
        StatusBarPanel5.Text = "删除文件..."

        If Me.ListView1.Items.Count >= DelInt And DelInt > -1 Then

            Me.ListView1.Items.RemoveAt(DelInt)
            NewIndex(DelInt)

        End If

        StatusBarPanel5.Text = "文件删除完毕"

        StatisticsLV()

    End Sub

    '删除所选条目
    Private Sub DelSeleItems()
        Dim SeNum As Integer, SeIndex As Integer

        If Me.ListView1.SelectedIndices.Count > 0 Then

            If MessageBox.Show("确实要从列表中删除所选文件吗", "提示", MessageBoxButtons.YesNo) = _
                                                        DialogResult.Yes Then


                StatusBarPanel5.Text = "删除所选文件..."

                ' The lowest selected index is saved first, because renumbering from it covers
                ' every row that moves up.
                SeIndex = Me.ListView1.SelectedIndices(0)

                ' The count is fixed at the starting selection size and each pass removes whatever
                ' is now the first selected row, since SelectedIndices shrinks with every removal;
                ' afterwards SeNum equals the number removed.
                For SeNum = 0 To Me.ListView1.SelectedIndices.Count - 1

                    Me.ListView1.Items.RemoveAt(Me.ListView1.SelectedIndices(0))

                Next

                NewIndex(SeIndex)

                StatisticsLV()

                StatusBarPanel5.Text = "删除 " & SeNum & " 个文件!"

            End If

        End If

    End Sub

    '重新计算列表项的序号位置
    Private Sub NewIndex(ByVal Index As Integer)
        ' Rewrites the one-based numbers from Index to the end. Nothing changes when no row
        ' remains or Index is past the end.
        Dim J As Integer

        If Me.ListView1.Items.Count > 0 And Me.ListView1.Items.Count > Index Then

            For J = Index To Me.ListView1.Items.Count - 1
                Me.ListView1.Items(J).Text = J + 1
            Next

        End If

    End Sub

    '查找是否已经添加,存在时返回序列值,
    Private Function IsHaveF(ByVal FileName As String) As Integer
        ' Returns the first row index whose column 7 joined to column 1 equals the trimmed path,
        ' ignoring case, or -1 when nothing matches or the list is empty.
        Dim I As Integer, OnF As String
        IsHaveF = -1
        If Me.ListView1.Items.Count > 0 Then
            OnF = Trim(FileName).ToUpper
            For I = 0 To Me.ListView1.Items.Count - 1
                If OnF = (Me.ListView1.Items(I).SubItems(7).Text & Me.ListView1.Items(I).SubItems(1).Text).ToUpper Then
                    IsHaveF = I
                    Exit For
                End If
            Next
        End If

    End Function

    '分析打开的文件是否符合条件
    Private Function FileNameAnaly(ByVal FileName As String) As Integer
        ' Classifies a path by extension, compared in upper case: 1 for .JPG or .JPEG, 2 for .GIF,
        ' 3 for .BMP, -1 for other extensions or any exception. A path that File.Exists rejects
        ' never assigns the result, so the Integer default 0 is returned.
        Dim KzmS As String

        Try
            ' Determine if the path is a directory or File
            If File.Exists(FileName) Then
                ' Get the file attributes for file
                Dim attr As System.IO.FileAttributes
                attr = File.GetAttributes(FileName)

                If (attr = System.IO.FileAttributes.Directory) Then

                    '非法选择,文件不能是是文件夹
                    FileNameAnaly = -1

                Else

                    KzmS = Path.GetExtension(FileName).ToUpper

                    If KzmS = ".JPG" Then

                        FileNameAnaly = 1

                    ElseIf KzmS = ".JPEG" Then
                        FileNameAnaly = 1

                    ElseIf KzmS = ".GIF" Then

                        FileNameAnaly = 2

                    ElseIf KzmS = ".BMP" Then

                        FileNameAnaly = 3

                    Else

                        FileNameAnaly = -1

                    End If
                End If

            End If
        Catch ee As Exception

            MessageBox.Show(ee.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            FileNameAnaly = -1

        End Try

    End Function


End Class
