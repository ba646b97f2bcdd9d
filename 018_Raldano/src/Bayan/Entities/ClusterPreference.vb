' Holds cluster-wide preferences: a database backup path, whether to back up before month closure,
' and the default and alternate language codes with their SystemLanguage references.
Namespace Bayan.Entities
Public Class ClusterPreference

    Public Property ClusterCode As String

    Public Property DatabaseBackupPath As String

    ''' <summary>
    ''' Defaults to True on a new instance, so backup before month closure is on unless switched
    ''' off.
    ''' </summary>
    Public Property BackupDatabaseBeforeMonthClosure As Boolean = True

    Public Property DefaultLanguageCode As String

    Public Property AlternateLanguageCode As String

    Public Overridable Property Cluster As Cluster

    Public Overridable Property AlternateLanguage As SystemLanguage

    Public Overridable Property DefaultLanguage As SystemLanguage

End Class
End Namespace
