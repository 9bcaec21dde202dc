Imports System.Reflection
Imports System.Threading

' Runs the program's forms on one long-lived UI thread (its default form instances are per thread)
' and answers modal windows in code: message boxes with a queued answer, file dialogs with a path,
' colour dialogs with OK, and any other form with a queued action.
Public Module Ui
    Private uiThread As Thread
    Private work As New Concurrent.BlockingCollection(Of Action)

    ''' <summary>Texts of the message boxes answered since the last Reset.</summary>
    Public Messages As New List(Of String)
    Private answers As New Queue(Of DialogResult)
    Private savePaths As New Queue(Of KeyValuePair(Of String, Integer))
    Private formActions As New Queue(Of KeyValuePair(Of Type, Action(Of Form)))
    Private failure As Exception
    Private watcher As Windows.Forms.Timer

    ''' <summary>Runs body on the UI thread and waits for it (120 s at most); a failure in a form action is thrown too.</summary>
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
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         If failure Is Nothing Then failure = ex
                     End Try
                     done.Set()
                 End Sub)
        If Not done.Wait(120000) Then Throw New TimeoutException("UI step did not finish")
        If failure IsNot Nothing Then
            Dim ex = failure
            failure = Nothing
            Throw New Exception(ex.Message, ex)
        End If
    End Sub

    Public Sub Reset()
        Messages.Clear() : answers.Clear() : savePaths.Clear() : formActions.Clear()
    End Sub

    ''' <summary>The next message boxes are answered with these results, in order (OK when none is queued).</summary>
    Public Sub Answer(ParamArray results() As DialogResult)
        For Each r In results : answers.Enqueue(r) : Next
    End Sub

    ''' <summary>The next save dialog is answered with this path (and file type, 1-based, when given).</summary>
    Public Sub SaveAs(path As String, Optional fileType As Integer = 0)
        savePaths.Enqueue(New KeyValuePair(Of String, Integer)(path, fileType))
    End Sub

    ''' <summary>
    ''' When a form of type T is shown, action runs on it once, from its modal loop; with close, that
    ''' runs after the action even when it fails (the failure is thrown by Run).
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(action As Action(Of T), Optional close As Action(Of T) = Nothing)
        formActions.Enqueue(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f)
                                                                                        Try
                                                                                            action(DirectCast(f, T))
                                                                                        Catch ex As Exception
                                                                                            If failure Is Nothing Then failure = ex
                                                                                        Finally
                                                                                            If close IsNot Nothing Then close(DirectCast(f, T))
                                                                                        End Try
                                                                                    End Sub))
    End Sub

    Private answered As New HashSet(Of Form)
    Private seen As New Dictionary(Of Form, Date)
    Private Sub Watch(sender As Object, e As EventArgs)
        Dim shown = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        For Each f As Form In shown
            If answered.Contains(f) Then Continue For
            ' The program keeps some dialogs and shows them again: once hidden, one is answered anew.
            RemoveHandler f.VisibleChanged, AddressOf Forget
            AddHandler f.VisibleChanged, AddressOf Forget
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
                        AnswerDialog(f)
                    End If
            End Select
        Next
        ' A form's action runs once it is the newest window and waits in its own modal loop, not in
        ' one of the program's DoEvents loops (its Load and its commands have finished). It is posted
        ' to that loop, since this timer does not tick again until its handler returns.
        If shown.Count > 0 AndAlso formActions.Count > 0 AndAlso formActions.Peek().Key Is shown.Last().GetType() AndAlso IdleInModalLoop() Then
            Dim target = shown.Last()
            Dim action = formActions.Dequeue().Value
            target.BeginInvoke(Sub() action(target))
        End If
    End Sub

    Private Sub Forget(sender As Object, e As EventArgs)
        answered.Remove(DirectCast(sender, Form))
        seen.Remove(DirectCast(sender, Form))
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

    Private Sub AnswerDialog(f As Form)
        Dim dialog = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
        If TypeOf dialog Is ColorDialog Then
            f.DialogResult = DialogResult.OK
            Return
        End If
        If savePaths.Count = 0 Then
            f.DialogResult = DialogResult.Cancel
            Return
        End If
        Dim answer = savePaths.Dequeue()
        Dim field = Function(name As String) CType(GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), ComboBox)
        If answer.Value > 0 Then field("fileTypeComboBox").SelectedIndex = answer.Value - 1
        field("fileNameComboBox").Text = answer.Key
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {Nothing, EventArgs.Empty})
    End Sub
End Module
