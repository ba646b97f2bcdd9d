' Holds an employee's CurrentBalance for one VacationType as a Decimal, so fractional day values
' fit.
Namespace Bayan.Entities
Public Class EmployeeVacationBalance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property CurrentBalance As Decimal
    Public Overridable Property Employee As Employee
    Public Overridable Property VacationType As VacationType
End Class
End Namespace
