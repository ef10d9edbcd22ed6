Partial Class frmCommand
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lstCommands As System.Windows.Forms.ListBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents txtPhrase As System.Windows.Forms.TextBox
    Friend WithEvents txtKeyStrokes As System.Windows.Forms.TextBox
    Friend WithEvents lblRuleID As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblSimulateMessage As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnClearKeys As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboMode As System.Windows.Forms.ComboBox
    Friend WithEvents btnModeForm As System.Windows.Forms.Button
    Friend WithEvents txtExecuteProgram As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnEditKeystrokes As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lstCommands = New System.Windows.Forms.ListBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.txtPhrase = New System.Windows.Forms.TextBox()
        Me.txtKeyStrokes = New System.Windows.Forms.TextBox()
        Me.lblRuleID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblSimulateMessage = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnClearKeys = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboMode = New System.Windows.Forms.ComboBox()
        Me.btnModeForm = New System.Windows.Forms.Button()
        Me.txtExecuteProgram = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnEditKeystrokes = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstCommands
        '
        Me.lstCommands.Location = New System.Drawing.Point(16, 8)
        Me.lstCommands.Name = "lstCommands"
        Me.lstCommands.Size = New System.Drawing.Size(184, 238)
        Me.lstCommands.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(312, 280)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(224, 280)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "Add new"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(400, 280)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(488, 280)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(88, 23)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "Clear selection"
        '
        'txtPhrase
        '
        Me.txtPhrase.Location = New System.Drawing.Point(296, 72)
        Me.txtPhrase.Name = "txtPhrase"
        Me.txtPhrase.TabIndex = 6
        Me.txtPhrase.Text = "Phrase"
        '
        'txtKeyStrokes
        '
        Me.txtKeyStrokes.Location = New System.Drawing.Point(296, 104)
        Me.txtKeyStrokes.Multiline = True
        Me.txtKeyStrokes.Name = "txtKeyStrokes"
        Me.txtKeyStrokes.ReadOnly = True
        Me.txtKeyStrokes.Size = New System.Drawing.Size(216, 64)
        Me.txtKeyStrokes.TabIndex = 7
        Me.txtKeyStrokes.Text = "Keystrokes"
        '
        'lblRuleID
        '
        Me.lblRuleID.AutoSize = True
        Me.lblRuleID.Location = New System.Drawing.Point(296, 48)
        Me.lblRuleID.Name = "lblRuleID"
        Me.lblRuleID.Size = New System.Drawing.Size(39, 16)
        Me.lblRuleID.TabIndex = 8
        Me.lblRuleID.Text = "RuleID"
        Me.lblRuleID.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(224, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 23)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Phrase"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(224, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "KeyStrokes"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(16, 280)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.TabIndex = 11
        Me.btnRefresh.Text = "Refresh"
        '
        'lblSimulateMessage
        '
        Me.lblSimulateMessage.AutoSize = True
        Me.lblSimulateMessage.Location = New System.Drawing.Point(296, 248)
        Me.lblSimulateMessage.Name = "lblSimulateMessage"
        Me.lblSimulateMessage.Size = New System.Drawing.Size(106, 16)
        Me.lblSimulateMessage.TabIndex = 12
        Me.lblSimulateMessage.Text = "lblSimulateMessage"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(408, 72)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Simulate"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(328, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 23)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Record keys here ^"
        '
        'btnClearKeys
        '
        Me.btnClearKeys.Location = New System.Drawing.Point(520, 136)
        Me.btnClearKeys.Name = "btnClearKeys"
        Me.btnClearKeys.Size = New System.Drawing.Size(48, 23)
        Me.btnClearKeys.TabIndex = 16
        Me.btnClearKeys.Text = "Clear"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(224, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 23)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Mode"
        '
        'cboMode
        '
        Me.cboMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMode.Location = New System.Drawing.Point(296, 16)
        Me.cboMode.Name = "cboMode"
        Me.cboMode.Size = New System.Drawing.Size(184, 21)
        Me.cboMode.TabIndex = 18
        '
        'btnModeForm
        '
        Me.btnModeForm.Location = New System.Drawing.Point(488, 16)
        Me.btnModeForm.Name = "btnModeForm"
        Me.btnModeForm.Size = New System.Drawing.Size(80, 24)
        Me.btnModeForm.TabIndex = 19
        Me.btnModeForm.Text = "Edit Modes"
        '
        'txtExecuteProgram
        '
        Me.txtExecuteProgram.Location = New System.Drawing.Point(336, 200)
        Me.txtExecuteProgram.Name = "txtExecuteProgram"
        Me.txtExecuteProgram.Size = New System.Drawing.Size(176, 20)
        Me.txtExecuteProgram.TabIndex = 20
        Me.txtExecuteProgram.Text = "notepad"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(232, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 23)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Execute program"
        '
        'btnEditKeystrokes
        '
        Me.btnEditKeystrokes.Location = New System.Drawing.Point(520, 104)
        Me.btnEditKeystrokes.Name = "btnEditKeystrokes"
        Me.btnEditKeystrokes.Size = New System.Drawing.Size(48, 23)
        Me.btnEditKeystrokes.TabIndex = 22
        Me.btnEditKeystrokes.Text = "Edit"
        '
        'frmCommand
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(586, 314)
        Me.Controls.Add(Me.btnEditKeystrokes)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtExecuteProgram)
        Me.Controls.Add(Me.btnModeForm)
        Me.Controls.Add(Me.cboMode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnClearKeys)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblSimulateMessage)
        Me.Controls.Add(Me.lblRuleID)
        Me.Controls.Add(Me.txtKeyStrokes)
        Me.Controls.Add(Me.txtPhrase)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lstCommands)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCommand"
        Me.Text = "Add/Remove Command"
        Me.ResumeLayout(False)

    End Sub

End Class
