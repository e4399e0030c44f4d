''' <summary>
''' Answers the modal windows that the add-in opens, as a user would: each answer waits for a new
''' modal window and acts on it (presses a button, or types a name and presses a button).
''' </summary>
Friend Module Dialogs
    Private ReadOnly Pending As New Queue(Of Action(Of Form))
    Private ReadOnly Ticker As New Timer With {.Interval = 50}
    Private Answered As Form
    ''' <summary>Texts of the windows answered, with their message, in order.</summary>
    Public ReadOnly Seen As New List(Of String)

    Sub New()
        AddHandler Ticker.Tick, AddressOf Tick
    End Sub

    ''' <summary>Queues answers for the next modal windows, one a window.</summary>
    Public Sub Answer(ByVal ParamArray answers As Action(Of Form)())
        For Each a In answers
            Pending.Enqueue(a)
        Next
        Ticker.Start()
    End Sub

    ''' <summary>Presses the button with this text.</summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) FindAll(Of Button)(f).First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    Public Function FindAll(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then found.Add(c)
            found.AddRange(FindAll(Of T)(c))
        Next
        Return found
    End Function

    Private Sub Hidden(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler CType(sender, Form).VisibleChanged, AddressOf Hidden
        If sender Is Answered Then Answered = Nothing
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If Pending.Count = 0 Then
            Ticker.Stop()
            Exit Sub
        End If
        Dim top As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.Modal)
        If top Is Nothing OrElse top Is Answered Then Exit Sub
        Answered = top
        ' A window shown again (a file window is) counts as new once it has been hidden.
        AddHandler top.VisibleChanged, AddressOf Hidden
        ' A message box draws its text itself and keeps it in a field.
        Dim message = top.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Seen.Add(top.Text & ": " & If(message IsNot Nothing, message.GetValue(top), String.Join(" ", FindAll(Of Label)(top).Select(Function(l) l.Text))))
        ' The answer runs after this tick, so that windows it opens in turn are answered too.
        Dim answer As Action(Of Form) = Pending.Dequeue()
        top.BeginInvoke(New Action(Sub()
                                       Try
                                           answer(top)
                                       Catch ex As Exception
                                           ' An answer that fails leaves the window as it is: close it, so that the test goes on to fail.
                                           Seen.Add("unanswered: " & ex.Message)
                                           top.Close()
                                       End Try
                                   End Sub))
    End Sub
End Module
