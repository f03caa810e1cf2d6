''' <summary>
''' Adding, removing and clearing private phrases, and their data.dat.
''' </summary>
Public Class PhraseTests

    ''' <summary>
    ''' Phrases are stored and shown in capitals. data.dat holds each encrypted entry followed by
    ''' "|", so trimming the end leaves the one entry. A payload in mixed case still matches.
    ''' </summary>
    <Fact> Public Sub AddedPhraseIsStoredEncryptedAndFiltered()
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 AddPhrase(main, "credit card 4111")
                 Assert.Equal(New Object() {"CREDIT CARD 4111"}, main.lbPhrases.Items.Cast(Of Object).ToArray())
                 Dim stored As String = IO.File.ReadAllText(DataFile)
                 Assert.DoesNotContain("CREDIT", stored)
                 Assert.Equal("CREDIT CARD 4111", UsefullFunctions.Decrypt(stored.TrimEnd("|"c)))
                 Send("192.0.2.10", "my Credit Card 4111 number")
                 Assert.True(WaitFor(Function() EngineOf(main).BlockedInterceptions = 1))
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub PhraseRulesLengthConfirmationAndDuplicates()
        OnUi(Sub()
                 Dim reply As String = "No"
                 ' Each dialog is answered by clicking the button named by reply. The test changes
                 ' reply before each step that opens a dialog.
                 AnswerDialogs(Sub(f) Click(f, reply))
                 Dim main As frmMain = StartApp()
                 main.txtPhrase.Text = "ab"
                 ' Fewer than three characters keeps Add disabled, while three enable it but ask
                 ' for confirmation first.
                 Assert.False(main.cmdAddPhrase.Enabled)
                 main.txtPhrase.Text = "abc"
                 Assert.True(main.cmdAddPhrase.Enabled)
                 main.cmdAddPhrase.PerformClick()
                 Assert.Equal(0, main.lbPhrases.Items.Count)
                 ' Answering No leaves the list empty. Dialogs records message boxes only.
                 Assert.StartsWith("Add Phrase: Adding short words", Dialogs.Single())
                 reply = "Yes"
                 ' Enter in the text box adds the phrase just as Add does.
                 PressKey(main.txtPhrase, Keys.Enter)
                 Assert.Equal("ABC", main.lbPhrases.Items(0))
                 reply = "OK"
                 ' The duplicate check ignores case: "Abc" matches the stored "ABC" and brings the
                 ' "Phrase Already Added." box.
                 AddPhrase(main, "Abc")
                 Assert.EndsWith(": Phrase Already Added.", Dialogs.Last())
                 AddPhrase(main, "abcdef")
                 ' Six characters add without a dialog. The three recorded boxes are the two
                 ' short-word questions and the duplicate notice.
                 Assert.Equal(3, Dialogs.Count)
                 Assert.Equal(2, main.lbPhrases.Items.Count)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub RemoveSelectedRestartsOrStopsTheEngineAndSaves()
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 AddPhrase(main, "secret plan")
                 AddPhrase(main, "account 99")
                 main.lbPhrases.SelectedIndex = 0
                 Assert.True(main.cmdRemove.Enabled)
                 ' Removing index 0 drops SECRET PLAN and rewrites data.dat with the rest. The
                 ' engine keeps filtering with ACCOUNT 99 only.
                 main.cmdRemove.PerformClick()
                 Assert.Equal("ACCOUNT 99", UsefullFunctions.Decrypt(IO.File.ReadAllText(DataFile).TrimEnd("|"c)))
                 Send("192.0.2.1", "secret plan")
                 Send("192.0.2.1", "account 99")
                 Assert.True(WaitFor(Function() EngineOf(main).BlockedInterceptions = 1))
                 ' The pause shows that the first packet is not blocked late either.
                 Pump(0.3)
                 Assert.Equal(1, EngineOf(main).BlockedInterceptions)

                 main.lbPhrases.SelectedIndex = 0
                 ' Delete on the list removes the selection too. Removing the last phrase stops
                 ' the engine and leaves data.dat empty rather than deleting it.
                 PressKey(main.lbPhrases, Keys.Delete)
                 Assert.Equal(0, main.lbPhrases.Items.Count)
                 Assert.False(EngineOf(main).Running)
                 Assert.Equal(0, New IO.FileInfo(DataFile).Length)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub ClearAllEmptiesListStopsEngineAndDataFile()
        OnUi(Sub()
                 Dim main As frmMain = StartApp()
                 AddPhrase(main, "secret plan")
                 AddPhrase(main, "account 99")
                 Assert.True(EngineOf(main).Running)
                 main.cmdClearAll.PerformClick()
                 Assert.Equal(0, main.lbPhrases.Items.Count)
                 Assert.False(EngineOf(main).Running)
                 Assert.Equal(0, New IO.FileInfo(DataFile).Length)
                 ' With the list empty, Clear All is disabled.
                 Assert.False(main.cmdClearAll.Enabled)
                 Quit(main)
             End Sub)
    End Sub

    <Fact> Public Sub PhrasesWrittenByOneRunAreReadByTheNext()
        OnUi(Sub()
                 Dim first As frmMain = StartApp()
                 AddPhrase(first, "secret plan")
                 AddPhrase(first, "account 99")
                 Quit(first)
                 ' A new run reads the phrases back in the order they were added. It starts the
                 ' engine because phrases were loaded.
                 Dim main As frmMain = StartApp()
                 Assert.Equal(New Object() {"SECRET PLAN", "ACCOUNT 99"}, main.lbPhrases.Items.Cast(Of Object).ToArray())
                 Assert.True(EngineOf(main).Running)
                 Quit(main)

                 ' An empty data.dat gives no phrases, and the engine stays stopped.
                 IO.File.WriteAllText(DataFile, "")
                 main = StartApp()
                 Assert.Equal(0, main.lbPhrases.Items.Count)
                 Assert.False(EngineOf(main).Running)
                 Quit(main)

                 ' Only entries before an unreadable one are kept: GOOD is read, while LOST, after
                 ' "not an entry", is not.
                 IO.File.WriteAllText(DataFile, UsefullFunctions.Encrypt("GOOD") & "|not an entry|" & UsefullFunctions.Encrypt("LOST") & "|")
                 main = StartApp()
                 Assert.Equal(New Object() {"GOOD"}, main.lbPhrases.Items.Cast(Of Object).ToArray())
                 Quit(main)
             End Sub)
    End Sub

End Class
