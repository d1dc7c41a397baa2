<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuote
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.gridView = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.colRecID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colQuoteRecID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colItemCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colDesc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colQty = New System.Windows.Forms.DataGridTextBoxColumn
        Me.lblTotalRecord = New System.Windows.Forms.Label
        Me.btnExpand = New System.Windows.Forms.Button
        Me.lblScanItem = New System.Windows.Forms.Label
        Me.btnEnterItem = New System.Windows.Forms.Button
        Me.btnInputWorkOrderNo = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.txtWorkOrderNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.menuEdit = New System.Windows.Forms.MenuItem
        Me.menuDelete = New System.Windows.Forms.MenuItem
        Me.tmrLongPress = New System.Windows.Forms.Timer
        Me.cboAccountName = New System.Windows.Forms.ComboBox
        Me.btnInputAccount = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTitle.Location = New System.Drawing.Point(3, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(189, 20)
        Me.lblTitle.Text = ">>Quote"
        '
        'btnDone
        '
        Me.btnDone.Location = New System.Drawing.Point(123, 367)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(113, 30)
        Me.btnDone.TabIndex = 53
        Me.btnDone.Text = "Done"
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(5, 367)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(113, 30)
        Me.btnBack.TabIndex = 52
        Me.btnBack.Text = "<-Back"
        '
        'gridView
        '
        Me.gridView.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.gridView.Location = New System.Drawing.Point(4, 198)
        Me.gridView.Name = "gridView"
        Me.gridView.PreferredRowHeight = 60
        Me.gridView.RowHeadersVisible = False
        Me.gridView.Size = New System.Drawing.Size(234, 163)
        Me.gridView.TabIndex = 54
        Me.gridView.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colRecID)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colQuoteRecID)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colItemCode)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colDesc)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colQty)
        Me.DataGridTableStyle1.MappingName = "tbQuoteDetails"
        '
        'colRecID
        '
        Me.colRecID.Format = ""
        Me.colRecID.FormatInfo = Nothing
        Me.colRecID.MappingName = "RecordID"
        Me.colRecID.Width = 0
        '
        'colQuoteRecID
        '
        Me.colQuoteRecID.Format = ""
        Me.colQuoteRecID.FormatInfo = Nothing
        Me.colQuoteRecID.MappingName = "QuoteRecordID"
        Me.colQuoteRecID.Width = 0
        '
        'colItemCode
        '
        Me.colItemCode.Format = ""
        Me.colItemCode.FormatInfo = Nothing
        Me.colItemCode.HeaderText = "Item Code"
        Me.colItemCode.MappingName = "ItemCode"
        Me.colItemCode.Width = 70
        '
        'colDesc
        '
        Me.colDesc.Format = ""
        Me.colDesc.FormatInfo = Nothing
        Me.colDesc.HeaderText = "Desc"
        Me.colDesc.MappingName = "Description"
        Me.colDesc.Width = 100
        '
        'colQty
        '
        Me.colQty.Format = ""
        Me.colQty.FormatInfo = Nothing
        Me.colQty.HeaderText = "Qty"
        Me.colQty.MappingName = "Quantity"
        '
        'lblTotalRecord
        '
        Me.lblTotalRecord.ForeColor = System.Drawing.Color.Red
        Me.lblTotalRecord.Location = New System.Drawing.Point(180, 176)
        Me.lblTotalRecord.Name = "lblTotalRecord"
        Me.lblTotalRecord.Size = New System.Drawing.Size(31, 17)
        Me.lblTotalRecord.Text = "0"
        '
        'btnExpand
        '
        Me.btnExpand.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnExpand.Location = New System.Drawing.Point(220, 172)
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(17, 20)
        Me.btnExpand.TabIndex = 71
        Me.btnExpand.Text = "^"
        '
        'lblScanItem
        '
        Me.lblScanItem.ForeColor = System.Drawing.Color.Red
        Me.lblScanItem.Location = New System.Drawing.Point(4, 129)
        Me.lblScanItem.Name = "lblScanItem"
        Me.lblScanItem.Size = New System.Drawing.Size(128, 34)
        Me.lblScanItem.Text = "Please scan  or enter item manually ->"
        '
        'btnEnterItem
        '
        Me.btnEnterItem.Location = New System.Drawing.Point(138, 129)
        Me.btnEnterItem.Name = "btnEnterItem"
        Me.btnEnterItem.Size = New System.Drawing.Size(97, 30)
        Me.btnEnterItem.TabIndex = 77
        Me.btnEnterItem.Text = "Enter Item"
        '
        'btnInputWorkOrderNo
        '
        Me.btnInputWorkOrderNo.Location = New System.Drawing.Point(217, 87)
        Me.btnInputWorkOrderNo.Name = "btnInputWorkOrderNo"
        Me.btnInputWorkOrderNo.Size = New System.Drawing.Size(18, 20)
        Me.btnInputWorkOrderNo.TabIndex = 92
        Me.btnInputWorkOrderNo.Text = "i"
        '
        'txtWorkOrderNo
        '
        Me.txtWorkOrderNo.Location = New System.Drawing.Point(102, 86)
        Me.txtWorkOrderNo.Name = "txtWorkOrderNo"
        Me.txtWorkOrderNo.Size = New System.Drawing.Size(109, 21)
        Me.txtWorkOrderNo.TabIndex = 100
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(6, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 20)
        Me.Label1.Text = "Work Order #:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(5, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.Text = "Account Name:"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.Add(Me.menuEdit)
        Me.ContextMenu1.MenuItems.Add(Me.menuDelete)
        '
        'menuEdit
        '
        Me.menuEdit.Text = "Edit"
        '
        'menuDelete
        '
        Me.menuDelete.Text = "Delete"
        '
        'tmrLongPress
        '
        Me.tmrLongPress.Interval = 500
        '
        'cboAccountName
        '
        Me.cboAccountName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAccountName.Location = New System.Drawing.Point(5, 58)
        Me.cboAccountName.Name = "cboAccountName"
        Me.cboAccountName.Size = New System.Drawing.Size(206, 22)
        Me.cboAccountName.TabIndex = 110
        '
        'btnInputAccount
        '
        Me.btnInputAccount.Location = New System.Drawing.Point(218, 60)
        Me.btnInputAccount.Name = "btnInputAccount"
        Me.btnInputAccount.Size = New System.Drawing.Size(18, 20)
        Me.btnInputAccount.TabIndex = 92
        Me.btnInputAccount.Text = "i"
        '
        'frmQuote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.Controls.Add(Me.cboAccountName)
        Me.Controls.Add(Me.txtWorkOrderNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnInputAccount)
        Me.Controls.Add(Me.btnInputWorkOrderNo)
        Me.Controls.Add(Me.lblScanItem)
        Me.Controls.Add(Me.btnEnterItem)
        Me.Controls.Add(Me.lblTotalRecord)
        Me.Controls.Add(Me.btnExpand)
        Me.Controls.Add(Me.gridView)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblTitle)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmQuote"
        Me.Text = "Quote For Contoso Holdings"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents gridView As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblTotalRecord As System.Windows.Forms.Label
    Friend WithEvents btnExpand As System.Windows.Forms.Button
    Friend WithEvents lblScanItem As System.Windows.Forms.Label
    Friend WithEvents btnEnterItem As System.Windows.Forms.Button
    Friend WithEvents btnInputWorkOrderNo As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtWorkOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents colRecID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colQuoteRecID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colItemCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colQty As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents menuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents menuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents tmrLongPress As System.Windows.Forms.Timer
    Friend WithEvents cboAccountName As System.Windows.Forms.ComboBox
    Friend WithEvents btnInputAccount As System.Windows.Forms.Button

End Class
