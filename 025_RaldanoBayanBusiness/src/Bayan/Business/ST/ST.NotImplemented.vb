' Gives the partial ST class a body for a long run of IST interface members, each bound to its
' interface member by an Implements clause so that the class as a whole can stand as an IST
' implementation. Every one of these bodies throws NotImplementedException on entry, so no
' argument is read, no record is loaded and nothing is saved; a caller going through IST gets that
' exception instead of a result. Where a name repeats, as with GetCustodyItems, GetSqlProfilesView
' or ValidateUserForLogin, the parameter lists differ, so each is a separate overload tied to its
' own IST overload. The members share no state and need no order of calls.
Imports System.ServiceModel
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.Views.Setup
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Benefits
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.ExternalInterface
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Workflow
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Report.Custom
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Training
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Cluster.TimeKeeping
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    Partial Public Class ST

#Region "Not implemented in the first commit"

        Public Sub SaveChanges(ByVal Commit As Boolean) Implements IST.SaveChanges
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertProperty(ByRef TheProperty As [Property], ByVal LoginEmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) Implements IST.InsertProperty
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateProperty(ByRef TheProperty As [Property]) Implements IST.UpdateProperty
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteProperty(ByVal ClusterCode As String, ByVal PropertyCode As String) Implements IST.DeleteProperty
            Throw New NotImplementedException()
        End Sub

        Public Function GetAdminUnitsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of AdminUnitView) Implements IST.GetAdminUnitsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAdminUnitOccupationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As List(Of Views.Setup.Organization.AdminUnit.AdminUnitOccupation) Implements IST.GetAdminUnitOccupationsView
            Throw New NotImplementedException()
        End Function

        Public Function AdminUnitHasLastLevelTransactions(ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As Boolean Implements IST.AdminUnitHasLastLevelTransactions
            Throw New NotImplementedException()
        End Function

        Public Function GetLastLevelAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit) Implements IST.GetLastLevelAdminUnits
            Throw New NotImplementedException()
        End Function

        Public Function GetActiveLastLevelAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit) Implements IST.GetActiveLastLevelAdminUnits
            Throw New NotImplementedException()
        End Function

        Public Sub InsertAdminUnit(ByVal AdminUnit As AdminUnit) Implements IST.InsertAdminUnit
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAdminUnit(ByVal AdminUnit As AdminUnit) Implements IST.UpdateAdminUnit
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) Implements IST.DeleteAdminUnit
            Throw New NotImplementedException()
        End Sub

        Public Function GetActiveUnitOccupationGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of UnitOccupationGradeView) Implements IST.GetActiveUnitOccupationGrades
            Throw New NotImplementedException()
        End Function

        Public Function GetHirarchicalAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of AdminUnit) Implements IST.GetHirarchicalAdminUnitsByUserID
            Throw New NotImplementedException()
        End Function

        Public Function GetAdminUnitsBasicView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of Views.Setup.Organization.AdminUnit.BasicDetails) Implements IST.GetAdminUnitsBasicView
            Throw New NotImplementedException()
        End Function

        Public Function GetActiveAdminUnitsByOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String, ByVal EmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As List(Of AdminUnit) Implements IST.GetActiveAdminUnitsByOccupation
            Throw New NotImplementedException()
        End Function

        Public Function GetHirarchicalActiveAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of AdminUnit) Implements IST.GetHirarchicalActiveAdminUnitsByUserID
            Throw New NotImplementedException()
        End Function

        Public Function GetActiveAdminUnitsByGradeCode(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String, ByVal EmployeePropertyCode As String, ByVal loginEmployeeNumber As String) As List(Of AdminUnit) Implements IST.GetActiveAdminUnitsByGradeCode
            Throw New NotImplementedException()
        End Function

        Public Function GetAdminUnitsByLoginEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal LoginEmployeeNumber As String) As IQueryable(Of AdminUnit) Implements IST.GetAdminUnitsByLoginEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupationsBasicView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Active As Boolean?) As List(Of Views.Setup.Organization.Occupation.BasicDetails) Implements IST.GetOccupationsBasicView
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupationAdminUnitsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As List(Of Views.Setup.Organization.Occupation.OccupationAdminUnit) Implements IST.GetOccupationAdminUnitsView
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupationGradesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As List(Of Views.Setup.Organization.Occupation.OccupationGrade) Implements IST.GetOccupationGradesView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertOccupation(ByVal Occupation As Occupation) Implements IST.InsertOccupation
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateOccupation(ByVal Occupation As Occupation) Implements IST.UpdateOccupation
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) Implements IST.DeleteOccupation
            Throw New NotImplementedException()
        End Sub

        Public Function GetActiveOccupationsByAdminUnit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of Occupation) Implements IST.GetActiveOccupationsByAdminUnit
            Throw New NotImplementedException()
        End Function

        Public Function GetActiveOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation) Implements IST.GetActiveOccupations
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupationGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.OccupationGrade) Implements IST.GetOccupationGrades
            Throw New NotImplementedException()
        End Function

        Public Function GetActiveOccupationsByAdminUnitAndGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal GradeCode As String) As IQueryable(Of Occupation) Implements IST.GetActiveOccupationsByAdminUnitAndGrade
            Throw New NotImplementedException()
        End Function

        Public Function GetGradeLevels(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of GradeLevel) Implements IST.GetGradeLevels
            Throw New NotImplementedException()
        End Function

        Public Function GetGradeLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LevelCode As String) As GradeLevel Implements IST.GetGradeLevel
            Throw New NotImplementedException()
        End Function

        Public Sub InsertGradeLevel(ByVal GradeLevel As GradeLevel) Implements IST.InsertGradeLevel
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateGradeLevel(ByVal GradeLevel As GradeLevel) Implements IST.UpdateGradeLevel
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteGradeLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, LevelCode As String) Implements IST.DeleteGradeLevel
            Throw New NotImplementedException()
        End Sub

        Public Function GetGradeOccupationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) As List(Of Views.Setup.Organization.Grade.GradeOccupation) Implements IST.GetGradeOccupationsView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertGrade(ByVal Grade As Grade) Implements IST.InsertGrade
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateGrade(ByVal Grade As Grade) Implements IST.UpdateGrade
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteGrade(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GradeCode As String) Implements IST.DeleteGrade
            Throw New NotImplementedException()
        End Sub

        Public Function GetActiveGradesByOccupation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As IQueryable(Of Grade) Implements IST.GetActiveGradesByOccupation
            Throw New NotImplementedException()
        End Function

        Public Function GetUnitOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of UnitOccupation) Implements IST.GetUnitOccupations
            Throw New NotImplementedException()
        End Function

        Public Function GetActiveUnitOccupationsViewByUnitID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As List(Of Views.Setup.Organization.AdminUnit.AdminUnitOccupation) Implements IST.GetActiveUnitOccupationsViewByUnitID
            Throw New NotImplementedException()
        End Function

        Public Function GetSupervisorChartByLevelView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal RecursiveLevel As Integer) As List(Of Views.Setup.Organization.OrganizationalChart) Implements IST.GetSupervisorChartByLevelView
            Throw New NotImplementedException()
        End Function

        Public Function GetSupervisorChartView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal OccupationCode As String) As List(Of Views.Setup.Organization.OrganizationalChart) Implements IST.GetSupervisorChartView
            Throw New NotImplementedException()
        End Function

        Public Function GetSubordinateCandidatesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SupervisorPropertyCode As String, ByVal SupervisorUnitID As Integer, ByVal SupervisorOccupationCode As String) As List(Of Views.Setup.Organization.OrganizationalChart) Implements IST.GetSubordinateCandidatesView
            Throw New NotImplementedException()
        End Function

        Public Function GetUnitOccupationEmployeesView(ByVal UnitOccupations As List(Of Views.Setup.Organization.OrganizationalChart)) As List(Of EmployeesView) Implements IST.GetUnitOccupationEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateUnitOccupationSupervisor(ByVal UnitOccupation As UnitOccupation, ByVal SupervisorUnitOccupation As UnitOccupation, ByVal Commit As Boolean) Implements IST.UpdateUnitOccupationSupervisor
            Throw New NotImplementedException()
        End Sub

        Public Function GetBoardMembersView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Organization.BoardMember) Implements IST.GetBoardMembersView
            Throw New NotImplementedException()
        End Function

        Public Function GetBoardMemberCandidatesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Organization.BoardMember) Implements IST.GetBoardMemberCandidatesView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBoardMember(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IST.InsertBoardMember
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBoardMember(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean) Implements IST.DeleteBoardMember
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeTypesByPaymentDuration(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PaymentDuration As String) As IQueryable(Of EmployeeType) Implements IST.GetEmployeeTypesByPaymentDuration
            Throw New NotImplementedException()
        End Function

        Public Sub InsertEmployeeType(ByVal EmployeeType As EmployeeType) Implements IST.InsertEmployeeType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeType(ByVal EmployeeType As EmployeeType) Implements IST.UpdateEmployeeType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String) Implements IST.DeleteEmployeeType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAttendanceSetup(ByVal AttendanceSetup As AttendanceSetup) Implements IST.UpdateAttendanceSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetDiscrepancyRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Attendance.DiscrepanyRule) Implements IST.GetDiscrepancyRulesView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateDiscrepancyRules(ByVal DiscrepancyRulesView As List(Of Views.Setup.Attendance.DiscrepanyRule)) Implements IST.UpdateDiscrepancyRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetExtraHoursRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Attendance.ExtraHoursRule) Implements IST.GetExtraHoursRulesView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateExtraHoursRules(ByVal DiscrepancyRulesView As List(Of Views.Setup.Attendance.ExtraHoursRule)) Implements IST.UpdateExtraHoursRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetPropertyWeekendDaysView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Entities.Extensions.SystemViews.WeekDay) Implements IST.GetPropertyWeekendDaysView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePropertyWeekendDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WeekendDaysView As List(Of Raldano.Bayan.Entities.Extensions.SystemViews.WeekDay)) Implements IST.UpdatePropertyWeekendDays
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertShift(ByVal Shift As Entities.TKShift) Implements IST.InsertShift
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateShift(ByVal Shift As Entities.TKShift) Implements IST.UpdateShift
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteShift(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShiftCode As String) Implements IST.DeleteShift
            Throw New NotImplementedException()
        End Sub

        Public Function GetMonthlyAutoCreditVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements IST.GetMonthlyAutoCreditVacationTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetUsedVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements IST.GetUsedVacationTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetUsedInAttendanceSheetVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements IST.GetUsedInAttendanceSheetVacationTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetUsedInWorkFlowFVacationTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of VacationType) Implements IST.GetUsedInWorkFlowFVacationTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationEntitlementRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As List(Of Views.Setup.Attendance.VacationEntitlementRule) Implements IST.GetVacationEntitlementRulesView
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationExtraEntitlementRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) As List(Of Views.Setup.Attendance.VacationEntitlementRule) Implements IST.GetVacationExtraEntitlementRulesView
            Throw New NotImplementedException()
        End Function

        Public Function GetUsedVacationTypesByGender(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GenderCode As String) As IQueryable(Of VacationType) Implements IST.GetUsedVacationTypesByGender
            Throw New NotImplementedException()
        End Function

        Public Sub InsertVacationType(ByVal VacationType As VacationType, ByVal VacationEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule), ByVal VacationExtraEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule)) Implements IST.InsertVacationType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateVacationType(ByVal VacationType As VacationType, ByVal VacationEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule), ByVal VacationExtraEntitlements As List(Of Views.Setup.Attendance.VacationEntitlementRule)) Implements IST.UpdateVacationType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteVacationType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VacationTypeCode As String) Implements IST.DeleteVacationType
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertPublicHoliday(ByVal PublicHoliday As PublicHoliday) Implements IST.InsertPublicHoliday
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdatePublicHoliday(ByVal PublicHoliday As PublicHoliday) Implements IST.UpdatePublicHoliday
            Throw New NotImplementedException()
        End Sub

        Public Sub DeletePublicHoliday(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date) Implements IST.DeletePublicHoliday
            Throw New NotImplementedException()
        End Sub

        Public Function GetAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As Constants.AllowanceTypes) As IQueryable(Of Allowance) Implements IST.GetAllowances
            Throw New NotImplementedException()
        End Function

        Public Function GetAllowancesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.MainDetails) Implements IST.GetAllowancesMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationsAffectingAllowanceView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) As List(Of Views.Setup.Benefits.Allowance.VacationAffectingAllowance) Implements IST.GetVacationsAffectingAllowanceView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertAllowanceMainDetails(ByVal AllowanceMainDetailsView As Views.Setup.Benefits.Allowance.MainDetails, ByVal AllowanceVacationTypes As List(Of AllowanceVacationType)) Implements IST.InsertAllowanceMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAllowanceMainDetailsAndDeleteAllowanceTransactions(ByVal AllowanceMainDetailsView As Views.Setup.Benefits.Allowance.MainDetails, ByVal AllowanceVacationTypes As List(Of AllowanceVacationType)) Implements IST.UpdateAllowanceMainDetailsAndDeleteAllowanceTransactions
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceCode As String) Implements IST.DeleteAllowance
            Throw New NotImplementedException()
        End Sub

        Public Sub ValidateAllowanceRecurringChange(ByVal Allowance As Allowance) Implements IST.ValidateAllowanceRecurringChange
            Throw New NotImplementedException()
        End Sub

        Public Function GetPropertyAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As PropertyAllowance Implements IST.GetPropertyAllowance
            Throw New NotImplementedException()
        End Function

        Public Function GetPropertyAllowanceExcludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As List(Of Payroll.Sheets.BasicDetails) Implements IST.GetPropertyAllowanceExcludedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetPropertyAllowanceIncludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As List(Of Payroll.Sheets.BasicDetails) Implements IST.GetPropertyAllowanceIncludedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertPropertyAllowance(ByVal PropertyAllowance As PropertyAllowance) Implements IST.InsertPropertyAllowance
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdatePropertyAllowance(ByVal PropertyAllowance As PropertyAllowance) Implements IST.UpdatePropertyAllowance
            Throw New NotImplementedException()
        End Sub

        Public Sub DeletePropertyAllowance(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) Implements IST.DeletePropertyAllowance
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdatePropertyAllowanceExclusions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal ExcludedEmployeesView As List(Of Payroll.Sheets.BasicDetails)) Implements IST.UpdatePropertyAllowanceExclusions
            Throw New NotImplementedException()
        End Sub

        Public Function GetPropertySignificantAllowancesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.PropertySignificantAllowance) Implements IST.GetPropertySignificantAllowancesView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePropertySignificantAllowance(ByVal PropertySignificantAllowances As List(Of Views.Setup.Benefits.Allowance.PropertySignificantAllowance)) Implements IST.UpdatePropertySignificantAllowance
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBonusSalarySetup(ByVal BonusSalarySetup As BonusSalarySetup) Implements IST.UpdateBonusSalarySetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetBonusSalaryRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As BonusSalaryRule Implements IST.GetBonusSalaryRule
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBonusSalaryRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBonusSalaryRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBonusSalaryRule(ByVal BonusSalaryRule As BonusSalaryRule) Implements IST.InsertBonusSalaryRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBonusSalaryRule(ByVal BonusSalaryRule As BonusSalaryRule, ByVal OriginalRuleNumber As Integer) Implements IST.UpdateBonusSalaryRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBonusSalaryRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) Implements IST.DeleteBonusSalaryRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIndemnitySetup(ByVal IndemnitySetup As IndemnitySetup) Implements IST.UpdateIndemnitySetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetIndemnityRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IndemnityRule) Implements IST.GetIndemnityRules
            Throw New NotImplementedException()
        End Function

        Public Function GetIndemnityRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IndemnityRule Implements IST.GetIndemnityRule
            Throw New NotImplementedException()
        End Function

        Public Function GetNewIndemnityRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewIndemnityRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertIndemnityRule(ByVal IndemnityRule As IndemnityRule) Implements IST.InsertIndemnityRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIndemnityRule(ByVal IndemnityRule As IndemnityRule, ByVal OriginalRuleNumber As Integer) Implements IST.UpdateIndemnityRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteIndemnityRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) Implements IST.DeleteIndemnityRule
            Throw New NotImplementedException()
        End Sub

        Public Function GetAllowancesIndemnityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.IndemnityDetails) Implements IST.GetAllowancesIndemnityDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAllowanceIndemnityDetails(ByVal AllowanceIndemnityDetailsView As Views.Setup.Benefits.Allowance.IndemnityDetails, ByVal Commit As Boolean) Implements IST.UpdateAllowanceIndemnityDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateMedicalInsuranceSetup(ByVal MedicalInsuranceSetup As MedicalInsuranceSetup) Implements IST.UpdateMedicalInsuranceSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetMedicalInsuranceClasses(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of MIClass) Implements IST.GetMedicalInsuranceClasses
            Throw New NotImplementedException()
        End Function

        Public Function GetMedicalInsuranceClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As MIClass Implements IST.GetMedicalInsuranceClass
            Throw New NotImplementedException()
        End Function

        Public Sub InsertMedicalInsuranceClass(ByVal MedicalInsurance As MIClass) Implements IST.InsertMedicalInsuranceClass
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateMedicalInsuranceClass(ByVal MedicalInsurance As MIClass) Implements IST.UpdateMedicalInsuranceClass
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteMedicalInsuranceClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal MIClassCode As String) Implements IST.DeleteMedicalInsuranceClass
            Throw New NotImplementedException()
        End Sub

        Public Function GetMedicalInsuranceClassAges(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As IQueryable(Of MIClassAge) Implements IST.GetMedicalInsuranceClassAges
            Throw New NotImplementedException()
        End Function

        Public Function GetMedicalInsuranceClassDependants(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As IQueryable(Of MIClassDependant) Implements IST.GetMedicalInsuranceClassDependants
            Throw New NotImplementedException()
        End Function

        Public Function GetMedicalInsuranceClassExceptions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) As IQueryable(Of MIClassException) Implements IST.GetMedicalInsuranceClassExceptions
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateOvertimeSetup(ByVal OvertimeSetup As OvertimeSetup) Implements IST.UpdateOvertimeSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetOvertimeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of OvertimeType) Implements IST.GetOvertimeTypes
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateOvertimeType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal) Implements IST.UpdateOvertimeType
            Throw New NotImplementedException()
        End Sub

        Public Function GetAllowancesOvetimeDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.OvertimeDetails) Implements IST.GetAllowancesOvetimeDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAllowanceOvertimeDetails(ByVal AllowanceOvertimeDetailsView As Views.Setup.Benefits.Allowance.OvertimeDetails, ByVal Commit As Boolean) Implements IST.UpdateAllowanceOvertimeDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateServiceChargeSetup(ByVal ServiceChargeSetup As ServiceChargeSetup) Implements IST.UpdateServiceChargeSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetNewServiceChargeRuleStartBasicSalary(ByVal ClusterCode As String, ByVal PropertyCode As String) As Decimal Implements IST.GetNewServiceChargeRuleStartBasicSalary
            Throw New NotImplementedException()
        End Function

        Public Sub InsertServiceChargePointRule(ByVal ServiceChargePointRule As SCPointRule) Implements IST.InsertServiceChargePointRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateServiceChargePointRule(ByVal ServiceChargePointRule As SCPointRule) Implements IST.UpdateServiceChargePointRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteServiceChargePointRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartBasicSalary As Decimal) Implements IST.DeleteServiceChargePointRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSocialSecuritySetup(ByVal SocialSecuritySetup As SocialSecuritySetup) Implements IST.UpdateSocialSecuritySetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetAllowancesSocialSecurityDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.SocialSecurityDetails) Implements IST.GetAllowancesSocialSecurityDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAllowanceSocialSecurityDetails(ByVal AllowanceSocialSecurityDetailsView As Views.Setup.Benefits.Allowance.SocialSecurityDetails, ByVal Commit As Boolean) Implements IST.UpdateAllowanceSocialSecurityDetails
            Throw New NotImplementedException()
        End Sub

        Public Function GetSocialSecurityShareTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SSShareType) Implements IST.GetSocialSecurityShareTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetSocialSecurityShareType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShareTypeCode As String) As SSShareType Implements IST.GetSocialSecurityShareType
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSocialSecurityShareType(ByVal SocialSecurityShareType As SSShareType) Implements IST.InsertSocialSecurityShareType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSocialSecurityShareType(ByVal SocialSecurityShareType As SSShareType) Implements IST.UpdateSocialSecurityShareType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSocialSecurityShareType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ShareTypeCode As String) Implements IST.DeleteSocialSecurityShareType
            Throw New NotImplementedException()
        End Sub

        Public Function GetSocialSecurityShareRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As SSShareRule Implements IST.GetSocialSecurityShareRule
            Throw New NotImplementedException()
        End Function

        Public Function GetNewSocialSecurityShareRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewSocialSecurityShareRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSocialSecurityShareRule(ByVal SocialSecurityShareRule As SSShareRule) Implements IST.InsertSocialSecurityShareRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSocialSecurityShareRule(ByVal SocialSecurityShareRule As SSShareRule, ByVal OriginalRuleNumber As Integer) Implements IST.UpdateSocialSecurityShareRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSocialSecurityShareRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) Implements IST.DeleteSocialSecurityShareRule
            Throw New NotImplementedException()
        End Sub

        Public Function GetSocialSecurityExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As SocialSecurityExemption Implements IST.GetSocialSecurityExemption
            Throw New NotImplementedException()
        End Function

        Public Function GetNewSocialSecuritylExemptionRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewSocialSecuritylExemptionRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSocialSecurityExemption(ByVal SocialSecurityExemption As SocialSecurityExemption) Implements IST.InsertSocialSecurityExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSocialSecurityExemption(ByVal SocialSecurityExemption As SocialSecurityExemption, ByVal OriginalRuleNumber As Integer) Implements IST.UpdateSocialSecurityExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSocialSecurityExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) Implements IST.DeleteSocialSecurityExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTicketSetup(ByVal TicketSetup As TicketSetup) Implements IST.UpdateTicketSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetAgeGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AgeGroupCode As String) As AgeGroup Implements IST.GetAgeGroup
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAgeGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AgeGroupCode As String, ByVal AgeLimit As Decimal) Implements IST.UpdateAgeGroup
            Throw New NotImplementedException()
        End Sub

        Public Function GetTicketSectors(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TicketSector) Implements IST.GetTicketSectors
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTicketSector(ByVal TicketSector As TicketSector) Implements IST.InsertTicketSector
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTicketSector(ByVal TicketSector As TicketSector) Implements IST.UpdateTicketSector
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTicketSector(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String) Implements IST.DeleteTicketSector
            Throw New NotImplementedException()
        End Sub

        Public Function GetTicketClasses(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TicketClass) Implements IST.GetTicketClasses
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTicketClass(ByVal TicketClass As TicketClass) Implements IST.InsertTicketClass
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTicketClass(ByVal TicketClass As TicketClass) Implements IST.UpdateTicketClass
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTicketClass(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ClassCode As String) Implements IST.DeleteTicketClass
            Throw New NotImplementedException()
        End Sub

        Public Function GetTicketCosts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TicketCost) Implements IST.GetTicketCosts
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String, ByVal Cost As Decimal, ByVal Commit As Boolean) Implements IST.InsertTicketCost
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String, ByVal Cost As Decimal?, ByVal OriginalSectorCode As String, ByVal Commit As Boolean) Implements IST.UpdateTicketCost
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTicketCost(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SectorCode As String, ByVal ClassCode As String, ByVal AgeGroupCode As String, ByVal Commit As Boolean) Implements IST.DeleteTicketCost
            Throw New NotImplementedException()
        End Sub

        Public Function GetMealSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MealSetup Implements IST.GetMealSetup
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateMealSetup(ByVal MealSetup As MealSetup) Implements IST.UpdateMealSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetFund(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As Fund Implements IST.GetFund
            Throw New NotImplementedException()
        End Function

        Public Function GetFundEmployeeTypesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As List(Of Views.Setup.Benefits.Fund.FundEmployeeType) Implements IST.GetFundEmployeeTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetFundExcludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As List(Of Payroll.Sheets.BasicDetails) Implements IST.GetFundExcludedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetFundIncludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) As List(Of Payroll.Sheets.BasicDetails) Implements IST.GetFundIncludedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertFund(ByVal Fund As Fund) Implements IST.InsertFund
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateFund(ByVal Fund As Fund) Implements IST.UpdateFund
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteFund(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String) Implements IST.DeleteFund
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateFundExclusions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FundCode As String, ByVal FundExclusions As List(Of Payroll.Sheets.BasicDetails)) Implements IST.UpdateFundExclusions
            Throw New NotImplementedException()
        End Sub

        Public Function GetLoanType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanTypeID As Integer) As LoanType Implements IST.GetLoanType
            Throw New NotImplementedException()
        End Function

        Public Sub InsertLoanType(ByVal LoanType As LoanType) Implements IST.InsertLoanType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateLoanType(ByVal LoanType As LoanType) Implements IST.UpdateLoanType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteLoanType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanTypeID As Integer) Implements IST.DeleteLoanType
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertDeduction(ByVal Deduction As Deduction) Implements IST.InsertDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateDeduction(ByVal Deduction As Deduction) Implements IST.UpdateDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeductionCode As String) Implements IST.DeleteDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub ValidateDeductionRecurringChange(ByVal Deduction As Deduction) Implements IST.ValidateDeductionRecurringChange
            Throw New NotImplementedException()
        End Sub

        Public Function GetPropertyDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As PropertyDeduction Implements IST.GetPropertyDeduction
            Throw New NotImplementedException()
        End Function

        Public Sub InsertPropertyDeduction(ByVal PropertyDeduction As PropertyDeduction) Implements IST.InsertPropertyDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdatePropertyDeduction(ByVal PropertyAllowance As PropertyDeduction) Implements IST.UpdatePropertyDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub DeletePropertyDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) Implements IST.DeletePropertyDeduction
            Throw New NotImplementedException()
        End Sub

        Public Function GetPropertySignificantDeductionsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Deductions.Deduction.PropertySignificantDeduction) Implements IST.GetPropertySignificantDeductionsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePropertySignificantDeduction(ByVal PropertySignificantDeductions As List(Of Views.Setup.Deductions.Deduction.PropertySignificantDeduction)) Implements IST.UpdatePropertySignificantDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIncomeTaxSetup(ByVal IncomeTaxSetup As IncomeTaxSetup) Implements IST.UpdateIncomeTaxSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetIncomeTaxSlice(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SliceNumber As Integer) As IncomeTaxSlice Implements IST.GetIncomeTaxSlice
            Throw New NotImplementedException()
        End Function

        Public Sub InsertIncomeTaxSlice(ByVal IncomeTaxSlice As IncomeTaxSlice) Implements IST.InsertIncomeTaxSlice
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIncomeTaxSlice(ByVal IncomeTaxSlice As IncomeTaxSlice) Implements IST.UpdateIncomeTaxSlice
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteIncomeTaxSlice(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SliceNumber As Integer) Implements IST.DeleteIncomeTaxSlice
            Throw New NotImplementedException()
        End Sub

        Public Function GetAllowancesIncomeTaxDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.IncomeTaxDetails) Implements IST.GetAllowancesIncomeTaxDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAllowanceIncomeTaxView(ByVal AllowanceIncomeTaxDetailsView As Views.Setup.Benefits.Allowance.IncomeTaxDetails, ByVal Commit As Boolean) Implements IST.UpdateAllowanceIncomeTaxView
            Throw New NotImplementedException()
        End Sub

        Public Function GetIncomeTaxPersonalExemption(ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IncomeTaxPersonalExemption Implements IST.GetIncomeTaxPersonalExemption
            Throw New NotImplementedException()
        End Function

        Public Function GetNewIncomeTaxPeronalExemptionRuleNumber(ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewIncomeTaxPeronalExemptionRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertIncomeTaxPersonalExemption(ByVal IncomeTaxPersonalExemption As IncomeTaxPersonalExemption, ByVal Commit As Boolean) Implements IST.InsertIncomeTaxPersonalExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIncomeTaxPersonalExemption(ByVal IncomeTaxPersonalExemption As IncomeTaxPersonalExemption, ByVal OriginalRuleNumber As Integer, ByVal Commit As Boolean) Implements IST.UpdateIncomeTaxPersonalExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteIncomeTaxPersonalExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal Commit As Boolean) Implements IST.DeleteIncomeTaxPersonalExemption
            Throw New NotImplementedException()
        End Sub

        Public Function GetIncomeTaxExemptionType(ByVal ClusterCode As String, ByVal ExemptionTypeID As Integer) As IncomeTaxExemptionType Implements IST.GetIncomeTaxExemptionType
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateIncomeTaxExemptionType(ByVal ClusterCode As String, ByVal ExemptionTypeID As Integer, ByVal ExemptionOrder As Integer, ByVal IncomeTaxExcemptionEmployeeTypesList As List(Of IncomeTaxExemptionEmployeeType)) Implements IST.UpdateIncomeTaxExemptionType
            Throw New NotImplementedException()
        End Sub

        Public Function GetIncomeTaxExemptionEmployeeTypes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ExemptionTypeID As Integer) As List(Of Views.Setup.Deductions.IncomeTax.IncomeTaxExemptionEmployeeType) Implements IST.GetIncomeTaxExemptionEmployeeTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetIncomeTaxSpecialExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSpecialExemption) Implements IST.GetIncomeTaxSpecialExemptions
            Throw New NotImplementedException()
        End Function

        Public Function GetIncomeTaxSpecialExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ExemptionID As Integer) As IncomeTaxSpecialExemption Implements IST.GetIncomeTaxSpecialExemption
            Throw New NotImplementedException()
        End Function

        Public Function GetNewIncomeTaxSpecialExemptionID(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewIncomeTaxSpecialExemptionID
            Throw New NotImplementedException()
        End Function

        Public Sub InsertIncomeTaxSpecialExemption(ByVal IncomeTaxSpecialExemption As IncomeTaxSpecialExemption, ByVal Commit As Boolean) Implements IST.InsertIncomeTaxSpecialExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIncomeTaxSpecialExemption(ByVal IncomeTaxSpecialExemption As IncomeTaxSpecialExemption, ByVal Commit As Boolean) Implements IST.UpdateIncomeTaxSpecialExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteIncomeTaxSpecialExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ExemptionID As Integer, Commit As Boolean) Implements IST.DeleteIncomeTaxSpecialExemption
            Throw New NotImplementedException()
        End Sub

        Public Function GetIncomeTaxSalaryExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IncomeTaxSalaryExemption Implements IST.GetIncomeTaxSalaryExemption
            Throw New NotImplementedException()
        End Function

        Public Function GetNewIncomeTaxSalaryExemptionRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewIncomeTaxSalaryExemptionRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertIncomeTaxSalaryExemption(ByVal IncomeTaxSalaryExemption As IncomeTaxSalaryExemption, ByVal Commit As Boolean) Implements IST.InsertIncomeTaxSalaryExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIncomeTaxSalaryExemption(ByVal IncomeTaxSalaryExemption As IncomeTaxSalaryExemption, ByVal OriginalRuleNumber As Integer, ByVal Commit As Boolean) Implements IST.UpdateIncomeTaxSalaryExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteIncomeTaxSalaryExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal Commit As Boolean) Implements IST.DeleteIncomeTaxSalaryExemption
            Throw New NotImplementedException()
        End Sub

        Public Function GetIncomeTaxFamilyExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxFamilyExemption) Implements IST.GetIncomeTaxFamilyExemptions
            Throw New NotImplementedException()
        End Function

        Public Function GetIncomeTaxFamilyExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer) As IncomeTaxFamilyExemption Implements IST.GetIncomeTaxFamilyExemption
            Throw New NotImplementedException()
        End Function

        Public Function GetNewIncometaxFamilyExemptionRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewIncometaxFamilyExemptionRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetAllowancesForIncometaxFamilyExemption(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Allowance) Implements IST.GetAllowancesForIncometaxFamilyExemption
            Throw New NotImplementedException()
        End Function

        Public Sub InsertIncomeTaxFamilyExemption(ByVal IncomeTaxFamilyExemption As IncomeTaxFamilyExemption, ByVal Commit As Boolean) Implements IST.InsertIncomeTaxFamilyExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateIncomeTaxFamilyExemption(ByVal IncomeTaxFamilyExemption As IncomeTaxFamilyExemption, ByVal OriginalRuleNumber As Integer, ByVal Commit As Boolean) Implements IST.UpdateIncomeTaxFamilyExemption
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteIncomeTaxFamilyExemption(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleNumber As Integer, ByVal Commit As Boolean) Implements IST.DeleteIncomeTaxFamilyExemption
            Throw New NotImplementedException()
        End Sub

        Public Function GetWarningTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WarningType) Implements IST.GetWarningTypes
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWarningType(ByVal WarningType As WarningType) Implements IST.InsertWarningType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWarningType(ByVal WarningType As WarningType) Implements IST.UpdateWarningType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWarningType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningTypeCode As String) Implements IST.DeleteWarningType
            Throw New NotImplementedException()
        End Sub

        Public Function GetWarningReasons(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WarningReason) Implements IST.GetWarningReasons
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWarningReason(ByVal WarningReason As WarningReason) Implements IST.InsertWarningReason
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWarningReason(ByVal WarningReason As WarningReason) Implements IST.UpdateWarningReason
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWarningReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningReasonCode As String) Implements IST.DeleteWarningReason
            Throw New NotImplementedException()
        End Sub

        Public Function GetRecognitionReasons(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of RecognitionReason) Implements IST.GetRecognitionReasons
            Throw New NotImplementedException()
        End Function

        Public Function GetRecognitionReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RecognitionReasonCode As String) As RecognitionReason Implements IST.GetRecognitionReason
            Throw New NotImplementedException()
        End Function

        Public Sub InsertRecognitionReason(ByVal RecognitionReason As RecognitionReason) Implements IST.InsertRecognitionReason
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateRecognitionReason(ByVal RecognitionReason As RecognitionReason) Implements IST.UpdateRecognitionReason
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteRecognitionReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RecognitionReasonCode As String) Implements IST.DeleteRecognitionReason
            Throw New NotImplementedException()
        End Sub

        Public Function GetReligions(ByVal ClusterCode As String) As IQueryable(Of Religion) Implements IST.GetReligions
            Throw New NotImplementedException()
        End Function

        Public Function GetReligion(ByVal ClusterCode As String, ByVal ReligionCode As String) As Religion Implements IST.GetReligion
            Throw New NotImplementedException()
        End Function

        Public Sub InsertReligion(ByVal Religion As Religion) Implements IST.InsertReligion
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateReligion(ByVal Religion As Religion) Implements IST.UpdateReligion
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteReligion(ByVal ClusterCode As String, ByVal ReligionCode As String) Implements IST.DeleteReligion
            Throw New NotImplementedException()
        End Sub

        Public Function GetLanguages(ByVal ClusterCode As String) As IQueryable(Of Language) Implements IST.GetLanguages
            Throw New NotImplementedException()
        End Function

        Public Function GetLanguage(ByVal ClusterCode As String, ByVal LanguageCode As String) As Language Implements IST.GetLanguage
            Throw New NotImplementedException()
        End Function

        Public Sub InsertLanguage(ByVal Language As Language) Implements IST.InsertLanguage
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateLanguage(ByVal Language As Language) Implements IST.UpdateLanguage
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteLanguage(ByVal ClusterCode As String, ByVal LanguageCode As String) Implements IST.DeleteLanguage
            Throw New NotImplementedException()
        End Sub

        Public Function GetDegrees(ByVal ClusterCode As String) As IQueryable(Of Degree) Implements IST.GetDegrees
            Throw New NotImplementedException()
        End Function

        Public Function GetDegree(ByVal ClusterCode As String, ByVal DegreeCode As String) As Degree Implements IST.GetDegree
            Throw New NotImplementedException()
        End Function

        Public Sub InsertDegree(ByVal Degree As Degree) Implements IST.InsertDegree
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateDegree(ByVal Degree As Degree) Implements IST.UpdateDegree
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteDegree(ByVal ClusterCode As String, ByVal DegreeCode As String) Implements IST.DeleteDegree
            Throw New NotImplementedException()
        End Sub

        Public Function GetSalutations(ByVal ClusterCode As String) As IQueryable(Of Salutation) Implements IST.GetSalutations
            Throw New NotImplementedException()
        End Function

        Public Function GetSalutation(ByVal ClusterCode As String, ByVal SalutationCode As String) As Salutation Implements IST.GetSalutation
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSalutation(ByVal Salutation As Salutation) Implements IST.InsertSalutation
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSalutation(ByVal Salutation As Salutation) Implements IST.UpdateSalutation
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSalutation(ByVal ClusterCode As String, ByVal SalutationCode As String) Implements IST.DeleteSalutation
            Throw New NotImplementedException()
        End Sub

        Public Function GetHealthStates(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of HealthState) Implements IST.GetHealthStates
            Throw New NotImplementedException()
        End Function

        Public Function GetHealthState(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HealthStateCode As String) As HealthState Implements IST.GetHealthState
            Throw New NotImplementedException()
        End Function

        Public Sub InsertHealthState(ByVal HealthState As HealthState) Implements IST.InsertHealthState
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateHealthState(ByVal HealthState As HealthState) Implements IST.UpdateHealthState
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteHealthState(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HealthStateCode As String) Implements IST.DeleteHealthState
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertOfficialDocumentType(ByVal OfficialDocumentType As OfficialDocumentType) Implements IST.InsertOfficialDocumentType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateOfficialDocumentType(ByVal OfficialDocumentType As OfficialDocumentType) Implements IST.UpdateOfficialDocumentType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteOfficialDocumentType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DocumentTypeCode As Integer) Implements IST.DeleteOfficialDocumentType
            Throw New NotImplementedException()
        End Sub

        Public Function GetHireSources(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of HireSource) Implements IST.GetHireSources
            Throw New NotImplementedException()
        End Function

        Public Function GetHireSource(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HireSourceCode As String) As HireSource Implements IST.GetHireSource
            Throw New NotImplementedException()
        End Function

        Public Sub InsertHireSource(ByVal HireSource As HireSource) Implements IST.InsertHireSource
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateHireSource(ByVal HireSource As HireSource) Implements IST.UpdateHireSource
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteHireSource(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HireSourceCode As String) Implements IST.DeleteHireSource
            Throw New NotImplementedException()
        End Sub

        Public Function GetHirePoints(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of HirePoint) Implements IST.GetHirePoints
            Throw New NotImplementedException()
        End Function

        Public Function GetHirePoint(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HirePointCode As String) As HirePoint Implements IST.GetHirePoint
            Throw New NotImplementedException()
        End Function

        Public Sub InsertHirePoint(ByVal HirePoint As HirePoint) Implements IST.InsertHirePoint
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateHirePoint(ByVal HirePoint As HirePoint) Implements IST.UpdateHirePoint
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteHirePoint(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal HirePointsCode As String) Implements IST.DeleteHirePoint
            Throw New NotImplementedException()
        End Sub

        Public Function GetContractTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of ContractType) Implements IST.GetContractTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetContractType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ContractCode As String) As ContractType Implements IST.GetContractType
            Throw New NotImplementedException()
        End Function

        Public Sub InsertContractType(ByVal ContractType As ContractType) Implements IST.InsertContractType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateContractType(ByVal ContractType As ContractType) Implements IST.UpdateContractType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteContractType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ContractCode As String) Implements IST.DeleteContractType
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertTerminationReason(ByVal TerminationReason As TerminationReason) Implements IST.InsertTerminationReason
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTerminationReason(ByVal TerminationReason As TerminationReason) Implements IST.UpdateTerminationReason
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTerminationReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TerminationReasonCode As String) Implements IST.DeleteTerminationReason
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmploymentCheckListItem(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CLCode As String) As EmploymentCheckList Implements IST.GetEmploymentCheckListItem
            Throw New NotImplementedException()
        End Function

        Public Sub InsertEmploymentCheckList(ByVal EmploymentCheckList As EmploymentCheckList) Implements IST.InsertEmploymentCheckList
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmploymentCheckList(ByVal EmploymentCheckList As EmploymentCheckList) Implements IST.UpdateEmploymentCheckList
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmploymentCheckList(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CLCode As String) Implements IST.DeleteEmploymentCheckList
            Throw New NotImplementedException()
        End Sub

        Public Function GetSponsers(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Sponser) Implements IST.GetSponsers
            Throw New NotImplementedException()
        End Function

        Public Function GetSponser(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SponserCode As String) As Sponser Implements IST.GetSponser
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSponser(ByVal Sponser As Sponser) Implements IST.InsertSponser
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSponser(ByVal Sponser As Sponser) Implements IST.UpdateSponser
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSponser(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SponserCode As String) Implements IST.DeleteSponser
            Throw New NotImplementedException()
        End Sub

        Public Function GetWorkPermits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WorkPermit) Implements IST.GetWorkPermits
            Throw New NotImplementedException()
        End Function

        Public Function GetWorkPermit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WorkPermitCode As String) As WorkPermit Implements IST.GetWorkPermit
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWorkPermit(ByVal WorkPermit As WorkPermit) Implements IST.InsertWorkPermit
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWorkPermit(ByVal WorkPermit As WorkPermit) Implements IST.UpdateWorkPermit
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWorkPermit(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WorkPermitCode As String) Implements IST.DeleteWorkPermit
            Throw New NotImplementedException()
        End Sub

        Public Function GetMovementTypesApplicableForChangingUsed(ByVal ClusterCode As String) As IQueryable(Of MovementType) Implements IST.GetMovementTypesApplicableForChangingUsed
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateMovementType(ByVal MovementType As MovementType, ByVal Commit As Boolean) Implements IST.UpdateMovementType
            Throw New NotImplementedException()
        End Sub

        Public Function GetMovementReasons(ByVal ClusterCode As String) As IQueryable(Of MovementReason) Implements IST.GetMovementReasons
            Throw New NotImplementedException()
        End Function

        Public Function GetMovementReason(ByVal ClusterCode As String, ByVal MovementReasonCode As String) As MovementReason Implements IST.GetMovementReason
            Throw New NotImplementedException()
        End Function

        Public Sub InsertMovementReason(ByVal MovementReason As MovementReason) Implements IST.InsertMovementReason
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateMovementReason(ByVal MovementReason As MovementReason) Implements IST.UpdateMovementReason
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteMovementReason(ByVal ClusterCode As String, ByVal MovementReasonCode As String) Implements IST.DeleteMovementReason
            Throw New NotImplementedException()
        End Sub

        Public Function GetCustodyItems(ByVal ClusterCode As String) As IQueryable(Of CustodyItem) Implements IST.GetCustodyItems
            Throw New NotImplementedException()
        End Function

        Public Function GetCustodyItem(ByVal ClusterCode As String, ByVal CustItemCode As String) As CustodyItem Implements IST.GetCustodyItem
            Throw New NotImplementedException()
        End Function

        Public Function GetCustodyItems(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of CustodyItem) Implements IST.GetCustodyItems
            Throw New NotImplementedException()
        End Function

        Public Function GetCustodyItem(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CustItemCode As String) As CustodyItem Implements IST.GetCustodyItem
            Throw New NotImplementedException()
        End Function

        Public Sub InsertCustodyItem(ByVal CustodyItem As CustodyItem) Implements IST.InsertCustodyItem
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateCustodyItem(ByVal CustodyItem As CustodyItem) Implements IST.UpdateCustodyItem
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteCustodyItem(ByVal ClusterCode As String, ByVal CustItemCode As String) Implements IST.DeleteCustodyItem
            Throw New NotImplementedException()
        End Sub

        Public Function GetSchoolTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of SchoolType) Implements IST.GetSchoolTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetSchoolType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SchoolTypeCode As String) As SchoolType Implements IST.GetSchoolType
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSchoolType(ByVal SchoolType As SchoolType) Implements IST.InsertSchoolType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSchoolType(ByVal SchoolType As SchoolType) Implements IST.UpdateSchoolType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSchoolType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SchoolTypeCode As String) Implements IST.DeleteSchoolType
            Throw New NotImplementedException()
        End Sub

        Public Function GetBanksView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Employee.Bank.HirarchicalBank) Implements IST.GetBanksView
            Throw New NotImplementedException()
        End Function

        Public Function GetBanksView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IncludeBanksWithoutBraches As Boolean) As List(Of Views.Setup.Employee.Bank.HirarchicalBank) Implements IST.GetBanksView
            Throw New NotImplementedException()
        End Function

        Public Function GetBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String) As Bank Implements IST.GetBank
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBank(ByVal Bank As Bank) Implements IST.InsertBank
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBank(ByVal Bank As Bank) Implements IST.UpdateBank
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String) Implements IST.DeleteBank
            Throw New NotImplementedException()
        End Sub

        Public Function GetBankBranch(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankBranchCode As String) As BankBranch Implements IST.GetBankBranch
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBankBranch(ByVal BankBranch As BankBranch) Implements IST.InsertBankBranch
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBankBranch(ByVal BankBranch As BankBranch) Implements IST.UpdateBankBranch
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBankBranch(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankBranchCode As String) Implements IST.DeleteBankBranch
            Throw New NotImplementedException()
        End Sub

        Public Function GetMainSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Main.MainSetup Implements IST.GetMainSetupView
            Throw New NotImplementedException()
        End Function

        Public Function GetMonthCutOffDayList() As List(Of Integer) Implements IST.GetMonthCutOffDayList
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateMainSetup(ByVal MainSetupView As Views.Setup.Main.MainSetup) Implements IST.UpdateMainSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeVacationsViolatingCutoffDays(ByVal MainSetup As MainSetup) As List(Of Views.HR.Transactions.Vacation) Implements IST.GetEmployeeVacationsViolatingCutoffDays
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrenciesByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Currency) Implements IST.GetCurrenciesByPropertyCode
            Throw New NotImplementedException()
        End Function

        Public Sub InsertPropertyCurrency(ByVal PropertyCurrency As PropertyCurrency, ByVal Commit As Boolean) Implements IST.InsertPropertyCurrency
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdatePropertyCurrency(ByVal PropertyCurrency As PropertyCurrency, ByVal Commit As Boolean) Implements IST.UpdatePropertyCurrency
            Throw New NotImplementedException()
        End Sub

        Public Sub DeletePropertyCurrency(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CurrencyCode As String) Implements IST.DeletePropertyCurrency
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOMainSetup(ByVal BOMainSetup As Views.Setup.BackOffice.Main) Implements IST.UpdateBOMainSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetAllowancesVoucherDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Benefits.Allowance.VoucherDetails) Implements IST.GetAllowancesVoucherDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAllowanceVoucherDetails(ByVal AllowanceVoucherDetailsView As Views.Setup.Benefits.Allowance.VoucherDetails, ByVal Commit As Boolean) Implements IST.UpdateAllowanceVoucherDetails
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOTCodeSetup(ByVal Clustercode As String, ByVal PropertyCode As String, ByVal TCode As String) As BOTCodeSetup Implements IST.GetBOTCodeSetup
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBOTCodeSetup(ByRef BOTCodeSetup As BOTCodeSetup) Implements IST.InsertBOTCodeSetup
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOTCodeSetup(ByRef BOTCodeSetup As BOTCodeSetup) Implements IST.UpdateBOTCodeSetup
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOTCodeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TCode As String) Implements IST.DeleteBOTCodeSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOVoucherTypeSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVoucherTypeSetup) Implements IST.GetBOVoucherTypeSetups
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBOVoucherTypeSetup(ByRef BOVoucherTypeSetup As BOVoucherTypeSetup) Implements IST.InsertBOVoucherTypeSetup
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOVoucherTypeSetup(ByRef BOVoucherTypeSetup As BOVoucherTypeSetup) Implements IST.UpdateBOVoucherTypeSetup
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOVoucherTypeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VoucherTypeCode As String) Implements IST.DeleteBOVoucherTypeSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOAccounts(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOAccount) Implements IST.GetBOAccounts
            Throw New NotImplementedException()
        End Function

        Public Function GetBOAccount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AccountNumber As String) As BOAccount Implements IST.GetBOAccount
            Throw New NotImplementedException()
        End Function

        Public Sub InsertBOAccount(ByVal BOAccount As BOAccount) Implements IST.InsertBOAccount
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOAccount(ByVal BOAccount As BOAccount) Implements IST.UpdateBOAccount
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOAccount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AccountNumber As String) Implements IST.DeleteBOAccount
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOMappingMainSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.BackOffice.Mapping.Main Implements IST.GetBOMappingMainSetupView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateBOMappingMainSetup(ByVal BOMappingMainSetup As Views.Setup.BackOffice.Mapping.Main) Implements IST.UpdateBOMappingMainSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOAllowanceMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Allowance) Implements IST.GetBOAllowanceMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAllowancesWithSystemCollectionsForBOAllowanceMapping(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetAllowancesWithSystemCollectionsForBOAllowanceMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBOAllowanceMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBOAllowanceMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetBOAllowanceMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOAllowanceMapping Implements IST.GetBOAllowanceMapping
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBOAllowanceMappingRules(ByVal FirstBOAllowanceMapping As BOAllowanceMapping, ByVal SecondBOAllowanceMapping As BOAllowanceMapping) Implements IST.SwapBOAllowanceMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOAllowanceMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteBOAllowanceMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOAllowanceMapping(ByVal BOAllowanceMappingView As Views.Setup.BackOffice.Mapping.Allowance) Implements IST.InsertBOAllowanceMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOAllowanceMapping(ByVal BOAllowanceMappingView As Views.Setup.BackOffice.Mapping.Allowance) Implements IST.UpdateBOAllowanceMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub CreateBOAllowanceMappingGeneratedRulesExcelSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ByAdminUnits As Boolean, ByVal AdminUnitLevel As Integer?, ByVal ByAdminUnitCollections As Boolean, ByVal ByOccupations As Boolean, ByVal ByOccupationCollections As Boolean, ByVal ByGrades As Boolean, ByVal ByGradeCollection As Boolean, ByVal ByEmployeeType As Boolean, ByVal ByEmployeeTypeCollections As Boolean, ByVal ByEmployee As Boolean, ByVal ByEmployeeCollections As Boolean, ByVal ByAllowance As Boolean, ByVal ByAllowanceCollection As Boolean, ByVal Allowances As List(Of String), ByVal AllowanceCollections As List(Of Integer), ByVal FilePath As String) Implements IST.CreateBOAllowanceMappingGeneratedRulesExcelSheet
            Throw New NotImplementedException()
        End Sub

        Public Sub ImportBOAllowanceMappingRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceMappingRulesView As List(Of Views.Setup.BackOffice.Mapping.Allowance), ByVal Append As Boolean) Implements IST.ImportBOAllowanceMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetBODeductionMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Deduction) Implements IST.GetBODeductionMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetDeductionsWithSystemCollectionsForBODeductionMapping(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetDeductionsWithSystemCollectionsForBODeductionMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBODeductionMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBODeductionMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetBODeductionMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BODeductionMapping Implements IST.GetBODeductionMapping
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBODeductionMappingRules(ByVal FirstBODeductionMapping As BODeductionMapping, ByVal SecondBODeductionMapping As BODeductionMapping) Implements IST.SwapBODeductionMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBODeductionMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteBODeductionMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBODeductionMapping(ByVal BODeductionMappingView As Views.Setup.BackOffice.Mapping.Deduction) Implements IST.InsertBODeductionMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBODeductionMapping(ByVal BODeductionMappingView As Views.Setup.BackOffice.Mapping.Deduction) Implements IST.UpdateBODeductionMapping
            Throw New NotImplementedException()
        End Sub

        Public Function GetBODueSalaryMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BODueSalaryMapping Implements IST.GetBODueSalaryMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetBODueSalaryMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.DueSalary) Implements IST.GetBODueSalaryMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBODueSalaryMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBODueSalaryMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBODueSalaryMappingRules(ByVal FirstBODueSalaryMapping As BODueSalaryMapping, ByVal SecondBODueSalaryMapping As BODueSalaryMapping) Implements IST.SwapBODueSalaryMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBODueSalaryMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteBODueSalaryMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBODueSalaryMapping(ByVal BODueSalaryMappingView As Views.Setup.BackOffice.Mapping.DueSalary) Implements IST.InsertBODueSalaryMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBODueSalaryMapping(ByVal BODueSalaryMappingView As Views.Setup.BackOffice.Mapping.DueSalary) Implements IST.UpdateBODueSalaryMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub CreateBODueSalaryMappingGeneratedRulesExcelSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ByAdminUnits As Boolean, ByVal AdminUnitLevel As Integer?, ByVal ByAdminUnitCollections As Boolean, ByVal ByOccupations As Boolean, ByVal ByOccupationCollections As Boolean, ByVal ByGrades As Boolean, ByVal ByGradeCollection As Boolean, ByVal ByEmployeeType As Boolean, ByVal ByEmployeeTypeCollections As Boolean, ByVal ByEmployee As Boolean, ByVal ByEmployeeCollections As Boolean, ByVal FilePath As String) Implements IST.CreateBODueSalaryMappingGeneratedRulesExcelSheet
            Throw New NotImplementedException()
        End Sub

        Public Sub ImportBODueSalaryMappingRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DueSalaryMappingRulesView As List(Of Views.Setup.BackOffice.Mapping.DueSalary), ByVal Append As Boolean) Implements IST.ImportBODueSalaryMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOIndemnityMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOIndemnityMapping) Implements IST.GetBOIndemnityMappings
            Throw New NotImplementedException()
        End Function

        Public Function GetBOIndemnityMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOIndemnityMapping Implements IST.GetBOIndemnityMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetBOIndemnityMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Indemnity) Implements IST.GetBOIndemnityMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBOIndemnityMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBOIndemnityMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBOIndemnityMappingRules(ByVal FirstBOIndemnityMapping As BOIndemnityMapping, ByVal SecondBOIndemnityMapping As BOIndemnityMapping) Implements IST.SwapBOIndemnityMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOIndemnityMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteBOIndemnityMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOIndemnityMapping(ByVal BOIndemnityMappingView As Views.Setup.BackOffice.Mapping.Indemnity) Implements IST.InsertBOIndemnityMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOIndemnityMapping(ByVal BOIndemnityMappingView As Views.Setup.BackOffice.Mapping.Indemnity) Implements IST.UpdateBOIndemnityMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub CreateBOIndemnityMappingGeneratedRulesExcelSheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ByAdminUnits As Boolean, ByVal AdminUnitLevel As Integer?, ByVal ByAdminUnitCollections As Boolean, ByVal ByOccupations As Boolean, ByVal ByOccupationCollections As Boolean, ByVal ByGrades As Boolean, ByVal ByGradeCollection As Boolean, ByVal ByEmployeeType As Boolean, ByVal ByEmployeeTypeCollections As Boolean, ByVal ByEmployee As Boolean, ByVal ByEmployeeCollections As Boolean, ByVal FilePath As String) Implements IST.CreateBOIndemnityMappingGeneratedRulesExcelSheet
            Throw New NotImplementedException()
        End Sub

        Public Sub ImportBOIndemnityMappingRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal IndemnityMappingRulesView As List(Of Views.Setup.BackOffice.Mapping.Indemnity), ByVal Append As Boolean) Implements IST.ImportBOIndemnityMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOStatisticMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchType As String, ByVal RuleID As Integer) As BOStatisticMapping Implements IST.GetBOStatisticMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetBOStatisticMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchTypeCode As String) As List(Of Views.Setup.BackOffice.Mapping.Statistic) Implements IST.GetBOStatisticMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBOStatisticMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchTypeCode As String) As Integer Implements IST.GetNewBOStatisticMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetBOStaticVouchTypes(ByVal ClusterCode As String) As IQueryable(Of BOVouchType) Implements IST.GetBOStaticVouchTypes
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBOStatisticMappingRules(ByVal FirstBOStatisticMapping As BOStatisticMapping, ByVal SecondBOStatisticMapping As BOStatisticMapping) Implements IST.SwapBOStatisticMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOStatisticMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer, ByVal VouchTypeCode As String) Implements IST.DeleteBOStatisticMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOStatisticMapping(ByVal BOStatisticMappingView As Views.Setup.BackOffice.Mapping.Statistic) Implements IST.InsertBOStatisticMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOStatisticMapping(ByVal BOStatisticMappingView As Views.Setup.BackOffice.Mapping.Statistic) Implements IST.UpdateBOStatisticMapping
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOTicketMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOTicketMapping Implements IST.GetBOTicketMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetBOTicketMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.Ticket) Implements IST.GetBOTicketMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBOTicketMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBOTicketMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBOTicketMappingRules(ByVal FirstBOTicketMapping As BOTicketMapping, ByVal SecondBOTicketMapping As BOTicketMapping) Implements IST.SwapBOTicketMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOTicketMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteBOTicketMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOTicketMapping(ByVal BOTicketMappingView As Views.Setup.BackOffice.Mapping.Ticket) Implements IST.InsertBOTicketMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOTicketMapping(ByVal BOTicketMappingView As Views.Setup.BackOffice.Mapping.Ticket) Implements IST.UpdateBOTicketMapping
            Throw New NotImplementedException()
        End Sub

        Public Function GetBOVacationTypeMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As BOVacationTypeMapping Implements IST.GetBOVacationTypeMapping
            Throw New NotImplementedException()
        End Function

        Public Function GetBOVacationTypeMappingsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.BackOffice.Mapping.VacationType) Implements IST.GetBOVacationTypeMappingsView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewBOVacationTypeMappingRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewBOVacationTypeMappingRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub SwapBOVacationTypeMappingRules(ByVal FirstBOVacationTypeMapping As BOVacationTypeMapping, ByVal SecondBOVacationTypeMapping As BOVacationTypeMapping) Implements IST.SwapBOVacationTypeMappingRules
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteBOVacationTypeMapping(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteBOVacationTypeMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOVacationTypeMapping(ByVal BOVacationTypeMappingView As Views.Setup.BackOffice.Mapping.VacationType) Implements IST.InsertBOVacationTypeMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOVacationTypeMapping(ByVal BOVacationTypeMappingView As Views.Setup.BackOffice.Mapping.VacationType) Implements IST.UpdateBOVacationTypeMapping
            Throw New NotImplementedException()
        End Sub

        Public Function GetPropertyPreferencesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.PropertyPeferences Implements IST.GetPropertyPreferencesView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePropertyPreferences(ByVal PropertyPreferenceView As Views.Setup.Miscellaneous.PropertyPeferences) Implements IST.UpdatePropertyPreferences
            Throw New NotImplementedException()
        End Sub

        Public Function GetSqlProfilesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.SQLProfile) Implements IST.GetSqlProfilesView
            Throw New NotImplementedException()
        End Function

        Public Function GetSqlProfilesView() As List(Of Entities.Extensions.SystemViews.SQLProfile) Implements IST.GetSqlProfilesView
            Throw New NotImplementedException()
        End Function

        Public Function GetReportSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ReportSetup Implements IST.GetReportSetup
            Throw New NotImplementedException()
        End Function

        Public Function GetReportSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.ReportSetup Implements IST.GetReportSetupView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateReportSetup(ByVal ReportSetupView As Views.Setup.Miscellaneous.ReportSetup) Implements IST.UpdateReportSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetInputMasks(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of InputMask) Implements IST.GetInputMasks
            Throw New NotImplementedException()
        End Function

        Public Function GetInputMask(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal FieldCode As String) As InputMask Implements IST.GetInputMask
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateInputMask(ByRef InputMask As InputMask) Implements IST.UpdateInputMask
            Throw New NotImplementedException()
        End Sub

        Public Function GetAdminUnitLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LevelNumber As Integer) As AdminUnitLevel Implements IST.GetAdminUnitLevel
            Throw New NotImplementedException()
        End Function

        Public Sub InsertAdminUnitLevel(ByVal AdminUnitLevel As AdminUnitLevel) Implements IST.InsertAdminUnitLevel
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAdminUnitLevel(ByVal AdminUnitLevel As AdminUnitLevel) Implements IST.UpdateAdminUnitLevel
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteAdminUnitLevel(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LevelNumber As Integer) Implements IST.DeleteAdminUnitLevel
            Throw New NotImplementedException()
        End Sub

        Public Function GetHRSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.HRSetup Implements IST.GetHRSetupView
            Throw New NotImplementedException()
        End Function

        Public Function GetWarningCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetWarningCustomReportsView
            Throw New NotImplementedException()
        End Function

        Public Function GetRecognitionCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetRecognitionCustomReportsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateHRSetup(ByVal HRSetupView As Views.Setup.Miscellaneous.HRSetup) Implements IST.UpdateHRSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetPayrollSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Miscellaneous.PayrollSetup Implements IST.GetPayrollSetupView
            Throw New NotImplementedException()
        End Function

        Public Function GetPayslipCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetPayslipCustomReportsView
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationAdvancePaymentCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetVacationAdvancePaymentCustomReportsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePayrollSetup(ByVal PayrollSetupView As Views.Setup.Miscellaneous.PayrollSetup) Implements IST.UpdatePayrollSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetCluster(ByVal ClusterCode As String) As Cluster Implements IST.GetCluster
            Throw New NotImplementedException()
        End Function

        Public Function GetClusterPreferences(ByVal ClusterCode As String) As ClusterPreference Implements IST.GetClusterPreferences
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateClusterPreference(ByVal ClusterPreference As Entities.ClusterPreference) Implements IST.UpdateClusterPreference
            Throw New NotImplementedException()
        End Sub

        Public Function GetPasswordPolicySetup(ByVal ClusterCode As String) As PasswordPolicySetup Implements IST.GetPasswordPolicySetup
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePasswordPolicySetup(ByVal PasswordPolicySetup As PasswordPolicySetup) Implements IST.UpdatePasswordPolicySetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetSystemLexiconList(ByVal ClusterCode As String, ByVal LanguageCode As String) As List(Of Entities.Extensions.AnonymousTypes.SystemLexicon) Implements IST.GetSystemLexiconList
            Throw New NotImplementedException()
        End Function

        Public Function GetSystemLexiconItem(ByVal LexiconID As Integer) As Entities.SystemLexicon Implements IST.GetSystemLexiconItem
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSystemLexicon(ByVal SystemLexicon As Entities.SystemLexicon, ByVal Commit As Boolean) Implements IST.InsertSystemLexicon
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSystemLexicon(ByVal SystemLexicon As Entities.SystemLexicon, ByVal Commit As Boolean) Implements IST.UpdateSystemLexicon
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSystemLexicon(ByVal LexiconID As Integer, ByVal Commit As Boolean) Implements IST.DeleteSystemLexicon
            Throw New NotImplementedException()
        End Sub

        Public Function GetAuditLogTablesView(ByVal ClusterCode As String) As List(Of Views.Setup.Cluster.AuditLogTable) Implements IST.GetAuditLogTablesView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeAuditLogTablesView(ByVal ClusterCode As String) As List(Of Views.Setup.Cluster.AuditLogTable) Implements IST.GetEmployeeAuditLogTablesView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateAuditLogTables(ByVal AuditLogTablesList As List(Of Views.Setup.Cluster.AuditLogTable)) Implements IST.UpdateAuditLogTables
            Throw New NotImplementedException()
        End Sub

        Public Function GetTimekeepingInterfaces(ByVal ClusterCode As String) As IQueryable(Of TKInterface) Implements IST.GetTimekeepingInterfaces
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingInterfaceDataSourceItemsView(ByVal FullRecords As Boolean) As List(Of Views.Setup.General.DataSourceItem) Implements IST.GetTimeKeepingInterfaceDataSourceItemsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingInterfacesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.TimeKeepingInterface) Implements IST.GetTimeKeepingInterfacesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingInterfaceView(ByVal ClusterCode As String, ByVal InterfaceID As Integer) As Entities.Extensions.SystemViews.TimeKeepingInterface Implements IST.GetTimeKeepingInterfaceView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingInterfaceDetailsView(ByVal ClusterCode As String, ByVal InterfaceID As Integer) As List(Of TimeKeepingInterfaceDetails) Implements IST.GetTimeKeepingInterfaceDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingInterfaceLeavesView(ByVal ClusterCode As String, ByVal InterfaceID As Integer) As List(Of TimeKeepingInterfaceLeave) Implements IST.GetTimeKeepingInterfaceLeavesView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTimeKeepingInterface(ByVal TKInterfaceView As Entities.Extensions.SystemViews.TimeKeepingInterface, ByVal TKInterfaceDetails As List(Of TimeKeepingInterfaceDetails), ByVal TKInterfaceLeaves As List(Of TimeKeepingInterfaceLeave)) Implements IST.InsertTimeKeepingInterface
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTimeKeepingInterface(ByVal TKInterfaceView As Entities.Extensions.SystemViews.TimeKeepingInterface, ByVal TKInterfaceDetails As List(Of TimeKeepingInterfaceDetails), ByVal TKInterfaceLeaves As List(Of TimeKeepingInterfaceLeave)) Implements IST.UpdateTimeKeepingInterface
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTimeKeepingInterface(ByVal ClusterCode As String, ByVal InterfaceID As Integer) Implements IST.DeleteTimeKeepingInterface
            Throw New NotImplementedException()
        End Sub

        Public Function GetWorkFlowRequestSetups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WFRequestTypeSetup) Implements IST.GetWorkFlowRequestSetups
            Throw New NotImplementedException()
        End Function

        Public Function GetWorkFlowRequestTypeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestTypeID As Integer) As WFRequestTypeSetup Implements IST.GetWorkFlowRequestTypeSetup
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateWorkFlowRequestTypeSetup(ByVal WorkFlowRequestTypeSetup As WFRequestTypeSetup) Implements IST.UpdateWorkFlowRequestTypeSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetWFRequestTypeRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of RequestTypeRule) Implements IST.GetWFRequestTypeRulesView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewWFRequestTypeRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestTypeID As Integer) As Integer Implements IST.GetNewWFRequestTypeRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWFRequestTypeRule(ByVal WFRequestTypeRule As WFRequestTypeRule) Implements IST.InsertWFRequestTypeRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWFRequestTypeRule(ByVal WFRequestTypeRule As WFRequestTypeRule) Implements IST.UpdateWFRequestTypeRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWFRequestTypeRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RequestTypeID As Integer, ByVal RuleNumber As Integer) Implements IST.DeleteWFRequestTypeRule
            Throw New NotImplementedException()
        End Sub

        Public Function GetWorkflowSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As WorkflowSetup Implements IST.GetWorkflowSetupView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateWorkflowSetup(ByVal WorkflowSetupView As WorkflowSetup) Implements IST.UpdateWorkflowSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetWFEmailTemplates(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WFEmailTemplate) Implements IST.GetWFEmailTemplates
            Throw New NotImplementedException()
        End Function

        Public Function GetWFEmailTemplate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TemplateID As Integer) As WFEmailTemplate Implements IST.GetWFEmailTemplate
            Throw New NotImplementedException()
        End Function

        Public Function GetWFEmailTemplateDataSources(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.TemplateDataSource) Implements IST.GetWFEmailTemplateDataSources
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWFEmailTemplate(ByVal WFEmailTemplate As WFEmailTemplate) Implements IST.InsertWFEmailTemplate
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWFEmailTemplate(ByVal WFEmailTemplate As WFEmailTemplate) Implements IST.UpdateWFEmailTemplate
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWFEmailTemplate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TemplateID As Integer) Implements IST.DeleteWFEmailTemplate
            Throw New NotImplementedException()
        End Sub

        Public Function GetWFEmailTemplateRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of WFEmailTemplateRule) Implements IST.GetWFEmailTemplateRules
            Throw New NotImplementedException()
        End Function

        Public Function GetWFEmailTemplateRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As WFEmailTemplateRule Implements IST.GetWFEmailTemplateRule
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWFEmailTemplateRule(ByVal WFEmailTemplateRule As WFEmailTemplateRule) Implements IST.InsertWFEmailTemplateRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWFEmailTemplateRule(ByVal WFEmailTemplateRule As WFEmailTemplateRule) Implements IST.UpdateWFEmailTemplateRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWFEmailTemplateRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteWFEmailTemplateRule
            Throw New NotImplementedException()
        End Sub

        Public Function GetNewWFEmailTemplateRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewWFEmailTemplateRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub SwapWFEmailTemplateRules(ByVal FirstWFEmailTemplateRule As WFEmailTemplateRule, ByVal SecondWFEmailTemplateRule As WFEmailTemplateRule) Implements IST.SwapWFEmailTemplateRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetWFEmailRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of NotificationRule) Implements IST.GetWFEmailRulesView
            Throw New NotImplementedException()
        End Function

        Public Function GetWFEmailRuleView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As NotificationRule Implements IST.GetWFEmailRuleView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewWFEmailRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewWFEmailRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWFEmailRule(ByVal WFEmailRuleView As NotificationRule) Implements IST.InsertWFEmailRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWFEmailRule(ByVal WFEmailRuleView As NotificationRule) Implements IST.UpdateWFEmailRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWFEmailRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteWFEmailRule
            Throw New NotImplementedException()
        End Sub

        Public Sub SwapWFEmailRules(ByVal FirstWFEmailRule As NotificationRule, ByVal SecondWFEmailRule As NotificationRule) Implements IST.SwapWFEmailRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetWFSystemNotificationRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of NotificationRule) Implements IST.GetWFSystemNotificationRulesView
            Throw New NotImplementedException()
        End Function

        Public Function GetWFSystemNotificationRuleView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As NotificationRule Implements IST.GetWFSystemNotificationRuleView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewWFSystemNotificationRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewWFSystemNotificationRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertWFSystemNotificationRule(ByVal WFSystemNotificationRuleView As NotificationRule) Implements IST.InsertWFSystemNotificationRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWFSystemNotificationRule(ByVal WFSystemNotificationRuleView As NotificationRule) Implements IST.UpdateWFSystemNotificationRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteWFSystemNotificationRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteWFSystemNotificationRule
            Throw New NotImplementedException()
        End Sub

        Public Sub SwapWFSystemNotificationRules(ByVal FirstWFEmailRule As NotificationRule, ByVal SecondWFEmailRule As NotificationRule) Implements IST.SwapWFSystemNotificationRules
            Throw New NotImplementedException()
        End Sub

        Public Function GetWFNotificationRules(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal NotificationMethodID As Integer?) As IQueryable(Of WFNotificationRule) Implements IST.GetWFNotificationRules
            Throw New NotImplementedException()
        End Function

        Public Function GetRoles(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Role) Implements IST.GetRoles
            Throw New NotImplementedException()
        End Function

        Public Function GetRole(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RoleID As Integer) As Role Implements IST.GetRole
            Throw New NotImplementedException()
        End Function

        Public Sub InsertRole(ByVal Role As Role) Implements IST.InsertRole
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateRole(ByVal Role As Role) Implements IST.UpdateRole
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteRole(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RoleID As Integer) Implements IST.DeleteRole
            Throw New NotImplementedException()
        End Sub

        Public Function GetPermissionGroups(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PermissionGroup) Implements IST.GetPermissionGroups
            Throw New NotImplementedException()
        End Function

        Public Function GetPermissionGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GroupID As Integer) As PermissionGroup Implements IST.GetPermissionGroup
            Throw New NotImplementedException()
        End Function

        Public Sub InsertPermissionGroup(ByVal PermissionGroup As PermissionGroup) Implements IST.InsertPermissionGroup
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdatePermissionGroup(ByVal PermissionGroup As PermissionGroup) Implements IST.UpdatePermissionGroup
            Throw New NotImplementedException()
        End Sub

        Public Sub DeletePermissionGroup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal GroupID As Integer) Implements IST.DeletePermissionGroup
            Throw New NotImplementedException()
        End Sub

        Public Function GetUsers(ByVal ClusterCode As String) As IQueryable(Of User) Implements IST.GetUsers
            Throw New NotImplementedException()
        End Function

        Public Function GetUserByLoginName(ByVal ClusterCode As String, ByVal LoginName As String) As User Implements IST.GetUserByLoginName
            Throw New NotImplementedException()
        End Function

        Public Function GetUserPropertiesView(ByVal ClusterCode As String, ByVal UserID As Integer, ByVal LoginUserID As Integer) As List(Of Views.Setup.Security.UserProperty) Implements IST.GetUserPropertiesView
            Throw New NotImplementedException()
        End Function

        Public Function GetUserPropertyRolesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserPropertyRole) Implements IST.GetUserPropertyRolesView
            Throw New NotImplementedException()
        End Function

        Public Function GetUserEmployeeTypesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserEmployeeType) Implements IST.GetUserEmployeeTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetUserAdminUnitsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As List(Of Views.Setup.Security.UserAdminUnit) Implements IST.GetUserAdminUnitsView
            Throw New NotImplementedException()
        End Function

        Public Function GetUserPropertyMenuRightsString(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As String Implements IST.GetUserPropertyMenuRightsString
            Throw New NotImplementedException()
        End Function

        Public Function GetUserPropertyFlagsString(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As String Implements IST.GetUserPropertyFlagsString
            Throw New NotImplementedException()
        End Function

        Public Function GetUserPropertyMenuRightsByMenuIndex(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal MenuIndex As Integer) As Extensions.SystemViews.Rights.MenuRights Implements IST.GetUserPropertyMenuRightsByMenuIndex
            Throw New NotImplementedException()
        End Function

        Public Sub ValidateUserForLogin(ByVal ClusterCode As String, ByVal LoginName As String, ByVal LoginPassword As String) Implements IST.ValidateUserForLogin
            Throw New NotImplementedException()
        End Sub

        Public Sub ValidateUserForLogin(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginName As String, ByVal LoginPassword As String) Implements IST.ValidateUserForLogin
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertUser(ByVal User As User) Implements IST.InsertUser
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateUser(ByVal User As User) Implements IST.UpdateUser
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteUser(ByVal ClusterCode As String, ByVal UserID As Integer) Implements IST.DeleteUser
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateUserLastLoginDate(ByVal User As User) Implements IST.UpdateUserLastLoginDate
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeesSecurityMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.Employee.MainDetails) Implements IST.GetEmployeesSecurityMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeesFromOtherPropertiesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.MainDetails) Implements IST.GetAuthorizedEmployeesFromOtherPropertiesMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateEmployeeSecurityMainDetails(ByVal EmployeeSecurityMainDetailsView As Views.Setup.Security.Employee.MainDetails) Implements IST.UpdateEmployeeSecurityMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAuthorizedEmployeeMainDetails(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal AuthorizedOnPropertyCode As String, ByVal GroupID As Integer) Implements IST.UpdateAuthorizedEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Function ResetEmployeesPasswords(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeesNumbers As List(Of String)) As List(Of Views.Setup.Security.Employee.MainDetails) Implements IST.ResetEmployeesPasswords
            Throw New NotImplementedException()
        End Function

        Public Sub UnBlockEmployeesPassword(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeesNumbers As List(Of String)) Implements IST.UnBlockEmployeesPassword
            Throw New NotImplementedException()
        End Sub

        Public Sub AuthorizeEmployees(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumbers As List(Of String), ByVal AuthorizedOnPropertyCode As String, ByVal GroupID As Integer) Implements IST.AuthorizeEmployees
            Throw New NotImplementedException()
        End Sub

        Public Sub UnAuthorizeEmployees(ByVal Employees As List(Of Views.HR.EmployeeProfile.BasicDetails), ByVal AuthorizedOnPropertyCode As String) Implements IST.UnAuthorizeEmployees
            Throw New NotImplementedException()
        End Sub

        Public Function IsAuthorizedEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Boolean Implements IST.IsAuthorizedEmployee
            Throw New NotImplementedException()
        End Function

        Public Function GetNonAuthorizedEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements IST.GetNonAuthorizedEmployees
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.MainDetails) Implements IST.GetAuthorizedEmployeesMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeeMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String) As Views.Setup.Security.AuthorizedEmployee.MainDetails Implements IST.GetAuthorizedEmployeeMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeesMainDetailsViewForPermissions(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.MainDetails) Implements IST.GetAuthorizedEmployeesMainDetailsViewForPermissions
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeePropertiesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoginEmployeeNumber As String) As List(Of Views.Setup.Security.AuthorizedEmployee.Property) Implements IST.GetAuthorizedEmployeePropertiesView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeRightsView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As Views.Setup.Security.AuthorizedEmployee.Rights Implements IST.GetEmployeeRightsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeeRolesView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.Role) Implements IST.GetAuthorizedEmployeeRolesView
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeeAdminUnitsView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.AdminUnit) Implements IST.GetAuthorizedEmployeeAdminUnitsView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeMenuRightsStringForLogin(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As String Implements IST.GetEmployeeMenuRightsStringForLogin
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeFlagsStringForLogin(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As String Implements IST.GetEmployeeFlagsStringForLogin
            Throw New NotImplementedException()
        End Function

        Public Function GetAuthorizedEmployeeLinkedEmployeeTypesView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.EmployeeType) Implements IST.GetAuthorizedEmployeeLinkedEmployeeTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeMenuRightsByMenuIndex(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String, ByVal MenuIndex As Integer) As Extensions.SystemViews.Rights.MenuRights Implements IST.GetEmployeeMenuRightsByMenuIndex
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeActiveRoles(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of Entities.EmployeeRole) Implements IST.GetEmployeeActiveRoles
            Throw New NotImplementedException()
        End Function

        Public Sub ValidateEmployeeForLogin(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String, ByVal LoginPassword As String) Implements IST.ValidateEmployeeForLogin
            Throw New NotImplementedException()
        End Sub

        Public Sub ChangeEmployeePassword(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal OldPassword As String, ByVal NewPassword As String) Implements IST.ChangeEmployeePassword
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails) Implements IST.InsertAuthorizedEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeePermissions(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal Roles As List(Of Views.Setup.Security.AuthorizedEmployee.Role)) Implements IST.UpdateEmployeePermissions
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAuthorizedEmployeePermissions(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String, ByVal MenuRights As String, ByVal Flags As String, ByVal Roles As List(Of Views.Setup.Security.AuthorizedEmployee.Role), ByVal EmployeeTypes As List(Of Views.Setup.Security.AuthorizedEmployee.EmployeeType), ByVal AdminUnits As List(Of Views.Setup.Security.AuthorizedEmployee.AdminUnit)) Implements IST.UpdateAuthorizedEmployeePermissions
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteAuthorizedEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String) Implements IST.DeleteAuthorizedEmployee
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails) Implements IST.UpdateAuthorizedEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Function GetBloodTypes(ByVal ClusterCode As String) As IQueryable(Of BloodType) Implements IST.GetBloodTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetUsedBOVouchTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVouchType) Implements IST.GetUsedBOVouchTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetBOStatesticalVoucherTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVouchType) Implements IST.GetBOStatesticalVoucherTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetCountries(ByVal ClusterCode As String) As IQueryable(Of Country) Implements IST.GetCountries
            Throw New NotImplementedException()
        End Function

        Public Function GetCountry(ByVal ClusterCode As String, ByVal CountryCode As String) As Country Implements IST.GetCountry
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrencies(ByVal ClusterCode As String) As IQueryable(Of Currency) Implements IST.GetCurrencies
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrency(ByVal ClusterCode As String, ByVal CurrencyCode As String) As Currency Implements IST.GetCurrency
            Throw New NotImplementedException()
        End Function

        Public Function GetDependantRelations(ByVal ClusterCode As String) As IQueryable(Of DependantRelation) Implements IST.GetDependantRelations
            Throw New NotImplementedException()
        End Function

        Public Function GetDependantTypes(ByVal ClusterCode As String) As IQueryable(Of DependantType) Implements IST.GetDependantTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetGenders(ByVal ClusterCode As String) As IQueryable(Of Gender) Implements IST.GetGenders
            Throw New NotImplementedException()
        End Function

        Public Function GetMaritalStates(ByVal ClusterCode As String) As IQueryable(Of MaritalState) Implements IST.GetMaritalStates
            Throw New NotImplementedException()
        End Function

        Public Function GetMaritalState(ByVal ClusterCode As String, ByVal MaritalStateCode As String) As MaritalState Implements IST.GetMaritalState
            Throw New NotImplementedException()
        End Function

        Public Function GetContractMaritalStates(ByVal ClusterCode As String) As IQueryable(Of MaritalState) Implements IST.GetContractMaritalStates
            Throw New NotImplementedException()
        End Function

        Public Function GetMonthDaysModes(ByVal ClusterCode As String) As IQueryable(Of MonthDaysMode) Implements IST.GetMonthDaysModes
            Throw New NotImplementedException()
        End Function

        Public Function GetPaymentDurations(ByVal ClusterCode As String) As IQueryable(Of PaymentDuration) Implements IST.GetPaymentDurations
            Throw New NotImplementedException()
        End Function

        Public Function GetPayrollCalculationModes(ByVal ClusterCode As String) As IQueryable(Of PayrollCalculationMode) Implements IST.GetPayrollCalculationModes
            Throw New NotImplementedException()
        End Function

        Public Function GetShiftModes(ByVal ClusterCode As String) As IQueryable(Of TKShiftMode) Implements IST.GetShiftModes
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationCostModes(ByVal ClusterCode As String) As IQueryable(Of VacationCostMode) Implements IST.GetVacationCostModes
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestActors(ByVal ClusterCode As String) As IQueryable(Of WFRequestActor) Implements IST.GetWFRequestActors
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestIndirectActors(ByVal ClusterCode As String) As IQueryable(Of WFRequestIndirectActor) Implements IST.GetWFRequestIndirectActors
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestIndirectActor(ByVal ClusterCode As String, ByVal IndirectActorID As Integer) As WFRequestIndirectActor Implements IST.GetWFRequestIndirectActor
            Throw New NotImplementedException()
        End Function

        Public Function GetOutboundInterfaceTypes(ByVal ClusterCode As String) As IQueryable(Of ExternalInterfaceType) Implements IST.GetOutboundInterfaceTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetEventCategories(ByVal ClusterCode As String) As IQueryable(Of EventCategory) Implements IST.GetEventCategories
            Throw New NotImplementedException()
        End Function

        Public Function GetUsedEventCategories(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventCategory) Implements IST.GetUsedEventCategories
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestEventTypes(ByVal ClusterCode As String) As IQueryable(Of WFRequestEventType) Implements IST.GetWFRequestEventTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestEventType(ByVal ClusterCode As String, ByVal EventTypeID As Integer) As WFRequestEventType Implements IST.GetWFRequestEventType
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestStates(ByVal ClusterCode As String) As IQueryable(Of WFRequestState) Implements IST.GetWFRequestStates
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestState(ByVal ClusterCode As String, ByVal StateCode As String) As WFRequestState Implements IST.GetWFRequestState
            Throw New NotImplementedException()
        End Function

        Public Function GetWFReqeustTypes(ByVal ClusterCode As String) As IQueryable(Of WFRequestType) Implements IST.GetWFReqeustTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetServiceYearsTypesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.ServiceYearsType) Implements IST.GetServiceYearsTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTextEncodingTypesView(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.TextEncodingType) Implements IST.GetTextEncodingTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetCalendarTypesView(ByVal ClusterCode As String) As List(Of CalendarType) Implements IST.GetCalendarTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeStates(ByVal ClusterCode As String, ByVal IncludeRecruited As Boolean) As IQueryable(Of EmployeeState) Implements IST.GetEmployeeStates
            Throw New NotImplementedException()
        End Function

        Public Function GetTKDeviceTypes(ByVal ClusterCode As String) As IQueryable(Of TKDeviceType) Implements IST.GetTKDeviceTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetDesignations(ByVal ClusterCode As String) As IQueryable(Of Designation) Implements IST.GetDesignations
            Throw New NotImplementedException()
        End Function

        Public Function GetDesignation(ByVal ClusterCode As String, ByVal DesignationID As Integer) As Designation Implements IST.GetDesignation
            Throw New NotImplementedException()
        End Function

        Public Function GetNotificationMethods(ByVal ClusterCode As String) As IQueryable(Of NotificationMethod) Implements IST.GetNotificationMethods
            Throw New NotImplementedException()
        End Function

        Public Function GetSystemCollection(ByVal ClusterCode As String, ByVal CollectionID As Integer) As SystemCollection Implements IST.GetSystemCollection
            Throw New NotImplementedException()
        End Function

        Public Sub InsertSystemCollection(ByVal SystemCollection As SystemCollection) Implements IST.InsertSystemCollection
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateSystemCollection(ByVal SystemCollection As SystemCollection) Implements IST.UpdateSystemCollection
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteSystemCollection(ByVal SystemCollection As SystemCollection) Implements IST.DeleteSystemCollection
            Throw New NotImplementedException()
        End Sub

        Public Function GetAdminUnitsWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetAdminUnitsWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeTypesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetEmployeeTypesWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetGradesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetGradesWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupationsWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetOccupationsWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetRolesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetRolesWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestActorsWithSystemCollections(ByVal ClusterCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetWFRequestActorsWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationTypesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetVacationTypesWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetWFRequestIndirectActorsWithSystemCollections(ByVal ClusterCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetWFRequestIndirectActorsWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesWithSystemCollections(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.General.Item_Collection) Implements IST.GetEmployeesWithSystemCollections
            Throw New NotImplementedException()
        End Function

        Public Function GetScouterSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.Scouter.ScouterSetup Implements IST.GetScouterSetupView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateScouterSetup(ByVal ScouterSetupView As Views.Setup.Scouter.ScouterSetup) Implements IST.UpdateScouterSetup
            Throw New NotImplementedException()
        End Sub

        Public Function GetScouterLeaveTypesView(ByVal ClusterCode As String) As List(Of Views.Setup.Scouter.LeaveType) Implements IST.GetScouterLeaveTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetScouterLeaveTypeView(ByVal ClusterCode As String, ByVal LeaveTypeID As Integer) As Views.Setup.Scouter.LeaveType Implements IST.GetScouterLeaveTypeView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertScouterLeaveType(ByVal ScouterLeaveTypeView As Views.Setup.Scouter.LeaveType) Implements IST.InsertScouterLeaveType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateScouterLeaveType(ByVal ScouterLeaveTypeView As Views.Setup.Scouter.LeaveType) Implements IST.UpdateScouterLeaveType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteScouterLeaveType(ByVal ClusterCode As String, ByVal LeaveTypeID As Integer) Implements IST.DeleteScouterLeaveType
            Throw New NotImplementedException()
        End Sub

        Public Function GetTKLocations(ByVal ClusterCode As String) As IQueryable(Of TKLocation) Implements IST.GetTKLocations
            Throw New NotImplementedException()
        End Function

        Public Function GetTimekeepingLocationsView(ByVal ClusterCode As String) As List(Of Views.Setup.Scouter.Location) Implements IST.GetTimekeepingLocationsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimekeepingLocationView(ByVal ClusterCode As String, ByVal LocationID As Integer) As Views.Setup.Scouter.Location Implements IST.GetTimekeepingLocationView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimekeepingLocationPropertiesView(ByVal ClusterCode As String, ByVal LocationID As Integer) As List(Of Views.Setup.Scouter.LocationProperty) Implements IST.GetTimekeepingLocationPropertiesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimekeepingLocationAutoPostTimesView(ByVal ClusterCode As String, ByVal LocationID As Integer) As List(Of Views.Setup.Scouter.LocationAutoPostTime) Implements IST.GetTimekeepingLocationAutoPostTimesView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTimekeepingLocation(ByVal LocationView As Views.Setup.Scouter.Location, ByVal LocationPropertiesView As List(Of Views.Setup.Scouter.LocationProperty), ByVal LocationAutoPostimesView As List(Of Views.Setup.Scouter.LocationAutoPostTime)) Implements IST.InsertTimekeepingLocation
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTimekeepingLocation(ByVal LocationView As Views.Setup.Scouter.Location, ByVal LocationPropertiesView As List(Of Views.Setup.Scouter.LocationProperty), ByVal LocationAutoPostimesView As List(Of Views.Setup.Scouter.LocationAutoPostTime)) Implements IST.UpdateTimekeepingLocation
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTimekeepingLocation(ByVal ClusterCode As String, ByVal LocationID As Integer) Implements IST.DeleteTimekeepingLocation
            Throw New NotImplementedException()
        End Sub

        Public Function GetTimeKeepingDevicesView(ByVal ClusterCode As String) As List(Of Views.Setup.Scouter.Device) Implements IST.GetTimeKeepingDevicesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingDeviceExcludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeviceNumber As Integer) As List(Of Views.Setup.Scouter.DeviceEmployee) Implements IST.GetTimeKeepingDeviceExcludedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingDeviceIncludedEmployeesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal DeviceNumber As Integer) As List(Of Views.Setup.Scouter.DeviceEmployee) Implements IST.GetTimeKeepingDeviceIncludedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingDeviceDirections(ByVal ClusterCode As String, ByVal DeviceTypeCode As String, ForEntry As Boolean) As IQueryable(Of TKDirection) Implements IST.GetTimeKeepingDeviceDirections
            Throw New NotImplementedException()
        End Function

        Public Function GetTimeKeepingDeviceLeaveKeysView(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) As List(Of Views.Setup.Scouter.DeviceLeaveKey) Implements IST.GetTimeKeepingDeviceLeaveKeysView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTimeKeepingDevice(ByVal DeviceView As Views.Setup.Scouter.Device, ByVal DeviceEmployees As List(Of Views.Setup.Scouter.DeviceEmployee), ByVal DeviceLeaveKeys As List(Of Views.Setup.Scouter.DeviceLeaveKey)) Implements IST.InsertTimeKeepingDevice
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTimeKeepingDevice(ByVal DeviceView As Views.Setup.Scouter.Device, ByVal DeviceEmployees As List(Of Views.Setup.Scouter.DeviceEmployee), ByVal DeviceLeaveKeys As List(Of Views.Setup.Scouter.DeviceLeaveKey)) Implements IST.UpdateTimeKeepingDevice
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTimeKeepingDevice(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) Implements IST.DeleteTimeKeepingDevice
            Throw New NotImplementedException()
        End Sub

        Public Function GetBankExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.ExternalInterface) Implements IST.GetBankExternalInterfaces
            Throw New NotImplementedException()
        End Function

        Public Function GetOutboundInterfacesMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.ExternalInterface.Outbound.MainDetails) Implements IST.GetOutboundInterfacesMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetOutboundInterfacesMainDetailsViewByInterfaceType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceTypeCode As String) As List(Of Views.Setup.ExternalInterface.Outbound.MainDetails) Implements IST.GetOutboundInterfacesMainDetailsViewByInterfaceType
            Throw New NotImplementedException()
        End Function

        Public Function GetOutboundInterfaceMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As Views.Setup.ExternalInterface.Outbound.MainDetails Implements IST.GetOutboundInterfaceMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetOutboundInterfaceLinesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As List(Of Views.Setup.ExternalInterface.Outbound.Line) Implements IST.GetOutboundInterfaceLinesView
            Throw New NotImplementedException()
        End Function

        Public Function GetPreviewOutboundInterfaceText(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) As String Implements IST.GetPreviewOutboundInterfaceText
            Throw New NotImplementedException()
        End Function

        Public Sub InsertOutboundInterfaceMainDetails(ByVal OutboundInterfaceMainDetailsView As Views.Setup.ExternalInterface.Outbound.MainDetails) Implements IST.InsertOutboundInterfaceMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateOutboundInterfaceMainDetails(ByVal OutboundInterfaceMainDetailsView As Views.Setup.ExternalInterface.Outbound.MainDetails) Implements IST.UpdateOutboundInterfaceMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateOutboundInterfaceLines(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal InterfaceLines As List(Of Views.Setup.ExternalInterface.Outbound.Line)) Implements IST.UpdateOutboundInterfaceLines
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteOutboundInterface(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String) Implements IST.DeleteOutboundInterface
            Throw New NotImplementedException()
        End Sub

        Public Function GetOutboundInterfaceDataSources(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceTypeCode As String) As List(Of Views.Setup.General.TemplateDataSource) Implements IST.GetOutboundInterfaceDataSources
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateOutboundInterfaceLine(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal InterfaceLine As Views.Setup.ExternalInterface.Outbound.Line) Implements IST.UpdateOutboundInterfaceLine
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertOutboundInterfaceLine(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal InterfaceLine As Views.Setup.ExternalInterface.Outbound.Line) Implements IST.InsertOutboundInterfaceLine
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteOutboundInterfaceLine(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal LinePosition As Integer, ByVal LineType As String) Implements IST.DeleteOutboundInterfaceLine
            Throw New NotImplementedException()
        End Sub

        Public Function GetNewLinePosition(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal LineType As String) As Integer Implements IST.GetNewLinePosition
            Throw New NotImplementedException()
        End Function

        Public Function GetInterfaceLineTypes(ByVal ClusterCode As String) As List(Of Entities.Extensions.SystemViews.InterfaceLineType) Implements IST.GetInterfaceLineTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetVoucherExternalInterfaces(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Entities.ExternalInterface) Implements IST.GetVoucherExternalInterfaces
            Throw New NotImplementedException()
        End Function

        Public Function GetVoucherCommandText() As String Implements IST.GetVoucherCommandText
            Throw New NotImplementedException()
        End Function

        Public Sub CreateBOVoucherExternalInterfaceFile(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InterfaceCode As String, ByVal FileName As String, ByVal PayMonth As String, ByVal CurrencyCode As String, ByVal VoucherTypeCode As String, ByVal ExportInLocalCurrency As Boolean, ByVal Append As Boolean) Implements IST.CreateBOVoucherExternalInterfaceFile
            Throw New NotImplementedException()
        End Sub

        Public Function GetEventTypesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Events.EventType) Implements IST.GetEventTypesView
            Throw New NotImplementedException()
        End Function

        Public Function GetEventTypeView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventTypeID As Integer) As Views.Setup.Events.EventType Implements IST.GetEventTypeView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertEventType(ByVal EventType As Views.Setup.Events.EventType) Implements IST.InsertEventType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEventType(ByVal EventType As Views.Setup.Events.EventType) Implements IST.UpdateEventType
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEventType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventTypeID As Integer) Implements IST.DeleteEventType
            Throw New NotImplementedException()
        End Sub

        Public Function GetEventRulesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Events.EventRule) Implements IST.GetEventRulesView
            Throw New NotImplementedException()
        End Function

        Public Function GetEventRuleView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) As Views.Setup.Events.EventRule Implements IST.GetEventRuleView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewEventRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer) As Integer Implements IST.GetNewEventRuleNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertEventRule(ByVal EventRule As Views.Setup.Events.EventRule) Implements IST.InsertEventRule
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEventRule(ByVal EventRule As Views.Setup.Events.EventRule) Implements IST.UpdateEventRule
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEventRule(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal RuleID As Integer) Implements IST.DeleteEventRule
            Throw New NotImplementedException()
        End Sub

        Public Function GetEventRuleNotifications(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer, ByVal RuleID As Integer) As IQueryable(Of EventRuleNotification) Implements IST.GetEventRuleNotifications
            Throw New NotImplementedException()
        End Function

        Public Function GetEventRuleNotificationsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer, ByVal RuleID As Integer) As List(Of Views.Setup.Events.EventRuleNotification) Implements IST.GetEventRuleNotificationsView
            Throw New NotImplementedException()
        End Function

        Public Function GetEventRuleNotificationView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal NotificationID As Integer) As Views.Setup.Events.EventRuleNotification Implements IST.GetEventRuleNotificationView
            Throw New NotImplementedException()
        End Function

        Public Function GetNewEventRuleNotificationNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EventCategoryID As Integer, ByVal RuleID As Integer) As Integer Implements IST.GetNewEventRuleNotificationNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertEventRuleNotification(ByVal Notification As Views.Setup.Events.EventRuleNotification) Implements IST.InsertEventRuleNotification
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEventRuleNotification(ByVal Notification As Views.Setup.Events.EventRuleNotification) Implements IST.UpdateEventRuleNotification
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEventRuleNotification(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal NotificationID As Integer) Implements IST.DeleteEventRuleNotification
            Throw New NotImplementedException()
        End Sub

        Public Function CreateEmployeeSheetBasicDetailsView(ByVal Employee As Employee, ByVal PayMonth As String) As Payroll.Sheets.BasicDetails Implements IST.CreateEmployeeSheetBasicDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateOpenPayrollMonthsVacationPeriodDates(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Commit As Boolean) Implements IST.UpdateOpenPayrollMonthsVacationPeriodDates
            Throw New NotImplementedException()
        End Sub

        Public Sub CreateStartingPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayrollMonth As String, ByVal FirstDate As Date, ByVal LastDate As Date, ByVal StartDate As Date, ByVal EndDate As Date) Implements IST.CreateStartingPayrollMonth
            Throw New NotImplementedException()
        End Sub

        Public Function GetClosedPayrollMonths(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PayrollMonth) Implements IST.GetClosedPayrollMonths
            Throw New NotImplementedException()
        End Function

        Public Function IsFutureMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As Boolean Implements IST.IsFutureMonth
            Throw New NotImplementedException()
        End Function

        Public Sub PopulateWFRequestEventAndEmployeeNotifications(ByVal WFRequest As WFRequest, ByVal Signature As WFRequestSignature, ByVal EventTypeID As Integer, ByVal ChangedRequestStateFrom As String, ByVal ChangedRequestStateTo As String, ByVal ToEmployee As Employee, ByVal Commit As Boolean, ByVal FromEmployeePropertyCode As String, ByVal FromEmployeeNumber As String, ByVal ForwardFromEmployee As Employee) Implements IST.PopulateWFRequestEventAndEmployeeNotifications
            Throw New NotImplementedException()
        End Sub

        Public Function GetCustomReportsView(ByVal ClusterCode As String) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetCustomReportsView
            Throw New NotImplementedException()
        End Function

        Public Function GetCustomReportsViewByReportOrientation(ByVal ClusterCode As String, ByVal Orientation As Constants.ReportOrientation) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetCustomReportsViewByReportOrientation
            Throw New NotImplementedException()
        End Function

        Public Function GetCustomReportsViewByRequestType(ByVal ClusterCode As String, ByVal RequestTypeID As Integer) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetCustomReportsViewByRequestType
            Throw New NotImplementedException()
        End Function

        Public Function GetCustomReportsViewByTemplateReportIndex(ByVal ClusterCode As String, ByVal TemplateReportIndex As Integer) As List(Of Views.Setup.Report.Custom.Report) Implements IST.GetCustomReportsViewByTemplateReportIndex
            Throw New NotImplementedException()
        End Function

        Public Sub InsertCustomReport(ByVal ClusterCode As String, ByVal ReportName As String, ByVal ReportMRT As Byte(), ByVal TemplateReportIndex As Integer) Implements IST.InsertCustomReport
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateCustomReport(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal ReportName As String, ByVal ReportMRT As Byte()) Implements IST.UpdateCustomReport
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteCustomReport(ByVal ClusterCode As String, ByVal ReportID As Integer) Implements IST.DeleteCustomReport
            Throw New NotImplementedException()
        End Sub

        Public Function GetCustomReportComputedFieldView(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldID As Integer) As ComputedField Implements IST.GetCustomReportComputedFieldView
            Throw New NotImplementedException()
        End Function

        Public Function GetCustomReportComputedFieldDataSources(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ReportID As Integer) As List(Of Views.Setup.General.TemplateDataSource) Implements IST.GetCustomReportComputedFieldDataSources
            Throw New NotImplementedException()
        End Function

        Public Function GetCustomReportFields(ByVal ClusterCode As String, ByVal ReportID As Integer) As List(Of Views.Setup.Report.Custom.Field) Implements IST.GetCustomReportFields
            Throw New NotImplementedException()
        End Function

        Public Sub InsertCustomReportComputedField(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldName As String, ByVal Expression As String, ByVal FieldPosition As String, ByVal Visible As Boolean) Implements IST.InsertCustomReportComputedField
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateCustomReportComputedField(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldID As Integer, ByVal FieldName As String, ByVal Expression As String, ByVal FieldPosition As String, ByVal Visible As Boolean) Implements IST.UpdateCustomReportComputedField
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteCustomReportComputedField(ByVal ClusterCode As String, ByVal ReportID As Integer, ByVal FieldID As Integer) Implements IST.DeleteCustomReportComputedField
            Throw New NotImplementedException()
        End Sub

        Public Function GetTrainingInstitutesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.Institute) Implements IST.GetTrainingInstitutesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingInstituteView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InstituteCode As String) As Views.Setup.Training.Institute Implements IST.GetTrainingInstituteView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTrainingInstitute(ByVal InstituteView As Views.Setup.Training.Institute) Implements IST.InsertTrainingInstitute
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTrainingInstitute(ByVal InstituteView As Views.Setup.Training.Institute) Implements IST.UpdateTrainingInstitute
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTrainingInstitute(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal InstituteCode As String) Implements IST.DeleteTrainingInstitute
            Throw New NotImplementedException()
        End Sub

        Public Function GetTrainingOverallEvaluationsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.OverallEvaluation) Implements IST.GetTrainingOverallEvaluationsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingOverallEvaluationView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OverallEvaluationCode As String) As Views.Setup.Training.OverallEvaluation Implements IST.GetTrainingOverallEvaluationView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTrainingOverallEvaluation(ByVal OverallEvaluationView As Views.Setup.Training.OverallEvaluation) Implements IST.InsertTrainingOverallEvaluation
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTrainingOverallEvaluation(ByVal OverallEvaluationView As Views.Setup.Training.OverallEvaluation) Implements IST.UpdateTrainingOverallEvaluation
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTrainingOverallEvaluation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OverallEvaluationCode As String) Implements IST.DeleteTrainingOverallEvaluation
            Throw New NotImplementedException()
        End Sub

        Public Function GetTrainingSubjectsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.Subject) Implements IST.GetTrainingSubjectsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingSubjectView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SubjectID As Integer) As Views.Setup.Training.Subject Implements IST.GetTrainingSubjectView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTrainingSubject(ByVal SubjectView As Views.Setup.Training.Subject) Implements IST.InsertTrainingSubject
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTrainingSubject(ByVal SubjectView As Views.Setup.Training.Subject) Implements IST.UpdateTrainingSubject
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTrainingSubject(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SubjectID As Integer) Implements IST.DeleteTrainingSubject
            Throw New NotImplementedException()
        End Sub

        Public Function GetTrainingCostItems(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TRCostItem) Implements IST.GetTrainingCostItems
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingCostItemsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.CostItem) Implements IST.GetTrainingCostItemsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingCostItemView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ItemCode As String) As Views.Setup.Training.CostItem Implements IST.GetTrainingCostItemView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTrainingCostItem(ByVal CostItemView As Views.Setup.Training.CostItem) Implements IST.InsertTrainingCostItem
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTrainingCostItem(ByVal CostItemView As Views.Setup.Training.CostItem) Implements IST.UpdateTrainingCostItem
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTrainingCostItem(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ItemCode As String) Implements IST.DeleteTrainingCostItem
            Throw New NotImplementedException()
        End Sub

        Public Function GetTrainingCourseStatesView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.CourseState) Implements IST.GetTrainingCourseStatesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingCourseStateView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StateCode As String) As Views.Setup.Training.CourseState Implements IST.GetTrainingCourseStateView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTrainingCourseState(ByVal CourseStateView As Views.Setup.Training.CourseState) Implements IST.InsertTrainingCourseState
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTrainingCourseState(ByVal CourseStateView As Views.Setup.Training.CourseState) Implements IST.UpdateTrainingCourseState
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTrainingCourseState(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StateCode As String) Implements IST.DeleteTrainingCourseState
            Throw New NotImplementedException()
        End Sub

        Public Function GetTrainingTutorsView(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.Setup.Training.Tutor) Implements IST.GetTrainingTutorsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTrainingTutorView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TutorCode As String) As Views.Setup.Training.Tutor Implements IST.GetTrainingTutorView
            Throw New NotImplementedException()
        End Function

        Public Sub InsertTrainingTutor(ByVal TutorView As Views.Setup.Training.Tutor) Implements IST.InsertTrainingTutor
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTrainingTutor(ByVal TutorView As Views.Setup.Training.Tutor) Implements IST.UpdateTrainingTutor
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteTrainingTutor(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TutorCode As String) Implements IST.DeleteTrainingTutor
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAgeGroup(ByVal AgeGroup As AgeGroup) Implements IST.UpdateAgeGroup
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateUnitOccupation(ByRef UnitOccupation As UnitOccupation, ByVal Commit As Boolean) Implements IST.UpdateUnitOccupation
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveBatchGridChanges(ByVal Commit As Boolean) Implements IST.SaveBatchGridChanges
            Throw New NotImplementedException()
        End Sub

        Public Function GetSystemLexicons(ByVal ClusterCode As String, ByVal LanguageCode As String) As IQueryable(Of Entities.SystemLexicon) Implements IST.GetSystemLexicons
            Throw New NotImplementedException()
        End Function

        Public Function GetSystemLexicon(ByVal ClusterCode As String, ByVal LanguageCode As String, ByVal LexiconID As String) As Entities.SystemLexicon Implements IST.GetSystemLexicon
            Throw New NotImplementedException()
        End Function

        Public Sub DeleteSystemLexicon(ByRef SystemLexicon As Entities.SystemLexicon, ByVal Commit As Boolean) Implements IST.DeleteSystemLexicon
            Throw New NotImplementedException()
        End Sub

        Public Function GetCountries() As IQueryable(Of Country) Implements IST.GetCountries
            Throw New NotImplementedException()
        End Function

        Public Function GetCountry(ByVal CountryCode As String) As Country Implements IST.GetCountry
            Throw New NotImplementedException()
        End Function

        Public Function GetCountriesByClusterCode(ByVal ClusterCode As String) As IQueryable(Of Country) Implements IST.GetCountriesByClusterCode
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrencies() As IQueryable(Of Currency) Implements IST.GetCurrencies
            Throw New NotImplementedException()
        End Function

        Public Sub InsertAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails, ByVal PropertiesList As List(Of Views.Setup.Security.AuthorizedEmployee.Property)) Implements IST.InsertAuthorizedEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateAuthorizedEmployeeMainDetails(ByVal MainDetailsView As Views.Setup.Security.AuthorizedEmployee.MainDetails, ByVal PropertiesList As List(Of Views.Setup.Security.AuthorizedEmployee.Property)) Implements IST.UpdateAuthorizedEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteAuthorizedEmployee(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String) Implements IST.DeleteAuthorizedEmployee
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOAllowanceMapping(ByVal BOAllowanceMapping As BOAllowanceMapping) Implements IST.InsertBOAllowanceMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOAllowanceMapping(ByVal BOAllowanceMapping As BOAllowanceMapping) Implements IST.UpdateBOAllowanceMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBODeductionMapping(ByVal BODeductionMapping As BODeductionMapping) Implements IST.InsertBODeductionMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBODeductionMapping(ByVal BODeductionMapping As BODeductionMapping) Implements IST.UpdateBODeductionMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBODueSalaryMapping(ByVal BODueSalaryMapping As BODueSalaryMapping) Implements IST.InsertBODueSalaryMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBODueSalaryMapping(ByVal BODueSalaryMapping As BODueSalaryMapping) Implements IST.UpdateBODueSalaryMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOIndemnityMapping(ByVal BOIndemnityMapping As BOIndemnityMapping) Implements IST.InsertBOIndemnityMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOIndemnityMapping(ByVal BOIndemnityMapping As BOIndemnityMapping) Implements IST.UpdateBOIndemnityMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOStatisticMapping(ByVal BOStatisticMapping As BOStatisticMapping) Implements IST.InsertBOStatisticMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOStatisticMapping(ByVal BOStatisticMapping As BOStatisticMapping) Implements IST.UpdateBOStatisticMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOTicketMapping(ByVal BOTicketMapping As BOTicketMapping) Implements IST.InsertBOTicketMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOTicketMapping(ByVal BOTicketMapping As BOTicketMapping) Implements IST.UpdateBOTicketMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertBOVacationTypeMapping(ByVal BOVacationTypeMapping As BOVacationTypeMapping) Implements IST.InsertBOVacationTypeMapping
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateBOVacationTypeMapping(ByVal BOVacationTypeMapping As BOVacationTypeMapping) Implements IST.UpdateBOVacationTypeMapping
            Throw New NotImplementedException()
        End Sub

        Public Function GetNonAuthorizedEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements IST.GetNonAuthorizedEmployees
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateMainSetup(ByVal MainSetup As MainSetup) Implements IST.UpdateMainSetup
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertProperty(ByRef TheProperty As Entities.Property, ByVal LoginUserID As Integer) Implements IST.InsertProperty
            Throw New NotImplementedException()
        End Sub

        Public Function GetAuthorizedEmployeeMainDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Views.Setup.Security.AuthorizedEmployee.MainDetails Implements IST.GetAuthorizedEmployeeMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetOutboundInterfaceDataSources(ByVal ClusterCode As String, ByVal InterfaceTypeCode As String) As List(Of Views.Setup.General.TemplateDataSource) Implements IST.GetOutboundInterfaceDataSources
            Throw New NotImplementedException()
        End Function

        Public Function GetWFEmailTemplateDataSources(ByVal ClusterCode As String) As List(Of Views.Setup.General.TemplateDataSource) Implements IST.GetWFEmailTemplateDataSources
            Throw New NotImplementedException()
        End Function

        Public Sub UpdatePropertyPreference(ByVal PropertyPreference As PropertyPreference) Implements IST.UpdatePropertyPreference
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateWorkflowSetup(ByVal WFSetup As WFSetup) Implements IST.UpdateWorkflowSetup
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertVacationType(ByVal VacationType As VacationType) Implements IST.InsertVacationType
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateVacationType(ByVal VacationType As VacationType) Implements IST.UpdateVacationType
            Throw New NotImplementedException()
        End Sub

        Public Function GetNewEventRuleNumber(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer Implements IST.GetNewEventRuleNumber
            Throw New NotImplementedException()
        End Function

#End Region

    End Class

End Namespace
