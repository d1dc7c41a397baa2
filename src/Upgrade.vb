''' <summary>
''' Describes database schema upgrades as a tree of data objects. An UpgradeVersion turns its
''' version string into a System.Version and holds UpgradeEntryVersion items, which here are either
''' UpgradeProc delegates run against an open SqlCeConnection or UpgradeTable groups. Each
''' UpgradeTable holds UpgradeEntryTable items, which are UpgradeField column definitions or
''' UpgradeRecord values. UpgradeField turns its settings into a column clause for CREATE TABLE or
''' ALTER TABLE, and checks a row of existing column metadata against itself. Apart from an
''' UpgradeProc delegate, none of these classes opens a connection or runs SQL.
''' </summary>
Public Class UpgradeVersion
  Public Version As System.Version
  Public Upgrades As UpgradeEntryVersion()
  Public Sub New(ByVal Version As String, ByVal ParamArray Upgrades As UpgradeEntryVersion())
    ' New System.Version throws on a string that is not a dotted version such as "1.2.0", so a bad
    ' literal fails as soon as the upgrade list is built.
    Me.Version = New System.Version(Version)
    Me.Upgrades = Upgrades
  End Sub
End Class

Public Class UpgradeProc
  Inherits UpgradeEntryVersion

  ''' <summary>
  ''' The procedure gets the connection and issues its own commands; UpgradeProc does not open it,
  ''' close it or wrap it in a transaction.
  ''' </summary>
  Public Delegate Sub UpgradeProcedure(ByVal scConnection As System.Data.SqlServerCe.SqlCeConnection)
  Private m_dProcedure As UpgradeProcedure

  Public Sub New(ByVal Procedure As UpgradeProcedure)
    m_dProcedure = Procedure
  End Sub
  Friend Sub Run(ByVal scConnection As System.Data.SqlServerCe.SqlCeConnection)
    m_dProcedure(scConnection)
  End Sub
End Class

Public Class UpgradeTable
  Inherits UpgradeEntryVersion

  Public TableName As String
  Public Upgrades As UpgradeEntryTable()

  ''' <summary>
  ''' Because Upgrades is a ParamArray, callers can list entries inline; with none given, Upgrades
  ''' is an empty array rather than Nothing.
  ''' </summary>
  Public Sub New(ByVal TableName As String, ByVal ParamArray Upgrades As UpgradeEntryTable())
    Me.TableName = TableName
    Me.Upgrades = Upgrades
  End Sub
End Class

Public Class UpgradeField
  Inherits UpgradeEntryTable

  Public FieldName As String
  Public FieldType As SqlDbType
  Public Precision As Integer
  Public PrecisionSpecified As Boolean
  Public Scale As Integer
  Public ScaleSpecified As Boolean
  Public IsPrimaryKey As Boolean
  Public IsNullable As Boolean
  Public DefaultValue As Object
  Public IsIdentity As Boolean

  ''' <summary>
  ''' Precision and Scale use -1 to mean not given; any other value, including 0, sets the matching
  ''' Specified flag. A DefaultValue of Nothing means no DEFAULT clause, while DBNull.Value asks for
  ''' DEFAULT NULL.
  ''' </summary>
  Public Sub New(ByVal FieldName As String, ByVal FieldType As SqlDbType, Optional ByVal Precision As Integer = -1, Optional ByVal Scale As Integer = -1, Optional ByVal IsPrimaryKey As Boolean = False, Optional ByVal IsNullable As Boolean = False, Optional ByVal DefaultValue As Object = Nothing, Optional ByVal IsIdentity As Boolean = False)
    Me.FieldName = FieldName
    Me.FieldType = FieldType

    If Precision <> -1 Then
      Me.PrecisionSpecified = True
      Me.Precision = Precision
    End If

    If Scale <> -1 Then
      Me.ScaleSpecified = True
      Me.Scale = Scale
    End If

    Me.IsPrimaryKey = IsPrimaryKey
    Me.IsNullable = IsNullable
    Me.DefaultValue = DefaultValue
    Me.IsIdentity = IsIdentity
  End Sub

  ''' <summary>
  ''' Builds one column clause in this order: bracketed name, the enum name upper-cased as the SQL
  ''' type, optional size, nullability, DEFAULT, IDENTITY(1,1), PRIMARY KEY. For example, "Price",
  ''' Decimal, Precision 18, Scale 2 and DefaultValue 0D give "[Price] DECIMAL(18,2) NOT NULL
  ''' DEFAULT 0".
  ''' </summary>
  Friend Function GetCreateTableColumnDefinition() As String
    'example
    'CREATE TABLE tbSamples (
    ' fldMandatoryText NVARCHAR(255) NOT NULL DEFAULT 'test',
    ' fldNullText NVARCHAR(255) NULL,
    ' fldIdentity INT IDENTITY(1,1) PRIMARY KEY
    ')

    Dim strResult As String = "[" & Me.FieldName & "] " & Me.FieldType.ToString.ToUpper

    ' A Scale given without a Precision adds nothing, because both branches need
    ' PrecisionSpecified.
    If Me.PrecisionSpecified And Me.ScaleSpecified Then
      'Precision and Scale
      strResult &= "(" & Precision & "," & Scale & ")"
    ElseIf Me.PrecisionSpecified And Not Me.ScaleSpecified Then
      'Precision
      strResult &= "(" & Precision & ")"
    End If

    If Me.IsNullable Then
      strResult &= " NULL"
    Else
      strResult &= " NOT NULL"
    End If

    If Me.DefaultValue IsNot Nothing Then
      If TypeOf Me.DefaultValue Is System.DBNull OrElse Me.DefaultValue Is Nothing Then
        strResult &= " DEFAULT NULL"
      ElseIf TypeOf Me.DefaultValue Is String Then
        'text-specific
        Select Case Me.FieldType
          ' For UniqueIdentifier and DateTime columns, a string default is appended without
          ' quotes, so it is read as an SQL expression. For other types it is quoted with inner
          ' single quotes doubled, so O'Neil becomes 'O''Neil'.
          Case SqlDbType.UniqueIdentifier
            strResult &= " DEFAULT " & CStr(DefaultValue)
          Case SqlDbType.DateTime
            strResult &= " DEFAULT " & CStr(Me.DefaultValue)
          Case Else
            strResult &= " DEFAULT " & Chr(39) & CStr(Me.DefaultValue).Replace("'", "''") & Chr(39)
        End Select
      ElseIf TypeOf Me.DefaultValue Is DateTime Then
        'date-specific
        strResult &= " DEFAULT " & Chr(39) & CType(Me.DefaultValue, DateTime).ToString("yyyy-MM-dd HH:mm:ss") & Chr(39)
      ElseIf TypeOf Me.DefaultValue Is Boolean Then
        'boolean-specific
        If CType(Me.DefaultValue, Boolean) Then
          strResult &= " DEFAULT 1"
        Else
          strResult &= " DEFAULT 0"
        End If
      ElseIf TypeOf Me.DefaultValue Is Byte _
        OrElse TypeOf Me.DefaultValue Is SByte _
        OrElse TypeOf Me.DefaultValue Is Int16 _
        OrElse TypeOf Me.DefaultValue Is UInt16 _
        OrElse TypeOf Me.DefaultValue Is Int32 _
        OrElse TypeOf Me.DefaultValue Is UInt32 _
        OrElse TypeOf Me.DefaultValue Is Int64 _
        OrElse TypeOf Me.DefaultValue Is UInt64 _
        OrElse TypeOf Me.DefaultValue Is System.Single _
        OrElse TypeOf Me.DefaultValue Is System.Double _
        OrElse TypeOf Me.DefaultValue Is Decimal Then
        'number specific, with a point for the decimals whatever the culture
        strResult &= " DEFAULT " & Convert.ToString(Me.DefaultValue, System.Globalization.CultureInfo.InvariantCulture)
      Else
        'Other types
        strResult &= " DEFAULT " & CStr(Me.DefaultValue)
      End If
    End If

    If Me.IsIdentity Then
      strResult &= " IDENTITY(1,1)"
    End If

    If Me.IsPrimaryKey Then
      strResult &= " PRIMARY KEY"
    End If

    Return strResult
  End Function

  ''' <summary>
  ''' Builds the clause for adding a column to an existing table, and differs from
  ''' GetCreateTableColumnDefinition in two places. With no DefaultValue the column is written as
  ''' NULL whatever IsNullable says, so rows already in the table need no value. A string default is
  ''' always quoted, even for UniqueIdentifier or DateTime columns.
  ''' </summary>
  Friend Function GetAlterTableColumnDefinition() As String
    'expects an absolutely empty data set

    Dim strResult As String = "[" & Me.FieldName & "] " & Me.FieldType.ToString.ToUpper

    If Me.PrecisionSpecified And Me.ScaleSpecified Then
      'Precision and Scale
      strResult &= "(" & Precision & "," & Scale & ")"
    ElseIf Me.PrecisionSpecified And Not Me.ScaleSpecified Then
      'Precision
      strResult &= "(" & Precision & ")"
    End If

    If Me.DefaultValue IsNot Nothing Then
      If Me.IsNullable Then
        strResult &= " NULL"
      Else
        strResult &= " NOT NULL"
      End If
    Else
      strResult &= " NULL"
    End If

    If Me.DefaultValue IsNot Nothing Then
      If TypeOf Me.DefaultValue Is System.DBNull OrElse Me.DefaultValue Is Nothing Then
        strResult &= " DEFAULT NULL"
      ElseIf TypeOf Me.DefaultValue Is String Then
        'text-specific
        strResult &= " DEFAULT " & Chr(39) & CStr(Me.DefaultValue).Replace("'", "''") & Chr(39)
      ElseIf TypeOf Me.DefaultValue Is DateTime Then
        'date-specific
        strResult &= " DEFAULT " & Chr(39) & CType(Me.DefaultValue, DateTime).ToString("yyyy-MM-dd HH:mm:ss") & Chr(39)
      ElseIf TypeOf Me.DefaultValue Is Boolean Then
        'boolean-specific
        If CType(Me.DefaultValue, Boolean) Then
          strResult &= " DEFAULT 1"
        Else
          strResult &= " DEFAULT 0"
        End If
      ElseIf TypeOf Me.DefaultValue Is Byte _
        OrElse TypeOf Me.DefaultValue Is SByte _
        OrElse TypeOf Me.DefaultValue Is Int16 _
        OrElse TypeOf Me.DefaultValue Is UInt16 _
        OrElse TypeOf Me.DefaultValue Is Int32 _
        OrElse TypeOf Me.DefaultValue Is UInt32 _
        OrElse TypeOf Me.DefaultValue Is Int64 _
        OrElse TypeOf Me.DefaultValue Is UInt64 _
        OrElse TypeOf Me.DefaultValue Is System.Single _
        OrElse TypeOf Me.DefaultValue Is System.Double _
        OrElse TypeOf Me.DefaultValue Is Decimal Then
        'number specific, with a point for the decimals whatever the culture
        strResult &= " DEFAULT " & Convert.ToString(Me.DefaultValue, System.Globalization.CultureInfo.InvariantCulture)
      Else
        'Other types
        strResult &= " DEFAULT " & CStr(Me.DefaultValue)
      End If
    End If

    If Me.IsIdentity Then
      strResult &= " IDENTITY(1,1)"
    End If

    If Me.IsPrimaryKey Then
      strResult &= " PRIMARY KEY"
    End If

    Return strResult
  End Function

  ''' <summary>
  ''' drColDef must hold the columns datatype, size, scale, precision, is_nullable, is_identity
  ''' and is_primary_key. The type must equal the enum name in lower case, e.g. NVarChar matches
  ''' "nvarchar"; Variant matches "sql_variant".
  ''' </summary>
  Friend Function CompareColumn(ByVal drColDef As DataRow) As Boolean
    'Returns False if the column is different from its definition

    If Me.FieldType = SqlDbType.Variant And CType(drColDef("datatype"), String) <> "sql_variant" Then
      'If there is a datatype mismatch, returns False
      Return False
    ElseIf Me.FieldType <> SqlDbType.Variant And CType(drColDef("datatype"), String) <> Me.FieldType.ToString.ToLower Then
      'If there is a datatype mismatch, returns False
      Return False
    Else
      'datatypes match
      Select Case Me.FieldType
        ' For these fixed-size types only the type name is compared, so a Precision set on the
        ' definition is ignored.
        Case SqlDbType.BigInt, SqlDbType.Bit, SqlDbType.DateTime, SqlDbType.Float, SqlDbType.Image, SqlDbType.Int, SqlDbType.Money, SqlDbType.NText, SqlDbType.Real, SqlDbType.SmallDateTime, SqlDbType.SmallInt, SqlDbType.SmallMoney, SqlDbType.Text, SqlDbType.Timestamp, SqlDbType.TinyInt, SqlDbType.UniqueIdentifier, SqlDbType.Variant, SqlDbType.Xml, SqlDbType.Date
        ' Length types compare Precision with the size column, so NVarChar with Precision 255
        ' matches a size of 255. When no Precision was given the field stays 0, and only a size of
        ' 0 matches.
        Case SqlDbType.VarBinary, SqlDbType.VarChar, SqlDbType.Binary, SqlDbType.NVarChar, SqlDbType.Char, SqlDbType.NChar
          'Precision must be specified
          If Me.Precision <> CType(drColDef("size"), Integer) Then Return False
        Case SqlDbType.Time, SqlDbType.DateTime2, SqlDbType.DateTimeOffset
          'Only Scale must be specified
          If Me.Precision <> CType(drColDef("scale"), Integer) Then Return False
        ' Decimal needs both values to agree: Precision 18 and Scale 2 match only a row with
        ' precision 18 and scale 2. Types not listed in any case skip the size checks.
        Case SqlDbType.Decimal
          'Precision and Scale must be specified
          If Me.Precision <> CType(drColDef("precision"), Integer) Or Me.Scale <> CType(drColDef("scale"), Integer) Then Return False
      End Select

      'Test for Null
      If drColDef("is_nullable").ToString.ToUpper = "NO" And Me.IsNullable Then Return False

      'Test for Identity
      If CType(drColDef("is_identity"), Boolean) <> Me.IsIdentity Then Return False

      'Test for Primary Key
      If CType(drColDef("is_primary_key"), Boolean) <> Me.IsPrimaryKey Then Return False

      ' Reached only when type, size where checked, nullability, identity and primary key all
      ' pass. The nullability test fails only for a NOT NULL column (is_nullable "NO") paired with
      ' a nullable definition, so a nullable column still matches a NOT NULL definition.
      Return True
    End If
  End Function


End Class

''' <summary>
''' Holds the five values given for a per-record change inside an UpgradeTable, stored as passed;
''' this class formats no SQL from them.
''' </summary>
Public Class UpgradeRecord
  Inherits UpgradeEntryTable

  Public TestField As String
  Public TestValue As Object
  Public UpdateField As String
  Public UpdateValue As Object
  Public AddIfNotExist As Boolean

  Public Sub New(ByVal TestField As String, ByVal TestValue As Object, ByVal UpdateField As String, ByVal UpdateValue As Object, ByVal AddIfNotExist As Boolean)
    Me.TestField = TestField
    Me.TestValue = TestValue
    Me.UpdateField = UpdateField
    Me.UpdateValue = UpdateValue
    Me.AddIfNotExist = AddIfNotExist
  End Sub
End Class
