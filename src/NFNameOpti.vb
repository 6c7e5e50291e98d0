' Dialog that collects file-renaming options in one of two modes, chosen by CheckBox1. When it is
' checked, TB1 to TB9 hold replacements for the characters \ / : * ? " < > | in that order. When
' it is unchecked, TextBox1 holds a name pattern in which "/N" marks where sequence numbers go,
' alongside NUDStart and NUDNumber. CheckBox1_CheckedChanged switches which controls are usable
' and the hint text, and Button1_Click checks only the active mode's inputs before returning OK.
Imports System.Windows.Forms
Imports System.ComponentModel
Public Class NFNameOpti

    Public Sub New()

        MyBase.New()

        InitializeComponent()

    End Sub

    Private Sub NFNameOpti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub NUDStart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUDStart.ValueChanged

    End Sub

    Private Sub NUD_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NUDNumber.Validating, NUDStart.Validating
        ' Assigning Value back to itself through late binding makes the NumericUpDown take up any
        ' text the user has typed before focus leaves it.
        sender.Value = sender.Value

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The two modes are exclusive: the pattern controls and GroupBox2 always have opposite
        ' Enabled states.
        Dim bolCheck As Boolean = CheckBox1.Checked
        TextBox1.Enabled = Not bolCheck
        NUDStart.Enabled = Not bolCheck
        NUDNumber.Enabled = Not bolCheck
        GroupBox2.Enabled = bolCheck
        GroupBox2.Visible = bolCheck
        If bolCheck Then
            Label4.Text = "注:替换字符保持原字符,则表示删除文件名中的该字符"
        Else
            Label4.Text = "注:文件名用""/N""来设置序号插入点,可设多个插入点"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim msg As String = ""
        If CheckBox1.Checked Then
            ' Each box is accepted when it still holds its original character, for example "\" in
            ' TB1, since CPerson.IFStr is then not considered. A box left empty becomes a single
            ' space rather than an error.
            If TB1.Text <> "\" And CPerson.IFStr(TB1.Text) Then
                msg &= "字符""\""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB1.Text.Length = 0 Then
                TB1.Text = " "
            End If
            If TB2.Text <> "/" And CPerson.IFStr(TB2.Text) Then
                msg &= "字符""/""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB2.Text.Length = 0 Then
                TB2.Text = " "
            End If
            If TB3.Text <> ":" And CPerson.IFStr(TB3.Text) Then
                msg &= "字符"":""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB3.Text.Length = 0 Then
                TB3.Text = " "
            End If
            If TB4.Text <> "*" And CPerson.IFStr(TB4.Text) Then
                msg &= "字符""*""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB4.Text.Length = 0 Then
                TB4.Text = " "
            End If
            If TB5.Text <> "?" And CPerson.IFStr(TB5.Text) Then
                msg &= "字符""?""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB5.Text.Length = 0 Then
                TB5.Text = " "
            End If
            If TB6.Text <> """" And CPerson.IFStr(TB6.Text) Then
                msg &= "字符 "" 的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB6.Text.Length = 0 Then
                TB6.Text = " "
            End If
            If TB7.Text <> "<" And CPerson.IFStr(TB7.Text) Then
                msg &= "字符""<""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB7.Text.Length = 0 Then
                TB7.Text = " "
            End If
            If TB8.Text <> ">" And CPerson.IFStr(TB8.Text) Then
                msg &= "字符"">""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB8.Text.Length = 0 Then
                TB8.Text = " "
            End If
            If TB9.Text <> "|" And CPerson.IFStr(TB9.Text) Then
                msg &= "字符""|""的替换字符不能是其它的非法字符" & ControlChars.Cr
            ElseIf TB9.Text.Length = 0 Then
                TB9.Text = " "
            End If
        Else
            If TextBox1.Text.IndexOf("/N") = -1 Then
                msg &= "在文件名在找不到序号插入点,序号插入点用""/N""表" & ControlChars.Cr
            ElseIf CPerson.IFStr(TextBox1.Text.Replace("/N", " ")) Then
                msg &= "文件名不能包含下列字符: \/:*?""<>|" & ControlChars.Cr
            End If
        End If
        ' Errors from all boxes are gathered into one message. Setting DialogResult closes a
        ' dialog shown with ShowDialog.
        If msg = "" Then
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show(msg, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub TB1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB7.GotFocus, TB6.GotFocus, TB5.GotFocus, TB4.GotFocus, TB3.GotFocus, TB2.GotFocus, TB1.GotFocus, TB9.GotFocus, TB8.GotFocus
        ' Selecting all the text means a typed character replaces the existing one instead of
        ' being added to it.
        sender.Focus()
        sender.SelectAll()
    End Sub
End Class
