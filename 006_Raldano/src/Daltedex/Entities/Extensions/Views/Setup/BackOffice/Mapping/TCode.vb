Namespace Daltedex.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class TCode
        Public Property TCodeName As String
        Public Property TCodeValue As String
        ''' <summary>
        ''' Nullable, so it stays Nothing when unset rather than defaulting to 0.
        ''' </summary>
        Public Property TCodeSourceID As Integer?
        Public Property TCodeSourceName As String
        Public Property TCodeSourceNameALternate As String
        ''' <summary>
        ''' The admin unit level of the T-code's setup (BOTCodeSetup.AdminUnitLevelNumber), as PR.WorkingHoursVouchers matches it.
        ''' </summary>
        Public Property SetupLevelNumber As Integer?
    End Class
End Namespace
