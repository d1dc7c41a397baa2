<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuoteRivet2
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
        Me.colServiceCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colItemCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colDesc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colQty = New System.Windows.Forms.DataGridTextBoxColumn
        Me.lblTotalRecord = New System.Windows.Forms.Label
        Me.btnExpand = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnStartAddingItem = New System.Windows.Forms.Button
        Me.txtServiceCode = New System.Windows.Forms.TextBox
        Me.lblScanItem = New System.Windows.Forms.Label
        Me.btnEnterItem = New System.Windows.Forms.Button
        Me.btnInputServiceCode = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.txtAssetCode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtWorkOrderNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.menuEdit = New System.Windows.Forms.MenuItem
        Me.menuDelete = New System.Windows.Forms.MenuItem
        Me.tmrLongPress = New System.Windows.Forms.Timer
        Me.btnInputAssetCode = New System.Windows.Forms.Button
        Me.colAssetNo = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblInvoiceTotal = New System.Windows.Forms.Label
        Me.colAmount = New System.Windows.Forms.DataGridTextBoxColumn
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTitle.Location = New System.Drawing.Point(3, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(189, 20)
        Me.lblTitle.Text = ">>Quote For Redgum Contracting"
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
        Me.gridView.Location = New System.Drawing.Point(4, 247)
        Me.gridView.Name = "gridView"
        Me.gridView.PreferredRowHeight = 60
        Me.gridView.RowHeadersVisible = False
        Me.gridView.Size = New System.Drawing.Size(234, 114)
        Me.gridView.TabIndex = 54
        Me.gridView.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colRecID)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colQuoteRecID)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colAssetNo)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colServiceCode)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colItemCode)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colDesc)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colQty)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.colAmount)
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
        'colServiceCode
        '
        Me.colServiceCode.Format = ""
        Me.colServiceCode.FormatInfo = Nothing
        Me.colServiceCode.HeaderText = "Service Code"
        Me.colServiceCode.MappingName = "ServiceCode"
        Me.colServiceCode.Width = 85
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
        Me.lblTotalRecord.Location = New System.Drawing.Point(180, 225)
        Me.lblTotalRecord.Name = "lblTotalRecord"
        Me.lblTotalRecord.Size = New System.Drawing.Size(31, 17)
        Me.lblTotalRecord.Text = "0"
        '
        'btnExpand
        '
        Me.btnExpand.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.btnExpand.Location = New System.Drawing.Point(220, 221)
        Me.btnExpand.Name = "btnExpand"
        Me.btnExpand.Size = New System.Drawing.Size(17, 20)
        Me.btnExpand.TabIndex = 71
        Me.btnExpand.Text = "^"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(4, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 20)
        Me.Label4.Text = "Service Code:"
        '
        'btnStartAddingItem
        '
        Me.btnStartAddingItem.Location = New System.Drawing.Point(101, 142)
        Me.btnStartAddingItem.Name = "btnStartAddingItem"
        Me.btnStartAddingItem.Size = New System.Drawing.Size(134, 30)
        Me.btnStartAddingItem.TabIndex = 77
        Me.btnStartAddingItem.Text = "Start Adding Items"
        Me.btnStartAddingItem.Visible = False
        '
        'txtServiceCode
        '
        Me.txtServiceCode.Location = New System.Drawing.Point(101, 115)
        Me.txtServiceCode.Name = "txtServiceCode"
        Me.txtServiceCode.Size = New System.Drawing.Size(110, 21)
        Me.txtServiceCode.TabIndex = 76
        '
        'lblScanItem
        '
        Me.lblScanItem.ForeColor = System.Drawing.Color.Red
        Me.lblScanItem.Location = New System.Drawing.Point(4, 178)
        Me.lblScanItem.Name = "lblScanItem"
        Me.lblScanItem.Size = New System.Drawing.Size(128, 34)
        Me.lblScanItem.Text = "Please scan  or enter Asset Code"
        '
        'btnEnterItem
        '
        Me.btnEnterItem.Location = New System.Drawing.Point(138, 178)
        Me.btnEnterItem.Name = "btnEnterItem"
        Me.btnEnterItem.Size = New System.Drawing.Size(97, 30)
        Me.btnEnterItem.TabIndex = 77
        Me.btnEnterItem.Text = "Enter Item"
        Me.btnEnterItem.Visible = False
        '
        'btnInputServiceCode
        '
        Me.btnInputServiceCode.Location = New System.Drawing.Point(217, 116)
        Me.btnInputServiceCode.Name = "btnInputServiceCode"
        Me.btnInputServiceCode.Size = New System.Drawing.Size(18, 20)
        Me.btnInputServiceCode.TabIndex = 92
        Me.btnInputServiceCode.Text = "i"
        '
        'txtLocation
        '
        Me.txtLocation.Enabled = False
        Me.txtLocation.Location = New System.Drawing.Point(101, 35)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(134, 21)
        Me.txtLocation.TabIndex = 102
        '
        'txtAssetCode
        '
        Me.txtAssetCode.Location = New System.Drawing.Point(101, 89)
        Me.txtAssetCode.Name = "txtAssetCode"
        Me.txtAssetCode.Size = New System.Drawing.Size(110, 21)
        Me.txtAssetCode.TabIndex = 101
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(5, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 20)
        Me.Label2.Text = "Asset Code:"
        '
        'txtWorkOrderNo
        '
        Me.txtWorkOrderNo.Enabled = False
        Me.txtWorkOrderNo.Location = New System.Drawing.Point(101, 62)
        Me.txtWorkOrderNo.Name = "txtWorkOrderNo"
        Me.txtWorkOrderNo.ReadOnly = True
        Me.txtWorkOrderNo.Size = New System.Drawing.Size(134, 21)
        Me.txtWorkOrderNo.TabIndex = 100
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(5, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 20)
        Me.Label1.Text = "Work Order #:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(5, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 20)
        Me.Label3.Text = "Location:"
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
        'btnInputAssetCode
        '
        Me.btnInputAssetCode.Location = New System.Drawing.Point(217, 90)
        Me.btnInputAssetCode.Name = "btnInputAssetCode"
        Me.btnInputAssetCode.Size = New System.Drawing.Size(18, 20)
        Me.btnInputAssetCode.TabIndex = 92
        Me.btnInputAssetCode.Text = "i"
        '
        'colAssetNo
        '
        Me.colAssetNo.Format = ""
        Me.colAssetNo.FormatInfo = Nothing
        Me.colAssetNo.HeaderText = "Asset No"
        Me.colAssetNo.MappingName = "AssetNo"
        Me.colAssetNo.NullText = """"""
        Me.colAssetNo.Width = 85
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(5, 225)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 20)
        Me.Label5.Text = "Total:"
        '
        'lblInvoiceTotal
        '
        Me.lblInvoiceTotal.ForeColor = System.Drawing.Color.Red
        Me.lblInvoiceTotal.Location = New System.Drawing.Point(48, 225)
        Me.lblInvoiceTotal.Name = "lblInvoiceTotal"
        Me.lblInvoiceTotal.Size = New System.Drawing.Size(126, 20)
        Me.lblInvoiceTotal.Text = "$0"
        '
        'colAmount
        '
        Me.colAmount.Format = ""
        Me.colAmount.FormatInfo = Nothing
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.MappingName = "Amount"
        Me.colAmount.NullText = "0"
        '
        'frmQuoteRivet2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.Controls.Add(Me.lblInvoiceTotal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.txtAssetCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtWorkOrderNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnInputAssetCode)
        Me.Controls.Add(Me.btnInputServiceCode)
        Me.Controls.Add(Me.lblScanItem)
        Me.Controls.Add(Me.btnEnterItem)
        Me.Controls.Add(Me.btnStartAddingItem)
        Me.Controls.Add(Me.txtServiceCode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblTotalRecord)
        Me.Controls.Add(Me.btnExpand)
        Me.Controls.Add(Me.gridView)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblTitle)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmQuoteRivet2"
        Me.Text = "Quote For Redgum Contracting"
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
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnStartAddingItem As System.Windows.Forms.Button
    Friend WithEvents txtServiceCode As System.Windows.Forms.TextBox
    Friend WithEvents lblScanItem As System.Windows.Forms.Label
    Friend WithEvents btnEnterItem As System.Windows.Forms.Button
    Friend WithEvents btnInputServiceCode As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtAssetCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtWorkOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents colRecID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colQuoteRecID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colServiceCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colItemCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colQty As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents menuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents menuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents tmrLongPress As System.Windows.Forms.Timer
    Friend WithEvents btnInputAssetCode As System.Windows.Forms.Button
    Friend WithEvents colAssetNo As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceTotal As System.Windows.Forms.Label
    Friend WithEvents colAmount As System.Windows.Forms.DataGridTextBoxColumn
End Class
