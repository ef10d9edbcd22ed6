<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmulate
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
    Friend WithEvents txtPhrase As System.Windows.Forms.TextBox
    Friend WithEvents btnRecognize As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPhrase = New System.Windows.Forms.TextBox
        Me.btnRecognize = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtPhrase
        '
        Me.txtPhrase.Location = New System.Drawing.Point(16, 16)
        Me.txtPhrase.Name = "txtPhrase"
        Me.txtPhrase.Size = New System.Drawing.Size(256, 20)
        Me.txtPhrase.TabIndex = 0
        '
        'btnRecognize
        '
        Me.btnRecognize.Location = New System.Drawing.Point(288, 14)
        Me.btnRecognize.Name = "btnRecognize"
        Me.btnRecognize.Size = New System.Drawing.Size(80, 24)
        Me.btnRecognize.TabIndex = 1
        Me.btnRecognize.Text = "Recognize"
        '
        'frmEmulate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 54)
        Me.Controls.Add(Me.btnRecognize)
        Me.Controls.Add(Me.txtPhrase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEmulate"
        Me.Text = "Speech emulator"
        Me.ResumeLayout(False)

    End Sub

End Class
