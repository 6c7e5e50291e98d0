Imports System.Drawing.Imaging
Imports System.Reflection

' Every job shares CPerson's settings and one screen, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the job tests share: a Form1 started as Main starts it, its private handlers and methods
''' reached by name, pictures made on disk, and a program folder of their own beside
''' PhotoHandle.exe, where its WebTemplate.PH lies.
''' </summary>
Module Helpers

    ' CodeBase names the build output; Location may be xunit's shadow copy, without WebTemplate.PH.
    Public ReadOnly ProgramDir As String = CPerson.GetIncPath(Path.GetDirectoryName(New Uri(GetType(Form1).Assembly.CodeBase).LocalPath))

    ''' <summary>
    ''' The settings of a first start, and no Install.PH or TextStyle.PH beside the program.
    ''' </summary>
    Public Sub ResetProgram()
        CPerson.MyDir = ProgramDir
        CPerson.MyPicSizeT = New PicSizeT
        CPerson.MyInPicT = New InPicT
        CPerson.MyInTextT = New InTextT
        CPerson.MyEffect = New Effect
        CPerson.MyPHEstablish = New PHEstablish
        CPerson.MyNewFNameT = New NewFNameT
        File.Delete(CPerson.MyDir & CPerson.MyInstallFN)
        File.Delete(CPerson.MyDir & CPerson.StyleFN)
    End Sub

    ''' <summary>
    ''' A Form1 as Main builds it, shown so that Form1_Load runs.
    ''' </summary>
    Public Function StartForm() As Form1
        Dim F As New Form1
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>
    ''' Closes a form a test leaves open, giving Answer (Yes unless told) to whatever it asks.
    ''' </summary>
    Public Sub CloseForm(ByVal F As Form, Optional ByVal Answer As DialogResult = DialogResult.Yes)
        Using A As New ModalAnswers(Answer)
            F.Close()
        End Using
        F.Dispose()
    End Sub

    Public Function CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Dim M As MethodInfo = Target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) _
            .First(Function(X) X.Name = Name AndAlso X.GetParameters().Length = Args.Length)
        Return M.Invoke(Target, Args)
    End Function

    Public Function GetPrivate(ByVal Target As Object, ByVal Name As String) As Object
        Return Target.GetType().GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Target)
    End Function

    ''' <summary>
    ''' Presses the toolbar button at Index, as ToolBar1_ButtonClick receives it.
    ''' </summary>
    Public Sub PressToolbar(ByVal F As Form1, ByVal Index As Integer)
        CallPrivate(F, "ToolBar1_ButtonClick", F.ToolBar1, New ToolBarButtonClickEventArgs(F.ToolBar1.Buttons(Index)))
    End Sub

    ''' <summary>
    ''' The files the open dialog hands to InFileS.
    ''' </summary>
    Public Sub AddFiles(ByVal F As Form1, ByVal ParamArray Files() As String)
        CallPrivate(F, "InFileS", CObj(Files))
    End Sub

    ''' <summary>
    ''' Selects and focuses only row Index, as a click on it does.
    ''' </summary>
    Public Sub SelectRow(ByVal F As Form1, ByVal Index As Integer)
        For Each Item As ListViewItem In F.ListView1.SelectedItems.Cast(Of ListViewItem).ToList()
            Item.Selected = False
        Next
        F.ListView1.Items(Index).Focused = True
        F.ListView1.Items(Index).Selected = True
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A new empty folder, its path ending with the separator as the program's folders do.
    ''' </summary>
    Public Function NewFolder() As String
        Dim Folder As String = CPerson.GetIncPath(Path.Combine(Path.GetTempPath(), "photohandle-" & Guid.NewGuid().ToString("N")))
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' A picture of one colour, saved in the format its extension names.
    ''' </summary>
    Public Function MakePicture(ByVal Folder As String, ByVal Name As String, ByVal W As Integer, ByVal H As Integer, ByVal Fill As Color) As String
        Dim FileName As String = Path.Combine(Folder, Name)
        Directory.CreateDirectory(Path.GetDirectoryName(FileName))
        Using B As New Bitmap(W, H)
            Using G As Graphics = Graphics.FromImage(B)
                G.Clear(Fill)
            End Using
            Select Case Path.GetExtension(Name).ToUpper
                Case ".GIF"
                    B.Save(FileName, ImageFormat.Gif)
                Case ".BMP"
                    B.Save(FileName, ImageFormat.Bmp)
                Case Else
                    B.Save(FileName, ImageFormat.Jpeg)
            End Select
        End Using
        Return FileName
    End Function

    ''' <summary>
    ''' Types FileName into an open or save dialog and presses its Open or Save button.
    ''' </summary>
    Public Sub ChooseFile(ByVal D As Form, ByVal FileName As String)
        D.Controls.OfType(Of ComboBox)().First(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
        D.Controls.OfType(Of Button)().First(Function(B) B.Text = "Save" OrElse B.Text = "Open").PerformClick()
    End Sub
End Module

''' <summary>
''' Answers the modal dialogs that open while it lives, in the order they were queued: each reply
''' names the dialog's class (a message box is a MessageBoxForm, a file dialog a DialogForm), when
''' it may be answered, and what to do with it. A message box that is not next in the queue gets
''' the answer given to New.
''' </summary>
Public Class ModalAnswers
    Implements IDisposable

    Private WithEvents Clock As New Timer
    Private ReadOnly Replies As New Queue(Of Tuple(Of String, Action(Of Form), Func(Of Form, Boolean)))
    Private ReadOnly Answered As New List(Of Form)
    Private ReadOnly OtherMessages As DialogResult
    Public ReadOnly Captions As New List(Of String)

    Public Sub New(Optional ByVal OtherMessages As DialogResult = DialogResult.Cancel)
        Me.OtherMessages = OtherMessages
        Clock.Interval = 50
        Clock.Start()
    End Sub

    Public Function Reply(ByVal Kind As String, ByVal Act As Action(Of Form), Optional ByVal Ready As Func(Of Form, Boolean) = Nothing) As ModalAnswers
        Replies.Enqueue(Tuple.Create(Kind, Act, If(Ready, Function(D As Form) True)))
        Return Me
    End Function

    Public Function Message(ByVal Answer As DialogResult) As ModalAnswers
        Return Reply("MessageBoxForm", Sub(D) D.DialogResult = Answer)
    End Function

    ''' <summary>
    ''' Closes a BornF or SaveFileNameF once its job is over, which enables its Button1.
    ''' </summary>
    Public Function Finish(ByVal Kind As String) As ModalAnswers
        Return Reply(Kind, Sub(D) D.Close(), Function(D) D.Controls("Button1").Enabled)
    End Function

    ''' <summary>
    ''' How many queued replies found no dialog.
    ''' </summary>
    Public ReadOnly Property Unused As Integer
        Get
            Return Replies.Count
        End Get
    End Property

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        ' Only the newest dialog takes input, so it is the one to answer.
        Dim D As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(O) O.Modal AndAlso O.Visible AndAlso Not Answered.Contains(O))
        If D Is Nothing Then Exit Sub
        If Replies.Count > 0 AndAlso D.GetType().Name = Replies.Peek().Item1 AndAlso Replies.Peek().Item3(D) Then
            Dim Act As Action(Of Form) = Replies.Dequeue().Item2
            Answered.Add(D)
            Captions.Add(D.Text)
            ' Run from the dialog's own queue, not inside Tick, so that a dialog the reply opens in
            ' turn is still answered; afterwards a later reply may answer the same dialog again.
            D.BeginInvoke(New MethodInvoker(Sub()
                                                Act(D)
                                                Answered.Remove(D)
                                            End Sub))
        ElseIf D.GetType().Name = "MessageBoxForm" Then
            Answered.Add(D)
            Captions.Add(D.Text)
            D.DialogResult = OtherMessages
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub
End Class

''' <summary>
''' Each test starts from a first start's settings and closes the main window it opened. An
''' exception that a handler of the program lets out fails the test: without a handler of its own,
''' Mono would show its exception dialog, which nothing answers, and the test would hang.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Protected F As Form1
    Private ReadOnly Thrown As New List(Of Exception)

    Protected Sub New()
        ResetProgram()
        AddHandler Application.ThreadException, AddressOf KeepThrown
    End Sub

    Private Sub KeepThrown(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Thrown.Add(e.Exception)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If F IsNot Nothing AndAlso Not F.IsDisposed Then CloseForm(F)
        RemoveHandler Application.ThreadException, AddressOf KeepThrown
        Assert.Empty(Thrown)
    End Sub
End Class
