' Helpers for the HR business manager that work with employee vacation records around payroll
' month boundaries. One inserts a system-added vacation row with adjustment flag "M" through the
' persistence layer. Another checks whether a date range runs past the payroll month holding its
' start date, using either a stored payroll month or dates computed from the main setup. A third
' flags future transactions only when the property forbids next-month attendance work. Two query
' helpers narrow vacations in a period to non-credit rows with flag "N" or "L".
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Enum
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.HR.DTO
Imports Raldano.Bayan.Interfaces.ST.DTO
Imports Raldano.Bayan.Persistence.DBContext
Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements Interfaces.HR.IHR


    Private Sub InsertEmployeeVacationWithMonthDaysAdjustment(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As Date, EndDate As Date, VacationDays As Decimal, VacationDescription As String, Credit As Boolean, Commit As Boolean)
        ' The row is marked as added by the system, unposted and not added by TK, with no
        ' document, TK posting or workflow request attached; Commit is passed unchanged to Insert.
        Dim _EmployeeVacation = New EmployeeVacation With {
            .ClusterCode = ClusterCode,
            .PropertyCode = PropertyCode,
            .EmployeeNumber = EmployeeNumber,
            .VacationTypeCode = VacationTypeCode,
            .StartDate = StartDate,
            .EndDate = EndDate,
            .VacationDays = VacationDays,
            .VacationDescription = VacationDescription,
            .Credit = Credit,
            .DocumentNumber = Nothing,
            .AddedBySystem = True,
            .AddedByTK = False,
            .AdjustmentFlag = "M",
            .Posted = False,
            .TKPostingID = Nothing,
            .WFRequestID = Nothing
        }

        Dim _EmployeeVacationPrst = New EmployeeVacationPrst(DataContext)
        _EmployeeVacationPrst.Insert(_EmployeeVacation, Commit)
    End Sub

    Private Function CheckEmployeePrepaymentIfNeedSplitted(ClusterCode As String, PropertyCode As String, StartDate As Date, EndDate As Date) As Boolean
        Dim _MonthStartDate As Date
        Dim _MonthEndDate As Date
        ' Builds the month key as zero-padded "MM/yyyy", e.g. month 3 of year 987 gives "03/0987".
        Dim _Month As String = StartDate.Month.ToString.PadLeft(2, "0"c) & "/" & StartDate.Year.ToString.PadLeft(4, "0"c)

        Dim _ST As Interfaces.ST.IST = GetST()
        Dim _PayrollMonth As PayrollMonth = _ST.GetPayrollMonth(ClusterCode, PropertyCode, _Month)

        Dim _LastDate As Date
        ' A stored payroll month supplies its own last date; otherwise the end is computed from
        ' the setup's cut-off day and calendar-day adjustment setting.
        If _PayrollMonth IsNot Nothing Then
            _LastDate = _PayrollMonth.LastDate
        Else
            'If the trx month is open take the calculated dates
            Dim _MainSetup As MainSetup = _ST.GetMainSetup(ClusterCode, PropertyCode)

            Dim _Starts As Date
            Dim _Firsts As Date
            ' Only the month end date is read back from these ByRef outputs here.
            _ST.GetCalculatedMonthDates(ClusterCode, PropertyCode, _Month, _MonthStartDate, _MonthEndDate, _Starts, _Firsts, _MainSetup.MonthCutOffDay, _MainSetup.AutoAdjustVacationDaysAccordingtoCalendarDays)
            _LastDate = _MonthEndDate
        End If

        ' The comparison is strict, so a range ending exactly on the month's last date needs no
        ' split.
        If EndDate > _LastDate Then
            Return True
        End If

        Return False
    End Function

    Private Function IsFutureTransaction(ClusterCode As String, PropertyCode As String, TransactionDate As Date, CurrentDate As Date) As Boolean
        'Check if the future transaction is allowed in this property or not
        Dim _PreventWorkingOnNextMonthAttendance As Boolean = GetST().GetProperty(ClusterCode, PropertyCode).AttendanceSetup.PreventWorkingOnNextMonthAttendance

        ' With the setting off, every date counts as not future; only date parts are compared, so
        ' times of day are ignored.
        If _PreventWorkingOnNextMonthAttendance Then
            If TransactionDate.Date > CurrentDate.Date Then
                Return True
            End If
        End If

        Return False
    End Function

    Private Function GetEmployeeRegularVacationsWithinPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As IQueryable(Of EmployeeVacation)
        ' Where composes onto the IQueryable, so the credit filter stays part of the deferred
        ' query.
        Return GetEmployeeVacationsWithinPeriodByAdjustmentFlag(ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate, "N").Where(Function(x) x.Credit = False)
    End Function

    Private Function GetEmployeeLeaveConversionVacationsWithinPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PeriodStartDate As Date, PeriodEndDate As Date) As IQueryable(Of EmployeeVacation)
        Return GetEmployeeVacationsWithinPeriodByAdjustmentFlag(ClusterCode, PropertyCode, EmployeeNumber, PeriodStartDate, PeriodEndDate, "L").Where(Function(x) x.Credit = False)
    End Function

End Class
End Namespace
