' The property allowance rules that apply to one employee, which the PR calculation (PR.vb) calls and
' no file holds, following the Bayan business project's PR.PropertyRules.vb in Daltedex's types. A
' rule's criteria that are not set (Nothing) match every employee. The property deduction rules that
' PR.EmployeeDays and PR.RecurringDeductionsView append to the profile deductions have no table in the Daltedex schema.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation

Namespace Daltedex.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' The property allowance rules matching the employee's unit, occupation and grade (as
        ''' given), employee type, gender, nationality, marital state, foreigner flag and service
        ''' years at the month's end, in force during the month (unless IgnoreDateRange) and of the
        ''' allowance mode ("ALL", "OVT", "VAC", "IND", "ISS"), in rule-number order.
        ''' </summary>
        Private Function GetPropertyAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal UnitID As Integer?,
                                               ByVal OccupationCode As String, ByVal GradeCode As String, ByVal IgnoreDateRange As Boolean,
                                               ByVal MonthFirstDate As Date, ByVal MonthLastDate As Date, ByVal AllowanceMode As String) As IQueryable(Of PropertyAllowance)
            Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Employee Is Nothing Then Return New List(Of PropertyAllowance)().AsQueryable
            Return (From A In DataContext.Set(Of PropertyAllowance)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode).ToList
                    Where RuleMatchesEmployee(Employee, UnitID, OccupationCode, GradeCode, A.UnitID, A.OccupationCode, A.GradeCode, A.EmployeeTypeCode, A.GenderCode,
                                              A.NationalityCode, A.MaritalStateCode, A.Foreigner, A.ServiceYears, A.StartDate, A.EndDate, IgnoreDateRange, MonthFirstDate, MonthLastDate) AndAlso
                          (AllowanceMode = "ALL" OrElse A.Allowance Is Nothing OrElse
                           (AllowanceMode = "OVT" AndAlso A.Allowance.AffectsOTCalculation) OrElse
                           (AllowanceMode = "VAC" AndAlso A.Allowance.AffectsVacationPaymentCalculation) OrElse
                           (AllowanceMode = "IND" AndAlso A.Allowance.AffectsIndemnityCalculation) OrElse
                           (AllowanceMode = "ISS" AndAlso A.Allowance.IncludedInSocialSecurity))
                    Order By A.RuleNumber
                    Select A).AsQueryable
        End Function

        Private Shared Function RuleMatchesEmployee(Employee As Employee, UnitID As Integer?, OccupationCode As String, GradeCode As String,
                                                    RuleUnitID As Integer?, RuleOccupationCode As String, RuleGradeCode As String, RuleEmployeeTypeCode As String,
                                                    RuleGenderCode As String, RuleNationalityCode As String, RuleMaritalStateCode As String, RuleForeigner As Boolean,
                                                    RuleServiceYears As Integer?, RuleStartDate As Date?, RuleEndDate As Date?, IgnoreDateRange As Boolean,
                                                    MonthFirstDate As Date, MonthLastDate As Date) As Boolean
            If RuleUnitID.HasValue AndAlso RuleUnitID <> UnitID Then Return False
            If Not String.IsNullOrEmpty(RuleOccupationCode) AndAlso RuleOccupationCode <> OccupationCode Then Return False
            If Not String.IsNullOrEmpty(RuleGradeCode) AndAlso RuleGradeCode <> GradeCode Then Return False
            If Not String.IsNullOrEmpty(RuleEmployeeTypeCode) AndAlso RuleEmployeeTypeCode <> Employee.EmployeeTypeCode Then Return False
            If Not String.IsNullOrEmpty(RuleGenderCode) AndAlso RuleGenderCode <> Employee.GenderCode Then Return False
            If Not String.IsNullOrEmpty(RuleNationalityCode) AndAlso RuleNationalityCode <> Employee.NationalityCode Then Return False
            If Not String.IsNullOrEmpty(RuleMaritalStateCode) AndAlso RuleMaritalStateCode <> Employee.MaritalStateCode Then Return False
            If RuleForeigner AndAlso Not Employee.Foreigner Then Return False
            If RuleServiceYears.HasValue AndAlso Employee.StartDate.AddYears(RuleServiceYears.Value) > MonthLastDate Then Return False
            If Not IgnoreDateRange Then
                If RuleStartDate.HasValue AndAlso RuleStartDate.Value > MonthLastDate Then Return False
                If RuleEndDate.HasValue AndAlso RuleEndDate.Value < MonthFirstDate Then Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' The employee's dependants a dependant-based allowance rule pays for as of AsOfDate: of
        ''' the rule's dependant type and relation and school type, younger than its maximum age,
        ''' at most its maximum count (oldest first). A rule with no dependant criteria pays for
        ''' none (it counts once).
        ''' </summary>
        Private Function GetEmployeeDependantsIncludedInPropertyAllowance(ByVal Employee As Employee, ByVal PropertyAllowance As PropertyAllowance, ByVal AsOfDate As Date) As List(Of EmployeeDependant)
            Dim DependantTypeCode As String = PropertyAllowance.DependantTypeCode
            Dim DependantRelationCode As String = PropertyAllowance.DependantRelationCode
            Dim SchoolTypeCode As String = PropertyAllowance.SchoolTypeCode
            Dim MaxAge As Integer? = PropertyAllowance.MaxAge
            If DependantTypeCode Is Nothing AndAlso DependantRelationCode Is Nothing Then Return New List(Of EmployeeDependant)
            Dim Result = Employee.EmployeeDependants.
                Where(Function(D) (DependantTypeCode Is Nothing OrElse D.DependantTypeCode = DependantTypeCode) AndAlso
                                  (DependantRelationCode Is Nothing OrElse D.DependantRelationCode = DependantRelationCode) AndAlso
                                  (SchoolTypeCode Is Nothing OrElse D.SchoolTypeCode = SchoolTypeCode) AndAlso
                                  (Not MaxAge.HasValue OrElse D.BirthDate = Nothing OrElse D.BirthDate.AddYears(MaxAge.Value) > AsOfDate)).
                OrderBy(Function(D) D.BirthDate).ThenBy(Function(D) D.DependantNumber).ToList
            If PropertyAllowance.MaxCount.HasValue AndAlso Result.Count > PropertyAllowance.MaxCount.Value Then Result = Result.Take(PropertyAllowance.MaxCount.Value).ToList
            Return Result
        End Function

        ''' <summary>
        ''' The property deduction lines of the employee. The Daltedex schema holds no property
        ''' deduction rules (only property allowance rules), so there are none: the callers keep the
        ''' employee's profile deductions alone.
        ''' </summary>
        Private Function GetEmployeePropertyDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String,
                                                       ByVal IgnoreDateRange As Boolean, ByVal EmployeeUnitID As Integer?, ByVal EmployeeOccupationCode As String,
                                                       ByVal EmployeeGradeCode As String, ByVal FirstDate As Date, ByVal LastDate As Date) As List(Of EmployeeRecurringDeduction)
            Return New List(Of EmployeeRecurringDeduction)
        End Function

    End Class

End Namespace
