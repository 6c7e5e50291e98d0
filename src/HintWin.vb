''' <summary>
''' Hint window that draws InText in black with an 8 px margin and wraps it at 550 px. GetMeSize
''' sizes it before the drag code shows it, and OnPaint resizes it to the measured text on every
''' paint.
''' </summary>
Public Class HintWin

    Public InText As String

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

    End Sub

    Private Sub HintWin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim jmsize As SizeF
        Dim MBS As SolidBrush
        MyBase.OnPaint(e)
        '获得InText文字尺寸
        With e.Graphics
            ' A width of 550 is the wrap limit, and the 16 px added below gives 8 px on each side.
            jmsize = .MeasureString(InText, Me.Font, 550)
            Me.Width = CInt(jmsize.Width + 16)
            Me.Height = CInt(jmsize.Height + 16)
            MBS = New SolidBrush(Color.Black)
            .DrawString(InText, Me.Font, MBS, New RectangleF(8, 8, jmsize.Width, jmsize.Height))
            MBS.Dispose()
        End With
    End Sub

    Public Sub GetMeSize()
        Dim g As Graphics
        Dim jmsize As SizeF
        g = Me.CreateGraphics
        ' Measures InText with ", " and the current width appended.
        jmsize = g.MeasureString(InText & ", " & Me.Width, Me.Font, 550)
        Me.Width = CInt(jmsize.Width + 16)
        Me.Height = CInt(jmsize.Height + 16)
        g.Dispose()
    End Sub

End Class
