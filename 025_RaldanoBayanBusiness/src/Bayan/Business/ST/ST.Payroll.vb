Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    Partial Public Class ST

#Region "Payroll"

#Region "Employee Types"

        ''' <summary>
        ''' Reads payroll and attendance setup records for one cluster and property, such as
        ''' employee types, shifts, vacation types, public holidays, allowances, deductions, bonus,
        ''' overtime, service charge, social security, ticket, fund, loan and back-office mappings.
        ''' Most methods filter Records(Of T) by ClusterCode and PropertyCode, and either return
        ''' that query for a list or take FirstOrDefault for one record keyed by a code. A few add
        ''' logic. GetShiftPeriods splits a shift into working and break periods. The holiday
        ''' lookups compare whole days. The service charge point rules are ordered by starting
        ''' salary, so the band lookup built on them takes the lowest covering band. The methods
        ''' share no state besides the Records source they all read.
        ''' </summary>
        Public Function GetEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeType) Implements IST.GetEmployeeTypes
            ' The query is not run here. Callers can add further filters or ordering before it is
            ' enumerated.
            Return Records(Of EmployeeType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        Public Function GetEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) As EmployeeType Implements IST.GetEmployeeType
            Return Records(Of EmployeeType)().FirstOrDefault(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.EmployeeTypeCode = EmployeeTypeCode)
        End Function

#End Region

#Region "Attendance"

        Public Function GetAttendanceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As AttendanceSetup Implements IST.GetAttendanceSetup
            ' The setup lookups return Nothing when the property has no setup record, so callers
            ' must handle Nothing.
            Return Records(Of AttendanceSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String) As Entities.TKShift Implements IST.GetShift
            Return Records(Of TKShift)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.ShiftCode = ShiftCode)
        End Function

        ''' <summary>
        ''' The shift cut into its periods, in time order: the working periods between its breaks and
        ''' the breaks themselves.
        ''' </summary>
        Public Function GetShiftPeriods(ByVal Shift As Entities.TKShift) As List(Of Views.Setup.Attendance.ShiftPeriod) Implements IST.GetShiftPeriods
            Dim Periods As New List(Of Views.Setup.Attendance.ShiftPeriod)
            ' PeriodStart is the end of the time covered so far, and the next working period can
            ' only begin there.
            Dim PeriodStart As Date = Shift.StartTime
            ' Breaks are sorted by start time, so periods come out in order whatever order the
            ' breaks are stored in.
            For Each Break In Shift.TKShiftBreaks.OrderBy(Function(B) B.StartTime)
                ' A working period is added only when there is a gap before the break. A break
                ' that starts at or before PeriodStart, because it is back-to-back with or
                ' overlaps the previous one, gives no empty or negative working period.
                If Break.StartTime > PeriodStart Then
                    Periods.Add(New Views.Setup.Attendance.ShiftPeriod With {.ClusterCode = Shift.ClusterCode, .PropertyCode = Shift.PropertyCode, .ShiftCode = Shift.ShiftCode,
                                                                            .StartTime = PeriodStart, .EndTime = Break.StartTime, .IsBreak = False, .IsPaid = True})
                End If
                ' Every break is always added as its own period, even when it overlaps an earlier
                ' break. Its paid flag comes from the break, while working periods are always
                ' paid.
                Periods.Add(New Views.Setup.Attendance.ShiftPeriod With {.ClusterCode = Shift.ClusterCode, .PropertyCode = Shift.PropertyCode, .ShiftCode = Shift.ShiftCode,
                                                                        .StartTime = Break.StartTime, .EndTime = Break.EndTime, .IsBreak = True, .IsPaid = Break.Paid, .BreakNumber = Break.BreakNumber})
                ' PeriodStart only moves forward, so a break lying inside an earlier, longer break
                ' does not pull the next working period back.
                If Break.EndTime > PeriodStart Then PeriodStart = Break.EndTime
            Next
            ' Example: shift 08:00–17:00 with breaks 12:00–13:00 unpaid and 15:00–15:15 paid gives
            ' work 08–12, break 12–13, work 13–15, break 15:00–15:15, and this last work period
            ' 15:15–17:00. A shift with no breaks gives one period, and one whose EndTime is not
            ' after StartTime gives none.
            If Shift.EndTime > PeriodStart Then
                Periods.Add(New Views.Setup.Attendance.ShiftPeriod With {.ClusterCode = Shift.ClusterCode, .PropertyCode = Shift.PropertyCode, .ShiftCode = Shift.ShiftCode,
                                                                        .StartTime = PeriodStart, .EndTime = Shift.EndTime, .IsBreak = False, .IsPaid = True})
            End If
            Return Periods
        End Function

        Public Function GetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements IST.GetVacationTypes
            Return Records(Of VacationType)().Where(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode)
        End Function

        Public Function GetVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As VacationType Implements IST.GetVacationType
            Return Records(Of VacationType)().FirstOrDefault(Function(V) V.ClusterCode = ClusterCode AndAlso V.PropertyCode = PropertyCode AndAlso V.VacationTypeCode = VacationTypeCode)
        End Function

        ''' <summary>
        ''' The public holiday that covers the given day, or Nothing.
        ''' </summary>
        Public Function GetPublicHoliday(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date) As PublicHoliday Implements IST.GetPublicHoliday
            ' The time of day is dropped from the argument, so 14:30 on a holiday's last day still
            ' matches the inclusive date range.
            Dim Day As Date = StartDate.Date
            Return Records(Of PublicHoliday)().FirstOrDefault(Function(H) H.ClusterCode = ClusterCode AndAlso H.PropertyCode = PropertyCode AndAlso H.StartDate <= Day AndAlso H.EndDate >= Day)
        End Function

        ''' <summary>
        ''' The public holidays that overlap the period, both ends included.
        ''' </summary>
        Public Function GetPublicHoildaysOnPeriod(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date) As IQueryable(Of PublicHoliday) Implements IST.GetPublicHoildaysOnPeriod
            Dim FirstDay As Date = StartDate.Date
            Dim LastDay As Date = EndDate.Date
            ' This is an overlap test: a holiday is included when it starts on or before the last
            ' day and ends on or after the first day. Example: for a period from the 10th to the
            ' 15th, a holiday on the 14th–20th is included, and one on the 1st–9th is not, because
            ' the 9th is before the 10th.
            Return Records(Of PublicHoliday)().Where(Function(H) H.ClusterCode = ClusterCode AndAlso H.PropertyCode = PropertyCode AndAlso H.StartDate <= LastDay AndAlso H.EndDate >= FirstDay)
        End Function

#End Region

#Region "Allowances"

        Public Function GetAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance) Implements IST.GetAllowances
            Return Records(Of Allowance)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode)
        End Function

        Public Function GetAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) As Allowance Implements IST.GetAllowance
            Return Records(Of Allowance)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.AllowanceCode = AllowanceCode)
        End Function

        ''' <summary>
        ''' The property's allowance mapped to the significant allowance key, or Nothing.
        ''' </summary>
        Public Function GetPropertySignificantAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceKey As String) As PropertySignificantAllowance Implements IST.GetPropertySignificantAllowance
            ' Matched on AllowanceKey, not AllowanceCode, so this finds which of the property's
            ' allowances plays the role named by the key.
            Return Records(Of PropertySignificantAllowance)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.AllowanceKey = AllowanceKey)
        End Function

        Public Function GetBonusSalarySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As BonusSalarySetup Implements IST.GetBonusSalarySetup
            Return Records(Of BonusSalarySetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetBonusSalaryRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BonusSalaryRule) Implements IST.GetBonusSalaryRules
            ' Where alone sets no order on these rules, unlike the point rules and back-office
            ' mappings below.
            Return Records(Of BonusSalaryRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode)
        End Function

        Public Function GetIndemnitySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IndemnitySetup Implements IST.GetIndemnitySetup
            Return Records(Of IndemnitySetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetMedicalInsuranceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MedicalInsuranceSetup Implements IST.GetMedicalInsuranceSetup
            Return Records(Of MedicalInsuranceSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetOvertimeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As OvertimeSetup Implements IST.GetOvertimeSetup
            Return Records(Of OvertimeSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetOvertimeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeTypeCode As String) As OvertimeType Implements IST.GetOvertimeType
            ' The parameter is compared with the OTTypeCode field.
            Return Records(Of OvertimeType)().FirstOrDefault(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.OTTypeCode = OvertimeTypeCode)
        End Function

        Public Function GetServiceChargeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ServiceChargeSetup Implements IST.GetServiceChargeSetup
            Return Records(Of ServiceChargeSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetSocialSecuritySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As SocialSecuritySetup Implements IST.GetSocialSecuritySetup
            Return Records(Of SocialSecuritySetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetSocialSecurityShareRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SSShareRule) Implements IST.GetSocialSecurityShareRules
            Return Records(Of SSShareRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode)
        End Function

        Public Function GetTicketSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As TicketSetup Implements IST.GetTicketSetup
            Return Records(Of TicketSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetAgeGroups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AgeGroup) Implements IST.GetAgeGroups
            Return Records(Of AgeGroup)().Where(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode)
        End Function

        Public Function GetTicketSector(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String) As TicketSector Implements IST.GetTicketSector
            Return Records(Of TicketSector)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.SectorCode = SectorCode)
        End Function

        Public Function GetTicketClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As TicketClass Implements IST.GetTicketClass
            Return Records(Of TicketClass)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.ClassCode = ClassCode)
        End Function

        Public Function GetFunds(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Fund) Implements IST.GetFunds
            Return Records(Of Fund)().Where(Function(F) F.ClusterCode = ClusterCode AndAlso F.PropertyCode = PropertyCode)
        End Function

        Public Function GetLoanTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of LoanType) Implements IST.GetLoanTypes
            Return Records(Of LoanType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "Deductions"

        Public Function GetDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Deduction) Implements IST.GetDeductions
            Return Records(Of Deduction)().Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode)
        End Function

        Public Function GetDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionCode As String) As Deduction Implements IST.GetDeduction
            Return Records(Of Deduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.DeductionCode = DeductionCode)
        End Function

        ''' <summary>
        ''' The property's deduction mapped to the significant deduction key, or Nothing.
        ''' </summary>
        Public Function GetPropertySignificantDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionKey As String) As PropertySignificantDeduction Implements IST.GetPropertySignificantDeduction
            ' Matched on DeductionKey, the same pattern as the significant allowance lookup.
            Return Records(Of PropertySignificantDeduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.DeductionKey = DeductionKey)
        End Function

        Public Function GetIncomeTaxSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IncomeTaxSetup Implements IST.GetIncomeTaxSetup
            Return Records(Of IncomeTaxSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

#End Region

#End Region

        ''' <summary>
        ''' The social security exemption rules of the property, as a deferred query (PR adds the filters).
        ''' </summary>
        Public Function GetSocialSecurityExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SocialSecurityExemption) Implements IST.GetSocialSecurityExemptions
            Return Records(Of SocialSecurityExemption)().Where(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The property's recurring deduction rules, as a deferred query.
        ''' </summary>
        Public Function GetPropertyDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PropertyDeduction) Implements IST.GetPropertyDeductions
            Return Records(Of PropertyDeduction)().Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The property's service charge point bands, lowest salary first.
        ''' </summary>
        Public Function GetServiceChargePointRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SCPointRule) Implements IST.GetServiceChargePointRules
            ' The ordering makes the band lookup below take the band with the lowest start when
            ' several bands cover one salary.
            Return Records(Of SCPointRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode).OrderBy(Function(R) R.StartBasicSalary)
        End Function

        ''' <summary>
        ''' The band whose salary range (both ends included) holds the given basic salary; Nothing
        ''' when no band covers it.
        ''' </summary>
        Public Function GetServiceChargePointRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartBasicSalary As Decimal) As SCPointRule Implements IST.GetServiceChargePointRule
            ' The StartBasicSalary parameter is the salary being placed in a band. Example: with
            ' bands 0–500 and 400–900, a salary of 450 lies in both, and the 0–500 band is
            ' returned because it starts lower. A salary below every band, or in a gap between
            ' bands, gives Nothing.
            Return GetServiceChargePointRules(ClusterCode, PropertyCode).FirstOrDefault(Function(R) R.StartBasicSalary <= StartBasicSalary AndAlso R.EndBasicSalary >= StartBasicSalary)
        End Function

        Public Function GetTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String) As TicketCost Implements IST.GetTicketCost
            ' All five keys must match exactly. A cost that is missing for one age group gives
            ' Nothing; there is no fallback to another group or class.
            Return Records(Of TicketCost)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.SectorCode = SectorCode AndAlso C.ClassCode = ClassCode AndAlso C.AgeGroupCode = AgeGroupCode)
        End Function

        ''' <summary>
        ''' The property's back office allowance mapping rules in their rule order.
        ''' </summary>
        Public Function GetBOAllowanceMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOAllowanceMapping) Implements IST.GetBOAllowanceMappings
            ' Ordering by RuleNumber makes the order of the mappings part of the result.
            Return Records(Of BOAllowanceMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode).OrderBy(Function(M) M.RuleNumber)
        End Function

        Public Function GetBOTCodeSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOTCodeSetup) Implements IST.GetBOTCodeSetups
            ' Unordered, and not keyed by any code, so a caller that needs one setup must pick it
            ' from the returned query.
            Return Records(Of BOTCodeSetup)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

    End Class

End Namespace
