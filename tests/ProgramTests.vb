Imports uiexp

''' <summary>
''' Start, the copies, the tray menu, the licence dialog, engine failure, error reports,
''' registration events and the helpers.
''' </summary>
Public Class ProgramTests

    ''' <summary>
    ''' Path of the program itself, which sits beside the test assembly in the base directory; the
    ''' kill test starts it as a separate process.
    ''' </summary>
    Private Shared ReadOnly Launcher As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FirewallFortify")

    ''' <summary>
    ''' Shared flag that lets Fault throw on the first paint only; without it every later repaint of
    ''' the label would throw again and record more error dialogs.
    ''' </summary>
    Private Shared faulted As Boolean

    ' A fault in an event handler of the program's window, raised once.
    Private Shared Sub Fault(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Repaints after the first return quietly, so the error is reported once even though the
        ' label keeps repainting.
        If faulted Then Exit Sub
        faulted = True
        Throw New InvalidOperationException("test fault")
    End Sub

    ''' <summary>
    ''' Clearing FirstRun sends start down its first-run path. Because globals.Main blocks in its
    ''' message loop, every check runs in a timer tick; the assertions then read what the ticks and
    ''' the dialogs recorded.
    ''' </summary>
    <Fact> Public Sub FirstStartWaitsOpensTheWindowWithTheHintAndReportsErrors()
        OnUi(Sub()
                 core.myAppSettings.setValue("FirstRun", "")
                 AnswerDialogs(Sub(f) Click(f, "OK"))
                 Dim main As frmMain = Nothing
                 Dim inTray As Boolean = False
                 ' The 200 ms timer fires on the UI thread while Main's loop runs; it injects the
                 ' fault and ends the loop.
                 Dim t As New Windows.Forms.Timer With {.Interval = 200}
                 AddHandler t.Tick, Sub()
                                        ' Once an error report appears, ExitThread ends the loop
                                        ' so Main returns and the assertions run instead of the
                                        ' test hanging.
                                        If Dialogs.Any(Function(d) d.Contains("unexpected error")) Then
                                            Application.ExitThread()
                                        ElseIf main Is Nothing AndAlso Dialogs.Count = 1 AndAlso core.AppContext.MainForm.Visible Then
                                            main = core.AppContext.MainForm
                                            inTray = core.AppContext.appIcon.Visible
                                            AddHandler main.lblStatistic.Paint, AddressOf Fault
                                            main.lblStatistic.Invalidate()
                                        End If
                                    End Sub
                 t.Start()
                 Dim started As Date = Date.Now
                 Try
                     globals.Main(New String() {})
                 Finally
                     ' Detaches the handlers Main attached to the shared context, so later tests
                     ' in the same process do not run each handler twice.
                     RemoveHandler core.AppContext.OnStartMainApp, AddressOf globals.startMainApp
                     RemoveHandler core.AppContext.OnAppRegistered, AddressOf local.programRegister
                     RemoveHandler core.AppContext.OnInputOldKey, AddressOf local.oldKey
                     RemoveHandler core.AppContext.OnAppRegisteredEXP, AddressOf local.programRegister_EXPIRED
                 End Try
                 ' The first start is expected to wait at least five seconds before finishing.
                 Assert.True((Date.Now - started).TotalSeconds >= 5)
                 Assert.StartsWith("Using Firewall Fortify: Your Private Words and Phrases list is empty.", Dialogs(0))
                 Assert.NotNull(main)
                 Assert.True(inTray)
                 Assert.Equal("1", core.myAppSettings.getValue("FirstRun", ""))
                 Assert.NotEqual("", core.myAppSettings.getValue("FirstUse", ""))
                 ' The second dialog is the error report, which ends with the message Fault threw.
                 Assert.EndsWith("test fault", Dialogs(1))
                 Quit(main)
             End Sub)
    End Sub

    ''' <summary>
    ''' The first copy gets three seconds to settle. A second copy started with /kill must exit with
    ''' code 0 within 20 seconds, and the first copy must then exit as well.
    ''' </summary>
    <Fact> Public Sub KillEndsTheOtherRunningCopy()
        Reset()
        Dim running As Process = Process.Start(New ProcessStartInfo(Launcher) With {.UseShellExecute = False})
        Try
            Threading.Thread.Sleep(3000)
            Assert.False(running.HasExited)
            Dim kill As Process = Process.Start(New ProcessStartInfo(Launcher, "/kill") With {.UseShellExecute = False})
            Assert.True(kill.WaitForExit(20000))
            Assert.Equal(0, kill.ExitCode)
            Assert.True(running.WaitForExit(20000))
        Finally
            ' Kills the first copy if an assertion failed, so no stray process outlives the test.
            If Not running.HasExited Then running.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' StartApp(False) gives a hidden window, as the first assertion checks.
    ''' </summary>
    <Fact> Public Sub SecondLaunchBringsTheRunningWindowToTheFront()
        OnUi(Sub()
                 Dim main As frmMain = StartApp(False)
                 Assert.False(main.Visible)
                 ' What a second launch does: it appends to the running copy's instance file and ends.
                 IO.File.AppendAllText(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.ProductName, "instance"), "restore" & vbLf)
                 ' WaitFor polls until the running copy has noticed the line and shown its window
                 ' in the Normal state.
                 Assert.True(WaitFor(Function() main.Visible))
                 Assert.Equal(FormWindowState.Normal, main.WindowState)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub TrayMenuOpensBuysUnlocksShowsAboutAndExits()
        OnUi(Sub()
                 Dim about As String = ""
                 Dim registered As Boolean = False
                 AddHandler core.AppContext.OnAppRegistered, Sub() registered = True
                 AnswerDialogs(Sub(f)
                                   If TypeOf f Is frmAbout Then
                                       about = CType(f, frmAbout).lblProduct.Text & "|" & CType(f, frmAbout).lblCopyright.Text
                                       Click(f, "OK")
                                   ElseIf TypeOf f Is key And Dialogs.Count = 0 Then
                                       ' Single throws unless the key dialog holds exactly one
                                       ' TextBox.
                                       f.Controls.OfType(Of TextBox).Single().Text = "AAAA-BBBB-CCCC"
                                       Click(f, "OK")
                                   Else
                                       Click(f, If(TypeOf f Is key, "Cancel", "OK"))
                                   End If
                               End Sub)
                 Dim main As frmMain = StartApp(False)
                 main.mnuOpen.PerformClick()
                 Assert.True(main.Visible)
                 main.mnuBuy.PerformClick()
                 main.mnuUnlock.PerformClick()
                 ' Open, Buy and Unlock together leave just one message: the rejection of the
                 ' typed key. The registration handler is never raised.
                 Assert.Equal("Key Not Accepted: The license key 'AAAA-BBBB-CCCC' was not accepted.", Dialogs.Single())
                 Assert.False(registered)
                 Assert.True(main.Visible)
                 main.mnuAbout.PerformClick()
                 Assert.Equal(Application.ProductName & "|Copyright © 2009 Sample Vendor, Inc. All Rights Reserved.", about)
                 ' Exit must dispose the window and stop the filter engine.
                 main.mnuExit.PerformClick()
                 Assert.True(main.IsDisposed)
                 Assert.False(EngineOf(main).Running)
             End Sub)
    End Sub

    <Fact> Public Sub LicenseKeyLinkOpensTheKeyDialogThatRefusesKeys()
        OnUi(Sub()
                 AnswerDialogs(Sub(f) Click(f, "OK"))
                 Dim main As frmMain = StartApp()
                 ' OnLinkClicked is protected, so reflection calls it with the label's first link
                 ' to simulate a click without mouse input.
                 GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.lnkKey, New Object() {New LinkLabelLinkClickedEventArgs(main.lnkKey.Links(0))})
                 Dim keyForm As key = Application.OpenForms.OfType(Of key).Single()
                 Assert.True(keyForm.Visible)
                 ' While the key dialog is shown, the main window is hidden.
                 Assert.False(main.Visible)
                 keyForm.Controls.OfType(Of TextBox).Single().Text = "1234"
                 Click(keyForm, "OK")
                 Assert.Equal("Key Not Accepted: The license key '1234' was not accepted.", Dialogs.Single())
                 keyForm.Close()
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub MissingDriverIsReportedAndTheProgramQuits()
        OnUi(Sub()
                 ' Seeds the data file with one encrypted phrase followed by "|".
                 IO.File.WriteAllText(DataFile, UsefullFunctions.Encrypt("SECRET PLAN") & "|")
                 AnswerDialogs(Sub(f) Click(f, "OK"))
                 ' With FILTERENGINE_FEED cleared, the engine cannot start. The Finally block
                 ' restores Feed so later tests get a working engine.
                 Environment.SetEnvironmentVariable("FILTERENGINE_FEED", Nothing)
                 Try
                     AddHandler core.AppContext.OnStartMainApp, AddressOf globals.startMainApp
                     ' setupApp returns False when start fails; the window is then disposed and
                     ' the tray icon hidden.
                     Assert.False(core.setupApp(New String() {}, New frmMain))
                 Finally
                     RemoveHandler core.AppContext.OnStartMainApp, AddressOf globals.startMainApp
                     Environment.SetEnvironmentVariable("FILTERENGINE_FEED", Feed)
                 End Try
                 Assert.True(core.AppContext.MainForm.IsDisposed)
                 Assert.False(core.AppContext.appIcon.Visible)
                 Assert.Contains("filter driver is not loaded", Dialogs(0))
                 ' The failure message may be shown more than once, but no other text may appear.
                 Assert.All(Dialogs, Sub(d) Assert.Equal(Dialogs(0), d))

                 Dim engine As New FilterEngine
                 Dim noDriver As Boolean, message As String = ""
                 ' The engine is checked directly with a feed path that does not exist.
                 ' StartEngine returns False and fills noDriver and message through its ByRef
                 ' parameters.
                 Environment.SetEnvironmentVariable("FILTERENGINE_FEED", "/nonexistent/feed")
                 Assert.False(engine.StartEngine(noDriver, message))
                 Environment.SetEnvironmentVariable("FILTERENGINE_FEED", Feed)
                 Assert.True(noDriver)
                 Assert.Contains("not loaded", message)
                 Assert.False(engine.Running)
             End Sub)
    End Sub

    ''' <summary>
    ''' The three handlers are called directly and must show their messages in this order. After
    ''' them, the original window is disposed and a new frmMain has taken its place in the context.
    ''' </summary>
    <Fact> Public Sub RegistrationEventsReachTheirHandlers()
        OnUi(Sub()
                 AnswerDialogs(Sub(f) Click(f, "OK"))
                 Dim main As frmMain = StartApp()
                 local.programRegister()
                 local.oldKey("OLD-KEY")
                 local.programRegister_EXPIRED()
                 Assert.Equal({"Key Accepted: Thank you for registering your copy of " & Application.ProductName & "!",
                               "FirewallFortify: Your unlock code is for a previous version.",
                               "FirewallFortify: Your key has expired and must be upgraded for to restore full access."}, Dialogs.ToArray())
                 Assert.True(main.IsDisposed)
                 Assert.IsType(Of frmMain)(core.AppContext.MainForm)
                 Assert.NotSame(main, core.AppContext.MainForm)
                 ' Quits the replacement window, not the disposed original.
                 Quit(CType(core.AppContext.MainForm, frmMain))
             End Sub)
    End Sub

    ''' <summary>
    ''' Each swap reverses byte order: &amp;H1234 becomes &amp;H3412, &amp;H12345678 becomes
    ''' &amp;H78563412, and &amp;HFF000000 becomes &amp;HFF. Encrypting the same text twice must
    ''' give different results that hide the digits. Decrypt must round-trip non-ASCII text and
    ''' return "" for "".
    ''' </summary>
    <Fact> Public Sub ByteOrderHelpersAndEncryption()
        Assert.Equal(&H3412US, UsefullFunctions.ntohs(&H1234US))
        Assert.Equal(&H3412US, UsefullFunctions.htons(&H1234US))
        Assert.Equal(&H78563412UI, UsefullFunctions.ntohl(&H12345678UI))
        Assert.Equal(&H78563412UI, UsefullFunctions.htonl(&H12345678UI))
        Assert.Equal(&HFFUI, UsefullFunctions.ntohl(&HFF000000UI))
        Dim secret As String = UsefullFunctions.Encrypt("Card 4111 ü")
        Assert.NotEqual(secret, UsefullFunctions.Encrypt("Card 4111 ü"))
        Assert.DoesNotContain("4111", secret)
        Assert.Equal("Card 4111 ü", UsefullFunctions.Decrypt(secret))
        Assert.Equal("", UsefullFunctions.Decrypt(""))
    End Sub

End Class
