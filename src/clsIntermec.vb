' Creates and releases the shared Intermec barcode reader kept in g_ScannerIntermec. Both public
' calls act only when g_strDevice is "Intermec", and DisposeScanner has a reader to release only
' after EnableScanner ran.
Imports System
Imports Intermec.DataCollection
Imports Intermec.DataCollection.Parameters

Public Class clsIntermec

    Private Shared Sub Scanner_Ini()

        g_ScannerIntermec = New BarcodeReader("AllScanners")

        ' Reads arrive on a background thread, then Code 39, Code 128 and Interleaved 2 of 5 are
        ' enabled.
        g_ScannerIntermec.ThreadedRead(True)
        g_ScannerIntermec.symbology.Code39.Enable = True
        g_ScannerIntermec.symbology.Code128.Enable = True
        g_ScannerIntermec.symbology.Interleaved2Of5.Enable = True
        g_ScannerIntermec.symbology.Code39.Enable = True

    End Sub

    Public Shared Sub EnableScanner()

        Select Case g_strDevice
            Case "Intermec"
                Scanner_Ini()
        End Select

    End Sub
    Public Shared Sub DisposeScanner()

        Select Case g_strDevice
            Case "Intermec"
                Try
                    g_ScannerIntermec.Dispose()
                Catch ex As Exception

                End Try

        End Select

    End Sub

End Class
