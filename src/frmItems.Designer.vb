<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmItems))
        Dim DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle = New System.Windows.Forms.DataGridTableStyle
        Me.colItemID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colItemDesc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colItemCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.btnSearchItemCode = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtItemDesc = New System.Windows.Forms.TextBox
        Me.dgItem = New System.Windows.Forms.DataGrid
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblTotalRecord = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnInputItemID = New System.Windows.Forms.Button
        Me.btnInputDesc = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DataGridTableStyle1
        '
        DataGridTableStyle1.GridColumnStyles.Add(Me.colItemID)
        DataGridTableStyle1.GridColumnStyles.Add(Me.colItemCode)
        DataGridTableStyle1.GridColumnStyles.Add(Me.colItemDesc)
        DataGridTableStyle1.MappingName = "tbProducts"
        '
        'colItemID
        '
        Me.colItemID.Format = ""
        Me.colItemID.FormatInfo = Nothing
        Me.colItemID.MappingName = "ID"
        Me.colItemID.Width = 0
        '
        'colItemDesc
        '
        Me.colItemDesc.Format = ""
        Me.colItemDesc.FormatInfo = Nothing
        Me.colItemDesc.HeaderText = "Desc"
        Me.colItemDesc.MappingName = "Description"
        Me.colItemDesc.Width = 180
        '
        'colItemCode
        '
        Me.colItemCode.Format = ""
        Me.colItemCode.FormatInfo = Nothing
        Me.colItemCode.HeaderText = "Item Code"
        Me.colItemCode.MappingName = "ItemCode"
        Me.colItemCode.Width = 80
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(4, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 20)
        Me.Label1.Text = "Code:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(67, 11)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(145, 21)
        Me.txtCode.TabIndex = 1
        '
        'btnSearchItemCode
        '
        Me.btnSearchItemCode.Image = CType(resources.GetObject("btnSearchItemCode.Image"), System.Drawing.Image)
        Me.btnSearchItemCode.Location = New System.Drawing.Point(67, 61)
        Me.btnSearchItemCode.Name = "btnSearchItemCode"
        Me.btnSearchItemCode.Size = New System.Drawing.Size(26, 24)
        Me.btnSearchItemCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(4, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 20)
        Me.Label2.Text = "Desc:"
        '
        'txtItemDesc
        '
        Me.txtItemDesc.Location = New System.Drawing.Point(67, 38)
        Me.txtItemDesc.Name = "txtItemDesc"
        Me.txtItemDesc.Size = New System.Drawing.Size(145, 21)
        Me.txtItemDesc.TabIndex = 2
        '
        'dgItem
        '
        Me.dgItem.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgItem.Location = New System.Drawing.Point(4, 88)
        Me.dgItem.Name = "dgItem"
        Me.dgItem.Size = New System.Drawing.Size(232, 273)
        Me.dgItem.TabIndex = 5
        Me.dgItem.TableStyles.Add(DataGridTableStyle1)
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(123, 367)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(113, 30)
        Me.btnSelect.TabIndex = 6
        Me.btnSelect.Text = "Select"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(4, 367)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(113, 30)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'lblTotalRecord
        '
        Me.lblTotalRecord.ForeColor = System.Drawing.Color.Red
        Me.lblTotalRecord.Location = New System.Drawing.Point(3, 68)
        Me.lblTotalRecord.Name = "lblTotalRecord"
        Me.lblTotalRecord.Size = New System.Drawing.Size(58, 17)
        Me.lblTotalRecord.Text = "0"
        '
        'lblStatus
        '
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(136, 67)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(100, 18)
        Me.lblStatus.Text = "Please wait..."
        Me.lblStatus.Visible = False
        '
        'btnInputItemID
        '
        Me.btnInputItemID.Location = New System.Drawing.Point(218, 12)
        Me.btnInputItemID.Name = "btnInputItemID"
        Me.btnInputItemID.Size = New System.Drawing.Size(18, 20)
        Me.btnInputItemID.TabIndex = 22
        Me.btnInputItemID.Text = "i"
        '
        'btnInputDesc
        '
        Me.btnInputDesc.Location = New System.Drawing.Point(218, 38)
        Me.btnInputDesc.Name = "btnInputDesc"
        Me.btnInputDesc.Size = New System.Drawing.Size(18, 20)
        Me.btnInputDesc.TabIndex = 22
        Me.btnInputDesc.Text = "i"
        '
        'frmItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 400)
        Me.Controls.Add(Me.btnInputDesc)
        Me.Controls.Add(Me.btnInputItemID)
        Me.Controls.Add(Me.lblTotalRecord)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.dgItem)
        Me.Controls.Add(Me.btnSearchItemCode)
        Me.Controls.Add(Me.txtItemDesc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label1)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmItems"
        Me.Text = "Item List"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchItemCode As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtItemDesc As System.Windows.Forms.TextBox
    Friend WithEvents dgItem As System.Windows.Forms.DataGrid
    Friend WithEvents colItemID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colItemDesc As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colItemCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTotalRecord As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnInputItemID As System.Windows.Forms.Button
    Friend WithEvents btnInputDesc As System.Windows.Forms.Button
End Class
