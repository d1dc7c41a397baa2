<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSync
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
        Me.components = New System.ComponentModel.Container
        Me.InputPanel1 = New System.Windows.Forms.Panel
        Me.InputPanel2 = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.InputPanel3 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblPercentage = New System.Windows.Forms.Label
        Me.tmrSync = New System.Windows.Forms.Timer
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
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(8, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(229, 36)
        Me.lblTitle.Text = "Syncing data. Please wait..."
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 52)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(180, 20)
        '
        'lblPercentage
        '
        Me.lblPercentage.Location = New System.Drawing.Point(194, 54)
        Me.lblPercentage.Name = "lblPercentage"
        Me.lblPercentage.Size = New System.Drawing.Size(43, 20)
        Me.lblPercentage.Text = "0%"
        '
        'tmrSync
        '
        Me.tmrSync.Interval = 1000
        '
        'frmSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblPercentage)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblTitle)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSync"
        Me.Text = "Input value"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InputPanel1 As System.Windows.Forms.Panel
    Friend WithEvents InputPanel2 As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents InputPanel3 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPercentage As System.Windows.Forms.Label
    Friend WithEvents tmrSync As System.Windows.Forms.Timer
End Class
