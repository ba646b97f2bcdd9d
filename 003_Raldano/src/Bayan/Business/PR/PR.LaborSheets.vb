Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports System.Transactions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Extensions

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.PR.IPR

#Region "private methods"
        ''' <summary>
        ''' Returns a query, not a list, so later filters still run in the database. An employee
        ''' qualifies only if OvertimeDate falls inside the employment window and the currency
        ''' matches.
        ''' </summary>
        Private Function GetEmployeesForOvertimesheet(ClusterCode As String, PropertyCode As String, OvertimeDate As Date, UserID As String, CurrencyCode As String, EmployeeTypesList As List(Of String), EmployeeStateCode As String, IncludeArchived As Boolean) As IQueryable(Of Entities.Employee)

            ' A missing type list is replaced by an empty one so the Count and Contains calls
            ' below have a list to work on. An empty list means every employee type is accepted.
            If EmployeeTypesList Is Nothing Then EmployeeTypesList = New List(Of String)
            Dim EmployeeQry As IQueryable(Of Entities.Employee) = GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, IncludeArchived)
            ' Both date bounds are inclusive, so an employee who starts or leaves on OvertimeDate
            ' still qualifies. A null TerminationDate means no end date. A null or empty
            ' EmployeeStateCode accepts every state.
            Return EmployeeQry.Where(Function(Employee) OvertimeDate >= Employee.StartDate AndAlso (Employee.TerminationDate Is Nothing OrElse OvertimeDate <= Employee.TerminationDate) AndAlso
                                                         Employee.CurrencyCode = CurrencyCode AndAlso
                                                        (EmployeeTypesList.Count = 0 OrElse EmployeeTypesList.Contains(Employee.EmployeeTypeCode)) AndAlso
                                                        (String.IsNullOrEmpty(EmployeeStateCode) OrElse EmployeeStateCode = Employee.EmployeeStateCode))
        End Function

        ''' <summary>
        ''' Resolves the logged-in employee to a user and then delegates to the overload that takes
        ''' a UserID. The lookup result is used without a null check, so the login employee must map
        ''' to a user.
        ''' </summary>
        Private Function GetEmployeesBasicViewForSheets(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, PayMonth As String, CurrencyCode As String, EmployeeTypes As String, EmployeeStateCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails)
            Dim EmployeeView As List(Of Views.HR.EmployeeProfile.BasicDetails)
            Dim User As User = GetST().GetUserByEmployeeNumber(ClusterCode, LoginPropertyCode, LoginEmployeeNumber)
            EmployeeView = GetEmployeesBasicViewForSheets(ClusterCode, PropertyCode, User.UserID, PayMonth, CurrencyCode, EmployeeTypes, EmployeeStateCode)
            Return EmployeeView
        End Function
        Private Function GetEmployeesForLaborSheets(ClusterCode As String, PropertyCode As String, UserID As String, CurrencyCode As String, EmployeeStateCode As String) As IQueryable(Of Employee)
            ' Keeps only employee types whose PaymentDurationCode is "H", so only hourly-paid
            ' staff reach the labor sheet.
            Dim EmployeeTypes As List(Of String) = GetST().GetEmployeeTypes(ClusterCode, PropertyCode).Where(Function(Type) Type.PaymentDurationCode = "H").Select(Function(Type) Type.EmployeeTypeCode).ToList()
            Return GetEmployeesForSheets(ClusterCode, PropertyCode, UserID, CurrencyCode, EmployeeTypes, EmployeeStateCode)
        End Function
        ''' <summary>
        ''' Gets the Monthly Payroll Labor Profile of a given employee in the given labor sheet.
        ''' </summary>
        ''' <param name="ClusterCode">The sheet cluster code.</param>
        ''' <param name="PropertyCode">The sheet property code.</param>
        ''' <param name="PayMonth">The labor sheet pay month.</param>
        ''' <param name="EmployeeNumber">The employee number.</param>
        ''' <returns>Monthly Payroll Labor Profile view.</returns>
        Public Function GetMonthlyLaborSheetViewByEmployeeNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Views.Payroll.Sheets.Labor Implements Interfaces.PR.IPR.GetMonthlyLaborSheetViewByEmployeeNumber
            ' The query is filtered to one employee. SingleOrDefault below throws if more than one
            ' entry matches, so at most one entry per employee, pay month and property is
            ' expected.
            Dim LaborQry As IQueryable(Of MonthlyPayrollLaborSheet) = GetST().GetMonthlyPayrollLaborSheet(ClusterCode, PropertyCode, PayMonth).Where(Function(L) L.EmployeeNumber = EmployeeNumber)
            ' This executes the query once to test for a row, and CreateLaborSheetView executes it
            ' again.
            If LaborQry.SingleOrDefault IsNot Nothing Then
                Dim Labor As List(Of Views.Payroll.Sheets.Labor) = CreateLaborSheetView(LaborQry)
                Return Labor.SingleOrDefault
            Else
                ' With no saved entry, a view is built from the employee record, carrying only the
                ' keys and the name. If the employee is not found either, the list is empty and
                ' Nothing is returned.
                Dim Labor As List(Of Views.Payroll.Sheets.Labor) = CreateLaborSheetWithDefaultValues(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
                Return Labor.SingleOrDefault
            End If
        End Function
        ''' <summary>
        ''' Gets labor employee list in a labor sheet to be used in labor sheet employee lookup.
        ''' </summary>
        ''' <param name="ClusterCode">The labor sheet cluster code.</param>
        ''' <param name="PropertyCode">The labor sheet property code.</param>
        ''' <param name="UserID">The logged in user ID.</param>
        ''' <param name="CurrencyCode">The currency code of the sheet employees.</param>
        ''' <returns>The employee list in the given labor sheet.</returns>
        Public Function GetEmployeesForLaborSheet(ClusterCode As String, PropertyCode As String, UserID As Integer, CurrencyCode As String, EmployeeStateCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements Interfaces.PR.IPR.GetEmployeesForLaborSheet
            Dim Employees As List(Of Views.HR.EmployeeProfile.BasicDetails)
            ' Uses the same hourly-only type filter ("H") as GetEmployeesForLaborSheets.
            Dim EmployeeTypes As List(Of String) = GetST().GetEmployeeTypes(ClusterCode, PropertyCode).Where(Function(Type) Type.PaymentDurationCode = "H").Select(Function(Type) Type.EmployeeTypeCode).ToList()
            ' The overload below takes the types as one comma-separated string, e.g. {"A", "B"}
            ' becomes "A,B". No hourly types gives an empty string.
            Dim EmployeeTypesString As String = String.Join(",", EmployeeTypes)
            ' UserID is an Integer here, unlike the String overloads above.
            Employees = GetEmployeesBasicViewForSheets(ClusterCode, PropertyCode, UserID, CurrencyCode, EmployeeTypesString, EmployeeStateCode)
            Return Employees
        End Function
        ''' <summary>
        ''' Inserts a labor sheet record.
        ''' </summary>
        ''' <param name="ClusterCode">The sheet cluster code.</param>
        ''' <param name="PropertyCode">The sheet property code.</param>
        ''' <param name="PayMonth">The labor sheet pay month.</param>
        ''' <param name="EmployeeNumber">The employee number.</param>
        ''' <param name="HourlyRate">The employee hourly rate.</param>
        ''' <param name="RegularHours">The regular hours that the employee will work in the given labor sheet pay month.</param>
        ''' <param name="OffHours">The off hours that the employee will work in the given labor sheet pay month.</param>
        ''' <param name="RegularPay">The regular pay that the employee will earn in the given labor sheet pay month.</param>
        ''' <param name="ExtraHoursRate">The employee extra hours rate.</param>
        ''' <param name="ExtraHours">The extra hours that the employee will work in the given labor sheet pay month.</param>
        ''' <param name="ExtraPay">The extra pay that the employee will earn in the given labor sheet pay month.</param>
        ''' <param name="TotalPay">The total pay (Regular + Extra) that the employee will earn in the given labor sheet pay month.</param>
        ''' <param name="Commit">Indicates if transaction should be submitted or not.</param>
        Public Sub InsertMonthlyPayrollLaborSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String,
                                                  HourlyRate As Decimal, RegularHours As Decimal, OffHours As Decimal, RegularPay As Decimal,
                                                  ExtraHoursRate As Decimal, ExtraHours As Decimal, ExtraPay As Decimal, TotalPay As Decimal, Commit As Boolean) Implements Interfaces.PR.IPR.InsertMonthlyPayrollLaborSheet
            ' Values are passed through unchanged. TotalPay is not recomputed here, so callers
            ' must keep it equal to RegularPay + ExtraPay, e.g. 800 + 150 = 950.
            GetST().InsertMonthlyPayrollLaborSheet(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, HourlyRate, RegularHours, OffHours,
                                                   RegularPay, ExtraHoursRate, ExtraHours, ExtraPay, TotalPay, Commit)
        End Sub
        ''' <summary>
        ''' Updates a labor sheet record.
        ''' </summary>
        ''' <param name="ClusterCode">The sheet cluster code.</param>
        ''' <param name="PropertyCode">The sheet property code.</param>
        ''' <param name="PayMonth">The labor sheet pay month.</param>
        ''' <param name="EmployeeNumber">The employee number.</param>
        ''' <param name="HourlyRate">The employee hourly rate.</param>
        ''' <param name="RegularHours">The regular hours that the employee will work in the given labor sheet pay month.</param>
        ''' <param name="OffHours">The off hours that the employee will work in the given labor sheet pay month.</param>
        ''' <param name="RegularPay">The regular pay that the employee will earn in the given labor sheet pay month.</param>
        ''' <param name="ExtraHoursRate">The employee extra hours rate.</param>
        ''' <param name="ExtraHours">The extra hours that the employee will work in the given labor sheet pay month.</param>
        ''' <param name="ExtraPay">The extra pay that the employee will earn in the given labor sheet pay month.</param>
        ''' <param name="TotalPay">The total pay (Regular + Extra) that the employee will earn in the given labor sheet pay month.</param>
        ''' <param name="Commit">Indicates if transaction should be submitted or not.</param>
        Public Sub UpdateMonthlyPayrollLaborSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String,
                                                  HourlyRate As Decimal, RegularHours As Decimal, OffHours As Decimal, RegularPay As Decimal,
                                                  ExtraHoursRate As Decimal, ExtraHours As Decimal, ExtraPay As Decimal, TotalPay As Decimal, Commit As Boolean) Implements Interfaces.PR.IPR.UpdateMonthlyPayrollLaborSheet
            ' Same pass-through as the insert. Nothing here checks that TotalPay matches
            ' RegularPay + ExtraPay.
            GetST().UpdateMonthlyPayrollLaborSheet(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, HourlyRate, RegularHours,
                                                   OffHours, RegularPay, ExtraHoursRate, ExtraHours, ExtraPay, TotalPay, Commit)
        End Sub
        ''' <summary>
        ''' Deletes a labor sheet record.
        ''' </summary>
        ''' <param name="ClusterCode">The sheet cluster code.</param>
        ''' <param name="PropertyCode">The sheet property code.</param>
        ''' <param name="PayMonth">The labor sheet pay month.</param>
        ''' <param name="EmployeeNumber">The employee number to be deleted.</param>
        ''' <param name="Commit">Indicates if transaction should be submitted or not.</param>
        ''' <exception cref="EntityNotExistException">If labor sheet record was not found.</exception>
        Public Sub DeleteMonthlyPayrollLaborSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, Commit As Boolean) Implements Interfaces.PR.IPR.DeleteMonthlyPayrollLaborSheet
            ' The entry is looked up by its full key first, so a missing entry raises
            ' EntityNotExistException before any validation or delete.
            Dim LaborSheet As MonthlyPayrollLaborSheet = GetST().GetMonthlyPayrollLaborSheetByEmployeeNumber(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            If LaborSheet IsNot Nothing Then
                ' The private overload runs the payroll month validation before removing the
                ' entity.
                DeleteMonthlyPayrollLaborSheet(LaborSheet, Commit)
            Else : Throw New EntityNotExistException
            End If
        End Sub
        ''' <summary>
        ''' Gets labor sheet view to be used in labor sheet grid.
        ''' </summary>
        ''' <param name="LaborSheetQry">The labor sheet record.</param>
        ''' <returns>The labor sheet view.</returns>
        Private Function CreateLaborSheetView(LaborSheetQry As IQueryable(Of MonthlyPayrollLaborSheet)) As List(Of Views.Payroll.Sheets.Labor)
            ' AsEnumerable brings the rows into memory, and the mapping to the view runs there.
            ' Each row's Employee must be reachable to read FullName.
            Dim LaborSheet As List(Of Views.Payroll.Sheets.Labor) = (From L In LaborSheetQry.AsEnumerable
                                                       Select L).Select(Function(L) New Views.Payroll.Sheets.Labor With {
                                                                         .ClusterCode = L.ClusterCode,
                                                                         .PropertyCode = L.PropertyCode,
                                                                         .PayMonth = L.PayMonth,
                                                                         .EmployeeNumber = L.EmployeeNumber,
                                                                         .EmployeeFullName = L.Employee.FullName,
                                                                         .HourlyRate = L.HourlyRate,
                                                                         .RegularHours = L.RegularHours,
                                                                         .OffHours = L.OffHours,
                                                                         .ExtraHoursRate = L.ExtraHoursRate,
                                                                         .ExtraHours = L.ExtraHours,
                                                                         .ExtraPay = L.ExtraPay
                                                                        }).ToList
            ' The list has one element per matching entry, or none if the query matched nothing.
            Return LaborSheet
        End Function
        ''' <summary>
        ''' Gets labor sheet view with preset values (in case of insert or error mode), 
        ''' to be used in labor sheet window main view.
        ''' </summary>
        ''' <param name="ClusterCode">The labor sheet cluster code.</param>
        ''' <param name="PropertyCode">The labor sheet property code.</param>
        ''' <param name="PayMonth">The labor sheet pay month.</param>
        ''' <param name="EmployeeNumber">The employee number to be shown in labor sheet.</param>
        ''' <returns>The labor sheet view.</returns>
        Private Function CreateLaborSheetWithDefaultValues(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As List(Of Views.Payroll.Sheets.Labor)
            ' The employees of the cluster and property are brought into memory before the
            ' EmployeeNumber filter is applied, so the filter does not run in the database.
            Dim LaborSheet As List(Of Views.Payroll.Sheets.Labor) = (From Employee In GetHR().GetEmployees(ClusterCode, PropertyCode, True).AsEnumerable
                                                                     Where Employee.EmployeeNumber = EmployeeNumber
                                                                     Select Employee).AsEnumerable.Select(Function(Employee) New Views.Payroll.Sheets.Labor With {
                                                                                                               .ClusterCode = ClusterCode,
                                                                                                               .PropertyCode = PropertyCode,
                                                                                                               .PayMonth = PayMonth,
                                                                                                               .EmployeeNumber = Employee.EmployeeNumber,
                                                                                                               .EmployeeFullName = Employee.FullName
                                                                                                           }).ToList
            ' Returns an empty list when no employee has this number.
            Return LaborSheet
        End Function
#Region "validation"
        Private Sub ValidateDeleteMonthlyPayrollLaborSheet(MonthlyPayrollLaborSheet As MonthlyPayrollLaborSheet)
            ' The payroll month check uses the record's own keys, not the caller's arguments, so
            ' it covers exactly the entity that will be deleted.
            ValidatePayrollMonthTransaction(MonthlyPayrollLaborSheet.ClusterCode, MonthlyPayrollLaborSheet.PropertyCode, MonthlyPayrollLaborSheet.PayMonth, MonthlyPayrollLaborSheet.EmployeeNumber)
        End Sub
#End Region
#End Region

        Private Sub DeleteMonthlyPayrollLaborSheet(MonthlyPayrollLaborSheet As MonthlyPayrollLaborSheet, Commit As Boolean)
            ' Validation must stay before the delete so that nothing is removed when the payroll
            ' month check fails.
            ValidateDeleteMonthlyPayrollLaborSheet(MonthlyPayrollLaborSheet)
            ' The persistence object shares this manager's DataContext, so the delete joins the
            ' same context as the earlier lookup.
            Dim MonthlyPayrollLaborSheetPrst As New MonthlyPayrollLaborSheetPrst(Me.DataContext)
            ' Commit is handed straight to the persistence delete, which decides whether the
            ' change is submitted now.
            MonthlyPayrollLaborSheetPrst.Delete(MonthlyPayrollLaborSheet, Commit)
        End Sub

    End Class

End Namespace
