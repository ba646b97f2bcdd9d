' A significant allowance entry for a cluster and property: its key and both descriptions, plus
' the allowance's code and both names.
Namespace Bayan.Entities.Extensions.Views.Setup.Benefits.Allowance
Public Class PropertySignificantAllowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AllowanceKey As String
    Public Property AllowanceDescription As String
    Public Property AllowanceDescriptionAlternate As String
    Public Property AllowanceCode As String
    Public Property AllowanceName As String
    Public Property AllowanceNameAlternate As String
End Class
End Namespace
