''' <summary>
''' Returns every row of tbUsers as a DataTable sorted by Name, using the same open, fill and
''' error-wrapping pattern as the other data classes.
''' </summary>
Public Class clsDBUsers

#Region "Retrieve..."

#Region "GetAllUsers"
    Public Shared Function GetAllUsers() As DataTable
        Try
            ' Unlike the salesman query, this one has no filter, so users with empty names are
            ' included. Both the RecordID and ID columns are returned.
            Dim strSQL As String = "SELECT RecordID, [ID], [Name] FROM tbUsers " & _
                                    " ORDER BY [Name] ASC"
            Using cnn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
                'Open database connection
                cnn.Open()

                Using cmm As New SqlServerCe.SqlCeCommand(strSQL, cnn)
                    'Retrieve data into a data table
                    Using dad As New SqlServerCe.SqlCeDataAdapter(cmm)
                        Dim dtbData As New DataTable("tbUsers")

                        dad.Fill(dtbData)

                        Return dtbData

                    End Using

                End Using

                cnn.Close()

            End Using
        Catch Ex As Exception
            Throw New ApplicationException( _
                    "clsDBUsers.GetAllUsers: Error retrieving data from table ""tbUsers"": " _
                    & Ex.Message, Ex)
        End Try

    End Function

#End Region

#End Region

End Class
