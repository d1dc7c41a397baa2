''' <summary>
''' Reads, inserts, renumbers and deletes quote header rows in tbQuotes, with the same per-call
''' pattern as the line methods: open a connection from g_strConnectionStringCE, bind parameters,
''' run one statement and wrap any error in an ApplicationException. InsertQuote creates the
''' RecordID that GetQuoteRecord takes and that tbQuoteDetails lines reference through
''' QuoteRecordID. GetQuoteRecordID maps a work order number back to that key. UpdateQuoteWorkOrder
''' is the only change offered for an existing header, and DeleteQuote removes a header without
''' touching its lines.
''' </summary>
Public Class clsDBQuotes

#Region "Retrieve..."

#Region "GetQuoteRecord..."
    ''' <summary>
    ''' Returns the header rows whose RecordID matches, using the same open, bind and fill sequence
    ''' as the other read methods. The Synced column that InsertQuote writes is not in this SELECT,
    ''' so it cannot be read back through this method.
    ''' </summary>
    Public Shared Function GetQuoteRecord(ByVal guidRecID As Guid) As DataTable
        Try
            Dim strSQL As String = "SELECT RecordID, " & _
                                    "BranchID, " & _
                                    "AccountID, " & _
                                    "Location, " & _
                                    "SaleManID, " & _
                                    "WorkOrderNo, " & _
                                    "SupplierCode, " & _
                                    "DateEntered, " & _
                                    "IsRivetQuote " & _
                                    "FROM tbQuotes " & _
                                    " WHERE RecordID=@RecordID"
            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)

                    'Set up parameters
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidRecID))

                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        ' Callers always get a DataTable, even when no quote matches; a missing
                        ' quote shows up as an empty Rows collection, not as Nothing.
                        Dim dtbData As New DataTable("tbQuotes")

                        dad.Fill(dtbData)

                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using
        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuotes.GetQuoteRecord: Error retrieving data from table ""tbQuotes"": " _
                    & Ex.Message, Ex)
        End Try

    End Function
#End Region

#Region "GetQuoteRecordID(strWorkOrderNo)"
    ''' <summary>
    ''' Looks up the RecordID for a work order number with ExecuteScalar, which reads only the first
    ''' column of the first row. When several quotes share the number, only one of their IDs comes
    ''' back, and which one is not fixed because the query has no ORDER BY.
    ''' </summary>
    Public Shared Function GetQuoteRecordID(ByVal strWorkOrderNo As String) As Guid
        Dim guidResult As Guid = Guid.Empty

        Try
            Dim strSQL As String = "SELECT RecordID " & _
                                "FROM tbQuotes " & _
                                " WHERE WorkOrderNo=@WorkOrderNo"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)

                    'Set up parameters

                    'Parameters: "@WorkOrderNo"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@WorkOrderNo", strWorkOrderNo))

                    'QUERY: Return single value only
                    Dim objResult As Object = cmm.ExecuteScalar()

                    ' This test only screens out a RecordID that is NULL in the database; the
                    ' conversion below needs the value to be a Guid.
                    If objResult IsNot DBNull.Value Then
                        guidResult = CType(objResult, Guid)
                    End If

                End Using

                cnn.Close()

            End Using
        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuotes.GetQuoteRecordID: Error retrieving data from table ""tbQuotes"": " _
                    & Ex.Message, Ex)
        End Try

        Return guidResult
    End Function

#End Region

#End Region

#Region "Add..."

    ''' <summary>
    ''' Creates a quote header with a newly generated RecordID and returns that ID, which
    ''' InsertQuoteDetail then takes as its quote key. WorkOrderNo is stored as passed and is not
    ''' checked against existing quotes, which is why the lookups by work order number can find more
    ''' than one header.
    ''' </summary>
    Public Shared Function InsertQuote(ByVal intBranchID As Integer, _
                                        ByVal intAccountID As Integer, _
                                        ByVal strLocation As String, _
                                        ByVal intSaleManID As Integer, _
                                        ByVal strWorkOrderNo As String, _
                                        ByVal strSupplierCode As String, _
                                        ByVal dtEntered As Date, _
                                        ByVal blnSynced As Boolean, _
                                        ByVal blnIsRivetQuote As Boolean) As Guid

        Dim guidNewID As Guid = Nothing
        Try
            Dim strSQL As String = "INSERT INTO tbQuotes (" & _
                                   " RecordID " & _
                                   " ,BranchID " & _
                                   " ,AccountID " & _
                                   " ,Location " & _
                                   " ,SaleManID " & _
                                   " ,WorkOrderNo " & _
                                   " ,SupplierCode " & _
                                   " ,DateEntered " & _
                                   " ,Synced " & _
                                   " ,IsRivetQuote " & _
                                   " ) " & _
                                   " VALUES (" & _
                                   " @RecordID " & _
                                   " ,@BranchID " & _
                                   " ,@AccountID " & _
                                   " ,@Location " & _
                                   " ,@SaleManID " & _
                                   " ,@WorkOrderNo " & _
                                   " ,@SupplierCode " & _
                                   " ,@DateEntered " & _
                                   " ,@Synced " & _
                                   " ,@IsRivetQuote " & _
                                   " )"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                ' Of the ten values bound below, the two Boolean flags go through
                ' clsMethods.ConvertBoolToBit instead of being bound directly.
                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Set up parameters

                    'Parameters: "@RecordID"
                    Dim guidRecID As Guid = Guid.NewGuid
                    ' As in the line insert, the key is made on the client with Guid.NewGuid, so
                    ' it is known before the INSERT runs and can be returned without reading it
                    ' back.
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidRecID))

                    'Parameters: "@BranchID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@BranchID", intBranchID))

                    'Parameters: "@AccountID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@AccountID", intAccountID))

                    'Parameters: "@Location"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@Location", strLocation))

                    'Parameters: "@SaleManID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@SaleManID", intSaleManID))

                    'Parameters: "@WorkOrderNo"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@WorkOrderNo", strWorkOrderNo))

                    'Parameters: "@SupplierCode"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@SupplierCode", strSupplierCode))

                    'Parameters: "@DateEntered"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@DateEntered", dtEntered))

                    'Parameters: "@Synced"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@Synced", clsMethods.ConvertBoolToBit(blnSynced)))

                    'Parameters: "@IsRivetQuote"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@IsRivetQuote", clsMethods.ConvertBoolToBit(blnIsRivetQuote)))

                    'Perform query and return number of affected records
                    Dim intNumOfRecAffected As Integer = cmm.ExecuteNonQuery()

                    'Determine whether the query was successful or not
                    If intNumOfRecAffected > 0 Then
                        ' Success is judged only by ExecuteNonQuery reporting a row; the Guid
                        ' returned is the one bound as @RecordID.
                        guidNewID = guidRecID
                    End If

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuotes.GetQuoteRecordID: Error retrieving data from table ""tbQuotes"": " _
                    & Ex.Message, Ex)
        End Try

        Return guidNewID

    End Function

#End Region

#Region "Update..."

    ''' <summary>
    ''' Replaces the work order number of one quote header and returns the number of rows changed: 1
    ''' on a match and 0 otherwise. The line queries and GetQuoteRecordID search by WorkOrderNo, so
    ''' after this call they find the quote under its new number. Its lines follow without any
    ''' change, because they point to the header by RecordID, not by work order number.
    ''' </summary>
    Public Shared Function UpdateQuoteWorkOrder(ByVal guidRecID As Guid, _
                                                    ByVal strWorkOrderNo As String) As Integer
        Dim intResult As Integer = 0

        Try
            Dim strSQL As String = "UPDATE tbQuotes " & _
                                    " SET WorkOrderNo=@WorkOrderNo " & _
                                    "WHERE RecordID=@RecordID"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Set up parameters

                    'Parameters: "@RecordID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidRecID))

                    'Parameters: "@WorkOrderNo"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@WorkOrderNo", strWorkOrderNo))

                    'Perform query and return number of affected records
                    intResult = cmm.ExecuteNonQuery()

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuotes.UpdateQuoteWorkOrder: Error updating data from table ""tbQuotes"": " _
                    & Ex.Message, Ex)

        End Try

        Return intResult
    End Function

#End Region

#Region "Delete..."

    ''' <summary>
    ''' Deletes one header by its RecordID and returns the number of rows removed. This statement
    ''' only affects tbQuotes; lines in tbQuoteDetails that point to the header are removed by
    ''' DeleteQuoteDetail, not here. Once the header is gone, GetQuoteRecords no longer returns
    ''' those lines, because of its INNER JOIN on tbQuotes.
    ''' </summary>
    Public Shared Function DeleteQuote(ByVal guidRecID As Guid) As Integer
        Dim intResult As Integer = 0

        Try
            Dim strSQL As String = "DELETE tbQuotes " & _
                            " WHERE RecordID=@RecordID"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Set up parameters

                    'Parameters: "@RecordID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidRecID))

                    'Perform query and return number of affected records
                    intResult = cmm.ExecuteNonQuery()

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuotes.DeleteQuote: Error updating data from table ""tbQuotes"": " _
                    & Ex.Message, Ex)

        End Try

        Return intResult
    End Function

#End Region

End Class
