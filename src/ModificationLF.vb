''' <summary>
''' Row properties. Form1 fills TextBox1 (insert text), CheckBox1 (insert picture) and TextBox2
''' (new name without extension) and reads them back after OK.
''' </summary>
Public Class ModificationLF

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

End Class
