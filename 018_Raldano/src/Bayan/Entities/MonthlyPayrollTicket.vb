' An employee's monthly ticket balance for one age group: opening balance, added, taken and
' adjustment amounts, and the closing balance.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
Public Class MonthlyPayrollTicket

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property PayMonth As String

    Public Property EmployeeNumber As String

    Public Property AgeGroupCode As String

    Public Property OpenBalance As Nullable(Of Decimal) = 0

    Public Property Added As Nullable(Of Decimal) = 0

    Public Property Taken As Nullable(Of Decimal) = 0

    Public Property Adjustment As Nullable(Of Decimal) = 0

    ''' <summary>
    ''' Unlike the four amounts above, which start at 0, CloseBalance has no default and stays
    ''' Nothing until set.
    ''' </summary>
    Public Property CloseBalance As Nullable(Of Decimal)

    Public Overridable Property AgeGroup As AgeGroup

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

End Class
End Namespace
