' The program keeps its state in modules, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the program's globals at a new folder of its own, with or without a database.
''' </summary>
Friend Module Data

    Friend Sub UseNewDataFolder()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "pelvitor-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        g_strDatabaseDirectory = strDir
        g_strDatabaseFile = Path.Combine(strDir, "Data.sdf")
        g_strConnectionStringCE = "Data Source = " & g_strDatabaseFile
        g_strDeviceMasterListDir = Path.Combine(strDir, "MasterList")
        g_strDeviceIndicateSyncDir = Path.Combine(strDir, "SyncReady")
        g_strExportQuoteDir = Path.Combine(strDir, "Quotes")
        g_strExportQuoteDetailsDir = Path.Combine(strDir, "QuoteDetails")
        For Each strSub As String In {g_strDeviceMasterListDir, g_strExportQuoteDir, g_strExportQuoteDetailsDir}
            Directory.CreateDirectory(strSub)
        Next
    End Sub

    ''' <summary>
    ''' A database at the current version holding two products, two accounts, a branch and a
    ''' salesman.
    ''' </summary>
    Friend Sub UseNewDatabase()
        UseNewDataFolder()
        mdlSQLCE.CreateDatabase()
        mdlSQLCE.CheckDatabaseVersion()
        Exec("INSERT INTO tbProducts VALUES (1, 'ITEM1', '9300001', 'Rivet gun', 10.00)",
             "INSERT INTO tbProducts VALUES (2, 'ITEM2', '9300002', 'Blind rivet box', 12.50)",
             "INSERT INTO tbAccounts VALUES (11, 'ACC11', 'Acme Mining')",
             "INSERT INTO tbAccounts VALUES (12, 'ACC12', '')",
             "INSERT INTO tbBranches VALUES (3, 'Perth', 'Valtatia Pty Ltd', 'Valtatia')",
             "INSERT INTO tbSalesMan VALUES (7, 'S7', 'Alex')",
             "INSERT INTO tbSalesMan VALUES (8, 'S8', '')")
        g_intBranchID = 3
        g_intSalesmanID = 7
    End Sub

    Friend Sub Exec(ByVal ParamArray arrSql As String())
        Using cn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
            cn.Open()
            For Each strSql As String In arrSql
                Using cmd As New SqlServerCe.SqlCeCommand(strSql, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Friend Function Scalar(ByVal strSql As String) As Object
        Using cn As New SqlServerCe.SqlCeConnection(g_strConnectionStringCE)
            cn.Open()
            Using cmd As New SqlServerCe.SqlCeCommand(strSql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

End Module

''' <summary>
''' Shows the program's screens on a UI thread of their own, as a user would use them: each step
''' waits for its screen to be in front (and ready), then acts on it. Message boxes are answered
''' with MessageAnswer and their text kept in Messages.
''' </summary>
Friend NotInheritable Class Ui

    Private Class UiStep
        Public FormType As Type
        Public Ready As Func(Of Form, Boolean)
        Public Action As Action(Of Form)
    End Class

    Private Shared ReadOnly s_lstSteps As New List(Of UiStep)
    Private Shared ReadOnly s_lstAnswered As New List(Of Form)
    Private Shared ReadOnly s_dicShown As New Dictionary(Of Form, Date)
    Private Shared s_exFailure As Exception
    Friend Shared ReadOnly Messages As New List(Of String)
    Friend Shared MessageAnswer As DialogResult = DialogResult.Yes

    Friend Shared Sub OnForm(Of T As Form)(ByVal action As Action(Of T), Optional ByVal ready As Func(Of T, Boolean) = Nothing)
        s_lstSteps.Add(New UiStep With {.FormType = GetType(T),
                                        .Ready = Function(f) ready Is Nothing OrElse ready(DirectCast(f, T)),
                                        .Action = Sub(f) action(DirectCast(f, T))})
    End Sub

    ''' <summary>
    ''' Runs main on the tests' UI thread and fails when a step failed, was not reached in time, or
    ''' a screen stayed open. WinForms under Mono serves one UI thread well, so all tests share it.
    ''' </summary>
    Friend Shared Sub Run(ByVal main As Action, Optional ByVal intSeconds As Integer = 30)
        Messages.Clear()
        s_exFailure = Nothing
        If s_ctxUi Is Nothing Then StartUiThread()
        Dim evDone As New Threading.ManualResetEvent(False)
        s_ctxUi.Post(Sub(o)
                         RunOnUiThread(main, Date.Now.AddSeconds(intSeconds))
                         evDone.Set()
                     End Sub, Nothing)
        Dim blnEnded As Boolean = evDone.WaitOne(TimeSpan.FromSeconds(intSeconds + 30))
        Dim lstLeft As List(Of UiStep) = s_lstSteps.ToList()
        s_lstSteps.Clear()
        MessageAnswer = DialogResult.Yes
        If Not blnEnded Then Throw New TimeoutException("The screens did not close.")
        If s_exFailure IsNot Nothing Then Throw New Exception(s_exFailure.Message & " [" & String.Join(" | ", Messages) & "]", s_exFailure)
        If lstLeft.Count > 0 Then Throw New Exception("Not reached: a step on " & lstLeft(0).FormType.Name)
    End Sub

    ''' <summary>
    ''' Shows the screen that create makes, as its caller does, and returns how it was closed;
    ''' closed reads the screen before it is disposed.
    ''' </summary>
    Friend Shared Function ShowDialog(Of T As Form)(ByVal create As Func(Of T), Optional ByVal closed As Action(Of T) = Nothing) As DialogResult
        Dim drResult As DialogResult
        Run(Sub()
                Using frm As T = create()
                    drResult = frm.ShowDialog()
                    If closed IsNot Nothing Then closed(frm)
                End Using
            End Sub)
        Return drResult
    End Function

    Private Shared s_ctxUi As Threading.SynchronizationContext

    Private Shared Sub StartUiThread()
        Dim evReady As New Threading.ManualResetEvent(False)
        Dim thr As New Threading.Thread(Sub()
                                            Using frmHost As New Form
                                                s_ctxUi = Threading.SynchronizationContext.Current
                                                evReady.Set()
                                                Application.Run()
                                            End Using
                                        End Sub)
        thr.IsBackground = True
        thr.SetApartmentState(Threading.ApartmentState.STA)
        thr.Start()
        evReady.WaitOne()
    End Sub

    Private Shared Sub RunOnUiThread(ByVal main As Action, ByVal dtDeadline As Date)
        g_tmrSyncDetect = New Timer With {.Interval = 5000}
        Using tmrSteps As New Timer With {.Interval = 50}
            AddHandler tmrSteps.Tick, Sub() TakeStep(dtDeadline)
            tmrSteps.Start()
            Try
                main()
            Catch ex As Exception
                If s_exFailure Is Nothing Then s_exFailure = ex
            End Try
            tmrSteps.Stop()
        End Using
        g_tmrSyncDetect.Enabled = False
    End Sub

    Private Shared Sub TakeStep(ByVal dtDeadline As Date)
        Dim arrForms As Form() = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.IsHandleCreated AndAlso Not s_lstAnswered.Contains(f)).ToArray()
        If arrForms.Length = 0 Then Return
        Dim frmTop As Form = arrForms.Last()

        If frmTop.GetType().Name = "MessageBoxForm" Then
            s_lstAnswered.Add(frmTop)
            Dim fldText = frmTop.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Messages.Add(If(fldText Is Nothing, frmTop.Text, CStr(fldText.GetValue(frmTop))))
            frmTop.DialogResult = MessageAnswer
            Return
        End If

        If s_exFailure IsNot Nothing OrElse Date.Now > dtDeadline Then
            If s_exFailure Is Nothing Then s_exFailure = New TimeoutException("Timed out on " & frmTop.Name)
            frmTop.Close()
            Return
        End If

        If s_lstSteps.Count = 0 Then Return
        Dim stpNext As UiStep = s_lstSteps(0)
        ' A screen is used once its start-up timer (100 ms) has run, as a person would.
        If Not s_dicShown.ContainsKey(frmTop) Then s_dicShown(frmTop) = Date.Now
        If frmTop.GetType() Is stpNext.FormType AndAlso Date.Now > s_dicShown(frmTop).AddMilliseconds(300) AndAlso stpNext.Ready(frmTop) Then
            s_lstSteps.RemoveAt(0)
            frmTop.BeginInvoke(New Action(Sub()
                                              Try
                                                  stpNext.Action(frmTop)
                                              Catch ex As Exception
                                                  If s_exFailure Is Nothing Then s_exFailure = ex
                                              End Try
                                          End Sub))
        End If
    End Sub

    ''' <summary>
    ''' The stylus pressed down on the middle of a grid cell, then lifted.
    ''' </summary>
    Friend Shared Sub PressOnCell(ByVal grid As DataGrid, ByVal intRow As Integer, ByVal intColumn As Integer)
        Dim rect As Drawing.Rectangle = grid.GetCellBounds(intRow, intColumn)
        Mouse(grid, "OnMouseDown", rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2)
    End Sub

    ''' <summary>
    ''' A tap on a control that is not a button, such as the picture boxes used as buttons.
    ''' </summary>
    Friend Shared Sub Tap(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    Friend Shared Sub Release(ByVal grid As DataGrid)
        Mouse(grid, "OnMouseUp", 0, 0)
    End Sub

    Private Shared Sub Mouse(ByVal grid As DataGrid, ByVal strMethod As String, ByVal intX As Integer, ByVal intY As Integer)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, intX, intY, 0)
        GetType(Control).GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {e})
    End Sub

End Class

''' <summary>
''' The update-server stand-in of the README, python3 -m http.server on 127.0.0.1, serving one
''' update file with the Last-Modified it is given.
''' </summary>
Friend NotInheritable Class UpdateServer
    Implements IDisposable

    Private ReadOnly m_process As Diagnostics.Process
    Friend ReadOnly Url As String

    Friend Sub New(ByVal arrContent As Byte(), ByVal dtLastModified As Date)
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "pelvitor-updates-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        File.WriteAllBytes(Path.Combine(strDir, "Setup.CAB"), arrContent)
        File.SetLastWriteTimeUtc(Path.Combine(strDir, "Setup.CAB"), dtLastModified.ToUniversalTime())
        Dim intPort As Integer = 20000 + New Random().Next(20000)
        Url = "http://127.0.0.1:" & intPort & "/Setup.CAB"
        m_process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("python3", "-m http.server --bind 127.0.0.1 " & intPort & " --directory " & strDir) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
        For intTry As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", intPort)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New TimeoutException("The update server did not start.")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_process.Kill()
        m_process.WaitForExit()
    End Sub
End Class

''' <summary>
''' Standard input for the scanner stand-in: each line added is one scan.
''' </summary>
Friend NotInheritable Class ScanInput
    Inherits TextReader

    Private ReadOnly m_queLines As New Collections.Concurrent.BlockingCollection(Of String)

    Friend Sub Scan(ByVal strBarcode As String)
        m_queLines.Add(strBarcode)
    End Sub

    Public Overrides Function ReadLine() As String
        Return m_queLines.Take()
    End Function
End Class

''' <summary>
''' An update server whose download breaks off: each answer has the headers and a third of the file,
''' then the connection is reset.
''' </summary>
Friend NotInheritable Class BrokenUpdateServer
    Implements IDisposable

    Private ReadOnly m_listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
    Friend ReadOnly Url As String

    Friend Sub New(ByVal dtLastModified As Date)
        m_listener.Start()
        Url = "http://127.0.0.1:" & DirectCast(m_listener.LocalEndpoint, Net.IPEndPoint).Port & "/Setup.CAB"
        Dim thr As New Threading.Thread(Sub()
                                            Try
                                                Do
                                                    Using client As Net.Sockets.TcpClient = m_listener.AcceptTcpClient()
                                                        Dim stream As Net.Sockets.NetworkStream = client.GetStream()
                                                        stream.Read(New Byte(65535) {}, 0, 65536)
                                                        Dim arrHeader As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 300000" & vbCrLf &
                                                            "Last-Modified: " & dtLastModified.ToUniversalTime().ToString("R") & vbCrLf & vbCrLf)
                                                        stream.Write(arrHeader, 0, arrHeader.Length)
                                                        stream.Write(New Byte(99999) {}, 0, 100000)
                                                        Threading.Thread.Sleep(200)
                                                        client.Client.LingerState = New Net.Sockets.LingerOption(True, 0)
                                                        client.Client.Close()
                                                    End Using
                                                Loop
                                            Catch ex As Exception When TypeOf ex Is Net.Sockets.SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is IOException
                                            End Try
                                        End Sub)
        thr.IsBackground = True
        thr.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_listener.Stop()
    End Sub
End Class
