Imports System.Diagnostics
Imports System.Reflection

''' <summary>
''' Drives the Visual Basic programs in tests: starts a program's main form as My.Application does,
''' and answers the modal windows (message boxes, dialogs) that open while an action runs.
''' </summary>
Public Module UiDriver

    ''' <summary>Creates the main form through My.MyApplication.OnCreateMainForm and shows it.</summary>
    Public Function StartMainForm(ByVal program As Assembly) As Form
        Dim appType As Type = program.GetTypes().First(Function(t) t.Name = "MyApplication")
        Dim app As Object = Activator.CreateInstance(appType, True)
        appType.GetMethod("OnCreateMainForm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(app, Nothing)
        Dim main As Form = CType(appType.GetProperty("MainForm", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(app, Nothing), Form)
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Caption and text of a message box form.</summary>
    Public Function MessageOf(ByVal f As Form) As String
        Dim field As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(field Is Nothing, f.Text, f.Text & ": " & CStr(field.GetValue(f)))
    End Function

    ''' <summary>
    ''' Runs action. Message boxes are answered Yes (an OK box closes as well; or the answer given); each other modal window
    ''' gets the steps, later, outside the timer tick, so the steps may open further modal windows.
    ''' A dialog shown again (the default instances are reused) is handled again. A step that fails
    ''' closes its window and fails the test. Returns the message boxes seen, as "caption: text".
    ''' </summary>
    Public Function Drive(ByVal action As Action, ByVal ParamArray steps() As Action(Of Form)) As List(Of String)
        Return Drive(action, DialogResult.Yes, steps)
    End Function

    ''' <summary>As Drive, answering the message boxes with answer.</summary>
    Public Function Drive(ByVal action As Action, ByVal answer As DialogResult, ByVal ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim failed As Exception = Nothing
        Dim modal = Function() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
        Dim handled As New HashSet(Of Form)(modal())
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   If clock.Elapsed.TotalSeconds > 30 Then
                                       ' A window the steps leave open would hang the run: close it and fail.
                                       failed = If(failed, New TimeoutException("still open: " & String.Join(", ", modal().Select(Function(x) x.Text))))
                                       modal().ForEach(Sub(x) x.Close())
                                       Return
                                   End If
                                   For Each f In modal().Where(Function(x) handled.Add(x))
                                       AddHandler f.VisibleChanged, AddressOf New Hidden With {.Handled = handled}.Forget
                                       If f.GetType().Name = "MessageBoxForm" Then
                                           seen.Add(MessageOf(f))
                                           f.DialogResult = answer
                                       Else
                                           Dim form As Form = f
                                           form.BeginInvoke(New Action(Sub()
                                                                           Try
                                                                               For Each s In steps
                                                                                   s(form)
                                                                               Next
                                                                           Catch ex As Exception
                                                                               failed = If(failed, ex)
                                                                               form.Close()
                                                                           End Try
                                                                       End Sub))
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        If failed IsNot Nothing Then Throw New Exception("A step failed: " & failed.Message, failed)
        Return seen
    End Function

    ''' <summary>Forgets a handled window once it is hidden, so its next showing is handled again.</summary>
    Private Class Hidden
        Public Handled As HashSet(Of Form)
        Public Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
            Dim f As Form = CType(sender, Form)
            If f.Visible Then Return
            Handled.Remove(f)
            RemoveHandler f.VisibleChanged, AddressOf Forget
        End Sub
    End Class

End Module
