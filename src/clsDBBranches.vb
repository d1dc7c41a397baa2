' Returns every branch, sorted by description, from the SQL Server Compact database named by
' g_strConnectionStringCE. It opens a fresh connection for the one query and rethrows any failure
' as an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlServerCe
Imports Valtatia.PelviTor.mdlGeneral
Imports Valtatia.PelviTor.mdlDeclaration

Public Class clsDBBranches
  Public Shared Function GetAllBranches() As DataTable
    Dim dtResults As DataTable

    Dim strSQL As String
    strSQL = "SELECT [ID], [Description], [CompanyName], [TradingName] FROM tbBranches " & _
             " ORDER BY [Description] ASC"

    Try
      Using scConnection As New SqlCeConnection(g_strConnectionStringCE)
        scConnection.Open()
        Using scCommand As New SqlCeCommand(strSQL, scConnection)
          Using scAdapter As New SqlCeDataAdapter(scCommand)
            dtResults = New DataTable("tbBranches")
            scAdapter.Fill(dtResults)
          End Using
        End Using
        scConnection.Close()
      End Using
      Return dtResults
    Catch ex As Exception
      Throw New ApplicationException("clsDBBranches.GetAllBranches: Error retrieving data from table ""tbBranches"": " + ex.Message, ex)
    End Try
  End Function

End Class
