' Lets the user pick a salesperson and enter a work order number by scanning it, typing it or
' using an input dialog, then opens frmQuoteRivet2 with that number and g_intSalesmanID. On load
' the form fills the salesperson list and takes the shared barcode reader. The reader's handler is
' attached on Activated and removed on Deactivate and Closing, so scans reach this form only while
' it is in front. Each scan replaces the work order text.
Imports Intermec.DataCollection
Imports System.ComponentModel

Public Class frmQuoteRivet

#Region "Scanner"
    ''' <summary>
    ''' Declared WithEvents, but the read handler is attached and removed by hand, so Scanner_Ini
    ''' must run before EnableScanner.
    ''' </summary>
    Private WithEvents m_intermecScanner As BarcodeReader

    Private Sub Scanner_Ini()
        ' The reader is shared with other forms, so every AddHandler here must be matched by a
        ' RemoveHandler, or scans would also reach an inactive form.
        m_intermecScanner = g_ScannerIntermec
    End Sub

    Private Sub IntermecScanner_BarcodeRead(ByVal sender As Object, ByVal bre As Intermec.DataCollection.BarcodeReadEventArgs)
        Dim strBarcode As String = ""

        Try
            ' A failure in ProcessBarcode shows a message box rather than leaving the reader's
            ' event.
            strBarcode = bre.strDataBuffer

            ProcessBarcode(strBarcode)

        Catch ex As Exception
            MsgBox("ScannerRead() : " & ex.ToString)
        End Try
    End Sub

    Private Sub EnableScanner()
        ' Only the "Intermec" device gets a handler; for any other value scans never reach this
        ' form.
        Select Case g_strDevice
            Case "Intermec"
                AddHandler m_intermecScanner.BarcodeRead, AddressOf Me.IntermecScanner_BarcodeRead

        End Select
    End Sub

    Private Sub DisableScanner()
        Select Case g_strDevice
            Case "Intermec"
                ' Closing can call this after Deactivate already has, and removing a handler that
                ' is not attached does nothing in VB.
                RemoveHandler m_intermecScanner.BarcodeRead, AddressOf Me.IntermecScanner_BarcodeRead
        End Select
    End Sub

#End Region

#Region "Function"
    Private Sub LoadSaleMan()
        Dim dtblSalesMan As DataTable = clsDBSaleMan.GetAllSalesMan
        Dim drowItem As DataRow
        drowItem = dtblSalesMan.NewRow
        ' The placeholder row goes in at index 0 with ID -1, which assumes columns 0 and 1 are ID
        ' and Name.
        drowItem(0) = -1
        drowItem(1) = "Select..."
        dtblSalesMan.Rows.InsertAt(drowItem, 0)

        cboSalePerson.DataSource = dtblSalesMan
        cboSalePerson.DisplayMember = "Name"
        cboSalePerson.ValueMember = "ID"
    End Sub

    Private Sub ProcessBarcode(ByVal strBarcode As String)
        txtWorkOrderNo.Text = strBarcode

    End Sub

#End Region

#Region "Event"

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim SalesmanID As Integer = g_intSalesmanID
        Dim WorkOrderNo As String = txtWorkOrderNo.Text.Trim

        ' The text is trimmed first, so an entry of only spaces counts as empty.
        If WorkOrderNo = "" Then
            MessageBox.Show("Please scan/enter Work Order No.", "Warning")
            txtWorkOrderNo.Focus()
            Exit Sub
        Else
            Using frmQuoteRivet2 As New frmQuoteRivet2(SalesmanID, WorkOrderNo, "")
                ' This form closes only when the second form returns OK; otherwise it stays open
                ' for another number.
                If frmQuoteRivet2.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.Close()
                End If
            End Using
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cboSalePerson_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSalePerson.SelectedIndexChanged
        ' Index 0 is the placeholder, so choosing it does not move focus to the work order box.
        If cboSalePerson.SelectedIndex > 0 Then
            txtWorkOrderNo.Focus()
        End If
    End Sub

    Private Sub frmQuoteRivet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor
            InputPanel1.Enabled = False
            LoadSaleMan()
            Scanner_Ini()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
            Exit Sub
        Finally
            ' Runs on success and on error, so the wait cursor never stays.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub frmQuoteRivet_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Errors are swallowed so a scanner problem cannot stop the form from closing.
            DisableScanner()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmQuoteRivet_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        EnableScanner()
    End Sub

    Private Sub frmQuoteRivet_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        DisableScanner()
    End Sub

    Private Sub btnInputWorkOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputWorkOrder.Click
        With txtWorkOrderNo
            ' The current text is passed as the dialog's starting value.
            Using frmInputValue As New frmInputValue("Please enter Work Order #:", .Text)
                If frmInputValue.ShowDialog = Windows.Forms.DialogResult.OK Then
                    .Text = CStr(frmInputValue.InputValue)
                    txtWorkOrderNo.Focus()
                End If
            End Using
        End With
    End Sub
#End Region

End Class
