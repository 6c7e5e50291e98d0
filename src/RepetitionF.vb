''' <summary>
''' Lets the user rename the rows that BornF and SaveFileNameF cannot save as planned. With
''' IsRepetition True it lists the groups of rows whose new names clash (RFile); with False the
''' rows whose target already exists (EFile). OK writes every name back into the caller's HFileL.
''' </summary>
Public Class RepetitionF

    Private RFile As RepetitionFile(), EFile As ExsitFile(), HFileL As HandleFileL()
    Private IsRepetition As Boolean

    Public Sub New(ByVal RFileL As RepetitionFile(), ByVal EFileL As ExsitFile(), _
                    ByVal HFile As HandleFileL(), ByVal IsRep As Boolean)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        RFile = RFileL
        EFile = EFileL
        HFileL = HFile
        IsRepetition = IsRep

        Dim I As Integer, J As Integer, NItem As ListViewItem
        If IsRepetition Then
            Label1.Text = "以下文件保存后的文件名重复,请修改新文件名:"
            For I = 0 To RFile.Length - 1
                ' One row for each member of a group.
                For J = 0 To RFile(I).LVIndex.Length - 1
                    NItem = ListView1.Items.Add(RFile(I).NewFName(J))
                    NItem.SubItems.Add(RFile(I).ExtensionN)
                    NItem.SubItems.Add(CStr(RFile(I).LVIndex(J) + 1))
                    NItem.SubItems.Add(HFileL(RFile(I).LVIndex(J)).PathName & HFileL(RFile(I).LVIndex(J)).FileName)
                    NItem.Tag = RFile(I).LVIndex(J)
                Next
            Next
        Else
            Label1.Text = "以下文件已经存在,修改新文件名或确定覆盖(文件夹必须改名):"
            For I = 0 To EFile.Length - 1
                NItem = ListView1.Items.Add(EFile(I).NewFName)
                NItem.SubItems.Add(EFile(I).ExtensionN)
                NItem.SubItems.Add(CStr(EFile(I).LVIndex + 1))
                If EFile(I).IsDir Then
                    NItem.SubItems.Add("同名文件夹:" & EFile(I).NewPName & EFile(I).NewFName & EFile(I).ExtensionN)
                Else
                    NItem.SubItems.Add(EFile(I).NewPName & EFile(I).NewFName & EFile(I).ExtensionN)
                End If
                NItem.Tag = EFile(I).LVIndex
            Next
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim I As Integer, NameS As String, msg As String = ""
        ' Every row is checked before anything is written back, so a refused name changes nothing.
        For I = 0 To ListView1.Items.Count - 1
            NameS = Trim(ListView1.Items(I).Text)
            If NameS = "" Then
                msg &= "第" & ListView1.Items(I).SubItems(2).Text & "行:请勿输入空文件名!" & ControlChars.Cr
            ElseIf CPerson.IFStr(NameS) Then
                msg &= "第" & ListView1.Items(I).SubItems(2).Text & "行:文件名不能包含下列字符: \/:*?""<>|" & ControlChars.Cr
            ElseIf Not IsRepetition AndAlso EFile(I).IsDir AndAlso NameS.ToUpper = EFile(I).NewFName.ToUpper Then
                msg &= "第" & ListView1.Items(I).SubItems(2).Text & "行:已有同名文件夹,请改用其它文件名!" & ControlChars.Cr
            End If
        Next
        If msg <> "" Then
            MessageBox.Show(msg, "提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For I = 0 To ListView1.Items.Count - 1
            HFileL(ListView1.Items(I).Tag).NewFName = Trim(ListView1.Items(I).Text) & ListView1.Items(I).SubItems(1).Text
        Next
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        ' A double click starts editing the name, as F2 does.
        If ListView1.FocusedItem IsNot Nothing Then ListView1.FocusedItem.BeginEdit()
    End Sub
End Class
