''' <summary>
''' Asks EstablishWeb for the numbers of a tag. False: 图片数量 and 循环数量 of a picture loop; True:
''' only the two-digit picture index of a picture field, so the second box is hidden.
''' </summary>
Public Class InsertEditF

    Public Sub New(ByVal IsPicItem As Boolean)
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        If IsPicItem Then
            ' The tag carries the index as two digits, so it stays below 100.
            Label1.Text = "图片序号"
            NumericUpDown1.Maximum = 99
            Label2.Visible = False
            NumericUpDown2.Visible = False
            Text = "插入图片值"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Mono's NumericUpDown ignores the first number typed after EndInit or a validation has
        ' rewritten its text unchanged (its ChangingText flag stays set), so Value would keep the
        ' old number: the text is committed here. On Windows Value already holds it.
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        For Each N As NumericUpDown In New NumericUpDown() {NumericUpDown1, NumericUpDown2}
            Dim V As Decimal
            If Decimal.TryParse(N.Text, V) Then N.Value = Math.Max(N.Minimum, Math.Min(N.Maximum, V))
        Next
    End Sub
End Class
