''' <summary>
''' Returns the salesman list as a DataTable of ID and Name, read with one query over a new
''' connection, and wraps any error in an ApplicationException.
''' </summary>
Public Class clsDBSaleMan

#Region "Retrieve..."

#Region "GetAllSalesMan"
    Public Shared Function GetAllSalesMan() As DataTable
        Try
            ' Rows with an empty Name are dropped, and the rest are sorted by name in ascending
            ' order. Rows whose Name is NULL also drop out, because the inequality is not true for
            ' NULL.
            Dim strSQL As String = "SELECT [ID], [Name] FROM tbSalesMan " & _
                                    " WHERE [NAME] <> '' " & _
                                    " ORDER BY [Name] ASC"
            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        Dim dtbData As New DataTable("tbSalesMan")

                        dad.Fill(dtbData)

                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using
        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBSaleMan.GetAllSalesMan: Error retrieving data from table ""tbSalesMan"": " _
                    & Ex.Message, Ex)
        End Try

    End Function

#End Region

#End Region

End Class
