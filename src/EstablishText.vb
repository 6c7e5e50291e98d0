''' <summary>
''' Lets the user compose a text template from free text and &amp;&lt;...&gt;&amp; tokens, preview
''' it in Label2 with a chosen font and colours, and keep a list of reusable templates called
''' styles. On Load, saved styles are read from the file at CPerson.MyDir &amp; CPerson.StyleFN into
''' CBStyle, and then a final "自定义" entry is added to stand for unsaved text. Every handler that
''' edits the list keeps that entry as the last item. Picking a saved style copies it into TextBox1,
''' whose TextChanged handler rebuilds the preview and reselects the custom entry. Adding or
''' deleting a style sets IsModiStyle, and the list is written back on Closing only when that flag
''' is set.
''' </summary>
Public Class EstablishText

	Public Sub New()
		MyBase.New()

		'该调用是 Windows 窗体设计器所必需的。
		InitializeComponent()

		'在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    ''' <summary>
    ''' Set only by BSStyle_Click and BDStyle_Click, and checked by SaveStyle, so the style file is
    ''' left alone when the list was not changed.
    ''' </summary>
    Private IsModiStyle As Boolean = False  '是否已经修改样式

    ''' <summary>
    ''' Fills CBStyle with one item per non-blank line of the style file. A missing file leaves the
    ''' list empty, and a read error is shown and ends the load early.
    ''' </summary>
    Private Sub OpenStyle()

        Try

            If IO.File.Exists(CPerson.MyDir & CPerson.StyleFN) Then
                Dim sr As IO.StreamReader = IO.File.OpenText(CPerson.MyDir & CPerson.StyleFN)
                Dim TmpS As String
                TmpS = sr.ReadLine
                Do Until TmpS Is Nothing
                    If Trim(TmpS) <> "" Then
                        CBStyle.Items.Add(TmpS)
                    End If
                    TmpS = sr.ReadLine
                Loop
                sr.Close()

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the style file with every item except the last, which is always the custom entry.
    ''' For example, items [A, B, 自定义] give Count 3, so indices 0 and 1 are written.
    ''' </summary>
    Private Sub SaveStyle()

        If IsModiStyle = False Then Exit Sub '没有修改样式

        Try
            Dim wr As IO.StreamWriter
            Dim i As Integer
            If IO.File.Exists(CPerson.MyDir & CPerson.StyleFN) Then
                Dim F_Attr As IO.FileAttributes
                F_Attr = IO.File.GetAttributes(CPerson.MyDir & CPerson.StyleFN)
                If F_Attr = IO.FileAttributes.Directory Then
                    MessageBox.Show("请将""" & CPerson.MyDir & CPerson.StyleFN & """文件夹删除或改变,否则无法保存样式", "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' A read-only attribute is cleared first so that the StreamWriter below can
                ' overwrite the file.
                If (F_Attr And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then IO.File.SetAttributes(CPerson.MyDir & CPerson.StyleFN, IO.FileAttributes.Normal)
            End If

            wr = New IO.StreamWriter(CPerson.MyDir & CPerson.StyleFN, False)
            ' When only the custom entry remains, the file is still opened with append False,
            ' which empties it, so deleting every style is saved.
            If CBStyle.Items.Count = 1 Then   '只有"自定义"一项时
                wr.Write("")
            Else
                For i = 0 To CBStyle.Items.Count - 2
                    wr.WriteLine(CBStyle.Items(i))
                Next
            End If
            wr.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "错误提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub

    Private Sub EstablishText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenStyle()
        ' The custom entry must be added after OpenStyle so it sits last, and selecting it starts
        ' the form in "new text" mode.
        CBStyle.Items.Add("自定义")
        CBStyle.SelectedIndex = CBStyle.Items.Count - 1
        ' The preview starts with the font dialog's font so the two agree. It takes a copy: Mono's
        ' FontDialog disposes the Font it holds whenever its choice changes.
        Label2.Font = New Font(FontDialog1.Font, FontDialog1.Font.Style)
    End Sub

    ''' <summary>
    ''' Buttons 1 to 9 each hand CPerson.InText one token string. TextBox1_TextChanged recognises
    ''' the same token strings for the preview, so a token's spelling has to be kept the same in
    ''' both places.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        CPerson.InText(TextBox1, "&<行号>&", -1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        CPerson.InText(TextBox1, "&<文件名>&", -1)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        CPerson.InText(TextBox1, "&<扩展文>&", -1)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        CPerson.InText(TextBox1, "&<创建日期>&", -1)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        CPerson.InText(TextBox1, "&<创建时间>&", -1)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        CPerson.InText(TextBox1, "&<修改日期>&", -1)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        CPerson.InText(TextBox1, "&<修改时间>&", -1)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        CPerson.InText(TextBox1, "&<当前日期>&", -1)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        CPerson.InText(TextBox1, "&<当前时间>&", -1)
    End Sub

    ''' <summary>
    ''' On OK the preview takes the new font, and the window title shows its point size.
    ''' </summary>
    Private Sub BFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BFont.Click
        If FontDialog1.ShowDialog = DialogResult.OK Then
            Label2.Font = New Font(FontDialog1.Font, FontDialog1.Font.Style)
            Me.Text = FontDialog1.Font.Size.ToString
        ElseIf Not Type.GetType("Mono.Runtime") Is Nothing Then
            ' Mono's FontDialog takes each pick in its lists at once and keeps it after Cancel;
            ' Windows keeps its Font until OK. It gets back the preview's font, twice, as in
            ' Form1's BEstablish_Click.
            FontDialog1.Font = Label2.Font
            FontDialog1.Font = Label2.Font
        End If
    End Sub

    Private Sub BColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BColor.Click
        ' The dialog is seeded with the current preview colour so it opens on it, and a Cancel
        ' leaves the preview unchanged.
        ColorDialog1.Color = Label2.ForeColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            Label2.ForeColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub RColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RColor.Click
        ' Same pattern as BColor_Click, but for the colour swatch LRColor.
        ColorDialog1.Color = LRColor.BackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            LRColor.BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Builds the preview by replacing each token with a fixed sample value. The current-date and
    ''' current-time tokens are filled from the clock at the moment of the edit instead.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        If Trim(TextBox1.Text) = "" Then
            Label2.Text = "文字字体,颜色"
        Else
            Dim TmpS As String
            TmpS = Trim(TextBox1.Text)
            TmpS = TmpS.Replace("&<行号>&", "15")
            TmpS = TmpS.Replace("&<文件名>&", "文件名称")
            TmpS = TmpS.Replace("&<扩展文>&", ".BMP")
            TmpS = TmpS.Replace("&<创建日期>&", "2004-1-1")
            TmpS = TmpS.Replace("&<创建时间>&", "00:00:01")
            TmpS = TmpS.Replace("&<修改日期>&", "2005-1-1")
            TmpS = TmpS.Replace("&<修改时间>&", "24:59:59")
            TmpS = TmpS.Replace("&<当前日期>&", Today.ToString("yyyy-M-d"))
            TmpS = TmpS.Replace("&<当前时间>&", Now.ToString("HH:mm:ss"))
            Label2.Text = TmpS
        End If
        ' Any edit marks the text as unsaved by selecting the custom entry. This fires
        ' CBStyle_SelectedIndexChanged, which enables the save button.
        CBStyle.SelectedIndex = CBStyle.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Enables delete for a saved style and save for the custom entry. The -1 check covers the
    ''' moments when nothing is selected.
    ''' </summary>
    Private Sub CBStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBStyle.SelectedIndexChanged
        If CBStyle.SelectedIndex <> CBStyle.Items.Count - 1 And CBStyle.SelectedIndex <> -1 Then    '非 <自定义> 时
            ' Setting TextBox1.Text raises TextChanged, which moves the selection to the custom
            ' entry. The index is saved here and restored afterwards so the chosen style stays
            ' selected.
            Dim Ti As Integer = CBStyle.SelectedIndex
            TextBox1.Text = CBStyle.SelectedItem
            CBStyle.SelectedIndex = Ti
            BDStyle.Enabled = True
            BSStyle.Enabled = False
        Else
            BDStyle.Enabled = False
            BSStyle.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Trimmed text that matches a saved style just selects that style. Otherwise the text becomes
    ''' a new style.
    ''' </summary>
    Private Sub BSStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BSStyle.Click

        If Trim(TextBox1.Text) <> "" Then

            Dim TmpS As String
            TmpS = Trim(TextBox1.Text)

            Dim i As Integer
            Dim NoFind As Boolean = True
            ' Only saved styles are searched. The last index, the custom entry, is excluded from
            ' the match.
            For i = 0 To CBStyle.Items.Count - 2
                If CBStyle.Items.Item(i) = TmpS Then
                    NoFind = False
                    CBStyle.SelectedIndex = i
                    Exit For
                End If
            Next

            If NoFind Then
                ' The custom slot is turned into the new style and a fresh custom entry is
                ' appended. For example, [A, 自定义] becomes [A, text, 自定义] with index 1 selected.
                CBStyle.Items.Item(CBStyle.Items.Count - 1) = TmpS
                CBStyle.SelectedIndex = CBStyle.Items.Count - 1
                CBStyle.Items.Add("自定义")
                IsModiStyle = True
                BDStyle.Enabled = True
                BSStyle.Enabled = False
            End If
        End If
        CBStyle.Focus()
    End Sub

    Private Sub BDStyle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDStyle.Click
        ' The guard stops the custom entry from ever being deleted, so the last-item rule holds.
        If CBStyle.SelectedIndex <> CBStyle.Items.Count - 1 And CBStyle.SelectedIndex <> -1 Then    '非 <自定义> 时
            CBStyle.Items.RemoveAt(CBStyle.SelectedIndex)
            ' After a removal the selection moves to the custom entry, which re-enables save and
            ' disables delete.
            CBStyle.SelectedIndex = CBStyle.Items.Count - 1
            IsModiStyle = True
        End If
        CBStyle.Focus()
    End Sub

    Private Sub BuOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuOK.Click
        ' Setting DialogResult closes a modal form, which raises Closing and saves the styles.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub BuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuCancel.Click

    End Sub

    Private Sub EstablishText_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, whatever the DialogResult, so style edits are kept even when the
        ' template itself is not accepted.
        SaveStyle()
    End Sub
End Class
