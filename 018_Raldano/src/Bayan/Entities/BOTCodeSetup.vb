Namespace Bayan.Entities
Public Class BOTCodeSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TCode As String
    ''' <summary>
    ''' Both are Nullable, so a setup may name no source and no admin unit level.
    ''' </summary>
    Public Property TCodeSourceID As Nullable(Of Integer)
    Public Property AdminUnitLevelNumber As Nullable(Of Integer)
    Public Overridable Property AdminUnitLevel As AdminUnitLevel
    Public Overridable Property BOTCodeSource As BOTCodeSource
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
