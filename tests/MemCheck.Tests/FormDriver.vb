''' <summary>
''' Runs each test in a folder of its own (the form keeps config.xml in the working folder), starts
''' the form as the program's start does, and answers its modal dialogs as a user would, keeping the
''' text of each message box it answers.
''' </summary>
Public Class FormDriver
    Implements IDisposable

    Public Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "memcheck-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Messages As New List(Of String)
    ' Answers for the next dialogs, in order; a dialog with none left is answered OK.
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private WithEvents answerTimer As New Timer With {.Interval = 100}
    Private ReadOnly started As New List(Of Form)

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        IO.Directory.SetCurrentDirectory(Folder)
        answerTimer.Start()
    End Sub

    ''' <summary>Creates the main form through My.MyApplication's OnCreateMainForm, and shows it.</summary>
    Public Function Start() As Form
        Dim app As Object = Activator.CreateInstance(GetType(Global.MemCheck.MemCheck).Assembly.GetType("MemCheck.My.MyApplication"), True)
        Dim framework As Type = GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase)
        framework.GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing)
        Dim f As Form = CType(framework.GetProperty("MainForm", Hidden).GetValue(app), Form)
        started.Add(f)
        f.Show()
        Return f
    End Function

    Public Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Function Figure(ByVal f As Form, ByVal name As String) As Long
        Return Long.Parse(Find(Of TextBox)(f, name).Text, Globalization.NumberStyles.AllowThousands)
    End Function

    ''' <summary>Types keys into a box as the keyboard does: a key-down, then the character.</summary>
    Public Shared Sub Type(ByVal box As TextBox, ByVal keys As String)
        Dim wndProc As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Hidden)
        For Each c As Char In keys
            wndProc.Invoke(box, New Object() {Message.Create(box.Handle, &H100, New IntPtr(AscW(Char.ToUpper(c))), IntPtr.Zero)})
            wndProc.Invoke(box, New Object() {Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
    End Sub

    ''' <summary>Lets the form's timers and events run until done holds or the time is up.</summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until done() OrElse DateTime.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Private Sub answerTimer_Tick(sender As Object, e As EventArgs) Handles answerTimer.Tick
        For Each dialog As Form In Application.OpenForms
            If dialog.Modal Then
                Dim text As Reflection.FieldInfo = dialog.GetType().GetField("msgbox_text", Hidden)
                If text IsNot Nothing Then Messages.Add(CStr(text.GetValue(dialog)))
                dialog.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answers.Clear()
        For Each f As Form In started
            If Not f.IsDisposed Then f.Close()
        Next
        answerTimer.Dispose()
        IO.Directory.SetCurrentDirectory(IO.Path.GetTempPath())
        IO.Directory.Delete(Folder, True)
    End Sub
End Class
