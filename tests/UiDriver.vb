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
    ''' Runs action; each modal window that opens meanwhile is handed to handler, which deals with it.
    ''' Returns the message boxes seen, as "caption: text".
    ''' </summary>
    Public Function WhileModal(ByVal action As Action, ByVal handler As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim done As New HashSet(Of Form)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.Modal AndAlso Not before.Contains(f) AndAlso done.Add(f) Then
                                           If f.GetType().Name = "MessageBoxForm" Then seen.Add(MessageOf(f))
                                           handler(f)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Runs action, answering every message box with the results given, in turn (the last repeats).</summary>
    Public Function Answering(ByVal action As Action, ByVal ParamArray answers() As DialogResult) As List(Of String)
        Dim n As Integer = 0
        Return WhileModal(action, Sub(f)
                                      f.DialogResult = answers(Math.Min(n, answers.Length - 1))
                                      n += 1
                                  End Sub)
    End Function

End Module
