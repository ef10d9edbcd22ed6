''' <summary>
''' Starts the program for each test, drives it through menu items and the speech emulator, and
''' reads private state by reflection and the agent's lines from the captured output. Say leaves the
''' emulator active, so what the program types lands in its phrase box; an empty box means a phrase
''' sent no keys.
''' </summary>
Public Class SpeechTests
    Inherits Drive

    <Fact>
    Public Sub SpeechMenuStartsAndStopsListening()
        Dim f As frmMain = Start()
        ' Listening and both menu items are checked together, so the flag and which item is
        ' enabled cannot drift apart.
        f.mnuStartListen.PerformClick()
        Assert.True(Listening(f))
        Assert.False(f.mnuStartListen.Enabled)
        Assert.True(f.mnuStopListen.Enabled)
        f.mnuStopListen.PerformClick()
        Assert.False(Listening(f))
        Assert.True(f.mnuStartListen.Enabled)
    End Sub

    <Fact>
    Public Sub ThePhraseTypedIntoTheEmulatorIsHeardAsSpoken()
        Dim f As frmMain = Start()
        ' An empty phrase box shows that a control phrase sends no keys.
        Dim emulator As frmEmulate = Say("start speech")
        Assert.True(Listening(f))
        Assert.Equal("", emulator.txtPhrase.Text)
        Say("stop speech")
        Assert.False(Listening(f))
    End Sub

    <Fact>
    Public Sub DictationTypesIntoTheActiveWindowShowsAccuracyAndIsThoughtByTheAgent()
        Dim f As frmMain = Start()
        Say("start speech")
        ' Dictation adds a space, so "hello world" comes back as "hello world ".
        Assert.Equal("hello world ", Say("hello world").txtPhrase.Text)
        Assert.Equal("1", f.lblAccuracy.Text)
        Assert.Contains("genie thinks: hello world ", Output.ToString())
        ' The plus is sent as itself, not as Shift for the next key; Mono types no plus.
        Assert.EndsWith("y ", Say("x+y").txtPhrase.Text)
    End Sub

    <Fact>
    Public Sub WithoutAppendSpaceTheDictatedTextIsSentAlone()
        Dim f As frmMain = Start()
        ' This click turns the trailing space off, so the same phrase comes back without it.
        f.mnuAppendSpace.PerformClick()
        Say("start speech")
        Assert.Equal("hello world", Say("hello world").txtPhrase.Text)
    End Sub

    <Fact>
    Public Sub KeyStrokesMenuTogglesItsCheckMarks()
        Dim f As frmMain = Start()
        f.mnuAppendSpace.PerformClick()
        f.mnuEnableKeyStrokes.PerformClick()
        Assert.False(f.mnuAppendSpace.Checked)
        Assert.True(f.mnuEnableKeyStrokes.Checked)
    End Sub

    <Fact>
    Public Sub VoiceChangesToABuiltInModeAndToAUserMode()
        Dim f As frmMain = Start()
        ' Saying a user mode's name after "change speech mode" gives the mode SubCommand and keeps
        ' the name in current_command_mode.
        frmMain.AddCommandMode("Notes", "Taking notes")
        Say("start speech", "change speech mode", "alphanumeric mode")
        Assert.Equal("Alphanumeric", Mode(f))
        Say("change speech mode", "Notes")
        Assert.Equal("SubCommand", Mode(f))
        Assert.Equal("Notes", Field(f, "current_command_mode"))
        Assert.Contains("genie speaks: You are currently using Notes mode.", Output.ToString())
        ' After "stop speech" a mode phrase neither switches the mode nor is typed.
        Say("change speech mode", "dictation mode", "stop speech")
        Assert.Equal("", Say("alphanumeric mode").txtPhrase.Text)
    End Sub

    <Fact>
    Public Sub ATableThatIsNoLongerAModeLeavesTheModeAsItIs()
        Dim f As frmMain = Start()
        frmMain.AddCommandMode("Notes", "Taking notes")
        Say("start speech", "change speech mode")
        ' The mode goes between "change speech mode" and its name, so the name matches nothing and
        ' the program stays in SpeechModeChanging.
        frmMain.RemoveCommandMode("Notes")
        Say("Notes")
        Assert.Equal("SpeechModeChanging", Mode(f))
    End Sub

    <Fact>
    Public Sub ModeMenuSwitchesTheModeAndListensInIt()
        Dim f As frmMain = Start()
        ' A mode menu item also starts listening without "start speech".
        f.mnuAlphaNum.PerformClick()
        Assert.Equal("Alphanumeric", Mode(f))
        Assert.True(Listening(f))
        f.mnuDictation.PerformClick()
        Assert.Equal("Dictation", Mode(f))
        Assert.Equal("bravo ", Say("bravo").txtPhrase.Text)
        f.mnuKeyboard.PerformClick()
        Assert.Equal("Keyboard", Mode(f))
        Assert.Equal("", Say("bravo").txtPhrase.Text)
    End Sub

    <Fact>
    Public Sub AlphanumericModeTypesLettersDigitsAndSymbols()
        Dim f As frmMain = Start()
        f.mnuAlphaNum.PerformClick()
        ' Alphanumeric maps a word to one character: bravo to b, seven to 7, dot to a period;
        ' hello maps to nothing.
        Assert.Equal("b", Say("bravo").txtPhrase.Text)
        Assert.Equal("7", Say("seven").txtPhrase.Text)
        Assert.Equal(".", Say("dot").txtPhrase.Text)
        Assert.Equal("", Say("hello").txtPhrase.Text)
        Assert.Equal("", CallPrivate(f, "ProcessAlphaNum", "Alpha_Unknown"))
    End Sub

    <Fact>
    Public Sub AUserModeStartsThePhrasesProgramAndReplaysItsKeys()
        Dim f As frmMain = Start()
        ' The command runs touch on this file, so its appearing shows the program started;
        ' deleting it first keeps an earlier run's file from passing the test.
        Dim marker As String = Path.Combine(Path.GetTempPath(), "recappln-command-ran")
        File.Delete(marker)
        frmMain.AddCommand("make note", "keydn*X,keyup*X,", "Notes", "touch " & marker)
        frmMain.AddCommand("take  memo", "keydn*X,keyup*X,", "Notes", "")
        Dim emulator As frmEmulate = Say("start speech", "change speech mode", "Notes", "make note")
        ' The started process runs apart, so the test waits, pumping events, before looking.
        Wait(500)
        Assert.True(File.Exists(marker))
        Assert.Equal("x", emulator.txtPhrase.Text)
        ' Heard with one space where it was stored with two, the phrase finds no command.
        Assert.Equal("", Say("take memo").txtPhrase.Text)
    End Sub

    <Fact>
    Public Sub MenuModeFindsNoMenuOnAnX11WindowAndSendsNothing()
        Dim f As frmMain = Start()
        ' On an X11 window no menu is found, so "file" sends nothing and sub-menu mode stays off.
        f.mnuMenu.PerformClick()
        Assert.Equal("Menu", Mode(f))
        Assert.True(Listening(f))
        Assert.Equal("", Say("file").txtPhrase.Text)
        Assert.False(CBool(Field(f, "IsSubMenuMode")))
    End Sub

    <Fact>
    Public Sub ControlPhrasesHideAndShowTheAgentAndOpenEditCommands()
        Dim f As frmMain = Start()
        Dim opened As Boolean = False
        ' The watch timer hands this action to the modal frmCommand that "edit commands" opens;
        ' closing it lets Say go on.
        Answer(New Action(Of Form)(Sub(d)
                                       opened = TypeOf d Is frmCommand
                                       d.Close()
                                   End Sub))
        ' Start's greeting is cleared, since the agent's lines must begin the output.
        Output.GetStringBuilder().Clear()
        Say("hide agent", "show agent", "edit commands")
        ' Dropping carriage returns lets the LF-joined lines match either line ending.
        Assert.StartsWith("genie stops all" & vbLf & "genie hides" & vbLf & "genie stops all" & vbLf & "genie shows", Output.ToString().Replace(vbCr, ""))
        Assert.True(opened)
    End Sub

    <Fact>
    Public Sub ExitAndHelpAreIgnoredWhileListening()
        Dim f As frmMain = Start()
        ' Unlike the next test, these phrases come after listening starts.
        Say("start speech", "help me", "exit application")
        Assert.DoesNotContain("How may I help you?", Output.ToString())
        Assert.False(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub ExitSaysFarewellThroughTheAgentAndCloses()
        Dim f As frmMain = Start()
        ' Not listening, the exit phrase is acted on.
        Say("exit application")
        Assert.Contains("genie speaks: Thank you for using speech recognition.", Output.ToString())
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub TrainingAndPropertiesStopListeningAndOpenTheRecognizersDialogs()
        Dim f As frmMain = Start()
        For Each item As MenuItem In {f.mnuAddWord, f.mnuMicTraining, f.mnuUserTraining, f.mnuProperties}
            ' Listening restarts before each item, so each one is shown to stop it.
            f.mnuStartListen.PerformClick()
            item.PerformClick()
            Assert.False(Listening(f))
        Next
        ' The recognizer's dialogs appear as "Speech UI" lines in the captured output, one per
        ' item.
        For Each shown As String In {"'Add Word' (AddRemoveWord)", "'Microphone Training' (MicTraining)", "'User Training' (UserTraining)", "'Speech properties' (RecoProfileProperties)"}
            Assert.Contains("Speech UI " & shown, Output.ToString())
        Next
    End Sub

    <Fact>
    Public Sub InterferenceWarningIsClearedWithinFiveSeconds()
        Dim f As frmMain = Start()
        f.lblInterference.Text = "Noisy"
        ' Half a second past five, with events pumped, so the program's clearing can run.
        Wait(5500)
        Assert.Equal("", f.lblInterference.Text)
    End Sub
End Class
