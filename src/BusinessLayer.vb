''' <summary>
''' Carries the SQL that reads, updates and inserts the stored schema version, plus the versions
''' DoUpgradeDatabase applies.
''' </summary>
Public Class UpgradeDatabase
    Public SelectVersionSql As String
    Public UpdateVersionSql As String
    Public InsertVersionSql As String

    Public Versions() As UpgradeVersion

    Public Sub New(ByVal SelectVersionSql As String, ByVal UpdateVersionSql As String, ByVal InsertVersionSql As String, ByVal ParamArray Versions() As UpgradeVersion)
        Me.SelectVersionSql = SelectVersionSql
        Me.UpdateVersionSql = UpdateVersionSql
        Me.InsertVersionSql = InsertVersionSql
        Me.Versions = Versions
    End Sub
End Class

''' <summary>
''' Element type of a table's Upgrades; ApplyUpgradeVersion tells fields from records by type test.
''' </summary>
Public MustInherit Class UpgradeEntryTable

End Class

Public MustInherit Class UpgradeEntryVersion

End Class
