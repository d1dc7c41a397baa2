' STAND-IN: Intermec.DataCollection, the handheld's barcode scanner (a device). Once ThreadedRead(True)
' is called, each line read on the program's standard input is one scan, raised as BarcodeRead on
' the thread that created the reader (the UI thread).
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
        Private m_thrRead As Threading.Thread
        Private m_blnReading As Boolean

        Public Sub New(ByVal strDeviceName As String)
            m_objContext = If(Threading.SynchronizationContext.Current, New Threading.SynchronizationContext)
        End Sub

        Public Sub ThreadedRead(ByVal blnEnable As Boolean)
            m_blnReading = blnEnable
            If blnEnable AndAlso m_thrRead Is Nothing Then
                m_thrRead = New Threading.Thread(AddressOf ReadLines)
                m_thrRead.IsBackground = True
                m_thrRead.Start()
            End If
        End Sub

        Private Sub ReadLines()
            Dim strLine As String = Console.In.ReadLine()
            Do While strLine IsNot Nothing
                If m_blnReading Then
                    m_objContext.Post(Sub(objData) RaiseEvent BarcodeRead(Me, New BarcodeReadEventArgs(CStr(objData))), strLine)
                End If
                strLine = Console.In.ReadLine()
            Loop
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            m_blnReading = False
        End Sub
    End Class

End Namespace
