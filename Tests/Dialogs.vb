''' <summary>
''' Lets a test answer the windows that a handler opens with ShowDialog or MsgBox: the action runs
''' on the first matching form once it is shown, from inside its modal loop.
''' </summary>
Public Module Dialogs

    Public Sub WhenShown(ByVal isIt As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        Dim timer As New Timer()
        timer.Interval = 50
        AddHandler timer.Tick, Sub()
                                   For Each shown As Form In Application.OpenForms
                                       If shown.Visible AndAlso isIt(shown) Then
                                           timer.Dispose()
                                           action(shown)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    Public Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        WhenShown(Function(shown) TypeOf shown Is T, Sub(shown) action(DirectCast(shown, T)))
    End Sub

    ''' <summary>
    ''' Answers the next MsgBox with the button of that text, and returns a list that then holds
    ''' the box's message.
    ''' </summary>
    Public Function Answer(ByVal buttonText As String) As List(Of String)
        Dim message As New List(Of String)
        WhenShown(Function(shown) shown.GetType().Name = "MessageBoxForm",
                  Sub(box)
                      message.Add(MessageOf(box))
                      For Each control As Control In box.Controls
                          If control.Text = buttonText Then DirectCast(control, Button).PerformClick()
                      Next
                  End Sub)
        Return message
    End Function

    Private mWatchdog As Timer
    Private mWaiting As Form

    ''' <summary>
    ''' Closes a MsgBox that no test answers within a second, and prints its message, so that a
    ''' failing job shows what it said instead of waiting on it.
    ''' </summary>
    Public Sub WatchForUnansweredMessages()
        If mWatchdog IsNot Nothing Then Exit Sub
        mWatchdog = New Timer()
        mWatchdog.Interval = 1000
        AddHandler mWatchdog.Tick, Sub()
                                       Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(shown) shown.GetType().Name = "MessageBoxForm")
                                       If box IsNot Nothing AndAlso box Is mWaiting Then
                                           Console.WriteLine("Unanswered message: " & MessageOf(box))
                                           box.Close()
                                       End If
                                       mWaiting = box
                                   End Sub
        mWatchdog.Start()
    End Sub

    Private Function MessageOf(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

End Module
