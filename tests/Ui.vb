Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs a test on a UI thread of its own, so that the program's default form instances are new,
''' and answers the dialogs that the program opens, as a user would.
''' </summary>
Public Class Ui
    ' The user's answers, in order: a DialogResult for a message box, a String for an input box.
    ' A dialog with no answer left gets OK.
    Public ReadOnly Answers As New Queue(Of Object)
    ' Title and text of every dialog the program opened.
    Public ReadOnly Seen As New List(Of String)
    Private ReadOnly answered As New HashSet(Of Form)

    ' The folder that run.sh makes for the tests: run (the working folder), home and updates.
    Public Shared ReadOnly Work As String = Environment.GetEnvironmentVariable("TESTS_WORK")

    Public Shared Sub Run(test As Action(Of Ui))
        Dim failure As Exception = Nothing
        Dim fail As Threading.ThreadExceptionEventHandler = Sub(sender, e) failure = If(failure, e.Exception)
        Dim thread As New Thread(
            Sub()
                Environment.CurrentDirectory = Path.Combine(Work, "run")
                AddHandler Application.ThreadException, fail
                Dim ui As New Ui
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                AddHandler timer.Tick, AddressOf ui.Answer
                timer.Start()
                Try
                    test(ui)
                Catch ex As Exception
                    failure = If(failure, ex)
                Finally
                    timer.Stop()
                    RemoveHandler Application.ThreadException, fail
                    For Each f In Application.OpenForms.Cast(Of Form).ToList()
                        f.Dispose()
                    Next
                End Try
            End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' The main window as the program creates it, shown, so that its Load has run.
    Public Function Start() As Form1
        Dim form = Global.WindowsApplication4.My.MyProject.Forms.Form1
        form.Show()
        Return form
    End Function

    ' Waits until the condition holds, or the seconds have passed, for what another process does.
    Public Shared Sub WaitFor(condition As Func(Of Boolean), seconds As Integer)
        Dim waited = Stopwatch.StartNew()
        Do Until condition() OrElse waited.Elapsed.TotalSeconds > seconds
            Thread.Sleep(100)
        Loop
    End Sub

    ' The dialogs seen so far whose title or text holds the given words.
    Public Function SeenWith(words As String) As List(Of String)
        Return Seen.Where(Function(s) s.Contains(words)).ToList()
    End Function

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse TypeOf f Is Pausa OrElse Not answered.Add(f) Then Continue For
            Seen.Add(f.Text & " | " & TextOf(f))
            Dim reply = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            If TypeOf reply Is String Then
                f.Controls.OfType(Of TextBox)().First().Text = CStr(reply)
                reply = DialogResult.OK
            End If
            f.DialogResult = CType(reply, DialogResult)
        Next
    End Sub

    ' A message box keeps its text in a field of its own; other dialogs in their controls.
    Private Shared Function TextOf(c As Control) As String
        Dim field = c.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(c))
        Return String.Join(" ", c.Controls.Cast(Of Control).Select(Function(child) child.Text & " " & TextOf(child)))
    End Function
End Class
