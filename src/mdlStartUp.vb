Imports Valtatia.PelviTor.clsIntermec
Imports Valtatia.PelviTor.MyAppSettingsModule
Imports Intermec.DataCollection

Imports System.Reflection
Imports System.Xml.Serialization
Imports System.IO

Module mdlStartUp
    Public WithEvents g_tmrSyncDetect As Timer


    Private Sub GetAssemblyVersion()
        Dim objAssemblyInfo As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim strNameString As String = objAssemblyInfo.FullName
        ' FullName has the form "Name, Version=x.y.z.w, Culture=..., PublicKeyToken=...", so
        ' splitting on the comma puts " Version=x.y.z.w" in element 1.
        Dim strArray() As String = strNameString.Split(New Char() {Chr(44)})

        g_strAssemblyVersion = strArray(0)


        ' split at the = sign
        g_strAssemblyVersion = strArray(1)
        ' For example, " Version=x.y.z.w" becomes " Version x.y.z.w", leading space included.
        g_strAssemblyVersion = g_strAssemblyVersion.Replace("=", " ")


        ' Get the copyright attributes of the executing assembly
        Dim attributes As System.Reflection.AssemblyCopyrightAttribute() = _
           DirectCast(System.Reflection.Assembly.GetExecutingAssembly() _
           .GetCustomAttributes(GetType(System.Reflection.AssemblyCopyrightAttribute), False)  _
            , System.Reflection.AssemblyCopyrightAttribute())

        ' If any attributes were found, keep the copyright text
        If attributes.Length > 0 Then

            g_strAssemblyCopyright = attributes(0).Copyright
        End If

    End Sub


    Private Sub LoadConfiguration()
        '*** Load Application Settings from the XML configuration file ****
        g_strDatabaseDirectory = g_AppSettings.DatabaseDirectory
        g_strDatabaseFile = g_AppSettings.DatabaseFile
        g_strConnectionStringCE = g_AppSettings.ConnectionStringCE
        g_dtSoftwareUpdateDate = g_AppSettings.SoftwareUpdateDate
        g_strDeviceMasterListDir = g_AppSettings.MasterListDir
        g_strDeviceIndicateSyncDir = g_AppSettings.IndicateSyncDir
        g_strExportQuoteDir = g_AppSettings.ExportQuoteDir
        g_strExportQuoteDetailsDir = g_AppSettings.ExportQuoteDetailsDir
        g_strDevice = g_AppSettings.Device
        g_strDefaultLocation = g_AppSettings.DefaultLocation
        g_intBranchID = g_AppSettings.BranchID
        g_intRivetMiningID = g_AppSettings.RivetMiningID
        ' These globals are read later by CreateEssentialDirs, the database helpers and the timer,
        ' so this must run first.
        g_strSupplierCode = g_AppSettings.SupplierCode
    End Sub

    Private Sub CreateEssentialDirs()
        'Create if missing from filesystem directories needed by functionality
        If Not Directory.Exists(g_strDeviceMasterListDir) Then Directory.CreateDirectory(g_strDeviceMasterListDir)
        If Not Directory.Exists(g_strExportQuoteDir) Then Directory.CreateDirectory(g_strExportQuoteDir)
        If Not Directory.Exists(g_strExportQuoteDetailsDir) Then Directory.CreateDirectory(g_strExportQuoteDetailsDir)
    End Sub


    Public Sub main()
        Try

            Call GetAssemblyVersion()

            Call LoadConfiguration()

            Call CreateEssentialDirs()

            ' display the splash screen
            Using frmSplash As New frmSplash
                frmSplash.ShowDialog()
            End Using

            ' The timer only gets its 5000 ms interval here; its Tick handler below toggles
            ' Enabled.
            g_tmrSyncDetect = New Timer
            g_tmrSyncDetect.Interval = 5000

            ' Load the main form once the login was successful
Login_Start:

            ' display the login screen
            Using frmLogin As New frmLogin
                If frmLogin.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    GoTo Application_Exit
                End If
            End Using

            ' display the main menu
            Using frmMainMenu As New frmMenu
                Dim dr As DialogResult = frmMainMenu.ShowDialog()

                If dr = Windows.Forms.DialogResult.Cancel Then
                    ' Jumping out of the Using block disposes the menu form before login is shown
                    ' again.
                    GoTo Login_Start
                End If

                Try
                    ' Scanner disposal errors are ignored so the application still exits.
                    clsIntermec.DisposeScanner()
                Catch ex As Exception
                End Try

                Application.Exit()

                Exit Sub
            End Using

Application_Exit:
            ' reaches here if you clicked exit at login screen
            Try
                clsIntermec.DisposeScanner()
            Catch ex As Exception
            End Try

            Application.Exit()
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub g_tmrSyncDetect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles g_tmrSyncDetect.Tick
        Try
            ' Turning the timer off first stops further ticks from opening another sync form while
            ' the modal dialog is open.
            g_tmrSyncDetect.Enabled = False

            If Directory.Exists(g_strDeviceIndicateSyncDir) Then
                Using frmSync As New frmSync
                    frmSync.ShowDialog()
                End Using
            End If
        Catch ex As Exception
        Finally
            ' Runs even after an error, which is swallowed, so detection resumes once the dialog
            ' closes.
            g_tmrSyncDetect.Enabled = True
        End Try

    End Sub

End Module
