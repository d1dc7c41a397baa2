''' <summary>
''' The data layer's public calls against a database: the version upgrade, quotes and their lines,
''' and the master list look-ups.
''' </summary>
Public Class DataTests

    <Fact>
    Public Sub CheckDatabaseVersion_SecondRunChangesNothing()
        UseNewDatabase()
        ' The table count after UseNewDatabase is the baseline. The second CheckDatabaseVersion
        ' must leave it, the single tbDBVersion row and the two tbProducts rows already there
        ' unchanged, so a repeated upgrade adds no table and duplicates no row.
        Dim intTables As Integer = mdlSQLCE.SQLCEReturnDataTable("SELECT * FROM INFORMATION_SCHEMA.TABLES").Rows.Count

        mdlSQLCE.CheckDatabaseVersion()

        Assert.Equal(intTables, mdlSQLCE.SQLCEReturnDataTable("SELECT * FROM INFORMATION_SCHEMA.TABLES").Rows.Count)
        ' COUNT(*) comes back from SQLite as a 64-bit integer, so the expected counts are written
        ' as Long to compare equal.
        Assert.Equal(1L, Scalar("SELECT COUNT(*) FROM tbDBVersion"))
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM tbProducts"))
    End Sub

    <Fact>
    Public Sub CheckDatabaseVersion_CompletesATbQuotesLeftAt1000()
        UseNewDataFolder()
        mdlSQLCE.SQLCECreateDatabase(g_strDatabaseDirectory, g_strDatabaseFile, g_strConnectionStringCE)
        Dim guidOld As Guid = Guid.NewGuid
        Exec("CREATE TABLE [tbDBVersion] ([Property] NVARCHAR(50) NOT NULL PRIMARY KEY, [Value] NVARCHAR(200) NOT NULL)",
             "INSERT INTO tbDBVersion VALUES ('DatabaseVersion', '1.0.0.0')",
             "CREATE TABLE [tbQuotes] ([RecordID] UNIQUEIDENTIFIER NOT NULL PRIMARY KEY, [BranchID] INT NOT NULL, [WorkOrderNo] NVARCHAR(50) NOT NULL)",
             "INSERT INTO tbQuotes VALUES ('" & guidOld.ToString() & "', 3, 'WO-OLD')")

        mdlSQLCE.CheckDatabaseVersion()

        Dim dt As DataTable = clsDBQuotes.GetQuoteRecord(guidOld)
        Assert.Equal("WO-OLD", dt.Rows(0)("WorkOrderNo"))
        Assert.Equal(False, dt.Rows(0)("IsRivetQuote"))
        Assert.Equal(DBNull.Value, dt.Rows(0)("SupplierCode"))
        Assert.Equal("1.0.0.1", Scalar("SELECT [Value] FROM tbDBVersion"))
        Assert.True(mdlSQLCE.SQLCECheckTableExists("tbAccounts", g_strConnectionStringCE))
    End Sub

    <Fact>
    Public Sub UpgradeField_VariantColumnMatchesAndAFractionalDefaultKeepsItsPoint()
        Dim dtColumns As New DataTable
        ' These are the column names CompareColumn reads. Columns.Add with a name alone gives
        ' String columns, and Rows.Add returns the new row, which is passed straight to
        ' CompareColumn.
        For Each strColumn As String In {"datatype", "size", "scale", "precision", "is_nullable", "is_identity", "is_primary_key"}
            dtColumns.Columns.Add(strColumn)
        Next
        Dim ufVariant As New UpgradeField("Value", SqlDbType.Variant, IsNullable:=True)
        ' A Variant field must match a sql_variant column, and the same row with int must not
        ' match.
        Assert.True(ufVariant.CompareColumn(dtColumns.Rows.Add("sql_variant", 0, 0, 0, "YES", False, False)))
        Assert.False(ufVariant.CompareColumn(dtColumns.Rows.Add("int", 0, 0, 0, "YES", False, False)))

        Dim ciBefore As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes 1.5 as 1,5, so a default formatted with the current culture would end in
        ' DEFAULT 1,5. Both the CREATE and the ALTER definition must give 1.5.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim ufPrice As New UpgradeField("Price", SqlDbType.Decimal, 18, 2, DefaultValue:=1.5D)
            Assert.EndsWith(" DEFAULT 1.5", ufPrice.GetCreateTableColumnDefinition())
            Assert.EndsWith(" DEFAULT 1.5", ufPrice.GetAlterTableColumnDefinition())
        Finally
            ' The culture is restored even when an assertion fails, so later tests on this thread
            ' keep their own culture.
            Threading.Thread.CurrentThread.CurrentCulture = ciBefore
        End Try
    End Sub

    <Fact>
    Public Sub Quote_LinesInsertReadWithAmountUpdateAndDelete()
        UseNewDatabase()
        Dim guidQuote As Guid = clsDBQuotes.InsertQuote(3, 11, "Shop", 7, "WO-9", "6I05000", Date.UtcNow, False, True)
        Dim guidLine1 As Guid = clsDBQuoteDetails.InsertQuoteDetail(guidQuote, "A1", "S1", 1, 3, Date.UtcNow)
        clsDBQuoteDetails.InsertQuoteDetail(guidQuote, "A1", "S2", 2, 2, Date.UtcNow)

        Dim dtHeader As DataTable = clsDBQuotes.GetQuoteRecord(guidQuote)
        Assert.Equal(guidQuote, dtHeader.Rows(0)("RecordID"))
        Assert.Equal(True, dtHeader.Rows(0)("IsRivetQuote"))
        Assert.Equal(guidQuote, clsDBQuotes.GetQuoteRecordID("WO-9"))
        Dim dtLines As DataTable = clsDBQuoteDetails.GetQuoteRecords(guidQuote)
        ' Lines come back as ITEM1 then ITEM2. Amount is quantity times unit price: 3 × 11 = 33
        ' for ITEM1 and 2 × 13.75 = 27.5 for ITEM2.
        Assert.Equal({"ITEM1", "ITEM2"}, dtLines.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ItemCode"))))
        Assert.Equal(33D, dtLines.Rows(0)("Amount"))
        Assert.Equal(27.5D, dtLines.Rows(1)("Amount"))
        Assert.Equal(guidLine1, clsDBQuoteDetails.GetQuoteRecords(guidQuote, 1).Rows(0)("RecordID"))
        ' All three criteria must match: S2 with 2 finds the second line, while S1 with 2 mixes
        ' the two lines and finds none.
        Assert.Equal(1, clsDBQuoteDetails.GetQuoteRecords(guidQuote, "A1", "S2", 2).Rows.Count)
        Assert.Equal(0, clsDBQuoteDetails.GetQuoteRecords(guidQuote, "A1", "S1", 2).Rows.Count)

        Assert.Equal(1, clsDBQuoteDetails.UpdateQuoteDetailQty(guidLine1, 5))
        Assert.Equal(1, clsDBQuotes.UpdateQuoteWorkOrder(guidQuote, "WO-10"))
        ' With the quantity at 5 the amount is 5 × 11 = 55. The lines are found by the new work
        ' order number, and the old number now gives Guid.Empty.
        Assert.Equal(55D, clsDBQuoteDetails.GetQuoteRecords("WO-10").Rows(0)("Amount"))
        Assert.Equal(Guid.Empty, clsDBQuotes.GetQuoteRecordID("WO-9"))

        Assert.Equal(1, clsDBQuoteDetails.DeleteQuoteDetail(guidLine1))
        Assert.Equal(1, clsDBQuoteDetails.GetQuoteRecords(guidQuote).Rows.Count)
        Assert.Equal(1, clsDBQuotes.DeleteQuote(guidQuote))
        Assert.Equal(0, clsDBQuotes.GetQuoteRecord(guidQuote).Rows.Count)
    End Sub

    <Fact>
    Public Sub LookUps_ReturnTheirRows()
        UseNewDatabase()
        Exec("INSERT INTO tbUsers (ID, Name, Password, Disabled) VALUES (1, 'admin', 'x', 0)")

        Assert.Equal("Rivet gun", clsDBProducts.GetProductByItemCode("ITEM1").Rows(0)("Description"))
        ' The lower-case code finds the same product because text compares without regard to case.
        Assert.Equal("Rivet gun", clsDBProducts.GetProductByItemCode("item1").Rows(0)("Description"))
        Assert.Equal("ITEM2", clsDBProducts.GetProductByBarcode("9300002").Rows(0)("ItemCode"))
        ' A barcode given as an item code finds nothing, so the two look-ups search different
        ' columns.
        Assert.Equal(0, clsDBProducts.GetProductByItemCode("9300002").Rows.Count)
        Assert.Equal(2, clsDBProducts.GetProducts("ITEM", "").Rows.Count)
        Assert.Equal("ITEM2", clsDBProducts.GetProducts("930", "box").Rows(0)("ItemCode"))
        ' GetAllAccount lists one account, although GetAccounts with the ACC filter finds two.
        Assert.Equal({"Acme Mining"}, clsDBAccounts.GetAllAccount().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Description"))))
        Assert.Equal(2, clsDBAccounts.GetAccounts("ACC", "").Rows.Count)
        Assert.Equal(1, clsDBAccounts.GetAccounts("", "acme").Rows.Count)
        Assert.Equal("Perth", clsDBBranches.GetAllBranches().Rows(0)("Description"))
        Assert.Equal({"Alex"}, clsDBSaleMan.GetAllSalesMan().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
        Dim drUser As DataRow = clsDBUsers.GetAllUsers().Rows(0)
        Assert.Equal("admin", drUser("Name"))
        ' RecordID must read back as a Guid, not as the text it is stored as.
        Assert.IsType(Of Guid)(drUser("RecordID"))
    End Sub

    <Fact>
    Public Sub DataClasses_WithoutTheDatabaseFile_FailAsSqlServerCompactDoes()
        UseNewDataFolder()

        ' Without the file, Open throws a SqlCeException, which GetAllSalesMan hands on wrapped in
        ' an ApplicationException.
        Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(Sub() clsDBSaleMan.GetAllSalesMan())
        Assert.IsType(Of SqlServerCe.SqlCeException)(ex.InnerException)
        ' SQLCEExecuteSQLStatement returns 0 instead of throwing, and the failed open must not
        ' create the database file.
        Assert.Equal(0, mdlSQLCE.SQLCEExecuteSQLStatement("DELETE tbQuotes", g_strConnectionStringCE))
        Assert.False(File.Exists(g_strDatabaseFile))
        ' Assert.Throws checks the exact type, so CheckDatabaseVersion must throw a plain
        ' Exception, not a subclass of it.
        Assert.Throws(Of Exception)(Sub() mdlSQLCE.CheckDatabaseVersion())
    End Sub

    <Fact>
    Public Sub TableHelpers_DeleteRowsReadAndDrop()
        UseNewDatabase()
        Ui.Run(Sub()
                   ' Appending an empty string turns a Nothing result into an empty string. ORDER
                   ' BY ID DESC puts the highest ID first, so this checks the first value
                   ' returned.
                   Assert.Equal("Alex", mdlSQLCE.SQLCEExecuteReader("SELECT Name FROM tbSalesMan ORDER BY ID DESC, Name", g_strConnectionStringCE) & "")
                   mdlSQLCE.SQLCEDeleteTableRecords("tbProducts", g_strConnectionStringCE)
                   Assert.Equal(0, mdlSQLCE.SQLCEReturnDataSet("SELECT * FROM tbProducts").Tables(0).Rows.Count)
                   mdlSQLCE.SQLCEDropTable("tbAccounts", g_strConnectionStringCE)
                   Assert.False(mdlSQLCE.SQLCECheckTableExists("tbAccounts", g_strConnectionStringCE))
                   ' With the file deleted, SQLCECheckTableExists gives False and shows a message:
                   ' the one Open raises for a missing file, checked after the block.
                   File.Delete(g_strDatabaseFile)
                   Assert.False(mdlSQLCE.SQLCECheckTableExists("tbUsers", g_strConnectionStringCE))
               End Sub)
        ' Single fails unless exactly one message was shown in the whole block, so every earlier
        ' call in it must show none.
        Assert.StartsWith("The database file cannot be found.", Ui.Messages.Single())
    End Sub

End Class
