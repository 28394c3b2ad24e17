' Test harness: one STA UI thread with a message loop (My.Forms instances are per thread); answers for the modal
' dialogs an action opens: UI.Expect(UI.Msg(MsgBoxResult.Yes), UI.File(path)) : UI.Run(Sub() ...); grid gestures.

Public NotInheritable Class UI
    Public Shared Timeout As TimeSpan = TimeSpan.FromSeconds(60)
    ' Message box texts seen, and dialogs no answer fitted (closed with Cancel/No/OK); cleared by Run(Sub).
    Public Shared ReadOnly Messages As New List(Of String), Unexpected As New List(Of String)
    Private Shared ReadOnly Queue As New Queue(Of Answer), Seen As New Dictionary(Of Form, Date)
    Private Shared uiThread As Thread, invoker As Control, failure As ExceptionDispatchInfo, abandon As Boolean
    Private Const NP As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Public NotInheritable Class Answer
        Friend What As String, Fits As Func(Of Form, Boolean), Apply As Action(Of Form)
    End Class
    Private Shared Function A(what As String, fits As Func(Of Form, Boolean), apply As Action(Of Form)) As Answer
        Return New Answer With {.What = what, .Fits = fits, .Apply = apply}
    End Function

    ' Used in order, each by the next modal dialog if it fits.
    Public Shared Sub Expect(ParamArray answers As Answer())
        SyncLock Queue
            For Each x In answers : Queue.Enqueue(x) : Next
        End SyncLock
    End Sub

    ' A message box: click the button of this result.
    Public Shared Function Msg(result As MsgBoxResult) As Answer
        Return A("message box " & result.ToString(), AddressOf IsMsg,
            Sub(f)
                Dim b = CType(Field(f, "buttons"), Button()).FirstOrDefault(Function(x) UCase(x?.Text) = UCase(result.ToString()))
                If b Is Nothing Then Throw New InvalidOperationException($"No {result} button on ""{Describe(f)}""")
                b.PerformClick()
            End Sub)
    End Function

    ' Open/SaveFileDialog: type the full path as file name, click Open/Save (its checks and prompts apply).
    Public Shared Function File(path As String) As Answer
        Return A("file dialog " & path, Function(f) TypeOf Common(f) Is FileDialog,
            Sub(f)
                CType(GetType(FileDialog).GetField("fileNameComboBox", NP).GetValue(Common(f)), ComboBox).Text = path
                f.AcceptButton.PerformClick()
            End Sub)
    End Function

    ' A PrintDialog: OK with the default printer.
    Public Shared Function Print() As Answer
        Return A("print dialog", Function(f) TypeOf Common(f) Is PrintDialog, Sub(f) f.AcceptButton.PerformClick())
    End Function

    ' A ColorDialog: this colour, OK.
    Public Shared Function Color(c As Drawing.Color) As Answer
        Return A("colour dialog", Function(f) TypeOf Common(f) Is ColorDialog,
            Sub(f)
                CType(Common(f), ColorDialog).Color = c
                f.DialogResult = DialogResult.OK
            End Sub)
    End Function

    ' One of the program's own forms (of type T): the callback sets its controls and clicks its buttons.
    Public Shared Function Dialog(callback As Action(Of Form)) As Answer
        Return A("form", Function(f) Not IsMsg(f) AndAlso Common(f) Is Nothing, callback)
    End Function
    Public Shared Function Dialog(Of T As Form)(callback As Action(Of T)) As Answer
        Return A(GetType(T).Name, Function(f) TypeOf f Is T, Sub(f) callback(CType(f, T)))
    End Function

    ' Runs on the UI thread and waits; rethrows its exception; fails if a queued answer was not used.
    Public Shared Sub Run(action As Action)
        If Thread.CurrentThread IsNot uiThread Then Messages.Clear() : Unexpected.Clear()
        Invoke(action)
    End Sub
    Public Shared Function Run(Of T)(f As Func(Of T)) As T
        Dim r As T
        Invoke(Sub() r = f())
        Return r
    End Function
    Public Shared Sub DoEvents()
        Invoke(AddressOf Application.DoEvents)
    End Sub

    ' The program's My.Forms default instance of T, made on the UI thread (the test project's own My hides the program's).
    Public Shared Function MyForm(Of T As Form)() As T
        Dim my = GetType(T).Assembly.GetType(GetType(T).Namespace & ".My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic)
        Return Run(Function() CType(CallByName(my.GetValue(Nothing), GetType(T).Name, CallType.Get), T))
    End Function

    Private Shared Sub Invoke(action As Action)
        If Thread.CurrentThread Is uiThread Then action() : Return
        Start()
        Dim done As New ManualResetEvent(False), left As String
        failure = Nothing
        invoker.BeginInvoke(New MethodInvoker(Sub() Guard(action, Nothing, done)))
        Dim finished = done.WaitOne(Timeout), timedOut = Not finished
        If timedOut Then abandon = True : finished = done.WaitOne(10000) : abandon = False  ' meanwhile Tick closes modal forms
        SyncLock Queue
            left = String.Join("; ", Queue.Select(Function(x) x.What)) : Queue.Clear()
        End SyncLock
        If timedOut Then Throw New TimeoutException($"UI action not finished after {Timeout.TotalSeconds} s; closed: " &
            String.Join(" | ", Unexpected) & If(finished, "", "; UI thread still blocked"))
        If failure IsNot Nothing Then failure.Throw()
        If left <> "" Then Throw New InvalidOperationException("Expected dialog(s) did not appear: " & left)
    End Sub

    Private Shared Sub Guard(action As Action, form As Form, Optional done As ManualResetEvent = Nothing)
        Try
            action()
        Catch ex As Exception
            If failure Is Nothing Then failure = ExceptionDispatchInfo.Capture(ex)
            If form IsNot Nothing Then Dismiss(form)
        Finally
            done?.Set()
        End Try
    End Sub

    Private Shared Sub Start()
        SyncLock Queue
            If uiThread IsNot Nothing Then Return
            Dim ready As New ManualResetEvent(False)
            uiThread = New Thread(
                Sub()
                    Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
                    AddHandler Application.ThreadException, Sub(s, e) If failure Is Nothing Then failure = ExceptionDispatchInfo.Capture(e.Exception)
                    invoker = New Control() : invoker.CreateControl() : Dim h = invoker.Handle
                    Dim t As New Windows.Forms.Timer With {.Interval = 50}
                    AddHandler t.Tick, AddressOf Tick
                    t.Start() : ready.Set()
                    Application.Run()
                End Sub) With {.IsBackground = True, .Name = "UI"}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start() : ready.WaitOne()
        End SyncLock
    End Sub

    ' Modal loops pump this timer. The newest modal form gets the next answer if it fits, else it is recorded and
    ' closed; posted, so dialogs it opens get later ticks. Still open 2 s after its answer: next fitting one.
    Private Shared Sub Tick(sender As Object, e As EventArgs)
        Dim top As Form = Nothing, x As Answer = Nothing, since As Date
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible Then top = f
        Next
        For Each f In Seen.Keys.Where(Function(k) Not (k.Modal AndAlso k.Visible)).ToList() : Seen.Remove(f) : Next
        If top Is Nothing Then Return
        Dim old = Seen.TryGetValue(top, since)
        If old AndAlso (Date.Now - since).TotalSeconds < 2 Then Return
        SyncLock Queue
            If Not abandon AndAlso Queue.Count > 0 AndAlso Queue.Peek().Fits(top) Then x = Queue.Dequeue()
        End SyncLock
        If x Is Nothing AndAlso old AndAlso Not abandon Then Return
        Seen(top) = Date.Now
        If IsMsg(top) AndAlso Not old Then Messages.Add(Describe(top))
        If x Is Nothing Then Unexpected.Add(Describe(top))
        top.BeginInvoke(New MethodInvoker(Sub() Guard(
            Sub()
                If x Is Nothing Then Dismiss(top) : Return
                x.Apply(top)
                If Common(top) IsNot Nothing AndAlso top.Visible AndAlso top.DialogResult = DialogResult.None Then
                    Unexpected.Add("refused: " & x.What) : Dismiss(top)
                End If
            End Sub, top)))
    End Sub

    Private Shared Sub Dismiss(f As Form)
        If f.Visible Then f.CancelButton?.PerformClick()
        If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.DialogResult = If(IsMsg(f), DialogResult.OK, DialogResult.Cancel)
    End Sub

    ' Mono: MessageBox.MessageBoxForm (text in msgbox_text); CommonDialog.DialogForm (the dialog in owner).
    Private Shared Function IsMsg(f As Form) As Boolean
        Return f.GetType().DeclaringType Is GetType(MessageBox)
    End Function
    Private Shared Function Common(f As Form) As CommonDialog
        Return If(f.GetType().DeclaringType Is GetType(CommonDialog), CType(Field(f, "owner"), CommonDialog), Nothing)
    End Function
    Private Shared Function Describe(f As Form) As String
        Return If(IsMsg(f), CStr(Field(f, "msgbox_text")), If(CObj(Common(f)), f).GetType().Name & ": " & f.Text)
    End Function
    Private Shared Function Field(f As Form, name As String) As Object
        Return f.GetType().GetField(name, NP).GetValue(f)
    End Function

    ' ---- The spreadsheet stand-in shows its active sheet in a child DataGridView; rows and columns are 1-based.
    Public Shared Function Grid(c As Control) As DataGridView
        Return If(TryCast(c, DataGridView), c.Controls.Cast(Of Control)().Select(AddressOf Grid).FirstOrDefault(Function(g) g IsNot Nothing))
    End Function

    ' Makes the cell current, then raises CellDoubleClick.
    Public Shared Sub DoubleClickCell(sheet As Control, row As Integer, col As Integer)
        Invoke(Sub() Raise(Cell(sheet, row, col, row, col), "OnCellDoubleClick", New DataGridViewCellEventArgs(col - 1, row - 1)))
    End Sub

    ' KeyDown then KeyUp on the grid, e.g. Keys.Control Or Keys.F.
    Public Shared Sub PressKey(sheet As Control, keys As Keys)
        Invoke(Sub() Raise(Grid(sheet), "OnKeyDown", New KeyEventArgs(keys), "OnKeyUp"))
    End Sub

    ' r1,c1 becomes current, the block is selected, then SelectionChanged (Mono raises it for CurrentCell only).
    Public Shared Sub SelectCells(sheet As Control, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
        Invoke(Sub() Raise(Cell(sheet, r1, c1, r2, c2), "OnSelectionChanged", EventArgs.Empty))
    End Sub

    Private Shared Function Cell(sheet As Control, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As DataGridView
        Dim g = Grid(sheet)
        If g Is Nothing OrElse Math.Max(r1, r2) > g.RowCount OrElse Math.Max(c1, c2) > g.ColumnCount Then Throw New InvalidOperationException($"No cell {r2},{c2} in {sheet.Name} (not shown?)")
        g.CurrentCell = g(c1 - 1, r1 - 1)
        For r = Math.Min(r1, r2) To Math.Max(r1, r2)
            For c = Math.Min(c1, c2) To Math.Max(c1, c2) : g(c - 1, r - 1).Selected = True : Next
        Next
        Return g
    End Function

    Private Shared Sub Raise(c As Control, method As String, e As EventArgs, ParamArray more As String())
        Try
            For Each m In more.Prepend(method)
                c.GetType().GetMethod(m, NP, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
            Next
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub
End Class
