Imports System.Reflection
Imports System.Threading

' Runs the program's forms on one long-lived UI thread (its default form instances are per thread)
' and answers modal windows in code: message boxes with a queued answer, file dialogs with a path,
' and any other form with a queued action.
Public Module Ui
    Private uiThread As Thread
    Private work As New Concurrent.BlockingCollection(Of Action)

    ''' <summary>Texts of the message boxes answered since the last Reset.</summary>
    Public Messages As New List(Of String)
    Private answers As New Queue(Of DialogResult)
    Private savePaths As New Queue(Of String)
    Private formActions As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private watcher As Windows.Forms.Timer

    ''' <summary>Runs body on the UI thread and waits for it (60 s at most).</summary>
    Public Sub Run(body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      watcher = New Windows.Forms.Timer With {.Interval = 50}
                                      AddHandler watcher.Tick, AddressOf Watch
                                      watcher.Start()
                                      For Each a In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        If Not done.Wait(60000) Then Throw New TimeoutException("UI step did not finish")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Sub Reset()
        Messages.Clear() : answers.Clear() : savePaths.Clear() : formActions.Clear()
    End Sub

    ''' <summary>The next message boxes are answered with these results, in order (OK when none is queued).</summary>
    Public Sub Answer(ParamArray results() As DialogResult)
        For Each r In results : answers.Enqueue(r) : Next
    End Sub

    ''' <summary>The next save dialog is answered with this path.</summary>
    Public Sub SaveAs(path As String)
        savePaths.Enqueue(path)
    End Sub

    ''' <summary>When a form of type T is shown, action runs on it once.</summary>
    Public Sub WhenShown(Of T As Form)(action As Action(Of T))
        formActions.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(DirectCast(f, T))))
    End Sub

    Private answered As New HashSet(Of Form)
    Private seen As New Dictionary(Of Form, Date)
    Private Sub Watch(sender As Object, e As EventArgs)
        Dim shown = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        For Each f As Form In shown
            If answered.Contains(f) Then Continue For
            Select Case f.GetType().Name
                Case "MessageBoxForm"
                    answered.Add(f)
                    Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    f.DialogResult = If(answers.Count > 0, answers.Dequeue(), DialogResult.OK)
                Case "DialogForm"
                    ' Answered after a second, once the dialog's folder listing thread is done.
                    If Not seen.ContainsKey(f) Then seen(f) = Date.Now
                    If (Date.Now - seen(f)).TotalMilliseconds > 1000 Then
                        answered.Add(f)
                        AnswerFileDialog(f)
                    End If
            End Select
        Next
        ' A form's action runs once it is the newest window and waits in its own modal loop, not in
        ' one of the program's DoEvents loops (its Load and its commands have finished).
        If shown.Count > 0 AndAlso formActions.Count > 0 AndAlso formActions.Peek().Key Is shown.Last().GetType() AndAlso IdleInModalLoop() Then
            formActions.Dequeue().Value.Invoke(shown.Last())
        End If
    End Sub

    Private Function IdleInModalLoop() As Boolean
        For Each frame In New StackTrace().GetFrames()
            Select Case frame.GetMethod().Name
                Case "DoEvents" : Return False
                Case "RunLoop" : Return True
            End Select
        Next
        Return False
    End Function

    Private Sub AnswerFileDialog(f As Form)
        Dim dialog = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        If savePaths.Count = 0 Then
            f.DialogResult = DialogResult.Cancel
            Return
        End If
        Dim combo = CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ComboBox)
        combo.Text = savePaths.Dequeue()
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {Nothing, EventArgs.Empty})
    End Sub
End Module
