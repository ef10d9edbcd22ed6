''' <summary>
''' Opens a temporary letter in the word processor through the open dialog, dictates into it and
''' checks the file on disk after a save or close. Open queues the dialog's answer before the click,
''' since the modal dialog holds the click until answered.
''' </summary>
Public Class WordTests
    Inherits Drive

    Private Shared Function Letter(ByVal text As String) As String
        ' Each call rewrites the same temp file, so every test starts from its own text.
        Dim file As String = Path.Combine(Path.GetTempPath(), "recappln-letter.doc")
        IO.File.WriteAllText(file, text)
        Return file
    End Function

    Private Shared Sub Open(ByVal f As frmMain, ByVal file As String)
        Answer(New Action(Of Form)(Sub(d) Choose(d, file)))
        f.mnuOpenWord.PerformClick()
    End Sub

    <Fact>
    Public Sub WordTakesDictationSavesWhenAnotherDocumentIsOpenedAndAsksBeforeClosing()
        Dim f As frmMain = Start()
        Dim file As String = Letter("Dear Sir,")
        Open(f, file)
        Say("start speech", "hello")
        ' New finds the letter open and asks to save; Yes writes it with the dictated word and the
        ' spaces typed after it.
        Answer(DialogResult.Yes)
        f.mnuNewWord.PerformClick()
        Assert.Contains("Document already open. Do you want to save it before opening another document", Messages)
        Assert.Equal("Dear Sir,hello  ", IO.File.ReadAllText(file))
        Say("more")
        ' No closes the new document unsaved; the word processor is released, so a second close
        ' finds nothing.
        Answer(DialogResult.No)
        f.mnuCloseWord.PerformClick()
        Assert.Contains("Do you want to save the changes to the new document?", Messages)
        Assert.Null(Field(f, "g_wApp"))
        f.mnuCloseWord.PerformClick()
        Assert.Contains("Documents referenced by this application are already closed", Messages)
    End Sub

    <Fact>
    Public Sub AlphanumericEnterAndBackspaceReachWordAsKeysNotAsText()
        Dim f As frmMain = Start()
        Dim file As String = Letter("Dear Sir,")
        Open(f, file)
        f.mnuAlphaNum.PerformClick()
        Say("bravo", "enter", "backspace")
        Answer(DialogResult.Yes)
        f.mnuCloseWord.PerformClick()
        ' Enter and backspace arrive as keys, so the file holds a carriage return, not the words.
        Assert.Equal("Dear Sir,b " & vbCr & " ", IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub TrainFromWordHandsTheCleanedParagraphsToUserTraining()
        Dim f As frmMain = Start()
        f.mnuTrainFromWordDoc.PerformClick()
        Assert.Contains("No word document is open", Messages)
        ' Cleaning turns each quote and the tab into a space, drops the equals sign and ends each
        ' paragraph with CRLF.
        Open(f, Letter("Dear ""Sir""," & vbCr & "x=1" & vbTab & "end" & vbCr))
        f.mnuTrainFromWordDoc.PerformClick()
        Assert.Contains("Speech UI 'User Training' (UserTraining): Dear  Sir ," & vbCrLf & "x1 end" & vbCrLf, Output.ToString())
    End Sub

    <Fact>
    Public Sub ExitClosesTheHeldDocumentUnsavedAndReleasesTheListeners()
        Dim f As frmMain = Start()
        Dim file As String = Letter("Dear Sir,")
        Open(f, file)
        Say("start speech", "hello")
        Dim word As Object = Field(f, "g_wApp")
        ' This document is not the letter, so exit must close only the letter, unsaved, and leave
        ' it.
        word.Documents.Add()
        f.mnuExit.PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Equal(1, word.Documents.Count)
        Assert.Equal("Dear Sir,", IO.File.ReadAllText(file))
        Assert.DoesNotContain(Messages, Function(m) m.Contains("save"))
        Assert.Null(Field(f, "g_recoContext"))
        Assert.Null(Field(f, "g_recoContext_Control"))
    End Sub
End Class
