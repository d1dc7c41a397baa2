' Prompts for the administrator password and returns the outcome as DialogResult: OK is set only
' when the entry matches the shared g_AdminPassword, while a mismatch shows a message and keeps
' the dialog open for another try.
Partial Public Class frmAdminPass

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		' Only the typed text is trimmed, so spaces the user enters before or after the password
		' are ignored.
		If txtPassword.Text.Trim = g_AdminPassword Then
			Me.DialogResult = Windows.Forms.DialogResult.OK
		Else
			MessageBox.Show("Wrong password.")
		End If
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub frmAdminPass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = Keys.Up Then
		ElseIf e.KeyCode = Keys.Down Then
		ElseIf e.KeyCode = Keys.Left Then
		ElseIf e.KeyCode = Keys.Right Then
		ElseIf e.KeyCode = Keys.Enter Then
		End If
	End Sub

	Private Sub txtPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
		' Raises the on-screen keyboard when the password box gets focus.
		Me.InputPanel3.Enabled = True
	End Sub

	Private Sub frmAdminPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
	End Sub
End Class
