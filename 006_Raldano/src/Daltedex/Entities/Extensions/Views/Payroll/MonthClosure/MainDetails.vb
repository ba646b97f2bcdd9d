' Collects the lists gathered when a payroll month is closed: employees with negative salaries,
' terminated and current employees with no calculation, UnitHeadTerminatedEmployees, and workflow
' requests for posting. Two of the lists hold calculation rows and two hold SummarizedMainDetails.
' None of the lists is created here, so each is Nothing until assigned.
Namespace Daltedex.Entities.Extensions.Views.Payroll.MonthClosure

    Public Class MainDetails


#Region "Properties"

        Public Property EmployeesWithNegativeSalaries As System.Collections.Generic.List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

        Public Property TerminatedEmployeesWithNoCalculation As System.Collections.Generic.List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation.Employee.MainDetails)

        Public Property UnitHeadTerminatedEmployees As System.Collections.Generic.List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

        Public Property WorkFlowRequestsForPosting As System.Collections.Generic.List(Of WFRequest)

        Public Property CurrentEmployeesWithNoCalculation As System.Collections.Generic.List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails)

#End Region

    End Class

End Namespace
