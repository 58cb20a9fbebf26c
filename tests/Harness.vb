' The form and its message boxes share one X display, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Opens the form as the program shows it and answers its message boxes by caption.
Module Harness

    Public Const RunFolder As String = "/tmp/mpmessenger"
    Public Const AddressHint As String = "在此输入手机邮箱地址"
    Public Const RegistryKey As String = "Software\ExampleSoft\MPMessenger"
    Public ReadOnly BrowserLog As String = If(Environment.GetEnvironmentVariable("BROWSER_LOG"), RunFolder & "/browser.log")

    ' Captions of the message boxes shown since the last Open.
    Public ReadOnly Asked As New List(Of String)
    Private ReadOnly Answers As New Dictionary(Of String, DialogResult)
    Private Answerer As Windows.Forms.Timer

    Public Function Open(firstRun As Boolean, ParamArray answersByCaption() As Object) As index
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Registry.CurrentUser.DeleteSubKeyTree(RegistryKey, False)
        If Not firstRun Then Registry.CurrentUser.CreateSubKey(RegistryKey).SetValue("ok", "ok")
        File.Delete(BrowserLog)
        Asked.Clear()
        Answers.Clear()
        For i = 0 To answersByCaption.Length - 1 Step 2
            Answers(answersByCaption(i)) = answersByCaption(i + 1)
        Next
        Answerer?.Dispose()
        Answerer = New Windows.Forms.Timer With {.Interval = 100}
        AddHandler Answerer.Tick, AddressOf Answer
        Answerer.Start()
        Dim form As New index()
        form.Show()
        Pump(Function() False, 500)
        Pump(Function() Not form.gengxin.IsBusy, 10000)
        Return form
    End Function

    Public Sub Pump(done As Func(Of Boolean), milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do Until done() OrElse DateTime.Now > until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Application.DoEvents()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is index AndAlso f.DialogResult = DialogResult.None).ToList()
            Asked.Add(box.Text)
            box.DialogResult = If(Answers.ContainsKey(box.Text), Answers(box.Text), DialogResult.No)
        Next
    End Sub

    ' Raises an event as the control raises it itself, through its protected On… method.
    Public Sub Raise(target As Object, method As String, ParamArray args() As Object)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Sub

    ' Whether the browser stand-in was handed the address since the last Open.
    Public Function Browsed(address As String) As Boolean
        Dim seen = Function() File.Exists(BrowserLog) AndAlso File.ReadAllText(BrowserLog).Contains(address)
        Pump(seen, 3000)
        Return seen()
    End Function

End Module
