Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Net

''' <summary>
''' Checks a web address for a newer software package and, on request, downloads it next to the
''' program and starts it through the shell. Loading the form sends an asynchronous request, and the
''' response's Last-Modified time is compared with the date saved in the settings; a later time
''' shows the update button. The button sends a second request and reads the body in 64 KB blocks
''' into a file, each finished read starting the next, until a read returns zero. Callbacks run off
''' the UI thread, so status, button, progress and close changes are stored in fields and applied
''' through Invoke. After the file is started, the new date is saved.
''' </summary>
Public Class frmSoftwareUpdate
    Private m_blnAutoCloseForm As Boolean

    ''' <summary>
    ''' The download is saved under this name, and AllDone rebuilds the same path from it to run the
    ''' file.
    ''' </summary>
    Private m_strDownloadFileName As String = "NewUpdate.cab"

    Private realSize As Size


    ''' <summary>
    ''' Sequential layout keeps the fields in declared order for ShellExecuteEx, and because this is
    ''' a class the instance is passed as a pointer to those fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class SHELLEXECUTEEX
        Public cbSize As UInteger
        Public fMask As UInteger
        Public hwnd As IntPtr
        Public lpVerb As IntPtr
        Public lpFile As IntPtr
        Public lpParameters As IntPtr
        Public lpDirectory As IntPtr
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As IntPtr
        Public hkeyClass As IntPtr
        Public dwHotKey As UInteger
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Class

    <DllImport("coredll", EntryPoint:="ShellExecuteEx")> _
    Public Shared Function ShellExecute(ByVal ex As SHELLEXECUTEEX) As Integer
    End Function

    <DllImport("coredll")> _
    Public Shared Function LocalAlloc(ByVal flags As Integer, ByVal size As Integer) As IntPtr
    End Function

    <DllImport("coredll")> _
    Public Shared Sub LocalFree(ByVal ptr As IntPtr)
    End Sub

    <DllImport("coredll")> _
    Public Shared Function GetCapture() As IntPtr
    End Function

    <DllImport("coredll")> _
    Public Shared Function MoveWindow(ByVal hWnd As IntPtr, _
                                      ByVal X As Integer, _
                                      ByVal Y As Integer, _
                                      ByVal Width As Integer, _
                                      ByVal Height As Integer, _
                                      ByVal Repaint As Boolean) As IntPtr
    End Function

    ' calling type is Integer (32 bit)
    <DllImport("coredll")> _
    Public Shared Function GetWindowLong(ByVal hWnd As IntPtr, _
                 ByVal nItem As Integer) As Integer
    End Function

    ' calling type is Integer (32 bit)
    <DllImport("coredll")> _
    Public Shared Sub SetWindowLong(ByVal hWnd As IntPtr, _
                 ByVal nItem As Integer, ByVal nValue As Integer)
    End Sub

    Public Const GWL_STYLE = -16
    Public Const GWL_EXSTYLE = -20
    Public Const GWL_USERDATA = -21
    Public Const GWL_ID = -12
    Public Const WS_BORDER = &H800000
    Public Const WS_CAPTION = &HC00000

    Public Sub New(ByVal blnAutoCloseForm As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_blnAutoCloseForm = blnAutoCloseForm

    End Sub

    ''' <summary>
    ''' Gives the folder of the program's first module; the download is written there and run from
    ''' there.
    ''' </summary>
    Private Function GetCurrentDirectory() As String
        Return Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)
    End Function

    Private Sub CloseForm(ByVal sender As Object, _
                          ByVal e As EventArgs)
        Me.Close()
        Application.DoEvents()
    End Sub

    Private Sub CloseForm()
        ' Runs the handler overload on the form's thread, because callers include web callbacks on
        ' worker threads.
        Me.Invoke(New EventHandler(AddressOf CloseForm))
    End Sub

    Private Sub CloseFormWithOK(ByVal sender As Object, _
                          ByVal e As EventArgs)
        ' Setting DialogResult on a modally shown form closes it, and ShowDialog then returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Application.DoEvents()
    End Sub

    Private Sub CloseFormWithOK()
        Me.Invoke(New EventHandler(AddressOf CloseFormWithOK))
    End Sub

    Private Sub SetStatus(ByVal sender As Object, _
                          ByVal e As EventArgs)
        Me.lblStatus.Text = m_Status
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' An EventHandler cannot carry the text, so it is stored in m_Status first, and the invoked
    ''' overload reads it back on the UI thread.
    ''' </summary>
    Private Sub SetStatus(ByVal Status As String)
        m_Status = Status
        Me.lblStatus.Invoke(New EventHandler(AddressOf SetStatus))
    End Sub


    Private Sub EnableUpdateButton(ByVal sender As Object, _
                          ByVal e As EventArgs)
        ' This toggles visibility, not the Enabled state.
        btnUpdate.Visible = m_EnableButton
        Application.DoEvents()
    End Sub

    Private Sub EnableUpdateButton(ByVal blnEnable As Boolean)
        m_EnableButton = blnEnable
        Me.Invoke(New EventHandler(AddressOf EnableUpdateButton))
    End Sub

    Private Sub CheckUpdate()
        m_req = DirectCast(WebRequest.Create(m_UpdateUrl), HttpWebRequest)
        ' ResponseReceivedCheck handles the response on a worker thread and uses only its headers.
        m_req.BeginGetResponse(AddressOf ResponseReceivedCheck, Nothing)
    End Sub

    Private Sub AllDone(ByVal sender As Object, _
                             ByVal e As EventArgs)

        Cursor.Current = Cursors.Default

        'Run the downloaded cab file
        Dim lpFile As String
        lpFile = Path.Combine(GetCurrentDirectory(), m_strDownloadFileName)

        ' UTF-16 takes two bytes per character, plus two for the terminator; for example, a
        ' 20-character path needs 40 + 2 = 42 bytes.
        Dim strLength As Integer = lpFile.Length * 2 + 2

        ' Flag &H40 asks for zero-filled memory, so the last two bytes, which the copy never
        ' writes, stay zero and end the string.
        Dim Alloc As IntPtr = LocalAlloc(&H40, strLength)

        Dim str() As Byte = System.Text.Encoding.Unicode.GetBytes(lpFile)

        ' strLength - 2 equals the byte count that GetBytes returns, so the whole path is copied.
        Marshal.Copy(str, 0, Alloc, strLength - 2)

        Dim S As New SHELLEXECUTEEX

        ' There are 15 fields of four bytes each on a 32-bit device, so 15 × 4 = 60.
        S.cbSize = 60

        S.dwHotKey = 0

        S.fMask = 0

        S.hIcon = IntPtr.Zero

        S.hInstApp = IntPtr.Zero

        S.hProcess = IntPtr.Zero

        S.lpClass = IntPtr.Zero

        S.lpDirectory = IntPtr.Zero

        S.lpIDList = IntPtr.Zero

        S.lpParameters = IntPtr.Zero

        S.lpVerb = IntPtr.Zero

        S.nShow = 1 ''SHOW_NORMAL

        ' Only the file is given, and a null verb selects the default action for that file type.
        S.lpFile = Alloc

        ShellExecute(S)

        ' The memory is freed once the call has returned.
        LocalFree(Alloc)

        'save the update date of the update
        g_AppSettings.SoftwareUpdateDate = m_resp.LastModified
        ' Later checks compare against this stored date, so the same package is offered again only
        ' if its Last-Modified time moves forward.
        g_AppSettings.SaveSettings()
        If m_blnAutoCloseForm Then
            CloseFormWithOK()
        End If
    End Sub

    Dim m_req As HttpWebRequest
    Dim m_resp As HttpWebResponse
    Dim m_fs As FileStream

    Dim dataBuffer() As Byte

    Const DataBlockSize As Integer = 65536

    Dim xmlConfig As Xml.XmlDocument
    Dim m_Status As String
    Dim m_EnableButton As Boolean
    ''' <summary>
    ''' This field initializer runs when the form is constructed, so the address stays fixed for the
    ''' form's lifetime.
    ''' </summary>
    Dim m_UpdateUrl As String = g_AppSettings.SoftwareUpdateURL
    ''' <summary>
    ''' pbVal is the running total of bytes written, and maxVal is the response's content length.
    ''' Both reach the progress bar through Invoke.
    ''' </summary>
    Private pbVal As Integer
    Private maxVal As Integer

    Public Sub UpdateProgressValue(ByVal sender As Object, ByVal e As EventArgs)
        pbProgress.Value = pbVal
        Application.DoEvents()
    End Sub

    Public Sub SetProgressMax(ByVal sender As Object, ByVal e As EventArgs)
        pbProgress.Maximum = maxVal
        Application.DoEvents()
    End Sub


    Public Sub ResponseReceivedCheck(ByVal res As IAsyncResult)
        Dim dtLastUpdate As DateTime
        Try
            m_resp = DirectCast(m_req.EndGetResponse(res), HttpWebResponse)
            dtLastUpdate = m_resp.LastModified
            ' The time must be strictly later; an equal date counts as no update.
            If dtLastUpdate > g_AppSettings.SoftwareUpdateDate Then
                SetStatus("There is an update available. " & vbCrLf & _
                                    "Do you want to update it?")
                Application.DoEvents()
                EnableUpdateButton(True)
            Else
                SetStatus("There are no updates available")
                Application.DoEvents()
                If m_blnAutoCloseForm Then
                    CloseForm()
                End If
            End If

        Catch ex As WebException
            ' After a failure, the button is not shown and the form is not auto-closed.
            MessageBox.Show(ex.Message, "Error")
            Return
        End Try
    End Sub

    Public Sub ResponseReceivedUpdate(ByVal res As IAsyncResult)

        Try

            m_resp = DirectCast(m_req.EndGetResponse(res), HttpWebResponse)
        Catch ex As WebException
            MessageBox.Show(ex.Message, "Error")
            Return
        End Try

        ' ReDim takes an upper bound, so this gives 65537 elements, and each read fills at most
        ' the first 65536.
        ReDim dataBuffer(DataBlockSize)
        ' The ContentLength header becomes the progress bar's maximum.
        maxVal = CInt(m_resp.ContentLength)
        pbProgress.Invoke(New EventHandler(AddressOf SetProgressMax))

        ' FileMode.Create overwrites a file left by an earlier download.
        m_fs = New FileStream(Path.Combine(GetCurrentDirectory(), m_strDownloadFileName), FileMode.Create)
        ' This starts the read chain, and OnDataRead handles each finished read on a worker
        ' thread.
        m_resp.GetResponseStream.BeginRead(dataBuffer, 0, DataBlockSize, AddressOf OnDataRead, Me)
    End Sub


    Public Sub OnDataRead(ByVal res As IAsyncResult)
        Try
            Dim read As Integer = m_resp.GetResponseStream.EndRead(res)
            m_fs.Write(dataBuffer, 0, read)
            pbVal += read
            pbProgress.Invoke(New EventHandler(AddressOf UpdateProgressValue))

            ' A read of zero bytes marks the end of the stream. Otherwise the next read reuses the
            ' buffer, whose contents are already written to the file.
            If read > 0 Then
                m_resp.GetResponseStream.BeginRead(dataBuffer, 0, DataBlockSize, AddressOf OnDataRead, Me)
            Else
                m_fs.Close()
                m_fs = Nothing
                ' AllDone touches the form and starts the shell, so it runs on the UI thread.
                Me.Invoke(New EventHandler(AddressOf AllDone))
            End If
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is WebException
            ' A download broken off is closed and not run.
            m_fs.Close()
            m_fs = Nothing
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub frmSoftwareUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Turns off the soft input panel while the form is shown.
            InputPanel1.Enabled = False
            CheckUpdate()
        Catch ex As Exception
            ' This catches only errors from creating or starting the request; failures after that
            ' arrive in ResponseReceivedCheck.
            MessageBox.Show("Failed to check update: " & ex.ToString, "")
            If m_blnAutoCloseForm Then
                CloseForm()
            End If
            Return
        End Try
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        'Do the update
        pbProgress.Visible = True
        SetStatus("Downloading new update...")
        ' Hiding the button keeps a second download from being started.
        EnableUpdateButton(False)
        Application.DoEvents()
        m_req = DirectCast(WebRequest.Create(m_UpdateUrl), HttpWebRequest)
        m_req.BeginGetResponse(AddressOf ResponseReceivedUpdate, Nothing)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting Cancel closes the modally shown form without running anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
