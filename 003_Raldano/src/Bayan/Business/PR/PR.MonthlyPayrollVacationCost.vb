' Holds one record pairing cluster, property, employee and vacation type codes with a termination
' flag and a decimal cost.
Imports Raldano.Bayan.Base

Namespace Bayan.Business.PR

Partial Public Class PR
    Inherits BusinessManagerBase

    ''' <summary>
    ''' Private nesting limits use to members of PR.
    ''' </summary>
    Private Class MonthlyPayrollVacationCost
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property Terminated As Boolean
        Public Property Cost As Decimal
    End Class

End Class

End Namespace
