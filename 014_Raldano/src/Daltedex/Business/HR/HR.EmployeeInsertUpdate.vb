' Inserts and updates employee records for the HR business manager. Each call validates the record
' for its module and data source, saves it through the employee persistence class on the shared
' DataContext, and then recalculates vacation entitlements and the new-hire auto-credit vacation.
' The private helpers work out the next six-digit employee number, check timekeeping numbers for
' duplicates, build default checklists and find new-hire workflow requests. SaveChanges is called
' here only when pmCommit is True, so a caller passing False must save the same DataContext
' itself.
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports System.Linq
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Interfaces.TK

Namespace Daltedex.Business.HR

    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' The check covers the whole cluster, not one property, and matches against both TKNumber
        ''' and TKNumber2. The employee's own record is excluded, so re-saving an unchanged number
        ''' passes. Example: if employee 000011 has TKNumber2 "A5", saving 000010 with TKNumber "A5"
        ''' throws.
        ''' </summary>
        Private Sub ValidateTKNumber(ByVal ClusterCode As String, ByVal TKNumber As String, ByVal EmployeeNumber As String)

            Dim currentEmployees = GetEmployeesByClusterCode(ClusterCode, False)
            If currentEmployees.Count(Function(x) (x.TKNumber = TKNumber Or x.TKNumber2 = TKNumber) And x.EmployeeNumber <> EmployeeNumber) > 0 Then
                Throw New TKNumberAlreadyExistsException()
            End If

        End Sub

        ''' <summary>
        ''' Max compares strings, so it follows numeric order only while numbers have the same
        ''' width. The six-digit padding in GetNextEmployeeNumber keeps them that width.
        ''' </summary>
        Private Function GetMaximumEmployeeNumberByEmployeeTypeCode(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) As String

            Dim MaxEmployeeNumber = GetEmployeesByEmployeeTypeCode(ClusterCode, PropertyCode, EmployeeTypeCode, True).Max(Function(x) x.EmployeeNumber)

            Return MaxEmployeeNumber

        End Function


        ''' <summary>
        ''' Covers the employee types that share one numbering sequence across the property, as
        ''' opposed to types numbered in their own segment.
        ''' </summary>
        Private Function GetMaximumEmployeeNumberForNonSegmentedNumberingEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As String

            Dim MaxEmployeeNumber = GetEmployees(ClusterCode, PropertyCode, True).Where(Function(x) x.EmployeeType.UseSegmentedEmployeeNumbering = False).Max(Function(y) y.EmployeeNumber)

            Return MaxEmployeeNumber

        End Function


        ''' <summary>
        ''' Strips the maximum down to its digits, adds one and pads the result to six digits.
        ''' Example: "E00041" becomes "00041", then 42, then "000042". A maximum with no digits
        ''' starts the sequence at "000001".
        ''' </summary>
        Private Function GetNextEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal MaxEmployeeNumber As String) As String

            Dim NextEmployeeNumber As String

            RemoveNonNumericCharacters(MaxEmployeeNumber)
            If MaxEmployeeNumber <> "" Then
                NextEmployeeNumber = CStr(CInt(MaxEmployeeNumber) + 1)
            Else
                NextEmployeeNumber = "1"
            End If
            NextEmployeeNumber = NextEmployeeNumber.PadLeft(6, "0"c)
            ' The candidate can already be in use in the property, for example when the maximum
            ' came from one employee type's segment. In that case the method falls back to the
            ' property-wide maximum across all types.
            If GetEmployees(ClusterCode, PropertyCode, True).Any(Function(x) x.EmployeeNumber = NextEmployeeNumber) Then
                MaxEmployeeNumber = GetMaximumEmployeeNumber(ClusterCode, PropertyCode)
                RemoveNonNumericCharacters(MaxEmployeeNumber)
                If MaxEmployeeNumber <> "" Then
                    NextEmployeeNumber = CStr(CInt(MaxEmployeeNumber) + 1)
                    NextEmployeeNumber = NextEmployeeNumber.PadLeft(6, "0"c)
                Else
                    ' Returning an empty string here and below tells the caller that no number
                    ' could be produced.
                    NextEmployeeNumber = ""
                End If
            End If

            ' Passing 999999 would give "1000000", which is seven characters, so the result is
            ' blanked. CInt also throws OverflowException if the digits exceed the Integer range.
            If NextEmployeeNumber.Length > 6 Then
                NextEmployeeNumber = ""
            End If

            Return NextEmployeeNumber

        End Function


        ''' <summary>
        ''' ByRef overwrites the caller's variable in place. Digits keep their original order, and a
        ''' value with no numeric characters becomes an empty string.
        ''' </summary>
        Private Sub RemoveNonNumericCharacters(ByRef TargetString As String)

            Dim Digits = From c In TargetString.ToList Where Char.IsNumber(c) Select c
            TargetString = ""
            For Each c In Digits.ToList
                TargetString += c
            Next

        End Sub

        ''' <summary>
        ''' Returns the property-wide maximum over every employee type. GetNextEmployeeNumber uses
        ''' it as a fallback when the first candidate collides.
        ''' </summary>
        Private Function GetMaximumEmployeeNumber(ByVal pmClusterCode As String, ByVal pmPropertyCode As String) As String

            Dim MaxEmployeeNumber = GetEmployees(pmClusterCode, pmPropertyCode, True).Max(Function(x) x.EmployeeNumber)

            Return MaxEmployeeNumber

        End Function

        ''' <summary>
        ''' Adds one unchecked entry for each checklist item configured for the employee's cluster
        ''' and property. Each entry is keyed by the employee's EmployeeNumber, so the number must
        ''' be assigned before this runs. Entries go into the EmployeeCheckLists collection rather
        ''' than being saved directly.
        ''' </summary>
        Private Sub InsertDefaultEmployeeCheckList(ByRef Employee As Employee)

            For Each EmpCheck In GetST.GetEmploymentCheckList(Employee.ClusterCode, Employee.PropertyCode)

                Dim EmployeeCheckList = New EmployeeCheckList With {.ClusterCode = Employee.ClusterCode, _
                                                                    .PropertyCode = Employee.PropertyCode, _
                                                                    .EmployeeNumber = Employee.EmployeeNumber, _
                                                                    .CLCode = EmpCheck.CLCode, _
                                                                    .Checked = False
                                                                   }

                Employee.EmployeeCheckLists.Add(EmployeeCheckList)

            Next

        End Sub

        ''' <summary>
        ''' SingleOrDefault returns Nothing when there is no new-hire request. It throws
        ''' InvalidOperationException when more than one request matches.
        ''' </summary>
        Private Function GetNewHireRequestByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As WFRequest

            Dim newHireRequest = (From Request In (New Persistence.DBContext.WFRequestPrst(DataContext)).GetAll
                                  Where Request.ClusterCode = ClusterCode AndAlso
                                     Request.PropertyCode = PropertyCode AndAlso
                                     Request.EmployeeNumber = EmployeeNumber AndAlso
                                     Request.RequestTypeID = Constants.RequestTypesEnum.NewHire).SingleOrDefault

            Return newHireRequest

        End Function

        ''' <summary>
        ''' Converts the salary into the property's master currency using both currencies' rates for
        ''' the current payroll month, then compares it with the configured minimum wage. Example:
        ''' salary 1000 at rate 0.5 against a master rate of 1 gives 500; with a minimum of 600 the
        ''' result is True.
        ''' </summary>
        Public Function SalaryUnderWage(ByVal pmClusterCode As String, ByVal pmPropertyCode As String, ByVal pmCountryCode As String,
                               ByVal pmCurrencyCode As String, ByVal pmSalary As Decimal) As Boolean Implements IHR.SalaryUnderWage


            Dim CurrentPayMonth = GetCurrentPayrollMonth(pmClusterCode, pmPropertyCode).PayMonth
            Dim MinimumWage = CDec(GetST.GetPayrollSetup(pmClusterCode, pmPropertyCode).MinimumWage)
            Dim CurrentCurrencyRate = CDec(GetST.GetExchangeRateByMonth(pmClusterCode, pmPropertyCode, CurrentPayMonth, pmCurrencyCode))
            Dim CurrentPropertyCurrencyRate = CDec(GetST.GetExchangeRateByMonth(pmClusterCode, pmPropertyCode, CurrentPayMonth, GetST.GetProperty(pmClusterCode, pmPropertyCode).PayrollSetup.MasterCurrencyCode))


            ' The comparison is strict, so a salary exactly equal to the minimum wage returns
            ' False. A master-currency rate of zero makes the decimal division throw.
            If (pmSalary * CurrentCurrencyRate) / CurrentPropertyCurrencyRate < MinimumWage Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Validation runs before FillDefaultValues, so the validators see the fields as the caller
        ''' supplied them. The insert happens before the vacation calculations so the new employee
        ''' is already added to the DataContext when they run.
        ''' </summary>
        Public Sub InsertEmployee(ByRef pmEmployee As Employee, ByVal pmModuleName As String, Optional ByVal pmValidateSalary As Boolean = True, Optional ByVal pmCommit As Boolean = False) Implements IHR.InsertEmployee

            ValidateEmployee(pmModuleName, EmployeeProfileDataSourceEnum.None, Constants.TransTypeEnum.Add, pmEmployee, pmValidateSalary)
            FillDefaultValues(pmEmployee, pmModuleName)

            Call (New Persistence.DBContext.EmployeePrst(DataContext)).Insert(pmEmployee, False)

            Dim CurrentMonth = GetCurrentPayrollMonth(pmEmployee.ClusterCode, pmEmployee.PropertyCode)
            Dim PrevPayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(pmEmployee.ClusterCode, pmEmployee.PropertyCode, CurrentMonth.FirstDate)
            Dim Property1 = GetST.GetProperty(pmEmployee.ClusterCode, pmEmployee.PropertyCode)

            ' Entitlements are calculated for the current payroll month. The auto-credit vacation
            ' takes the employee's StartDate together with the current and previous payroll
            ' months.
            CalculateEmployeeVacationEntitlements(pmEmployee, CurrentMonth, False)
            CalculateEmployeeAnnualAutoCreditVacationForNewHire(pmEmployee, pmEmployee.StartDate, CurrentMonth, PrevPayrollMonth, False)

            If pmCommit Then
                DataContext.SaveChanges()
            End If


        End Sub

        ''' <summary>
        ''' Saves the record first, then recalculates only for the main-details data source. Other
        ''' data sources, such as vacation entitlements or attendance, are saved without any
        ''' recalculation.
        ''' </summary>
        Public Sub UpdateEmployee(ByRef pmEmployee As Employee, ByVal pmModuleName As String, ByVal DataSource As EmployeeProfileDataSourceEnum, Optional ByVal pmValidateSalary As Boolean = True, Optional ByVal pmCommit As Boolean = False) Implements IHR.UpdateEmployee

            ValidateEmployee(pmModuleName, DataSource, Constants.TransTypeEnum.Edit, pmEmployee, pmValidateSalary)

            Call (New Persistence.DBContext.EmployeePrst(DataContext)).Update(pmEmployee, False)

            Select Case DataSource

                Case EmployeeProfileDataSourceEnum.None 'Main Details

                    Dim CurrentMonth = GetCurrentPayrollMonth(pmEmployee.ClusterCode, pmEmployee.PropertyCode)
                    Dim PrevPayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(pmEmployee.ClusterCode, pmEmployee.PropertyCode, CurrentMonth.FirstDate)

                    CalculateEmployeeVacationEntitlements(pmEmployee, CurrentMonth, False)


                    ' The auto-credit step is skipped only when the employee has monthly payroll
                    ' in a closed month and also has no unposted rehire transaction. In every
                    ' other case it can run.
                    If Not (GetST.EmployeeHasMonthlyPayrollInClosedMonth(pmEmployee) AndAlso _
                       Not EmployeeHasUnPostedRehireTransaction(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber)) Then

                        Dim EmployeeInstance = GetInstant().GetEmployee(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber)

                        ' Auto-credit is recalculated only when the start date differs from the
                        ' one on the record returned by GetInstant().GetEmployee. That returned
                        ' StartDate is the value passed to the calculation.
                        If pmEmployee.StartDate <> EmployeeInstance.StartDate Then
                            CalculateEmployeeAnnualAutoCreditVacationForNewHire(pmEmployee, EmployeeInstance.StartDate, CurrentMonth, PrevPayrollMonth, False)
                        End If
                    End If

            End Select

            If pmCommit Then
                DataContext.SaveChanges()
            End If

        End Sub

        ''' <summary>
        ''' Only the Timekeeping module fills defaults, and only into blank fields. Human Resources
        ''' and unknown modules leave the employee unchanged.
        ''' </summary>
        Private Sub FillDefaultValues(ByVal pmEmployee As Employee, ByVal pmModuleName As String)

            Select Case pmModuleName

                Case "HumanResources"

                Case "Timekeeping"

                    If String.IsNullOrEmpty(pmEmployee.EmployeeStateCode) Then pmEmployee.EmployeeStateCode = "C"

                    If String.IsNullOrEmpty(pmEmployee.CurrencyCode) Then
                        Dim Property1 = GetST.GetProperty(pmEmployee.ClusterCode, pmEmployee.PropertyCode)
                        ' A missing currency defaults to the property's payroll master currency.
                        pmEmployee.CurrencyCode = Property1.PayrollSetup.MasterCurrencyCode
                    End If

                    If Not pmEmployee.CorporateStartDate.HasValue Then pmEmployee.CorporateStartDate = pmEmployee.StartDate
                    If String.IsNullOrEmpty(pmEmployee.PayrollUnitPropertyCode) Then pmEmployee.PayrollUnitPropertyCode = pmEmployee.PropertyCode
                    ' A PayrollUnitID of 0 counts as unset and is filled from UnitID.
                    If pmEmployee.PayrollUnitID = 0 Then pmEmployee.PayrollUnitID = CInt(pmEmployee.UnitID)

                Case Else

            End Select

        End Sub

        ''' <summary>
        ''' Chooses the validators by module and then by data source. Any combination not listed
        ''' runs no checks at all, including any module other than the two named. Vacation
        ''' entitlements are validated only when the collection is not Nothing. Timekeeping main
        ''' details also validate attendance and entitlements, whereas Human Resources main details
        ''' validate tickets and contracts instead.
        ''' </summary>
        Private Sub ValidateEmployee(ByVal pmModuleName As String, ByVal DataSource As EmployeeProfileDataSourceEnum, ByVal pmTransType As Constants.TransTypeEnum, ByVal pmEmployee As Employee, ByVal pmValidateSalary As Boolean)

            Select Case pmModuleName

                Case "HumanResources"

                    Select Case DataSource

                        Case EmployeeProfileDataSourceEnum.None 'Home Screen

                            ValidateHRMainDetails(pmTransType, pmEmployee, pmValidateSalary)
                            ValidateEmployeeTicket(pmEmployee)
                            ValidateEmployeeContract(pmEmployee)

                        Case EmployeeProfileDataSourceEnum.VacationEnt

                            If Not pmEmployee.EmployeeVacationEntitlements Is Nothing Then
                                ValidateEmployeeVacationEntitlements(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber, pmEmployee.EmployeeVacationEntitlements)
                            End If

                        Case EmployeeProfileDataSourceEnum.IndemnityPreviousUnpaidDays

                            ValidateIndemnityPreviousUnpaidDays(pmEmployee)


                    End Select

                Case "Timekeeping"

                    Select Case DataSource

                        Case EmployeeProfileDataSourceEnum.None 'Home Screen

                            ValidateTKMainDetails(pmTransType, pmEmployee, pmValidateSalary)
                            ValidateAttendaceDetails(pmTransType, pmEmployee)

                            If Not pmEmployee.EmployeeVacationEntitlements Is Nothing Then
                                ValidateEmployeeVacationEntitlements(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber, pmEmployee.EmployeeVacationEntitlements)
                            End If

                        Case EmployeeProfileDataSourceEnum.Attendance

                            ValidateAttendaceDetails(pmTransType, pmEmployee)

                        Case EmployeeProfileDataSourceEnum.VacationEnt

                            If Not pmEmployee.EmployeeVacationEntitlements Is Nothing Then
                                ValidateEmployeeVacationEntitlements(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber, pmEmployee.EmployeeVacationEntitlements)
                            End If

                    End Select

                Case Else


            End Select

        End Sub


    End Class

End Namespace
