Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs a program's own start on a UI thread of its own and answers its modal boxes from a
''' timer on that thread, as a user would: each message box is recorded and answered with
''' Answer(text), and every other open form is handed to OnForm, which returns True once it
''' has dealt with it.
''' </summary>
Public Class UiDriver
    Public ReadOnly Messages As New List(Of String)
    Public Answer As Func(Of String, DialogResult) = Function(t) DialogResult.OK
    Public OnForm As Func(Of Form, Boolean) = Function(f) False
    Public Failure As Exception
    Private busy As Boolean
    Private ReadOnly handled As New HashSet(Of Form)

    Public Sub Run(start As Action, Optional seconds As Integer = 60)
        Dim t As New Thread(Sub()
                                Dim tick As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler tick.Tick, AddressOf OnTick
                                tick.Start()
                                Try
                                    start()
                                Catch ex As Exception
                                    Failure = ex
                                End Try
                                tick.Stop()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(seconds * 1000) Then Throw New TimeoutException("the program did not finish: " & String.Join(" | ", Messages))
        If Failure IsNot Nothing Then Throw New Exception("the program failed after: " & String.Join(" | ", Messages), Failure)
    End Sub

    ''' <summary>The program's own entry point, as the exe starts it.</summary>
    Public Sub RunEntryPoint(program As Assembly, Optional seconds As Integer = 60)
        Dim main = program.EntryPoint
        Run(Sub() main.Invoke(Nothing, If(main.GetParameters().Length = 0, Nothing, New Object() {New String() {}})), seconds)
    End Sub

    Private Sub OnTick(sender As Object, e As EventArgs)
        ' Only this thread's forms: others belong to other runs.
        Dim forms = Application.OpenForms.Cast(Of Form)().Where(Function(q) Not q.InvokeRequired).ToList()
        ' A tick inside a box's own loop comes while the program waits on that box: other forms
        ' are handed on only from the program's main loop, once it has settled.
        Dim inBox = forms.Any(Function(b) b.GetType().Name = "MessageBoxForm")
        For Each f As Form In forms
            If f.GetType().Name = "MessageBoxForm" Then
                If f.Tag Is Nothing Then
                    f.Tag = "answered"
                    Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                    Messages.Add(f.Text & ": " & text)
                    f.DialogResult = Answer(text)
                End If
            ElseIf f.Visible AndAlso Not inBox AndAlso Not busy AndAlso Not f.IsDisposed AndAlso Not handled.Contains(f) Then
                ' OnForm runs from the program's loop, not from this tick, so that the timer
                ' ticks on inside any box it opens, and answers it.
                busy = True
                f.BeginInvoke(New Action(Sub()
                                             Try
                                                 If OnForm(f) Then handled.Add(f)
                                             Catch ex As Exception
                                                 Failure = ex
                                                 f.Close()
                                             Finally
                                                 busy = False
                                             End Try
                                         End Sub))
            End If
        Next
    End Sub
End Class
