Imports System.ComponentModel
Imports System.Net
Imports System.Threading
Imports Microsoft.Win32
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tray program's jobs, through module CodeAlg as Sub Main joins it: Program.Start, the start's
''' own routine, then Окно1 shown as the message loop shows it, on registry values that each test
''' sets and removes. Everything runs on one thread, where CodeAlg's windows and timers live.
''' </summary>
Public Class AppTests
    Implements IDisposable

    ''' <summary>
    ''' Registry path in the form Registry.SetValue and GetValue take. Begin writes "InternetCheck"
    ''' directly under this key and every other setting under its InternetCheck subkey, which Saved
    ''' reads.
    ''' </summary>
    Private Const Root As String = "HKEY_CURRENT_USER\Software\RalbeBex"
    ''' <summary>
    ''' Queue of jobs for the single UI thread. OnUi adds to it, and the thread's loop takes the
    ''' jobs out one at a time, in the order they were added.
    ''' </summary>
    Private Shared ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' The thread starts when the class's shared fields are first initialised, so it exists before
    ''' any test calls OnUi.
    ''' </summary>
    Private Shared ReadOnly UiThread As Thread = StartUiThread()

    ''' <summary>
    ''' Starts the thread that runs every job, so the windows, timers and Application.DoEvents calls
    ''' in all tests share one thread.
    ''' </summary>
    Private Shared Function StartUiThread() As Thread
        Dim ui As New Thread(Sub()
                                 For Each job As Action In Work.GetConsumingEnumerable()
                                     job()
                                 Next
                             End Sub)
        ' A background thread does not keep the test process alive; GetConsumingEnumerable would
        ' otherwise block forever waiting for more jobs.
        ui.IsBackground = True
        ui.Start()
        Return ui
    End Function

    ''' <summary>
    ''' Runs a test body on the UI thread and blocks the caller until it finishes. This lets xUnit
    ''' see the outcome on its own thread.
    ''' </summary>
    Private Shared Sub OnUi(test As Action)
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Using finished As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             test()
                         Catch ex As Exception
                             ' The exception cannot escape the job without ending the UI thread's
                             ' loop, so it is captured here and rethrown on the caller's thread.
                             failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                         End Try
                         ' Set after the Try block, so Wait returns whether the test passed or
                         ' failed.
                         finished.Set()
                     End Sub)
            finished.Wait()
        End Using
        ' Nothing means the test passed. Otherwise Throw rethrows the original exception with its
        ' stack trace kept.
        failure?.Throw()
    End Sub

    ''' <summary>Sets the registry ("auto=Да"; "InternetCheck=..." is the installed version), starts
    ''' the program and shows Окно1.</summary>
    Private Shared Sub Begin(ParamArray settings() As String)
        ' False means a missing key is not an error. Each call therefore starts from an empty key,
        ' even when one test calls Begin twice.
        Registry.CurrentUser.DeleteSubKeyTree("Software\RalbeBex", False)
        For Each setting As String In settings
            ' Only the parts before and between the first two "=" signs are used. "sec=30" writes
            ' value sec = "30" under the subkey, and "InternetCheck=1.0" writes InternetCheck =
            ' "1.0" directly under Root.
            Dim pair() As String = setting.Split("="c)
            Registry.SetValue(If(pair(0) = "InternetCheck", Root, Root & "\InternetCheck"), pair(0), pair(1))
        Next
        ' Start runs again on every Begin, so it must read the settings afresh each time.
        Program.Start()
        Окно10Окно10.Show()
    End Sub

    ''' <summary>
    ''' Returns Nothing when the value or the key is absent.
    ''' </summary>
    Private Shared Function Saved(name As String) As String
        Return CStr(Registry.GetValue(Root & "\InternetCheck", name, Nothing))
    End Function

    ''' <summary>
    ''' Processes pending messages every 20 ms until the condition holds or the time runs out. A
    ''' timeout ends quietly, and the next Assert reports it.
    ''' </summary>
    Private Shared Sub Pump(done As Func(Of Boolean), seconds As Double)
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Raises a control's event as the user's click would (PictureBox and NotifyIcon have no
    ''' PerformClick).</summary>
    Private Shared Sub Raise(target As Object, method As String)
        ' GetMethod returns Nothing for an unknown name, and the Invoke then fails with a
        ' NullReferenceException.
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' xUnit disposes the test-class instance after each test, so no registry values carry over to
    ''' the next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.CurrentUser.DeleteSubKeyTree("Software\RalbeBex", False)
    End Sub

    <Fact>
    Public Sub Start_ReadsTheSettingsAndSchedulesTheChecks()
        OnUi(Sub()
                 Begin()
                 Assert.Equal(New Size(183, 63), Окно10Окно10.Size)
                 Assert.True(Окно10Окно10.Tray.Visible)
                 Assert.False(Окно10рабочий0.Enabled)
                 ' With no "sec" value saved, nothing is selected in the list.
                 Assert.Equal(-1, Окно20Список10.SelectedIndex)
                 Assert.Equal(100, Окно20Бегунок10.Value)
                 ' The first check runs at start.
                 Assert.Equal("...", Окно10Надпись20.Text)
                 Assert.True(Окно10Секундомер10.Enabled)

                 ' The second Begin wipes the key and starts again with automatic checking on.
                 Begin("auto=Да", "sec=30")
                 Assert.Equal("Да", Окно10фоне0.Value)
                 Assert.Equal("30", Окно10сек0.Value)
                 Assert.True(Окно10рабочий0.Enabled)
                 ' The interval is seconds times 1000: 30 gives 30000 ms.
                 Assert.Equal(30000, Окно10рабочий0.Interval)
             End Sub)
    End Sub

    <Fact>
    Public Sub Tray_CloseHidesTheWindowAndDoubleClickOrMenuBringsItBack()
        OnUi(Sub()
                 Begin()
                 Окно10Окно10.Close()
                 ' Closing hides the window instead of destroying it, so the tray icon can show it
                 ' again.
                 Assert.False(Окно10Окно10.Visible)
                 Assert.False(Окно10Окно10.IsDisposed)
                 Raise(Окно10Окно10.Tray, "OnDoubleClick")
                 Assert.True(Окно10Окно10.Visible)
                 Окно10Окно10.Close()
                 Окно10Всплывающее_меню1_Пункт40.PerformClick()
                 Assert.True(Окно10Окно10.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub Resizing_IsForcedBackToTheFixedSizes()
        OnUi(Sub()
                 Begin()
                 Окно10Окно10.Size = New Size(300, 200)
                 ' The size set in code is forced back to the fixed size.
                 Assert.Equal(New Size(183, 63), Окно10Окно10.Size)
                 Окно20Окно20.Size = New Size(100, 100)
                 Assert.Equal(New Size(335, 199), Окно20Окно20.Size)
             End Sub)
    End Sub

    <Fact>
    Public Sub Picture_OpensTheSettingsFromTheRegistry()
        OnUi(Sub()
                 Begin("auto=Да", "sec=60", "trans=70")
                 Raise(Окно10Рисунок10, "OnClick")
                 Assert.True(Окно20Окно20.Visible)
                 Assert.True(Окно20Галочка10.Checked)
                 Assert.Equal("60", Окно20Список10.SelectedItem)
                 Assert.Equal(70, Окно20Бегунок10.Value)
                 ' "trans=70" becomes Opacity 0.7. The comparison is to two decimal places.
                 Assert.Equal(0.7, Окно10Окно10.Opacity, 2)
                 Окно20Галочка10.Checked = False
                 ' The interval list is usable only while the automatic-check box is ticked.
                 Assert.False(Окно20Список10.Enabled)
                 Окно20Галочка10.Checked = True
                 Assert.True(Окно20Список10.Enabled)
                 Окно20Окно20.Close()
                 Assert.False(Окно20Окно20.Visible)
                 Assert.False(Окно20Окно20.IsDisposed)
             End Sub)
    End Sub

    <Fact>
    Public Sub Save_WritesTheSettingsAndRestartsTheAutomaticCheck()
        OnUi(Sub()
                 Begin()
                 Raise(Окно10Рисунок10, "OnClick")
                 Окно20Галочка10.Checked = True
                 Окно20Галочка20.Checked = True
                 Окно20Список10.SelectedItem = "300"
                 Окно20Бегунок10.Value = 50
                 Окно20Кнопка10.PerformClick()
                 ' Checked boxes are saved as "Да", and the list and slider as their text.
                 Assert.Equal({"Да", "Да", "300", "50"}, {Saved("update"), Saved("auto"), Saved("sec"), Saved("trans")})
                 Assert.Equal(0.5, Окно10Окно10.Opacity, 2)
                 Assert.True(Окно10рабочий0.Enabled)
                 ' 300 seconds times 1000 gives 300000 ms.
                 Assert.Equal(300000, Окно10рабочий0.Interval)

                 Окно20Галочка10.Checked = False
                 Окно20Кнопка10.PerformClick()
                 ' An unticked box is saved as "Нет".
                 Assert.Equal("Нет", Saved("auto"))
                 Assert.False(Окно10рабочий0.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub Check_SaysYesWhenThePageHoldsTheMarkerAndNoWhenItCannotBeLoaded()
        OnUi(Sub()
                 Begin()
                 ' Waits for the check that Begin started to finish. This needs a reachable
                 ' network.
                 Pump(Function() Окно10Надпись20.Text = "ДА", 10)
                 Assert.Equal("ДА", Окно10Надпись20.Text)

                 Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
                 ' The default proxy is process-wide, so the Finally block restores it for the
                 ' later tests.
                 WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
                 Try
                     Окно10Кнопка10.PerformClick()
                     Assert.Equal("...", Окно10Надпись20.Text)
                     ' The result is read only after the browser stops loading and a further 1.5 s
                     ' of messages have been processed.
                     Pump(Function() Not Окно10Браузер10.IsBusy, 10)
                     Pump(Function() False, 1.5)
                     Assert.Equal("НЕТ", Окно10Надпись20.Text)
                 Finally
                     WebRequest.DefaultWebProxy = proxy
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheck_ComparesTheServedVersionWithTheInstalledOne()
        OnUi(Sub()
                 Dim message As String = Nothing
                 ' Presses OK on the message box as a user would.
                 Dim user As New System.Windows.Forms.Timer With {.Interval = 100}
                 AddHandler user.Tick, Sub()
                                           For Each box As Form In Application.OpenForms
                                               If box.Modal AndAlso box.AcceptButton IsNot Nothing Then
                                                   message = box.Text
                                                   CType(box.AcceptButton, Button).PerformClick()
                                                   Exit For
                                               End If
                                           Next
                                       End Sub
                 user.Start()
                 Try
                     Begin("update=Да", "InternetCheck=1.0")
                     Pump(Function() Окно20Надпись40.Text = "Обновлений нет.", 15)
                     Assert.Equal("Обновлений нет.", Окно20Надпись40.Text)
                     ' No dialog appears when the installed version is 1.0.
                     Assert.Null(message)

                     ' Lowers the installed version so that the next check is expected to show the
                     ' "Обновление" dialog.
                     Registry.SetValue(Root, "InternetCheck", "0.9")
                     Окно20Надпись40.Text = "Проверить обновления"
                     Raise(Окно20Надпись40, "OnClick")
                     Pump(Function() message IsNot Nothing, 15)
                     Assert.Equal("Обновление", message)
                     Assert.Equal("Проверить обновления", Окно20Надпись40.Text)
                 Finally
                     ' Disposed in Finally so the timer stops ticking into later tests on the
                     ' shared thread.
                     user.Dispose()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub NewWindow_IsCancelledAndTheLastLinkOpensInTheSameBrowser()
        OnUi(Sub()
                 Окно20Браузер10.lastLink = "http://connect-check.example/connect.php"
                 Dim e As New CancelEventArgs
                 Окно20Браузер10_NewWindowNado(Окно20Браузер10, e)
                 Assert.True(e.Cancel)
                 ' Passes once the page loaded from that link appears in the same browser.
                 Pump(Function() Окно20Браузер10.DocumentText.Contains("active!!"), 10)
                 Assert.Contains("active!!", Окно20Браузер10.DocumentText)
             End Sub)
    End Sub
End Class
