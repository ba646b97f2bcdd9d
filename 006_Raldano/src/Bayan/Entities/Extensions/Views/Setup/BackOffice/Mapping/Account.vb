' A back office account: its number, both names, T-code values as a string and as a list, an
' effective account and an optional amount.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class Account
        Public Property AccountNumber As String
        Public Property AccountName As String
        Public Property AccountNameAlternate As String
        Public Property TValues As String
        Public Property TCodeValues As List(Of TCode)
        Public Property EffectiveAccount As String
        Public Property Amount As Decimal?
    End Class
End Namespace
