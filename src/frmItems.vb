''' <summary>
''' Provides a modal dialog for searching items and picking one. The user types a code and/or
''' description, or enters them through frmInputValue popups. The search button checks the input,
''' fills the grid from clsDBProducts.GetProducts, and shows the row count. The select button copies
''' the current row into ItemID, ItemCode and ItemDescription, then closes the dialog with OK, so
''' callers should read those properties only after ShowDialog returns OK.
''' </summary>
Public Class frmItems

    ''' <summary>
    ''' Holds the latest search result, replaced on each successful search and bound to the grid.
    ''' </summary>
    Private m_dtItem As DataTable
    Private m_strItemID As String
    Private m_strItemCode As String
    Private m_strItemDesc As String
    Public Property ItemID()
        Get
            Return m_strItemID
        End Get
        Set(ByVal value)
            m_strItemID = value
        End Set
    End Property
    Public Property ItemCode()
        Get
            Return m_strItemCode
        End Get
        Set(ByVal value)
            m_strItemCode = value
        End Set
    End Property
    Public Property ItemDescription()
        Get
            Return m_strItemDesc
        End Get
        Set(ByVal value)
            m_strItemDesc = value
        End Set
    End Property
    ''' <summary>
    ''' Requires at least one field, and each non-empty trimmed field must have three or more
    ''' characters: code "AB" alone is rejected, while description "bolt" alone passes. An Exit Sub
    ''' inside Try still runs Finally, so the cursor and status label are always reset.
    ''' </summary>
    Private Sub btnSearchItemCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchItemCode.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            lblStatus.Visible = True
            ' Lets the status label paint before the query blocks the UI thread.
            Application.DoEvents()
            Dim strItemCode As String = Me.txtCode.Text.Trim
            Dim strItemDesc As String = Me.txtItemDesc.Text.Trim

            If strItemCode.Length = 0 And strItemDesc.Length = 0 Then
                MessageBox.Show("Please enter either Code or Description.")
                Exit Sub
            End If
            If strItemCode.Length > 0 And strItemCode.Length < 3 Then
                MessageBox.Show("Please enter at least 3 digits for Code.")
                Exit Sub
            End If
            If strItemDesc.Length > 0 And strItemDesc.Length < 3 Then
                MessageBox.Show("Please enter at least 3 digits Description.")
                Exit Sub
            End If
            m_dtItem = clsDBProducts.GetProducts(strItemCode, strItemDesc)
            Me.lblTotalRecord.Text = m_dtItem.Rows.Count.ToString
            Me.dgItem.DataSource = m_dtItem
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
        Finally
            Cursor.Current = Cursors.Default
            lblStatus.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' CurrentRowIndex is negative when the grid has no current row, such as before any search;
        ' the click then does nothing.
        If Me.dgItem.CurrentRowIndex < 0 Then Exit Sub
        Try
            ' Relies on columns 0, 1 and 2 holding ID, code and description.
            m_strItemID = Me.dgItem.Item(dgItem.CurrentRowIndex, 0).ToString
            m_strItemCode = Me.dgItem.Item(dgItem.CurrentRowIndex, 1).ToString
            m_strItemDesc = Me.dgItem.Item(dgItem.CurrentRowIndex, 2).ToString
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnInputItemID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputItemID.Click
        ' Prefills the popup with the current text, which is replaced only when the popup returns
        ' OK; Using disposes the popup afterwards.
        Using frm As New frmInputValue("Please enter Item Code or Barcode:", Me.txtCode.Text)
            If frm.ShowDialog = DialogResult.OK Then
                Me.txtCode.Text = frm.InputValue
            End If
        End Using
    End Sub

    Private Sub btnInputDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputDesc.Click
        Using frm As New frmInputValue("Please enter Item Desc:", Me.txtItemDesc.Text)
            If frm.ShowDialog = DialogResult.OK Then
                Me.txtItemDesc.Text = frm.InputValue
            End If
        End Using
    End Sub
End Class
