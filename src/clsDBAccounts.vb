' Reads accounts from the SQL Server Compact database named by g_strConnectionStringCE. Each
' function opens its own connection for one query, fills a new DataTable through a
' SqlCeDataAdapter and returns it. The Using blocks dispose the connection, command and adapter
' even on error. A failure inside Try is rethrown as an ApplicationException that keeps the
' original as InnerException.
Imports System.Data.SqlServerCe
Imports Valtatia.PelviTor.mdlGeneral
Imports Valtatia.PelviTor.mdlDeclaration

Public Class clsDBAccounts
  Public Shared Function GetAllAccount() As DataTable
    Dim dtResults As DataTable

    Dim strSQL As String
    ' Rows with an empty Description are left out, and so are rows with a NULL Description,
    ' because NULL compared with '' is never true.
    strSQL = "SELECT [ID], [Description] FROM tbAccounts " & _
             " WHERE [Description] <> '' " & _
             " ORDER BY [Description] ASC"
    Try
      Using scConnection As New SqlCeConnection(g_strConnectionStringCE)
        scConnection.Open()
        Using scCommand As New SqlCeCommand(strSQL, scConnection)
          Using scAdapter As New SqlCeDataAdapter(scCommand)
            dtResults = New DataTable("tbAccount")
            scAdapter.Fill(dtResults)
          End Using
        End Using
        scConnection.Close()
      End Using
      Return dtResults
    Catch ex As Exception
      Throw New ApplicationException("clsDBSaleMan.GetAllSalesMan: Error retrieving data from table ""tbSalesMan"": " + ex.Message, ex)
    End Try
  End Function
  Public Shared Function GetAccounts(ByVal strCode As String, ByVal strDesc As String) As DataTable
    Dim dtResults As DataTable

    Dim strSQL As String
    strSQL = "SELECT [ID], [Code], [Description] FROM [tbAccounts] WHERE "
    If strCode.Length > 0 Then
      strSQL += "([Code] LIKE @Code)"
    End If
    If strDesc.Length > 0 Then
      ' AND is written only when the Code condition is already in the query.
      If strCode.Length > 0 Then
        strSQL += " AND ([Description] LIKE @Desc)"
      Else
        strSQL += " ([Description] LIKE @Desc)"
      End If
    End If
    strSQL += " ORDER BY [Description] ASC"

    Try
      Using scConnection As New SqlCeConnection(g_strConnectionStringCE)
        scConnection.Open()
        Using scCommand As New SqlCeCommand(strSQL, scConnection)
          scCommand.Parameters.Add(New SqlCeParameter("@Code", strCode + "%"))
          If strDesc.Length > 0 Then
            scCommand.Parameters.Add(New SqlCeParameter("@Desc", "%" + strDesc + "%"))
          End If
          Using scAdapter As New SqlCeDataAdapter(scCommand)
            dtResults = New DataTable("tbAccounts")
            scAdapter.Fill(dtResults)
          End Using
        End Using
        scConnection.Close()
      End Using
      Return dtResults
    Catch ex As Exception
      Throw New ApplicationException("clsDBAccounts.GetAccounts: Error retrieving data from table ""tbAccounts"": " + ex.Message, ex)
    End Try
  End Function

End Class
