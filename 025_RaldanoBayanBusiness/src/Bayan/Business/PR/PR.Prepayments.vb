' The prepayment view line that PR.EmployeePrepaymentCalculation (GetEmployeePrepaymentsView) builds for each prepayment and no
' file holds.
Imports Raldano.Bayan.Entities
Imports PrepaymentViews = Raldano.Bayan.Entities.Extensions.Views.Payroll.Precalculation.Prepayment

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The prepayment with its employee's basic details, its amount as TotalAmount and its
        ''' vacations (type names, dates, days) in start-date order.
        ''' </summary>
        Private Function ConvertEmployeePrepaymenEntityToMainDetails(ByVal EmployeePrepayment As EmployeePrepayment) As PrepaymentViews.MainDetails
            ' Each prepayment field is copied straight into the new view, and TotalAmount takes
            ' PrepaymentAmount as it is, with no conversion or rounding.
            Dim View As New PrepaymentViews.MainDetails With {
                .ClusterCode = EmployeePrepayment.ClusterCode,
                .PropertyCode = EmployeePrepayment.PropertyCode,
                .EmployeeNumber = EmployeePrepayment.EmployeeNumber,
                .PayMonth = EmployeePrepayment.PayMonth,
                .PrepaymentID = EmployeePrepayment.PrepaymentID,
                .VacationStartDate = EmployeePrepayment.VacationStartDate,
                .VacationEndDate = EmployeePrepayment.VacationEndDate,
                .ExpectedReturnDate = EmployeePrepayment.ExpectedReturnDate,
                .ActualReturnDate = EmployeePrepayment.ActualReturnDate,
                .TotalAmount = EmployeePrepayment.PrepaymentAmount,
                .Calculated = EmployeePrepayment.Calculated}
            Dim Employee As Employee = EmployeePrepayment.Employee
            ' If no employee is loaded, the name, state, OnVacation and UnitID fields keep their
            ' defaults, while the prepayment fields and the vacation list are still filled.
            If Employee IsNot Nothing Then
                View.EmployeeShortName = Employee.EmployeeShortName
                View.EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate
                View.EmployeeStandardName = Employee.EmployeeStandardName
                View.EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate
                View.EmployeeFullName = Employee.EmployeeFullName
                View.EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate
                View.EmployeeStateCode = Employee.EmployeeStateCode
                View.OnVacation = Employee.OnVacation
                ' A missing unit shows in the view as 0 rather than Nothing.
                View.UnitID = Employee.UnitID.GetValueOrDefault
            End If
            ' Each linked vacation becomes one line, sorted by start date, and an empty collection
            ' gives an empty list. A vacation with no type leaves both type names Nothing. A
            ' vacation with no end date shows its start date as its end date, and VacationDays is
            ' copied unchanged.
            View.PrepaymentVacationsList = (From V In EmployeePrepayment.EmployeeVacations
                                            Order By V.StartDate
                                            Select New PrepaymentViews.PrepaymentVacation With {
                                                .VacationTypeCode = V.VacationTypeCode,
                                                .VacationTypeName = If(V.VacationType IsNot Nothing, V.VacationType.VacationTypeName, Nothing),
                                                .VacationTypeNameAlternate = If(V.VacationType IsNot Nothing, V.VacationType.VacationTypeNameAlternate, Nothing),
                                                .StartDate = V.StartDate,
                                                .EndDate = If(V.EndDate, V.StartDate),
                                                .VacationDays = V.VacationDays}).ToList
            ' The view is only built and returned here, and nothing in this method writes it back
            ' to the prepayment.
            Return View
        End Function

    End Class

End Namespace
