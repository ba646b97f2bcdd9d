' Holds one employee's data for an over-entitlement deduction. The employee name is kept in three
' forms, each with an alternate, along with the unit and vacation type.
Namespace Daltedex.Entities.Extensions.AnonymousTypes
    Public Class OverEntitlementDeduction
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeFullName As String
        Public Property EmployeeShortName As String
        Public Property EmployeeStandardName As String
        ''' <summary>
        ''' The Alternate fields mirror the three forms above.
        ''' </summary>
        Public Property EmployeeFullNameAlternate As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardNameAlternate As String
        Public Property UnitID As Integer
        Public Property VacationTypeCode As String
    End Class
End Namespace
