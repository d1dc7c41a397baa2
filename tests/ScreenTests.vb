''' <summary>
''' Login, settings, menu, the searches and the input box, with the rules they check.
''' </summary>
Public Class ScreenTests

    ''' <summary>
    ''' Both halves queue their steps before the screen is shown, and Ui.Run clears Messages each
    ''' time, so each assertion sees only the message boxes of its own showing.
    ''' </summary>
    <Fact>
    Public Sub Login_RefusesAMissingBranchOrSalesman_ThenSetsThem()
        UseNewDatabase()
        ' With BranchID at -1, OK is refused with the branch message asserted below, and the step
        ' closes the screen itself.
        g_AppSettings.BranchID = -1
        Ui.OnForm(Of frmLogin)(Sub(f)
                                   f.btnOK.PerformClick()
                                   f.Close()
                               End Sub, Function(f) f.cboSalesman.Items.Count = 2)
        ' The result is ignored because the step, not OK, closes the screen.
        Ui.ShowDialog(Function() New frmLogin)
        Assert.Equal({"Please setup the Branch!"}, Ui.Messages)

        g_AppSettings.BranchID = 3
        ' The first OK has no salesman chosen and gives the salesman message; choosing 7 then lets
        ' the second OK close the dialog with OK.
        Ui.OnForm(Of frmLogin)(Sub(f)
                                   f.btnOK.PerformClick()
                                   f.cboSalesman.SelectedValue = 7
                                   f.btnOK.PerformClick()
                               End Sub, Function(f) f.cboSalesman.Items.Count = 2)
        Assert.Equal(DialogResult.OK, Ui.ShowDialog(Function() New frmLogin))
        Assert.Equal({"Please select a Salesman!"}, Ui.Messages)
        ' The login copies branch 3 and salesman 7, with their names from the rows UseNewDatabase
        ' inserts, into the globals.
        Assert.Equal({"3", "Perth", "7", "Alex"}, {CStr(g_intBranchID), g_strBranchDesc, CStr(g_intSalesmanID), g_strSalesmanName})
    End Sub

    <Fact>
    Public Sub Settings_BehindTheAdminPassword_AreSavedAndUsedAtOnce()
        UseNewDatabase()
        ' This is cleared so the NotNull check below shows that saving with device Intermec
        ' created the scanner.
        g_ScannerIntermec = Nothing
        g_AppSettings.BranchID = -1
        Ui.OnForm(Of frmLogin)(Sub(f) Ui.Tap(f.pbSetting), Function(f) f.cboSalesman.Items.Count = 2)
        Ui.OnForm(Of frmAdminPass)(Sub(f)
                                       ' The wrong entry gives Messages(0); the second entry
                                       ' carries spaces around it and is still accepted, since the
                                       ' settings step that follows must be reached.
                                       f.txtPassword.Text = "wrong"
                                       f.btnOk.PerformClick()
                                       f.txtPassword.Text = " <ADMIN_PASSWORD> "
                                       f.btnOk.PerformClick()
                                   End Sub)
        Ui.OnForm(Of frmSettings)(Sub(f)
                                      f.cboDevice.Text = "Intermec"
                                      f.txtDefaultLocation.Text = "Yard"
                                      f.cboBranch.SelectedValue = 3
                                      ' A non-numeric rivet ID makes the first save fail with the
                                      ' middle of the three messages; with 777 and a supplier
                                      ' code, the second save gives Messages(2).
                                      f.txtRivetID.Text = "abc"
                                      f.btnSave.PerformClick()
                                      f.txtRivetID.Text = "777"
                                      f.txtSupplierCode.Text = "SUP1"
                                      f.btnSave.PerformClick()
                                  End Sub)
        Ui.OnForm(Of frmLogin)(Sub(f)
                                   ' The login shown after the settings closes already lists
                                   ' branch 3, so the saved settings are applied at once.
                                   Assert.Equal(3, f.cboBranch.SelectedValue)
                                   f.Close()
                               End Sub)
        ' The finally block disposes the scanner, deletes the settings file and resets the
        ' globals, because every test shares this module state.
        Try
            Ui.ShowDialog(Function() New frmLogin)

            Assert.Equal(3, Ui.Messages.Count)
            Assert.Equal("Wrong password.", Ui.Messages(0))
            Assert.Equal("Saved successfully!", Ui.Messages(2))
            Assert.Equal({"Intermec", "Yard", "3", "777", "SUP1"}, {g_strDevice, g_strDefaultLocation, CStr(g_intBranchID), CStr(g_intRivetMiningID), g_strSupplierCode})
            Assert.NotNull(g_ScannerIntermec)
            ' Reading the file back shows the values were written out, not only held in the
            ' globals.
            Dim objSaved As clsSettings = clsSettings.LoadSettings()
            Assert.Equal({"Intermec", "Yard", "3", "777", "SUP1"}, {objSaved.Device, objSaved.DefaultLocation, CStr(objSaved.BranchID), CStr(objSaved.RivetMiningID), objSaved.SupplierCode})
        Finally
            clsIntermec.DisposeScanner()
            File.Delete(clsSettings.SettingsFile)
            g_AppSettings = New clsSettings
            g_strDevice = g_AppSettings.Device
            g_strDefaultLocation = "Shop"
        End Try
    End Sub

    <Fact>
    Public Sub Menu_ShowsTheLoginAndLogOutReturnsCancel()
        g_strBranchDesc = "Perth"
        g_strSalesmanName = "Alex"
        g_strAssemblyVersion = "Version 1.0.1.0"
        Ui.OnForm(Of frmMenu)(Sub(f)
                                  Assert.Equal({"(Version 1.0.1.0)", "Perth", "Alex"}, {f.lblVersion.Text, f.lblBranch.Text, f.lblSalesman.Text})
                                  ' RunOnUiThread makes a new disabled sync timer for each run, so
                                  ' Enabled here means the menu itself started it.
                                  Assert.True(g_tmrSyncDetect.Enabled)
                                  f.btnLogout.PerformClick()
                              End Sub)
        ' Log out closes the menu with Cancel.
        Assert.Equal(DialogResult.Cancel, Ui.ShowDialog(Function() New frmMenu))
    End Sub

    <Fact>
    Public Sub Searches_NeedThreeCharacters_AndHandBackTheChosenRow()
        UseNewDatabase()
        Dim strAccountID As String = "", strItemCode As String = ""
        Ui.OnForm(Of frmAccounts)(Sub(f)
                                      ' A two-character code is refused with a message; ACC
                                      ' matches both inserted accounts, so the count reads 2.
                                      f.txtCode.Text = "AC"
                                      Ui.Tap(f.btnSearch)
                                      f.txtCode.Text = "ACC"
                                      Ui.Tap(f.btnSearch)
                                      Assert.Equal("2", f.lblTotalRecord.Text)
                                      ' Row index 1 holds account 11 in the order the search lists
                                      ' them.
                                      f.dgAccount.CurrentRowIndex = 1
                                      f.btnSelect.PerformClick()
                                  End Sub)
        ' The closed callback reads AccountID before the form is disposed.
        Assert.Equal(DialogResult.OK, Ui.ShowDialog(Function() New frmAccounts, Sub(f) strAccountID = f.AccountID))
        Assert.Equal({"Please enter at least 3 digits for Code."}, Ui.Messages)
        Assert.Equal("11", strAccountID)

        Ui.OnForm(Of frmItems)(Sub(f)
                                   ' Empty fields give the first message and "bo" the second;
                                   ' "box" matches only ITEM2's description, and its single row is
                                   ' returned without being chosen.
                                   Ui.Tap(f.btnSearchItemCode)
                                   f.txtItemDesc.Text = "bo"
                                   Ui.Tap(f.btnSearchItemCode)
                                   f.txtItemDesc.Text = "box"
                                   Ui.Tap(f.btnSearchItemCode)
                                   Assert.Equal("1", f.lblTotalRecord.Text)
                                   f.btnSelect.PerformClick()
                               End Sub)
        Assert.Equal(DialogResult.OK, Ui.ShowDialog(Function() New frmItems, Sub(f) strItemCode = f.ItemCode))
        Assert.Equal({"Please enter either Code or Description.", "Please enter at least 3 digits Description."}, Ui.Messages)
        Assert.Equal("ITEM2", strItemCode)
    End Sub

    <Fact>
    Public Sub InputValue_ChecksRequiredAndNumeric()
        Dim lstShown As New List(Of String)
        Dim objValue As Object = Nothing
        Ui.OnForm(Of frmInputValue)(Sub(f)
                                        ' The label is read after each OK, so all three outcomes
                                        ' are kept: a lone space counts as empty, "12a" is not
                                        ' numeric, and "12" clears the message.
                                        For Each strTyped As String In {" ", "12a", "12"}
                                            f.txtInputValue.Text = strTyped
                                            f.btnOk.PerformClick()
                                            lstShown.Add(f.lblMessage.Text)
                                        Next
                                    End Sub)
        Assert.Equal(DialogResult.OK, Ui.ShowDialog(Function() New frmInputValue("Quantity:", "", True, True), Sub(f) objValue = f.InputValue))
        Assert.Equal({"Please enter a value. It cannot be empty!", "Please enter a numeric.", ""}, lstShown)
        ' InputValue hands back the typed text, so the value is the string "12", not a number.
        Assert.Equal("12", objValue)
    End Sub

End Class
