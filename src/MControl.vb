''' <summary>
''' Holds picture-size settings as public fields with starting values: PicComp begins at 100 and
''' both PicWidth and PicHeight at 1024.
''' </summary>
Friend Class PicSizeT
    Public PicSize As Integer = 0
    Public PicComp As Integer = 100
    Public PicWidth As Integer = 1024
    Public PicHeight As Integer = 1024
End Class


Friend Class InPicT
    Public InPic As Boolean = False
    Public WatePic As Boolean = False
    Public PicPath As String = ""
    Public PicPosi As Integer = 1
    Public PicPosiP1 As Integer = 10
    Public PicPosiP2 As Integer = 10

End Class


Friend Class InTextT
    Public IsInText As Boolean = False
    Public InText As String = "插入文字"
    ''' <summary>
    ''' Each new instance builds its own Font object, and Font holds a GDI+ resource until it is
    ''' disposed.
    ''' </summary>
    Public TextFont As Font = New Font("宋体", 10.5!, FontStyle.Regular, GraphicsUnit.Point)
    Public TextColor As Color = Color.Black
    Public ResultInT As Integer = 1
    Public TextPosi As Integer = 1
    Public TextPosiP1 As Integer = 10
    Public TextPosiP2 As Integer = 10
    Public IsAddRect As Boolean = False
    ''' <summary>
    ''' The three-argument FromArgb takes red, green and blue, so this is red 255, green 255, blue
    ''' 172 with full alpha.
    ''' </summary>
    Public RectColor As Color = Color.FromArgb(255, 255, 172)
    Public RectAlign As Integer = 2
    Public RectPosi As Integer = 2
End Class



Friend Class Effect
    Public EffectMethod As Integer = 0
End Class


Friend Class PHEstablish
    ''' <summary>
    ''' In VB a bound of 3 gives four slots, indexes 0 to 3, which the constructor fills with 1 to
    ''' 4.
    ''' </summary>
    Public Preface(3) As Integer
    Public IsToWeb As Boolean = False
    Public ToNewPath As Boolean = False
    Public NewPath As String = ""
    Public SaveFormat As Integer = 1
    Public IsNewFN As Boolean = False
    Public Sub New()
        Me.Preface(0) = 1
        Me.Preface(1) = 2
        Me.Preface(2) = 3
        Me.Preface(3) = 4
    End Sub
End Class

Public Class NewFNameT
    Public IsFromText As Boolean = True
    ''' <summary>
    ''' All nine characters below are ones Windows rejects in file names.
    ''' </summary>
    Public IllegText1 As Char = "\"c
    Public IllegText2 As Char = "/"c
    Public IllegText3 As Char = ":"c
    Public IllegText4 As Char = "*"c
    Public IllegText5 As Char = "?"c
    Public IllegText6 As Char = """"c
    Public IllegText7 As Char = "<"c
    Public IllegText8 As Char = ">"c
    Public IllegText9 As Char = "|"c
    Public NewFName As String = "Photo /N"
    Public FNStart As Integer = 1
    Public FNNumber As Integer = 3
End Class


Public Class RepetitionFile
    Public PathName As String
    Public FileName As String
    ''' <summary>
    ''' These arrays stay Nothing until code assigns them.
    ''' </summary>
    Public LVIndex As Integer()
    Public NewFName As String()
    Public ExtensionN As String
End Class
