''' <summary>
''' A dialog for choosing which of three file kinds to search: one handler stops the user from
''' clearing all three checkboxes, and Button1 closes the dialog with an OK result.
''' </summary>
Public Class PathType

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub PathType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub CB1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB1.CheckedChanged, CB2.CheckedChanged, CB3.CheckedChanged
        If CB1.Checked = False And CB2.Checked = False And CB3.Checked = False Then
            MessageBox.Show("至少要选择一种文件进行搜索!", "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The sender is the box that was just unchecked, so rechecking it restores one
            ' selection; this raises CheckedChanged again, but one box is now checked, so no
            ' second message appears.
            sender.Checked = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns OK to
        ' the caller.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
