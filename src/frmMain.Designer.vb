Partial Class frmMain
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

    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents agentMain As AxAgentObjects.AxAgent
    Friend WithEvents tmrInterference As System.Windows.Forms.Timer
    Friend WithEvents lblInterference As System.Windows.Forms.Label
    Friend WithEvents lblAccuracy As System.Windows.Forms.Label
    Friend WithEvents prgAudio As System.Windows.Forms.ProgressBar
    Friend WithEvents grpAudio As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStartListen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStopListen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTraining As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddWord As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMicTraining As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUserTraining As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeech As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.MenuItem
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuWinword As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenWord As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewWord As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCloseWord As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrainFromWordDoc As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAgent As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDoNothing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowAgent As System.Windows.Forms.MenuItem
    Friend WithEvents ctxtMain As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuContext As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKeyStrokes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAppendSpace As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnableKeyStrokes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMerlin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHideAgent As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuPeedy As System.Windows.Forms.MenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents mnuRobby As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGenie As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMode As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDictation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlphaNum As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCommand As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKeyboard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMouse As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLicenseKey As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGetLicenseKey As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCommands As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.mnuSpeech = New System.Windows.Forms.MenuItem()
        Me.mnuStartListen = New System.Windows.Forms.MenuItem()
        Me.mnuStopListen = New System.Windows.Forms.MenuItem()
        Me.mnuProperties = New System.Windows.Forms.MenuItem()
        Me.mnuTraining = New System.Windows.Forms.MenuItem()
        Me.mnuAddWord = New System.Windows.Forms.MenuItem()
        Me.mnuMicTraining = New System.Windows.Forms.MenuItem()
        Me.mnuUserTraining = New System.Windows.Forms.MenuItem()
        Me.mnuWinword = New System.Windows.Forms.MenuItem()
        Me.mnuOpenWord = New System.Windows.Forms.MenuItem()
        Me.mnuNewWord = New System.Windows.Forms.MenuItem()
        Me.mnuCloseWord = New System.Windows.Forms.MenuItem()
        Me.mnuTrainFromWordDoc = New System.Windows.Forms.MenuItem()
        Me.mnuAgent = New System.Windows.Forms.MenuItem()
        Me.mnuHideAgent = New System.Windows.Forms.MenuItem()
        Me.mnuShowAgent = New System.Windows.Forms.MenuItem()
        Me.mnuMerlin = New System.Windows.Forms.MenuItem()
        Me.mnuPeedy = New System.Windows.Forms.MenuItem()
        Me.mnuRobby = New System.Windows.Forms.MenuItem()
        Me.mnuGenie = New System.Windows.Forms.MenuItem()
        Me.mnuContext = New System.Windows.Forms.MenuItem()
        Me.mnuKeyStrokes = New System.Windows.Forms.MenuItem()
        Me.mnuAppendSpace = New System.Windows.Forms.MenuItem()
        Me.mnuEnableKeyStrokes = New System.Windows.Forms.MenuItem()
        Me.mnuMode = New System.Windows.Forms.MenuItem()
        Me.mnuDictation = New System.Windows.Forms.MenuItem()
        Me.mnuAlphaNum = New System.Windows.Forms.MenuItem()
        Me.mnuCommand = New System.Windows.Forms.MenuItem()
        Me.mnuKeyboard = New System.Windows.Forms.MenuItem()
        Me.mnuMouse = New System.Windows.Forms.MenuItem()
        Me.mnuMenu = New System.Windows.Forms.MenuItem()
        Me.mnuLicenseKey = New System.Windows.Forms.MenuItem()
        Me.agentMain = New AxAgentObjects.AxAgent()
        Me.tmrInterference = New System.Windows.Forms.Timer(Me.components)
        Me.grpAudio = New System.Windows.Forms.GroupBox()
        Me.lblInterference = New System.Windows.Forms.Label()
        Me.lblAccuracy = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.prgAudio = New System.Windows.Forms.ProgressBar()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.ctxtMain = New System.Windows.Forms.ContextMenu()
        Me.mnuRegister = New System.Windows.Forms.MenuItem()
        Me.mnuGetLicenseKey = New System.Windows.Forms.MenuItem()
        Me.mnuDoNothing = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.mnuEditCommands = New System.Windows.Forms.MenuItem()
        CType(Me.agentMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAudio.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.mnuSpeech, Me.mnuTraining, Me.mnuWinword, Me.mnuAgent, Me.mnuContext, Me.mnuKeyStrokes, Me.mnuMode, Me.mnuRegister, Me.mnuDoNothing, Me.mnuHelp, Me.mnuEditCommands})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit})
        Me.MenuItem1.Text = "File"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "Exit"
        '
        'mnuSpeech
        '
        Me.mnuSpeech.Index = 1
        Me.mnuSpeech.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStartListen, Me.mnuStopListen, Me.mnuProperties})
        Me.mnuSpeech.Text = "Speech"
        '
        'mnuStartListen
        '
        Me.mnuStartListen.Index = 0
        Me.mnuStartListen.Text = "Start"
        '
        'mnuStopListen
        '
        Me.mnuStopListen.Index = 1
        Me.mnuStopListen.Text = "Stop"
        '
        'mnuProperties
        '
        Me.mnuProperties.Index = 2
        Me.mnuProperties.Text = "Properties"
        '
        'mnuTraining
        '
        Me.mnuTraining.Index = 2
        Me.mnuTraining.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddWord, Me.mnuMicTraining, Me.mnuUserTraining})
        Me.mnuTraining.Text = "Training"
        '
        'mnuAddWord
        '
        Me.mnuAddWord.Index = 0
        Me.mnuAddWord.Text = "Add Word"
        '
        'mnuMicTraining
        '
        Me.mnuMicTraining.Index = 1
        Me.mnuMicTraining.Text = "Microphone training"
        '
        'mnuUserTraining
        '
        Me.mnuUserTraining.Index = 2
        Me.mnuUserTraining.Text = "User Training"
        '
        'mnuWinword
        '
        Me.mnuWinword.Index = 3
        Me.mnuWinword.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenWord, Me.mnuNewWord, Me.mnuCloseWord, Me.mnuTrainFromWordDoc})
        Me.mnuWinword.Text = "WinWord"
        '
        'mnuOpenWord
        '
        Me.mnuOpenWord.Index = 0
        Me.mnuOpenWord.Text = "Open Word Document"
        '
        'mnuNewWord
        '
        Me.mnuNewWord.Index = 1
        Me.mnuNewWord.Text = "New Word Document"
        '
        'mnuCloseWord
        '
        Me.mnuCloseWord.Index = 2
        Me.mnuCloseWord.Text = "Close Word"
        '
        'mnuTrainFromWordDoc
        '
        Me.mnuTrainFromWordDoc.Index = 3
        Me.mnuTrainFromWordDoc.Text = "Train from Word Document"
        '
        'mnuAgent
        '
        Me.mnuAgent.Index = 4
        Me.mnuAgent.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHideAgent, Me.mnuShowAgent, Me.mnuMerlin, Me.mnuPeedy, Me.mnuRobby, Me.mnuGenie})
        Me.mnuAgent.Text = "Agent"
        '
        'mnuHideAgent
        '
        Me.mnuHideAgent.Index = 0
        Me.mnuHideAgent.Text = "Hide"
        '
        'mnuShowAgent
        '
        Me.mnuShowAgent.Index = 1
        Me.mnuShowAgent.Text = "Show"
        '
        'mnuMerlin
        '
        Me.mnuMerlin.Index = 2
        Me.mnuMerlin.Text = "Merlin"
        '
        'mnuPeedy
        '
        Me.mnuPeedy.Index = 3
        Me.mnuPeedy.Text = "Peedy"
        '
        'mnuRobby
        '
        Me.mnuRobby.Index = 4
        Me.mnuRobby.Text = "Robby"
        '
        'mnuGenie
        '
        Me.mnuGenie.Index = 5
        Me.mnuGenie.Text = "Genie"
        '
        'mnuContext
        '
        Me.mnuContext.Index = 5
        Me.mnuContext.Text = "ContextMenu"
        '
        'mnuKeyStrokes
        '
        Me.mnuKeyStrokes.Index = 6
        Me.mnuKeyStrokes.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAppendSpace, Me.mnuEnableKeyStrokes})
        Me.mnuKeyStrokes.Text = "KeyStrokes"
        '
        'mnuAppendSpace
        '
        Me.mnuAppendSpace.Checked = True
        Me.mnuAppendSpace.Index = 0
        Me.mnuAppendSpace.Text = "Append Space"
        '
        'mnuEnableKeyStrokes
        '
        Me.mnuEnableKeyStrokes.Index = 1
        Me.mnuEnableKeyStrokes.Text = "Enable"
        '
        'mnuMode
        '
        Me.mnuMode.Index = 7
        Me.mnuMode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDictation, Me.mnuAlphaNum, Me.mnuCommand, Me.mnuKeyboard, Me.mnuMouse, Me.mnuMenu})
        Me.mnuMode.Text = "Mode"
        '
        'mnuDictation
        '
        Me.mnuDictation.Index = 0
        Me.mnuDictation.Text = "Dictation"
        '
        'mnuAlphaNum
        '
        Me.mnuAlphaNum.Index = 1
        Me.mnuAlphaNum.Text = "Alphanumeric"
        '
        'mnuCommand
        '
        Me.mnuCommand.Index = 2
        Me.mnuCommand.Text = "Command"
        '
        'mnuKeyboard
        '
        Me.mnuKeyboard.Index = 3
        Me.mnuKeyboard.Text = "Keyboard"
        '
        'mnuMouse
        '
        Me.mnuMouse.Index = 4
        Me.mnuMouse.Text = "Mouse"
        '
        'mnuMenu
        '
        Me.mnuMenu.Index = 5
        Me.mnuMenu.Text = "Menu"
        '
        'mnuLicenseKey
        '
        Me.mnuLicenseKey.Index = 1
        Me.mnuLicenseKey.Text = "Enter License key"
        '
        'agentMain
        '
        Me.agentMain.Enabled = True
        Me.agentMain.Location = New System.Drawing.Point(24, 224)
        Me.agentMain.Name = "agentMain"
        Me.agentMain.OcxState = CType(resources.GetObject("agentMain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.agentMain.Size = New System.Drawing.Size(32, 32)
        Me.agentMain.TabIndex = 3
        '
        'tmrInterference
        '
        Me.tmrInterference.Enabled = True
        Me.tmrInterference.Interval = 5000
        '
        'grpAudio
        '
        Me.grpAudio.Controls.Add(Me.lblInterference)
        Me.grpAudio.Controls.Add(Me.lblAccuracy)
        Me.grpAudio.Controls.Add(Me.Label2)
        Me.grpAudio.Controls.Add(Me.Label1)
        Me.grpAudio.Controls.Add(Me.prgAudio)
        Me.grpAudio.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.grpAudio.Location = New System.Drawing.Point(8, 32)
        Me.grpAudio.Name = "grpAudio"
        Me.grpAudio.Size = New System.Drawing.Size(680, 32)
        Me.grpAudio.TabIndex = 8
        Me.grpAudio.TabStop = False
        '
        'lblInterference
        '
        Me.lblInterference.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterference.Location = New System.Drawing.Point(576, 8)
        Me.lblInterference.Name = "lblInterference"
        Me.lblInterference.Size = New System.Drawing.Size(88, 16)
        Me.lblInterference.TabIndex = 12
        Me.lblInterference.Text = "Interference"
        Me.lblInterference.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAccuracy
        '
        Me.lblAccuracy.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccuracy.Location = New System.Drawing.Point(488, 8)
        Me.lblAccuracy.Name = "lblAccuracy"
        Me.lblAccuracy.Size = New System.Drawing.Size(80, 16)
        Me.lblAccuracy.TabIndex = 11
        Me.lblAccuracy.Text = "Accuracy"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(424, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Accuracy:"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Audio Level:"
        '
        'prgAudio
        '
        Me.prgAudio.Location = New System.Drawing.Point(96, 8)
        Me.prgAudio.Name = "prgAudio"
        Me.prgAudio.Size = New System.Drawing.Size(312, 16)
        Me.prgAudio.TabIndex = 8
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 8
        Me.mnuRegister.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGetLicenseKey, Me.mnuLicenseKey})
        Me.mnuRegister.Text = "Register"
        '
        'mnuGetLicenseKey
        '
        Me.mnuGetLicenseKey.Index = 0
        Me.mnuGetLicenseKey.Text = "Get License key"
        '
        'mnuDoNothing
        '
        Me.mnuDoNothing.Index = 9
        Me.mnuDoNothing.Text = "Close Menu"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 10
        Me.mnuHelp.Text = "Help"
        '
        'mnuEditCommands
        '
        Me.mnuEditCommands.Index = 11
        Me.mnuEditCommands.Text = "Edit Commands"
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(744, 320)
        Me.Controls.Add(Me.grpAudio)
        Me.Controls.Add(Me.agentMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.Text = "Main"
        CType(Me.agentMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAudio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
