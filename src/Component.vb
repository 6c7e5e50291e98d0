''' <summary>
''' Carry data between the form routines. HandleFileL pairs a file's original folder and name with
''' its new ones, and adds the new extension, image width and height, and a duplicate flag. The
''' other structures hold picture settings, a numbered name, and a target name tied to a ListView
''' index.
''' </summary>
Public Structure HandleFileL
    '原文件路径
    Dim PathName As String
    '原文件名
    Dim FileName As String
    '原文件名的扩展名
    Dim FileEName As String
    '新文件名
    Dim NewFName As String
    '新文件路径
    Dim NewPName As String
    '指向图片里的文字
    Dim InTextS As String
    '指向图片里的文档是否生成
    Dim IsInPicB As Boolean
    '图的高、宽
    Dim ImageH As Integer, ImageW As Integer
    '保存时间前重复
    Dim IsRF As Boolean
End Structure
Public Structure CodePredicable
    '是否有图片
    Dim IsPicture As Boolean
    '是否加上注释的图片:包括用大小不同的一张小图
    Dim PictureInt As Integer
    Dim PictureCI As Integer
    Dim IsCentPage As Boolean
End Structure
Public Structure PredicableType
    '编号
    Dim CodeType As Integer
    '名称
    Dim NameS As String
End Structure
Public Structure ExsitFile
    '新文件名
    Dim NewFName As String
    '新文件路径
    Dim NewPName As String
    'ListView的所引号
    Dim LVIndex As Integer
    Dim ExtensionN As String
    Dim IsDir As Boolean
End Structure
