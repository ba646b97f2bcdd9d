' Supplies Entity Framework mapping views as Entity SQL text. Each private function pairs a store
' entity set name in BayanModelStoreContainer with a query that rebuilds that set's rows from the
' matching BayanEntities conceptual set. The class derives from
' System.Data.Mapping.EntityViewContainer, the base the Entity Framework uses to hold precomputed
' views so it does not have to derive them from the mapping at run time. Each function is
' independent, keeps no state and builds a new pair on every call; because they are private, only
' code of this partial class can reach them. Option Strict Off permits implicit narrowing
' conversions and late binding throughout the file, while Option Explicit On still requires every
' variable to be declared.
Option Strict Off
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Maps the store set SystemCollectionEmployeeTypes onto the conceptual set of the same
        ''' name. Every column of BayanEntities.SystemCollectionEmployeeTypes is copied unchanged,
        ''' with no filter or join, so each conceptual row yields exactly one store row. Note that
        ''' CollectionID comes before PropertyCode here, unlike most views in this class.
        ''' </summary>
        Private Function GetView140() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key must be the container-qualified store set name and the value the Entity SQL
            ' text. The literal spans several lines, and the newline after the -- Constructing
            ' note is what ends that Entity SQL comment. Joining the lines would comment out the
            ' constructor and the FROM clause.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionEmployeeTypes", "
    SELECT VALUE -- Constructing SystemCollectionEmployeeTypes
        [BayanModel.Store.SystemCollectionEmployeeTypes](T1.SystemCollectionEmployeeTypes_ClusterCode, T1.SystemCollectionEmployeeTypes_CollectionID, T1.SystemCollectionEmployeeTypes_PropertyCode, T1.SystemCollectionEmployeeTypes_EmployeeTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionEmployeeTypes_ClusterCode, 
            T.CollectionID AS SystemCollectionEmployeeTypes_CollectionID, 
            T.PropertyCode AS SystemCollectionEmployeeTypes_PropertyCode, 
            T.EmployeeTypeCode AS SystemCollectionEmployeeTypes_EmployeeTypeCode, 
            True AS _from0
        FROM BayanEntities.SystemCollectionEmployeeTypes AS T
    ) AS T1")
            ' KeyValuePair is a structure, so the caller receives its own copy of the pair, and
            ' nothing is kept between calls.
            Return result
        End Function

        ''' <summary>
        ''' Same shape as GetView140, with GradeCode in place of EmployeeTypeCode. The constructor's
        ''' four arguments are positional, so ClusterCode, CollectionID, PropertyCode and GradeCode
        ''' must stay in the store type's property order, not merely carry the right names.
        ''' </summary>
        Private Function GetView141() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Each inner column gets the set name as an alias prefix; for example, T.GradeCode
            ' becomes SystemCollectionGrades_GradeCode. The outer constructor reads those aliases
            ' through T1, so renaming one side without the other leaves the query unable to
            ' resolve the column.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionGrades", "
    SELECT VALUE -- Constructing SystemCollectionGrades
        [BayanModel.Store.SystemCollectionGrades](T1.SystemCollectionGrades_ClusterCode, T1.SystemCollectionGrades_CollectionID, T1.SystemCollectionGrades_PropertyCode, T1.SystemCollectionGrades_GradeCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionGrades_ClusterCode, 
            T.CollectionID AS SystemCollectionGrades_CollectionID, 
            T.PropertyCode AS SystemCollectionGrades_PropertyCode, 
            T.GradeCode AS SystemCollectionGrades_GradeCode, 
            True AS _from0
        FROM BayanEntities.SystemCollectionGrades AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds AdminUnitLevels rows from five conceptual properties. LevelNumber sits third,
        ''' after the two codes, and LevelName and LevelNameAlternate follow it in that order.
        ''' </summary>
        Private Function GetView142() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner query is a plain projection of BayanEntities.AdminUnitLevels aliased T.
            ' The outer SELECT VALUE wraps it as T1, so the constructor receives one typed store
            ' entity per row instead of a record of loose columns.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.AdminUnitLevels", "
    SELECT VALUE -- Constructing AdminUnitLevels
        [BayanModel.Store.AdminUnitLevels](T1.AdminUnitLevels_ClusterCode, T1.AdminUnitLevels_PropertyCode, T1.AdminUnitLevels_LevelNumber, T1.AdminUnitLevels_LevelName, T1.AdminUnitLevels_LevelNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS AdminUnitLevels_ClusterCode, 
            T.PropertyCode AS AdminUnitLevels_PropertyCode, 
            T.LevelNumber AS AdminUnitLevels_LevelNumber, 
            T.LevelName AS AdminUnitLevels_LevelName, 
            T.LevelNameAlternate AS AdminUnitLevels_LevelNameAlternate, 
            True AS _from0
        FROM BayanEntities.AdminUnitLevels AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The store set AttendanceSetup is filled from the plural conceptual set
        ''' BayanEntities.AttendanceSetups, so the key and the FROM clause cannot be copied from
        ''' each other. The constructor takes 14 arguments, the widest row in this class, and the
        ''' inner SELECT lists those same 14 properties plus the constant _from0.
        ''' </summary>
        Private Function GetView143() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.AttendanceSetup", "
    SELECT VALUE -- Constructing AttendanceSetup
        [BayanModel.Store.AttendanceSetup](T1.AttendanceSetup_ClusterCode, T1.AttendanceSetup_PropertyCode, T1.AttendanceSetup_ShiftModeCode, T1.AttendanceSetup_WeeklyWorkingHours, T1.AttendanceSetup_DiscrepancyRounding, T1.AttendanceSetup_OffdayVacationTypeCode, T1.AttendanceSetup_OvertimeVacationTypeCode, T1.AttendanceSetup_TKNumberSize, T1.AttendanceSetup_UsePartialCasualOffdaysComputation, T1.AttendanceSetup_PreventWorkingOnNextMonthAttendance, T1.AttendanceSetup_UseEmployeeNumberAsTKNumberByDefault, T1.AttendanceSetup_CaptureDataInterval, T1.AttendanceSetup_DisableUserLogInTimekeepingInterface, T1.AttendanceSetup_DefaultBadgeFormat)
    FROM (
        SELECT 
            T.ClusterCode AS AttendanceSetup_ClusterCode, 
            T.PropertyCode AS AttendanceSetup_PropertyCode, 
            T.ShiftModeCode AS AttendanceSetup_ShiftModeCode, 
            T.WeeklyWorkingHours AS AttendanceSetup_WeeklyWorkingHours, 
            T.DiscrepancyRounding AS AttendanceSetup_DiscrepancyRounding, 
            T.OffdayVacationTypeCode AS AttendanceSetup_OffdayVacationTypeCode, 
            T.OvertimeVacationTypeCode AS AttendanceSetup_OvertimeVacationTypeCode, 
            T.TKNumberSize AS AttendanceSetup_TKNumberSize, 
            T.UsePartialCasualOffdaysComputation AS AttendanceSetup_UsePartialCasualOffdaysComputation, 
            T.PreventWorkingOnNextMonthAttendance AS AttendanceSetup_PreventWorkingOnNextMonthAttendance, 
            T.UseEmployeeNumberAsTKNumberByDefault AS AttendanceSetup_UseEmployeeNumberAsTKNumberByDefault, 
            T.CaptureDataInterval AS AttendanceSetup_CaptureDataInterval, 
            T.DisableUserLogInTimekeepingInterface AS AttendanceSetup_DisableUserLogInTimekeepingInterface, 
            T.DefaultBadgeFormat AS AttendanceSetup_DefaultBadgeFormat, 
            True AS _from0
        FROM BayanEntities.AttendanceSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' BonusSalarySetup is filled from BonusSalarySetups with five columns. Entity SQL resolves
        ''' properties by name, so each name, including UseBonuSalary as spelled, must exist on both
        ''' the conceptual and the store type.
        ''' </summary>
        Private Function GetView144() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.BonusSalarySetup", "
    SELECT VALUE -- Constructing BonusSalarySetup
        [BayanModel.Store.BonusSalarySetup](T1.BonusSalarySetup_ClusterCode, T1.BonusSalarySetup_PropertyCode, T1.BonusSalarySetup_UseBonuSalary, T1.BonusSalarySetup_MinimumMonths, T1.BonusSalarySetup_DeductBonusSalaryIncomeTaxonMonthlyBasis)
    FROM (
        SELECT 
            T.ClusterCode AS BonusSalarySetup_ClusterCode, 
            T.PropertyCode AS BonusSalarySetup_PropertyCode, 
            T.UseBonuSalary AS BonusSalarySetup_UseBonuSalary, 
            T.MinimumMonths AS BonusSalarySetup_MinimumMonths, 
            T.DeductBonusSalaryIncomeTaxonMonthlyBasis AS BonusSalarySetup_DeductBonusSalaryIncomeTaxonMonthlyBasis, 
            True AS _from0
        FROM BayanEntities.BonusSalarySetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' ClusterPreferences keeps the same set name on both sides. Unlike most sets here, its row
        ''' has ClusterCode but no PropertyCode column. Its five values, from DatabaseBackupPath
        ''' through AlternateLanguageCode, pass through unchanged.
        ''' </summary>
        Private Function GetView145() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ClusterPreferences", "
    SELECT VALUE -- Constructing ClusterPreferences
        [BayanModel.Store.ClusterPreferences](T1.ClusterPreferences_ClusterCode, T1.ClusterPreferences_DatabaseBackupPath, T1.ClusterPreferences_BackupDatabaseBeforeMonthClosure, T1.ClusterPreferences_DefaultLanguageCode, T1.ClusterPreferences_AlternateLanguageCode)
    FROM (
        SELECT 
            T.ClusterCode AS ClusterPreferences_ClusterCode, 
            T.DatabaseBackupPath AS ClusterPreferences_DatabaseBackupPath, 
            T.BackupDatabaseBeforeMonthClosure AS ClusterPreferences_BackupDatabaseBeforeMonthClosure, 
            T.DefaultLanguageCode AS ClusterPreferences_DefaultLanguageCode, 
            T.AlternateLanguageCode AS ClusterPreferences_AlternateLanguageCode, 
            True AS _from0
        FROM BayanEntities.ClusterPreferences AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' HRSetup is built from the plural conceptual set HRSetups. Of its 11 arguments, the first
        ''' two are ClusterCode and PropertyCode, and the other nine follow in the order the store
        ''' type expects, ending with DefaultWarningReportID and DefaultRecognitionReportID.
        ''' </summary>
        Private Function GetView146() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.HRSetup", "
    SELECT VALUE -- Constructing HRSetup
        [BayanModel.Store.HRSetup](T1.HRSetup_ClusterCode, T1.HRSetup_PropertyCode, T1.HRSetup_ServiceYearsByCorporateStartDate, T1.HRSetup_CheckAgainstJobBudgets, T1.HRSetup_AllowTerminationOnClosedMonth, T1.HRSetup_AllowClearingMovementsUponEmployeeRehire, T1.HRSetup_AllowChangingSuggestedEmployeeNumber, T1.HRSetup_AllowLockerSharing, T1.HRSetup_InterfaceCode, T1.HRSetup_DefaultWarningReportID, T1.HRSetup_DefaultRecognitionReportID)
    FROM (
        SELECT 
            T.ClusterCode AS HRSetup_ClusterCode, 
            T.PropertyCode AS HRSetup_PropertyCode, 
            T.ServiceYearsByCorporateStartDate AS HRSetup_ServiceYearsByCorporateStartDate, 
            T.CheckAgainstJobBudgets AS HRSetup_CheckAgainstJobBudgets, 
            T.AllowTerminationOnClosedMonth AS HRSetup_AllowTerminationOnClosedMonth, 
            T.AllowClearingMovementsUponEmployeeRehire AS HRSetup_AllowClearingMovementsUponEmployeeRehire, 
            T.AllowChangingSuggestedEmployeeNumber AS HRSetup_AllowChangingSuggestedEmployeeNumber, 
            T.AllowLockerSharing AS HRSetup_AllowLockerSharing, 
            T.InterfaceCode AS HRSetup_InterfaceCode, 
            T.DefaultWarningReportID AS HRSetup_DefaultWarningReportID, 
            T.DefaultRecognitionReportID AS HRSetup_DefaultRecognitionReportID, 
            True AS _from0
        FROM BayanEntities.HRSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' IndemnitySetup, from IndemnitySetups, passes 11 columns straight through. The view
        ''' performs no arithmetic, so values such as MinimumServiceYears or IndemnityMonthDays
        ''' reach the store row exactly as held on the conceptual entity.
        ''' </summary>
        Private Function GetView147() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IndemnitySetup", "
    SELECT VALUE -- Constructing IndemnitySetup
        [BayanModel.Store.IndemnitySetup](T1.IndemnitySetup_ClusterCode, T1.IndemnitySetup_PropertyCode, T1.IndemnitySetup_UseIndemnity, T1.IndemnitySetup_MinimumServiceYears, T1.IndemnitySetup_MaximumPaymentInMonths, T1.IndemnitySetup_IndemnityMonthDays, T1.IndemnitySetup_IndemnityStartDateAffectsIndemnitySlicesOnly, T1.IndemnitySetup_UseLastIndemnitySliceVoluntaryTerminationFactor, T1.IndemnitySetup_UnpaidDaysSubtractedFromIndemnitySlices, T1.IndemnitySetup_PreviousIndemnityNotPaid, T1.IndemnitySetup_IndemnityMonthDaysByEmployeePayrollDays)
    FROM (
        SELECT 
            T.ClusterCode AS IndemnitySetup_ClusterCode, 
            T.PropertyCode AS IndemnitySetup_PropertyCode, 
            T.UseIndemnity AS IndemnitySetup_UseIndemnity, 
            T.MinimumServiceYears AS IndemnitySetup_MinimumServiceYears, 
            T.MaximumPaymentInMonths AS IndemnitySetup_MaximumPaymentInMonths, 
            T.IndemnityMonthDays AS IndemnitySetup_IndemnityMonthDays, 
            T.IndemnityStartDateAffectsIndemnitySlicesOnly AS IndemnitySetup_IndemnityStartDateAffectsIndemnitySlicesOnly, 
            T.UseLastIndemnitySliceVoluntaryTerminationFactor AS IndemnitySetup_UseLastIndemnitySliceVoluntaryTerminationFactor, 
            T.UnpaidDaysSubtractedFromIndemnitySlices AS IndemnitySetup_UnpaidDaysSubtractedFromIndemnitySlices, 
            T.PreviousIndemnityNotPaid AS IndemnitySetup_PreviousIndemnityNotPaid, 
            T.IndemnityMonthDaysByEmployeePayrollDays AS IndemnitySetup_IndemnityMonthDaysByEmployeePayrollDays, 
            True AS _from0
        FROM BayanEntities.IndemnitySetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' MainSetup rows come from MainSetups with nine columns. A column added to the store type
        ''' must go into the inner SELECT with its MainSetup_ alias and also into the matching
        ''' position of the constructor. Otherwise the argument list no longer fits the type.
        ''' </summary>
        Private Function GetView148() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MainSetup", "
    SELECT VALUE -- Constructing MainSetup
        [BayanModel.Store.MainSetup](T1.MainSetup_ClusterCode, T1.MainSetup_PropertyCode, T1.MainSetup_MonthCutOffDay, T1.MainSetup_MonthDaysModeCode, T1.MainSetup_PayrollCalculationModeID, T1.MainSetup_AccruedVacationOnOffDaysPaid, T1.MainSetup_AdjustForSalaryOverpayment, T1.MainSetup_AutoAdjustVacationDaysAccordingtoCalendarDays, T1.MainSetup_SystemCalendarTypeID)
    FROM (
        SELECT 
            T.ClusterCode AS MainSetup_ClusterCode, 
            T.PropertyCode AS MainSetup_PropertyCode, 
            T.MonthCutOffDay AS MainSetup_MonthCutOffDay, 
            T.MonthDaysModeCode AS MainSetup_MonthDaysModeCode, 
            T.PayrollCalculationModeID AS MainSetup_PayrollCalculationModeID, 
            T.AccruedVacationOnOffDaysPaid AS MainSetup_AccruedVacationOnOffDaysPaid, 
            T.AdjustForSalaryOverpayment AS MainSetup_AdjustForSalaryOverpayment, 
            T.AutoAdjustVacationDaysAccordingtoCalendarDays AS MainSetup_AutoAdjustVacationDaysAccordingtoCalendarDays, 
            T.SystemCalendarTypeID AS MainSetup_SystemCalendarTypeID, 
            True AS _from0
        FROM BayanEntities.MainSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' MealSetup is one of the narrow views, with four arguments drawn from MealSetups: the two
        ''' codes, then DailyMealsLimit and DefaultMealSlipFormat.
        ''' </summary>
        Private Function GetView149() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MealSetup", "
    SELECT VALUE -- Constructing MealSetup
        [BayanModel.Store.MealSetup](T1.MealSetup_ClusterCode, T1.MealSetup_PropertyCode, T1.MealSetup_DailyMealsLimit, T1.MealSetup_DefaultMealSlipFormat)
    FROM (
        SELECT 
            T.ClusterCode AS MealSetup_ClusterCode, 
            T.PropertyCode AS MealSetup_PropertyCode, 
            T.DailyMealsLimit AS MealSetup_DailyMealsLimit, 
            T.DefaultMealSlipFormat AS MealSetup_DefaultMealSlipFormat, 
            True AS _from0
        FROM BayanEntities.MealSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' MedicalInsuranceSetup is filled from MedicalInsuranceSetups. Its five values, including
        ''' the DeductionIsPercentOfBasic flag, are passed without conversion, so each conceptual
        ''' property type has to be acceptable to the store constructor in the same position.
        ''' </summary>
        Private Function GetView150() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MedicalInsuranceSetup", "
    SELECT VALUE -- Constructing MedicalInsuranceSetup
        [BayanModel.Store.MedicalInsuranceSetup](T1.MedicalInsuranceSetup_ClusterCode, T1.MedicalInsuranceSetup_PropertyCode, T1.MedicalInsuranceSetup_ContractMonth, T1.MedicalInsuranceSetup_DeductionMinimumDays, T1.MedicalInsuranceSetup_DeductionIsPercentOfBasic)
    FROM (
        SELECT 
            T.ClusterCode AS MedicalInsuranceSetup_ClusterCode, 
            T.PropertyCode AS MedicalInsuranceSetup_PropertyCode, 
            T.ContractMonth AS MedicalInsuranceSetup_ContractMonth, 
            T.DeductionMinimumDays AS MedicalInsuranceSetup_DeductionMinimumDays, 
            T.DeductionIsPercentOfBasic AS MedicalInsuranceSetup_DeductionIsPercentOfBasic, 
            True AS _from0
        FROM BayanEntities.MedicalInsuranceSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' OvertimeSetup takes six columns from OvertimeSetups. The query has no WHERE clause, so
        ''' every conceptual OvertimeSetup entity maps to a store row, whatever the values of
        ''' AccrueOvertime or FixedOvertimeDays.
        ''' </summary>
        Private Function GetView151() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.OvertimeSetup", "
    SELECT VALUE -- Constructing OvertimeSetup
        [BayanModel.Store.OvertimeSetup](T1.OvertimeSetup_ClusterCode, T1.OvertimeSetup_PropertyCode, T1.OvertimeSetup_AccrueOvertime, T1.OvertimeSetup_DefaultCompensationMethodID, T1.OvertimeSetup_MultiplyAccrualOvertimeDaysbyOvertimeRate, T1.OvertimeSetup_FixedOvertimeDays)
    FROM (
        SELECT 
            T.ClusterCode AS OvertimeSetup_ClusterCode, 
            T.PropertyCode AS OvertimeSetup_PropertyCode, 
            T.AccrueOvertime AS OvertimeSetup_AccrueOvertime, 
            T.DefaultCompensationMethodID AS OvertimeSetup_DefaultCompensationMethodID, 
            T.MultiplyAccrualOvertimeDaysbyOvertimeRate AS OvertimeSetup_MultiplyAccrualOvertimeDaysbyOvertimeRate, 
            T.FixedOvertimeDays AS OvertimeSetup_FixedOvertimeDays, 
            True AS _from0
        FROM BayanEntities.OvertimeSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' PasswordPolicySetup, like ClusterPreferences, has ClusterCode without PropertyCode. Its
        ''' remaining ten arguments are the password limits and flags from the plural conceptual set
        ''' PasswordPolicySetups, passed in the order listed.
        ''' </summary>
        Private Function GetView152() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PasswordPolicySetup", "
    SELECT VALUE -- Constructing PasswordPolicySetup
        [BayanModel.Store.PasswordPolicySetup](T1.PasswordPolicySetup_ClusterCode, T1.PasswordPolicySetup_PasswordLifeTime, T1.PasswordPolicySetup_MinimumPasswordLength, T1.PasswordPolicySetup_PasswordMaximumRetries, T1.PasswordPolicySetup_PasswordHistoryMaximumCount, T1.PasswordPolicySetup_PasswordMustContainLetter, T1.PasswordPolicySetup_PasswordMustContainCapitalLetter, T1.PasswordPolicySetup_PasswordMustContainNumber, T1.PasswordPolicySetup_PasswordMustContainSpecialCharacter, T1.PasswordPolicySetup_PasswordMustNotBeSameAsLoginName, T1.PasswordPolicySetup_PasswordCaseSensitive)
    FROM (
        SELECT 
            T.ClusterCode AS PasswordPolicySetup_ClusterCode, 
            T.PasswordLifeTime AS PasswordPolicySetup_PasswordLifeTime, 
            T.MinimumPasswordLength AS PasswordPolicySetup_MinimumPasswordLength, 
            T.PasswordMaximumRetries AS PasswordPolicySetup_PasswordMaximumRetries, 
            T.PasswordHistoryMaximumCount AS PasswordPolicySetup_PasswordHistoryMaximumCount, 
            T.PasswordMustContainLetter AS PasswordPolicySetup_PasswordMustContainLetter, 
            T.PasswordMustContainCapitalLetter AS PasswordPolicySetup_PasswordMustContainCapitalLetter, 
            T.PasswordMustContainNumber AS PasswordPolicySetup_PasswordMustContainNumber, 
            T.PasswordMustContainSpecialCharacter AS PasswordPolicySetup_PasswordMustContainSpecialCharacter, 
            T.PasswordMustNotBeSameAsLoginName AS PasswordPolicySetup_PasswordMustNotBeSameAsLoginName, 
            T.PasswordCaseSensitive AS PasswordPolicySetup_PasswordCaseSensitive, 
            True AS _from0
        FROM BayanEntities.PasswordPolicySetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' PropertyPreferences keeps the same set name on both sides and copies 11 columns.
        ''' MinimumAdminUnitLevel and MaximumAdminUnitLevel are carried as plain values; the view
        ''' checks no relation between them or to AdminUnitLevels.
        ''' </summary>
        Private Function GetView153() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertyPreferences", "
    SELECT VALUE -- Constructing PropertyPreferences
        [BayanModel.Store.PropertyPreferences](T1.PropertyPreferences_ClusterCode, T1.PropertyPreferences_PropertyCode, T1.PropertyPreferences_DefaultLanguageCode, T1.PropertyPreferences_UseAlternateNames, T1.PropertyPreferences_AlternateLanguageCode, T1.PropertyPreferences_MailProfileName, T1.PropertyPreferences_MailAccountName, T1.PropertyPreferences_MinimumAdminUnitLevel, T1.PropertyPreferences_MaximumAdminUnitLevel, T1.PropertyPreferences_DefaultPageSize, T1.PropertyPreferences_DisplayCalendarTypeID)
    FROM (
        SELECT 
            T.ClusterCode AS PropertyPreferences_ClusterCode, 
            T.PropertyCode AS PropertyPreferences_PropertyCode, 
            T.DefaultLanguageCode AS PropertyPreferences_DefaultLanguageCode, 
            T.UseAlternateNames AS PropertyPreferences_UseAlternateNames, 
            T.AlternateLanguageCode AS PropertyPreferences_AlternateLanguageCode, 
            T.MailProfileName AS PropertyPreferences_MailProfileName, 
            T.MailAccountName AS PropertyPreferences_MailAccountName, 
            T.MinimumAdminUnitLevel AS PropertyPreferences_MinimumAdminUnitLevel, 
            T.MaximumAdminUnitLevel AS PropertyPreferences_MaximumAdminUnitLevel, 
            T.DefaultPageSize AS PropertyPreferences_DefaultPageSize, 
            T.DisplayCalendarTypeID AS PropertyPreferences_DisplayCalendarTypeID, 
            True AS _from0
        FROM BayanEntities.PropertyPreferences AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' ReportSetup, from ReportSetups, has four arguments: the two codes, then
        ''' PortraitMasterPageReportID, then LandscapeMasterPageReportID. If the two report IDs were
        ''' swapped in the constructor and their types matched, the query would still resolve but
        ''' store each value in the other column.
        ''' </summary>
        Private Function GetView154() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ReportSetup", "
    SELECT VALUE -- Constructing ReportSetup
        [BayanModel.Store.ReportSetup](T1.ReportSetup_ClusterCode, T1.ReportSetup_PropertyCode, T1.ReportSetup_PortraitMasterPageReportID, T1.ReportSetup_LandscapeMasterPageReportID)
    FROM (
        SELECT 
            T.ClusterCode AS ReportSetup_ClusterCode, 
            T.PropertyCode AS ReportSetup_PropertyCode, 
            T.PortraitMasterPageReportID AS ReportSetup_PortraitMasterPageReportID, 
            T.LandscapeMasterPageReportID AS ReportSetup_LandscapeMasterPageReportID, 
            True AS _from0
        FROM BayanEntities.ReportSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' ServiceChargeSetup, from ServiceChargeSetups, passes 11 columns. ApproximateRate,
        ''' FixedAmount and the other values are projected as they are, with no rounding or
        ''' defaulting in the query.
        ''' </summary>
        Private Function GetView155() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ServiceChargeSetup", "
    SELECT VALUE -- Constructing ServiceChargeSetup
        [BayanModel.Store.ServiceChargeSetup](T1.ServiceChargeSetup_ClusterCode, T1.ServiceChargeSetup_PropertyCode, T1.ServiceChargeSetup_UseServiceCharge, T1.ServiceChargeSetup_ApproximateRate, T1.ServiceChargeSetup_MinimumMonths, T1.ServiceChargeSetup_AllowanceMinimumDays, T1.ServiceChargeSetup_AverageAmountIncludedInSocialSecuritySalaryCalculation, T1.ServiceChargeSetup_UpdateRateMonthly, T1.ServiceChargeSetup_FixedAmount, T1.ServiceChargeSetup_PointsBySalary, T1.ServiceChargeSetup_FixedAmountAffectedByVacations)
    FROM (
        SELECT 
            T.ClusterCode AS ServiceChargeSetup_ClusterCode, 
            T.PropertyCode AS ServiceChargeSetup_PropertyCode, 
            T.UseServiceCharge AS ServiceChargeSetup_UseServiceCharge, 
            T.ApproximateRate AS ServiceChargeSetup_ApproximateRate, 
            T.MinimumMonths AS ServiceChargeSetup_MinimumMonths, 
            T.AllowanceMinimumDays AS ServiceChargeSetup_AllowanceMinimumDays, 
            T.AverageAmountIncludedInSocialSecuritySalaryCalculation AS ServiceChargeSetup_AverageAmountIncludedInSocialSecuritySalaryCalculation, 
            T.UpdateRateMonthly AS ServiceChargeSetup_UpdateRateMonthly, 
            T.FixedAmount AS ServiceChargeSetup_FixedAmount, 
            T.PointsBySalary AS ServiceChargeSetup_PointsBySalary, 
            T.FixedAmountAffectedByVacations AS ServiceChargeSetup_FixedAmountAffectedByVacations, 
            True AS _from0
        FROM BayanEntities.ServiceChargeSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' TicketSetup is built from TicketSetups with four arguments: the two codes, then
        ''' UseTicketAccruals and CheckAgainstTicketBalance, in that order.
        ''' </summary>
        Private Function GetView156() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TicketSetup", "
    SELECT VALUE -- Constructing TicketSetup
        [BayanModel.Store.TicketSetup](T1.TicketSetup_ClusterCode, T1.TicketSetup_PropertyCode, T1.TicketSetup_UseTicketAccruals, T1.TicketSetup_CheckAgainstTicketBalance)
    FROM (
        SELECT 
            T.ClusterCode AS TicketSetup_ClusterCode, 
            T.PropertyCode AS TicketSetup_PropertyCode, 
            T.UseTicketAccruals AS TicketSetup_UseTicketAccruals, 
            T.CheckAgainstTicketBalance AS TicketSetup_CheckAgainstTicketBalance, 
            True AS _from0
        FROM BayanEntities.TicketSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' WFSetup is built from WFSetups with seven arguments. AdvanceMinimumDay and
        ''' AdvanceMaximumDay are copied independently, so the view does not check any ordering
        ''' between them.
        ''' </summary>
        Private Function GetView157() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFSetup", "
    SELECT VALUE -- Constructing WFSetup
        [BayanModel.Store.WFSetup](T1.WFSetup_ClusterCode, T1.WFSetup_PropertyCode, T1.WFSetup_IncludeTicketRequestInVacationRequest, T1.WFSetup_AdvanceMaximumPercent, T1.WFSetup_AdvanceMaximumPercentWithLoans, T1.WFSetup_AdvanceMinimumDay, T1.WFSetup_AdvanceMaximumDay)
    FROM (
        SELECT 
            T.ClusterCode AS WFSetup_ClusterCode, 
            T.PropertyCode AS WFSetup_PropertyCode, 
            T.IncludeTicketRequestInVacationRequest AS WFSetup_IncludeTicketRequestInVacationRequest, 
            T.AdvanceMaximumPercent AS WFSetup_AdvanceMaximumPercent, 
            T.AdvanceMaximumPercentWithLoans AS WFSetup_AdvanceMaximumPercentWithLoans, 
            T.AdvanceMinimumDay AS WFSetup_AdvanceMinimumDay, 
            T.AdvanceMaximumDay AS WFSetup_AdvanceMaximumDay, 
            True AS _from0
        FROM BayanEntities.WFSetups AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' PropertyWeekendDays is the smallest view, with three arguments, and keeps the same set
        ''' name on both sides. Each conceptual row, one WeekendDay value with its two codes,
        ''' becomes exactly one store row.
        ''' </summary>
        Private Function GetView158() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertyWeekendDays", "
    SELECT VALUE -- Constructing PropertyWeekendDays
        [BayanModel.Store.PropertyWeekendDays](T1.PropertyWeekendDays_ClusterCode, T1.PropertyWeekendDays_PropertyCode, T1.PropertyWeekendDays_WeekendDay)
    FROM (
        SELECT 
            T.ClusterCode AS PropertyWeekendDays_ClusterCode, 
            T.PropertyCode AS PropertyWeekendDays_PropertyCode, 
            T.WeekendDay AS PropertyWeekendDays_WeekendDay, 
            True AS _from0
        FROM BayanEntities.PropertyWeekendDays AS T
    ) AS T1")
            ' As in every function here, the pair is built fresh on each call and returned by
            ' value.
            Return result
        End Function

    End Class

End Namespace
