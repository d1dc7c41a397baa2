' Looks up products in the SQL Server Compact database named by g_strConnectionStringCE: by exact
' item code, by exact barcode, or by a combined prefix and description search. Each function opens
' its own connection, runs one parameterised query, fills a new DataTable named tbProducts and
' returns it. Failures are wrapped in an ApplicationException that keeps the original as
' InnerException. All three return the same ID, ItemCode and Description columns.
Imports System.Data.SqlServerCe
Imports Valtatia.PelviTor.mdlGeneral
Imports Valtatia.PelviTor.mdlDeclaration

Public Class clsDBProducts
  ''' <summary>
  ''' Returns zero rows when no product has this exact ItemCode, and more than one row only if item
  ''' codes repeat.
  ''' </summary>
  Public Shared Function GetProductByItemCode(ByVal strCode As String) As DataTable
    Dim dtResults As DataTable

    Dim strSQL As String
    strSQL = "SELECT [ID], [ItemCode], [Description] FROM tbProducts " & _
             " WHERE ItemCode=@ItemCode" & _
             " ORDER BY [Description] ASC"

    Try
      Using scConnection As New SqlCeConnection(g_strConnectionStringCE)
        scConnection.Open()
        Using scCommand As New SqlCeCommand(strSQL, scConnection)
          scCommand.Parameters.Add(New SqlCeParameter("@ItemCode", strCode))
          Using scAdapter As New SqlCeDataAdapter(scCommand)
            dtResults = New DataTable("tbProducts")
            scAdapter.Fill(dtResults)
          End Using
        End Using
        scConnection.Close()
      End Using
      Return dtResults
    Catch ex As Exception
      Throw New ApplicationException("clsDBProducts.GetProductByItemCode: Error retrieving data from table ""tbProducts"": " + ex.Message, ex)
    End Try
  End Function
  ''' <summary>
  ''' Filters on Barcode, which is used only in the WHERE clause and is not among the returned
  ''' columns.
  ''' </summary>
  Public Shared Function GetProductByBarcode(ByVal strCode As String) As DataTable
    Dim dtResults As DataTable

    Dim strSQL As String
    strSQL = "SELECT [ID], [ItemCode], [Description] FROM tbProducts " & _
             " WHERE Barcode=@Barcode" & _
             " ORDER BY [Description] ASC"

    Try
      Using scConnection As New SqlCeConnection(g_strConnectionStringCE)
        scConnection.Open()
        Using scCommand As New SqlCeCommand(strSQL, scConnection)
          scCommand.Parameters.Add(New SqlCeParameter("@Barcode", strCode))
          Using scAdapter As New SqlCeDataAdapter(scCommand)
            dtResults = New DataTable("tbProducts")
            scAdapter.Fill(dtResults)
          End Using
        End Using
        scConnection.Close()
      End Using
      Return dtResults
    Catch ex As Exception
      Throw New ApplicationException("clsDBProducts.GetProductByItemCode: Error retrieving data from table ""tbProducts"": " + ex.Message, ex)
    End Try
  End Function
  Public Shared Function GetProducts(ByVal strCode As String, ByVal strItemDesc As String) As DataTable
    Dim dtResults As DataTable

    Dim strSQL As String
    strSQL = "SELECT [ID], [ItemCode], [Description] FROM [tbProducts] WHERE "
    If strCode.Length > 0 Then
      ' The one @Code parameter is used twice in this condition.
      strSQL += "(ItemCode LIKE @Code OR Barcode LIKE @Code)"
    End If
    If strItemDesc.Length > 0 Then
      If strCode.Length > 0 Then
        strSQL += " AND ([Description] LIKE @ItemDesc)"
      Else
        strSQL += " ([Description] LIKE @ItemDesc)"
      End If
    End If
    strSQL += " ORDER BY [Description] ASC"

    Try
      Using scConnection As New SqlCeConnection(g_strConnectionStringCE)
        scConnection.Open()
        Using scCommand As New SqlCeCommand(strSQL, scConnection)
          scCommand.Parameters.Add(New SqlCeParameter("@Code", strCode + "%"))
          ' @ItemDesc is bound only when the description condition was added to the query.
          If strItemDesc.Length > 0 Then
            scCommand.Parameters.Add(New SqlCeParameter("@ItemDesc", "%" + strItemDesc + "%"))
          End If
          Using scAdapter As New SqlCeDataAdapter(scCommand)
            dtResults = New DataTable("tbProducts")
            scAdapter.Fill(dtResults)
          End Using
        End Using
        scConnection.Close()
      End Using
      Return dtResults
    Catch ex As Exception
      Throw New ApplicationException("clsDBProducts.GetProducts: Error retrieving data from table ""tbProducts"": " + ex.Message, ex)
    End Try
  End Function

End Class
