Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.ComponentModel


''' <summary>
''' XmlSerializer stores the public fields below by name. Renaming a field or changing its type
''' means older files no longer fill it, and it keeps its default.
''' </summary>
<Serializable()>
Public Class clsSettings

    ''' <summary>
    ''' AppSettings.xml sits in the folder of the running executable, taken from the first module's
    ''' full path.
    ''' </summary>
    Public Shared ReadOnly Property SettingsFile As String
        Get
            Dim strBinPath As String = ""
            Dim strXmlFile As String = ""

            strBinPath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)

            strXmlFile = Path.Combine(strBinPath, "AppSettings.xml")
            Return strXmlFile
        End Get
    End Property
    Public ProjectName As String = "IndependantParts"
    ''' <summary>
    ''' These initialisers read ProjectName and run in declaration order, so ProjectName must stay
    ''' above them. A ProjectName loaded from XML does not rebuild these paths, because each path is
    ''' saved and loaded as its own value.
    ''' </summary>
    Public ConnectionStringCE As String = "Data Source = \My Documents\Valtatia\" & ProjectName & "\Data.sdf"
    Public DatabaseDirectory As String = "\My Documents\Valtatia\" & ProjectName & "\"
    Public DatabaseFile As String = "\My Documents\Valtatia\" & ProjectName & "\Data.sdf"
    Public MasterListDir As String = "\My Documents\Valtatia\" & ProjectName & "\MasterList"
    Public IndicateSyncDir As String = "\My Documents\Valtatia\" & ProjectName & "\SyncReady"
    Public ExportQuoteDir As String = "\My Documents\Valtatia\" & ProjectName & "\Quotes"
    Public ExportQuoteDetailsDir As String = "\My Documents\Valtatia\" & ProjectName & "\QuoteDetails"
    Public SoftwareUpdateURL As String = "http://www.updates.example/cosu/AdvanceInstaller/IndependantParts/Mobile/Valtatia.PelviTor.Setup.CAB"
    Public SoftwareUpdateDate As DateTime = DateTime.Parse("01/01/2000")
    Public Device As String = "Motorola"
    Public FormMoveUp As Integer = 120
    Public BranchID As Integer = -1
    Public RivetMiningID As Integer = 5690
    Public SupplierCode As String = "6I05000"
    Public DefaultLocation As String = "SHOP"

    ''' <summary>
    ''' FileMode.Create empties an existing file before writing. Errors are swallowed, so a failed
    ''' save can leave the file partly written or missing.
    ''' </summary>
    Public Sub SaveSettings()
        Dim strXmlFile As String = ""

        strXmlFile = SettingsFile

        Try

            'If settings file does not exist, create it
            Dim fi As New FileInfo(strXmlFile)
            ' The folder must exist before the FileStream can create the file in it.
            If fi.Directory.Exists = False Then fi.Directory.Create()
            ' Open file for writing
            Using fs As New FileStream(fi.FullName, FileMode.Create)

                ' Serialize the settings to the file.
                Dim The_xmlserializer As XmlSerializer = New XmlSerializer(GetType(clsSettings))
                The_xmlserializer.Serialize(fs, Me)
                fs.Flush()
                fs.Close()

            End Using

        Catch
            ' If an exception occurs while trying to write to the file, use default settings
        End Try
    End Sub
    Public Shared Sub SaveSettings(ByVal objSettings As clsSettings)
        Dim strXmlFile As String = ""

        strXmlFile = SettingsFile

        Try

            'If settings file does not exist, create it
            Dim fi As New FileInfo(strXmlFile)
            If fi.Directory.Exists = False Then fi.Directory.Create()
            ' Open file for writing
            Using fs As New FileStream(fi.FullName, FileMode.Create)

                ' Serialize the settings to the file.
                Dim The_xmlserializer As XmlSerializer = New XmlSerializer(GetType(clsSettings))
                The_xmlserializer.Serialize(fs, objSettings)
                fs.Flush()
                fs.Close()

            End Using

        Catch
            ' If an exception occurs while trying to write to the file, use default settings
        End Try
    End Sub
    ''' <summary>
    ''' Same as the parameterless save, but writes to strPath instead of SettingsFile.
    ''' </summary>
    Public Sub SaveSettings(ByVal strPath As String)

        Try

            'If settings file does not exist, create it
            Dim fi As New FileInfo(strPath)
            If fi.Directory.Exists = False Then fi.Directory.Create()
            ' Open file for writing
            Using fs As New FileStream(fi.FullName, FileMode.Create)

                ' Serialize the settings to the file.
                Dim The_xmlserializer As XmlSerializer = New XmlSerializer(GetType(clsSettings))
                The_xmlserializer.Serialize(fs, Me)
                fs.Flush()
                fs.Close()

            End Using
        Catch
            ' If an exception occurs while trying to write to the file, use default settings
        End Try
    End Sub
    Public Shared Sub SaveSettings(ByVal objSettings As clsSettings, ByVal strPath As String)

        Try

            'If settings file does not exist, create it
            Dim fi As New FileInfo(strPath)
            If fi.Directory.Exists = False Then fi.Directory.Create()
            ' Open file for writing
            Using fs As New FileStream(fi.FullName, FileMode.Create)

                ' Serialize the settings to the file.
                Dim The_xmlserializer As XmlSerializer = New XmlSerializer(GetType(clsSettings))
                The_xmlserializer.Serialize(fs, objSettings)
                fs.Flush()
                fs.Close()

            End Using
        Catch
            ' If an exception occurs while trying to write to the file, use default settings
        End Try
    End Sub

    ''' <summary>
    ''' Returns the saved settings. It returns a new default instance when the file is missing or
    ''' cannot be read or parsed. No exception escapes to the caller.
    ''' </summary>
    Public Shared Function LoadSettings() As clsSettings
        Dim strXmlFile As String = ""

        strXmlFile = SettingsFile
        Try
            Dim fi As New FileInfo(strXmlFile)
            ' The folder is created even when only reading, so a later save can succeed.
            If fi.Directory.Exists = False Then fi.Directory.Create()

            If fi.Exists Then
                ' If file exists, open file for reading
                Using fs As New FileStream(fi.FullName, FileMode.Open)
                    ' Deserialize settings from file
                    Dim The_xmlserializer As XmlSerializer = New XmlSerializer(GetType(clsSettings))
                    ' Fields absent from the file keep the defaults set by the initialisers above.
                    LoadSettings = CType(The_xmlserializer.Deserialize(fs), clsSettings)

                    fs.Close()
                End Using
            Else
                ' file does not exist, use default settings
                LoadSettings = New clsSettings
            End If
        Catch ex As Exception
            ' If an exception occurs while trying to read from the
            ' file, use default settings
            LoadSettings = New clsSettings
        End Try
    End Function
    Public Shared Function LoadSettings(ByVal strPath As String) As clsSettings

        Try
            Dim fi As New FileInfo(strPath)
            If fi.Directory.Exists = False Then fi.Directory.Create()

            If fi.Exists Then
                ' If file exists, open file for reading
                Using fs As New FileStream(fi.FullName, FileMode.Open)
                    ' Deserialize settings from file
                    Dim The_xmlserializer As XmlSerializer = New XmlSerializer(GetType(clsSettings))
                    LoadSettings = CType(The_xmlserializer.Deserialize(fs), clsSettings)

                    fs.Close()
                End Using
            Else
                ' file does not exist, use default settings
                LoadSettings = New clsSettings
            End If
        Catch
            ' If an exception occurs while trying to read from the
            ' file, use default settings
            LoadSettings = New clsSettings
        End Try
    End Function
    ''' <summary>
    ''' Joins strXmlFileName onto the executable's folder, the same base that SettingsFile uses.
    ''' </summary>
    Private Function GetFilePath(ByVal strXmlFileName As String) As String

        Dim strBinPath As String = ""
        Dim strXmlFile As String = ""

        strBinPath = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.GetModules()(0).FullyQualifiedName)

        strXmlFile = strBinPath & "\" & strXmlFileName

        Return strXmlFile

    End Function
End Class
''' <summary>
''' g_AppSettings is loaded once, the first time this module is used. Later changes to the file are
''' not seen unless it is assigned again.
''' </summary>
Friend Module MyAppSettingsModule

    ' global settings
    Friend g_AppSettings As clsSettings = clsSettings.LoadSettings

End Module
