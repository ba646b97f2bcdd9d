Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.HR

    ''' <summary>
    ''' The members that the termination clean-up of HR.TerminationAndTicketQueries (DeleteTransactionsAfterTerminationDate,
    ''' CheckTransactionsAfterTerminationDate, UpdateMonthlyPayroll) calls and no file holds, written
    ''' from those calls: deletes of one row by its key values (the entities' *Key members, in the
    ''' order DbSet.Find takes them) through the existing deletes where HR has one, the payroll
    ''' calculation's cancelling, the date part of a date-time and the days between two dates.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>The date part of the value (time 00:00); Nothing stays Nothing.</summary>
        Private Shared Function TruncateTime(ByVal Value As Date?) As Date?
            If Value.HasValue Then Return Value.Value.Date
            Return Nothing
        End Function

        ''' <summary>
        ''' The days from the first date to the second, counted by their date parts (negative when the
        ''' second is earlier); Nothing when either is Nothing.
        ''' </summary>
        Private Shared Function DiffDays(ByVal Value1 As Date?, ByVal Value2 As Date?) As Integer?
            If Value1.HasValue AndAlso Value2.HasValue Then Return (Value2.Value.Date - Value1.Value.Date).Days
            Return Nothing
        End Function

        ''' <summary>Deletes the employee vacation of the key, as DeleteEmployeeVacation does.</summary>
        Private Sub DeleteVacation(ByVal VacationKey As Object(), ByVal Commit As Boolean)
            Dim EmployeeVacation As EmployeeVacation = DataContext.Set(Of EmployeeVacation)().Find(VacationKey)
            If EmployeeVacation IsNot Nothing Then DeleteEmployeeVacation(EmployeeVacation, Commit)
        End Sub

        ''' <summary>Deletes the attendance record of the key.</summary>
        Private Sub DeleteTKRecord(ByVal TKRecordKey As Object(), ByVal Commit As Boolean)
            Dim TKRecord As TKRecord = DataContext.Set(Of TKRecord)().Find(TKRecordKey)
            If TKRecord IsNot Nothing Then Call New Persistence.DBContext.TKRecordPrst(DataContext).Delete(TKRecord, Commit)
        End Sub

        ''' <summary>Deletes the overtime record of the key.</summary>
        Private Sub DeleteOvertime(ByVal OvertimeKey As Object(), ByVal Commit As Boolean)
            Dim Overtime As Overtime = DataContext.Set(Of Overtime)().Find(OvertimeKey)
            If Overtime IsNot Nothing Then Call New Persistence.DBContext.OvertimePrst(DataContext).Delete(Overtime, Commit)
        End Sub

        ''' <summary>Deletes the employee ticket of the key, with the checks of DeleteEmployeeTicket.</summary>
        Private Sub DeleteEmployeeTicket(ByVal TicketKey As Object(), ByVal Commit As Boolean)
            Dim EmployeeTicket As EmployeeTicket = DataContext.Set(Of EmployeeTicket)().Find(TicketKey)
            If EmployeeTicket IsNot Nothing Then DeleteEmployeeTicket(EmployeeTicket, 0, Commit)
        End Sub

        ''' <summary>
        ''' Cancels the month's payroll calculation of the employee: the row is marked not
        ''' calculated and its calculated day counts and salaries go back to zero, so the next
        ''' calculation starts afresh (as the payroll's own clearing of calculated data does).
        ''' </summary>
        Private Sub CancelMonthlyPayrollCalculation(ByVal MonthlyPayroll As MonthlyPayroll, ByVal Commit As Boolean)
            MonthlyPayroll.Calculated = False
            MonthlyPayroll.TotalDays = 0
            MonthlyPayroll.PaidVacationDays = 0
            MonthlyPayroll.DueDays = 0
            MonthlyPayroll.UnpaidVacationDays = 0
            MonthlyPayroll.ActualBasicSalary = 0
            MonthlyPayroll.DueSalary = 0
            MonthlyPayroll.SSSalary = 0
            If Commit Then DataContext.SaveChanges()
        End Sub

    End Class

End Namespace
