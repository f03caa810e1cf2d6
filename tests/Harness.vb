Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's own code as Main joins it, each test on a UI thread of its own, feeds the
''' driver stand-in and answers the program's dialogs as a user would.
''' </summary>
Friend Module Harness

    Public ReadOnly Feed As String = IO.Path.Combine(IO.Path.GetTempPath(), "ff-feed-" & Process.GetCurrentProcess().Id & ".txt")
    Public ReadOnly DataFile As String = IO.Path.Combine(Application.StartupPath, "data.dat")
    Public ReadOnly IpListFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "FirewallFortify", "iplist.txt")
    ' Captions and texts of the dialogs answered, as "caption: text".
    Public Dialogs As New List(Of String)

    Sub New()
        ' The tray icon belongs to the thread of the test that showed it first, which has ended by
        ' the time the process exits; its finalizer would then fail to reach that thread.
        GC.SuppressFinalize(core.AppContext.appIcon)
        IO.File.WriteAllText(Feed, "")
        Environment.SetEnvironmentVariable("FILTERENGINE_FEED", Feed)
    End Sub

    ''' <summary>
    ''' Resets the settings and files a test starts from.
    ''' </summary>
    Public Sub Reset()
        core.myAppSettings.setValue("FirstRun", "1")
        core.myAppSettings.setValue("State", 1)
        core.myAppSettings.setValue("ShowNotifications", 1)
        core.myAppSettings.setValue("BlockMode", "Auto")
        core.myAppSettings.setValue("PKey", "")
        IO.File.Delete(DataFile)
        IO.File.Delete(IpListFile)
        Dialogs.Clear()
    End Sub

    ''' <summary>
    ''' Runs body on a new UI thread, from the reset settings and files.
    ''' </summary>
    Public Sub OnUi(ByVal body As Action)
        Reset()
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(120000), "the test's UI thread did not finish")
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Starts the program as Main does once its settings are read: setupApp raises
    ''' OnStartMainApp, and globals.startMainApp switches to a new frmMain; then, unless told
    ''' not to, the user opens its window from the tray menu.
    ''' </summary>
    Public Function StartApp(Optional ByVal open As Boolean = True) As frmMain
        AddHandler core.AppContext.OnStartMainApp, AddressOf globals.startMainApp
        Try
            Assert.True(core.setupApp(New String() {}, New frmMain))
        Finally
            RemoveHandler core.AppContext.OnStartMainApp, AddressOf globals.startMainApp
        End Try
        Dim main As frmMain = core.AppContext.MainForm
        Pump(0.5)
        If open Then main.mnuOpen.PerformClick()
        Return main
    End Function

    Public Sub Quit(ByVal main As frmMain)
        main.StopFilter()
        main.Dispose()
    End Sub

    ''' <summary>
    ''' Pumps messages until cond holds; False when it still fails after the given seconds.
    ''' </summary>
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        While Not cond()
            If Date.Now > deadline Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return True
    End Function

    Public Sub Pump(ByVal seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    ''' <summary>
    ''' From now on in this thread, the dialog opened last is handed to answer on each tick while
    ''' it is open (outside the tick, so that a dialog it opens is answered too), a message box once,
    ''' after it is recorded in Dialogs.
    ''' </summary>
    Public Sub AnswerDialogs(ByVal answer As Action(Of Form))
        Dim t As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Modal AndAlso o.Visible)
                               If f Is Nothing Then Exit Sub
                               If f.GetType().Name = "MessageBoxForm" Then Dialogs.Add(f.Text & ": " & CStr(Field(f, "msgbox_text")))
                               f.BeginInvoke(answer, f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>
    ''' Clicks the button of a form that shows the given text (without its access key mark).
    ''' </summary>
    Public Sub Click(ByVal parent As Control, ByVal text As String)
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = text Then
                CType(c, Button).PerformClick()
                Exit Sub
            End If
            Click(c, text)
        Next
    End Sub

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Dim t As Type = target.GetType()
        While t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Function EngineOf(ByVal main As frmMain) As FilterEngine
        Return CType(Field(main, "Engine"), FilterEngine)
    End Function

    ''' <summary>
    ''' Raises a key press on a control as the keyboard would.
    ''' </summary>
    Public Sub PressKey(ByVal target As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {New KeyEventArgs(key)})
    End Sub

    ''' <summary>
    ''' Clicks the close box at the right of a title bar.
    ''' </summary>
    Public Sub ClickCloseBox(ByVal bar As gdtitle.gdTitleBar)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, New Object() {New MouseEventArgs(MouseButtons.Left, 1, bar.Width - 4, 4, 0)})
    End Sub

    ''' <summary>
    ''' Appends one outgoing packet to the driver's feed.
    ''' </summary>
    Public Sub Send(ByVal destination As String, ByVal payload As String)
        IO.File.AppendAllText(Feed, "10.0.0.2" & vbTab & "40000" & vbTab & destination & vbTab & "443" & vbTab & "mailer" & vbTab & "/usr/bin/mailer" & vbTab & payload & vbLf)
    End Sub

    ''' <summary>
    ''' Adds a phrase as the user does: types it and clicks Add.
    ''' </summary>
    Public Sub AddPhrase(ByVal main As frmMain, ByVal phrase As String)
        main.txtPhrase.Text = phrase
        main.cmdAddPhrase.PerformClick()
    End Sub

End Module
