' Inverts the pixels of one rectangle directly on the screen and undoes it later, and also
' declares a few Win32 functions and constants for callers. SetInvert gets the screen device
' context once, clears any earlier highlight, then inverts a new region. ClearInvert inverts that
' region again to restore it. Hdc0, Re, InvertRC and IsInvert hold this shared state, so only one
' rectangle is inverted at a time.
Option Strict On
Option Explicit On 
Imports System.Runtime.InteropServices
Module APIFunction

#Region "Declaration"
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer
    Declare Function SetRect Lib "user32" (ByVal lpRect As RECT, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer
    Declare Function CreateRectRgnIndirect Lib "gdi32" (ByVal lpRect As RECT) As Integer
    Declare Function InvertRgn Lib "gdi32" (ByVal hdc As Integer, ByVal hRgn As Integer) As Integer
    Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    Public Const SW_SHOW As Integer = 5
    Public Const SWP_NOSIZE As Integer = 1
    Public Const SWP_NOACTIVATE As Integer = 16
    Public Const SWP_SHOWWINDOW As Integer = 64
    Public Const HWND_TOPMOST As Integer = -1

    ''' <summary>
    ''' -1 means the screen device context has not been fetched yet. GetDC(0) is then called once
    ''' and the handle is kept for every later call.
    ''' </summary>
    Private Hdc0 As Integer = -1
    Private IsInvert As Boolean = False
    Private Re As New RECT
    Private InvertRC As Integer
#End Region

#Region "Invert"
    Public Sub SetInvert(ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer)
        If Hdc0 = -1 Then Hdc0 = GetDC(0)
        ' Restoring the earlier rectangle first keeps at most one inversion on screen.
        ClearInvert()
        ' Only the right edge is clamped to the working-area width. For example, X=900, W=300 and
        ' a width of 1024 give a right edge of 1024, not 1200. The bottom edge is not clamped.
        SetRect(Re, X, Y, Math.Min(SystemInformation.WorkingArea.Width, X + W), Y + H)
        InvertRC = CreateRectRgnIndirect(Re)
        InvertRgn(Hdc0, InvertRC)
        IsInvert = True
    End Sub

    Public Sub ClearInvert()
        If IsInvert Then
            IsInvert = False
            ' Inverting a region twice restores its pixels, so clearing repeats the inversion.
            ' IsInvert is reset first, so a second call does nothing. The region is then deleted,
            ' as SetInvert makes a new one each time.
            InvertRgn(Hdc0, InvertRC)
            DeleteObject(InvertRC)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Sequential layout keeps the fields in the Win32 RECT order: left, top, right, bottom.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Class

End Module
