<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommandMode
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtModeName As System.Windows.Forms.TextBox
    Friend WithEvents lstCommandModes As System.Windows.Forms.ListBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDesc = New System.Windows.Forms.TextBox
        Me.txtModeName = New System.Windows.Forms.TextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnDelete = New System.Windows.Forms.Button
        Me.lstCommandModes = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(16, 192)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(72, 24)
        Me.btnRefresh.TabIndex = 46
        Me.btnRefresh.Text = "Refresh"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(216, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Description"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(216, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 16)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "Mode Name"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(288, 72)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(216, 64)
        Me.txtDesc.TabIndex = 42
        Me.txtDesc.Text = "Your command mode description"
        '
        'txtModeName
        '
        Me.txtModeName.Location = New System.Drawing.Point(288, 40)
        Me.txtModeName.Name = "txtModeName"
        Me.txtModeName.TabIndex = 41
        Me.txtModeName.Text = "Phrase"
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(480, 184)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(88, 23)
        Me.btnClear.TabIndex = 40
        Me.btnClear.Text = "Clear selection"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(392, 184)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.TabIndex = 39
        Me.btnSave.Text = "Save"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(216, 184)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.TabIndex = 38
        Me.btnAdd.Text = "Add new"
        '
        'Timer1
        '
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(304, 184)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabIndex = 37
        Me.btnDelete.Text = "Delete"
        '
        'lstCommandModes
        '
        Me.lstCommandModes.Location = New System.Drawing.Point(16, 24)
        Me.lstCommandModes.Name = "lstCommandModes"
        Me.lstCommandModes.Size = New System.Drawing.Size(184, 160)
        Me.lstCommandModes.TabIndex = 36
        '
        'frmCommandMode
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(578, 226)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.txtModeName)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lstCommandModes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCommandMode"
        Me.Text = "frmCommandMode"
        Me.ResumeLayout(False)

    End Sub

End Class
