<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInputValue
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
	Friend WithEvents txtInputValue As System.Windows.Forms.TextBox
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnOk As System.Windows.Forms.Button
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents InputPanel3 As Microsoft.WindowsCE.Forms.InputPanel
	Friend WithEvents lblMessage As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.InputPanel1 = New System.Windows.Forms.Panel
		Me.InputPanel2 = New System.Windows.Forms.Panel
		Me.txtInputValue = New System.Windows.Forms.TextBox
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOk = New System.Windows.Forms.Button
		Me.lblTitle = New System.Windows.Forms.Label
		Me.InputPanel3 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
		Me.lblMessage = New System.Windows.Forms.Label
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
		'txtInputValue
		'
		Me.txtInputValue.Location = New System.Drawing.Point(8, 82)
		Me.txtInputValue.Name = "txtInputValue"
		Me.txtInputValue.Size = New System.Drawing.Size(217, 21)
		Me.txtInputValue.TabIndex = 2
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(120, 109)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(105, 30)
		Me.btnCancel.TabIndex = 7
		Me.btnCancel.Text = "Cancel"
		'
		'btnOk
		'
		Me.btnOk.Location = New System.Drawing.Point(8, 109)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(105, 30)
		Me.btnOk.TabIndex = 8
		Me.btnOk.Text = "OK"
		'
		'lblTitle
		'
		Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
		Me.lblTitle.Location = New System.Drawing.Point(8, 13)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(229, 66)
		Me.lblTitle.Text = "Please enter a value: "
		'
		'InputPanel3
		'
		'
		'lblMessage
		'
		Me.lblMessage.ForeColor = System.Drawing.Color.Red
		Me.lblMessage.Location = New System.Drawing.Point(8, 146)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(229, 73)
		'
		'frmInputValue
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.Color.Linen
		Me.ClientSize = New System.Drawing.Size(240, 400)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblMessage)
		Me.Controls.Add(Me.lblTitle)
		Me.Controls.Add(Me.txtInputValue)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.btnCancel)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(0, 0)
		Me.Name = "frmInputValue"
		Me.Text = "Input value"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
