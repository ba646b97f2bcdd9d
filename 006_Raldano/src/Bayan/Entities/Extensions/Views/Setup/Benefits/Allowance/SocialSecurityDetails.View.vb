' An allowance's social security settings for a cluster and property: whether it is included, and
' an optional maximum exemption as an amount and as a percent.
Namespace Bayan.Entities.Extensions.Views.Setup.Benefits.Allowance
Public Class SocialSecurityDetails
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String
    Public Property IncludedInSocialSecurity As Boolean
    Public Property MaximumSocialSecurityExemptionAmount As Decimal?
    Public Property MaximumSocialSecurityExemptionPercent As Decimal?
End Class
End Namespace
