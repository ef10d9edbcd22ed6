''' <summary>
''' Hears a typed phrase as if it were spoken. Both contexts share one recognizer, which hands the
''' phrase to whichever of them holds an active rule or dictation for it. The box is emptied and
''' focused first, so keystrokes sent to this window land in it rather than on the button.
''' </summary>
Public Class frmEmulate
    Public frm_recoContext As SpeechLib.SpSharedRecoContext

    Private Sub btnRecognize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecognize.Click
        Dim phrase As String = Me.txtPhrase.Text
        Me.txtPhrase.Clear()
        Me.txtPhrase.Focus()
        Me.frm_recoContext.Recognizer.EmulateRecognition(phrase)
    End Sub
End Class
