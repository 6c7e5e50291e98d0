''' <summary>
''' Edits a web page template in a text box, loading it at startup from MyDir &amp; WebTemplateFN
''' and writing it back to that same path. Insert buttons add comment-style tags through InText,
''' some after asking InsertEditF for numbers. Checks and saves go through CPerson.AnalysisWebText,
''' whose Boolean result and error text together decide whether to save, ask the user, or refuse.
''' OpenFileTo and SaveFileTo do all reading and writing with the system default encoding. IsModi
''' records any text change since the load, and IsButColse marks a close that follows a completed
''' save, so the Closing handler asks about unsaved edits only when needed.
''' </summary>
Public Class EstablishWeb

    Public Sub New()
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    ''' <summary>
    ''' Reads the whole file into TextBox1 and reports progress and outcome in Label1; on any
    ''' exception it shows the message and returns False, and every caller ignores the result.
    ''' </summary>
    Private Function OpenFileTo(ByVal FName As String) As Boolean
        Try
            Me.Label1.Text = "正在从文件:" & FName & "载入模板..."
            ' SaveFileTo writes with the same Encoding.Default, so a template is written back in
            ' the code page it was read with.
            Dim sr As New System.IO.StreamReader(FName, System.Text.Encoding.Default)
            Me.TextBox1.Text = sr.ReadToEnd
            sr.Close()
            Me.Label1.Text = "从文件:" & FName & "载入模板完成!"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Label1.Text = "从文件:" & FName & "载入模板失败!"
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the template was written.
    ''' </summary>
    Private Function SaveFileTo(ByVal FName As String) As Boolean
        ' Holds the attributes read before writing, so they can be put back after the write.
        Dim lFileAttributes As IO.FileAttributes
        ' True only when the read-only flag was cleared here, which decides whether the attributes
        ' are restored at the end.
        Dim lbSetAttributes As Boolean = False
        Try

            ' A missing file makes GetAttributes raise FileNotFoundException, which the inner Try
            ' swallows so the writer below simply creates the file.
            Try
                ' Obtain the file's original attributes.
                lFileAttributes = IO.File.GetAttributes(FName)

                ' Each branch tests its own flag, so a read-only file that also has other flags,
                ' such as Archive, is still made writable.
                Select Case True
                    ' See if the file's attributes indicate it is a sub-directory.
                    Case (lFileAttributes And IO.FileAttributes.Directory) = IO.FileAttributes.Directory
                        MessageBox.Show("请将""" & FName & """文件夹删除或改变,否则无法保存样式", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Leaves the result unset, so the function returns False: OKSave keeps the
                        ' form open and the Closing handler cancels the close.
                        Exit Function

                        ' See if the file's attributes indicate it is read-only.
                    Case (lFileAttributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly

                        ' Temporarily remove the file's read-only attribute.
                        IO.File.SetAttributes(FName, IO.FileAttributes.Archive)
                        ' Set flag to restore the file's attributes.
                        lbSetAttributes = True

                End Select
            Catch exc As IO.FileNotFoundException

            End Try

            ' Append is False, so an existing file is overwritten, not extended.
            Dim sw As New System.IO.StreamWriter(FName, False, System.Text.Encoding.Default)
            sw.Write(Me.TextBox1.Text)
            sw.Close()
            ' Set only after Close succeeds, so an exception while opening, writing or closing
            ' leaves the result False.
            SaveFileTo = True

        Catch ex As Exception
            ' Errors are shown here and not rethrown; the function then returns False.
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Outside the outer Try, so the original attributes, read-only included, come back whether
        ' or not the write succeeded.
        If lbSetAttributes Then
            ' Restore the file's original attributes.
            IO.File.SetAttributes(FName, lFileAttributes)
        End If
    End Function

    ''' <summary>
    ''' Setting TextBox1.Text in OpenFileTo fires TextChanged, which sets IsModi; clearing it
    ''' afterwards keeps the freshly loaded template from counting as modified.
    ''' </summary>
    Private Sub EstablishWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '打开文件
        Me.OpenFileTo(MyDir & WebTemplateFN)
        Me.IsModi = False
        ' Replaces the load result in Label1 with the ready text; a failed load is still reported
        ' by its message box.
        Me.Label1.Text = "就绪"
    End Sub

    ''' <summary>
    ''' Set by OKSave just before closing after a successful save, so the Closing handler does not
    ''' ask again about the same changes.
    ''' </summary>
    Private IsButColse As Boolean = False

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Built with False, unlike the single-tag buttons; this button reads both NumericUpDown1
        ' and NumericUpDown2 from it.
        Dim InsertEdit As New InsertEditF(False)

        MyBase.AddOwnedForm(InsertEdit)

        ' Example: with 5 images and 3 loops the numbers add 1 + 1, giving 29, the index just
        ' after the first line break; the same CStr conversion is used when joining the numbers
        ' into the tag, so the lengths match the inserted digits.
        If InsertEdit.ShowDialog() = DialogResult.OK Then
            ' The loop tag is inserted as an opening and closing pair with an empty line between
            ' them. The caret goes to that line: 27 characters of the opening tag and its line
            ' end, besides the two numbers.
            InText(Me.TextBox1, "<!-- 图片循环 图片数量=" & InsertEdit.NumericUpDown1.Value & " 循环数量=" & InsertEdit.NumericUpDown2.Value & " -->" & vbNewLine & vbNewLine & "<!-- /图片循环 -->", _
                   27 + CStr(InsertEdit.NumericUpDown1.Value).Length + CStr(InsertEdit.NumericUpDown2.Value).Length)
        End If
        ' Disposed after its values are read, whichever button closed the dialog.
        InsertEdit.Dispose()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)

        If InsertEdit.ShowDialog = DialogResult.OK Then
            ' The "00" format pads the number to two digits, so 3 becomes "03" while 12 stays
            ' "12"; single tags pass -1 as the offset.
            InText(Me.TextBox1, "<!-- 图片路径" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Same dialog and two-digit numbering as Button2; only the tag text differs.
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)

        If InsertEdit.ShowDialog = DialogResult.OK Then
            InText(Me.TextBox1, "<!-- 图片文件名" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)
        If InsertEdit.ShowDialog = DialogResult.OK Then
            InText(Me.TextBox1, "<!-- 图片文件夹" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)
        If InsertEdit.ShowDialog = DialogResult.OK Then
            InText(Me.TextBox1, "<!-- 图片扩展名" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)
        If InsertEdit.ShowDialog = DialogResult.OK Then
            InText(Me.TextBox1, "<!-- 图片类型" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)
        If InsertEdit.ShowDialog = DialogResult.OK Then
            InText(Me.TextBox1, "<!-- 图片高度" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim InsertEdit As New InsertEditF(True)
        MyBase.AddOwnedForm(InsertEdit)
        If InsertEdit.ShowDialog = DialogResult.OK Then
            InText(Me.TextBox1, "<!-- 图片宽度" & InsertEdit.NumericUpDown1.Value.ToString("00") & " -->", -1)
        End If
        InsertEdit.Dispose()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' 15 is the 13 characters of the opening tag plus the 2 of vbNewLine, the same measure
        ' Button1 uses, pointing at the empty line between the pair.
        InText(Me.TextBox1, "<!-- 分页列表 -->" & vbNewLine & vbNewLine & "<!-- /分页列表 -->", 15)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Tags without a number go in directly, with no dialog.
        InText(Me.TextBox1, "<!-- 页面路径 -->", -1)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        InText(Me.TextBox1, "<!-- 页码 -->", -1)
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        InText(Me.TextBox1, "<!-- 总页数 -->", -1)
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        InText(Me.TextBox1, "<!-- 当前页数 -->", -1)
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        InText(Me.TextBox1, "<!-- 上一页 -->", -1)
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        InText(Me.TextBox1, "<!-- 下一页 -->", -1)
    End Sub


    Private Sub OpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenFile.Click
        If Me.OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' The new text fires TextChanged and marks the form modified, so closing afterwards
            ' offers to save it over the stored template, not back to the opened file.
            Me.OpenFileTo(Me.OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub OKSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKSave.Click

        Me.Label1.Text = "正在分析代码..."
        Dim Txt, ErrTxt As String
        ' Only the analysis sees the trimmed text; SaveFileTo writes TextBox1.Text as it stands.
        Txt = Me.TextBox1.Text.Trim
        Dim Act As Boolean
        Dim Iz As New CodePredicable

        ' Three outcomes: False refuses to save and shows ErrTxt; True with empty ErrTxt saves at
        ' once; True with error text lets the user decide.
        If CPerson.AnalysisWebText(Txt, ErrTxt, Iz) Then

            ' In VB a Nothing string also equals "", so a Nothing ErrTxt counts as no errors.
            If ErrTxt = "" Then
                Act = True
            Else
                If MessageBox.Show("代码出现以下错误:" & vbNewLine & ErrTxt & vbNewLine & "是否继续保存?", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Act = True
                Else
                    Act = False
                End If

            End If

            If Act Then
                '保存文件
                ' A failed save keeps the form open with its edits.
                If Me.SaveFileTo(MyDir & WebTemplateFN) Then
                    ' Set before Close so the Closing handler skips its prompt, since the changes
                    ' are already on disk.
                    Me.IsButColse = True
                    Me.Close()
                End If
            Else
                Me.Label1.Text = "放弃保存!"
            End If
        Else
            Me.Label1.Text = "代码出现错误!"
            MessageBox.Show("代码出现以下错误:" & vbNewLine & ErrTxt, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Same checks as OKSave, but writes a copy to a path chosen in SaveFileDialog1 and keeps the
    ''' form open; IsModi is not cleared, so closing still asks about saving to the stored template.
    ''' </summary>
    Private Sub SaveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTo.Click
        Me.Label1.Text = "正在分析代码..."
        Dim Txt, ErrTxt As String
        Txt = Me.TextBox1.Text.Trim
        Dim Act As Boolean
        Dim Iz As New CodePredicable
        If CPerson.AnalysisWebText(Txt, ErrTxt, Iz) Then
            If ErrTxt = "" Then
                Act = True
            Else
                If MessageBox.Show("代码出现以下错误:" & vbNewLine & ErrTxt & vbNewLine & "是否继续保存?", "提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Act = True
                Else
                    Act = False
                End If

            End If
            If Act Then
                If Me.SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    Me.Label1.Text = "正在保存模板..."
                    ' On failure Label1 keeps the saving text; SaveFileTo has already shown the
                    ' error.
                    If Me.SaveFileTo(Me.SaveFileDialog1.FileName) Then
                        Me.Label1.Text = "当前模板另存至文件:" & Me.SaveFileDialog1.FileName
                    End If
                Else
                    ' Cancelling the dialog only resets the status text.
                    Me.Label1.Text = "就绪!"
                End If
            Else
                Me.Label1.Text = "放弃保存!"
            End If
        Else
                Me.Label1.Text = "代码出现错误!"
                MessageBox.Show("代码出现以下错误:" & vbNewLine & ErrTxt, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    '分析代码
    Private Sub Analysis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Analysis.Click
        Me.Label1.Text = "正在分析代码..."
        Dim Txt, ErrTxt As String
        Txt = Me.TextBox1.Text.Trim
        Dim Iz As New CodePredicable
        ' The Boolean result is not used here; only ErrTxt decides which message appears.
        CPerson.AnalysisWebText(Txt, ErrTxt, Iz)
        If ErrTxt = "" Then
            Me.Label1.Text = "代码没有任何错误!"
        Else
            Me.Label1.Text = "代码出现错误!"
            MessageBox.Show("代码出现以下错误:" & vbNewLine & ErrTxt, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    '模版是否已被修改
    Private IsModi As Boolean = False

    '是否已保存
    Private Sub EstablishWeb_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Nothing changed since the load, so the form closes with no prompt.
        If IsModi Then
            ' Skips the prompt when OKSave has just saved and closed.
            If Not Me.IsButColse Then
                Dim Act As DialogResult = MessageBox.Show("网页模版己经被修改,是否要保存?", "提示", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                Select Case Act
                    Case DialogResult.Yes
                        '保存文件
                        ' A failed save cancels the close, as Cancel does.
                        e.Cancel = Not Me.SaveFileTo(MyDir & WebTemplateFN)
                    ' e.Cancel stays unchanged, so the form closes and the edits are dropped.
                    Case DialogResult.No
                    Case DialogResult.Cancel
                        ' Keeps the form open with its edits.
                        e.Cancel = True
                End Select

            End If

        End If

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Any change, from typing, an insert button or a file opened through OpenFile, marks the
        ' template as modified.
        Me.IsModi = True
    End Sub
End Class
