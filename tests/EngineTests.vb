''' <summary>
''' What the engine does with matched traffic, its counter, notifications and the remembered
''' addresses.
''' </summary>
Public Class EngineTests

    ' Whether a tray notification with this text has shown.
    Private Shared Function Notified(ByVal text As String) As Boolean
        Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "BalloonWindow" AndAlso CStr(Field(f, "text")) = text)
    End Function

    ''' <summary>
    ''' Two phrases in one payload make one interception: the count goes up by 1, not 2. The balloon
    ''' lists the phrases matched, uppercased and joined by a space in the order they were added, so
    ''' "Secret Plan" in mixed case still matches.
    ''' </summary>
    <Fact> Public Sub AutoBlockCountsAndNotifiesOnlyWhileNotificationsAreOn()
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 AddPhrase(main, "secret plan")
                 AddPhrase(main, "account 99")
                 Send("192.0.2.1", "the Secret Plan for account 99")
                 Assert.True(WaitFor(Function() Notified("Phrase(s): 'SECRET PLAN ACCOUNT 99' detected and blocked.")))
                 Assert.Equal(1, EngineOf(main).BlockedInterceptions)

                 ' With notifications off, traffic is still blocked and counted; only the balloon
                 ' is left out.
                 main.chkShowNotifications.Checked = False
                 Send("192.0.2.1", "account 99 again")
                 Assert.True(WaitFor(Function() EngineOf(main).BlockedInterceptions = 2))
                 ' Half a second of pumping gives a late balloon time to show before its absence
                 ' is asserted.
                 Pump(0.5)
                 Assert.False(Notified("Phrase(s): 'ACCOUNT 99' detected and blocked."))
                 ' A payload with no phrase in it is neither blocked nor counted. The status line
                 ' totals allowed plus blocked: 0 + 2 = 2.
                 Send("192.0.2.1", "nothing private here")
                 Pump(0.5)
                 Assert.Equal(2, EngineOf(main).BlockedInterceptions)
                 Assert.Equal("Detection Counter: 0  allowed,  2  blocked, 2  total detections.", main.lblStatistic.Text)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub PromptAsksReusesTheDecisionAndRemembersTheAddress()
        OnUi(Sub()
                 Dim info As String = ""
                 AnswerDialogs(Sub(f)
                                   If TypeOf f Is frmPrompt Then
                                       info = CType(f, frmPrompt).lblInfo.Text
                                       CType(f, frmPrompt).chkAlways.Checked = info.Contains("198.51.100.7")
                                       Click(f, If(info.Contains("198.51.100.7"), "Block", "Allow"))
                                   End If
                               End Sub)
                 Dim main As frmMain = StartApp()
                 AddPhrase(main, "secret plan")
                 ' Checking the radio button saves BlockMode at once, before any packet.
                 main.rbPrompt.Checked = True
                 Assert.Equal("Prompt", core.myAppSettings.getValue("BlockMode", ""))

                 Send("192.0.2.7", "the secret plan")
                 Assert.True(WaitFor(Function() EngineOf(main).AllowedInterceptions = 1))
                 ' The prompt's lines come from the fields that Send writes: the destination with
                 ' port 443, the phrase matched in capitals, then the process name and path
                 ' fields.
                 Assert.Equal("IP Address: 192.0.2.7, Port 443" & vbCrLf & "Phrase(detected) : SECRET PLAN" & vbCrLf & "mailer (mailer)" & vbCrLf & "/usr/bin/mailer", info)
                 info = ""
                 ' Another address with the same phrase is allowed, and no prompt shows: the
                 ' earlier decision is reused.
                 Send("192.0.2.8", "SECRET PLAN")
                 Assert.True(WaitFor(Function() EngineOf(main).AllowedInterceptions = 2))
                 Assert.Equal("", info)

                 Pump(2.5)
                 ' In Prompt mode, only a new prompt answered Block can raise the blocked count
                 ' here, so this packet is expected to prompt after the pause.
                 Send("198.51.100.7", "secret plan")
                 Assert.True(WaitFor(Function() EngineOf(main).BlockedInterceptions = 1))
                 ' Always records the address in the filter map, and False marks it as blocked.
                 Assert.False(EngineOf(main).GetFilterMap()("198.51.100.7"))
                 Pump(0.5)
                 ' 2 allowed + 1 blocked = 3 detections.
                 Assert.Equal("Detection Counter: 2  allowed,  1  blocked, 3  total detections.", main.lblStatistic.Text)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub IpListIsReadAtStartClearedByKindAndWrittenOnExit()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IpListFile))
        OnUi(Sub()
                 ' The expected map holds 3 entries. "allow: " with a space and "DENY:" in
                 ' capitals are read. The blank line, "allow" without a colon and "deny:1:2" add
                 ' nothing.
                 IO.File.WriteAllText(IpListFile, "allow: 192.0.2.20" & vbLf & vbLf & "DENY:192.0.2.21" & vbLf & "allow 192.0.2.22" & vbLf & "deny:1:2" & vbLf & "allow:192.0.2.23" & vbLf)
                 ' data.dat holds each encrypted phrase followed by "|".
                 IO.File.WriteAllText(DataFile, UsefullFunctions.Encrypt("SECRET PLAN") & "|" & UsefullFunctions.Encrypt("SECRET CODE") & "|")
                 Dim main As frmMain = StartApp()
                 Dim map = EngineOf(main).GetFilterMap()
                 Assert.Equal(3, map.Count)
                 ' In the map, True means allow and False means deny.
                 Assert.True(map("192.0.2.20") And map("192.0.2.23") And Not map("192.0.2.21"))

                 ' Remembered addresses decide without the prompt or phrase counter. The denied
                 ' one is blocked and notified, yet BlockedInterceptions stays 0.
                 Send("192.0.2.20", "secret plan")
                 Send("192.0.2.21", "secret code")
                 Assert.True(WaitFor(Function() Notified("Phrase(s): 'SECRET CODE' detected and blocked.")))
                 Assert.Equal(0, EngineOf(main).BlockedInterceptions)
                 ' Clearing allowed addresses drops 192.0.2.20. Its next packet then falls to Auto
                 ' mode and is blocked and counted.
                 main.btnClearAllowedIPs.PerformClick()
                 Assert.Equal({"192.0.2.21"}, EngineOf(main).GetFilterMap().Keys.ToArray())
                 Send("192.0.2.20", "secret plan")
                 Assert.True(WaitFor(Function() EngineOf(main).BlockedInterceptions = 1))
                 EngineOf(main).AddAddrFilter("192.0.2.20", True)
                 main.btnClearBlockedIPs.PerformClick()
                 Assert.Equal({"192.0.2.20"}, EngineOf(main).GetFilterMap().Keys.ToArray())

                 ' Exit disposes the form and stops the engine. It then writes the remaining list
                 ' as "allow: address" lines ending in Environment.NewLine.
                 main.mnuExit.PerformClick()
                 Assert.True(main.IsDisposed)
                 Assert.False(EngineOf(main).Running)
                 Assert.Equal("allow: 192.0.2.20" & Environment.NewLine, IO.File.ReadAllText(IpListFile))
             End Sub)
    End Sub

End Class
