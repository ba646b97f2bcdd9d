Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' Private helpers of HR that 014's HR files call for employees: numbering,
    ''' new-hire defaults, TK numbers, rehire state and the checks on profile changes that affect
    ''' payroll.
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' The movement types as the movement code reads them; the values are the MovementTypeID of
        ''' the movement details (Constants.MovementTypes). Type 5 carries no sub-record.
        ''' </summary>
        Private Enum MovementTypes As Integer
            Increase = Constants.MovementTypes.Salary_Change
            Unit = Constants.MovementTypes.AdminUnit_Change
            Occupation = Constants.MovementTypes.Occupation_Change
            Grade = Constants.MovementTypes.Grade_Change
            Personal_Info = Constants.MovementTypes.EmployeeType_Change
            Allowance = Constants.MovementTypes.Allowance_Change
            Marital_state = Constants.MovementTypes.Contract_Marital_State_Change
            TicketEntitlement = Constants.MovementTypes.Ticket_Entitlement_Change
            BonusEligibility = Constants.MovementTypes.Bonus_Eligibility_Change
            ServiceCharge = Constants.MovementTypes.Service_Charge_Change
        End Enum

        Private Function GetEmployeePrst() As EmployeePrst
            Return New EmployeePrst(DataContext)
        End Function

#Region "Employee numbers"

        ''' <summary>
        ''' The greatest number (in text order) among the employees of one type, archived included.
        ''' </summary>
        Private Function GetMaximumEmployeeNumberByEmployeeTypeCode(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) As String
            Return GetEmployeesByEmployeeTypeCode(ClusterCode, PropertyCode, EmployeeTypeCode, True).Max(Function(x) x.EmployeeNumber)
        End Function

        ''' <summary>
        ''' Types without segmented numbering share one number sequence across the property.
        ''' </summary>
        Private Function GetMaximumEmployeeNumberForNonSegmentedNumberingEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As String
            Return GetEmployees(ClusterCode, PropertyCode, True).Where(Function(x) x.EmployeeType.UseSegmentedEmployeeNumbering = False).Max(Function(y) y.EmployeeNumber)
        End Function

        Private Function GetMaximumEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As String
            Return GetEmployees(ClusterCode, PropertyCode, True).Max(Function(x) x.EmployeeNumber)
        End Function

        ''' <summary>
        ''' The maximum plus one, zero-padded to six digits (its non-digits dropped). When that
        ''' number is already used in the property, the property-wide maximum plus one is taken.
        ''' More than six digits gives "".
        ''' </summary>
        Private Function GetNextEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal MaxEmployeeNumber As String) As String
            Dim NextEmployeeNumber As String
            MaxEmployeeNumber = RemoveNonNumericCharacters(MaxEmployeeNumber)
            NextEmployeeNumber = If(MaxEmployeeNumber <> "", CStr(CLng(MaxEmployeeNumber) + 1), "1").PadLeft(6, "0"c)
            If GetEmployees(ClusterCode, PropertyCode, True).Any(Function(x) x.EmployeeNumber = NextEmployeeNumber) Then
                MaxEmployeeNumber = RemoveNonNumericCharacters(GetMaximumEmployeeNumber(ClusterCode, PropertyCode))
                NextEmployeeNumber = If(MaxEmployeeNumber <> "", CStr(CLng(MaxEmployeeNumber) + 1).PadLeft(6, "0"c), "")
            End If
            If NextEmployeeNumber.Length > 6 Then NextEmployeeNumber = ""
            Return NextEmployeeNumber
        End Function

        Private Shared Function RemoveNonNumericCharacters(ByVal TargetString As String) As String
            If TargetString Is Nothing Then Return ""
            Return New String(TargetString.Where(Function(c) Char.IsNumber(c)).ToArray)
        End Function

#End Region

#Region "New hire"

        ''' <summary>
        ''' The new-hire request (request type 14) that created the employee, or Nothing.
        ''' </summary>
        Private Function GetNewHireRequestByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As WFRequest
            Return DataContext.WFRequests.Where(Function(Request) Request.ClusterCode = ClusterCode AndAlso
                                                                   Request.PropertyCode = PropertyCode AndAlso
                                                                   Request.EmployeeNumber = EmployeeNumber AndAlso
                                                                   Request.RequestTypeID = Constants.RequestTypesEnum.NewHire).SingleOrDefault
        End Function

        ''' <summary>
        ''' One unchecked entry per checklist item of the property; the employee number must be set.
        ''' </summary>
        Private Sub InsertDefaultEmployeeCheckList(ByVal Employee As Employee)
            For Each EmpCheck In GetST().GetEmploymentCheckList(Employee.ClusterCode, Employee.PropertyCode)
                Employee.EmployeeCheckLists.Add(New EmployeeCheckList With {.ClusterCode = Employee.ClusterCode,
                                                                            .PropertyCode = Employee.PropertyCode,
                                                                            .EmployeeNumber = Employee.EmployeeNumber,
                                                                            .CLCode = EmpCheck.CLCode,
                                                                            .Checked = False})
            Next
        End Sub

        ''' <summary>
        ''' Credits the annual auto-credit vacation types to a hired employee, pro-rated by the part
        ''' of the year left after the start date where the type says so. The credit of an earlier
        ''' start date (OldStartDate) is removed first, so a rerun leaves one credit per type.
        ''' Employees paid by the day or the hour get none.
        ''' </summary>
        Private Sub CalculateEmployeeAnnualAutoCreditVacationForNewHire(ByVal Employee As Employee,
                                                                        ByVal OldStartDate As Date,
                                                                        ByVal CurrentPayrollMonth As PayrollMonth,
                                                                        ByVal PreviousPayrollMonth As PayrollMonth,
                                                                        ByVal UserID As Integer?,
                                                                        ByVal Commit As Boolean)
            Dim EmployeeType As EmployeeType = GetST().GetEmployeeType(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeTypeCode)
            If EmployeeType.PaymentDurationCode = "D" OrElse EmployeeType.PaymentDurationCode = "H" Then Exit Sub

            Dim StartDate As Date = Employee.StartDate
            If StartDate < CurrentPayrollMonth.FirstDate AndAlso PreviousPayrollMonth Is Nothing Then Exit Sub
            Dim DaysCount As Decimal = DateDiff(DateInterval.Day, New Date(StartDate.Year, 1, 1), StartDate)

            Dim VacationTypes = GetST().GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).Where(Function(x) x.AutoCredit AndAlso x.MonthlyAutoCredit = False).ToList
            For Each VacationType In VacationTypes
                Dim TypeCode As String = VacationType.VacationTypeCode
                Dim Entitlement = Employee.EmployeeVacationEntitlements.Where(Function(x) x.VacationTypeCode = TypeCode).FirstOrDefault
                If Entitlement Is Nothing Then Continue For

                Dim EntitlementDays As Decimal
                If VacationType.PartialCredit Then
                    EntitlementDays = Math.Round(Entitlement.EntitlementDays * (1 - (DaysCount / 365)), 2, MidpointRounding.AwayFromZero)
                Else
                    EntitlementDays = Math.Round(Entitlement.EntitlementDays, 2, MidpointRounding.AwayFromZero)
                End If

                Dim EmployeeVacation = GetEmployeeVacation(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, TypeCode, "C", OldStartDate)
                If EmployeeVacation IsNot Nothing Then DeleteEmployeeVacation(EmployeeVacation, UserID, False, False)

                EmployeeVacation = New EmployeeVacation With {.ClusterCode = Employee.ClusterCode,
                                                              .PropertyCode = Employee.PropertyCode,
                                                              .EmployeeNumber = Employee.EmployeeNumber,
                                                              .VacationTypeCode = TypeCode,
                                                              .AdjustmentFlag = "C",
                                                              .StartDate = Employee.StartDate,
                                                              .VacationDays = EntitlementDays,
                                                              .VacationDescription = New AnonymousTypes.SystemLexicon("AutoCredit").LexiconValue,
                                                              .Credit = True,
                                                              .AddedBySystem = True,
                                                              .AddedByTK = False}
                InsertEmployeeVacation(Employee, EmployeeVacation, UserID, False, False, False)
            Next
            SaveChanges(Commit)
        End Sub

        Private Sub CalculateEmployeeAnnualAutoCreditVacationForNewHire(ByVal Employee As Employee,
                                                                        ByVal OldStartDate As Date,
                                                                        ByVal CurrentPayrollMonth As PayrollMonth,
                                                                        ByVal PreviousPayrollMonth As PayrollMonth,
                                                                        ByVal Commit As Boolean)
            CalculateEmployeeAnnualAutoCreditVacationForNewHire(Employee, OldStartDate, CurrentPayrollMonth, PreviousPayrollMonth, Nothing, Commit)
        End Sub

#End Region

#Region "Validations"

        ''' <summary>
        ''' The TK number must not be used (as TKNumber or TKNumber2) by another employee of the cluster.
        ''' </summary>
        Private Sub ValidateTKNumber(ByVal ClusterCode As String, ByVal TKNumber As String, ByVal EmployeeNumber As String)
            If GetEmployeesByClusterCode(ClusterCode, False).Any(Function(x) (x.TKNumber = TKNumber OrElse x.TKNumber2 = TKNumber) AndAlso x.EmployeeNumber <> EmployeeNumber) Then
                Throw New TKNumberAlreadyExistsException()
            End If
        End Sub

        ''' <summary>
        ''' A termination of the employee that was reverted (a rehire) and is not yet posted.
        ''' </summary>
        Private Function EmployeeHasUnPostedRehireTransaction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean
            Return DataContext.CareerTerminations.Any(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso
                                                                         C.EmployeeNumber = EmployeeNumber AndAlso C.Reverted AndAlso Not C.Posted)
        End Function

        ''' <summary>
        ''' The HR transaction checks; and where recruitment is used, a current ("C") employee may be
        ''' changed here only once he has a closed monthly payroll (before that the new-hire request
        ''' holds his details).
        ''' </summary>
        Private Sub ValidateEmployeeProfileDetailsAffectPayroll(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String)
            ValidateEmployeeHRTransaction(ClusterCode, PropertyCode, EmployeeNumber, LoginEmployeePropertyCode, LoginEmployeeNumber)
            If IsRucruitmentUsed(ClusterCode) Then
                Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
                If Employee.EmployeeStateCode = "C" AndAlso Not EmployeeHasClosedMonthlyPayroll(Employee) Then
                    Throw New CurrentEmployeeDoesntHasClosedMonthException()
                End If
            End If
        End Sub

#End Region

    End Class

End Namespace
