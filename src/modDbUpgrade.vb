''' <summary>
''' Holds the program's whole database schema as one UpgradeDatabase in g_udUpgrades, built once by
''' the module constructor. It pairs three SQL statements that read, update and insert the
''' 'DatabaseVersion' row of tbDBVersion with an ordered list of UpgradeVersion entries, each naming
''' the tables and columns that version brings. The private helpers run DROP TABLE or DELETE FROM on
''' a SqlCeConnection that the caller supplies, opens and keeps ownership of. DropTableBranches goes
''' through DropTables, so it shares that helper's silent handling of errors.
''' </summary>
Module modDbUpgrade
    ''' <summary>
    ''' The field is Public and not ReadOnly, so code outside the module can replace the definition
    ''' after the constructor has set it.
    ''' </summary>
    Public g_udUpgrades As UpgradeDatabase

    ''' <summary>
    ''' A module's Sub New runs once, on first use of a module member, so g_udUpgrades is built
    ''' before any caller can read it.
    ''' </summary>
    Sub New()

        g_udUpgrades = New UpgradeDatabase("SELECT [Value] FROM [tbDBVersion] WHERE [Property] = 'DatabaseVersion'", _
                                            "UPDATE [tbDBVersion] SET [Value] = @Value WHERE [Property] = 'DatabaseVersion'", _
                                            "INSERT INTO [tbDBVersion] ([Property], [Value]) VALUES ('DatabaseVersion', @Value)", _
                                    New UpgradeVersion("1.0.0.0", _
                                                  New UpgradeTable("tbDBVersion", _
                                                                    New UpgradeField("Property", SqlDbType.NVarChar, 50, , True), _
                                                                    New UpgradeField("Value", SqlDbType.NVarChar, 200) _
                                                                    ) _
                                                  ), _
                                    New UpgradeVersion("1.0.0.1", _
                                                  New UpgradeTable("tbQuotes", _
                                                                    New UpgradeField("RecordID", SqlDbType.UniqueIdentifier, , , True, , "newid()"), _
                                                                    New UpgradeField("BranchID", SqlDbType.Int), _
                                                                    New UpgradeField("AccountID", SqlDbType.Int), _
                                                                    New UpgradeField("Location", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("SaleManID", SqlDbType.Int), _
                                                                    New UpgradeField("WorkOrderNo", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("SupplierCode", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("IsRivetQuote", SqlDbType.Bit, , , , , False), _
                                                                    New UpgradeField("DateEntered", SqlDbType.DateTime), _
                                                                    New UpgradeField("Synced", SqlDbType.Bit, , , , , False) _
                                                                    ), _
                                                  New UpgradeTable("tbQuoteDetails", _
                                                                    New UpgradeField("RecordID", SqlDbType.UniqueIdentifier, , , True, , "newid()"), _
                                                                    New UpgradeField("QuoteRecordID", SqlDbType.UniqueIdentifier), _
                                                                    New UpgradeField("AssetNo", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("ServiceCode", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("ProductID", SqlDbType.Int), _
                                                                    New UpgradeField("Quantity", SqlDbType.Int), _
                                                                    New UpgradeField("DateEntered", SqlDbType.DateTime) _
                                                                    ), _
                                                  New UpgradeTable("tbSalesMan", _
                                                                    New UpgradeField("ID", SqlDbType.Int, , , True), _
                                                                    New UpgradeField("Code", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("Name", SqlDbType.NVarChar, 50) _
                                                                    ), _
                                                  New UpgradeTable("tbProducts", _
                                                                    New UpgradeField("ID", SqlDbType.Int, , , True), _
                                                                    New UpgradeField("ItemCode", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("Barcode", SqlDbType.NVarChar, 20), _
                                                                    New UpgradeField("Description", SqlDbType.NVarChar, 100), _
                                                                    New UpgradeField("RetailPrice", SqlDbType.Decimal, 18, 2) _
                                                                    ), _
                                                  New UpgradeTable("tbBranches", _
                                                                    New UpgradeField("ID", SqlDbType.Int, , , True), _
                                                                    New UpgradeField("Description", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("CompanyName", SqlDbType.NVarChar, 50), _
                                                                    New UpgradeField("TradingName", SqlDbType.NVarChar, 50) _
                                                                    ), _
                                                  New UpgradeTable("tbAccounts", _
                                                                    New UpgradeField("ID", SqlDbType.Int, , , True), _
                                                                    New UpgradeField("Code", SqlDbType.NVarChar, 20), _
                                                                    New UpgradeField("Description", SqlDbType.NVarChar, 100) _
                                                                    ) _
                                                  ) _
                                    )
    End Sub

    ''' <summary>
    ''' Any failure is ignored, so calling this when tbBranches does not exist is harmless.
    ''' </summary>
    Private Sub DropTableBranches(ByVal scConnection As SqlServerCe.SqlCeConnection)
        ' Only the table is dropped; the stored DatabaseVersion value is left unchanged by this
        ' call.
        DropTables("tbBranches", scConnection)
    End Sub

    ''' <summary>
    ''' Removes every row but keeps the table and its columns. Unlike DropTables, errors reach the
    ''' caller. The name is placed in the statement without brackets.
    ''' </summary>
    Private Sub DeleteTables(ByVal strTableName As String, ByVal scConnection As SqlServerCe.SqlCeConnection)
        Dim strQuery As String

        ' With no WHERE clause every row goes. A name that needs brackets, such as one with a
        ' space, makes the statement fail, and the exception is thrown to the caller.
        strQuery = "DELETE FROM " & strTableName
        ' Using disposes the command even when execution throws. The connection itself is not
        ' closed or disposed here.
        Using scCommand As New SqlServerCe.SqlCeCommand(strQuery, scConnection)
            ' ExecuteNonQuery needs the connection to be open already. The count of deleted rows
            ' it returns is discarded.
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Every exception is swallowed, including a missing table, so the caller cannot tell whether
    ''' the drop happened.
    ''' </summary>
    Private Sub DropTables(ByVal strTableName As String, ByVal scConnection As SqlServerCe.SqlCeConnection)
        Dim strQuery As String

        ' The Try covers building the statement as well as running it, so any failure in either
        ' step ends here.
        Try
            ' If strTableName is Nothing, the statement becomes "DROP TABLE " with no name. That
            ' fails to run, and the error is swallowed like any other.
            strQuery = "DROP TABLE " & strTableName
            ' As in DeleteTables, only the command is disposed, and the caller's connection stays
            ' open.
            Using scCommand As New SqlServerCe.SqlCeCommand(strQuery, scConnection)
                ' A closed connection or a table that is still referenced raises an exception
                ' here, which the empty Catch below discards.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

End Module
