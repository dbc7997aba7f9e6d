Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'所有测试在一个集合中; 结束时停止界面线程, 以便卸载测试的应用程序域
<CollectionDefinition("ui")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiFixture)
End Class

''' <summary>
''' Dispose runs after the last test of the "ui" collection, so the UI thread is stopped once for
''' the whole run.
''' </summary>
Public Class UiFixture
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Stop()
    End Sub
End Class

'所有窗体都在一个界面线程上运行, 与程序本身一样 (默认实例属于创建它的线程)
Public Module Ui
    ''' <summary>
    ''' Its handle lives on the UI thread, so Invoke and BeginInvoke on it run work there. Nothing
    ''' means the thread has not been started yet.
    ''' </summary>
    Private invoker As Control
    ''' <summary>
    ''' The UI thread signals this once invoker has a handle and the timer runs. Start waits on it
    ''' so that Run never calls Invoke before a handle exists.
    ''' </summary>
    Private ReadOnly started As New ManualResetEvent(False)
    '消息框: 记录其文字, 按队列回答 (队列空时按 OK / Yes)
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' Answers are taken in order, one per message box seen. When the queue is empty, the default
    ''' from the existing comment applies.
    ''' </summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    '打开的对话框 (ShowDialog): 返回 True 表示已处理
    Public OnDialog As Func(Of Form, Boolean)

    Private Sub Start()
        ' A second call returns at once. Test parallelization is disabled, so no two tests reach
        ' this check together.
        If invoker IsNot Nothing Then Return
        Dim t As New Thread(Sub()
                                invoker = New Control()
                                ' CreateControl forces the handle to be made on this thread, which
                                ' Invoke needs in order to marshal calls here.
                                invoker.CreateControl()
                                ' The WinForms timer ticks through the message loop, so it keeps
                                ' firing while a modal ShowDialog or message box is pumping
                                ' messages. Every 100 ms it scans the open forms.
                                Dim tm As New Windows.Forms.Timer With {.Interval = 100}
                                AddHandler tm.Tick, AddressOf Answer
                                tm.Start()
                                started.Set()
                                Application.Run()
                            End Sub)
        ' WinForms and the clipboard need a single-threaded apartment.
        t.SetApartmentState(ApartmentState.STA)
        ' A background thread does not keep the test process alive if Stop is never reached.
        t.IsBackground = True
        t.Start()
        started.WaitOne()
    End Sub

    ''' <summary>
    ''' These forms have already been answered. Without this set, each tick would answer the same
    ''' open box again.
    ''' </summary>
    Private ReadOnly seen As New HashSet(Of Form)
    '隐藏的窗体再次出现时要重新回答 (同一个对话框可能在两次计时之间隐藏又出现)
    Private Sub Hidden(sender As Object, e As EventArgs)
        If Not CType(sender, Form).Visible Then seen.Remove(sender)
    End Sub
    Private Sub See(f As Form)
        seen.Add(f)
        ' Removing the handler before adding it keeps exactly one handler attached, even when a
        ' form is seen several times.
        RemoveHandler f.VisibleChanged, AddressOf Hidden
        AddHandler f.VisibleChanged, AddressOf Hidden
    End Sub
    Private Sub Answer(sender As Object, e As EventArgs)
        ' The list is copied because answering can close or open forms, which changes OpenForms
        ' during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse seen.Contains(f) Then Continue For
            ' Message boxes are recognised by the name of their form type. Their text and buttons
            ' are read from private fields by reflection.
            If f.GetType().Name = "MessageBoxForm" Then
                See(f)
                Dim txt As String = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dim buttons As MessageBoxButtons = f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Messages.Add(txt)
                ' A queued answer wins. Otherwise YesNo or YesNoCancel boxes get Yes and all other
                ' boxes get OK; for example, an OK-only box with an empty queue is answered OK.
                Dim want As DialogResult = If(Answers.Count > 0, Answers.Dequeue(), If(buttons = MessageBoxButtons.YesNo Or buttons = MessageBoxButtons.YesNoCancel, DialogResult.Yes, DialogResult.OK))
                '消息框在计时器事件之外关闭, 以免关闭时引起的新消息框无人回答
                f.BeginInvoke(Sub() f.DialogResult = want)
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing Then
                See(f)
                ' The delegate is copied so that a test clearing OnDialog afterwards does not
                ' affect a call already queued by BeginInvoke.
                Dim handler = OnDialog
                '处理出错时写出错误并关闭对话框, 以免测试停在它上面
                f.BeginInvoke(Sub()
                                  Try
                                      handler(f)
                                  Catch ex As Exception
                                      Console.Error.WriteLine(ex)
                                      ' Setting DialogResult ends the ShowDialog loop, so the
                                      ' waiting test thread regains control.
                                      f.DialogResult = DialogResult.Abort
                                  End Try
                              End Sub)
            End If
        Next
    End Sub

    Public Sub [Stop]()
        If invoker Is Nothing Then Return
        '窗体在界面线程上释放, 以免卸载应用程序域时由终结器释放 (Mono 在那里出错)
        Run(Sub()
                ' Every field of the My.Forms container is read, so default instances that are
                ' hidden or were never shown are disposed as well. Fields that are not forms
                ' become Nothing through TryCast and are filtered out below.
                Dim defaults = GetType(Global.AlviVio.My.MyProject.MyForms).GetFields(All).Select(Function(f) TryCast(f.GetValue(Global.AlviVio.My.MyProject.Forms), Form))
                For Each f In Application.OpenForms.Cast(Of Form).Concat(defaults).Where(Function(x) x IsNot Nothing).ToList()
                    f.Dispose()
                Next
            End Sub)
        ' BeginInvoke is used because a blocking Invoke would wait on a thread that is exiting.
        ' ExitThread ends the Application.Run loop started in Start.
        invoker.BeginInvoke(Sub() Application.ExitThread())
    End Sub

    '在界面线程上执行
    Public Sub Run(action As Action)
        Start()
        Dim err As Exception = Nothing
        ' Invoke blocks the test thread until the action has run. The exception is caught on the
        ' UI thread and rethrown here with the original as its inner exception, so the test fails
        ' with the real cause.
        invoker.Invoke(Sub()
                           Try
                               action()
                           Catch ex As Exception
                               err = ex
                           End Try
                       End Sub)
        If err IsNot Nothing Then Throw New Exception("on the UI thread", err)
    End Sub

    Public Function [Get](Of T)(f As Func(Of T)) As T
        Dim r As T
        ' r is assigned on the UI thread, and it holds the result once Run returns because Invoke
        ' waits for completion.
        Run(Sub() r = f())
        Return r
    End Function

    '等到条件成立 (界面线程照常处理消息)
    Public Function Until(cond As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        ' The condition is checked on the UI thread about every 100 ms, for up to the given
        ' seconds. With the default 30 that is roughly 300 checks, after which the result is
        ' False.
        Dim t0 As Date = Now
        Do
            If [Get](cond) Then Return True
            Thread.Sleep(100)
        Loop While (Now - t0).TotalSeconds < seconds
        Return False
    End Function

    '新建空的临时目录
    Public Function NewDir(name As String) As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "alvivio-tests", name)
        ' Deleting the directory first means a rerun of a test starts from an empty folder.
        If Directory.Exists(d) Then Directory.Delete(d, True)
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module

'私有成员 (窗体的字段和事件处理程序)
Public Module Priv
    ''' <summary>
    ''' The flags cover public and non-public, instance and static members, so the helpers below
    ''' find a member whatever its access.
    ''' </summary>
    Friend Const All As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    Public Sub SetField(o As Object, name As String, value As Object)
        ' An unknown name makes GetField return Nothing, so the next call throws at once.
        o.GetType().GetField(name, All).SetValue(o, value)
    End Sub

    Public Function GetField(o As Object, name As String) As Object
        Return o.GetType().GetField(name, All).GetValue(o)
    End Function

    Public Function CallPriv(o As Object, name As String, ParamArray args() As Object) As Object
        ' args are passed as one array, so handlers are called with their usual sender and event
        ' arguments in that order.
        Return o.GetType().GetMethod(name, All).Invoke(o, args)
    End Function
End Module

'程序的默认窗体实例 (属于界面线程)
Friend Module AppForms
    Public ReadOnly Property Forms As Global.AlviVio.My.MyProject.MyForms
        Get
            ' Default instances belong to the thread that created them, so this is read inside Run
            ' bodies.
            Return Global.AlviVio.My.MyProject.Forms
        End Get
    End Property
End Module
