''' <summary>
''' Protection on and off, run on startup, the password and the close box.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Unchecking protection stores State 0, sets the tray text to OFF and stops the engine, so
    ''' text sent then is not counted. Rechecking stores 1, sets the text to ON and restarts the
    ''' engine, after which a matching send is blocked.
    ''' </summary>
    <Fact> Public Sub ProtectionBoxSwitchesStateTrayAndEngine()
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 AddPhrase(main, "secret plan")
                 main.chkFilter.Checked = False
                 Assert.Equal(0, core.myAppSettings.getValue("State", 1))
                 Assert.Equal("Firewall Fortify Protection OFF", core.AppContext.appIcon.Text)
                 Assert.False(EngineOf(main).Running)
                 Send("192.0.2.1", "secret plan sent while off")
                 main.chkFilter.Checked = True
                 Assert.Equal(1, core.myAppSettings.getValue("State", 0))
                 Assert.Equal("Firewall Fortify Protection ON", core.AppContext.appIcon.Text)
                 Assert.True(EngineOf(main).Running)
                 Send("192.0.2.2", "secret plan sent while on")
                 Assert.True(WaitFor(Function() EngineOf(main).BlockedInterceptions = 1))
                 ' Pumping half a second more lets any late interception arrive, proving the send
                 ' made while off was never counted.
                 Pump(0.5)
                 Assert.Equal(1, EngineOf(main).BlockedInterceptions)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub RunOnStartupMakesAndRemovesTheAutostartEntry()
        ' The autostart desktop entry, named after the product, under the user's ApplicationData
        ' folder.
        Dim entry As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", Application.ProductName & ".desktop")
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 main.chkStartup.Checked = True
                 ' The Exec line launches through env with MONO_IOMAP=all and the current
                 ' FILTERENGINE_FEED value, so the autostarted copy reaches the same feed.
                 Assert.Contains("Exec=env MONO_IOMAP=all ""FILTERENGINE_FEED=" & Feed & """ """, IO.File.ReadAllText(entry))
                 Quit(main)
                 ' A fresh start reads the setting back from the existing entry, so the box starts
                 ' checked.
                 main = StartApp()
                 Assert.True(main.chkStartup.Checked)
                 main.chkStartup.Checked = False
                 Assert.False(IO.File.Exists(entry))
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub SavedPasswordIsAskedWhenOpeningFromTheTray()
        OnUi(Sub()
                 ' Queued answers for password prompts: "" cancels, "{ESC}" presses Escape,
                 ' anything else is typed and confirmed. Each prompt consumes one entry after it
                 ' is answered.
                 Dim typed As New Queue(Of String)
                 AnswerDialogs(Sub(f)
                                   If Not TypeOf f Is frmPassword Then
                                       Click(f, "OK")
                                   ElseIf typed.Peek() = "{ESC}" Then
                                       PressKey(CType(f, frmPassword).txtPassword, Keys.Escape)
                                   Else
                                       CType(f, frmPassword).txtPassword.Text = typed.Peek()
                                       Click(f, If(typed.Peek() = "", "Cancel", "OK"))
                                   End If
                                   If TypeOf f Is frmPassword Then typed.Dequeue()
                               End Sub)
                 Dim main As frmMain = StartApp()
                 main.txtPassword.Text = "s3cret"
                 main.btnSave.PerformClick()
                 Assert.Equal("Password Set: Password Set Successfully.", Dialogs.Single())
                 ' The stored PKey value must differ from the plain password.
                 Assert.NotEqual("s3cret", core.myAppSettings.getValue("PKey", ""))

                 ' Both Cancel and Escape must leave the window hidden.
                 For Each giveUp As String In {"", "{ESC}"}
                     ClickCloseBox(main.myTitleBar)
                     typed.Enqueue(giveUp)
                     main.mnuOpen.PerformClick()
                     Assert.False(main.Visible)
                 Next
                 ' The wrong password brings an error message and a second prompt, which takes
                 ' "s3cret" and opens the window.
                 typed.Enqueue("wrong")
                 typed.Enqueue("s3cret")
                 main.mnuOpen.PerformClick()
                 Assert.True(main.Visible)
                 ' Only the text from the first colon on is compared, so the dialog's title is not
                 ' checked.
                 Assert.Equal(": You have entered an incorrect password.", Dialogs.Last().Substring(Dialogs.Last().IndexOf(":")))

                 ' Without a tray icon the window opens by itself at start, through the same prompt.
                 Quit(main)
                 ' hasIcon is restored straight after the call so later steps and tests start with
                 ' a tray icon.
                 core.hasIcon = False
                 typed.Enqueue("{ESC}")
                 globals.startMainApp()
                 core.hasIcon = True
                 main = core.AppContext.MainForm
                 ' Waits until the prompt has consumed the Escape, then pumps to confirm the
                 ' window stays hidden.
                 Assert.True(WaitFor(Function() typed.Count = 0))
                 Pump(0.5)
                 Assert.False(main.Visible)
                 typed.Enqueue("s3cret")
                 main.mnuOpen.PerformClick()
                 Assert.True(main.Visible)

                 ' Once an empty password is saved, the window opens from the tray even though the
                 ' queued answer is Escape.
                 main.txtPassword.Text = ""
                 main.btnSave.PerformClick()
                 ClickCloseBox(main.myTitleBar)
                 typed.Enqueue("{ESC}")
                 main.mnuOpen.PerformClick()
                 Assert.True(main.Visible)
                 Quit(main)
             End Sub)
    End Sub

    ''' <summary>
    ''' The title bar's close box hides the window without disposing it.
    ''' </summary>
    <Fact> Public Sub TitleBarCloseBoxHidesTheWindow()
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 Assert.True(main.Visible)
                 ClickCloseBox(main.myTitleBar)
                 Assert.False(main.Visible)
                 Assert.False(main.IsDisposed)
                 Quit(main)
             End Sub)
    End Sub

End Class
