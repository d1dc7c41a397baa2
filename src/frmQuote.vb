''' <summary>
''' Builds a sales quote on a handheld form: the user picks an account, optionally sets a work
''' order, then scans or enters items that are listed in a grid. Each item, scanned or typed, goes
''' through ProcessBarcode, which creates the quote row on first use and opens frmQuoteAddQty, then
''' reloads the grid from the database. The barcode handler is attached on Activated and removed on
''' Deactivate and Closing, so reads reach only the active form. A one-second press on a grid row
''' opens a menu to edit or delete that line. Done writes the quote and its lines to two CSV files,
''' or deletes a quote that has no lines.
''' </summary>
Public Class frmQuote


#Region "Deligate Function"
    ''' <summary>
    ''' Matches ProcessBarcode's signature so a scanned string can be passed through BeginInvoke.
    ''' </summary>
    Private Delegate Sub ProcessBarcodeDelegate(ByVal strBarcode As String)
#End Region
#Region "Constant and Variables"
    ''' <summary>
    ''' Guid.Empty means no quote row exists yet; ProcessBarcode creates it, and Done uses it to
    ''' choose between export and delete.
    ''' </summary>
    Private m_guidQuoteRecID As Guid = Guid.Empty
    Private m_intSaleManID As Integer = 0
    ''' <summary>
    ''' Last work order written to the database, compared with the text box on each item so that
    ''' only a change triggers an update.
    ''' </summary>
    Private m_strWorkOrderNo As String = ""
    Private m_strAssetNo As String = ""
    Private m_strServiceCode As String = ""
    Private m_blnExpanded As Boolean = False
    ''' <summary>
    ''' Starts empty so the grid and count can bind before any quote exists; replaced by the
    ''' database table after each item.
    ''' </summary>
    Private m_dtQuoteDetail As New DataTable("tbQuoteDetails")
    ''' <summary>
    ''' Milliseconds the grid has been held down, summed by tmrLongPress_Tick; reaching 1000 opens
    ''' the menu.
    ''' </summary>
    Private m_intLongPress As Integer = 0
    ''' <summary>
    ''' Grid row under the last press, or -1 when the press missed every row; the Edit and Delete
    ''' menu items act on this row.
    ''' </summary>
    Private m_intCurrRowIndex As Integer = -1
    Private m_ptCurrMouseLocation As Point
    Private WithEvents m_tmrStartUp As System.Windows.Forms.Timer
#Region "Intermec Scanner Variables"
    Private WithEvents m_intermecScanner As Intermec.DataCollection.BarcodeReader
#End Region
#End Region
#Region "Intermec Scanner Functions"
    ''' <summary>
    ''' Only stores the shared reader; no reads are handled until EnableScanner adds the handler.
    ''' </summary>
    Private Sub Scanner_Ini()
        m_intermecScanner = g_ScannerIntermec
    End Sub
    ''' <summary>
    ''' BeginInvoke queues ProcessBarcode to run on the form's thread after this handler returns, so
    ''' the dialog it opens is not shown from inside the read event.
    ''' </summary>
    Private Sub IntermecScanner_BarcodeRead(ByVal sender As System.Object, ByVal bre As Intermec.DataCollection.BarcodeReadEventArgs)
        Dim strBarcode As String = ""

        Try
            strBarcode = bre.strDataBuffer
            Me.BeginInvoke(New ProcessBarcodeDelegate(AddressOf ProcessBarcode), New Object() {strBarcode})

        Catch ex As Exception
            MsgBox("ScannerRead() : " + ex.ToString())

        End Try
    End Sub
    ''' <summary>
    ''' Only the "Intermec" device value gets a handler; any other value leaves scanning off.
    ''' </summary>
    Private Sub EnableScanner()
        Select Case g_strDevice
            Case "Intermec"
                AddHandler m_intermecScanner.BarcodeRead, AddressOf IntermecScanner_BarcodeRead
            Case Else
        End Select
    End Sub
    Private Sub DisableScanner()
        Select Case g_strDevice
            Case "Intermec"
                RemoveHandler m_intermecScanner.BarcodeRead, AddressOf IntermecScanner_BarcodeRead
            Case Else
        End Select
    End Sub
#End Region
#Region "Functions"
    Private Sub ProcessBarcode(ByVal strBarcode As String)
        ' The quote row is created on the first item, entered or scanned, taking the account and
        ' work order at that moment; it needs an account. Later account changes are not written
        ' back, but work order changes are (below).
        If m_guidQuoteRecID = Guid.Empty Then
            ' Index 0 is the "Select..." row added by LoadAccountName, so <= 0 rejects both that
            ' row and no selection (-1).
            If cboAccountName.SelectedIndex <= 0 Then
                MessageBox.Show("Please select Account Name.", "Warning")
                Exit Sub
            End If
            m_strWorkOrderNo = txtWorkOrderNo.Text.Trim
            m_guidQuoteRecID = clsDBQuotes.InsertQuote(g_intBranchID, CInt(cboAccountName.SelectedValue), g_strDefaultLocation, g_intSalesmanID, m_strWorkOrderNo, "", Date.UtcNow, False, False)
        End If
        ' Runs for every item; on the first item it matches the value just stored. Example: the
        ' quote is created with "WO1", the user changes the box to "WO2", and the next item writes
        ' "WO2".
        If m_strWorkOrderNo <> txtWorkOrderNo.Text.Trim Then
            m_strWorkOrderNo = txtWorkOrderNo.Text.Trim
            clsDBQuotes.UpdateQuoteWorkOrder(m_guidQuoteRecID, m_strWorkOrderNo)
        End If
        ' On OK, the dialog's QuoteRecID replaces the stored one and the grid is reloaded; on
        ' cancel, nothing here changes.
        Using frm As New frmQuoteAddQty(m_guidQuoteRecID, strBarcode)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                m_guidQuoteRecID = frm.QuoteRecID
                LoadQuoteDetails()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' With no quote yet, the current table is rebound as is, so the count shows its rows (0 at
    ''' start).
    ''' </summary>
    Private Sub LoadQuoteDetails()
        If m_guidQuoteRecID <> Guid.Empty Then
            m_dtQuoteDetail = clsDBQuoteDetails.GetQuoteRecords(m_guidQuoteRecID)
        End If
        gridView.DataSource = m_dtQuoteDetail
        lblTotalRecord.Text = m_dtQuoteDetail.Rows.Count.ToString
    End Sub
    Private Sub LoadAccountName()
        ' The placeholder fills the first two columns by position with ID -1, while the binding
        ' below refers to the columns by the names ID and Description.
        Dim dt As DataTable = clsDBAccounts.GetAllAccount()
        '-- Add Select.... record
        Dim dtr As DataRow = dt.NewRow
        dtr(0) = -1
        dtr(1) = "Select..."
        dt.Rows.InsertAt(dtr, 0)
        cboAccountName.DataSource = dt
        cboAccountName.DisplayMember = "Description"
        cboAccountName.ValueMember = "ID"
    End Sub
    ''' <summary>
    ''' The quote header is read again from the database rather than from the form; the file is
    ''' named by the quote GUID, and an empty CSV string writes nothing.
    ''' </summary>
    Private Sub ExportQuote()
        Dim dt As DataTable = clsDBQuotes.GetQuoteRecord(m_guidQuoteRecID)

        Dim strContent As String = clsMethods.ExportDataTableToCSV(dt)

        If strContent.Trim.Length > 0 Then
            '-- File name
            Dim strCSVFile As String = IO.Path.Combine(g_strExportQuoteDir, m_guidQuoteRecID.ToString & ".csv")
            clsMethods.CreateCSVFile(strContent, strCSVFile, False)
        End If
    End Sub
    Private Sub ExportQuoteDetails()
        ' Uses the in-memory table, so lines removed by menuDelete are left out; the file has the
        ' same GUID name as the header file but sits in a separate directory.
        Dim strContent As String = clsMethods.ExportDataTableToCSV(m_dtQuoteDetail)
        If strContent.Trim.Length > 0 Then
            '-- File name 
            Dim strCSVFile As String = IO.Path.Combine(g_strExportQuoteDetailsDir, m_guidQuoteRecID.ToString & ".csv")
            clsMethods.CreateCSVFile(strContent, strCSVFile, False)
        End If

    End Sub
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Private Sub frmQuote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            '-- Disable the input panel
            InputPanel1.Enabled = False

            Scanner_Ini()


            ' Account loading waits for this 100 ms timer, so it runs after Load has returned.
            m_tmrStartUp = New Windows.Forms.Timer
            m_tmrStartUp.Interval = 100
            m_tmrStartUp.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub frmQuote_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        DisableScanner()
    End Sub
    Private Sub frmQuote_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        EnableScanner()
    End Sub
    Private Sub frmQuote_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        DisableScanner()
    End Sub
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnEnterItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnterItem.Click

        '-- Process default: empty barcode
        ProcessBarcode("")
    End Sub
    Private Sub btnInputWorkOrderNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputWorkOrderNo.Click
        With txtWorkOrderNo
            Using frm As New frmInputValue("Please enter Service Code:", .Text)
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Only the text box changes here; ProcessBarcode saves the new work order with
                    ' the next item.
                    .Text = CStr(frm.InputValue)
                End If
            End Using
        End With
    End Sub
    Private Sub btnInputAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputAccount.Click
        Using frm As New frmAccounts
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                '-- Load new account that user added 
                cboAccountName.SelectedValue = CInt(frm.AccountID)
            End If
        End Using
    End Sub
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        If MessageBox.Show("Are you sure?", "Exit!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            ' Three outcomes: a quote with lines is exported, a quote without lines is deleted,
            ' and with no quote the form just closes.
            If m_guidQuoteRecID <> Guid.Empty And m_dtQuoteDetail.Rows.Count > 0 Then
                Try
                    ExportQuote()
                    ExportQuoteDetails()
                Catch ex As Exception
                    ' The quote stays open, so Done can be pressed again once the files can be written.
                    MessageBox.Show(ex.Message, "Error")
                    Exit Sub
                End Try
            ElseIf m_guidQuoteRecID <> Guid.Empty Then
                clsDBQuotes.DeleteQuote(m_guidQuoteRecID)
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub
    Private Sub m_tmrStartUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrStartUp.Tick
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Disabled first so the account list loads once, even if loading fails.
            m_tmrStartUp.Enabled = False

            LoadAccountName()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub
    Private Sub btnExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpand.Click
        ' Expanding moves the button, label and grid up by 424 and grows the grid by the same
        ' amount, so its bottom edge stays put. Example: a grid at Y=500 with height 200 becomes
        ' Y=76 with height 624, and the bottom stays at 700. Collapsing reverses this.
        Const intAmount As Integer = 424
        If m_blnExpanded Then
            btnExpand.Location = New Point(btnExpand.Location.X, btnExpand.Location.Y + intAmount)
            btnExpand.Text = "^"
            lblTotalRecord.Location = New Point(lblTotalRecord.Location.X, lblTotalRecord.Location.Y + intAmount)
            gridView.Location = New Point(gridView.Location.X, gridView.Location.Y + intAmount)

            gridView.Size = New Size(gridView.Size.Width, gridView.Size.Height - intAmount)
            m_blnExpanded = False
        Else
            btnExpand.Location = New Point(btnExpand.Location.X, btnExpand.Location.Y - intAmount)
            btnExpand.Text = "v"

            lblTotalRecord.Location = New Point(lblTotalRecord.Location.X, lblTotalRecord.Location.Y - intAmount)
            gridView.Location = New Point(gridView.Location.X, gridView.Location.Y - intAmount)

            gridView.Size = New Size(gridView.Size.Width, gridView.Size.Height + intAmount)
            m_blnExpanded = True
        End If

        ' Keeps the enlarged grid above any controls it now overlaps.
        gridView.BringToFront()
    End Sub
    Private Sub gridView_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridView.MouseDown
        ' A press on a line starts the long-press count; tmrLongPress_Tick opens the menu there.
        m_intCurrRowIndex = gridView.HitTest(e.X, e.Y).Row
        m_ptCurrMouseLocation = New Point(e.X, e.Y)
        m_intLongPress = 0
        ' A press outside any row leaves the timer off, so no menu appears.
        tmrLongPress.Enabled = m_intCurrRowIndex >= 0
    End Sub
    Private Sub gridView_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridView.MouseUp
        m_intLongPress = 0
        tmrLongPress.Enabled = False
    End Sub
    Private Sub tmrLongPress_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLongPress.Tick
        Try
            ' Each tick adds the timer's interval; for example, with 250 ms the fourth tick
            ' reaches 1000. Errors in this handler are discarded.
            m_intLongPress += tmrLongPress.Interval
            If m_intLongPress >= 1000 Then
                m_intLongPress = 0
                tmrLongPress.Enabled = False
                '-- Show Popup menu
                ContextMenu1.Show(gridView, m_ptCurrMouseLocation)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub menuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuEdit.Click
        '-- Get barcode at the current row
        Dim strBarcode As String = gridView(m_intCurrRowIndex, 2).ToString
        '-- Process the current barcode
        ProcessBarcode(strBarcode)
    End Sub
    Private Sub menuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuDelete.Click
        '-- Delete quote detail
        Dim guidRecID As New Guid(gridView(m_intCurrRowIndex, 0).ToString)
        Dim strItem As String = gridView(m_intCurrRowIndex, 3).ToString
        If MessageBox.Show("Item: " + strItem + vbCrLf + vbCrLf + "Are you sure you want to delete it?", "Deleting...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            clsDBQuoteDetails.DeleteQuoteDetail(guidRecID)
            '-- Remove the current row out of Datatable
            m_dtQuoteDetail.Rows.RemoveAt(m_intCurrRowIndex)
            gridView.Refresh()
            '-- Update total records
            lblTotalRecord.Text = m_dtQuoteDetail.Rows.Count.ToString
        End If
    End Sub

End Class
