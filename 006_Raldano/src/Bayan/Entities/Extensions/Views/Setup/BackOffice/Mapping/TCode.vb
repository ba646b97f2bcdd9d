' One T-code with its name and value, an optional source ID with source names, a default fund and
' project, and an optional setup level number.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class TCode
        Public Property TCodeName As String
        Public Property TCodeValue As String
        Public Property TCodeSourceID As Integer?
        Public Property TCodeSourceName As String
        Public Property TCodeSourceNameALternate As String
        Public Property DefaultFund As String
        Public Property DefaultProject As String
        Public Property SetupLevelNumber As Integer?
    End Class
End Namespace
