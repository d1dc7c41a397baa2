<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuoteAddQty
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblItemDesc = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.txtItemCode = New System.Windows.Forms.TextBox
        Me.btnInputItemCode = New System.Windows.Forms.Button
        Me.lblPleaseWait = New System.Windows.Forms.Label
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.lblItemScanned = New System.Windows.Forms.Label
        Me.btnFindItem = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTitle.Location = New System.Drawing.Point(3, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(189, 20)
        Me.lblTitle.Text = ">>Quote For Bramblewood Ltd"
        '
        'btnAccept
        '
        Me.btnAccept.Location = New System.Drawing.Point(49, 223)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(163, 30)
        Me.btnAccept.TabIndex = 53
        Me.btnAccept.Text = "Accept"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(5, 367)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(113, 30)
        Me.btnCancel.TabIndex = 52
        Me.btnCancel.Text = "Cancel"
        '
        'lblItemDesc
        '
        Me.lblItemDesc.Location = New System.Drawing.Point(49, 96)
        Me.lblItemDesc.Name = "lblItemDesc"
        Me.lblItemDesc.Size = New System.Drawing.Size(187, 65)
        Me.lblItemDesc.Text = "Unknown"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(4, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.Text = "Desc:"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(5, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 20)
        Me.Label1.Text = "Code:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(3, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 20)
        Me.Label3.Text = "Qty:"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(49, 196)
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(163, 21)
        Me.txtQty.TabIndex = 90
        Me.txtQty.Text = "1"
        '
        'txtItemCode
        '
        Me.txtItemCode.Location = New System.Drawing.Point(49, 33)
        Me.txtItemCode.Name = "txtItemCode"
        Me.txtItemCode.Size = New System.Drawing.Size(163, 21)
        Me.txtItemCode.TabIndex = 90
        '
        'btnInputItemCode
        '
        Me.btnInputItemCode.Location = New System.Drawing.Point(218, 33)
        Me.btnInputItemCode.Name = "btnInputItemCode"
        Me.btnInputItemCode.Size = New System.Drawing.Size(18, 20)
        Me.btnInputItemCode.TabIndex = 97
        Me.btnInputItemCode.Text = "i"
        '
        'lblPleaseWait
        '
        Me.lblPleaseWait.ForeColor = System.Drawing.Color.Red
        Me.lblPleaseWait.Location = New System.Drawing.Point(49, 268)
        Me.lblPleaseWait.Name = "lblPleaseWait"
        Me.lblPleaseWait.Size = New System.Drawing.Size(100, 20)
        Me.lblPleaseWait.Text = "Please wait..."
        Me.lblPleaseWait.Visible = False
        '
        'lblItemScanned
        '
        Me.lblItemScanned.ForeColor = System.Drawing.Color.Red
        Me.lblItemScanned.Location = New System.Drawing.Point(5, 173)
        Me.lblItemScanned.Name = "lblItemScanned"
        Me.lblItemScanned.Size = New System.Drawing.Size(231, 20)
        Me.lblItemScanned.Text = "Item Scanned, please enter new qty:"
        Me.lblItemScanned.Visible = False
        '
        'btnFindItem
        '
        Me.btnFindItem.Location = New System.Drawing.Point(141, 59)
        Me.btnFindItem.Name = "btnFindItem"
        Me.btnFindItem.Size = New System.Drawing.Size(95, 30)
        Me.btnFindItem.TabIndex = 103
        Me.btnFindItem.Text = "Find Item ->"
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(49, 59)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(86, 30)
        Me.btnSearch.TabIndex = 103
        Me.btnSearch.Text = "Search"
        '
        'frmQuoteAddQty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnFindItem)
        Me.Controls.Add(Me.lblItemScanned)
        Me.Controls.Add(Me.lblPleaseWait)
        Me.Controls.Add(Me.btnInputItemCode)
        Me.Controls.Add(Me.txtItemCode)
        Me.Controls.Add(Me.txtQty)
        Me.Controls.Add(Me.lblItemDesc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTitle)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmQuoteRivetAddQty"
        Me.Text = "Quote For Bramblewood Ltd"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblItemDesc As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtQty As System.Windows.Forms.TextBox
    Friend WithEvents txtItemCode As System.Windows.Forms.TextBox
    Friend WithEvents btnInputItemCode As System.Windows.Forms.Button
    Friend WithEvents lblPleaseWait As System.Windows.Forms.Label
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents lblItemScanned As System.Windows.Forms.Label
    Friend WithEvents btnFindItem As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
End Class
