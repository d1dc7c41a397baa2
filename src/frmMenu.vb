Public Class frmMenu

    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A failure in any step skips the rest, leaving the sync timer off.
        Try

            'Show the Version.
            lblVersion.Text = "(" & g_strAssemblyVersion & ")"

            'Show the branch.
            lblBranch.Text = g_strBranchDesc

            'Show Salesman Name.
            lblSalesman.Text = g_strSalesmanName

            'Activate the Sync Timer.
            g_tmrSyncDetect.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnQuote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuote.Click

        'Enable the timer for detecting if connected to network.
        g_tmrSyncDetect.Enabled = True

        ' ShowDialog hides the quote form rather than disposing it, so Using frees it on return.
        Using frm As New frmQuote
            frm.ShowDialog()
        End Using


    End Sub

    Private Sub btnQuoteForRivet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuoteForRivet.Click

        'Enable the timer for detecting if connected to network.
        g_tmrSyncDetect.Enabled = True

        Using frm As New frmQuoteRivet
            frm.ShowDialog()
        End Using

    End Sub

    Private Sub btnStocktake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStocktake.Click
    End Sub

    Private Sub btnLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogout.Click
        ' If this menu was shown with ShowDialog, setting DialogResult closes it and returns
        ' Cancel to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
