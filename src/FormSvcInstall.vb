''' <summary>
''' Collects a service logon, either a user name and password or the system account, and enables
''' Install only once that choice is complete, rechecking on every input change and each activation.
''' </summary>
Public Class FormSvcInstall


	Private Sub chkSystemAccount_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSystemAccount.CheckedChanged

		EnableLogin()

	End Sub

	''' <summary>
	''' Fields are editable only without the system account; Install needs that box checked or both
	''' fields non-empty, as non-empty text compares greater than "".
	''' </summary>
	Private Sub EnableLogin()

		txtLogin.Enabled = Not chkSystemAccount.Checked
		txtPassword.Enabled = Not chkSystemAccount.Checked

		If (txtLogin.Enabled And txtLogin.Text > "" And txtPassword.Enabled And txtPassword.Text > "") Or chkSystemAccount.Checked Then
			btnInstall.Enabled = True
		Else
			btnInstall.Enabled = False
		End If

	End Sub

	Private Sub FormSvcInstall_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

		EnableLogin()

	End Sub

	Private Sub FormSvcInstall_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		SaveWindow(Me, "")

	End Sub

	Private Sub FormSvcInstall_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

		RestoreWindow(Me, "")

		' Inputs line up 10 pixels past the login label's right edge; login defaults to the
		' current Windows user.
		txtLogin.Left = lblLogin.Left + lblLogin.Width + 10
		txtPassword.Left = txtLogin.Left
		chkSystemAccount.Left = txtLogin.Left

		txtLogin.Text = My.User.Name

	End Sub

	Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click

		' OK becomes the dialog result for the caller; hiding rather than closing leaves the
		' entered values readable.
		Me.DialogResult = Windows.Forms.DialogResult.OK
		Me.Hide()

	End Sub

	Private Sub txtLogin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLogin.TextChanged
		EnableLogin()
	End Sub

	Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
		EnableLogin()
	End Sub
End Class
