''' <summary>
''' Drives the command and mode editors by handing Answer the actions to run on their dialogs, then
''' checks what each leaves in the command-mode data file. Stored reads that file from the startup
''' folder and flattens each row of a table to its fields after the first, joined by bars. The
''' editor tests add, change and delete a command or a mode, reading back after each save. The key
''' test records B and expects nothing in the phrase box after 3.5 seconds but "b" after 6.5. The
''' last test moves the grammar folder to a temporary one and deletes the file, so ReadModeData must
''' create it.
''' </summary>
Public Class CommandTests
    Inherits Drive

    Private Shared Function Stored(ByVal table As String) As String()
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(Application.StartupPath, clsGrammar.COMMANDMODE_DATA_FILENAME))
        Return ds.Tables(table).Rows.Cast(Of DataRow)().Select(Function(r) String.Join("|", r.ItemArray.Skip(1))).ToArray()
    End Function

    <Fact>
    Public Sub EditCommandsAddsChangesAndDeletesACommand()
        Dim f As frmMain = Start()
        Dim added() As String = Nothing, changed() As String = Nothing, deleted() As String = Nothing
        Answer(New Action(Of Form)(Sub(d)
                                       Dim dialog As frmCommand = CType(d, frmCommand)
                                       dialog.btnAdd.PerformClick()
                                       dialog.txtPhrase.Text = "open notes"
                                       dialog.txtExecuteProgram.Text = "touch notes"
                                       dialog.btnSave.PerformClick()
                                       added = Stored("CommandMode")
                                       dialog.lstCommands.SelectedIndex = 1
                                       dialog.txtPhrase.Text = "open memo"
                                       dialog.btnSave.PerformClick()
                                       changed = Stored("CommandMode")
                                       dialog.lstCommands.SelectedIndex = 1
                                       dialog.btnDelete.PerformClick()
                                       deleted = Stored("CommandMode")
                                       d.Close()
                                   End Sub))
        f.mnuEditCommands.PerformClick()
        Assert.Equal({"Dummy Command|Dummy Command|notepad", "open notes||touch notes"}, added)
        Assert.Equal({"Dummy Command|Dummy Command|notepad", "open memo||touch notes"}, changed)
        Assert.Equal({"Dummy Command|Dummy Command|notepad"}, deleted)
    End Sub

    <Fact>
    Public Sub EditCommandsRecordsKeysAndSimulatesThemFiveSecondsLater()
        Dim f As frmMain = Start()
        Dim recorded As String = Nothing, early As String = Nothing, typed As String = Nothing
        Answer(New Action(Of Form)(Sub(d)
                                       Dim dialog As frmCommand = CType(d, frmCommand)
                                       dialog.btnAdd.PerformClick()
                                       dialog.txtKeyStrokes.Focus()
                                       frmMain.ReplayKeyStrokes("keydn*B,keyup*B,")
                                       Wait(500)
                                       recorded = dialog.txtKeyStrokes.Text
                                       dialog.txtPhrase.Focus()
                                       dialog.Button1.PerformClick()
                                       Wait(3500)
                                       early = dialog.txtPhrase.Text
                                       Wait(3000)
                                       typed = dialog.txtPhrase.Text
                                       d.Close()
                                   End Sub))
        f.mnuEditCommands.PerformClick()
        Assert.Equal("keydn*B,keyup*B,", recorded)
        Assert.Equal("", early)
        Assert.Equal("b", typed)
    End Sub

    <Fact>
    Public Sub EditModesAddsAModeChangesItsDescriptionAndDeletesIt()
        Dim f As frmMain = Start()
        Dim added As String = Nothing, changed As String = Nothing
        Dim modes() As String = Nothing
        Answer(New Action(Of Form)(Sub(d)
                                       CType(d, frmCommand).btnModeForm.PerformClick()
                                       d.Close()
                                   End Sub),
               New Action(Of Form)(Sub(d)
                                       Dim dialog As frmCommandMode = CType(d, frmCommandMode)
                                       dialog.btnAdd.PerformClick()
                                       dialog.txtModeName.Text = "Notes"
                                       dialog.txtDesc.Text = "Taking notes"
                                       dialog.btnSave.PerformClick()
                                       frmMain.SetCommandModeInfo("Notes", added)
                                       dialog.lstCommandModes.SelectedIndex = 1
                                       dialog.txtModeName.Text = "Memo"
                                       dialog.txtDesc.Text = "Writing notes"
                                       dialog.btnSave.PerformClick()
                                       frmMain.SetCommandModeInfo("Notes", changed)
                                       dialog.lstCommandModes.SelectedIndex = 1
                                       dialog.btnDelete.PerformClick()
                                       Dim ds As New DataSet
                                       ds.ReadXml(Path.Combine(Application.StartupPath, clsGrammar.COMMANDMODE_DATA_FILENAME))
                                       modes = ds.Tables.Cast(Of DataTable)().Select(Function(t) t.TableName).ToArray()
                                       d.Close()
                                   End Sub))
        f.mnuEditCommands.PerformClick()
        Assert.Equal("Taking notes", added)
        Assert.Equal("Writing notes", changed)
        Assert.Equal({"CommandMode"}, modes)
    End Sub

    <Fact>
    Public Sub ReadModeDataCreatesTheFileAndAMissingModeAndRemoveCommandModeDropsIt()
        clsGrammar.GRAMMAR_FILE_PATH = Path.Combine(Path.GetTempPath(), "recappln-modes")
        Directory.CreateDirectory(clsGrammar.GRAMMAR_FILE_PATH)
        File.Delete(Path.Combine(clsGrammar.GRAMMAR_FILE_PATH, clsGrammar.COMMANDMODE_DATA_FILENAME))
        Dim ds As DataSet = frmMain.ReadModeData("CommandMode")
        Assert.Equal("Dummy Command", ds.Tables("CommandMode").Rows(0)("Phrase"))
        Assert.Equal(clsGrammar.COMMANDMODE_DESC, ds.Tables("CommandMode").ExtendedProperties("Desc"))
        ds = frmMain.ReadModeData("Letters")
        Assert.Equal({"CommandMode", "Letters"}, ds.Tables.Cast(Of DataTable)().Select(Function(t) t.TableName))
        Assert.Equal("You are using Letters", ds.Tables("Letters").ExtendedProperties("Desc"))
        frmMain.RemoveCommandMode("Letters")
        ds = New DataSet
        ds.ReadXml(Path.Combine(clsGrammar.GRAMMAR_FILE_PATH, clsGrammar.COMMANDMODE_DATA_FILENAME))
        Assert.Equal({"CommandMode"}, ds.Tables.Cast(Of DataTable)().Select(Function(t) t.TableName))
    End Sub
End Class
