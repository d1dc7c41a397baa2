' Holds application-wide constants and globals: the database location and connection string,
' device and export folder paths, version details, the Intermec barcode reader, and the current
' user, salesman and branch. As module members, they are shared by every form and data class.
' g_strConnectionStringCE must be assigned before any clsDB method runs, because each of those
' methods opens its connection from it.
Imports Intermec.DataCollection

Module mdlDeclaration

    Public Const g_AppSettingFileName As String = "AppSettings.xml"
    Public Const g_AdminPassword As String = "<ADMIN_PASSWORD>"

    'DATABASE
    Public g_strDatabaseDirectory As String
    Public g_strDatabaseFile As String
    ''' <summary>
    ''' No initial value is set here; every data access method in the clsDB classes reads this
    ''' string when it opens its connection.
    ''' </summary>
    Public g_strConnectionStringCE As String

    Public g_strDevice As String

    'CUSTOM FORM
    Public g_intFormMoveUp As Integer
    Public g_strDeviceIndicateSyncDir As String
    Public g_strDeviceMasterListDir As String
    Public g_strExportQuoteDir As String
    Public g_strExportQuoteDetailsDir As String

    'PRODUCT CONFIGURATION
    Public g_strAssemblyVersion As String = ""
    Public g_strAssemblyCopyright As String = ""
    Public g_dtSoftwareUpdateDate As Date

    'INTERMEC SCANNER
    Public g_ScannerIntermec As BarcodeReader

    'USERS
    Public g_intUserID As Integer = -1
    Public g_strUserName As String = ""

    Public g_intSalesmanID As Integer = -1
    Public g_strSalesmanName As String = ""

    Public g_intBranchID As Integer = -1
    Public g_strBranchDesc As String = ""

    ''' <summary>
    ''' Defaults kept at module level; InsertQuote receives the supplier code as a parameter and
    ''' does not read g_strSupplierCode itself.
    ''' </summary>
    Public g_intRivetMiningID As Integer = 5690
    Public g_strSupplierCode As String = "6I05000"
    Public g_strDefaultLocation As String = "Shop"

End Module
