''' <summary>
''' Reads, adds, changes and removes quote line rows in tbQuoteDetails of the local SQL Server
''' Compact database. Each method is a Shared call that opens its own connection from
''' g_strConnectionStringCE, runs one parameterised statement and disposes everything through nested
''' Using blocks. The four GetQuoteRecords overloads share one SELECT that joins each line to its
''' quote header and its product. They differ only in their WHERE filters, so every table they
''' return has the same columns and the same sort order. InsertQuoteDetail returns the new line's
''' RecordID, which UpdateQuoteDetailQty and DeleteQuoteDetail take to address that single row. No
''' state is kept between calls, and every failure reaches the caller as an ApplicationException
''' wrapping the provider's exception.
''' </summary>
Public Class clsDBQuoteDetails

#Region "Retrieve..."

#Region "GetQuoteRecords..."
    ''' <summary>
    ''' Returns every line of one quote, selected by the RecordID of its header. Both joins are
    ''' INNER, so a line whose ProductID has no row in tbProducts is left out. An unknown quote ID
    ''' gives an empty table, not an error.
    ''' </summary>
    Public Shared Function GetQuoteRecords(ByVal guidQuoteRecID As Guid) As DataTable
        Try
            ' Amount is computed in the query, not stored: Quantity times RetailPrice times 1.1.
            ' For example, 3 units at a RetailPrice of 20.00 come back with an Amount of 66.00.
            ' The ProductID column is read from tbProducts.ID, which the join makes equal to the
            ' line's own ProductID. Rows are sorted by asset, then by service code, then by item
            ' code.
            Dim strSQLQuery As String = "SELECT " & _
                                "tbQuoteDetails.RecordID, " & _
                                "tbQuoteDetails.[QuoteRecordID], " & _
                                "tbQuoteDetails.AssetNo, " & _
                                "tbQuoteDetails.ServiceCode, " & _
                                "tbProducts.ID as [ProductID], " & _
                                "tbProducts.ItemCode, " & _
                                "tbProducts.Description, " & _
                                "tbQuoteDetails.Quantity, " & _
                                "(tbQuoteDetails.Quantity * tbProducts.RetailPrice * 1.1) as [Amount], " & _
                                "tbQuoteDetails.DateEntered " & _
                                "FROM tbQuotes " & _
                                "INNER JOIN tbQuoteDetails ON tbQuotes.[RecordID] = tbQuoteDetails.[QuoteRecordID] " & _
                                "INNER JOIN tbProducts ON tbQuoteDetails.[ProductID] = tbProducts.[ID] " & _
                                "WHERE tbQuotes.[RecordID]=@RecordID " & _
                                "ORDER BY tbQuoteDetails.AssetNo, tbQuoteDetails.ServiceCode, tbProducts.ItemCode"
            ' A new connection is opened on every call; none is passed in or shared, so several
            ' calls cannot run inside one transaction.
            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                ' The Guid travels as a parameter, so the SQL text stays the same whatever value
                ' is passed.
                Using cmm As New SqlServerCe.SqlCeCommand(strSQLQuery, cnn)
                    'Set up parameters
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidQuoteRecID))

                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        ' The DataTable is named tbQuoteDetails, and its columns take the SELECT
                        ' aliases, so Amount and ProductID appear under those names.
                        Dim dtbData As New DataTable("tbQuoteDetails")

                        ' Fill adds one DataRow per result row. Because the connection is already
                        ' open, Fill leaves it open, and the enclosing Using blocks close it.
                        dad.Fill(dtbData)

                        ' Returning from inside the nested Using blocks still disposes the
                        ' adapter, the command and the connection as control leaves each block.
                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            ' Any failure, from opening the database to filling the table, is rethrown as an
            ' ApplicationException. Its message names this method and its InnerException holds the
            ' original error, so callers only need to catch one type.
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.GetQuoteRecords: Error retrieving data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Gives the same columns and order as the Guid overload, but picks the quote by its
    ''' WorkOrderNo. If more than one tbQuotes row shares that number, the lines of all of them come
    ''' back together in one table, and only their QuoteRecordID column tells them apart.
    ''' </summary>
    Public Shared Function GetQuoteRecords(ByVal strWorkOrderNo As String) As DataTable
        Try
            Dim strSQLQuery As String = "SELECT " & _
                                "tbQuoteDetails.RecordID, " & _
                                "tbQuoteDetails.[QuoteRecordID], " & _
                                "tbQuoteDetails.AssetNo,  " & _
                                "tbQuoteDetails.ServiceCode, " & _
                                "tbProducts.ID as [ProductID], " & _
                                "tbProducts.ItemCode, " & _
                                "tbProducts.Description, " & _
                                "tbQuoteDetails.Quantity, " & _
                                "(tbQuoteDetails.Quantity * tbProducts.RetailPrice * 1.1) as [Amount], " & _
                                "tbQuoteDetails.DateEntered " & _
                                "FROM tbQuotes " & _
                                "INNER JOIN tbQuoteDetails ON tbQuotes.[RecordID] = tbQuoteDetails.[QuoteRecordID] " & _
                                "INNER JOIN tbProducts ON tbQuoteDetails.[ProductID] = tbProducts.[ID] " & _
                                "WHERE tbQuotes.[WorkOrderNo]=@WorkOrderNo " & _
                                "ORDER BY tbQuoteDetails.AssetNo, tbQuoteDetails.ServiceCode, tbProducts.ItemCode"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                ' WorkOrderNo is matched by equality in the database, so the number must be given
                ' as it is stored.
                Using cmm As New SqlServerCe.SqlCeCommand(strSQLQuery, cnn)
                    'Set up parameters
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@WorkOrderNo", strWorkOrderNo))

                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        Dim dtbData As New DataTable("tbQuoteDetails")

                        ' A work order number that matches nothing gives a table with all its
                        ' columns but no rows.
                        dad.Fill(dtbData)

                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            ' The message text is the same in all four overloads, so only the InnerException and
            ' the stack trace show which one failed.
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.GetQuoteRecords: Error retrieving data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Narrows one quote's lines to a single product, across every asset and service code where
    ''' that product appears. Several rows can still come back, one for each matching line.
    ''' </summary>
    Public Shared Function GetQuoteRecords(ByVal guidQuoteRecID As Guid, ByVal intProductID As Integer) As DataTable
        Try
            Dim strSQLQuery As String = "SELECT " & _
                                    "tbQuoteDetails.RecordID, " & _
                                    "tbQuoteDetails.[QuoteRecordID], " & _
                                    "tbQuoteDetails.AssetNo, " & _
                                    "tbQuoteDetails.ServiceCode, " & _
                                    "tbProducts.ID as [ProductID], " & _
                                    "tbProducts.ItemCode, " & _
                                    "tbProducts.Description, " & _
                                    "tbQuoteDetails.Quantity, " & _
                                    "(tbQuoteDetails.Quantity * tbProducts.RetailPrice * 1.1) as [Amount], " & _
                                    "tbQuoteDetails.DateEntered " & _
                                    "FROM tbQuotes " & _
                                    "INNER JOIN tbQuoteDetails ON tbQuotes.[RecordID] = tbQuoteDetails.[QuoteRecordID] " & _
                                    "INNER JOIN tbProducts ON tbQuoteDetails.[ProductID] = tbProducts.[ID] " & _
                                    "WHERE tbQuotes.[RecordID]=@RecordID " & _
                                    "AND tbProducts.[ID]=@ProductID " & _
                                    "ORDER BY tbQuoteDetails.AssetNo, tbQuoteDetails.ServiceCode, tbProducts.ItemCode"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQLQuery, cnn)
                    'Set up parameters
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidQuoteRecID))
                    ' Both conditions must hold. The product filter tests tbProducts.ID, which the
                    ' join ties to the line's ProductID.
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@ProductID", intProductID))

                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        Dim dtbData As New DataTable("tbQuoteDetails")

                        dad.Fill(dtbData)

                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.GetQuoteRecords: Error retrieving data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the narrowest filter: one quote, one asset, one service code and one product.
    ''' InsertQuoteDetail does not stop two lines from having the same four values, so this query
    ''' can return more than one row. It returns none when no such line exists.
    ''' </summary>
    Public Shared Function GetQuoteRecords(ByVal guidQuoteRecID As Guid, _
                                            ByVal strAssetNo As String, _
                                            ByVal strServiceCode As String, _
                                            ByVal intProductID As Integer) As DataTable
        Try
            Dim strSQLQuery As String = "SELECT " & _
                                    "tbQuoteDetails.RecordID, " & _
                                    "tbQuoteDetails.[QuoteRecordID], " & _
                                    "tbQuoteDetails.AssetNo, " & _
                                    "tbQuoteDetails.ServiceCode, " & _
                                    "tbProducts.ID as [ProductID], " & _
                                    "tbProducts.ItemCode, " & _
                                    "tbProducts.Description, " & _
                                    "tbQuoteDetails.Quantity, " & _
                                    "(tbQuoteDetails.Quantity * tbProducts.RetailPrice * 1.1) as [Amount], " & _
                                    "tbQuoteDetails.DateEntered " & _
                                    "FROM tbQuotes " & _
                                    "INNER JOIN tbQuoteDetails ON tbQuotes.[RecordID] = tbQuoteDetails.[QuoteRecordID] " & _
                                    "INNER JOIN tbProducts ON tbQuoteDetails.[ProductID] = tbProducts.[ID] " & _
                                    "WHERE tbQuotes.[RecordID]=@RecordID " & _
                                    "AND tbQuoteDetails.[AssetNo]=@AssetNo " & _
                                    "AND tbQuoteDetails.[ServiceCode]=@ServiceCode " & _
                                    "AND tbProducts.[ID]=@ProductID " & _
                                    "ORDER BY tbQuoteDetails.AssetNo, tbQuoteDetails.ServiceCode, tbProducts.ItemCode"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQLQuery, cnn)
                    'Set up parameters
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidQuoteRecID))
                    ' SQL equality is never true against NULL, so lines whose AssetNo or
                    ' ServiceCode is NULL cannot be found by this overload, whatever value is
                    ' passed.
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@AssetNo", strAssetNo))
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@ServiceCode", strServiceCode))
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@ProductID", intProductID))

                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        Dim dtbData As New DataTable("tbQuoteDetails")

                        dad.Fill(dtbData)

                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.GetQuoteRecords: Error retrieving data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)
        End Try

    End Function
#End Region

#End Region

#Region "Add..."

    ''' <summary>
    ''' Adds one line under a quote and returns the RecordID generated for it. This method does not
    ''' check that the quote exists. Quantity is stored as given, so the Amount computed by the read
    ''' queries scales directly with it.
    ''' </summary>
    Public Shared Function InsertQuoteDetail(ByVal guidQuoteRecID As Guid, _
                                            ByVal strAssetCode As String, _
                                            ByVal strServiceCode As String, _
                                            ByVal intProductID As Integer, _
                                            ByVal intQuantity As Integer, _
                                            ByVal dtEntered As DateTime) As Guid

        ' Keeps the Guid default value unless the insert reports at least one affected row.
        Dim guidNewID As Guid = Nothing

        Try
            ' Only these seven columns are written; any other column of tbQuoteDetails gets
            ' whatever default the database defines.
            Dim strSQL As String = "INSERT INTO tbQuoteDetails (" & _
                                    " RecordID " & _
                                    " ,QuoteRecordID " & _
                                    " ,AssetNo " & _
                                    " ,ServiceCode " & _
                                    " ,ProductID " & _
                                    " ,Quantity " & _
                                    " ,DateEntered " & _
                                    " ) " & _
                                    " VALUES (" & _
                                    " @RecordID " & _
                                    " ,@QuoteRecordID " & _
                                    " ,@AssetNo " & _
                                    " ,@ServiceCode " & _
                                    " ,@ProductID " & _
                                    " ,@Quantity " & _
                                    " ,@DateEntered " & _
                                    " )"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Set up parameters

                    'Parameters: "@RecordID"
                    Dim guidRecID As Guid = Guid.NewGuid
                    ' The key is created here with Guid.NewGuid rather than by the database, so
                    ' the method knows the new RecordID without a second query and can return it.
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidRecID))

                    'Parameters: "@QuoteRecordID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@QuoteRecordID", guidQuoteRecID))

                    'Parameters: "@AssetNo"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@AssetNo", strAssetCode))

                    'Parameters: "@ServiceCode"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@ServiceCode", strServiceCode))

                    'Parameters: "@ProductID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@ProductID", intProductID))

                    'Parameters: "@Quantity"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@Quantity", intQuantity))

                    'Parameters: "@DateEntered"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@DateEntered", dtEntered))

                    'Perform query and return number of affected records
                    Dim intNumOfRecAffected As Integer = cmm.ExecuteNonQuery()

                    'Determine whether the query was successful or not
                    If intNumOfRecAffected > 0 Then
                        ' The generated ID is passed back only after ExecuteNonQuery reports a
                        ' written row. A single INSERT with VALUES affects one row, so success
                        ' returns this Guid.
                        guidNewID = guidRecID
                    End If

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            ' Errors raised by the database during the insert arrive here and leave as an
            ' ApplicationException. The return below is therefore reached only when no exception
            ' occurred.
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.InsertQuoteDetail: Error retrieving data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)
        End Try

        Return guidNewID
    End Function

#End Region

#Region "Update..."

    ''' <summary>
    ''' Sets the quantity of one line, found by its RecordID, and returns how many rows changed: 1
    ''' for an existing line and 0 when the ID matches nothing. intQuantity is not checked here, so
    ''' zero or negative values go to the database unchanged and feed straight into the computed
    ''' Amount. For example, -2 units at 10.00 read back as -22.00.
    ''' </summary>
    Public Shared Function UpdateQuoteDetailQty(ByVal guidRecID As Guid, ByVal intQuantity As Integer) As Integer
        Dim intResult As Integer = 0

        Try
            Dim strSQL As String = "UPDATE tbQuoteDetails " & _
                            " SET Quantity=@Quantity " & _
                            "WHERE RecordID=@RecordID"

            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Set up parameters

                    'Parameters: "@RecordID"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@RecordID", guidRecID))

                    'Parameters: "@Quantity"
                    cmm.Parameters.Add(New SqlServerCe.SqlCeParameter("@Quantity", intQuantity))

                    'Perform query and return number of affected records
                    intResult = cmm.ExecuteNonQuery()

                End Using

                cnn.Close()

            End Using

        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.UpdateQuoteDetailQty: Error updating data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)

        End Try

        ' A missing row is reported only through this count of 0, not as an exception.
        Return intResult
    End Function

#End Region

#Region "Delete..."

    ''' <summary>
    ''' Removes one line by its RecordID and returns the number of rows deleted, 0 if none matched.
    ''' The parent quote in tbQuotes stays as it is, even when its last line is removed.
    ''' </summary>
    Public Shared Function DeleteQuoteDetail(ByVal guidRecID As Guid) As Integer
        Dim intResult As Integer = 0

        Try
            ' The WHERE clause is the only thing that limits this DELETE; without it every line in
            ' the table would be removed.
            Dim strSQL As String = "DELETE tbQuoteDetails " & _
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
            ' The wrapped exception keeps the original database error as its InnerException.
            Throw New ApplicationException( _
                    "clsDBQuoteDetails.DeleteQuoteDetail: Error updating data from table ""tbQuoteDetails"": " _
                    & Ex.Message, Ex)

        End Try

        Return intResult
    End Function

#End Region

End Class
