''' <summary>
''' Starts the program from licence files in different states and checks its message boxes, the
''' agent's lines in the output and Lic.License.
''' </summary>
Public Class StartTests
    Inherits Drive

    <Fact>
    Public Sub StartShowsTheEvaluationBuildsTheContextMenuGreetsAndHearsControlPhrases()
        Dim f As frmMain = Start()
        ' A licence begun today expires thirty days on, shown as d-MMM-yyyy.
        Assert.Contains("The application evaluation will expire on " & Date.Now.AddDays(30).ToString("d-MMM-yyyy"), Messages)
        Assert.Equal(9, f.ctxtMain.MenuItems.Count)
        Assert.Contains(f.mnuEditCommands, f.ctxtMain.MenuItems.Cast(Of MenuItem)())
        Assert.Contains("genie speaks: I am under your control.", Output.ToString())
        Assert.False(Listening(f))
        Assert.True(f.mnuStartListen.Enabled)
        ' Even before listening starts, the help phrase is answered.
        Say("help me")
        Assert.Contains("genie speaks: How may I help you?", Output.ToString())
    End Sub

    <Fact>
    Public Sub ALicenceKeyIsReadAtTheNextStartAndAWrongOneLeavesTheEvaluation()
        Dim f As frmMain = Start()
        Dim shown As String = Nothing
        ' The modal licence dialog gets this answer: note the preset email, enter another and a
        ' wrong key, press OK.
        Answer(New Action(Of Form)(Sub(d)
                                       Dim dialog As frmLicense = CType(d, frmLicense)
                                       shown = dialog.txtEmail.Text
                                       dialog.txtEmail.Text = "a@b.c"
                                       dialog.txtKey.Text = "not a key"
                                       dialog.btnOK.PerformClick()
                                   End Sub))
        f.mnuLicenseKey.PerformClick()
        Assert.Equal("email@yourdomainname.com", shown)
        Assert.Contains("The new settings will be applied when the application is restarted", Messages)
        f.Close()
        ' Restart drops the cached licence so the next start reads the file the dialog wrote,
        ' which withLicence False leaves in place.
        Restart()
        Messages.Clear()
        Start(withLicence:=False)
        Assert.Equal("a@b.c", Lic.License.Email)
        Assert.False(Lic.License.IsValid)
        Assert.Contains("The application evaluation will expire on " & Date.Now.AddDays(30).ToString("d-MMM-yyyy"), Messages)
    End Sub

    <Fact>
    Public Sub AnExpiredEvaluationOffersTheLicenceDialogAndCloses()
        ' Begun 31 days ago, one day past the thirty-day evaluation.
        LicenceFile(startedDaysAgo:=31)
        Dim offered As Integer = 0
        Dim cancel As New Action(Of Form)(Sub(d)
                                              offered += If(TypeOf d Is frmLicense, 1, 0)
                                              d.Close()
                                          End Sub)
        ' Two answers are queued in case the licence dialog comes again; one offer is enough to
        ' pass.
        Answer(cancel, cancel)
        Dim f As frmMain = Start(withLicence:=False)
        Assert.True(offered > 0)
        Assert.Contains("The evaluation for the application has expired.", Messages)
        Assert.Contains("The application will now be closed", Messages)
        ' With the evaluation expired, the recognizer context stays unset.
        Assert.Null(Field(f, "g_recoContext"))
    End Sub

    <Fact>
    Public Sub ABrokenLicenceFileIsReportedAndRemoved()
        Dim licence As String = LicenceFile()
        ' Text that is no licence must be reported and the file deleted.
        File.WriteAllText(licence, "broken")
        Start(withLicence:=False)
        Assert.Contains("Some error occurred, the application will be closed. Please restart the application", Messages)
        Assert.False(File.Exists(licence))
    End Sub
End Class
