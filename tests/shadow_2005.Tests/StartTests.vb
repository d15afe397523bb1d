Imports shadow_2005


Public Class StartTests
    <Fact>
    Public Sub Program_start_opens_the_main_window()
        Dim ui As New UiDriver()
        Dim title As String = Nothing
        ui.OnForm = Function(f)
                        If TypeOf f Is Form1 AndAlso f.IsHandleCreated Then
                            title = f.Text
                            f.Close()
                            Return True
                        End If
                        Return False
                    End Function
        ' A start in this process after another one makes the module's state anew, as a new process would.
        GetType(main_code).TypeInitializer.Invoke(Nothing, Nothing)
        ui.RunEntryPoint(GetType(Form1).Assembly)
        Assert.Contains("Demonstration Mode", title)
        Assert.DoesNotContain(ui.Messages, Function(m) m.Contains("not found") OrElse m.Contains("Can not"))
    End Sub
End Class
