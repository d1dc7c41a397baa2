' Brings a SQL Server Compact database up to the newest schema described by an UpgradeDatabase.
' DoUpgradeDatabase reads the stored version, then applies each newer version in ascending order
' through ApplyUpgradeVersion and records it right after, so a failure stops with the last fully
' applied version stored. ApplyUpgradeVersion compares each table entry against the live schema
' read from INFORMATION_SCHEMA, creating tables or adding and altering columns, then writes record
' entries; procedure entries run their own code. Every step shares the one connection opened by
' DoUpgradeDatabase.
Imports System.Data.SqlServerCe
Public Module mdlUpgrade

    Public Sub DoUpgradeDatabase(ByVal strConnectionString As String, ByVal udDatabase As UpgradeDatabase)
        Using scConnection As New SqlCeConnection(strConnectionString)
            Dim vDatabaseVersion As Version

            scConnection.Open()

            Try
                vDatabaseVersion = GetDatabaseVersion(scConnection, udDatabase)
            Catch ex As Exception
                vDatabaseVersion = New Version(0, 0, 0, 0)
            End Try

            For Each uvVersion In From v In udDatabase.Versions Order By v.Version
                If uvVersion.Version > vDatabaseVersion Then
                    ApplyUpgradeVersion(scConnection, uvVersion)
                    vDatabaseVersion = uvVersion.Version
                    ' Stored after each version rather than once at the end, so a later failing
                    ' version does not cause earlier ones to be reapplied on the next run.
                    SetDatabaseVersion(scConnection, udDatabase, vDatabaseVersion)
                End If
            Next

            scConnection.Close()
        End Using
    End Sub

    Private Function GetDatabaseVersion(ByVal scConnection As SqlCeConnection, ByVal udDatabase As UpgradeDatabase) As Version
        Dim objVersion As Object
        Using scCommand As New SqlCeCommand(udDatabase.SelectVersionSql, scConnection)
            objVersion = scCommand.ExecuteScalar
            ' ExecuteScalar gives Nothing when the query returns no row and DBNull when the value
            ' is null; both mean no version has been stored yet.
            If objVersion Is Nothing OrElse TypeOf objVersion Is DBNull Then
                Return New Version(0, 0, 0, 0)
            Else
                Return New Version(CStr(objVersion))
            End If
        End Using
    End Function

    Private Sub SetDatabaseVersion(ByVal scConnection As SqlCeConnection, ByVal udDatabase As UpgradeDatabase, ByVal vVersion As Version)
        Dim intResult As Integer

        Using scTransaction As SqlCeTransaction = scConnection.BeginTransaction
            Using scCommand As New SqlCeCommand(udDatabase.UpdateVersionSql, scConnection, scTransaction)
                scCommand.Parameters.AddWithValue("@Value", vVersion.ToString())
                intResult = scCommand.ExecuteNonQuery
            End Using
            ' Zero rows updated means no version row exists yet, which happens on the first
            ' upgrade, so one is inserted.
            If intResult = 0 Then
                Using scCommand As New SqlCeCommand(udDatabase.InsertVersionSql, scConnection, scTransaction)
                    scCommand.Parameters.AddWithValue("@Value", vVersion.ToString())
                    intResult = scCommand.ExecuteNonQuery
                End Using
            End If
            scTransaction.Commit()
        End Using
    End Sub

    Private Sub ApplyUpgradeVersion(ByVal scConnection As SqlCeConnection, ByVal uvVersion As UpgradeVersion)
        Dim dtTable As DataTable
        Dim drResults() As DataRow, uf As UpgradeField
        ' The table list is read once; a table created by an earlier entry of this same version is
        ' added to it, so a later entry for that table adds its fields.
        Dim lstTables As List(Of String) = GetListOfTables(scConnection)

        For Each uvUpgrade As UpgradeEntryVersion In uvVersion.Upgrades
            If TypeOf uvUpgrade Is UpgradeTable Then
                Dim utTable As UpgradeTable = uvUpgrade
                If lstTables.Contains(utTable.TableName) Then
                    ' The column description is read once per existing table, before any of its
                    ' fields are changed.
                    dtTable = GetTableDescription(scConnection, utTable.TableName)
                    For Each ueEntry As UpgradeEntryTable In utTable.Upgrades
                        If TypeOf ueEntry Is UpgradeField Then
                            uf = ueEntry
                            ' Each field is looked up by name in the description; the first
                            ' matching row is what CompareColumn judges.
                            drResults = dtTable.Select("name = '" & uf.FieldName & "'")
                            If drResults IsNot Nothing AndAlso drResults.Length > 0 Then
                                ' A column is altered only when CompareColumn reports a
                                ' difference; a matching column is left untouched.
                                If Not uf.CompareColumn(drResults(0)) Then
                                    AlterTableField(scConnection, utTable.TableName, uf)
                                End If
                            Else
                                AddTableField(scConnection, utTable.TableName, uf)
                            End If
                        End If
                    Next
                Else
                    ' A new table is created with all its fields in one statement, so the
                    ' per-field checks above are not needed for it.
                    AddTable(scConnection, utTable)
                    lstTables.Add(utTable.TableName)
                End If
                ' Records are written after the schema work for both new and existing tables, so
                ' they can target columns added in this same entry.
                For Each ueEntry As UpgradeEntryTable In utTable.Upgrades
                    If TypeOf ueEntry Is UpgradeRecord Then
                        AlterTableValue(scConnection, utTable.TableName, ueEntry)
                    End If
                Next
            ElseIf TypeOf uvUpgrade Is UpgradeProc Then
                Dim upUpgrade As UpgradeProc = uvUpgrade
                upUpgrade.Run(scConnection)
            End If
        Next
    End Sub

    Private Function GetListOfTables(ByVal scConnection As SqlCeConnection) As List(Of String)
        Dim scReader As SqlCeDataReader
        Dim lstTables As New List(Of String)

        ' Names are compared later with List.Contains, so a TableName must match the stored name's
        ' case exactly or an existing table is treated as new.
        Using scCommand As New SqlCeCommand("SELECT table_name FROM INFORMATION_SCHEMA.TABLES", scConnection)
            scReader = scCommand.ExecuteReader
            Do While scReader.Read
                lstTables.Add(scReader(0))
            Loop
            scReader.Close()
        End Using

        Return lstTables
    End Function

    Private Function GetTableDescription(ByVal scConnection As SqlCeConnection, ByVal strTableName As String) As DataTable
        Dim dtResult As DataTable

        ' The aliases name, precision, scale, size, is_identity, is_primary_key, datatype and
        ' default are the column names of the rows handed to CompareColumn; the COALESCE calls
        ' turn a missing identity or index into 0, and a column in several indexes yields one row
        ' per index.
        Using scCommand As New SqlCeCommand("SELECT c.[COLUMN_NAME] as [name], c.[NUMERIC_PRECISION] as [precision], c.[NUMERIC_SCALE] as [scale], c.[CHARACTER_MAXIMUM_LENGTH] AS size, c.[is_nullable], COALESCE(c.[AUTOINC_NEXT],0) as [is_identity], COALESCE(i.[PRIMARY_KEY], 0) AS is_primary_key, c.[DATA_TYPE] AS datatype, c.[COLUMN_DEFAULT] AS [default] FROM INFORMATION_SCHEMA.COLUMNS c LEFT JOIN INFORMATION_SCHEMA.INDEXES i ON i.[COLUMN_NAME] = c.[COLUMN_NAME] AND i.[TABLE_NAME] = c.[TABLE_NAME] WHERE c.[TABLE_NAME] = @TableName", scConnection)
            scCommand.Parameters.AddWithValue("@TableName", strTableName)
            Using scAdapter As New SqlCeDataAdapter(scCommand)
                dtResult = New DataTable
                scAdapter.Fill(dtResult)
            End Using
        End Using

        Return dtResult
    End Function

    Private Sub AddTable(ByVal scConnection As SqlCeConnection, ByVal utTable As UpgradeTable)
        Dim strQuery As String
        Dim lstColumns As New List(Of String)

        For Each ueEntry As UpgradeEntryTable In utTable.Upgrades
            If TypeOf ueEntry Is UpgradeField Then
                Dim ufField As UpgradeField = ueEntry
                lstColumns.Add(ufField.GetCreateTableColumnDefinition)
            End If
        Next

        ' Fields become a comma-separated list; two fields on table T give CREATE TABLE [T]
        ' (definition1,definition2).
        strQuery = "CREATE TABLE [" & utTable.TableName & "] (" & String.Join(",", lstColumns.ToArray) & ")"
        Using scCommand As New SqlCeCommand(strQuery, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddTableField(ByVal scConnection As SqlCeConnection, ByVal strTable As String, ByVal ufField As UpgradeField)
        Dim strQuery As String

        strQuery = "ALTER TABLE [" & strTable & "] ADD " & ufField.GetAlterTableColumnDefinition
        Using scCommand As New SqlCeCommand(strQuery, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AlterTableField(ByVal scConnection As SqlCeConnection, ByVal strTable As String, ByVal ufField As UpgradeField)
        Dim strQuery As String

        ' Uses the same definition text as AddTableField, so GetAlterTableColumnDefinition must
        ' suit both ADD and ALTER COLUMN.
        strQuery = "ALTER TABLE [" & strTable & "] ALTER COLUMN " & ufField.GetAlterTableColumnDefinition
        Using scCommand As New SqlCeCommand(strQuery, scConnection)
            scCommand.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AlterTableValue(ByVal scConnection As SqlCeConnection, ByVal strTable As String, ByVal urRecord As UpgradeRecord)
        Dim strQuery As String
        Dim intResult As Integer

        ' Without a usable test field or test value the record is a single-column existence check
        ' on UpdateField; an empty TestField counts as missing.
        If urRecord.TestField Is Nothing OrElse urRecord.TestValue Is Nothing OrElse urRecord.TestField.Length = 0 Then
            strQuery = "SELECT COUNT(*) FROM [" & strTable & "] WHERE [" & urRecord.UpdateField & "] = @Value"
            Using scCommand As New SqlCeCommand(strQuery, scConnection)
                scCommand.Parameters.AddWithValue("@Value", urRecord.UpdateValue)
                intResult = scCommand.ExecuteScalar()
            End Using
            ' When a matching row already exists nothing is written.
            If intResult = 0 AndAlso urRecord.AddIfNotExist Then
                strQuery = "INSERT INTO [" & strTable & "] ([" & urRecord.UpdateField & "]) VALUES (@UpdateValue)"
                Using scCommand As New SqlCeCommand(strQuery, scConnection)
                    scCommand.Parameters.AddWithValue("@UpdateValue", urRecord.UpdateValue)
                    intResult = scCommand.ExecuteNonQuery()
                End Using
            End If
        Else
            ' With a test field the record acts as a keyed upsert: for TestField Key, TestValue
            ' "Theme", UpdateField Value and UpdateValue "Dark", every row whose Key is "Theme"
            ' gets Value "Dark".
            strQuery = "UPDATE [" & strTable & "] SET [" & urRecord.UpdateField & "] = @Value WHERE [" & urRecord.TestField & "] = @Entry"
            Using scCommand As New SqlCeCommand(strQuery, scConnection)
                scCommand.Parameters.AddWithValue("@Entry", urRecord.TestValue)
                scCommand.Parameters.AddWithValue("@Value", urRecord.UpdateValue)
                intResult = scCommand.ExecuteNonQuery()
            End Using
            ' If no row matched and AddIfNotExist is set, a row holding both the test value and
            ' the update value is inserted; other columns receive their defaults.
            If intResult = 0 AndAlso urRecord.AddIfNotExist Then
                strQuery = "INSERT INTO [" & strTable & "] ([" & urRecord.TestField & "], [" & urRecord.UpdateField & "]) VALUES (@TestField, @UpdateValue)"
                Using scCommand As New SqlCeCommand(strQuery, scConnection)
                    scCommand.Parameters.AddWithValue("@TestField", urRecord.TestValue)
                    scCommand.Parameters.AddWithValue("@UpdateValue", urRecord.UpdateValue)
                    intResult = scCommand.ExecuteNonQuery()
                End Using
            End If
        End If
    End Sub
End Module
