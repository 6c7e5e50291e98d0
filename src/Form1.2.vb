#Region "Imports"

Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

End Class
