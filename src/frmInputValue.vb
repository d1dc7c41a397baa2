' Prompts for one text value with optional checks and hands it back through InputValue. The
' constructors fill the title, the starting text and the required and numeric flags, which Load
' and the OK handler then read. OK, or Enter through KeyDown, trims and validates the entry, shows
' a message under the field on failure and sets DialogResult to OK only when every check passes.
Partial Public Class frmInputValue

	Private m_strTitle As String = ""
	Private m_strInputValue As String = ""
	Private m_blnRequired As Boolean = False
	Private m_blnIsNumeric As Boolean = False

	Public Property TitleMsg()
		Get
			Return m_strTitle
		End Get
		Set(ByVal Value)
			m_strTitle = Value
		End Set
	End Property

	Public Property InputValue()
		Get
			Return m_strInputValue
		End Get
		Set(ByVal Value)
			m_strInputValue = Value
		End Set
	End Property

	Public Sub New()
		InitializeComponent()
	End Sub

	Public Sub New(ByVal strTitle As String)
		InitializeComponent()
		m_strTitle = strTitle
	End Sub

	Public Sub New(ByVal strTitle As String, ByVal strInputValue As String)
		InitializeComponent()
		m_strTitle = strTitle
		m_strInputValue = strInputValue
	End Sub

	Public Sub New(ByVal strTitle As String, ByVal strInputValue As String, ByVal blnRequired As Boolean, ByVal blnIsNumeric As Boolean)
		InitializeComponent()
		m_strTitle = strTitle
		m_strInputValue = strInputValue
		m_blnRequired = blnRequired
		m_blnIsNumeric = blnIsNumeric
	End Sub

	Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
		lblMessage.Text = ""
		' The value is stored before validation, so a rejected entry still replaces InputValue.
		InputValue = txtInputValue.Text.Trim
		If m_blnRequired And InputValue.ToString.Trim.Length = 0 Then
			lblMessage.Text = "Please enter a value. It cannot be empty!"
			Exit Sub
		End If
		' IsNumeric decides this, so "12.5" passes and "12a" fails with the message below.
		If m_blnIsNumeric And Not IsNumeric(InputValue) Then
			lblMessage.Text = "Please enter a numeric."
			Exit Sub
		End If
		Me.DialogResult = Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub txtInputValue_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInputValue.GotFocus
		Me.InputPanel3.Enabled = True
	End Sub

	Private Sub frmInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		lblTitle.Text = m_strTitle
		' A blank starting value is not copied; otherwise it is preselected so that typing
		' replaces it.
		If m_strInputValue.Trim.Length > 0 Then
			txtInputValue.Text = m_strInputValue
			txtInputValue.SelectAll()
			txtInputValue.Focus()
		End If
	End Sub

	Private Sub frmInputValue_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Hides the keyboard that the text box's GotFocus handler raised.
		Me.InputPanel3.Enabled = False
	End Sub

	Private Sub frmInputValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = Keys.Up Then
		ElseIf e.KeyCode = Keys.Down Then
		ElseIf e.KeyCode = Keys.Left Then
		ElseIf e.KeyCode = Keys.Right Then
		ElseIf e.KeyCode = Keys.Enter Then
			' Enter runs the same checks as the OK button, and that handler never reads sender or
			' e.
			btnOk_Click(Nothing, Nothing)
		End If
	End Sub
End Class
