' Bayan PR helpers for the employee's vacation entitlement days, which the other Bayan PR files call; they
' follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Transactions
Imports Raldano.Bayan.Persistence.DBContext.Payroll
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Imports System.Data.Entity
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.PR

    Partial Public Class PR

    Public Function GetEmployeeVacationEntitlementDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String) As Decimal
      Dim Obj = GetHR.GetEmployeeVacationEntitlement(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode)
      ' An employee with no entitlement for this vacation type counts as 0 days instead of
      ' failing.
      If (Obj Is Nothing) Then
        Return 0
      End If
      Return Obj.EntitlementDays
    End Function

    End Class

End Namespace
