Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.ST

    Partial Public Class ST

#Region "Property Setups"

        ''' <summary>
        ''' Gives Nothing when the property has no main setup. GetFakePayrollMonth reads
        ''' MonthCutOffDay, MonthDaysModeCode and AutoAdjustVacationDaysAccordingtoCalendarDays from
        ''' this row. Without the row it falls back to no cut-off, 0 payroll days, and vacation days
        ''' equal to those payroll days.
        ''' </summary>
        Public Function GetMainSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MainSetup Implements IST.GetMainSetup
            Return Records(Of MainSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Like the other setup getters in this region, this is keyed by cluster and property, with
        ''' no other column. It returns Nothing when the property has no row, so callers must check
        ''' before reading fields.
        ''' </summary>
        Public Function GetHRSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As HRSetup Implements IST.GetHRSetup
            Return Records(Of HRSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' GetExchangeRateByMonth uses MasterCurrencyCode from this row as the last fallback, a
        ''' rate of 1. With no row and no stored rate, it throws EntityNotExistException.
        ''' </summary>
        Public Function GetPayrollSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollSetup Implements IST.GetPayrollSetup
            Return Records(Of PayrollSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup as the other setups; the result is Nothing when none is
        ''' stored.
        ''' </summary>
        Public Function GetAttendanceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As AttendanceSetup Implements IST.GetAttendanceSetup
            Return Records(Of AttendanceSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetOvertimeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As OvertimeSetup Implements IST.GetOvertimeSetup
            Return Records(Of OvertimeSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetScouterSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ScouterSetup Implements IST.GetScouterSetup
            Return Records(Of ScouterSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetBonusSalarySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As BonusSalarySetup Implements IST.GetBonusSalarySetup
            Return Records(Of BonusSalarySetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Rules come back in RuleNumber order as a deferred query. A property without rules gives
        ''' an empty sequence rather than Nothing.
        ''' </summary>
        Public Function GetBonusSalaryRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BonusSalaryRule) Implements IST.GetBonusSalaryRules
            Return Records(Of BonusSalaryRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode).OrderBy(Function(R) R.RuleNumber)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetIndemnitySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IndemnitySetup Implements IST.GetIndemnitySetup
            Return Records(Of IndemnitySetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same shape as the bonus rules: RuleNumber order, deferred, and empty when the property
        ''' has none.
        ''' </summary>
        Public Function GetIndemnityRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IndemnityRule) Implements IST.GetIndemnityRules
            Return Records(Of IndemnityRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode).OrderBy(Function(R) R.RuleNumber)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetMedicalInsuranceSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MedicalInsuranceSetup Implements IST.GetMedicalInsuranceSetup
            Return Records(Of MedicalInsuranceSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetServiceChargeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ServiceChargeSetup Implements IST.GetServiceChargeSetup
            Return Records(Of ServiceChargeSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Sorted by band start, so GetServiceChargePointRule, which takes the first band that
        ''' holds a salary, picks the lowest-starting band when bands overlap.
        ''' </summary>
        Public Function GetServiceChargePointRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SCPointRule) Implements IST.GetServiceChargePointRules
            Return Records(Of SCPointRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode).OrderBy(Function(R) R.StartBasicSalary)
        End Function

        ''' <summary>
        ''' The band whose salary range (both ends included) holds the given basic salary; Nothing
        ''' when no band covers it.
        ''' </summary>
        Public Function GetServiceChargePointRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartBasicSalary As Decimal) As SCPointRule Implements IST.GetServiceChargePointRule
            ' The parameter StartBasicSalary is the salary being placed, not a band start.
            ' Example: bands 0–500 and 400–900 with salary 450 give the 0–500 band. With bands
            ' 0–500 and 501–900, a salary of 500.5 falls in the gap and gives Nothing.
            Return GetServiceChargePointRules(ClusterCode, PropertyCode).FirstOrDefault(Function(R) R.StartBasicSalary <= StartBasicSalary AndAlso R.EndBasicSalary >= StartBasicSalary)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetSocialSecuritySetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As SocialSecuritySetup Implements IST.GetSocialSecuritySetup
            Return Records(Of SocialSecuritySetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetIncomeTaxSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As IncomeTaxSetup Implements IST.GetIncomeTaxSetup
            Return Records(Of IncomeTaxSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "Events"

        ''' <summary>
        ''' No ordering is applied; rows come in store order. The query is deferred, and it is empty
        ''' when the property has no event types.
        ''' </summary>
        Public Function GetEventTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventType) Implements IST.GetEventTypes
            Return Records(Of EventType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' No ordering is applied, and the query is deferred, as with the event types.
        ''' </summary>
        Public Function GetEventRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventRule) Implements IST.GetEventRules
            Return Records(Of EventRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "Scouter"

        ''' <summary>
        ''' The device as its setup view; Nothing when the cluster has no such device.
        ''' </summary>
        Public Function GetTimeKeepingDeviceView(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) As Entities.Extensions.Views.Setup.Scouter.Device Implements IST.GetTimeKeepingDeviceView
            ' Devices are scoped to the cluster only, so ClusterCode and DeviceNumber are the
            ' whole key.
            Dim D As TKDevice = Records(Of TKDevice)().FirstOrDefault(Function(X) X.ClusterCode = ClusterCode AndAlso X.DeviceNumber = DeviceNumber)
            ' This check comes first so that a missing device returns Nothing instead of failing
            ' on the field copies below.
            If D Is Nothing Then Return Nothing
            ' Each field is copied one by one, and the view's InterfaceID comes from
            ' TKInterfaceID. A field added to TKDevice is not carried into the view unless it is
            ' added to this list.
            Return New Entities.Extensions.Views.Setup.Scouter.Device With {.ClusterCode = D.ClusterCode, .DeviceNumber = D.DeviceNumber, .DeviceName = D.DeviceName, .DeviceNameAlternate = D.DeviceNameAlternate,
                                                                         .LocationID = D.LocationID, .DeviceTypeCode = D.DeviceTypeCode, .DirectionCode = D.DirectionCode,
                                                                         .RevDir1 = D.RevDir1, .RevDir2 = D.RevDir2, .RevDir3 = D.RevDir3, .IPAddress = D.IPAddress, .TerminalNumber = D.TerminalNumber,
                                                                         .ForEntry = D.ForEntry, .ForAccess = D.ForAccess, .ForTK = D.ForTK, .ForCafeteriaAccess = D.ForCafeteriaAccess,
                                                                         .UseLeaveKeys = D.UseLeaveKeys, .Active = D.Active, .ExitDeviceNumber = D.ExitDeviceNumber, .MessageTime = D.MessageTime,
                                                                         .LockOpenTime = D.LockOpenTime, .Magnetic = D.Magnetic, .ClockWait = D.ClockWait, .TotalRecordLength = D.TotalRecordLength,
                                                                         .TKRecordPosition = D.TKRecordPosition, .TKRecordLength = D.TKRecordLength, .TKCommonRecord = D.TKCommonRecord,
                                                                         .TKDrive = D.TKDrive, .PrinterName = D.PrinterName, .UserName = D.UserName, .UserPassword = D.UserPassword,
                                                                         .InterfaceID = D.TKInterfaceID}
        End Function

#End Region

#Region "Tickets"

        ''' <summary>
        ''' Same cluster-and-property lookup; the result is Nothing when none is stored.
        ''' </summary>
        Public Function GetTicketSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As TicketSetup Implements IST.GetTicketSetup
            Return Records(Of TicketSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Ordered by age limit, youngest group first.
        ''' </summary>
        Public Function GetAgeGroups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AgeGroup) Implements IST.GetAgeGroups
            ' The query is deferred, and it is empty when the property defines no age groups.
            Return Records(Of AgeGroup)().Where(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode).OrderBy(Function(G) G.AgeLimit)
        End Function

        ''' <summary>
        ''' Sector codes are matched within the property, so the same code in another property is a
        ''' different sector.
        ''' </summary>
        Public Function GetTicketSector(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String) As TicketSector Implements IST.GetTicketSector
            Return Records(Of TicketSector)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.SectorCode = SectorCode)
        End Function

        ''' <summary>
        ''' Class codes are likewise scoped to cluster and property.
        ''' </summary>
        Public Function GetTicketClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As TicketClass Implements IST.GetTicketClass
            Return Records(Of TicketClass)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.ClassCode = ClassCode)
        End Function

        Public Function GetTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String) As TicketCost Implements IST.GetTicketCost
            ' All three codes must match exactly. There is no fallback to a cost for a wider age
            ' group or class, so any missing combination gives Nothing.
            Return Records(Of TicketCost)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.SectorCode = SectorCode AndAlso C.ClassCode = ClassCode AndAlso C.AgeGroupCode = AgeGroupCode)
        End Function

#End Region

#Region "Types"

        ''' <summary>
        ''' An unordered, deferred query; GetEmployeeType builds on it, so the cluster-and-property
        ''' filter is written only once.
        ''' </summary>
        Public Function GetEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeeType) Implements IST.GetEmployeeTypes
            Return Records(Of EmployeeType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        Public Function GetEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) As EmployeeType Implements IST.GetEmployeeType
            ' This applies the code filter on top of the property's types. The result is Nothing
            ' when the code is unknown in that property.
            Return GetEmployeeTypes(ClusterCode, PropertyCode).FirstOrDefault(Function(T) T.EmployeeTypeCode = EmployeeTypeCode)
        End Function

        ''' <summary>
        ''' Shifts are keyed by cluster, property and ShiftCode; the result is Nothing when no shift
        ''' matches.
        ''' </summary>
        Public Function GetShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String) As TKShift Implements IST.GetShift
            Return Records(Of TKShift)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.ShiftCode = ShiftCode)
        End Function

        ''' <summary>
        ''' An unordered, deferred query; GetVacationType narrows it by code.
        ''' </summary>
        Public Function GetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements IST.GetVacationTypes
            Return Records(Of VacationType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        Public Function GetVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As VacationType Implements IST.GetVacationType
            ' The result is Nothing when the property has no vacation type with this code.
            Return GetVacationTypes(ClusterCode, PropertyCode).FirstOrDefault(Function(T) T.VacationTypeCode = VacationTypeCode)
        End Function

        ''' <summary>
        ''' Ordered by start date.
        ''' </summary>
        Public Function GetPublicHolidays(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PublicHoliday) Implements IST.GetPublicHolidays
            Return Records(Of PublicHoliday)().Where(Function(H) H.ClusterCode = ClusterCode AndAlso H.PropertyCode = PropertyCode).OrderBy(Function(H) H.StartDate)
        End Function

        Public Function GetOfficialDocumentType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OfficialDocumnetTypeCode As Integer) As OfficialDocumentType Implements IST.GetOfficialDocumentType
            ' OfficialDocumnetTypeCode is compared as an integer with DocumentTypeCode.
            Return Records(Of OfficialDocumentType)().FirstOrDefault(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.DocumentTypeCode = OfficialDocumnetTypeCode)
        End Function

        Public Function GetEmploymentCheckList(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmploymentCheckList) Implements IST.GetEmploymentCheckList
            ' Items come back in CLCode order as a deferred query.
            Return Records(Of EmploymentCheckList)().Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode).OrderBy(Function(C) C.CLCode)
        End Function

#End Region

#Region "Allowances and Deductions"

        Public Function GetAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance) Implements IST.GetAllowances
            ' An unordered, deferred query; GetAllowance narrows it by code.
            Return Records(Of Allowance)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode)
        End Function

        Public Function GetAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) As Allowance Implements IST.GetAllowance
            ' The result is Nothing when the property has no allowance with this code.
            Return GetAllowances(ClusterCode, PropertyCode).FirstOrDefault(Function(A) A.AllowanceCode = AllowanceCode)
        End Function

        ''' <summary>
        ''' The property's allowance that plays the given system role (AllowanceKey, e.g. "OVT",
        ''' "SCH", "BON"); Nothing when the property maps none.
        ''' </summary>
        Public Function GetPropertySignificantAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceKey As String) As PropertySignificantAllowance Implements IST.GetPropertySignificantAllowance
            ' This mapping is per property. GetSignificantAllowance instead reads the
            ' cluster-level row for the same key, without a property.
            Return Records(Of PropertySignificantAllowance)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.AllowanceKey = AllowanceKey)
        End Function

        Public Function GetDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionCode As String) As Deduction Implements IST.GetDeduction
            ' This queries the deductions directly rather than through GetDeductions. It uses the
            ' same cluster-and-property filter plus the code, so the result is the same.
            Return Records(Of Deduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.DeductionCode = DeductionCode)
        End Function

        Public Function GetFunds(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Fund) Implements IST.GetFunds
            ' An unordered, deferred query; it is empty when the property has no funds.
            Return Records(Of Fund)().Where(Function(F) F.ClusterCode = ClusterCode AndAlso F.PropertyCode = PropertyCode)
        End Function

        Public Function GetSignificantAllowance(ByVal ClusterCode As String, ByVal AllowanceKey As String) As SignificantAllowance Implements IST.GetSignificantAllowance
            ' Keyed by cluster and AllowanceKey only, so one row serves every property of the
            ' cluster.
            Return Records(Of SignificantAllowance)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode AndAlso A.AllowanceKey = AllowanceKey)
        End Function

        Public Function GetSignificantDeduction(ByVal ClusterCode As String, ByVal DeductionKey As String) As SignificantDeduction Implements IST.GetSignificantDeduction
            ' Keyed by cluster and DeductionKey only, the deduction counterpart of
            ' GetSignificantAllowance.
            Return Records(Of SignificantDeduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.DeductionKey = DeductionKey)
        End Function

        Public Function GetDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Deduction) Implements IST.GetDeductions
            ' An unordered, deferred query, empty when the property has no deductions.
            Return Records(Of Deduction)().Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The property's deduction that plays the given system role (DeductionKey, e.g. "ADV",
        ''' "SSD", "MDI"); Nothing when the property maps none.
        ''' </summary>
        Public Function GetPropertySignificantDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionKey As String) As PropertySignificantDeduction Implements IST.GetPropertySignificantDeduction
            ' This is the per-property mapping. GetSignificantDeduction reads the cluster-level
            ' row for the same key.
            Return Records(Of PropertySignificantDeduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.DeductionKey = DeductionKey)
        End Function

#End Region

    End Class

End Namespace
