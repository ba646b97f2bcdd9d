Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.HR
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence.DBContext

' IHR members on employees, payroll months and blocking that the project's code calls; they
' follow the Bayan HR's operations of the same names, in Daltedex's types.
Namespace Daltedex.Business.HR
    Partial Public Class HR

        ''' <summary>
        ''' Saves what the earlier calls made with Commit False left pending on this instance's
        ''' context. With Commit False nothing is saved.
        ''' </summary>
        Public Sub SaveChanges(Commit As Boolean) Implements IHR.SaveChanges
            ' PostVacationRequest in this class runs its steps with Commit False and calls this
            ' once at the end. All of its changes then reach the database in a single
            ' DataContext.SaveChanges.
            If Commit Then DataContext.SaveChanges()
        End Sub

        ''' <summary>
        ''' SingleOrDefault throws when more than one row matches. The cluster, property and
        ''' employee number are therefore treated as a unique key, and the query runs as soon as
        ''' this line executes.
        ''' </summary>
        Public Function GetEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Employee Implements IHR.GetEmployee
            ' Returns Nothing when no employee matches.
            Return (From E In New EmployeePrst(DataContext).GetAll
                    Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber
                    ).SingleOrDefault
        End Function

        ''' <summary>
        ''' The result is a query that has not run yet, so callers such as GetEmployeesByUserID can
        ''' add filters and it still runs as one database query. IncludeArchived True makes the
        ''' OrElse true for every row, so archived rows stay in.
        ''' </summary>
        Public Function GetEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetEmployees
            ' With IncludeArchived False, only non-archived rows are returned.
            Return From E In New EmployeePrst(DataContext).GetAll
                   Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso (IncludeArchived OrElse Not E.Archived)
        End Function

        ''' <summary>
        ''' Same filter as GetEmployees but without the property, so employees of every property in
        ''' the cluster are returned.
        ''' </summary>
        Public Function GetEmployeesByClusterCode(ClusterCode As String, IncludeArchived As Boolean) As IQueryable(Of Entities.Employee) Implements IHR.GetEmployeesByClusterCode
            Return From E In New EmployeePrst(DataContext).GetAll
                   Where E.ClusterCode = ClusterCode AndAlso (IncludeArchived OrElse Not E.Archived)
        End Function

        ''' <summary>
        ''' The employees of the property that the user may see: those in one of the user's units
        ''' for the property and of one of the user's employee types there.
        ''' </summary>
        Public Function GetEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetEmployeesByUserID
            ' UserProperties is never run on its own. It is built into the two sub-queries below,
            ' and all three end up as subqueries inside the employee query that is returned.
            Dim UserProperties = From UP In DataContext.Set(Of UserProperty)()
                                 Where UP.ClusterCode = ClusterCode AndAlso UP.PropertyCode = PropertyCode AndAlso UP.UserID = UserID
            ' Units are collected across every matching UserProperty row. If the user has no row
            ' for the property, this list and the type list are empty, Contains rejects every
            ' employee and the result is empty.
            Dim UserUnitIDs = UserProperties.SelectMany(Function(UP) UP.UserUnits).Select(Function(U) U.UnitID)
            ' Types are gathered independently of units, so a unit and a type count even when they
            ' come from different UserProperty rows for the same keys.
            Dim EmployeeTypeCodes = UserProperties.SelectMany(Function(UP) UP.UserEmployeeTypes).Select(Function(T) T.EmployeeTypeCode)
            ' Both tests must hold. For example, a user with unit 3 and one employee type sees an
            ' employee in unit 3 of that type, but not one in unit 3 of any other type.
            Return From Emp In GetEmployees(ClusterCode, PropertyCode, IncludeArchived)
                   Where UserUnitIDs.Contains(Emp.UnitID) AndAlso EmployeeTypeCodes.Contains(Emp.EmployeeTypeCode)
        End Function

        Public Function IsEmployeeBlocked(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Boolean Implements IHR.IsEmployeeBlocked
            Return GetST().EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber)
        End Function

        ''' <summary>
        ''' True only when the month before PayrollMonth exists and is posted, the employee has no
        ''' monthly payroll for it, and the start date falls before PayrollMonth begins.
        ''' </summary>
        Public Function EmployeeHiredInClosedMonth(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth) As Boolean Implements IHR.EmployeeHiredInClosedMonth
            ' The previous month is found from the FirstDate of the given month, so the test
            ' concerns the month just before PayrollMonth. When there is no such month, the method
            ' returns False.
            Dim PreviousPayroll = GetST().GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, PayrollMonth.FirstDate)
            If PreviousPayroll IsNot Nothing Then
                If PreviousPayroll.Posted Then
                    ' A posted previous month with no payroll row for this employee means the
                    ' employee was left out of that closed month.
                    If Not EmployeeHasMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PreviousPayroll.PayMonth) Then
                        ' The comparison is strict. With PayrollMonth starting on day 1 of month
                        ' M, a start date in month M−1 gives True, but a start date on day 1 of M
                        ' gives False.
                        If Employee.StartDate < PayrollMonth.FirstDate Then
                            Return True
                        End If
                    End If
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' One month per calendar month from the hire month up to, but not including, the current
        ''' payroll month.
        ''' </summary>
        Public Function GetEmployeeHiredInClosedMonthRetroactivePayrollMonths(Employee As Entities.Employee) As List(Of Entities.PayrollMonth) Implements IHR.GetEmployeeHiredInClosedMonthRetroactivePayrollMonths
            ' The loop's bound is this month's FirstDate, so only months that begin strictly
            ' before it are produced.
            Dim CurrentPayroll = GetST().GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
            Dim EmployeeHireDate = Employee.StartDate
            ' The hire date is cut to day 1 so the loop steps through month starts. Hired on the
            ' 20th of month M, with the current month beginning on day 1 of M+3, the loop yields
            ' months M, M+1 and M+2. A hire in or after the current month yields an empty list.
            Dim EmployeeMonthDate = New Date(EmployeeHireDate.Year, EmployeeHireDate.Month, 1)
            Dim RetroactivePayMonth = New List(Of PayrollMonth)
            While EmployeeMonthDate < CurrentPayroll.FirstDate
                ' Each month is built by GetFakePayrollMonth from its first date, not read from
                ' the stored payroll months.
                RetroactivePayMonth.Add(GetST().GetFakePayrollMonth(Employee.ClusterCode, Employee.PropertyCode, EmployeeMonthDate))
                ' AddMonths(1) on a day-1 date stays on day 1, so every iteration compares month
                ' starts.
                EmployeeMonthDate = EmployeeMonthDate.AddMonths(1)
            End While
            Return RetroactivePayMonth
        End Function

        ''' <summary>
        ''' Helper for EmployeeHiredInClosedMonth. The call below passes PayMonth before
        ''' EmployeeNumber, an order that differs from this method's own parameters.
        ''' </summary>
        Private Function EmployeeHasMonthlyPayroll(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String) As Boolean
            Return GetST().GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber) IsNot Nothing
        End Function

        ''' <summary>
        ''' A rehire is the reverting of the employee's career termination; it stays a pending
        ''' transaction until that termination row is posted.
        ''' </summary>
        Public Function EmployeeHasUnPostedRehireTransaction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean Implements IHR.EmployeeHasUnPostedRehireTransaction
            ' Any runs as an existence test. Only a termination row that is reverted and not yet
            ' posted counts; rows that are posted, or were never reverted, do not.
            Return New CareerTerminationPrst(DataContext).GetAll.Any(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso
                                                                         C.EmployeeNumber = EmployeeNumber AndAlso C.Reverted AndAlso Not C.Posted)
        End Function

        Public Function EmployeeHasClosedMonthlyPayroll(pmEmployee As Entities.Employee) As Boolean Implements IHR.EmployeeHasClosedMonthlyPayroll
            ' A missing employee gives False instead of an error.
            If pmEmployee Is Nothing Then Return False
            ' The check reads the employee's MonthlyPayrolls and each one's PayrollMonth through
            ' navigation properties. A single posted month among them gives True.
            Return pmEmployee.MonthlyPayrolls.Any(Function(p) p.PayrollMonth.Posted)
        End Function

        Public Function GetPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of Entities.PayrollMonth) Implements IHR.GetPayrollMonth
            ' Results are sorted oldest first by FirstDate. GetLastClosedPayrollMonth builds on
            ' this query.
            Return New PayrollMonthPrst(DataContext).GetAll.Where(Function(PM) PM.ClusterCode = pmClusterCode AndAlso
                                                                     PM.PropertyCode = pmPropertyCode).OrderBy(Function(PM) PM.FirstDate)
        End Function

        Public Function GetCurrentPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As Entities.PayrollMonth Implements IHR.GetCurrentPayrollMonth
            Return GetST().GetCurrentPayrollMonth(pmClusterCode, pmPropertyCode)
        End Function

        ''' <summary>
        ''' The latest closed (posted) payroll month of the property, or Nothing when none has closed yet.
        ''' </summary>
        Public Function GetLastClosedPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As Entities.PayrollMonth Implements IHR.GetLastClosedPayrollMonth
            ' The later OrderByDescending replaces the ascending order from GetPayrollMonth.
            ' FirstOrDefault therefore takes the posted month with the latest FirstDate.
            Return GetPayrollMonth(pmClusterCode, pmPropertyCode).Where(Function(PM) PM.Posted).OrderByDescending(Function(PM) PM.FirstDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' True when the cluster's recruitment request type (type 14) is set up as used.
        ''' </summary>
        Public Function IsRucruitmentUsed(ClusterCode As String) As Boolean Implements IHR.IsRucruitmentUsed
            ' FirstOrDefault accepts more than one row for the cluster and type and takes the
            ' first.
            Dim RecruitmentTransactionType = DataContext.Set(Of WFRequestType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.RequestTypeID = 14).FirstOrDefault
            If RecruitmentTransactionType Is Nothing Then Return False
            ' Used is nullable, and GetValueOrDefault turns Nothing into False.
            Return RecruitmentTransactionType.Used.GetValueOrDefault
        End Function

        Public Function GetNewEmployeeDependantNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Integer Implements IHR.GetNewEmployeeDependantNumber
            ' This stays a query. Count and Max below each run as a separate database query.
            Dim EmployeeDependantNumbers = GetEmployeeDependants(ClusterCode, PropertyCode, EmployeeNumber).Select(Function(Dependant) Dependant.DependantNumber)
            ' An employee with no dependants starts numbering at 1.
            If EmployeeDependantNumbers.Count = 0 Then
                Return 1
            Else
                ' Gaps are not reused. Existing numbers 1, 2 and 5 give 6.
                Return EmployeeDependantNumbers.Max + 1
            End If
        End Function

        ''' <summary>
        ''' SingleOrDefault throws if two dependants of the employee share the number.
        ''' </summary>
        Public Function GetEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As Raldano.Daltedex.Entities.EmployeeDependant Implements IHR.GetEmployeeDependant
            ' Returns Nothing when the employee has no dependant with that number.
            Return GetEmployeeDependants(ClusterCode, PropertyCode, EmployeeNumber).Where(Function(D) D.DependantNumber = DependantNumber).SingleOrDefault
        End Function

        Public Function GetEmployeeSuspensions(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeSuspension) Implements IHR.GetEmployeeSuspensions
            ' The query is returned unrun and unsorted; callers choose any ordering.
            Return New EmployeeSuspensionPrst(DataContext).GetAll.Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso
                                                                          S.EmployeeNumber = EmployeeNumber)
        End Function

        Public Function GetEmployeeMedicalInsuranceDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails Implements IHR.GetEmployeeMedicalInsuranceDetailsView
            ' The employee is loaded once. Dependants then come from its EmployeeDependants
            ' navigation property, not from GetEmployeeDependants.
            Dim vlEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' The view's keys are the arguments passed in. The insurance fields are copied one to
            ' one from the loaded employee.
            Dim vlMedicalInsuranceDetails As New EmployeeProfile.MedicalInsuranceDetails With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .EmployeeShare = vlEmployee.MIEmployeeShare,
                .EmployerShare = vlEmployee.MIEmployerShare,
                .CoveredByDentalInsurance = vlEmployee.DICover,
                .CoveredByLifeInsurance = vlEmployee.LifeInsurance,
                .CoveredByOpticalInsurance = vlEmployee.OICover,
                .LifeInsuranceCoverageAmount = vlEmployee.LifeInsuranceCoverageAmount,
                .LifeInsurancePolicyNumber = vlEmployee.LIPolicyNumber,
                .MedicalInsuranceClassCode = vlEmployee.MIClassCode,
                .MedicalInsuranceMember = vlEmployee.MIMember,
                .MedicalInsuranceNumber = vlEmployee.MINumber
            }

            Dim vlDependantMedicalInsuranceDetailsView As New List(Of EmployeeProfile.DependantMedicalInsuranceDetails)
            For Each vlEmployeeDependant As EmployeeDependant In vlEmployee.EmployeeDependants
                ' DependantNumber is written to the view property spelled DependatNumber.
                vlDependantMedicalInsuranceDetailsView.Add(New EmployeeProfile.DependantMedicalInsuranceDetails With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = EmployeeNumber,
                    .DependatNumber = vlEmployeeDependant.DependantNumber,
                    .CoveredByDentalInsurance = vlEmployeeDependant.DICover,
                    .CoveredByOpticalInsurance = vlEmployeeDependant.OICover,
                    .FullyCoveredByEmployee = vlEmployeeDependant.FullyCoveredByEmployee,
                    .FullyCoveredByEmployer = vlEmployeeDependant.FullyCoveredByEmployer,
                    .MedicalInsuranceBeneficiary = vlEmployeeDependant.MIBeneficiary,
                    .MedicalInsuranceBenefitDate = vlEmployeeDependant.MIBenefitDate,
                    .MedicalInsuranceNumber = vlEmployeeDependant.MINumber
                })
            Next
            ' The list is attached even when empty, so an employee without dependants gets an
            ' empty list rather than Nothing.
            vlMedicalInsuranceDetails.DependantMedicalInsuranceDetailsView = vlDependantMedicalInsuranceDetailsView

            Return vlMedicalInsuranceDetails
        End Function

    End Class
End Namespace
