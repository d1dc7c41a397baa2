<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccounts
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
        Dim DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccounts))
        Me.colID = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colCode = New System.Windows.Forms.DataGridTextBoxColumn
        Me.colDesc = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDesc = New System.Windows.Forms.TextBox
        Me.dgAccount = New System.Windows.Forms.DataGrid
        Me.btnSelect = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblTotalRecord = New System.Windows.Forms.Label
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnInputItemID = New System.Windows.Forms.Button
        Me.btnInputDesc = New System.Windows.Forms.Button
        DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.SuspendLayout()
        '
        'DataGridTableStyle1
        '
        DataGridTableStyle1.GridColumnStyles.Add(Me.colID)
        DataGridTableStyle1.GridColumnStyles.Add(Me.colCode)
        DataGridTableStyle1.GridColumnStyles.Add(Me.colDesc)
        DataGridTableStyle1.MappingName = "tbAccounts"
        '
        'colID
        '
        Me.colID.Format = ""
        Me.colID.FormatInfo = Nothing
        Me.colID.MappingName = "ID"
        Me.colID.Width = 0
        '
        'colCode
        '
        Me.colCode.Format = ""
        Me.colCode.FormatInfo = Nothing
        Me.colCode.HeaderText = "Code"
        Me.colCode.MappingName = "Code"
        Me.colCode.Width = 80
        '
        'colDesc
        '
        Me.colDesc.Format = ""
        Me.colDesc.FormatInfo = Nothing
        Me.colDesc.HeaderText = "Desc"
        Me.colDesc.MappingName = "Description"
        Me.colDesc.Width = 180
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
        'btnSearch
        '
        Me.btnSearch.Image = CType(resources.GetObject("btnSearch.Image"), System.Drawing.Image)
        Me.btnSearch.Location = New System.Drawing.Point(67, 61)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(26, 24)
        Me.btnSearch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(4, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 20)
        Me.Label2.Text = "Desc:"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(67, 38)
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(145, 21)
        Me.txtDesc.TabIndex = 2
        '
        'dgAccount
        '
        Me.dgAccount.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgAccount.Location = New System.Drawing.Point(4, 88)
        Me.dgAccount.Name = "dgAccount"
        Me.dgAccount.Size = New System.Drawing.Size(232, 273)
        Me.dgAccount.TabIndex = 5
        Me.dgAccount.TableStyles.Add(DataGridTableStyle1)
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
        'frmAccounts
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
        Me.Controls.Add(Me.dgAccount)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label1)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "frmAccounts"
        Me.Text = "Item List"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents dgAccount As System.Windows.Forms.DataGrid
    Friend WithEvents colID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents colCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTotalRecord As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnInputItemID As System.Windows.Forms.Button
    Friend WithEvents btnInputDesc As System.Windows.Forms.Button
End Class
