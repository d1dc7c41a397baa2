''' <summary>
''' A settings dialog that copies global values into its controls on load and writes them back on
''' save. Load fills the device and default location, then the branch list, Rivet Mining ID and
''' supplier code. Save writes each value to both its global variable and g_AppSettings: general
''' settings first, then the other group, and finally SaveSettings to file. The dialog returns OK
''' only when every step succeeds; any exception shows its message and leaves the dialog open. The
''' three input buttons open frmInputValue prefilled with the current text, and change the text only
''' if that form returns OK.
''' </summary>
Public Class frmSettings

#Region "Private functions"
    Private Sub LoadBranches()
        Dim dt As DataTable = clsDBBranches.GetAllBranches
        cboBranch.DataSource = dt
        cboBranch.DisplayMember = "Description"
        cboBranch.ValueMember = "ID"
        ' The ID is selected only after DataSource and ValueMember are set, so the combo matches
        ' it against the ID column and not against the display text.
        cboBranch.SelectedValue = g_intBranchID
    End Sub
    Private Sub LoadGeneralSettings()
        cboDevice.Text = g_strDevice
        txtDefaultLocation.Text = g_strDefaultLocation
    End Sub
    Private Sub SaveGeneralSettings()
        ' The scanner of the old device is closed and that of the new one opened, as at the start.
        clsIntermec.DisposeScanner()
        g_strDevice = cboDevice.Text
        g_AppSettings.Device = g_strDevice
        clsIntermec.EnableScanner()
        g_strDefaultLocation = txtDefaultLocation.Text.Trim
        g_AppSettings.DefaultLocation = g_strDefaultLocation
    End Sub

    Private Sub LoadVeltaRioSettings()
        LoadBranches()
        txtRivetID.Text = CStr(g_intRivetMiningID)
        txtSupplierCode.Text = g_strSupplierCode
    End Sub
    Private Sub SaveVeltaRioSettings()
        ' If nothing is selected or a conversion below throws, the general settings above have
        ' already changed the globals and g_AppSettings, but SaveSettings is never reached.
        g_intBranchID = CInt(cboBranch.SelectedValue)
        g_AppSettings.BranchID = g_intBranchID
        ' CInt accepts text such as "42" and gives 42; empty or non-numeric text throws, and
        ' btnSave_Click shows the message.
        g_intRivetMiningID = CInt(txtRivetID.Text.Trim)
        g_AppSettings.RivetMiningID = g_intRivetMiningID
        g_strSupplierCode = txtSupplierCode.Text.Trim
        g_AppSettings.SupplierCode = g_strSupplierCode
    End Sub

#End Region

#Region "Events"
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            InputPanel1.Enabled = False
            'Load values
            LoadGeneralSettings()
            LoadVeltaRioSettings()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            SaveGeneralSettings()
            SaveVeltaRioSettings()
            'Save to file
            g_AppSettings.SaveSettings()
            MessageBox.Show("Saved successfully!", "Information")
            ' Setting DialogResult closes the modal dialog, and this line runs only when nothing
            ' above threw.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnInputRivetMiningID_Click(sender As System.Object, e As System.EventArgs) Handles btnInputRivetMiningID.Click
        With txtRivetID
            ' The current text is passed as the initial value, and Using disposes the input form
            ' whether or not it returns OK.
            Using inputForm As New frmInputValue("Please enter Rivet Mining ID:", .Text)
                If inputForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    .Text = CStr(inputForm.InputValue)
                End If
            End Using
        End With
    End Sub

    Private Sub btnInputSupplierCode_Click(sender As System.Object, e As System.EventArgs) Handles btnInputSupplierCode.Click
        With txtSupplierCode
            Using inputForm As New frmInputValue("Please enter Supplier Code:", .Text)
                If inputForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    .Text = CStr(inputForm.InputValue)
                End If
            End Using
        End With
    End Sub
    Private Sub btnInputDefaultLocation_Click(sender As System.Object, e As System.EventArgs) Handles btnInputDefaultLocation.Click
        With txtDefaultLocation
            Using inputForm As New frmInputValue("Please enter Default Location:", .Text)
                If inputForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    .Text = CStr(inputForm.InputValue)
                End If
            End Using
        End With
    End Sub
#End Region
End Class
