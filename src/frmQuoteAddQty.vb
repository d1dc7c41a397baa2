''' <summary>
''' Lets the user pick a product by scanning, typing or browsing, then enter a quantity and save it
''' as a detail line of a quote. Every lookup path ends in ProcessBarcode, which resolves the code
''' to a product and, when a quote ID is set, loads any existing line for that product. The found
''' flag, product ID and current record ID it leaves behind are what btnAccept_Click reads, so a
''' successful lookup must run before Accept can save. The scanner handler is attached on Activated
''' and removed on Deactivate and Closing. The constructor used decides whether existing lines are
''' matched also by asset and service code.
''' </summary>
Public Class frmQuoteAddQty

    Private m_strAssetCode As String = ""
    Private m_strServiceCode As String = ""
    Private m_intProductID As Integer = 0
    Private m_strItemCode As String = ""
    ''' <summary>
    ''' Quote whose detail lines are read and written; when it is Guid.Empty, ProcessBarcode skips
    ''' the search for an existing line.
    ''' </summary>
    Private m_guidQuoteRecID As Guid
    ''' <summary>
    ''' Guid.Empty puts Accept in insert mode; any other value is the detail record that Accept
    ''' updates.
    ''' </summary>
    Private m_guidCurrRecID As Guid
    ''' <summary>
    ''' Set only by a successful product lookup, and checked by Accept before anything is saved.
    ''' </summary>
    Private m_blnFoundItem As Boolean = False
    ''' <summary>
    ''' Set only by the four-argument constructor; it makes the existing-line lookup also match
    ''' asset and service code.
    ''' </summary>
    Private m_blnQuoteForRivet As Boolean = False

    Private WithEvents m_tmrStartup As Timer
    Private WithEvents m_intermecScanner As Intermec.DataCollection.BarcodeReader

    Private Sub Scanner_Ini()
        ' The scanner object is shared through g_ScannerIntermec; its event is wired by
        ' EnableScanner rather than by a Handles clause.
        m_intermecScanner = g_ScannerIntermec
    End Sub

    Private Sub IntermecScanner_BarcodeRead(ByVal sender As Object, ByVal bre As Intermec.DataCollection.BarcodeReadEventArgs)
        Dim BarcodeData As String = ""

        Try
            BarcodeData = bre.strDataBuffer
            ' BeginInvoke queues ProcessBarcode on the form's UI thread and returns at once, so
            ' the lookup and control updates run there rather than inside the scanner's event.
            Me.BeginInvoke(New ProcessBarcodeDelegate(AddressOf ProcessBarcode), BarcodeData)
        Catch ex As Exception
            MsgBox("ScannerRead() : " & ex.ToString)
        End Try
    End Sub

    Private Sub EnableScanner()
        Select Case g_strDevice
            Case "Intermec"
                ' Only the "Intermec" device gets a handler, so for any other g_strDevice value
                ' scans never reach this form.
                AddHandler m_intermecScanner.BarcodeRead, _
                                    AddressOf IntermecScanner_BarcodeRead
        End Select
    End Sub

    Private Sub DisableScanner()
        Select Case g_strDevice
            Case "Intermec"
                ' Paired with the AddHandler above so repeated Activated and Deactivate events
                ' leave at most one handler attached.
                RemoveHandler m_intermecScanner.BarcodeRead, _
                                    AddressOf IntermecScanner_BarcodeRead
        End Select
    End Sub

    Private Delegate Sub ProcessBarcodeDelegate(ByVal strBarcode As String)
    ''' <summary>
    ''' Every lookup entry point calls this; it resets the UI, resolves the code to a product and
    ''' loads any existing quote line so Accept knows whether to insert or update.
    ''' </summary>
    Private Sub ProcessBarcode(ByVal strBarcode As String)
        Try
            btnAccept.Text = "Accept"
            lblItemScanned.Visible = False
            lblPleaseWait.Visible = True
            txtItemCode.Text = strBarcode

            ' Lets the "please wait" label and the new item code paint before the database lookups
            ' block the UI thread.
            Application.DoEvents()

            ' These are cleared before the lookup, so a code that isn't found leaves Accept refusing
            ' to save, and an item with no line of its own is inserted rather than written over the
            ' line of the item looked up before.
            m_blnFoundItem = False
            m_guidCurrRecID = Guid.Empty

            ' The code is tried as an item code first and as a barcode only if that finds nothing;
            ' the first matching row is used.
            Dim tbProducts As DataTable = clsDBProducts.GetProductByItemCode(strBarcode)
            If tbProducts.Rows.Count = 0 Then
                tbProducts = clsDBProducts.GetProductByBarcode(strBarcode)
            End If

            If tbProducts.Rows.Count > 0 Then
                lblItemDesc.ForeColor = SystemColors.ControlText
                Dim drProduct As DataRow = tbProducts.Rows(0)
                m_intProductID = drProduct("ID")
                m_strItemCode = drProduct("ItemCode")
                lblItemDesc.Text = drProduct("Description")

                m_blnFoundItem = True

                If m_guidQuoteRecID <> Guid.Empty Then
                    Dim dtblDetails As DataTable
                    If m_blnQuoteForRivet = True Then
                        dtblDetails = clsDBQuoteDetails.GetQuoteRecords(m_guidQuoteRecID, m_strAssetCode, _
                                                                        m_strServiceCode, m_intProductID)
                    Else
                        dtblDetails = clsDBQuoteDetails.GetQuoteRecords(m_guidQuoteRecID, m_intProductID)
                    End If


                    If dtblDetails.Rows.Count > 0 Then
                        ' If several lines match, only the first row's quantity and record ID are
                        ' used, and Accept will update that one.
                        Dim intQty As Integer = dtblDetails.Rows(0)("Quantity")

                        m_guidCurrRecID = dtblDetails.Rows(0)("RecordID")

                        txtQty.Text = intQty.ToString

                        lblItemScanned.Visible = True
                        btnAccept.Text = "Update"
                    End If
                End If

                drProduct = Nothing
            Else
                lblItemDesc.Text = "No Record"
                lblItemDesc.ForeColor = Color.Red
            End If

            ' Focus goes to the quantity box so the user can type the amount right after a scan.
            txtQty.Focus()
            txtQty.SelectAll()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            ' Runs on success and on error, so the wait label never stays visible.
            lblPleaseWait.Visible = False
        End Try
    End Sub

    Public Property QuoteRecID() As Guid
        Get
            Return m_guidQuoteRecID
        End Get
        Set(ByVal Value As Guid)
            m_guidQuoteRecID = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain quote mode: asset and service codes stay empty, and a non-blank item code is looked up
    ''' by the startup timer.
    ''' </summary>
    Public Sub New(ByVal guidQuoteRecID As Guid, ByVal strItemCode As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_guidQuoteRecID = guidQuoteRecID
        m_strItemCode = strItemCode
        lblTitle.Text = ">>Quote"
        m_blnQuoteForRivet = False

    End Sub

    ''' <summary>
    ''' Quote mode keyed also by asset and service code, which are passed to both the lookup and the
    ''' insert.
    ''' </summary>
    Public Sub New(ByVal guidQuoteRecID As Guid, ByVal strAssetCode As String, _
            ByVal strServiceCode As String, ByVal strItemCode As String)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_guidQuoteRecID = guidQuoteRecID
        m_strAssetCode = strAssetCode
        m_strServiceCode = strServiceCode
        m_strItemCode = strItemCode
        m_blnQuoteForRivet = True

    End Sub

    Private Sub frmQuoteAddQty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor
            InputPanel1.Enabled = False
            ' The 100 ms one-shot timer defers the initial lookup until after the form has been
            ' shown.
            m_tmrStartup = New Timer()
            m_tmrStartup.Interval = 100
            m_tmrStartup.Enabled = True
            Scanner_Ini()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub frmQuoteAddQty_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Detaching on close stops the shared scanner from calling into a form that is gone.
        DisableScanner()
    End Sub

    Private Sub frmQuoteAddQty_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        EnableScanner()
    End Sub

    Private Sub frmQuoteAddQty_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        DisableScanner()
    End Sub

    Private Sub btnInputItemCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputItemCode.Click
        'Display Input Item Code
        Using frmInput As New frmInputValue("Please enter Item Code or Barcode:", Me.txtItemCode.Text)
            If frmInput.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtItemCode.Text = frmInput.InputValue
                ' Only a non-blank entry triggers a lookup; cancelling or blanking the dialog
                ' leaves the previous lookup state in place.
                If Me.txtItemCode.Text.Trim().Length > 0 Then
                    ProcessBarcode(frmInput.InputValue)
                End If
            End If
        End Using
    End Sub

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Dim guidNewID As Guid

        ' Without a product from a successful lookup there is no product ID to save, so Accept
        ' stops here.
        If Not m_blnFoundItem Then
            MessageBox.Show("Item Not Found!!!")
            Exit Sub
        End If

        Dim intQty As Integer
        ' The trimmed text must parse as an integer: "12" gives 12, while "" or "1.5" is rejected.
        If Not Integer.TryParse(txtQty.Text.Trim, intQty) Then
            MessageBox.Show("Please enter a valid Qty.")
            Exit Sub
        End If

        ' The new record ID is kept so a second Accept in the same dialog updates that line
        ' instead of inserting another.
        If m_guidCurrRecID = Guid.Empty Then
            'Insert Mode
            If m_blnQuoteForRivet = True Then
                guidNewID = clsDBQuoteDetails.InsertQuoteDetail(m_guidQuoteRecID, Me.m_strAssetCode, _
                                Me.m_strServiceCode, m_intProductID, intQty, DateTime.UtcNow)
                Me.m_guidCurrRecID = guidNewID
            Else
                guidNewID = clsDBQuoteDetails.InsertQuoteDetail(m_guidQuoteRecID, Me.m_strAssetCode, _
                                Me.m_strServiceCode, m_intProductID, intQty, DateTime.UtcNow)
                Me.m_guidCurrRecID = guidNewID
            End If

        Else
            clsDBQuoteDetails.UpdateQuoteDetailQty(m_guidCurrRecID, intQty)
        End If

        ' Setting DialogResult closes the modal form and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtItemCode_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItemCode.KeyUp
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter in the item code box runs the same lookup as the Search button.
            Dim strSearch As String = Me.txtItemCode.Text.Trim
            If strSearch.Length > 0 Then
                ProcessBarcode(strSearch)
            End If
        End If
    End Sub

    'Don't do anything until form is fully displayed
    'This will improve user experience.
    Private Sub m_tmrStartup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_tmrStartup.Tick
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Disabled first so the timer fires only once.
            m_tmrStartup.Enabled = False

            If m_strItemCode.Trim.Length > 0 Then
                ' The item code given to the constructor is looked up, queued so it runs after
                ' this tick finishes.
                Me.BeginInvoke(New ProcessBarcodeDelegate(AddressOf ProcessBarcode), m_strItemCode)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub txtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        ' Enter and Backspace pass through; any other character that IsNumeric rejects is
        ' swallowed, so typing "5" is kept and "a" is blocked.
        If Asc(e.KeyChar) <> Keys.Enter Then
            If Asc(e.KeyChar) <> Keys.Back Then
                If Not IsNumeric(e.KeyChar) Then
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub btnFindItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindItem.Click
        Using frmItem As New frmItems
            If frmItem.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The item code picked in the item list is shown and looked up like a typed code.
                Me.txtItemCode.Text = frmItem.ItemCode

                ProcessBarcode(Me.txtItemCode.Text)
            End If
        End Using
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Blank or whitespace-only text is ignored rather than searched.
        Dim strSearch As String = Me.txtItemCode.Text.Trim
        If strSearch.Length > 0 Then
            ProcessBarcode(strSearch)
        End If
    End Sub
End Class
