' The form builds a quote for one asset and service code and fills it with items. The user enters
' or scans both codes, then presses Start Adding Items, which locks the codes and, on first use,
' inserts the quote record. After that, each scanned or manually entered item opens
' frmQuoteAddQty, and an OK reloads the detail grid. Scans are posted through BeginInvoke into
' ProcessBarcode, which routes them by m_blnStartAddingItem and by focus. Holding a grid row for
' 1000 ms opens an edit/delete menu for that row, and Done writes the header and the lines to CSV
' files named by the quote's Guid.
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsCE.Forms
Imports Intermec.DataCollection

Public Class frmQuoteRivet2

    ''' <summary>
    ''' Empty until the first valid Start Adding Items press inserts a quote, so it marks whether a
    ''' quote exists for LoadQuoteDetails, the exports and Done.
    ''' </summary>
    Private m_guidQuoteRecID As Guid = Guid.Empty
    Private m_intSaleManID As Integer = 0
    Private m_strWorkOrderNo As String = ""
    Private m_strAssetNo As String = ""
    Private m_strServiceCode As String = ""
    ''' <summary>
    ''' True while adding items; ProcessBarcode reads it to treat a scan as an item rather than as a
    ''' code for a text box.
    ''' </summary>
    Private m_blnStartAddingItem As Boolean = False
    ''' <summary>
    ''' Tells btnExpand_Click which way the last 424-pixel shift went, so each press undoes the
    ''' previous one.
    ''' </summary>
    Private m_blnExpanded As Boolean = False

    ''' <summary>
    ''' Starts empty so the grid can bind before a quote exists; LoadQuoteDetails replaces the
    ''' object and menuDelete removes rows from it directly.
    ''' </summary>
    Private m_dtQuoteDetail As New DataTable("tbQuoteDetails")
    ''' <summary>
    ''' Milliseconds the current press has lasted, summed by tmrLongPress_Tick and reset on each
    ''' press and release.
    ''' </summary>
    Private m_intLongPress As Integer = 0
    ''' <summary>
    ''' Grid row under the last press, or -1 when the press missed a row; both menu handlers index
    ''' the grid with it.
    ''' </summary>
    Private m_intCurrRowIndex As Integer = -1
    ''' <summary>
    ''' Where the press landed, in grid coordinates; the context menu opens at this point.
    ''' </summary>
    Private m_ptCurrMouseLocation As System.Drawing.Point

    ' Intermec
    Private WithEvents m_tmrStartUp As Timer
    Private WithEvents m_intermecScanner As Intermec.DataCollection.BarcodeReader

    'Delegates
    Private Delegate Sub ProcessBarcodeDelegate(ByVal strBarcode As String)

#Region "Scanner"

    ''' <summary>
    ''' EnableScanner and DisableScanner attach to this reader, so they depend on this assignment
    ''' having run.
    ''' </summary>
    Private Sub Scanner_Ini()

        m_intermecScanner = g_ScannerIntermec

    End Sub

    ''' <summary>
    ''' Posts the decoded text instead of handling it here, so the text boxes and the modal dialog
    ''' are touched from the form's message loop and this handler returns without waiting for the
    ''' dialog.
    ''' </summary>
    Private Sub IntermecScanner_BarcodeRead(ByVal sender As Object, ByVal bre As Intermec.DataCollection.BarcodeReadEventArgs)
        Dim strBarcode As String = ""

        Try
            strBarcode = bre.strDataBuffer

            Me.BeginInvoke(New ProcessBarcodeDelegate(AddressOf Me.ProcessBarcode), strBarcode)
        Catch ex As Exception
            MsgBox("ScannerRead() : " & ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Runs on each Activated and is undone on Deactivate and Closing, so the handler is attached
    ''' only while this form is active, and only when g_strDevice is Intermec.
    ''' </summary>
    Private Sub EnableScanner()

        ' EnableScanner() should only be done after you have a form loaded
        If g_strDevice = "Intermec" Then
            AddHandler m_intermecScanner.BarcodeRead, New Intermec.DataCollection.BarcodeReadEventHandler(AddressOf IntermecScanner_BarcodeRead)
        End If

    End Sub

    Private Sub DisableScanner()

        If g_strDevice = "Intermec" Then
            ' A new delegate for the same method on the same form compares equal to the one added,
            ' so this detaches it.
            RemoveHandler m_intermecScanner.BarcodeRead, New Intermec.DataCollection.BarcodeReadEventHandler(AddressOf IntermecScanner_BarcodeRead)
        End If

    End Sub

    ''' <summary>
    ''' An empty string, sent by btnEnterItem, opens the quantity dialog without an item code.
    ''' Outside adding mode, a scan fills the asset box only if that box has focus; otherwise it
    ''' goes to the service code box.
    ''' </summary>
    Private Sub ProcessBarcode(ByVal strBarcode As String)
        If m_blnStartAddingItem = True Then
            Using frmAddQty As New frmQuoteAddQty(m_guidQuoteRecID, m_strAssetNo, m_strServiceCode, strBarcode)
                If frmAddQty.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    LoadQuoteDetails()
                End If
            End Using
        Else
            If txtAssetCode.Focused Then
                txtAssetCode.Text = strBarcode
            Else
                txtServiceCode.Text = strBarcode
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the lines of the quote with their count and the sum of their Amount. Until a quote
    ''' exists, the empty table keeps the grid bound and the total at $0.
    ''' </summary>
    Private Sub LoadQuoteDetails()
        If m_guidQuoteRecID <> Guid.Empty Then
            ' A new table object comes back, so the next line rebinds the grid to it.
            m_dtQuoteDetail = clsDBQuoteDetails.GetQuoteRecords(m_guidQuoteRecID)
        End If
        gridView.DataSource = m_dtQuoteDetail
        lblTotalRecord.Text = m_dtQuoteDetail.Rows.Count.ToString
        ShowInvoiceTotal()
    End Sub

    ''' <summary>
    ''' Shows the sum of the Amount of the lines in the grid.
    ''' </summary>
    Private Sub ShowInvoiceTotal()
        Dim decTotal As Decimal = 0
        For Each drLine As DataRow In m_dtQuoteDetail.Rows
            ' Null amounts are skipped; lines of 12.5, DBNull and 7 give "$19.50".
            If Not IsDBNull(drLine("Amount")) Then decTotal += CDec(drLine("Amount"))
        Next
        lblInvoiceTotal.Text = "$" & decTotal.ToString("0.00")
    End Sub

#End Region

#Region "Export Data"

    ''' <summary>
    ''' Writes the header record of the current quote to &lt;guid&gt;.csv in g_strExportQuoteDir;
    ''' blank CSV text writes no file.
    ''' </summary>
    Private Sub ExportQuote()

        Dim dt As DataTable = clsDBQuotes.GetQuoteRecord(m_guidQuoteRecID)
        Dim strCSVData As String = clsMethods.ExportDataTableToCSV(dt)

        If strCSVData.Trim.Length > 0 Then
            Dim strExportFilePath As String = IO.Path.Combine(g_strExportQuoteDir, m_guidQuoteRecID.ToString() & ".csv")
            clsMethods.CreateCSVFile(strCSVData, strExportFilePath, False)
        End If

    End Sub

    ''' <summary>
    ''' Exports the in-memory table, not a fresh query, so lines removed by menuDelete are left out;
    ''' the shared Guid file name pairs this file with the header file.
    ''' </summary>
    Private Sub ExportQuoteDetails()

        Dim strCSVData As String = clsMethods.ExportDataTableToCSV(m_dtQuoteDetail)

        If strCSVData.Trim.Length > 0 Then
            Dim strExportFilePath As String = IO.Path.Combine(g_strExportQuoteDetailsDir, m_guidQuoteRecID.ToString() & ".csv")
            clsMethods.CreateCSVFile(strCSVData, strExportFilePath, False)
        End If


    End Sub

#End Region

#Region "Form Events"

    Public Sub New(ByVal intSaleManID As Integer, ByVal strWorkOrderNo As String, ByVal strAssetNo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_intSaleManID = intSaleManID
        m_strWorkOrderNo = strWorkOrderNo
        m_strAssetNo = strAssetNo
        ' MouseDown is wired here while MouseUp uses Handles; the long press needs both.
        AddHandler gridView.MouseDown, AddressOf gridView_MouseDown
    End Sub

    ''' <summary>
    ''' Load only fills the default texts and starts a 100 ms timer, so the detail query runs from
    ''' the message loop after Load has returned.
    ''' </summary>
    Private Sub frmQuoteRivet2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Close the Software Input Panel
            InputPanel1.Enabled = False

            ' The same global default location is passed to InsertQuote.
            txtLocation.Text = g_strDefaultLocation
            txtWorkOrderNo.Text = m_strWorkOrderNo
            txtAssetCode.Text = m_strAssetNo

            Scanner_Ini()

            ' Initialize and activate one-time timer that starts our processing
            m_tmrStartUp = New Timer
            m_tmrStartUp.Interval = 100
            m_tmrStartUp.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    Private Sub frmQuoteRivet2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyClass.Closing

        DisableScanner()

    End Sub

    Private Sub frmQuoteRivet2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Activated

        EnableScanner()

    End Sub

    Private Sub frmQuoteRivet2_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Deactivate

        DisableScanner()

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Both trimmed codes must be present, or the mode stays as it was. The button caption holds
    ''' the mode: entering locks both codes, disables their input buttons and shows Enter Item;
    ''' leaving clears the service code. The quote is inserted once, on the first valid press, and
    ''' reused after that.
    ''' </summary>
    Private Sub btnStartAddingItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartAddingItem.Click

        m_strServiceCode = txtServiceCode.Text.Trim()
        m_strAssetNo = txtAssetCode.Text.Trim

        If m_strAssetNo = "" Then
            MessageBox.Show("Please enter or scan Asset Code.", "Warning")
            Exit Sub
        End If

        If m_strServiceCode = "" Then
            MessageBox.Show("Please enter or scan Service Code.", "Warning")
            Exit Sub
        End If

        ' menuEdit sets the caption to Start before calling here, so that call always enters
        ' adding mode.
        If btnStartAddingItem.Text = "Start Adding Items" Then
            btnStartAddingItem.Text = "Stop Adding Items"
            lblScanItem.Text = "Please scan  or enter item manually ->"
            m_blnStartAddingItem = True
        Else
            btnStartAddingItem.Text = "Start Adding Items"
            lblScanItem.Text = "Please scan  or enter Service Code"
            ' Clearing fires txtServiceCode_TextChanged, which hides the start button until a new
            ' service code is given.
            txtServiceCode.Text = ""
            m_blnStartAddingItem = False
        End If
        txtAssetCode.ReadOnly = m_blnStartAddingItem
        txtServiceCode.ReadOnly = m_blnStartAddingItem
        btnInputAssetCode.Enabled = Not m_blnStartAddingItem
        btnInputServiceCode.Enabled = Not m_blnStartAddingItem
        btnEnterItem.Visible = m_blnStartAddingItem

        If m_guidQuoteRecID = Guid.Empty Then
            ' The returned id becomes the quote id, stamped with the current UTC time.
            m_guidQuoteRecID = clsDBQuotes.InsertQuote(g_intBranchID, g_intRivetMiningID, g_strDefaultLocation, m_intSaleManID, m_strWorkOrderNo, g_strSupplierCode, Date.UtcNow(), False, True)
        End If

    End Sub

    ''' <summary>
    ''' Sends an empty code so ProcessBarcode opens the quantity dialog for an item typed by hand.
    ''' </summary>
    Private Sub btnEnterItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnterItem.Click

        ProcessBarcode("")

    End Sub

    Private Sub btnInputAssetCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputAssetCode.Click

        With txtAssetCode
            ' The dialog starts with the current text; Cancel leaves the box unchanged.
            Using frmInput As New frmInputValue("Please enter Asset Code:", .Text)
                If frmInput.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    .Text = frmInput.InputValue
                End If
            End Using
        End With

    End Sub

    Private Sub btnInputServiceCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputServiceCode.Click

        With txtServiceCode
            Using frmInput As New frmInputValue("Please enter Service Code:", .Text)
                If frmInput.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    .Text = frmInput.InputValue
                End If
            End Using

        End With

    End Sub

#End Region

#Region "Text Change Events"

    ''' <summary>
    ''' The start button shows only when both trimmed codes are non-empty; otherwise the label asks
    ''' for the missing one.
    ''' </summary>
    Private Sub txtAssetCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAssetCode.TextChanged

        If txtAssetCode.Text.Trim.Length > 0 Then
            If txtServiceCode.Text.Trim.Length > 0 Then
                btnStartAddingItem.Visible = True
                lblScanItem.Text = "Click Start Adding Items button"
            Else
                btnStartAddingItem.Visible = False
                lblScanItem.Text = "Please scan  or enter Service Code"
            End If
        Else
            btnStartAddingItem.Visible = False
            lblScanItem.Text = "Please scan or enter Asset Code"
        End If

    End Sub

    ''' <summary>
    ''' Mirrors txtAssetCode_TextChanged, checking the service code first.
    ''' </summary>
    Private Sub txtServiceCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtServiceCode.TextChanged

        If txtServiceCode.Text.Trim.Length > 0 Then
            If txtAssetCode.Text.Trim.Length > 0 Then
                btnStartAddingItem.Visible = True
                lblScanItem.Text = "Click Start Adding Items button"
            Else
                btnStartAddingItem.Visible = False
                lblScanItem.Text = "Please scan  or enter Asset Code"
            End If
        Else
            btnStartAddingItem.Visible = False
            lblScanItem.Text = "Please scan  or enter Service Code"
        End If

    End Sub

#End Region

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click

        ' Files are written only for an inserted quote with at least one line; otherwise the form
        ' closes with OK and writes nothing.
        If m_guidQuoteRecID <> Guid.Empty And m_dtQuoteDetail.Rows.Count > 0 Then
            Try
                ExportQuote()
                ExportQuoteDetails()
            Catch ex As Exception
                ' The quote stays open, so Done can be pressed again once the files can be written.
                MessageBox.Show(ex.Message, "Error")
                Exit Sub
            End Try
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub m_tmrStartUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrStartUp.Tick

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Disabled before loading so the timer fires only once.
            m_tmrStartUp.Enabled = False

            ' Display data in the grid
            LoadQuoteDetails()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Moves the button, the count label and the grid top up by 424 and grows the grid by the same
    ''' amount, keeping its bottom edge fixed: a grid at Y 500 with height 200 becomes Y 76 with
    ''' height 624, still ending at 700.
    ''' </summary>
    Private Sub btnExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpand.Click

        Dim intHeight As Integer = 424

        If m_blnExpanded = True Then
            btnExpand.Location = New Point(btnExpand.Location.X, btnExpand.Location.Y + intHeight)
            btnExpand.Text = "^"
            lblTotalRecord.Location = New Point(lblTotalRecord.Location.X, lblTotalRecord.Location.Y + intHeight)
            gridView.Location = New Point(gridView.Location.X, gridView.Location.Y + intHeight)
            gridView.Size = New Size(gridView.Size.Width, gridView.Size.Height - intHeight)
            m_blnExpanded = False
        Else
            btnExpand.Location = New Point(btnExpand.Location.X, btnExpand.Location.Y - intHeight)
            btnExpand.Text = "v"
            lblTotalRecord.Location = New Point(lblTotalRecord.Location.X, lblTotalRecord.Location.Y - intHeight)
            gridView.Location = New Point(gridView.Location.X, gridView.Location.Y - intHeight)
            gridView.Size = New Size(gridView.Size.Width, gridView.Size.Height + intHeight)
            m_blnExpanded = True
        End If

        ' Draws the enlarged grid over the controls it now covers.
        gridView.BringToFront()

    End Sub

#Region "Context Menu"

    Private Sub gridView_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' A press on a line starts the long-press count; tmrLongPress_Tick opens the menu there.
        m_intCurrRowIndex = gridView.HitTest(e.X, e.Y).Row
        m_ptCurrMouseLocation = New Point(e.X, e.Y)
        m_intLongPress = 0
        tmrLongPress.Enabled = m_intCurrRowIndex >= 0

    End Sub

    Private Sub gridView_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gridView.MouseUp

        m_intLongPress = 0
        tmrLongPress.Enabled = False

    End Sub

    ''' <summary>
    ''' Each tick adds the timer's Interval; with an interval of 250, the fourth tick reaches 1000
    ''' and opens the menu at the press point. A release before then resets the count in
    ''' gridView_MouseUp, and errors here are ignored.
    ''' </summary>
    Private Sub tmrLongPress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLongPress.Tick

        Try
            m_intLongPress = m_intLongPress + tmrLongPress.Interval
            If m_intLongPress >= 1000 Then
                m_intLongPress = 0
                tmrLongPress.Enabled = False
                ContextMenu1.Show(gridView, m_ptCurrMouseLocation)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Columns 2, 3 and 4 of the pressed row hold the asset, service and item codes. Calling the
    ''' start handler applies the same checks and mode switch as a button press, and then the
    ''' quantity dialog opens with the row's item code.
    ''' </summary>
    Private Sub menuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuEdit.Click
        Dim strAssetNo As String = gridView(m_intCurrRowIndex, 2).ToString()
        Dim strServiceCode As String = gridView(m_intCurrRowIndex, 3).ToString()
        Dim strItemCode As String = gridView(m_intCurrRowIndex, 4).ToString()

        txtAssetCode.Text = strAssetNo
        txtServiceCode.Text = strServiceCode
        btnStartAddingItem.Text = "Start Adding Items"
        btnStartAddingItem_Click(Nothing, Nothing)
        ProcessBarcode(strItemCode)
    End Sub

    ''' <summary>
    ''' Column 0 holds the line's Guid. After the database delete, the row is removed from the table
    ''' at the grid's row index rather than by reloading, so this depends on grid rows matching
    ''' table order; the count and the total are then recomputed.
    ''' </summary>
    Private Sub menuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuDelete.Click
        Dim guidID As Guid = New Guid(gridView(m_intCurrRowIndex, 0).ToString())
        Dim strItemCode As String = gridView(m_intCurrRowIndex, 4).ToString()

        If MessageBox.Show("Item: " & strItemCode & vbCrLf & vbCrLf & "Are you sure you want to delete it?", "Deleting...", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
            clsDBQuoteDetails.DeleteQuoteDetail(guidID)
            m_dtQuoteDetail.Rows.RemoveAt(m_intCurrRowIndex)
            gridView.Refresh()

            lblTotalRecord.Text = m_dtQuoteDetail.Rows.Count.ToString
            ShowInvoiceTotal()
        End If
    End Sub
#End Region

End Class
