' Names a site share type by ShareTypeCode, with a main and an alternate name, and starts with
' empty sets of its SSShareRule records and monthly payroll share details.
Namespace Bayan.Entities
Public Class SSShareType
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property ShareTypeCode As Integer
    Public Property ShareTypeName As String
    Public Property ShareTypeNameAlternate As String

    Public Overridable Property MonthlyPayrollSSShareDetails As ICollection(Of MonthlyPayrollSSShareDetail) = New HashSet(Of MonthlyPayrollSSShareDetail)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property SSShareRules As ICollection(Of SSShareRule) = New HashSet(Of SSShareRule)
End Class
End Namespace
