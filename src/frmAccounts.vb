''' <summary>
''' A search dialog that finds accounts by code and/or description and hands the chosen row back to
''' its caller. A search checks the trimmed text boxes, loads matches through
''' clsDBAccounts.GetAccounts into m_dt, and binds that table to the grid. Selecting copies the
''' current row's first three columns into the fields behind AccountID, AccountCode and
''' AccountDescription, then sets DialogResult to OK, which closes a modal dialog. The caller should
''' read those properties only after ShowDialog returns OK. The two input buttons fill a text box
''' from a frmInputValue prompt and then rerun the search.
''' </summary>
Public Class frmAccounts

    ''' <summary>
    ''' Holds the latest search result; each successful search replaces it, and the grid is bound to
    ''' it.
    ''' </summary>
    Private m_dt As DataTable

    Private m_strID As String
    Property AccountID()
        Get
            Return m_strID
        End Get
        Set(ByVal value)
            m_strID = CStr(value)
        End Set
    End Property

    Private m_strCode As String
    Property AccountCode()
        Get
            Return m_strCode
        End Get
        Set(ByVal value)
            m_strCode = CStr(value)
        End Set
    End Property

    Private m_strDesc As String
    Property AccountDescription()
        Get
            Return m_strDesc
        End Get
        Set(ByVal value)
            m_strDesc = CStr(value)
        End Set
    End Property

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strCode As String
        Dim strDesc As String

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            lblStatus.Visible = True
            ' Lets the status label and cursor repaint before the blocking query starts.
            Windows.Forms.Application.DoEvents()

            strCode = txtCode.Text.Trim
            strDesc = txtDesc.Text.Trim

            ' Needs at least one field, and any non-empty field must have 3 or more characters.
            ' For example, code "AB" is rejected, while "ABC" with an empty description is
            ' searched. Exit Sub still runs Finally, which resets the cursor and label.
            If strCode.Length = 0 And strDesc.Length = 0 Then
                MessageBox.Show("Please enter either Code or Description.")
                Exit Sub
            End If

            If strCode.Length > 0 And strCode.Length < 3 Then
                MessageBox.Show("Please enter at least 3 digits for Code.")
                Exit Sub
            End If

            If strDesc.Length > 0 And strDesc.Length < 3 Then
                MessageBox.Show("Please enter at least 3 digits Description.")
                Exit Sub
            End If

            m_dt = clsDBAccounts.GetAccounts(strCode, strDesc)

            lblTotalRecord.Text = m_dt.Rows.Count.ToString

            dgAccount.DataSource = m_dt

        Catch ex As Exception
            Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
            Exit Sub
        Finally
            Windows.Forms.Cursor.Current = Cursors.Default
            lblStatus.Visible = False
            Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' CurrentRowIndex is negative when the grid has no current row, such as before any search.
        If dgAccount.CurrentRowIndex < 0 Then Exit Sub

        Try
            ' Reads the columns by position, so the ID, code and description must be columns 0, 1
            ' and 2 of the table that GetAccounts returns.
            m_strID = dgAccount.Item(dgAccount.CurrentRowIndex, 0).ToString
            m_strCode = dgAccount.Item(dgAccount.CurrentRowIndex, 1).ToString
            m_strDesc = dgAccount.Item(dgAccount.CurrentRowIndex, 2).ToString

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnInputItemID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputItemID.Click
        Using frm As frmInputValue = New frmInputValue("Please enter Account Code:", txtCode.Text)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtCode.Text = CStr(frm.InputValue)
                ' Passes Nothing for sender and e, which is harmless because the handler uses
                ' neither.
                btnSearch_Click(Nothing, Nothing)
            End If
        End Using
    End Sub

    Private Sub btnInputDesc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInputDesc.Click
        Using frm As frmInputValue = New frmInputValue("Please enter Account Desc:", txtDesc.Text)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtDesc.Text = CStr(frm.InputValue)
                btnSearch_Click(Nothing, Nothing)
            End If
        End Using
    End Sub

End Class
