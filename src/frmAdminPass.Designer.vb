<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAdminPass
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents InputPanel1 As System.Windows.Forms.Panel
	Friend WithEvents InputPanel2 As System.Windows.Forms.Panel
	Friend WithEvents txtPassword As System.Windows.Forms.TextBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents lblDeleteMsg As System.Windows.Forms.Label
	Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents InputPanel3 As Microsoft.WindowsCE.Forms.InputPanel
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.InputPanel1 = New System.Windows.Forms.Panel
		Me.InputPanel2 = New System.Windows.Forms.Panel
		Me.txtPassword = New System.Windows.Forms.TextBox
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOk = New System.Windows.Forms.Button
		Me.lblDeleteMsg = New System.Windows.Forms.Label
		Me.MainMenu1 = New System.Windows.Forms.MainMenu
		Me.InputPanel3 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
		Me.SuspendLayout()
		'
		'InputPanel1
		'
		Me.InputPanel1.Location = New System.Drawing.Point(0, 0)
		Me.InputPanel1.Name = "InputPanel1"
		Me.InputPanel1.Size = New System.Drawing.Size(100, 100)
		'
		'InputPanel2
		'
		Me.InputPanel2.Location = New System.Drawing.Point(0, 0)
		Me.InputPanel2.Name = "InputPanel2"
		Me.InputPanel2.Size = New System.Drawing.Size(100, 100)
		'
		'txtPassword
		'
		Me.txtPassword.Location = New System.Drawing.Point(8, 70)
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPassword.Size = New System.Drawing.Size(144, 21)
		Me.txtPassword.TabIndex = 2
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(79, 112)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(73, 20)
		Me.btnCancel.TabIndex = 7
		Me.btnCancel.Text = "Cancel"
		'
		'btnOk
		'
		Me.btnOk.Location = New System.Drawing.Point(8, 112)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(65, 20)
		Me.btnOk.TabIndex = 8
		Me.btnOk.Text = "OK"
		'
		'lblDeleteMsg
		'
		Me.lblDeleteMsg.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.lblDeleteMsg.Location = New System.Drawing.Point(8, 23)
		Me.lblDeleteMsg.Name = "lblDeleteMsg"
		Me.lblDeleteMsg.Size = New System.Drawing.Size(144, 44)
		Me.lblDeleteMsg.Text = "Please enter an admin password:"
		'
		'InputPanel3
		'
		'
		'frmAdminPass
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(240, 294)
		Me.Controls.Add(Me.lblDeleteMsg)
		Me.Controls.Add(Me.txtPassword)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.btnCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(0, 0)
		Me.Menu = Me.MainMenu1
		Me.Name = "frmAdminPass"
		Me.Text = "Administrator"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
