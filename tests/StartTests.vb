''' <summary>
''' The start: the splash's database work, the software update check and the scanner.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' These are the tables the splash must create; each name is also the failure message of its
    ''' own check.
    ''' </summary>
    Private Shared ReadOnly s_arrTables As String() = {"tbUsers", "tbDBVersion", "tbQuotes", "tbQuoteDetails", "tbSalesMan", "tbProducts", "tbBranches", "tbAccounts"}

    <Fact>
    Public Sub Splash_CreatesTheDatabasePassesTheUpdateCheckAndEnablesTheScanner()
        ' The folder has no database yet, so the splash has to create it.
        UseNewDataFolder()
        g_strDevice = "Intermec"
        ' The stored update date is later than the served file's Last-Modified, so the update
        ' check offers nothing and the splash goes on without a message box.
        g_AppSettings.SoftwareUpdateDate = New Date(2000, 1, 1)
        Using server As New UpdateServer({1, 2, 3}, New Date(1999, 6, 1))
            g_AppSettings.SoftwareUpdateURL = server.Url
            Ui.ShowDialog(Function() New frmSplash)
        End Using

        Assert.Empty(Ui.Messages)
        For Each strTable As String In s_arrTables
            Assert.True(mdlSQLCE.SQLCECheckTableExists(strTable, g_strConnectionStringCE), strTable)
        Next
        Assert.Equal("1.0.0.1", Scalar("SELECT [Value] FROM tbDBVersion WHERE [Property] = 'DatabaseVersion'"))
        Assert.NotNull(g_ScannerIntermec)
        ' The scanner is disposed and the device reset, so later tests do not inherit an Intermec
        ' scanner.
        clsIntermec.DisposeScanner()
        g_strDevice = "Motorola"
    End Sub

    <Fact>
    Public Sub SoftwareUpdate_NewerFileIsOfferedDownloadedHandedOnAndDated()
        ' The download lands beside the program's assembly as NewUpdate.cab, so that folder is
        ' found through the form's type.
        Dim strExeDir As String = Path.GetDirectoryName(GetType(frmSoftwareUpdate).Assembly.Location)
        ' The bytes cycle through 0 to 250, so any lost or reordered byte shows in the comparison
        ' below.
        Dim arrContent As Byte() = Enumerable.Range(0, 200000).Select(Function(i) CByte(i Mod 251)).ToArray()
        Dim dtServed As New Date(2026, 3, 4, 5, 6, 7, DateTimeKind.Utc)
        g_AppSettings.SoftwareUpdateDate = New Date(2000, 1, 1)
        Try
            Using server As New UpdateServer(arrContent, dtServed)
                g_AppSettings.SoftwareUpdateURL = server.Url
                ' The Update button becomes visible only after the check finds the served file
                ' newer than the stored date.
                Ui.OnForm(Of frmSoftwareUpdate)(Sub(f) f.btnUpdate.PerformClick(), Function(f) f.btnUpdate.Visible)
                Assert.Equal(DialogResult.OK, Ui.ShowDialog(Function() New frmSoftwareUpdate(True)))
            End Using

            Assert.Equal(arrContent, File.ReadAllBytes(Path.Combine(strExeDir, "NewUpdate.cab")))
            ' Dates are compared in UTC because the stored date may come back as local time.
            Assert.Equal(dtServed, g_AppSettings.SoftwareUpdateDate.ToUniversalTime())
            Assert.Equal(dtServed, clsSettings.LoadSettings().SoftwareUpdateDate.ToUniversalTime())

            ' A download broken off is reported and neither run nor dated.
            Using server As New BrokenUpdateServer(dtServed.AddDays(1))
                g_AppSettings.SoftwareUpdateURL = server.Url
                Ui.OnForm(Of frmSoftwareUpdate)(Sub(f) f.btnUpdate.PerformClick(), Function(f) f.btnUpdate.Visible)
                ' Cancel is pressed only once the error box has been answered.
                Ui.OnForm(Of frmSoftwareUpdate)(Sub(f) f.btnCancel.PerformClick(), Function(f) Ui.Messages.Count = 1)
                Assert.Equal(DialogResult.Cancel, Ui.ShowDialog(Function() New frmSoftwareUpdate(True)))
            End Using
            Assert.StartsWith("Unable to read data", Ui.Messages.Single())
            ' The stored date stays at the first download's, one day before the broken server's.
            Assert.Equal(dtServed, g_AppSettings.SoftwareUpdateDate.ToUniversalTime())

            ' The next check finds the same file no newer and closes by itself.
            Using server As New UpdateServer(arrContent, dtServed)
                g_AppSettings.SoftwareUpdateURL = server.Url
                ' The served date equals the stored one, so the screen closes with no step queued.
                Ui.ShowDialog(Function() New frmSoftwareUpdate(True))
            End Using
            Assert.Empty(Ui.Messages)
        Finally
            File.Delete(Path.Combine(strExeDir, "NewUpdate.cab"))
            File.Delete(clsSettings.SettingsFile)
        End Try
    End Sub

    <Fact>
    Public Sub Scan_FillsTheRivetQuoteScreenAndStartsAQuote()
        UseNewDatabase()
        g_strDevice = "Intermec"
        ' Console input is replaced, so each Scan call queues one line that a console ReadLine
        ' returns.
        Dim input As New ScanInput
        Console.SetIn(input)
        ' The scan is sent only once the rivet screen is active, so it lands on that screen.
        Ui.OnForm(Of frmQuoteRivet)(Sub(f) input.Scan("WO-SCAN-1"), Function(f) Form.ActiveForm Is f)
        Ui.OnForm(Of frmQuoteRivet)(Sub(f) f.btnNext.PerformClick(), Function(f) f.txtWorkOrderNo.Text = "WO-SCAN-1")
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f) input.Scan("AS-1"), Function(f) Form.ActiveForm Is f)
        ' The scan may fill either the asset or the service box, and joining both lets the ready
        ' check accept either.
        Ui.OnForm(Of frmQuoteRivet2)(Sub(f) f.btnBack.PerformClick(), Function(f) f.txtAssetCode.Text & f.txtServiceCode.Text = "AS-1")
        Ui.OnForm(Of frmQuoteRivet)(Sub(f)
                                        Assert.Equal("WO-SCAN-1", f.txtWorkOrderNo.Text)
                                        f.btnCancel.PerformClick()
                                    End Sub)
        ' ShowDialog cannot be used here because the scanner is enabled between creating the
        ' screen and showing it.
        Ui.Run(Sub()
                   Using frm As New frmQuoteRivet
                       clsIntermec.EnableScanner()
                       frm.ShowDialog()
                   End Using
               End Sub)
        ' On the quote screen a scan asks for the account first, then starts the quote with its item.
        Ui.OnForm(Of frmQuote)(Sub(f) input.Scan("ITEM1"), Function(f) Form.ActiveForm Is f AndAlso f.cboAccountName.Items.Count = 2)
        ' The first ITEM1 scan, with no account chosen, gives the account message; after index 1
        ' is chosen, the second scan opens the quantity screen.
        Ui.OnForm(Of frmQuote)(Sub(f)
                                   f.cboAccountName.SelectedIndex = 1
                                   input.Scan("ITEM1")
                               End Sub, Function(f) Ui.Messages.Count = 1)
        ' Accept waits until the quantity screen shows ITEM1's description.
        Ui.OnForm(Of frmQuoteAddQty)(Sub(f) f.btnAccept.PerformClick(), Function(f) f.lblItemDesc.Text = "Rivet gun")
        Ui.OnForm(Of frmQuote)(Sub(f) f.btnBack.PerformClick(), Function(f) f.lblTotalRecord.Text = "1")
        Ui.ShowDialog(Function() New frmQuote)
        Assert.Equal({"Please select Account Name."}, Ui.Messages)
        ' The account at index 1 is 11, and it is saved on the quote joined to its one detail row.
        Assert.Equal(11, CInt(Scalar("SELECT q.AccountID FROM tbQuotes q JOIN tbQuoteDetails d ON d.QuoteRecordID = q.RecordID")))
        clsIntermec.DisposeScanner()
        g_strDevice = "Motorola"
    End Sub

End Class
