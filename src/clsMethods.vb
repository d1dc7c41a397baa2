' Turns a DataTable into CSV text and writes text to files, with small helpers that map booleans
' to "1"/"0" and delete files while ignoring failures. ExportDataTableToCSV builds the whole
' string in memory, which CreateCSVFile can then write out.
Imports System
Imports System.Data
Imports System.Text
Imports System.IO

Public Class clsMethods

    Public Shared Sub CreateCSVFile(ByVal strCSVContent As String, ByVal strDestinationFilePath As String, ByVal blnAppend As Boolean)

        ' True for blnAppend adds to an existing file, and False replaces its contents.
        Using writer As New IO.StreamWriter(strDestinationFilePath, blnAppend)
            writer.Write(strCSVContent)
            writer.Dispose()
            writer.Close()
        End Using

    End Sub

    Public Shared Function ExportDataTableToCSV(ByVal dtTable As DataTable) As String

        Dim rowCount, colCount As Integer
        Dim sb As New StringBuilder

        'Export columns
        colCount = dtTable.Columns.Count       'Get count of columns

        For rowCount = 0 To colCount - 1        'Export columns

            sb.Append("""" & dtTable.Columns(rowCount).ColumnName & """")

            ' The last field on each line gets a trailing space instead of a comma before the
            ' CRLF.
            If rowCount = colCount - 1 Then
                sb.Append(" ")
            Else
                sb.Append(",")
            End If

        Next

        sb.Append(vbCrLf)


        'Export data
        For Each row As DataRow In dtTable.Rows

            For rowCount = 0 To colCount - 1

                ' Every value is quoted and embedded quotes are doubled, so He said "hi" becomes
                ' "He said ""hi""". DBNull gives an empty quoted field.
                sb.Append("""" & row.Item(rowCount).ToString.Replace("""", """""") & """")

                If rowCount = colCount - 1 Then
                    sb.Append(" ")
                Else
                    sb.Append(",")
                End If

            Next

            sb.Append(vbCrLf)

        Next

        Return sb.ToString

    End Function

    Public Shared Function ConvertBoolToBit(ByVal blnValue As Boolean) As String

        Try

            If blnValue = True Then

                Return "1"

            Else

                Return "0"

            End If

        Catch ex As Exception

            Return "0"

        End Try

    End Function

    Public Shared Sub DeleteFile(ByVal strFilePath As String)

        Try

            ' Errors such as denied access are swallowed, so callers get no sign that the file
            ' remains.
            File.Delete(strFilePath)

        Catch ex As Exception

        End Try

    End Sub

End Class
