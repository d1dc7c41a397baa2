Public Class frmSplash

    Private WithEvents m_tmrStartUp As Timer

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = g_strAssemblyVersion

        ' The start-up work runs on a 100 ms one-shot timer so the splash can paint first.
        m_tmrStartUp = New Timer
        m_tmrStartUp.Interval = 100
        m_tmrStartUp.Enabled = True
    End Sub

    ''' <summary>
    ''' Creates the database when it is absent, brings it to the current version, enables the
    ''' scanner and runs the software update check, then closes the splash.
    ''' </summary>
    Private Sub m_tmrStartUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrStartUp.Tick
        m_tmrStartUp.Enabled = False
        Try
            Cursor.Current = Cursors.WaitCursor
            mdlSQLCE.CreateDatabase()
            mdlSQLCE.CheckDatabaseVersion()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        Finally
            Cursor.Current = Cursors.Default
        End Try

        clsIntermec.EnableScanner()

        Using frm As New frmSoftwareUpdate(True)
            frm.ShowDialog()
        End Using

        Me.Close()
    End Sub

End Class
