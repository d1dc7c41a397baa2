' STAND-IN: System.Data.SqlServerCe (SQL Server Compact), which no registry serves for this
' platform. Only the members the program calls are here, and they hand the work to SQLite through
' Mono.Data.Sqlite (Debian's libmono-sqlite4.0-cil). The few pieces of SQL Server Compact SQL that
' SQLite does not take as they are (DELETE without FROM, the default newid(), INFORMATION_SCHEMA)
' are rewritten in Translate, which also gives the text columns of CREATE TABLE and ALTER TABLE
' SQLite's COLLATE NOCASE, so that text compares without regard to case as in SQL Server Compact;
' all other SQL goes through unchanged.

Namespace Global.System.Data.SqlServerCe

    Public Enum ResultSetOptions
        None = 0
        Updatable = 1
        Scrollable = 2
    End Enum

    Public Class SqlCeEngine
        Implements IDisposable

        Private m_strFile As String

        Public Sub New(ByVal connectionString As String)
            m_strFile = SqlCeConnection.DataSourceFile(connectionString)
        End Sub

        ''' <summary>
        ''' Creates the empty database file; like SQL Server Compact, it refuses a file that is there.
        ''' </summary>
        Public Sub CreateDatabase()
            If IO.File.Exists(m_strFile) Then
                Throw New SqlCeException("The database file already exists. [ File name = " & m_strFile & " ]", 25114, Nothing)
            End If
            Mono.Data.Sqlite.SqliteConnection.CreateFile(m_strFile)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Inner As Mono.Data.Sqlite.SqliteConnection
        Private ReadOnly m_strFile As String

        Public Sub New(ByVal connectionString As String)
            m_strFile = DataSourceFile(connectionString)
            Inner = New Mono.Data.Sqlite.SqliteConnection("Data Source=" & m_strFile)
        End Sub

        ''' <summary>
        ''' The file named by "Data Source = ..." with its backslashes turned into this system's
        ''' separator.
        ''' </summary>
        Friend Shared Function DataSourceFile(ByVal connectionString As String) As String
            For Each strPart As String In connectionString.Split(";"c)
                Dim intEquals As Integer = strPart.IndexOf("="c)
                If intEquals > 0 AndAlso String.Equals(strPart.Substring(0, intEquals).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return strPart.Substring(intEquals + 1).Trim.Replace("\"c, IO.Path.DirectorySeparatorChar)
                End If
            Next
            Throw New ArgumentException("The connection string names no Data Source.")
        End Function

        ''' <summary>
        ''' SQL Server Compact opens only a file that exists; SQLite would create it, so that is
        ''' checked first.
        ''' </summary>
        Public Sub Open()
            If Not IO.File.Exists(m_strFile) Then
                Throw New SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " & m_strFile & " ]", 25046, Nothing)
            End If
            SqlCeException.Run(Sub() Inner.Open())
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub

        Public Function CreateCommand() As SqlCeCommand
            Return New SqlCeCommand("", Me)
        End Function

        Public Function BeginTransaction() As SqlCeTransaction
            Return New SqlCeTransaction(SqlCeException.Run(Function() Inner.BeginTransaction()))
        End Function

        ''' <summary>
        ''' SQLite has one isolation, serializable, which serves each of the three levels SQL Server
        ''' Compact takes; the others it refuses, as SQL Server Compact does.
        ''' </summary>
        Public Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As SqlCeTransaction
            If Not {IsolationLevel.ReadCommitted, IsolationLevel.RepeatableRead, IsolationLevel.Serializable}.Contains(isolationLevel) Then
                Throw New ArgumentException("Isolation level " & isolationLevel.ToString() & " is not supported.")
            End If
            Return BeginTransaction()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeTransaction
        Implements IDisposable

        Friend ReadOnly Inner As Mono.Data.Sqlite.SqliteTransaction

        Friend Sub New(ByVal transaction As Mono.Data.Sqlite.SqliteTransaction)
            Inner = transaction
        End Sub

        Public Sub Commit()
            SqlCeException.Run(Sub() Inner.Commit())
        End Sub

        Public Sub Rollback()
            SqlCeException.Run(Sub() Inner.Rollback())
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Inner.Dispose()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public ParameterName As String
        Public Value As Object

        Public Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Inherits ObjectModel.Collection(Of SqlCeParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As SqlCeParameter
            Dim objParameter As New SqlCeParameter(parameterName, value)
            Add(objParameter)
            Return objParameter
        End Function
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Public CommandText As String
        Public CommandType As CommandType = CommandType.Text
        Public Connection As SqlCeConnection
        Public Transaction As SqlCeTransaction
        Public ReadOnly Parameters As New SqlCeParameterCollection

        ' A uniqueidentifier in the text form that Guid parameters are stored in.
        Private Const NewIdSql As String = "lower(hex(randomblob(4)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(2)) || '-' || hex(randomblob(6)))"

        ' INFORMATION_SCHEMA answered from SQLite's own catalogue, with the columns the program reads.
        Private Const TablesSql As String = "(SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%')"
        Private Const ColumnsSql As String = "(SELECT TABLE_NAME, COLUMN_NAME, lower(trim(substr(T, 1, instr(T || '(', '(') - 1))) AS DATA_TYPE, " &
            "CASE WHEN N THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, D AS COLUMN_DEFAULT, NULL AS AUTOINC_NEXT, " &
            "CASE WHEN instr(T, '(') > 0 AND instr(T, ',') = 0 THEN CAST(substr(T, instr(T, '(') + 1) AS INTEGER) END AS CHARACTER_MAXIMUM_LENGTH, " &
            "CASE WHEN instr(T, ',') > 0 THEN CAST(substr(T, instr(T, '(') + 1) AS INTEGER) END AS NUMERIC_PRECISION, " &
            "CASE WHEN instr(T, ',') > 0 THEN CAST(substr(T, instr(T, ',') + 1) AS INTEGER) END AS NUMERIC_SCALE " &
            "FROM (SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, p.type AS T, p.""notnull"" AS N, p.dflt_value AS D " &
            "FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table'))"
        Private Const IndexesSql As String = "(SELECT m.name AS TABLE_NAME, p.name AS COLUMN_NAME, 1 AS PRIMARY_KEY " &
            "FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table' AND p.pk > 0)"

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As SqlCeConnection, ByVal transaction As SqlCeTransaction)
            Me.New(commandText, connection)
            Me.Transaction = transaction
        End Sub

        Friend Shared Function Translate(ByVal strSql As String) As String
            Dim arrRewrites As String(,) = {{"^\s*DELETE\s+(?!FROM\b)", "DELETE FROM "}, {"DEFAULT\s+newid\(\)", "DEFAULT (" & NewIdSql & ")"},
                {"INFORMATION_SCHEMA\.TABLES", TablesSql}, {"INFORMATION_SCHEMA\.COLUMNS", ColumnsSql}, {"INFORMATION_SCHEMA\.INDEXES", IndexesSql},
                {"(?<=^\s*(CREATE|ALTER)\s+TABLE\b.*(\]|\w)\s+)N(VARCHAR|CHAR|TEXT)\b(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE"}}
            For intRewrite As Integer = 0 To arrRewrites.GetUpperBound(0)
                strSql = Text.RegularExpressions.Regex.Replace(strSql, arrRewrites(intRewrite, 0), arrRewrites(intRewrite, 1), Text.RegularExpressions.RegexOptions.IgnoreCase)
            Next
            Return strSql
        End Function

        ''' <summary>
        ''' Guids are stored as their text, the form that the newid() default writes too.
        ''' </summary>
        Friend Function CreateInner(ByVal strSql As String, ByVal parameters As IEnumerable(Of SqlCeParameter)) As Mono.Data.Sqlite.SqliteCommand
            Dim cmd As New Mono.Data.Sqlite.SqliteCommand(strSql, Connection.Inner)
            If Transaction IsNot Nothing Then cmd.Transaction = Transaction.Inner
            For Each objParameter As SqlCeParameter In parameters
                Dim objValue As Object = objParameter.Value
                If objValue Is Nothing Then objValue = DBNull.Value
                If TypeOf objValue Is Guid Then objValue = objValue.ToString()
                cmd.Parameters.AddWithValue(objParameter.ParameterName, objValue)
            Next
            Return cmd
        End Function

        Private Function CreateInner() As Mono.Data.Sqlite.SqliteCommand
            Return CreateInner(Translate(CommandText), Parameters)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As Mono.Data.Sqlite.SqliteCommand = CreateInner()
                Return SqlCeException.Run(Function() cmd.ExecuteNonQuery())
            End Using
        End Function

        ''' <summary>
        ''' CommandType is not looked at here: with TableDirect, SQL Server Compact reads the named
        ''' table, while this stub sends CommandText to SQLite as SQL after Translate, whatever
        ''' CommandType is.
        ''' </summary>
        Public Function ExecuteReader() As SqlCeDataReader
            Dim cmd As Mono.Data.Sqlite.SqliteCommand = CreateInner()
            Return New SqlCeDataReader(SqlCeException.Run(Function() cmd.ExecuteReader()))
        End Function

        ''' <summary>
        ''' The first column of the first row, or Nothing when there is no row.
        ''' </summary>
        Public Function ExecuteScalar() As Object
            Using rdr As SqlCeDataReader = ExecuteReader()
                If rdr.Read() Then Return rdr(0)
                Return Nothing
            End Using
        End Function

        ''' <summary>
        ''' With CommandType.TableDirect, CommandText is the table whose records are inserted.
        ''' </summary>
        Public Function ExecuteResultSet(ByVal options As ResultSetOptions) As SqlCeResultSet
            ' The options are ignored and the result set reads no rows: it only keeps a
            ' TableDirect table's column names for CreateRecord and Insert. SQL Server Compact
            ' differs: there, Scrollable and Updatable give a result set that can be moved through
            ' and whose rows can be changed.
            Return New SqlCeResultSet(Me)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeDataReader
        Implements IDisposable

        Private ReadOnly m_rdrInner As Mono.Data.Sqlite.SqliteDataReader

        Friend Sub New(ByVal reader As Mono.Data.Sqlite.SqliteDataReader)
            m_rdrInner = reader
        End Sub

        Public ReadOnly Property FieldCount As Integer
            Get
                Return m_rdrInner.FieldCount
            End Get
        End Property

        Public Function GetName(ByVal ordinal As Integer) As String
            Return m_rdrInner.GetName(ordinal)
        End Function

        ''' <summary>
        ''' A declared column keeps its type. A computed one with a fraction is numeric in SQL Server
        ''' Compact, so it comes back as Decimal rather than SQLite's Double.
        ''' </summary>
        Public Function GetFieldType(ByVal ordinal As Integer) As Type
            Dim objType As Type = m_rdrInner.GetFieldType(ordinal)
            If objType Is GetType(Double) AndAlso String.IsNullOrEmpty(m_rdrInner.GetDataTypeName(ordinal)) Then Return GetType(Decimal)
            Return objType
        End Function

        Public Function Read() As Boolean
            Return SqlCeException.Run(Function() m_rdrInner.Read())
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Dim objValue As Object = m_rdrInner.GetValue(ordinal)
                If TypeOf objValue Is Double AndAlso GetFieldType(ordinal) Is GetType(Decimal) Then Return Convert.ToDecimal(objValue)
                Return objValue
            End Get
        End Property

        Public Sub Close()
            m_rdrInner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_rdrInner.Dispose()
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Implements IDisposable

        Private ReadOnly m_cmd As SqlCeCommand

        Public Sub New(ByVal selectCommand As SqlCeCommand)
            m_cmd = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal connection As SqlCeConnection)
            m_cmd = New SqlCeCommand(selectCommandText, connection)
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            ' The connection must already be open. The framework's DbDataAdapter.Fill opens a
            ' closed connection and closes it again afterwards, but this stub calls ExecuteReader
            ' at once.
            Using rdr As SqlCeDataReader = m_cmd.ExecuteReader()
                Dim intColumn As Integer
                For intColumn = 0 To rdr.FieldCount - 1
                    If Not dataTable.Columns.Contains(rdr.GetName(intColumn)) Then dataTable.Columns.Add(rdr.GetName(intColumn), rdr.GetFieldType(intColumn))
                Next
                Dim arrValues(rdr.FieldCount - 1) As Object
                Dim intRows As Integer = 0
                Do While rdr.Read()
                    For intColumn = 0 To rdr.FieldCount - 1
                        arrValues(intColumn) = rdr(intColumn)
                    Next
                    dataTable.Rows.Add(arrValues)
                    intRows += 1
                Loop
                Return intRows
            End Using
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet.Tables.Add("Table"))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeUpdatableRecord
        Friend ReadOnly Values As New Dictionary(Of Integer, Object)

        Public Sub SetValue(ByVal ordinal As Integer, ByVal value As Object)
            ' Any ordinal is kept as given, where SQL Server Compact refuses an ordinal with no
            ' column. Here a bad ordinal only fails in Insert, when the column list is indexed
            ' with it.
            Values(ordinal) = value
        End Sub
    End Class

    ''' <summary>
    ''' The records of a TableDirect command's table: new records are inserted through the
    ''' command's connection and transaction.
    ''' </summary>
    Public Class SqlCeResultSet
        Implements IDisposable

        Private ReadOnly m_cmd As SqlCeCommand
        Private ReadOnly m_lstColumns As New List(Of String)

        Friend Sub New(ByVal command As SqlCeCommand)
            m_cmd = command
            If command.CommandType = CommandType.TableDirect Then
                Using rdr As SqlCeDataReader = New SqlCeCommand("SELECT * FROM [" & command.CommandText & "] WHERE 0", command.Connection, command.Transaction).ExecuteReader()
                    For intColumn As Integer = 0 To rdr.FieldCount - 1
                        m_lstColumns.Add(rdr.GetName(intColumn))
                    Next
                End Using
            End If
        End Sub

        Public Function CreateRecord() As SqlCeUpdatableRecord
            Return New SqlCeUpdatableRecord
        End Function

        Public Sub Insert(ByVal record As SqlCeUpdatableRecord)
            Dim lstNames As New List(Of String)
            Dim lstParameters As New List(Of SqlCeParameter)
            For Each kvp As KeyValuePair(Of Integer, Object) In record.Values
                lstNames.Add("[" & m_lstColumns(kvp.Key) & "]")
                lstParameters.Add(New SqlCeParameter("@p" & kvp.Key, kvp.Value))
            Next
            Dim strSql As String = "INSERT INTO [" & m_cmd.CommandText & "] (" & String.Join(",", lstNames) & ") VALUES (" &
                String.Join(",", lstParameters.Select(Function(p) p.ParameterName)) & ")"
            Using cmd As Mono.Data.Sqlite.SqliteCommand = m_cmd.CreateInner(strSql, lstParameters)
                SqlCeException.Run(Function() cmd.ExecuteNonQuery())
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeError
        Public ReadOnly HResult As Integer
        Public ReadOnly Message As String
        Public ReadOnly NativeError As Integer
        Public ReadOnly Source As String
        ''' <summary>
        ''' These are fixed values for every error, unlike SQL Server Compact, which fills the
        ''' numeric and string error parameters from the error that occurred.
        ''' </summary>
        Public ReadOnly NumericErrorParameters As Integer() = {0, 0, 0}
        Public ReadOnly ErrorParameters As String() = {"", "", ""}

        Friend Sub New(ByVal hResult As Integer, ByVal message As String, ByVal nativeError As Integer, ByVal source As String)
            Me.HResult = hResult
            Me.Message = message
            Me.NativeError = nativeError
            Me.Source = source
        End Sub
    End Class

    Public Class SqlCeErrorCollection
        Inherits ObjectModel.Collection(Of SqlCeError)
    End Class

    Public Class SqlCeException
        Inherits Common.DbException

        Public ReadOnly Errors As New SqlCeErrorCollection

        Friend Sub New(ByVal message As String, ByVal nativeError As Integer, ByVal innerException As Exception)
            MyBase.New(message, innerException)
            Errors.Add(New SqlCeError(HResult, message, nativeError, "SQL Server Compact ADO.NET Data Provider"))
        End Sub

        ''' <summary>
        ''' Runs one SQLite call and hands its failure on as a SqlCeException.
        ''' </summary>
        Friend Shared Function Run(Of T)(ByVal action As Func(Of T)) As T
            Try
                Return action()
            Catch ex As Mono.Data.Sqlite.SqliteException
                Throw New SqlCeException(ex.Message, CInt(ex.ErrorCode), ex)
            End Try
        End Function

        Friend Shared Sub Run(ByVal action As Action)
            Run(Function()
                    action()
                    Return True
                End Function)
        End Sub
    End Class

End Namespace
