''' <summary>
''' Shows the licence's e-mail and key. OK stores what is typed; Lic checks it at the next start.
''' </summary>
Public Class frmLicense

    Private Sub frmLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtEmail.Text = Lic.License.Email
        Me.txtKey.Text = Lic.License.Key
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Lic.License.ChangeLicense(Me.txtEmail.Text, Me.txtKey.Text)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
