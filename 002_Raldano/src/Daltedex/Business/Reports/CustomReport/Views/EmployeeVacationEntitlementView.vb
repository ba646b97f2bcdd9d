' Holds one row of vacation entitlement data for an employee, adding the vacation type's code,
' names, entitlement days and fixed flag to the EmployeeBaseView fields.
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports.CustomReport.Views
    Public Class EmployeeVacationEntitlementView
        Inherits EmployeeBaseView
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        Public Property EntitlementDays As Decimal
        Public Property [Fixed] As Boolean
    End Class
End Namespace
