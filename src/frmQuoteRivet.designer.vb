<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuoteRivet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtWorkOrderNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboSalePerson = New System.Windows.Forms.ComboBox()
        Me.btnInputWorkOrder = New System.Windows.Forms.Button()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTitle.Location = New System.Drawing.Point(3, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(189, 20)
        Me.lblTitle.Text = ">>Quote For Rivet Mining"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(123, 367)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(113, 30)
        Me.btnNext.TabIndex = 53
        Me.btnNext.Text = "Next"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(4, 367)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(113, 30)
        Me.btnCancel.TabIndex = 52
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(5, 147)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 20)
        Me.Label1.Text = "Work Order #:"
        '
        'txtWorkOrderNo
        '
        Me.txtWorkOrderNo.Location = New System.Drawing.Point(27, 170)
        Me.txtWorkOrderNo.Name = "txtWorkOrderNo"
        Me.txtWorkOrderNo.Size = New System.Drawing.Size(185, 21)
        Me.txtWorkOrderNo.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(5, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 20)
        Me.Label2.Text = "Sale Person:"
        Me.Label2.Visible = False
        '
        'cboSalePerson
        '
        Me.cboSalePerson.Location = New System.Drawing.Point(27, 114)
        Me.cboSalePerson.Name = "cboSalePerson"
        Me.cboSalePerson.Size = New System.Drawing.Size(209, 22)
        Me.cboSalePerson.TabIndex = 84
        Me.cboSalePerson.Visible = False
        '
        'btnInputWorkOrder
        '
        Me.btnInputWorkOrder.Location = New System.Drawing.Point(218, 170)
        Me.btnInputWorkOrder.Name = "btnInputWorkOrder"
        Me.btnInputWorkOrder.Size = New System.Drawing.Size(18, 20)
        Me.btnInputWorkOrder.TabIndex = 91
        Me.btnInputWorkOrder.Text = "i"
        '
        'frmQuoteRivet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.Controls.Add(Me.btnInputWorkOrder)
        Me.Controls.Add(Me.cboSalePerson)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtWorkOrderNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmQuoteRivet"
        Me.Text = "Quote For Rivet Mining"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtWorkOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboSalePerson As System.Windows.Forms.ComboBox
    Friend WithEvents btnInputWorkOrder As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
End Class
