' Builds and saves each employee's monthly vacation rows for a payroll month, one row per vacation
' type set up for the cluster and property. CalculateEmployeeMonthlyPayrollVacations loops over
' those types and either inserts a row into the MonthlyPayroll's collection or refreshes the row
' already there, then saves once. SetMonthlyPayrollVactionData fills every row the same way: the
' open balance comes from the previous payroll month, and Added, Taken, Adjustment and Paid are
' totals of the employee vacations inside the payroll period. The lookup functions chain queries
' by cluster, property, pay month, employee and vacation type, and the insert path uses them to
' reject duplicates.
Imports System.Data.Entity
Imports System.Transactions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Persistence
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence

Namespace Bayan.Business.PR
    ''' <summary>
    ''' Handles the PR module
    ''' </summary>
    Partial Public Class PR
        Inherits Bayan.Base.BusinessManagerBase
        Implements Bayan.Interfaces.PR.IPR

#Region "Employee Monthly Payroll Vacations"

#Region "Private Methods"

        ''' <summary>
        ''' SingleOrDefault returns Nothing when no row has this vacation type and throws when more
        ''' than one row matches, so the key is expected to be unique.
        ''' </summary>
        Private Function GetEmployeeMonthlyPayrollVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As MonthlyPayrollVacation

            'Return The EmployeeMonthlyPayrollVacation object With The Specified ClusterCode, PropertyCode,PayMonth, EmployeeNumber, VacationTypeCode
            Return GetEmployeeMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).Where(Function(X) X.VacationTypeCode = VacationTypeCode).SingleOrDefault()

        End Function

        ''' <summary>
        ''' The result stays an IQueryable, so this filter and the one in GetMonthlyPayrollVacations
        ''' run together when the caller enumerates it.
        ''' </summary>
        Private Function GetEmployeeMonthlyPayrollVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As IQueryable(Of MonthlyPayrollVacation)

            'Return The EmployeeMonthlyPayrollVacations With The Specified ClusterCode, PropertyCode,PayMonth, EmployeeNumber
            Return GetMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth).Where(Function(X) X.EmployeeNumber = EmployeeNumber)

        End Function

        Private Function GetMonthlyPayrollVacations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of MonthlyPayrollVacation)

            'Return MonthlyPayrollVacations For The Specified ClusterCode ,PropertyCode,and PayMonth
            Dim MonthlyPayrollVacationPrst As New Persistence.DBContext.MonthlyPayrollVacationPrst(DataContext)
            ' Builds the query over the persisted rows through DataContext; nothing is read until
            ' a caller materialises the result.
            Return MonthlyPayrollVacationPrst.GetAll.Where(Function(X) X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode AndAlso X.PayMonth = PayMonth)

        End Function

        ''' <summary>
        ''' Commit is passed unchanged to SaveChanges after every vacation type has been processed.
        ''' </summary>
        Private Sub CalculateEmployeeMonthlyPayrollVacations(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)

            Try

                ' The configured vacation types drive the loop, so a row in MonthlyPayroll whose
                ' type is no longer configured is neither updated nor removed.
                Dim VacationTypeCodes As List(Of String) = GetST.GetVacationTypes(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode).Select(Function(X) X.VacationTypeCode).ToList()

                For Each VacationTypeCode As String In VacationTypeCodes

                    ' Matches against the payroll's in-memory collection rather than querying the
                    ' database, so rows added earlier in the same payroll are found here.
                    Dim MonthlyPayrollVacation As MonthlyPayrollVacation = MonthlyPayroll.MonthlyPayrollVacations.Where(Function(X) X.VacationTypeCode = VacationTypeCode).FirstOrDefault()

                    If MonthlyPayrollVacation Is Nothing Then
                        InsertMonthlyPayrollVacation(Employee, MonthlyPayroll, PayrollMonth, VacationTypeCode)
                    Else
                        UpdateMonthlyPayrollVacation(Employee, MonthlyPayrollVacation, PayrollMonth)
                    End If

                Next

                ' A single save after the loop writes every inserted and updated vacation row for
                ' this employee together.
                SaveChanges(Commit)

            Catch ex As Exception
                ' Any failure becomes a PayrollCalculationException with a lexicon caption, using
                ' the inner exception's message when there is one and the outer message otherwise.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeMonthlyPayrollVacations").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try

        End Sub

        Private Sub InsertMonthlyPayrollVacation(ByVal Employee As Employee, ByVal MonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal VacationTypeCode As String)

            ' The key fields come from the employee and the payroll month, so the row belongs to
            ' the employee's cluster and property.
            Dim MonthlyPayrollVacation As New MonthlyPayrollVacation With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode, .PayMonth = PayrollMonth.PayMonth, .EmployeeNumber = Employee.EmployeeNumber, .VacationTypeCode = VacationTypeCode}

            SetMonthlyPayrollVactionData(Employee, MonthlyPayrollVacation, PayrollMonth)

            'If All of the payroll vacation's OpenBalance ,Added, Taken, Paid ,Adjustment =0, then don't insert it
            If MonthlyPayrollVacation.OpenBalance <> 0 OrElse MonthlyPayrollVacation.Added <> 0 OrElse MonthlyPayrollVacation.Taken <> 0 _
                    OrElse MonthlyPayrollVacation.Paid <> 0 OrElse MonthlyPayrollVacation.Adjustment <> 0 Then

                ' Only non-zero rows are validated and added; ValidateInsertMonthlyPayrollVacation
                ' also queries the store for an existing row with the same key.
                ValidateInsertMonthlyPayrollVacation(MonthlyPayrollVacation)
                MonthlyPayroll.MonthlyPayrollVacations.Add(MonthlyPayrollVacation)

            End If

        End Sub

        ''' <summary>
        ''' Unlike insert, an existing row is kept and revalidated even when every amount
        ''' recalculates to zero.
        ''' </summary>
        Private Sub UpdateMonthlyPayrollVacation(ByVal Employee As Employee, ByVal MonthlyPayrollVacation As MonthlyPayrollVacation, ByVal PayrollMonth As PayrollMonth)

            SetMonthlyPayrollVactionData(Employee, MonthlyPayrollVacation, PayrollMonth)
            ValidateUpdateMonthlyPayrollVacation(MonthlyPayrollVacation)

        End Sub

        ''' <summary>
        ''' Sets the period for this row, fetches the matching vacations once and derives every
        ''' amount and the close balance from them.
        ''' </summary>
        Private Sub SetMonthlyPayrollVactionData(ByVal Employee As Employee, ByVal MonthlyPayrollVacation As MonthlyPayrollVacation, ByVal PayrollMonth As PayrollMonth)

            Dim EndDate As Date

            Dim StartDate As Date = PayrollMonth.StartDate

            ' The period end moves to the termination date only when that date is in
            ' FirstDate..LastDate and after EndDate; for example, with EndDate on the 25th,
            ' LastDate on the 30th and termination on the 28th, EndDate becomes the 28th.
            If Employee.TerminationDate IsNot Nothing AndAlso Employee.TerminationDate >= PayrollMonth.FirstDate AndAlso Employee.TerminationDate <= PayrollMonth.LastDate _
                    AndAlso Employee.TerminationDate > PayrollMonth.EndDate Then
                'there is payroll for this month without considering terminaiton date
                EndDate = Employee.TerminationDate
            Else
                EndDate = PayrollMonth.EndDate
            End If

            ' The same list feeds Added, Taken, Adjustment and Paid, while the open balance is
            ' worked out separately from earlier periods.
            Dim EmployeeVacations As List(Of EmployeeVacation) = GetEmployeeVacationsWithinPeriod(Employee, StartDate, EndDate, MonthlyPayrollVacation.VacationTypeCode)

            MonthlyPayrollVacation.OpenBalance = GetEmployeeVacationsOpenBalance(Employee, PayrollMonth, MonthlyPayrollVacation.VacationTypeCode)
            MonthlyPayrollVacation.Added = GetAddedEmployeeVacations(EmployeeVacations)
            MonthlyPayrollVacation.Taken = GetTakenEmployeeVacations(EmployeeVacations)
            MonthlyPayrollVacation.Adjustment = GetAdjustmentEmployeeVacations(EmployeeVacations)
            MonthlyPayrollVacation.Paid = GetPaidEmployeeVacations(EmployeeVacations)
            ' Adjustment is subtracted, as Taken and Paid are; for example, open 10 + added 2.5 -
            ' taken 3 - adjustment 0 - paid 1 gives a close balance of 8.5.
            MonthlyPayrollVacation.CloseBalance = MonthlyPayrollVacation.OpenBalance + MonthlyPayrollVacation.Added - MonthlyPayrollVacation.Taken _
                - MonthlyPayrollVacation.Adjustment - MonthlyPayrollVacation.Paid

        End Sub

        ''' <summary>
        ''' Required fields are checked first, so a missing key raises RequiredFieldException before
        ''' the duplicate lookup runs.
        ''' </summary>
        Private Sub ValidateInsertMonthlyPayrollVacation(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation)

            ValidateMonthlyPayrollVacation(MonthlyPayrollVacation)
            Dim MonthlyPayrollVacationExists As MonthlyPayrollVacation = GetEmployeeMonthlyPayrollVacation(MonthlyPayrollVacation.ClusterCode, MonthlyPayrollVacation.PropertyCode, MonthlyPayrollVacation.PayMonth, MonthlyPayrollVacation.EmployeeNumber, MonthlyPayrollVacation.VacationTypeCode)

            If MonthlyPayrollVacationExists IsNot Nothing Then
                ' The duplicate error names VacationTypeCode, because the other key parts are
                ' shared by every row of the same employee and month.
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.VacationTypeCode))
            End If

        End Sub

        Private Sub ValidateUpdateMonthlyPayrollVacation(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation)

            ValidateMonthlyPayrollVacation(MonthlyPayrollVacation)

        End Sub

        ''' <summary>
        ''' Checks run in a fixed order and stop at the first empty or Nothing value, so only one
        ''' missing field is reported.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollVacation(ByVal MonthlyPayrollVacation As MonthlyPayrollVacation)

            If String.IsNullOrEmpty(MonthlyPayrollVacation.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.ClusterCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.PropertyCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.PayMonth))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.EmployeeNumber))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollVacation.VacationTypeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollVacation, String)(Function(T) T.VacationTypeCode))
            End If

        End Sub

#End Region

#End Region

#Region "Employee Vacations"

        ''' <summary>
        ''' Picks the opening balance for one vacation type in one of three ways: vacations before
        ''' the month when there is no previous payroll month, the previous close balance plus extra
        ''' vacations when the pay month number is 1, or the previous close balance alone otherwise.
        ''' </summary>
        Public Function GetEmployeeVacationsOpenBalance(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal VacationType As String) As Decimal

            Dim OpenBalance As Decimal
            ' The previous payroll month is looked up by this month's FirstDate within the
            ' employee's cluster and property.
            Dim PreviousPayrollMonth As PayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.FirstDate)

            If PreviousPayrollMonth Is Nothing Then

                ' With no previous payroll month, the balance is the total days of vacations found
                ' for the single day before StartDate.
                Dim EmployeeVacations As List(Of EmployeeVacation) = GetEmployeeVacationsWithinPeriod(Employee, PayrollMonth.StartDate.AddDays(-1), PayrollMonth.StartDate.AddDays(-1), VacationType)
                OpenBalance = GetTotalVacationDays(EmployeeVacations)

            Else

                ' The first two characters of PayMonth are read as the month number, so "01..."
                ' gives 1; a shorter or non-numeric PayMonth throws here.
                Dim PayMonthNumber As Integer = CInt(PayrollMonth.PayMonth.Substring(0, 2))
                Dim PreviousMonthlyPayrollVacation As MonthlyPayrollVacation = GetEmployeeMonthlyPayrollVacation(Employee.ClusterCode, Employee.PropertyCode, PreviousPayrollMonth.PayMonth, Employee.EmployeeNumber, VacationType)

                If PayMonthNumber = 1 Then

                    ' For month 1, only vacations on the previous month's EndDate that pass
                    ' OpenBalanceVacationFilter are added on top of the carried balance.
                    Dim EmployeeVacations As List(Of EmployeeVacation) = GetEmployeeVacationsWithinPeriod(Employee, PreviousPayrollMonth.EndDate, PreviousPayrollMonth.EndDate, VacationType).Where(AddressOf OpenBalanceVacationFilter).ToList()
                    ' A missing previous row or an empty CloseBalance counts as 0, so the filtered
                    ' vacation days still apply.
                    Dim PreviousCloseBalance As Decimal = If(PreviousMonthlyPayrollVacation Is Nothing, 0D, PreviousMonthlyPayrollVacation.CloseBalance.GetValueOrDefault())
                    OpenBalance = PreviousCloseBalance + GetTotalVacationDays(EmployeeVacations)

                Else

                    ' Without a previous row the balance keeps its Decimal default of 0.
                    If PreviousMonthlyPayrollVacation IsNot Nothing Then
                        OpenBalance = PreviousMonthlyPayrollVacation.CloseBalance.GetValueOrDefault()
                    End If

                End If

            End If

            Return OpenBalance

        End Function

        ''' <summary>
        ''' Each of the three filters has its own day function, and the three sums are added
        ''' together, so a vacation that passes more than one filter is counted once for each.
        ''' </summary>
        Public Function GetAddedEmployeeVacations(ByVal EmployeeVacations As List(Of EmployeeVacation)) As Decimal

            Dim Added As Decimal
            Dim FirstAddedVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf AddedVacationFilter1).ToList()
            Dim SecondAddedVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf AddedVacationFilter2).ToList()
            Dim ThirdAddedVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf AddedVacationFilter3).ToList()

            Added = FirstAddedVacations.Select(AddressOf AddedVacationDays1).Sum() + SecondAddedVacations.Select(AddressOf AddedVacationDays2).Sum() _
                + ThirdAddedVacations.Select(AddressOf AddedVacationDays3).Sum()

            Return Added

        End Function

        ''' <summary>
        ''' Taken is the sum of two filtered subsets, each with its own day function; an empty list
        ''' gives 0.
        ''' </summary>
        Public Function GetTakenEmployeeVacations(ByVal EmployeeVacations As List(Of EmployeeVacation)) As Decimal

            Dim FirstTakenVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf TakenVacationFilter1).ToList()
            Dim SecondTakenVacations As List(Of EmployeeVacation) = EmployeeVacations.Where(AddressOf TakenVacationFilter2).ToList()

            Dim Taken As Decimal = FirstTakenVacations.Select(AddressOf TakenVacationDays1).Sum() + SecondTakenVacations.Select(AddressOf TakenVacationDays2).Sum()

            Return Taken

        End Function

#End Region

    End Class
End Namespace
