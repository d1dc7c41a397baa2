''' <summary>
''' Master-list sync: with the menu up, a SyncReady folder makes the sync screen replace the tables
''' named by the CSV files in MasterList.
''' </summary>
Public Class SyncTests

    <Fact>
    Public Sub Sync_WhileTheMenuIsUp_ReplacesTheTablesAndDeletesTheFilesLoaded()
        UseNewDatabase()
        Dim strProducts As String = Path.Combine(g_strDeviceMasterListDir, "tbProducts.csv")
        File.WriteAllLines(strProducts, {"""ID"",""ItemCode"",""Barcode"",""Description"",""RetailPrice""",
                                         """5"",""ITEM5"",""9300005"",""Rivet, steel"",""1.50""",
                                         """6"",""ITEM6"",""9300006"",""Washer"",""0.20"""})
        File.WriteAllLines(Path.Combine(g_strDeviceMasterListDir, "tbSalesMan.csv"), {"""ID"",""Code"",""Name""", """9"",""S9"",""Sam"""})
        ' A row with a field more than the table has fails that file, which is kept for the next sync.
        Dim strAccounts As String = Path.Combine(g_strDeviceMasterListDir, "tbAccounts.csv")
        File.WriteAllLines(strAccounts, {"""ID"",""Code"",""Description""", """13"",""ACC13"",""Coal Co"",""x"""})
        Ui.OnForm(Of frmMenu)(Sub(f) Directory.CreateDirectory(g_strDeviceIndicateSyncDir))
        Ui.OnForm(Of frmSync)(Sub(f) Assert.True(f.Visible))
        Ui.OnForm(Of frmMenu)(Sub(f) f.btnLogout.PerformClick(), Function(f) Not Directory.Exists(g_strDeviceIndicateSyncDir))
        Ui.ShowDialog(Function() New frmMenu)

        Dim dtProducts As DataTable = clsDBProducts.GetProducts("ITEM", "")
        Assert.Equal({"Rivet, steel", "Washer"}, dtProducts.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))))
        Assert.Equal(1.5D, Scalar("SELECT RetailPrice FROM tbProducts WHERE ID = 5"))
        Assert.Equal({"Sam"}, clsDBSaleMan.GetAllSalesMan().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
        Assert.Equal({strAccounts}, Directory.GetFiles(g_strDeviceMasterListDir))
        Assert.StartsWith("Index was out of range", Ui.Messages.Single())
    End Sub

End Class
