' Wraps SQL Server Compact access: it creates the database file and its tables on first run,
' checks or upgrades the schema, and runs statements and queries that each open their own
' connection. Several helpers read g_strDatabaseFile and g_strConnectionStringCE directly, so
' configuration must be loaded before any of them runs. CreateDatabase calls SQLCECreateDatabase
' and then CreateTables. CreateTables uses SQLCECheckTableExists and SQLCEExecuteSQLStatement, so
' only missing tables are created. Most helpers show errors in a message box and return a default
' such as 0, False or Nothing; CheckDatabaseVersion and ClearMobileTable throw wrapped exceptions
' instead.
Imports System.Data.SqlServerCe
Imports System.Text
Imports System.IO

Module mdlSQLCE

    Public Sub CreateDatabase()
        Try
            ' The whole step is skipped when the file already exists, so existing data is left
            ' alone and tables are only created right after a new file is made.
            If Not File.Exists(g_strDatabaseFile) Then

                ' SQLCECreateDatabase shows its own SqlCeException, so a failed creation still
                ' reaches CreateTables. CreateTables then finds no file and does nothing.
                Call SQLCECreateDatabase(g_strDatabaseDirectory, g_strDatabaseFile, g_strConnectionStringCE)

                Call CreateTables()

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Public Sub CheckDatabaseVersion()
        Try
            ' Any failure is rethrown with the original type and message written into the text.
            ' The original exception is not attached as InnerException.
            DoUpgradeDatabase(g_strConnectionStringCE, g_udUpgrades)
        Catch ex As Exception
            Throw New Exception("Failed to check/upgrade database. " & vbCrLf & vbCrLf & _
                                "Exception: " & ex.GetType.ToString & vbCrLf & _
                                "Message: " & ex.Message)
        End Try
    End Sub

    Private Sub CreateTables()

        ' Each table has its own creator called from here, so a new table needs a new call.
        Call CreateTableUsers()

    End Sub

    Private Sub CreateTableUsers()
        Dim strSQLStmt As String
        Try
            If File.Exists(g_strDatabaseFile) Then
                ' Because of these two checks, calling this again on a database that already has
                ' the table changes nothing.
                If Not SQLCECheckTableExists("tbUsers", g_strConnectionStringCE) Then

                    ' RecordID is filled by newid() when an insert leaves it out. ID is a plain
                    ' integer column with no key or unique constraint.
                    strSQLStmt = "CREATE TABLE tbUsers ([RecordID] uniqueidentifier PRIMARY KEY DEFAULT newid()" & _
                    ",ID INT" & _
                    ",Name NVARCHAR(50)" & _
                    ",Password NVARCHAR(50)" & _
                    ",Disabled BIT " & _
                    ")"


                    SQLCEExecuteSQLStatement(strSQLStmt, g_strConnectionStringCE)

                End If
            End If
        Catch Ex As SqlCeException
            MessageBox.Show(Ex.Message)
        End Try
    End Sub

    Public Sub SQLCECreateDatabase(ByVal strPath As String, ByVal strNameAndPath As String, ByVal strConnectionString As String)
        Dim sqlCeEng As SqlCeEngine = Nothing

        Try
            ' Only strNameAndPath is checked for existence, while the engine creates whatever file
            ' strConnectionString names, so both must point at the same file.
            If File.Exists(strNameAndPath) Then
            Else
                ' The folder must exist before the engine can create the file; CreateDirectory
                ' does nothing if it is already there.
                Directory.CreateDirectory(strPath)
                sqlCeEng = New SqlCeEngine(strConnectionString)
                sqlCeEng.CreateDatabase()

            End If
        Catch Err As SqlCeException
            MessageBox.Show(Err.Message)
        Finally
            ' The engine is disposed even when CreateDatabase throws.
            If sqlCeEng IsNot Nothing Then sqlCeEng.Dispose()
        End Try


    End Sub

    Public Function SQLCECheckTableExists(ByVal strTableName As String, ByVal strConnectionString As String) As Boolean
        Dim intCounter As Integer
        Dim strSQL As String
        Dim ds As New DataSet

        Try
            SQLCECheckTableExists = False

            ' Quotes in the name are doubled so they stay inside the literal, e.g. ab'c becomes
            ' 'ab''c'.
            strSQL = "SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & Replace(strTableName, "'", "''") & "'"

            ' The query runs on g_strConnectionStringCE inside SQLCEReturnDataSet, not on
            ' strConnectionString.
            ds = SQLCEReturnDataSet(strSQL)
            ' A failed query has shown its message and gives Nothing: the table is not counted.
            If ds Is Nothing Then Return False

            intCounter = ds.Tables(0).Rows.Count

            ' INFORMATION_SCHEMA.TABLES holds one row per table, so one row means present and zero
            ' rows gives False.
            If intCounter = 1 Then
                SQLCECheckTableExists = True
            Else
                SQLCECheckTableExists = False
            End If
        Catch Ex As SqlCeException
            MessageBox.Show(Ex.Message)
        End Try

    End Function


    Public Sub SQLCEDeleteTableRecords(ByVal strTableName As String, ByVal strConnectionString As String)
        Dim strSQLStmt As String

        Try
            strSQLStmt = "DELETE " & strTableName
            ' SQLCEExecuteSQLStatement already shows and swallows its own errors, so this handler
            ' rarely sees one, and the affected-row count is discarded.
            SQLCEExecuteSQLStatement(strSQLStmt, strConnectionString)

        Catch Ex As SqlCeException
            MessageBox.Show(Ex.Message)
        Finally

        End Try

    End Sub

    Public Sub SQLCEDropTable(ByVal strTable As String, ByVal strConnectionString As String)
        Dim strSQL As String

        Try
            ' When the table does not exist, nothing happens and no message is shown.
            If File.Exists(g_strDatabaseFile) AndAlso SQLCECheckTableExists(strTable, strConnectionString) Then
                If SQLCECheckTableExists(strTable, strConnectionString) = True Then

                    Using cn As New SqlCeConnection(strConnectionString)

                        cn.Open()

                        strSQL = "DROP TABLE " & strTable

                        Using cmd1 As SqlCeCommand = New SqlCeCommand(strSQL, cn)
                            cmd1.CommandType = CommandType.Text
                            cmd1.ExecuteNonQuery()
                            cmd1.Dispose()
                        End Using

                        cn.Close()
                        cn.Dispose()

                    End Using

                Else
                End If
            End If

        Catch Ex As SqlCeException
            MessageBox.Show(Ex.Message)

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Returns the row count from ExecuteNonQuery. It also returns 0 when the file is missing or
    ''' the statement failed after its message was shown, so callers cannot tell those cases from
    ''' zero affected rows.
    ''' </summary>
    Public Function SQLCEExecuteSQLStatement(ByVal strSQL As String, ByVal strConnectionString As String) As Integer
        Dim intResult = 0
        Try
            ' Existence is checked on g_strDatabaseFile even when strConnectionString names
            ' another database.
            If File.Exists(g_strDatabaseFile) Then

                Using cn As New SqlCeConnection(strConnectionString)
                    cn.Open()

                    Using cmd As SqlCeCommand = New SqlCeCommand(strSQL, cn)
                        cmd.CommandType = CommandType.Text
                        intResult = cmd.ExecuteNonQuery()
                        cmd.Dispose()
                    End Using

                    cn.Close()
                    cn.Dispose()
                End Using

            End If

        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        Finally
        End Try

        Return intResult
    End Function

    ''' <summary>
    ''' Returns the filled table, or Nothing after a message box on any failure, so callers must
    ''' test for Nothing before use.
    ''' </summary>
    Public Function SQLCEReturnDataTable(ByVal strSQL As String) As DataTable
        Dim dt As DataTable = Nothing
        Try
            Dim da As SqlCeDataAdapter
            Dim dtb As New DataTable
            Using cn As New SqlCeConnection(g_strConnectionStringCE)
                cn.Open()
                da = New SqlCeDataAdapter(strSQL, cn)
                da.Fill(dtb)

                cn.Close()
                cn.Dispose()
            End Using
            dt = dtb

        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Each result set from strSQL becomes one table, so a single SELECT lands in Tables(0).
    ''' Nothing is returned after a failure.
    ''' </summary>
    Public Function SQLCEReturnDataSet(ByVal strSQL As String) As DataSet
        Dim ds As DataSet = Nothing
        Try
            Dim da As SqlCeDataAdapter
            Dim dst As New DataSet
            Using cn As New SqlCeConnection(g_strConnectionStringCE)
                cn.Open()
                da = New SqlCeDataAdapter(strSQL, cn)
                da.Fill(dst)

                cn.Close()
                cn.Dispose()
            End Using
            ds = dst

        Catch Ex As Exception
            MessageBox.Show(Ex.Message)
        End Try
        Return ds

    End Function

    Public Function SQLCEReturnResultSet(ByVal strSql As String) As SqlCeResultSet
        Dim rs As SqlCeResultSet
        Try
            ' The result set reads and writes through its connection, so that stays open for it.
            Dim cn As New SqlCeConnection(g_strConnectionStringCE)
            cn.Open()

            Dim com As SqlCeCommand = cn.CreateCommand()
            com.CommandText = strSql
            ' Scrollable and Updatable let the caller move in both directions and write changes
            ' back. Nothing here closes cn, so the caller owns the result set and its open
            ' connection.
            rs = com.ExecuteResultSet(ResultSetOptions.Scrollable Or ResultSetOptions.Updatable)

            Return rs

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return Nothing

    End Function

    Public Function SQLCEExecuteReader(ByVal strSQL As String, ByVal strConnectionString As String) As Object

        Dim cn As SqlCeConnection = Nothing
        Dim cmd As SqlCeCommand = Nothing
        Dim dr As SqlCeDataReader = Nothing
        Dim objData As Object = Nothing

        Try
            cn = New SqlCeConnection(strConnectionString)
            cn.Open()

            cmd = New SqlCeCommand(strSQL, cn)
            cmd.CommandType = CommandType.Text


            dr = cmd.ExecuteReader()

            ' Each row overwrites objData, so the first column of the last row is returned. If
            ' there are no rows, Nothing is returned.
            While dr.Read()
                ' A NULL value comes back as DBNull.Value, not Nothing.
                objData = dr(0)
            End While


        Catch ex As Exception
            ' SqlCeException goes to ShowErrors for per-error detail; other exceptions show only
            ' their message.
            If TypeOf ex Is SqlCeException Then ShowErrors(ex) Else MessageBox.Show(ex.Message)
        Finally
            ' Always call Close when done reading.
            If dr IsNot Nothing Then dr.Close()
            ' Call Dispose when closing to reduce memory resources
            If cmd IsNot Nothing Then cmd.Dispose()
            If cn IsNot Nothing Then
                cn.Close()
                cn.Dispose()
            End If
        End Try

        Return objData

    End Function

    ''' <summary>
    ''' Shows one message box for the inner exception, if there is one, then one box per SqlCeError
    ''' with its HRESULT in hex, native error and source. Zero numeric parameters and empty string
    ''' parameters are left out.
    ''' </summary>
    Public Sub ShowErrors(ByVal e As SqlCeException)
        Dim err As SqlCeError
        Dim errCollect As SqlCeErrorCollection = e.Errors
        Dim strError As StringBuilder = New StringBuilder()
        Dim ie As Exception = e.InnerException

        If Not (Nothing Is ie) Then
            MessageBox.Show("Inner Exception: " & ie.ToString())
        End If

        For Each err In errCollect
            'add error code depends on the error
            strError.Append(vbCr & " Error Code: " & err.HResult.ToString("X"))
            strError.Append(vbCr & " Message   : " & err.Message)
            strError.Append(vbCr & " Minor Err.: " & err.NativeError)
            strError.Append(vbCr & " Source    : " & err.Source)
            For Each numPar As Integer In err.NumericErrorParameters
                If 0 <> numPar Then strError.Append(vbCr & " Num. Par. : " & numPar)
            Next
            For Each errPar As String In err.ErrorParameters
                If String.Empty <> errPar Then strError.Append(vbCr & " Err. Par. : " & errPar)

            Next
            MessageBox.Show(strError.ToString())
            ' The builder is cleared so each box holds only its own error.
            strError.Remove(0, strError.Length)
        Next err

    End Sub

    ''' <summary>
    ''' Unlike the other helpers, this shows nothing and does not check that the file exists.
    ''' Failures become an ApplicationException with the method named in the message and the
    ''' original kept as InnerException.
    ''' </summary>
    Public Sub ClearMobileTable(ByVal strTableName As String)
        Dim strSQLStmt As String
        Try

            strSQLStmt = "DELETE FROM " & strTableName

            Using cn As New SqlCeConnection(g_strConnectionStringCE)
                cn.Open()

                Using cmd As New SqlCeCommand(strSQLStmt, cn)
                    cmd.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("mdlSQLCE.ClearMobileTable: " & ex.Message, ex)
        End Try
    End Sub

End Module
