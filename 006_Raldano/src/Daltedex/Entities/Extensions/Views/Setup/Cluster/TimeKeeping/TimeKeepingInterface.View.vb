' Holds one time-keeping interface's settings, keyed by cluster code and integer ID: file format
' options, a file path and password, SQL Server connection values and Boolean switches, with no
' logic of its own.
Namespace Daltedex.Entities.Extensions.Views.Setup.Cluster.TimeKeeping
Public Class TimeKeepingInterface
    Public Property ClusterCode As String
    Public Property InterfaceID As Integer
    Public Property InterfaceName As String
    Public Property InterfaceNameAlternate As String
    Public Property FixedSize As Boolean
    Public Property ImportDelimiter As String
    Public Property FullRecords As Boolean
    Public Property InRecordCode As String
    Public Property OutRecordCode As String
    Public Property FilePath As String
    Public Property DefaultDateOutToInDate As Boolean
    Public Property FilePassword As String
    Public Property SQLServerName As String
    Public Property SQLDatabaseName As String
    Public Property SQLServerLoginName As String
    Public Property SQLSeverLoginPassword As String
    ''' <summary>
    ''' Nothing in this class ties this flag to the SQL connection properties above, so each one is
    ''' set independently.
    ''' </summary>
    Public Property SQLInterface As Boolean
    Public Property SystemCode As String
    Public Property TakeFromDirection As Boolean
End Class
End Namespace
