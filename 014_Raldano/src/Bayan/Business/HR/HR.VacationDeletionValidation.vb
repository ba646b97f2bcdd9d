Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Core.Framework.Persistence
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Base.Unlimited
Imports Raldano.Bayan.Business.TK
Imports Raldano.Core.Framework.Infrastructure
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.MSSQL.Core


Namespace Bayan.Business.HR

Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Private Methods"

#Region "Vacations"
    ''' <summary>
    ''' Validate Delete EmployeeVacation.
    ''' </summary>
    ''' <param name="EmployeeVacation">EmployeeVacation, EmployeeVacation to be validated.</param>
    Private Sub ValidateDeleteEmployeeVacation(EmployeeVacation As EmployeeVacation)

        Dim version As Integer? = Nothing
        ' Every check that can throw runs before the attendance loop, so a refused delete leaves
        ' the attendance sheet untouched.
        Dim currentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        Dim vacationTypeDAL As New VacationTypePrst(DataContext)
        Dim vacationTypes = vacationTypeDAL.GetAll

        Dim vacationType = vacationTypes.Where(Function(t) t.ClusterCode = EmployeeVacation.ClusterCode _
            And t.PropertyCode = EmployeeVacation.PropertyCode _
            And t.VacationTypeCode = EmployeeVacation.VacationTypeCode _
            And t.Paid = False).FirstOrDefault

        Dim paid As Boolean = False
        If vacationType IsNot Nothing Then
            paid = vacationType.Paid
        End If


        ' Validate that the vacation start date is not older than the current opened 
        ' payroll month start date (i.e. the vacation is not in a posted payroll month)
        If EmployeeVacation.StartDate < currentPayrollMonth.StartDate Then
            ' Only the start date is compared, so a vacation that starts before the open payroll
            ' month is refused even if it ends inside it.
            Throw New DeleteVacationStartDateException
        End If

        ' Validate that the vacation fake payroll month is not posted (i.e. the vacation is not in a posted fake payroll month)
        Dim fakePr As PayrollMonth = GetST.GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)
        ' With no fake payroll month for the start date, nothing is checked here; only a posted
        ' one blocks the delete.
        If fakePr IsNot Nothing Then
            If fakePr.Posted Then
                Throw New DeleteVacationPostedPayrollMonthException
            End If
        End If

        ' Validate that the vacation is not posted
        If EmployeeVacation.Posted Then
            Throw New DeleteVacationPostedException
        End If

        Dim EmployeeVacations = GetEmployeeVacations(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber)


        Dim employeeVacationRow = EmployeeVacations.Where(Function(v) v.AdjustmentFlag = EmployeeVacation.AdjustmentFlag _
                                                                 And v.StartDate = EmployeeVacation.StartDate).FirstOrDefault

        ' Approval check and attendance clearing run only when a stored vacation matches on
        ' adjustment flag and start date; with no match, validation passes without touching
        ' attendance.
        If employeeVacationRow IsNot Nothing Then
            'VALIDATE FOR THIS EMPLOYEE HE IS NOT APPROVED FOR ANY DATE OF THE VACATION BETWEEN START AND END
            If EmployeeVacation.Credit And EmployeeVacation.AdjustmentFlag <> "A" Then
                ' Open-ended vacations with no end date skip both the approval check and the
                ' attendance clearing.
                If EmployeeVacation.EndDate.HasValue Then
                    Dim isApproved = GetTK.AttendancePeriodIsApproved(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.StartDate, EmployeeVacation.EndDate)

                    If isApproved Then
                        Throw New DeleteVacationsInApprovedOrPostedDatesException
                    End If
                End If
            End If

            If EmployeeVacation.EndDate IsNot Nothing Then
                ' Inclusive day count: a vacation from the 1st to the 3rd gives diffDays 2, and
                ' the loop clears three days, start and end included.
                Dim diffDays As Integer = DateDiff(DateInterval.Day, EmployeeVacation.StartDate.Date, EmployeeVacation.EndDate.Value)
                For i = 0 To diffDays
                    UpdateAttendanceSheet(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, DateAdd(DateInterval.Day, i, EmployeeVacation.StartDate), Nothing, version, False)
                Next
            End If
        End If
    End Sub

#End Region

#End Region


End Class

End Namespace
