Public Class frmCommand
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Enum SaveType
        [Update]
        Add
        None

    End Enum


    Private SaveMode As SaveType
    ''' <summary>
    ''' Keystrokes stay read-only in every mode so key presses are recorded rather than typed. Add
    ''' disables Delete because no rule ID exists yet.
    ''' </summary>
    Private Sub EnableDisableButtons()
        If SaveMode = SaveType.Add Then
            btnAdd.Enabled = False
            btnSave.Enabled = True
            btnDelete.Enabled = False
            btnClear.Enabled = True
            txtPhrase.ReadOnly = False
            txtExecuteProgram.ReadOnly = False
            txtKeyStrokes.ReadOnly = True
        ElseIf SaveMode = SaveType.Update Then
            btnAdd.Enabled = True
            btnSave.Enabled = True
            btnDelete.Enabled = True
            btnClear.Enabled = True
            txtPhrase.ReadOnly = False
            txtExecuteProgram.ReadOnly = False
            txtKeyStrokes.ReadOnly = True
        ElseIf SaveMode = SaveType.None Then
            btnAdd.Enabled = True
            btnSave.Enabled = False
            btnDelete.Enabled = False
            btnClear.Enabled = False
            txtPhrase.ReadOnly = True
            txtExecuteProgram.ReadOnly = True
            txtKeyStrokes.ReadOnly = True
        End If

    End Sub
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Deselecting first means ClearAll skips its refresh. The selection handler ignores index
        ' -1.
        lstCommands.SelectedIndex = -1
        Call ClearAll()
        SaveMode = SaveType.Add
        Call EnableDisableButtons()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        'Delete Rules
        frmMain.RemoveCommand(lblRuleID.Text, cboMode.SelectedValue)

        Call RefreshList()
        SaveMode = SaveType.None
        Call EnableDisableButtons()

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SaveMode = SaveType.Update Then
            frmMain.ChangeCommand(lblRuleID.Text, txtPhrase.Text, txtKeyStrokes.Text, cboMode.SelectedValue, txtExecuteProgram.Text)

        ElseIf SaveMode = SaveType.Add Then
            frmMain.AddCommand(txtPhrase.Text, txtKeyStrokes.Text, cboMode.SelectedValue, txtExecuteProgram.Text)
        End If

        Call RefreshList()
        SaveMode = SaveType.None
        Call EnableDisableButtons()


    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Call ClearAll()
        SaveMode = SaveType.None
        Call EnableDisableButtons()


    End Sub

    Private Sub lstCommands_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCommands.SelectedIndexChanged
        Dim strProgram As String
        Dim strKeystrokes As String
        Dim strPhrase As String

        If lstCommands.SelectedIndex >= 0 Then
            ' The hidden label holds the rule ID that Save and Delete pass on.
            lblRuleID.Text = lstCommands.SelectedValue
            frmMain.SetCommandInfo(lstCommands.SelectedValue, strPhrase, strKeystrokes, cboMode.SelectedValue, strProgram)
            txtPhrase.Text = strPhrase
            txtKeyStrokes.Text = strKeystrokes
            txtExecuteProgram.Text = strProgram
            SaveMode = SaveType.Update
            Call EnableDisableButtons()
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RefreshList()
    End Sub

    Private Sub RefreshList()
        Dim ds As DataSet
        ds = frmMain.ReadModeData(cboMode.SelectedValue)
        With lstCommands
            .ValueMember = "RuleID"
            .DisplayMember = "Phrase"
            ' The data set names each table after its mode, so the selected mode is also the table
            ' name.
            .DataSource = ds.Tables.Item(cboMode.SelectedValue)
        End With
    End Sub


    Private Sub frmCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each tick is one second, so emulation_interval is in seconds.
        Timer1.Interval = 1000
        lstCommands.SelectedIndex = -1
        ' Modes must be loaded first, because RefreshList reads cboMode.SelectedValue.
        LoadDropDown()

        Call RefreshList()
        Call ClearAll()


        SaveMode = SaveType.None
        Call EnableDisableButtons()


    End Sub

    Private Sub ClearAll()
        ' The list is rebound before the fields are cleared. Rebinding can fire the selection
        ' handler, which would refill the text boxes.
        If lstCommands.SelectedIndex >= 0 Then RefreshList()
        txtPhrase.Text = ""
        txtKeyStrokes.Text = ""
        lblRuleID.Text = ""
        txtExecuteProgram.Text = ""
        lstCommands.SelectedIndex = -1


    End Sub
    Private emulation_interval As Integer = 5
    Private i As Integer
    ''' <summary>
    ''' With a 1000 ms interval and emulation_interval of 5, the keys are sent on the tick where i
    ''' reaches 5, counting from 0 on the first tick. Blank keystrokes skip the send but still stop
    ''' the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        lblSimulateMessage.Text = "Emulating in " & (emulation_interval - i).ToString & " seconds"

        If i >= emulation_interval Then
            If txtKeyStrokes.Text.Trim <> "" Then
                Call frmMain.ReplayKeyStrokes(txtKeyStrokes.Text.Trim)
            End If
            i = 0
            Timer1.Enabled = False
            lblSimulateMessage.Visible = True

        End If
        i = i + 1


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        i = 0
        Timer1.Enabled = True
    End Sub


    Private Sub btnClearKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearKeys.Click
        txtKeyStrokes.Text = ""
    End Sub

    Private Sub cboMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMode.SelectedIndexChanged
        RefreshList()
    End Sub

    Private Sub LoadDropDown()
        Dim objdt As New DataTable
        Dim objcol As DataColumn

        Dim objds As DataSet
        objcol = objdt.Columns.Add("ModeName")
        objdt.PrimaryKey = New DataColumn() {objcol}
        objds = frmMain.ReadModeData(clsGrammar.COMMANDMODE_NAME)


        Dim objdr As DataRow
        ' Each table in the CommandMode data becomes a mode. The primary key makes a repeated
        ' table name throw on Rows.Add.
        For Each objtbl As DataTable In objds.Tables

            objdr = objdt.NewRow
            objdr("ModeName") = objtbl.TableName
            objdt.Rows.Add(objdr)

        Next
        cboMode.ValueMember = "ModeName"
        cboMode.DataSource = objdt

        ' This throws when no mode tables exist.
        cboMode.SelectedIndex = 0
    End Sub

    Private Sub txtKeyStrokes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyStrokes.KeyDown
        If txtKeyStrokes.ReadOnly = True Then
            ' Keys are recorded only while the box is read-only, which every save mode sets.
            ' Pressing and releasing A appends "keydn*A,keyup*A,".
            txtKeyStrokes.Text = txtKeyStrokes.Text & "keydn*" & e.KeyCode.ToString & ","
        End If

    End Sub

    Private Sub txtKeyStrokes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKeyStrokes.KeyUp
        If txtKeyStrokes.ReadOnly = True Then
            txtKeyStrokes.Text = txtKeyStrokes.Text & "keyup*" & e.KeyCode.ToString & ","
        End If


    End Sub

    Private Sub btnModeForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModeForm.Click
        Dim objfrm As frmCommandMode
        Dim objdialog As DialogResult

        objfrm = New frmCommandMode
        objdialog = objfrm.ShowDialog()
        objfrm.Dispose()

        ' Modes are reloaded whatever the dialog result, since the mode list may have changed.
        LoadDropDown()
    End Sub

    Private Sub btnEditKeystrokes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditKeystrokes.Click
        ' A writable box stops recording and allows manual typing until the next mode change.
        txtKeyStrokes.ReadOnly = False
    End Sub
End Class
