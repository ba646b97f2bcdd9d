' Describes a payment made ahead for an employee's vacation, identified by PrepaymentID and tied
' to a PayrollMonth through PayMonth. The vacation runs from VacationStartDate to VacationEndDate
' with an ExpectedReturnDate, while ActualReturnDate, SuspensionID, WFRequestID and
' PrepaymentAmount are Nullable and can stay Nothing.
Namespace Bayan.Entities
Public Class EmployeePrepayment
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property PrepaymentID As Integer
    Public Property EmployeeNumber As String
    Public Property PayMonth As String
    Public Property VacationStartDate As Date
    Public Property VacationEndDate As Date
    Public Property ExpectedReturnDate As Date
    Public Property ActualReturnDate As Nullable(Of Date)
    Public Property SuspensionID As Nullable(Of Integer)
    Public Property WFRequestID As Nullable(Of Long)
    ''' <summary>
    ''' Calculated has no initializer, so a new prepayment starts with it False.
    ''' </summary>
    Public Property Calculated As Boolean
    Public Property PrepaymentAmount As Nullable(Of Decimal)

    Public Overridable Property Employee As Employee
    Public Overridable Property EmployeeSuspension As EmployeeSuspension
    Public Overridable Property PayrollMonth As PayrollMonth
    Public Overridable Property WFRequest As WFRequest
    ''' <summary>
    ''' EmployeeVacation rows point back here through their PrepaymentID and EmployeePrepayment
    ''' reference; this set starts empty.
    ''' </summary>
    Public Overridable Property EmployeeVacations As ICollection(Of EmployeeVacation) = New HashSet(Of EmployeeVacation)
End Class
End Namespace
