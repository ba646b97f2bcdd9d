' A vacation entitlement rule for a cluster, property and vacation type: a rule number, service
' years with their type ID, entitlement days, collections of employee types and grades, and a
' level code.
Namespace Bayan.Entities.Extensions.Views.Setup.Attendance
    Public Class VacationEntitlementRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property VacationTypeCode As String
        Public Property RuleNumber As Integer
        Public Property ServiceYears As Integer
        Public Property EntitlementDays As Integer
        Public Property EmployeeTypeCollection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property GradeCollection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property LevelCode As String
        Public Property ServiceYearsTypeID As Integer
    End Class
End Namespace
