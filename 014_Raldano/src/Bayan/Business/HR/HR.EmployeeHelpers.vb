Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.MSSQL.Core
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Persistence.DBContext.HR
Imports Raldano.Bayan.Business.TK
Imports ReasonCode = Raldano.Bayan.Persistence.ReasonCode

Namespace Bayan.Business.HR
    ''' <summary>
    ''' Business Manager of Bayan Human Resource module
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


#Region "Get Needed Business Managers"

#End Region


#Region "Get Components to be Extended"


#End Region

#Region "System Setting Constants"

#End Region

#Region "Overriden Methods"

#End Region

#Region "Employee Profile"

        ''' <summary>
        ''' Gets all employees with an active current action with type other than termination.
        ''' </summary>
        ''' <param name="ClusterCode"></param>
        ''' <param name="PropertyCode"></param>
        ''' <param name="LoginPropertyCode">Code of the login Property</param>
        ''' <param name="LoginEmployeeNumber">Number of the login employee</param>
        ''' <param name="UnitID">Organizational unit identifier</param>
        ''' <returns>List of recruited employees</returns>
        ''' <remarks>
        ''' Only employees visible to login employee are returned
        ''' </remarks>
        Public Function GetRecruitedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, UnitID As Integer) As System.Collections.Generic.List(Of Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetRecruitedEmployeesViewByUnitID

            Dim ST = GetST()
            Dim LoginUser = ST.GetUserByEmployeeNumber(ClusterCode, LoginPropertyCode, LoginEmployeeNumber)
            ' Fully loaded into memory before the unit filter uses it. LoginUser is dereferenced
            ' without a Nothing check, so the login employee must resolve to a user.
            Dim LoginUserVisibleEmployees = GetEmployeesByUserID(ClusterCode, PropertyCode, LoginUser.UserID, False).ToList()

            ' ToList runs the unit query here, and AsQueryable only wraps the in-memory list. The
            ' filter below therefore runs as LINQ to Objects, which lets it call Any on the
            ' in-memory visibility list.
            Dim RecruitedEmployeesByUnitIDQry = GetEmployeesByUnitID(ClusterCode, PropertyCode, UnitID, False, True).ToList.AsQueryable()


            ' Visibility is matched on EmployeeNumber alone. Each unit employee scans the whole
            ' visible list, so cost grows with unit size × visible count.
            Dim SummarizedEmployeesViewByUnitIDQry = From E In RecruitedEmployeesByUnitIDQry
                                  Where E.EmployeeStateCode = "R" _
                                  And LoginUserVisibleEmployees.Any(Function(x) x.EmployeeNumber = E.EmployeeNumber)

            ' AsEnumerable keeps the method-group projection in memory, applied to the already
            ' filtered rows.
            Dim SummarizedEmployeesViewByUnitID = SummarizedEmployeesViewByUnitIDQry.AsEnumerable().Select(AddressOf CreateSummarizedMainDetailsView).ToList

            Return SummarizedEmployeesViewByUnitID
        End Function


        ''' <summary>
        ''' Gets all employees with an active current action with type other than termination.
        ''' </summary>
        ''' <param name="ClusterCode"></param>
        ''' <param name="PropertyCode"></param>
        ''' <param name="LoginEmployeePropertyCode">Code of the login Property</param>
        ''' <param name="LoginEmployeeNumber">Number of the login employee</param>
        ''' <returns>List of recruited employees</returns>
        ''' <remarks>
        ''' Only employees visible to login employee are returned
        ''' </remarks>
        Public Function GetRecruitedEmployeesBasicDetailsView(ClusterCode As String, PropertyCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetRecruitedEmployeesBasicDetailsView

            Dim ST = GetST()

            ' LoginUser is dereferenced without a Nothing check, so the login employee must
            ' resolve to a user.
            Dim LoginUser = ST.GetUserByEmployeeNumber(ClusterCode, LoginEmployeePropertyCode, LoginEmployeeNumber)

            ' State code "R" is the same recruited filter used by
            ' GetRecruitedEmployeesViewByUnitID.
            Dim RecruitedEmployeesQry = From E In GetEmployeesByUserID(ClusterCode, PropertyCode, LoginUser.UserID, False)
                                        Where E.EmployeeStateCode = "R"


            Dim RecruitedEmployeesBasicDetailsQry = From Employee In RecruitedEmployeesQry
                                                    Select CreateEmployeeBasicDetailsView(Employee)

            ' The query runs here, and each row is projected through
            ' CreateEmployeeBasicDetailsView.
            Dim RecruitedEmployeesBasicDetails = RecruitedEmployeesBasicDetailsQry.ToList()

            Return RecruitedEmployeesBasicDetails
        End Function

#End Region

#Region "Public"

        ''' <summary>
        ''' Gets employees based on employee login number
        ''' </summary>
        ''' <param name="ClusterCode">Cluster code</param>
        ''' <param name="LoginEmployeePropertyCode">Login employee Property code</param>
        ''' <param name="LoginEmployeeNumber">Login employee number</param>
        ''' <param name="PropertyCode">Property code</param>
        ''' <param name="IncludeArchived">Include archived (True/False)</param>
        ''' <returns>Employees list</returns>
        ''' <remarks>The method execution depends on the login employee Property rather than the item Property, 
        ''' Also the logic of this method depend on the login employee access level on other employees</remarks>
        Public Function GetEmployeesByLoginEmployeeNumber(ClusterCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, PropertyCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements IHR.GetEmployeesByLoginEmployeeNumber

            Dim ST = GetST()
            Return ST.GetEmployeesByLoginEmployeeNumber(ClusterCode, LoginEmployeePropertyCode, LoginEmployeeNumber, PropertyCode, IncludeArchived)
        End Function

#End Region

#Region "Private"

        ''' <summary>
        ''' Gets employees by employee type
        ''' </summary>
        ''' <param name="ClusterCode">Cluster code of the employee</param>
        ''' <param name="PropertyCode">Property code of the employee</param>
        ''' <param name="EmployeeTypeCode">employee type code mnemonic</param>
        ''' <param name="IncludeArchived">Include archived (True/False)</param>
        ''' <returns>Employees list</returns>
        ''' <remarks></remarks>
        Private Function GetEmployeesByEmployeeTypeCode(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String, IncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee)

            Dim EmployeesQry = GetEmployees(ClusterCode, PropertyCode, IncludeArchived)

            Dim EmployeesByEmployeeTypeCodeQry = From E In EmployeesQry
                                                 Where E.EmployeeTypeCode = EmployeeTypeCode


            ' Returned deferred, so filters added by callers are combined before the query runs.
            Return EmployeesByEmployeeTypeCodeQry


        End Function

#End Region

#Region "Employee Service Years Helper Functions"

        ''' <summary>
        ''' Calculating employees service years based on dates.
        ''' </summary>
        ''' <param name="ServiceYearsStartDate">Service years start date</param>
        ''' <param name="ServiceYearsCalculationDate">Service years calculation date</param>
        ''' <returns>Decimal service years value</returns>
        ''' <remarks>
        ''' Is is just date calculation, no policies are applied
        ''' </remarks>
        Private Function GetEmployeeServiceYears(ServiceYearsStartDate As Date, ServiceYearsCalculationDate As Date) As Decimal

            Const DAYS_IN_YEAR = 365.0
            Dim ServiceYearDays As Long = DateDiff(Microsoft.VisualBasic.DateInterval.Day, ServiceYearsStartDate, ServiceYearsCalculationDate)
            ' Days are divided by a flat 365-day year, with no allowance for leap days. For
            ' example, 730 days give 2.0, and four years spanning one 29 February give 1461 / 365
            ' ≈ 4.0027. The division is done in Double and then converted to Decimal. A
            ' calculation date earlier than the start date gives a negative result.
            Dim ServiceYears As Decimal = ServiceYearDays / DAYS_IN_YEAR

            Return ServiceYears

        End Function

        ''' <summary>
        ''' Calculating employees service years based on dates & policies
        ''' </summary>
        ''' <param name="EmployeeStartDate">Employee start date</param>
        ''' <param name="EmployeeCorporateStartDate"> Employee corporate start date</param>
        ''' <param name="ServiceYearsStartDate">Service years start date</param>
        ''' <param name="ServiceYearsByCorporateStartDate">Service years by corporate start date</param>
        ''' <returns>Decimal service years value</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function GetEmployeeServiceYears(EmployeeStartDate As Date, EmployeeCorporateStartDate As Date, ServiceYearsStartDate As Date, ServiceYearsByCorporateStartDate As Boolean) As Decimal

            Dim ServiceYearsCalculationDate As Date
            Dim ServiceYears As Decimal

            If ServiceYearsByCorporateStartDate Then
                ServiceYearsCalculationDate = EmployeeCorporateStartDate
            Else
                ServiceYearsCalculationDate = EmployeeStartDate
            End If

            ' ServiceYearsStartDate is the start of the span and the chosen employee date is its
            ' end. The result is positive only when the chosen date falls after
            ' ServiceYearsStartDate.
            ServiceYears = GetEmployeeServiceYears(ServiceYearsStartDate, ServiceYearsCalculationDate)

            Return ServiceYears

        End Function
#End Region

#Region "Pay Month Transactions Employees"

        ''' <summary>
        ''' Get approved employees based on the login user id, 
        ''' that has monthly part control point component, either on assignments or on unit.
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code of the login user.</param>
        ''' <param name="UserID">User Id of the logged user</param>
        ''' <param name="IncludeBlockedEmployees">Include blocked employees (True/False)</param>        
        ''' <returns>Employee short view</returns>
        ''' <remarks></remarks>
        Private Function GetEmployeesForPayMonthTransactions(ClusterCode As String, PropertyCode As String, UserID As Integer,
                                                     IncludeBlockedEmployees As Boolean) As List(Of EmployeeShortView)

            Dim UserEmployeesQry = GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False)

            ' Identity projection with no state filter, so every employee visible to the user
            ' reaches the payroll filter.
            Dim UserEmployeesTransactionsTree = From E In UserEmployeesQry
                                                Select E

            Return CreateEmployeesShortView(ClusterCode, PropertyCode, UserEmployeesTransactionsTree, IncludeBlockedEmployees)

        End Function

        ''' <summary>
        ''' Get Employees Regarding on Active, OverTime and Idle for Pay Month Transactions
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code of the login user.</param>
        ''' <param name="UserID">User Id of the logged user</param>
        ''' <param name="EmployeeStateCode">State Code (All, Active, OverTime, Idle)</param>
        ''' <param name="IncludeBlockedEmployees">Include blocked employees (True/False)</param>        
        ''' <returns>Employee short view</returns>
        ''' <remarks></remarks>
        Private Function GetEmployeesForPayMonthTransactions(ClusterCode As String, PropertyCode As String, UserID As Integer, EmployeeStateCode As String,
                                                     IncludeBlockedEmployees As Boolean) As List(Of EmployeeShortView)

            Dim UserEmployeesQry = GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False)

            ' Passing Nothing as EmployeeStateCode turns off the state filter and returns
            ' employees in every state.
            Dim UserEmployeesTransactionsTree = From E In UserEmployeesQry
                                                Where E.EmployeeStateCode = EmployeeStateCode Or EmployeeStateCode Is Nothing
                                                Select E

            Return CreateEmployeesShortView(ClusterCode, PropertyCode, UserEmployeesTransactionsTree, IncludeBlockedEmployees)

        End Function

        ''' <summary>
        ''' <para>Determines whether employee of the same property has monthly payroll</para>
        ''' </summary>
        ''' <param name="pmClusterCode">Employee cluster code</param>
        ''' <param name="pmPropertyCode">Employee property code</param>
        ''' <param name="pmEmployeeNumber">Employee Number</param>
        ''' <param name="pmPayMonth">Pay Month</param>
        ''' <returns>True/ False</returns>
        ''' <remarks>
        ''' </remarks>
        Private Function EmployeeHasMonthlyPayroll(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String, pmPayMonth As String) As Boolean

            Dim ST = GetST()

            Dim RelatedMonthlyPayroll = ST.GetEmployeeMonthlyPayroll(pmClusterCode, pmPropertyCode, pmPayMonth, pmEmployeeNumber)

            ' True as soon as any payroll row exists for the pay month, whether closed or open.
            If RelatedMonthlyPayroll Is Nothing Then
                Return False
            Else
                Return True
            End If

        End Function

#End Region

#Region "Employee Action Helper Functions & Types"

        ''' <summary>
        ''' Creates employee short views from employee entities
        ''' </summary>
        ''' <param name="ClusterCode"></param>
        ''' <param name="PropertyCode"></param>
        ''' <param name="EmployeesQry"></param>
        ''' <param name="IncludeBlockedEmployees"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CreateEmployeesShortView(ClusterCode As String, PropertyCode As String, EmployeesQry As System.Linq.IQueryable(Of Entities.Employee), IncludeBlockedEmployees As Boolean) As System.Collections.Generic.List(Of EmployeeShortView)

            ' Despite its name, this holds the current payroll month from GetCurrentPayrollMonth,
            ' and MonthlyPayrolls below is loaded for that month.
            Dim LastPayrollMonth = GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Dim MonthlyPayrollsFound As Boolean = False
            Dim MonthlyPayrolls As List(Of MonthlyPayroll) = Nothing

            ' When there is no current payroll month, MonthlyPayrollsFound stays False and the
            ' payroll-state test is skipped, so every employee passes.
            If LastPayrollMonth Is Nothing = False Then
                ' Loaded once and scanned per employee, so filtering costs about employees ×
                ' payroll rows comparisons. MonthlyPayrollsFound is set True even if this returns
                ' Nothing. In that case every MP is Nothing, and only IncludeBlockedEmployees
                ' keeps anyone.
                MonthlyPayrolls = GetST.GetMonthlyPayrolls(ClusterCode, PropertyCode, LastPayrollMonth.PayMonth)
                MonthlyPayrollsFound = True
            End If

            ' An employee is kept when IncludeBlockedEmployees is True, when there is no current
            ' payroll month, or when the employee has a payroll row for that month that is not
            ' closed. If a current month exists, an employee with no payroll row for it is left
            ' out. If several rows share one employee number, FirstOrDefault decides by the first.
            ' AsEnumerable loads the whole employee query into memory before filtering, because
            ' the test reads the in-memory MonthlyPayrolls list.
            Dim EmployeesShortView = (From E In EmployeesQry.AsEnumerable()
                                      Let MP = If(MonthlyPayrolls Is Nothing, Nothing, MonthlyPayrolls.FirstOrDefault(Function(P) P.EmployeeNumber = E.EmployeeNumber))
                                      Let Closed = If(MP Is Nothing, CType(Nothing, Boolean?), MP.Closed)
                                      Where IncludeBlockedEmployees = True Or If(MonthlyPayrollsFound = False, True, If(Closed Is Nothing, False, Not Closed.Value))).Select(Function(x) New EmployeeShortView With {
                                          .EmployeeNumber = x.E.EmployeeNumber,
                                          .EmployeeName = x.E.Name,
                                          .UnitCode = x.E.UnitCode,
                                          .OccupationCode = x.E.OccupationCode,
                                          .State = x.E.State,
                                          .EmployeeImage = x.E.EmployeeImage,
                                          .EmployeeImageMimeType = x.E.EmployeeImageMimeType
                                      }).ToList()


            Return EmployeesShortView

        End Function


#End Region


#Region "Employee Days Off Functions"

        ''' <summary>
        ''' Returns the dates list on the employee of the off days
        ''' </summary>
        ''' <param name="Employee">Employee</param>
        ''' <param name="PeriodStartDate">Period start Date</param>
        ''' <param name="PeriodEndDate">Period end Date</param>
        ''' <returns>Date list</returns>
        ''' <remarks></remarks>
        Public Function GetEmployeeOffDaysOnPeriod(Employee As Entities.Employee, PeriodStartDate As Date, PeriodEndDate As Date) As System.Collections.Generic.List(Of Date) Implements IHR.GetEmployeeOffDaysOnPeriod

            Dim TK = GetTK()
            Dim OffDays = TK.GetEmployeeScheduledOffDaysOnPeriod(Employee, PeriodStartDate, PeriodEndDate)
            Return OffDays


        End Function

#End Region

#Region "Employees By Occupation Code"
        ''' <summary>
        ''' Gets data scope employees based on occupation
        ''' Only current and future employees are included, the old employees after reassignment are excluded
        ''' </summary>
        ''' <param name="pmClusterCode">Cluster code</param>
        ''' <param name="pmPropertyCode">Property code</param>
        ''' <param name="pmOccupationCode">Occupation code</param>
        ''' <param name="pmIncludeArchived">Include archived (True/False)</param>
        ''' <returns>Employees List</returns>
        ''' <remarks></remarks>
        Public Function GetEmployeesByOccupationCode(pmClusterCode As String, pmPropertyCode As String, pmOccupationCode As String, pmIncludeArchived As Boolean) As System.Linq.IQueryable(Of Entities.Employee) Implements IHR.GetEmployeesByOccupationCode
            Dim EmployeePrst = New Persistence.DBContext.EmployeePrst(DataContext)
            Dim EmployeesQry = EmployeePrst.GetAll()
            Dim resultQry = From E In EmployeesQry
                            Where E.ClusterCode = pmClusterCode _
                            And E.PropertyCode = pmPropertyCode _
                            And E.OccupationCode = pmOccupationCode _
                            And (pmIncludeArchived Or Not E.Archived)

            ' Returned as a deferred query against DataContext. It runs when the caller enumerates
            ' it, so that must happen while the context is alive, and further filters added by the
            ' caller are included in the same query.
            Return resultQry
        End Function
#End Region
#Region "Current & Last Closed Payroll Month"

        ''' <summary>
        ''' Gets the current open payroll month 
        ''' </summary>
        ''' <param name="ClusterCode">Cluster code of the Property</param>
        ''' <param name="PropertyCode">Property code</param>
        ''' <returns>PayrollMonth business entity</returns>
        ''' <remarks></remarks>
        Public Function GetCurrentPayrollMonth(ClusterCode As String, PropertyCode As String) As Entities.PayrollMonth Implements IHR.GetCurrentPayrollMonth

            Dim ST = GetST()
            ' Callers such as CreateEmployeesShortView test this result for Nothing before using
            ' it.
            Dim PayrollMonth = ST.GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            Return PayrollMonth

        End Function

        ''' <summary>
        ''' <para>Gets last closed payroll month</para>
        ''' </summary>
        ''' <param name="pmClusterCode">Cluster Code</param>
        ''' <param name="pmPropertyCode">Property Code</param>
        ''' <returns>Payroll Month entity or Nothing if not Found</returns>
        ''' <remarks></remarks>
        Public Function GetLastClosedPayrollMonth(pmClusterCode As String, pmPropertyCode As String) As Entities.PayrollMonth Implements IHR.GetLastClosedPayrollMonth


            Return GetST().GetLastClosedPayrollMonth(pmClusterCode, pmPropertyCode)

        End Function

#End Region

#Region "Employee Helper Methods"

        ''' <summary>
        ''' returns true if Employee has closed monthly payroll
        ''' </summary>
        ''' <param name="pmEmployee">Employee object</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function EmployeeHasClosedMonthlyPayroll(pmEmployee As Entities.Employee) As Boolean Implements IHR.EmployeeHasClosedMonthlyPayroll

            ' A Nothing employee gives False instead of an exception.
            If pmEmployee Is Nothing Then Return False

            ' A closed payroll in any month counts, not only in the current one.
            Return pmEmployee.MonthlyPayrolls.Any(Function(p) p.Closed)

        End Function

#End Region
#Region "Employee Job Info"


        ''' <summary>
        ''' Gets the employee basic view
        ''' </summary>
        ''' <param name="ClusterCode">Cluster code</param>
        ''' <param name="PropertyCode">Property code</param>
        ''' <param name="EmployeeNumber">Employee Number</param>
        ''' <returns>JobDetails View</returns>
        ''' <remarks></remarks>
        Public Function GetEmployeeJobDetailsView( _
                                ClusterCode As String, _
                                PropertyCode As String, EmployeeNumber As String) _
                                    As Views.HR.EmployeeProfile.JobDetails Implements IHR.GetEmployeeJobDetailsView


        End Function

        ''' <summary>
        ''' Update Employee job Details
        ''' </summary>
        ''' <param name="JobDetailsView">Employee JobDetails View</param>
        ''' <remarks></remarks>
        Public Sub UpdateEmployeeJobDetails( _
                                JobDetailsView As Views.HR.EmployeeProfile.JobDetails) Implements IHR.UpdateEmployeeJobDetails

        End Sub

#End Region
    End Class
End Namespace
