' STAND-IN: Intermec.DataCollection, the handheld's barcode scanner (a device). Once ThreadedRead(True)
' is called, each line read on the program's standard input is one scan, raised as BarcodeRead on
' the thread that created the reader (the UI thread), to the handlers of the active form only: each
' screen detaches its handler on Deactivate, but under Mono a screen that opens a dialog with
' ShowDialog gets no Deactivate, so its handler stays attached behind the dialog.
Namespace Global.Intermec.DataCollection

    Public Delegate Sub BarcodeReadEventHandler(ByVal sender As Object, ByVal bre As BarcodeReadEventArgs)

    Public Class BarcodeReadEventArgs
        Inherits EventArgs

        Public ReadOnly strDataBuffer As String

        Public Sub New(ByVal strData As String)
            strDataBuffer = strData
        End Sub
    End Class

    Public Class SymbologyOption
        Public Enable As Boolean
    End Class

    Public Class Symbology
        Public ReadOnly Code39 As New SymbologyOption
        Public ReadOnly Code128 As New SymbologyOption
        Public ReadOnly Interleaved2Of5 As New SymbologyOption
    End Class

    Public Class BarcodeReader
        Implements IDisposable

        Public ReadOnly symbology As New Symbology
        Public Event BarcodeRead As BarcodeReadEventHandler

        Private ReadOnly m_objContext As Threading.SynchronizationContext
        Private m_blnReading As Boolean

        ' One thread reads standard input for every reader; each line goes to the readers reading.
        Private Shared ReadOnly s_lstReaders As New List(Of BarcodeReader)
        Private Shared s_thrInput As Threading.Thread

        Public Sub New(ByVal strDeviceName As String)
            m_objContext = If(Threading.SynchronizationContext.Current, New Threading.SynchronizationContext)
        End Sub

        Public Sub ThreadedRead(ByVal blnEnable As Boolean)
            SyncLock s_lstReaders
                m_blnReading = blnEnable
                If blnEnable AndAlso Not s_lstReaders.Contains(Me) Then s_lstReaders.Add(Me)
                If s_thrInput Is Nothing OrElse Not s_thrInput.IsAlive Then
                    s_thrInput = New Threading.Thread(AddressOf ReadLines)
                    s_thrInput.IsBackground = True
                    s_thrInput.Start()
                End If
            End SyncLock
        End Sub

        Private Shared Sub ReadLines()
            Dim strLine As String = Console.In.ReadLine()
            Do While strLine IsNot Nothing
                SyncLock s_lstReaders
                    For Each objReader As BarcodeReader In s_lstReaders.Where(Function(r) r.m_blnReading)
                        objReader.m_objContext.Post(AddressOf objReader.RaiseBarcodeRead, strLine)
                    Next
                End SyncLock
                strLine = Console.In.ReadLine()
            Loop
        End Sub

        Private Sub RaiseBarcodeRead(ByVal objData As Object)
            If BarcodeReadEvent Is Nothing Then Return
            For Each objHandler As BarcodeReadEventHandler In BarcodeReadEvent.GetInvocationList()
                If objHandler.Target Is Form.ActiveForm Then objHandler(Me, New BarcodeReadEventArgs(CStr(objData)))
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            SyncLock s_lstReaders
                m_blnReading = False
                s_lstReaders.Remove(Me)
            End SyncLock
        End Sub
    End Class

End Namespace
