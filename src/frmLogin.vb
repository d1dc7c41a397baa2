''' <summary>
''' A login form where the user picks a branch and a salesman from lists loaded from the database.
''' Each list is topped with a placeholder row. On OK, the chosen IDs and display texts are copied
''' into global variables and the form closes with DialogResult OK. The lists are loaded when the
''' form opens and again after the settings dialog is accepted, which is reachable only through the
''' admin password dialog.
''' </summary>
Public Class frmLogin
    Private Sub LoadBranches()
        Dim objTbl As DataTable = clsDBBranches.GetAllBranches()
        Dim objNewRow As DataRow = objTbl.NewRow
        ' Columns are filled by position, so column 0 must be the ID and column 1 the text. The
        ' placeholder's ID of 0 matches an unset saved branch.
        objNewRow(0) = 0
        objNewRow(1) = "Please select..."
        objTbl.Rows.InsertAt(objNewRow, 0)

        ' initialize your combo
        cboBranch.DataSource = objTbl
        cboBranch.DisplayMember = "Description"
        cboBranch.ValueMember = "ID"
        ' Preselects the saved branch; a saved BranchID of 0 lands on the placeholder.
        cboBranch.SelectedValue = g_AppSettings.BranchID
    End Sub

    Private Sub LoadSalesman()
        Dim objTbl As DataTable = clsDBSaleMan.GetAllSalesMan()
        Dim objNewRow As DataRow = objTbl.NewRow
        objNewRow(0) = -1
        objNewRow(1) = "Select..."
        objTbl.Rows.InsertAt(objNewRow, 0)
        cboSalesman.DataSource = objTbl
        cboSalesman.DisplayMember = "Name"
        cboSalesman.ValueMember = "ID"
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            g_tmrSyncDetect.Enabled = True
            lblMessage.Visible = False
            lblVersion.Text = g_strAssemblyVersion
            lblCopyright.Text = g_strAssemblyCopyright
            InputPanel1.Enabled = False

            LoadBranches()
            LoadSalesman()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Application.Exit()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Index 0 is the placeholder and -1 means nothing is selected, so both are rejected.
            If cboBranch.SelectedIndex <= 0 Then
                MessageBox.Show("Please setup the Branch!", "Warning")
                Exit Sub
            End If

            If cboSalesman.SelectedIndex <= 0 Then
                MessageBox.Show("Please select a Salesman!", "Warning")
                Exit Sub
            End If

            g_intBranchID = CInt(cboBranch.SelectedValue)
            g_strBranchDesc = cboBranch.Text

            g_intSalesmanID = CInt(cboSalesman.SelectedValue)
            g_strSalesmanName = cboSalesman.Text

            ' Setting DialogResult closes this modal form for its caller, and this is reached only
            ' when both selections are real rows.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            lblMessage.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    Private Sub pbSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbSetting.Click
        Using objAdm As New frmAdminPass()
            If objAdm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Using objSetting As New frmSettings
                    If objSetting.ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Rebinding picks up changed settings and resets both selections.
                        LoadBranches()
                        LoadSalesman()
                    End If
                End Using
            End If
        End Using
    End Sub
End Class
