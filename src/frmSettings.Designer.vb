<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.cboDevice = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tabVeltaRio = New System.Windows.Forms.TabPage()
        Me.btnInputSupplierCode = New System.Windows.Forms.Button()
        Me.btnInputRivetMiningID = New System.Windows.Forms.Button()
        Me.txtSupplierCode = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRivetID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboBranch = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.txtDefaultLocation = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnInputDefaultLocation = New System.Windows.Forms.Button()
        Me.tabMain.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabVeltaRio.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(13, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(205, 32)
        Me.Label3.Text = "SETTINGS"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabGeneral)
        Me.tabMain.Controls.Add(Me.tabVeltaRio)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tabMain.Location = New System.Drawing.Point(3, 46)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(234, 325)
        Me.tabMain.TabIndex = 2
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.btnInputDefaultLocation)
        Me.tabGeneral.Controls.Add(Me.txtDefaultLocation)
        Me.tabGeneral.Controls.Add(Me.Label5)
        Me.tabGeneral.Controls.Add(Me.cboDevice)
        Me.tabGeneral.Controls.Add(Me.Label6)
        Me.tabGeneral.Location = New System.Drawing.Point(0, 0)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(234, 302)
        Me.tabGeneral.Text = "General"
        '
        'cboDevice
        '
        Me.cboDevice.Items.Add("Intermec")
        Me.cboDevice.Location = New System.Drawing.Point(112, 4)
        Me.cboDevice.Name = "cboDevice"
        Me.cboDevice.Size = New System.Drawing.Size(115, 22)
        Me.cboDevice.TabIndex = 58
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(7, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 20)
        Me.Label6.Text = "Device Model:"
        '
        'tabVeltaRio
        '
        Me.tabVeltaRio.Controls.Add(Me.btnInputSupplierCode)
        Me.tabVeltaRio.Controls.Add(Me.btnInputRivetMiningID)
        Me.tabVeltaRio.Controls.Add(Me.txtSupplierCode)
        Me.tabVeltaRio.Controls.Add(Me.Label4)
        Me.tabVeltaRio.Controls.Add(Me.txtRivetID)
        Me.tabVeltaRio.Controls.Add(Me.Label2)
        Me.tabVeltaRio.Controls.Add(Me.cboBranch)
        Me.tabVeltaRio.Controls.Add(Me.Label1)
        Me.tabVeltaRio.Location = New System.Drawing.Point(0, 0)
        Me.tabVeltaRio.Name = "tabVeltaRio"
        Me.tabVeltaRio.Size = New System.Drawing.Size(234, 302)
        Me.tabVeltaRio.Text = "VeltaRio"
        '
        'btnInputSupplierCode
        '
        Me.btnInputSupplierCode.Location = New System.Drawing.Point(209, 85)
        Me.btnInputSupplierCode.Name = "btnInputSupplierCode"
        Me.btnInputSupplierCode.Size = New System.Drawing.Size(18, 20)
        Me.btnInputSupplierCode.TabIndex = 68
        Me.btnInputSupplierCode.Text = "i"
        '
        'btnInputRivetMiningID
        '
        Me.btnInputRivetMiningID.Location = New System.Drawing.Point(209, 57)
        Me.btnInputRivetMiningID.Name = "btnInputRivetMiningID"
        Me.btnInputRivetMiningID.Size = New System.Drawing.Size(18, 20)
        Me.btnInputRivetMiningID.TabIndex = 68
        Me.btnInputRivetMiningID.Text = "i"
        '
        'txtSupplierCode
        '
        Me.txtSupplierCode.Location = New System.Drawing.Point(121, 84)
        Me.txtSupplierCode.Name = "txtSupplierCode"
        Me.txtSupplierCode.Size = New System.Drawing.Size(81, 21)
        Me.txtSupplierCode.TabIndex = 64
        Me.txtSupplierCode.Text = "6I05000"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 20)
        Me.Label4.Text = "Supplier Code:"
        '
        'txtRivetID
        '
        Me.txtRivetID.Location = New System.Drawing.Point(121, 57)
        Me.txtRivetID.Name = "txtRivetID"
        Me.txtRivetID.Size = New System.Drawing.Size(82, 21)
        Me.txtRivetID.TabIndex = 64
        Me.txtRivetID.Text = "5690"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 20)
        Me.Label2.Text = "Rivet Minning ID:"
        '
        'cboBranch
        '
        Me.cboBranch.Items.Add("Intermec")
        Me.cboBranch.Location = New System.Drawing.Point(10, 29)
        Me.cboBranch.Name = "cboBranch"
        Me.cboBranch.Size = New System.Drawing.Size(217, 22)
        Me.cboBranch.TabIndex = 60
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 20)
        Me.Label1.Text = "Branch:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(5, 377)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(113, 20)
        Me.btnCancel.TabIndex = 55
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(124, 377)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(113, 20)
        Me.btnSave.TabIndex = 56
        Me.btnSave.Text = "Save"
        '
        'InputPanel1
        '
        '
        'txtDefaultLocation
        '
        Me.txtDefaultLocation.Location = New System.Drawing.Point(10, 56)
        Me.txtDefaultLocation.Name = "txtDefaultLocation"
        Me.txtDefaultLocation.Size = New System.Drawing.Size(193, 21)
        Me.txtDefaultLocation.TabIndex = 66
        Me.txtDefaultLocation.Text = "SHOP"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 20)
        Me.Label5.Text = "Default Location:"
        '
        'btnInputDefaultLocation
        '
        Me.btnInputDefaultLocation.Location = New System.Drawing.Point(209, 57)
        Me.btnInputDefaultLocation.Name = "btnInputDefaultLocation"
        Me.btnInputDefaultLocation.Size = New System.Drawing.Size(18, 20)
        Me.btnInputDefaultLocation.TabIndex = 69
        Me.btnInputDefaultLocation.Text = "i"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.Label3)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmSettings"
        Me.Text = "Settings"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabMain.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabVeltaRio.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabVeltaRio As System.Windows.Forms.TabPage
    Friend WithEvents cboDevice As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtRivetID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSupplierCode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnInputSupplierCode As System.Windows.Forms.Button
    Friend WithEvents btnInputRivetMiningID As System.Windows.Forms.Button
    Friend WithEvents txtDefaultLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnInputDefaultLocation As System.Windows.Forms.Button
End Class
