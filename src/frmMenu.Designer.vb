<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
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
        Me.btnStocktake = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.lblTitle2 = New System.Windows.Forms.Label
        Me.btnLogout = New System.Windows.Forms.Button
        Me.btnQuoteForRivet = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSalesman = New System.Windows.Forms.Label
        Me.lblBranch = New System.Windows.Forms.Label
        Me.btnQuote = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnStocktake
        '
        Me.btnStocktake.Location = New System.Drawing.Point(4, 279)
        Me.btnStocktake.Name = "btnStocktake"
        Me.btnStocktake.Size = New System.Drawing.Size(232, 62)
        Me.btnStocktake.TabIndex = 5
        Me.btnStocktake.Text = "Stocktake"
        Me.btnStocktake.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        Me.lblVersion.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblVersion.Location = New System.Drawing.Point(4, 35)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(232, 18)
        Me.lblVersion.Text = "(Version 1.0.1)"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitle2
        '
        Me.lblTitle2.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle2.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTitle2.Location = New System.Drawing.Point(4, 10)
        Me.lblTitle2.Name = "lblTitle2"
        Me.lblTitle2.Size = New System.Drawing.Size(232, 25)
        Me.lblTitle2.Text = "Main Menu"
        Me.lblTitle2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnLogout
        '
        Me.btnLogout.Location = New System.Drawing.Point(124, 357)
        Me.btnLogout.Name = "btnLogout"
        Me.btnLogout.Size = New System.Drawing.Size(112, 35)
        Me.btnLogout.TabIndex = 4
        Me.btnLogout.Text = "LogOut"
        '
        'btnQuoteForRivet
        '
        Me.btnQuoteForRivet.Location = New System.Drawing.Point(4, 211)
        Me.btnQuoteForRivet.Name = "btnQuoteForRivet"
        Me.btnQuoteForRivet.Size = New System.Drawing.Size(232, 62)
        Me.btnQuoteForRivet.TabIndex = 4
        Me.btnQuoteForRivet.Text = "Quote For Northgate Quarry"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(4, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 20)
        Me.Label1.Text = "Branch:"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(4, 93)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 20)
        Me.Label2.Text = "Salesman:"
        '
        'lblSalesman
        '
        Me.lblSalesman.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSalesman.Location = New System.Drawing.Point(69, 93)
        Me.lblSalesman.Name = "lblSalesman"
        Me.lblSalesman.Size = New System.Drawing.Size(167, 20)
        Me.lblSalesman.Text = "ALEX"
        '
        'lblBranch
        '
        Me.lblBranch.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblBranch.ForeColor = System.Drawing.Color.Red
        Me.lblBranch.Location = New System.Drawing.Point(69, 61)
        Me.lblBranch.Name = "lblBranch"
        Me.lblBranch.Size = New System.Drawing.Size(167, 30)
        Me.lblBranch.Text = "** IP -  LIVE DATABASE **"
        '
        'btnQuote
        '
        Me.btnQuote.Location = New System.Drawing.Point(4, 143)
        Me.btnQuote.Name = "btnQuote"
        Me.btnQuote.Size = New System.Drawing.Size(232, 62)
        Me.btnQuote.TabIndex = 4
        Me.btnQuote.Text = "Quotes"
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSalesman)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblBranch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnStocktake)
        Me.Controls.Add(Me.btnLogout)
        Me.Controls.Add(Me.btnQuote)
        Me.Controls.Add(Me.btnQuoteForRivet)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblTitle2)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmMenu"
        Me.Text = "Menu"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnStocktake As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents btnLogout As System.Windows.Forms.Button
    Friend WithEvents btnQuoteForRivet As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblSalesman As System.Windows.Forms.Label
    Friend WithEvents lblBranch As System.Windows.Forms.Label
    Friend WithEvents btnQuote As System.Windows.Forms.Button
End Class
