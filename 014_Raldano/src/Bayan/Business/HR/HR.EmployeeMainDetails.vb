' Handles an employee's main profile: building the MainDetails view, validating it, and inserting
' or updating the Employee record behind it. Reads copy fields from GetEmployee into a MainDetails
' view with nested indemnity, ticket, attendance and contract sub-views. Insert and update both
' validate first and map the view onto an Employee through CreateEmployeeEntity. They then persist
' through EmployeePrst inside a new ReadCommitted transaction with a five-minute timeout,
' recalculating vacation entitlements and auto credits before completing it. Setup, users, payroll
' months and exchange rates come from GetST(), and the DataContext connection is opened inside
' each scope and disposed at the end of the call.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.MSSQL.Core
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports System.Data.Entity.Core.EntityClient
Imports Raldano.Bayan.Entities.Extensions.Submitters
Imports Raldano.Bayan.Entities.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Indemnity
Imports Raldano.Bayan.Entities.Extensions.Views.SS
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Emp_Payroll
Imports System.Transactions
Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements Raldano.Bayan.Interfaces.HR.IHR


#Region "EmployeeProfile"
    ''' <summary>
    ''' The key fields of the view and of every nested sub-view are taken from the arguments, not
    ''' from the loaded entity. The employee is expected to exist, because E is read without a check
    ''' for Nothing.
    ''' </summary>
    Public Function GetEmployeeMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails Implements Raldano.Bayan.Interfaces.HR.IHR.GetEmployeeMainDetailsView
        Dim E As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        ' Some names differ between the entity and the view: SCPoints fills ServiceChargePoints,
        ' SalutationCode fills SalutaionCode, and SponserCode fills SponsorCode.
        Return New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails With
        {
            .ClusterCode = ClusterCode,
            .PropertyCode = PropertyCode,
            .EmployeeNumber = EmployeeNumber,
            .EmployeeName1 = E.EmployeeName1,
            .EmployeeName1Alternate = E.EmployeeName1Alternate,
            .EmployeeName2 = E.EmployeeName2,
            .EmployeeName2Alternate = E.EmployeeName2Alternate,
            .EmployeeName3 = E.EmployeeName3,
            .EmployeeName3Alternate = E.EmployeeName3Alternate,
            .EmployeeName4 = E.EmployeeName4,
            .EmployeeName4Alternate = E.EmployeeName4Alternate,
            .EmployeeTypeCode = E.EmployeeTypeCode,
            .UnitID = E.UnitID,
            .OccupationCode = E.OccupationCode,
            .GradeCode = E.GradeCode,
            .StartDate = E.StartDate,
            .CorporateStartDate = E.CorporateStartDate,
            .LevelStartDate = E.LevelStartDate,
            .CurrencyCode = E.CurrencyCode,
            .StartBasicSalary = E.StartBasicSalary,
            .CurrentBasicSalary = E.CurrentBasicSalary,
            .BirthDate = E.BirthDate,
            .BirthPlace = E.BirthPlace,
            .GenderCode = E.GenderCode,
            .MaritalStateCode = E.MaritalStateCode,
            .ReligionCode = E.ReligionCode,
            .ServiceChargePoints = E.SCPoints,
            .EmployeePhoto = E.EmployeePhoto,
            .SalutaionCode = E.SalutationCode,
            .Foreigner = E.Foreigner,
            .TerminationDate = E.TerminationDate,
            .InterfaceCode = E.InterfaceCode,
            .IndemnityDetails = New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.IndemnityDetails With
            {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .EligibleForIndemnity = E.EligibleForIndemnity,
                .PreviousIndemnityNotPaid = E.PreviousIndemnityNotPaid,
                .IndemnityStartDate = E.IndemnityStartDate,
                .CorporateStartDateAffectsIndemnitySlicesOnly = E.CorporateStartDateAffectsIndemnitySlicesOnly
            },
            .TicketDetails = New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.TicketDetails With
            {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .MonthsPerTicketEntitlement = E.MonthsPerTicketEntitlement,
                .TicketClassCode = E.TicketClassCode,
                .TicketEntitlement = E.TicketEntitlement,
                .TicketSectorCode = E.TicketSectorCode
            },
            .AttendanceDetails = New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.AttendanceDetails With
            {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .DefaultShiftCode = E.DefaultShiftCode,
                .OffDay1 = E.OffDay1,
                .OffDay2 = E.OffDay2,
                .OffDaysPerMonth = E.OffDaysPerMonth
            },
              .ContractDetails = New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.ContractDetails With
            {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .ContractCode = E.ContractCode,
                .ContractComments = E.ContractComments,
                .ContractEndDate = E.ContractEndDate,
                .ContractMaritalStateCode = E.ContractMaritalStateCode,
                .ContractReference = E.ContractReference,
                .ContractStartDate = E.ContractStartDate,
                .SponsorCode = E.SponserCode
            }
        }
    End Function
#End Region

#Region "GetNextEmployeeNumberByEmployeeTypeCode"
    ''' <summary>
    ''' Segmented types take the highest existing number among employees of that type only. Other
    ''' types share one sequence over all non-segmented types in the property. GetNextEmployeeNumber
    ''' then derives the next number from that maximum.
    ''' </summary>
    Public Function GetNextEmployeeNumberByEmployeeTypeCode(ClusterCode As String, PropertyCode As String, EmployeetypeCode As String) As String Implements Interfaces.HR.IHR.GetNextEmployeeNumberByEmployeeTypeCode
        Dim EmployeeType As EmployeeType = GetST().GetEmployeeType(ClusterCode, PropertyCode, EmployeetypeCode)
        Dim MaximumEmployeeNumber As String
        If EmployeeType.UseSegmentedEmployeeNumbering Then
            MaximumEmployeeNumber = GetMaximumEmployeeNumberByEmployeeTypeCode(ClusterCode, PropertyCode, EmployeetypeCode)
        Else
            MaximumEmployeeNumber = GetMaximumEmployeeNumberForNonSegmentedNumberingEmployeeTypes(ClusterCode, PropertyCode)
        End If
        ' When no employee matches yet, the maximum comes back null or empty, so "0" is used as
        ' the starting point for the first number.
        If String.IsNullOrEmpty(MaximumEmployeeNumber) Then MaximumEmployeeNumber = "0"
        Return GetNextEmployeeNumber(ClusterCode, PropertyCode, MaximumEmployeeNumber)
    End Function
#End Region

#Region "ValidateEmployeeStartDate"
    ''' <summary>
    ''' The checks run in order, and the first failing one throws. For example, with a previous
    ''' month of 1–28 Feb and a current month of 1–31 Mar, a start on 15 Jan is in a closed month
    ''' and 15 Feb is in the previous payroll month. A start on 10 Apr is rejected only if the
    ''' employee already has a payroll for the current PayMonth.
    ''' </summary>
    Public Sub ValidateEmployeeStartDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EmployeeStartDate As Date, PreviousPayrollMonth As PayrollMonth, CurrentPayrollMonth As PayrollMonth)

        ' With no previous payroll month, start dates before the current month are not rejected
        ' here.
        If PreviousPayrollMonth IsNot Nothing Then
            If EmployeeStartDate < PreviousPayrollMonth.FirstDate Then
                Throw New EmployeeStartDateInClosedMonthException
            End If
            If EmployeeStartDate < CurrentPayrollMonth.FirstDate Then
                Throw New EmployeeStartDateInPreviousPayrollMonthException
            End If
        End If
        ' CurrentPayrollMonth must never be Nothing, since it is read on every path.
        If EmployeeStartDate > CurrentPayrollMonth.LastDate Then

            If EmployeeHasMonthlyPayroll(ClusterCode, PropertyCode, EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
                Throw New EmployeeHasPayrollInCurrentMonthException
            End If
        End If
    End Sub
#End Region

#Region "SalaryIsUnderMinimumWage"
    ''' <summary>
    ''' The salary is converted to the master currency at the current payroll month's rates: salary
    ''' × employee rate ÷ master rate. For example, 1000 at rate 2 with a master rate of 4 gives
    ''' 500, which is under a minimum of 600, so the result is True.
    ''' </summary>
    Public Function SalaryIsUnderMinimumWage(ClusterCode As String, PropertyCode As String, CurrencyCode As String, Salary As Decimal) As Boolean Implements Raldano.Bayan.Interfaces.HR.IHR.SalaryIsUnderMinimumWage
        Dim ReportPayMonth As String = GetCurrentPayrollMonth(ClusterCode, PropertyCode).PayMonth
        Dim Setup As PayrollSetup = GetST().GetPayrollSetup(ClusterCode, PropertyCode)
        Dim MinimumWage As Decimal = Setup.MinimumWage
        Dim EmployeeBasicSalary As Decimal = Salary
        Dim EmployeeCurrencyExchangeRate As Decimal = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, ReportPayMonth, CurrencyCode)
        Dim MasterCurrencyExchangeRate As Decimal = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, ReportPayMonth, Setup.MasterCurrencyCode)
        ' A master rate of zero makes this Decimal division throw DivideByZeroException.
        Dim BasicSalaryMasterCurrency As Decimal = (EmployeeBasicSalary * EmployeeCurrencyExchangeRate) / MasterCurrencyExchangeRate
        ' The comparison is strict, so a salary exactly equal to the minimum wage returns False.
        If BasicSalaryMasterCurrency < MinimumWage Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "ValidateEmployeeSalary"
    ''' <summary>
    ''' The check blocks only a user whose row for this employee type and property has
    ''' CanAddSalaries off, and only when the salary actually changed. A user with no matching row
    ''' passes.
    ''' </summary>
    Public Sub ValidateEmployeeSalary(Clustercode As String, PropertyCode As String, OriginalCurrentBasicSalary As Decimal, EmployeeTypeCode As String, CurrentBasicSalary As Decimal, UserID As Integer)
        'Security Check
        Dim User As User = GetST().GetUser(Clustercode, UserID)
        ' SingleOrDefault throws if the user has more than one row for the same type and property.
        Dim UserEmployeeType As UserEmployeeType = (From U In User.UserEmployeetypes Where U.EmployeeTypeCode = EmployeeTypeCode And U.PropertyCode = PropertyCode).SingleOrDefault
        If UserEmployeeType IsNot Nothing AndAlso UserEmployeeType.CanAddSalaries = False AndAlso CurrentBasicSalary <> OriginalCurrentBasicSalary Then
            Throw New UserCantAddSalary
        End If


    End Sub
#End Region

#Region "IsRucruitmentUsed"
    ''' <summary>
    ''' Looks up workflow request type 14 for the cluster. A missing type, or a null Used flag,
    ''' counts as not used.
    ''' </summary>
    Public Function IsRucruitmentUsed(ClusterCode As String) As Boolean
        Dim RecruitmentTransactionType = GetST.GetWFReqeustType(ClusterCode, 14)
        If RecruitmentTransactionType Is Nothing Then Return False
        Return RecruitmentTransactionType.Used.GetValueOrDefault
    End Function
#End Region

#Region "IsRucruitedEmployeeInApprovalCycle"
    ''' <summary>
    ''' Only request states "A" and "I" count as being in the approval cycle. An employee with no
    ''' new-hire request returns False.
    ''' </summary>
    Public Function IsRucruitedEmployeeInApprovalCycle(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean
        Dim Request As WFRequest = GetNewHireRequestByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber)
        If Request IsNot Nothing AndAlso (Request.RequestStateCode = "A" Or Request.RequestStateCode = "I") Then
            Return True
        End If
        Return False

    End Function
#End Region

#Region "Insert Employee Main Details"
    ''' <summary>
    ''' Validation runs before any entity is built, so a rejected view never reaches the database.
    ''' The current payroll month is read once, before the transaction, because it is also needed
    ''' after the scope for the daily sheets.
    ''' </summary>
    Public Sub InsertEmployeeMainDetails(MainDetailsView As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer) Implements Raldano.Bayan.Interfaces.HR.IHR.InsertEmployeeMainDetails
        ValidateInsertEmployeeMainDetails(MainDetailsView, UserID)
        Dim NewEmployee = New Employee
        CreateEmployeeEntity(NewEmployee, MainDetailsView)
        FillMainDetailsDefaultValues(NewEmployee)

        Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(NewEmployee.ClusterCode, NewEmployee.PropertyCode)

        Dim _transOptions = New TransactionOptions()
        _transOptions.Timeout = TimeSpan.FromMinutes(5)
        _transOptions.IsolationLevel = System.Transactions.IsolationLevel.ReadCommitted

        ' RequiresNew starts a separate transaction instead of joining any ambient one. Everything
        ' up to Complete commits or rolls back together.
        Using scope As New TransactionScope(TransactionScopeOption.RequiresNew, _transOptions)
            ' Opening the connection explicitly keeps the context on one open connection for the
            ' whole scope.
            DataContext.Database.Connection.Open()
            ' The login name is built from the cluster code; for example, cluster "C1" gives
            ' "Bayan_C1_WorkflowGuest".
            NewEmployee.SQLLoginName = "Bayan_" & NewEmployee.ClusterCode & "_WorkflowGuest"
            InsertDefaultEmployeeCheckList(NewEmployee)
            Dim EmployeePrst As New EmployeePrst(DataContext)
            EmployeePrst.Insert(NewEmployee, True)
            'Calculate Auto Vacation Credit
            Dim PreviousPayrollMonth As PayrollMonth = GetST().GetPreviousPayrollMonthByFirstDate(NewEmployee.ClusterCode, NewEmployee.PropertyCode, CurrentPayrollMonth.FirstDate)
            Dim Property_ = GetST().GetProperty(NewEmployee.ClusterCode, NewEmployee.PropertyCode)
            CalculateEmployeeVacationEntitlements(NewEmployee, CurrentPayrollMonth, True)
            ' For a new hire, the employee's own StartDate is passed where the update path passes
            ' the old start date.
            CalculateEmployeeAnnualAutoCreditVacationForNewHire(NewEmployee, NewEmployee.StartDate, CurrentPayrollMonth, PreviousPayrollMonth, UserID, True)

            ' If anything above throws, Complete is skipped and disposing the scope rolls back the
            ' insert, the checklist and the vacation calculations.
            scope.Complete()

        End Using
        'Get Daily Sheets
        If NewEmployee.StartDate >= CurrentPayrollMonth.StartDate AndAlso NewEmployee.StartDate <= CurrentPayrollMonth.EndDate Then
            ' Daily sheets are populated after the commit and outside the transaction, and only
            ' when the start date falls within the current month's StartDate–EndDate. If this call
            ' fails, the employee stays saved.
            GetTK.PopulateDailySheetByEmployeeNumber(NewEmployee.ClusterCode, NewEmployee.PropertyCode, NewEmployee.EmployeeNumber, CurrentPayrollMonth.PayMonth, CurrentPayrollMonth.PayMonth)
        End If

        ' The connection is disposed only after the daily-sheet step, so it stays open for the
        ' whole call.
        DataContext.Database.Connection.Dispose()

    End Sub
#End Region

#Region "Update EmployeeMain Details"
    ''' <summary>
    ''' Update follows the same transaction pattern as insert, but it loads the existing employee
    ''' and overlays the view on it.
    ''' </summary>
    Public Sub UpdateEmployeeMainDetails(MainDetailsView As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer) Implements Raldano.Bayan.Interfaces.HR.IHR.UpdateEmployeeMainDetails
        ValidateUpdateEmployeeMainDetails(MainDetailsView, UserID)

        Dim EmployeeToUpdate As Employee = GetEmployee(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber)
        ' The old start date is saved before CreateEmployeeEntity overwrites it, because both the
        ' change test and the auto-credit recalculation below need it.
        Dim OldStartData As Date = EmployeeToUpdate.StartDate
        CreateEmployeeEntity(EmployeeToUpdate, MainDetailsView)
        Dim IndemnitySetup As IndemnitySetup = GetST().GetIndemnitySetup(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)
        ' When indemnity is not used, the indemnity start date is kept equal to the start date
        ' from the view.
        If Not IndemnitySetup.UseIndemnity Then
            EmployeeToUpdate.IndemnityStartDate = MainDetailsView.StartDate
        End If
        Dim UseSocialInsurance As Boolean = GetST().GetSocialSecuritySetup(EmployeeToUpdate.ClusterCode, EmployeeToUpdate.PropertyCode).UseSocialSecurity
        ' This runs after the view is applied, so whenever social security is used the enrollment
        ' date follows the new start date.
        If UseSocialInsurance Then
            EmployeeToUpdate.SSEnrollmentDate = EmployeeToUpdate.StartDate
        End If

        Dim _transOptions = New TransactionOptions()
        _transOptions.Timeout = TimeSpan.FromMinutes(5)
        _transOptions.IsolationLevel = System.Transactions.IsolationLevel.ReadCommitted

        Using scope As New TransactionScope(TransactionScopeOption.RequiresNew, _transOptions)
            DataContext.Database.Connection.Open()
            Dim EmployeePrst As New EmployeePrst(DataContext)
            EmployeePrst.Update(EmployeeToUpdate, True)

            'Calculate Auto Vacation Credit
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeToUpdate.ClusterCode, EmployeeToUpdate.PropertyCode)
            Dim PreviousPayrollMonth As PayrollMonth = GetST().GetPreviousPayrollMonthByFirstDate(EmployeeToUpdate.ClusterCode, EmployeeToUpdate.PropertyCode, CurrentPayrollMonth.FirstDate)
            Dim Property_ = GetST().GetProperty(EmployeeToUpdate.ClusterCode, EmployeeToUpdate.PropertyCode)
            CalculateEmployeeVacationEntitlements(EmployeeToUpdate, CurrentPayrollMonth, True)

            ' The auto credit is recalculated only if the start date changed and the employee
            ' either has no monthly payroll in a closed month or has an unposted rehire
            ' transaction.
            If Not GetST().EmployeeHasMonthlyPayrollInClosedMonth(EmployeeToUpdate) OrElse EmployeeHasUnPostedRehireTransaction(EmployeeToUpdate.ClusterCode, EmployeeToUpdate.PropertyCode, EmployeeToUpdate.EmployeeNumber) Then
                If EmployeeToUpdate.StartDate <> OldStartData Then
                    CalculateEmployeeAnnualAutoCreditVacationForNewHire(EmployeeToUpdate, OldStartData, CurrentPayrollMonth, PreviousPayrollMonth, True)
                End If
            End If

            ' Entitlements are recalculated on every update, but the auto credit only under the
            ' condition above. Both are undone if Complete is not reached.
            scope.Complete()
        End Using
        DataContext.Database.Connection.Dispose()
    End Sub

    ''' <summary>
    ''' Returns a deferred query over the DataContext. It runs only when enumerated, so callers must
    ''' enumerate it while the context is still usable.
    ''' </summary>
    Friend Function GetUsersEmployeeTypes(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of UserEmployeeType)
        Dim EmployeeTypePrst As New UserEmployeeTypePrst(DataContext)
        Return (From U In EmployeeTypePrst.GetAll
                 Where U.ClusterCode = ClusterCode AndAlso
                       U.PropertyCode = PropertyCode AndAlso
                       U.UserID = UserID)
    End Function

    ''' <summary>
    ''' Does nothing when no payroll exists for the month. Otherwise it empties every child
    ''' collection of the loaded payroll before deleting the parent, and passes Commit through to
    ''' MonthlyPayrollPrst.
    ''' </summary>
    Private Sub DeleteEmployeeMonthlyPayroll(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, PayMonth As String, Commit As Boolean)
        Dim MonthlyPayroll As MonthlyPayroll = GetST().GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        If MonthlyPayroll IsNot Nothing Then
            MonthlyPayroll.MonthlyPayrollAccrualPayments.Clear()
            MonthlyPayroll.MonthlyPayrollAdvances.Clear()
            MonthlyPayroll.MonthlyPayrollAllowances.Clear()
            MonthlyPayroll.MonthlyPayrollBankTransfers.Clear()
            MonthlyPayroll.MonthlyPayrollCityLedgers.Clear()
            MonthlyPayroll.MonthlyPayrollSSShareDetails.Clear()
            MonthlyPayroll.MonthlyPayrollTaxCalculations.Clear()
            MonthlyPayroll.MonthlyPayrollTickets.Clear()
            MonthlyPayroll.MonthlyPayrollVacations.Clear()
            Dim MonthlyPayrollPrst As New MonthlyPayrollPrst(DataContext)
            MonthlyPayrollPrst.Delete(MonthlyPayroll, Commit)
        End If
    End Sub
#End Region


    'Insert
    Public Sub ValidateInsertEmployeeMainDetails(MainDetailsView As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer)
        'Check if Employee Exists
        If GetEmployee(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber) IsNot Nothing Then
            ' The exception carries the name of the view's EmployeeNumber property, taken from the
            ' lambda, so the caller can tell which field clashed.
            Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, String)(Function(T) T.EmployeeNumber))
        End If

        'Get Attendance Setup
        Dim AttendanceSetup As AttendanceSetup = GetST.GetAttendanceSetup(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)
        ' An employee number may serve as the TK number only in a cluster with a single property.
        If AttendanceSetup.UseEmployeeNumberAsTKNumberByDefault Then
            'If cluster contains more than one property then Employee number can not be used as TK number
            If GetST.GetProperties(MainDetailsView.ClusterCode).Count > 1 Then
                Throw New EmployeeNumberCanNotBeUsedAsTKNumberException
            End If
            ' The default TK number is derived from the employee number and the configured
            ' TKNumberSize. An empty result skips TK validation.
            Dim TKNumber As String = GetDefaultTKNumber(MainDetailsView.EmployeeNumber, AttendanceSetup.TKNumberSize)
            If Not TKNumber = "" Then
                ValidateTKNumber(MainDetailsView.ClusterCode, TKNumber, MainDetailsView.EmployeeNumber)
            End If
        End If

        ' A new hire has no salary history yet, so the current basic salary must equal the
        ' starting one.
        If MainDetailsView.CurrentBasicSalary <> MainDetailsView.StartBasicSalary Then
            Throw New CurrenctBasicSalaryMustBeEqualToStartBasicSalaryException
        End If

        Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)
        Dim Year As Integer
        ' This year feeds the budget check. A start date before the current payroll month is
        ' charged to the current month's year; for example, a December start with a current month
        ' beginning in January uses the January year.
        If MainDetailsView.StartDate < CurrentPayrollMonth.FirstDate Then
            Year = CurrentPayrollMonth.FirstDate.Year
        Else
            Year = MainDetailsView.StartDate.Year
        End If

        Dim Property_ As [Property] = GetST.GetProperty(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)
        Dim User = GetST.GetUser(MainDetailsView.ClusterCode, UserID)
        Dim UserEmployeeTypesList = GetST.GetUser(MainDetailsView.ClusterCode, UserID).UserEmployeetypes
        ' The user's row for this employee type in this property decides. A user with no such row
        ' is treated as unable to add salaries. Negative-salary
        ' and budget checks run only for users who can add salaries.
        If (From UE In UserEmployeeTypesList Where UE.EmployeeTypeCode = MainDetailsView.EmployeeTypeCode AndAlso UE.PropertyCode = MainDetailsView.PropertyCode Select UE.CanAddSalaries).FirstOrDefault Then
            ' Checked only after the permission test, so users without salary rights may submit a
            ' negative salary here.
            If MainDetailsView.StartBasicSalary < 0 Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Employee, Decimal)(Function(T) T.StartBasicSalary))
            End If

            ' The budget check runs only when the property's HR setup enables job budgets. It
            ' converts the start salary against the payroll master currency.
            If Property_.HRSetup.CheckAgainstJobBudgets Then
                ValidateBudget(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, Year, MainDetailsView.UnitID, MainDetailsView.OccupationCode, MainDetailsView.EmployeeNumber, MainDetailsView.StartBasicSalary, MainDetailsView.CurrencyCode, Property_.PayrollSetup.MasterCurrencyCode, CurrentPayrollMonth, True, True)
            End If
        End If

        ' HR-transaction rules are checked against the user's default property and the user's own
        ' employee number.
        ValidateEmployeeHRTransaction(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber, User.DefaultPropertyCode, User.EmployeeNumber)
        ' The checks shared with update run last, after all insert-only checks have passed.
        ValidateEmployeeMainDetails(MainDetailsView, UserID)
    End Sub

    'Update
    Public Sub ValidateUpdateEmployeeMainDetails(MainDetailsView As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer)
        ' Update first blocks recruited employees still in approval. It then checks whether
        ' payrolls are affected, and runs the shared main-details checks last.
        Dim User = GetST.GetUser(MainDetailsView.ClusterCode, UserID)
        'Check If Recruitment Loaded
        EmployeeProfileCommonValidation(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber)
        'Check if has payrolls
        ValidateEmployeeProfileDetailsAffectPayroll(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber, User.DefaultPropertyCode, User.EmployeeNumber)
        ValidateEmployeeMainDetails(MainDetailsView, UserID)
    End Sub

    ''' <summary>
    ''' The approval-cycle test runs only when recruitment is in use for the cluster. Otherwise
    ''' employees can always be modified here.
    ''' </summary>
    Private Sub EmployeeProfileCommonValidation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String)
        'Check if Recruitment is Loaded
        If IsRucruitmentUsed(ClusterCode) Then
            'Check if Employee is in Approval Cycle
            If IsRucruitedEmployeeInApprovalCycle(ClusterCode, PropertyCode, EmployeeNumber) Then
                Throw New RecruitedEmployeeCantBeModifiedException
            End If
        End If
    End Sub
End Class
End Namespace
