' Supplies precompiled Entity SQL views for twenty entity sets, from MainSetups through Loans, in
' a partial class that derives from EntityViewContainer. Each private GetView method builds one
' KeyValuePair. The key is the qualified set name in the BayanEntities container, and the value is
' the query text that reads that set from a BayanModelStoreContainer table. Every query has the
' same two levels: an inner SELECT copies each store column under an alias prefixed with the
' entity type name and adds a constant True column named _from0, and the outer SELECT VALUE passes
' the aliases, in order, to a BayanModel type constructor. The methods share no state, can run in
' any order, and build a fresh pair on each call.
Option Strict On
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits Global.System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Builds the MainSetups view. Nine MainSetup columns go, in order, to the BayanModel.MainSetup
    ''' constructor. The inner query selects ten values, the nine columns plus _from0, but only the
    ''' nine aliased columns reach the constructor, so the argument list is one shorter than the
    ''' inner select list. The same holds for every view below.
    ''' </summary>
    Private Function GetView484() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The key names the entity set and the value holds the query text. The vbCrLf separators
        ' only lay out the text, since Entity SQL reads line breaks as whitespace. The "--
        ' Constructing MainSetups" part is an Entity SQL line comment that ends at the next
        ' vbCrLf, so deleting that separator would comment out the constructor line after it.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MainSetups", vbCrLf &
            "    SELECT VALUE -- Constructing MainSetups" & vbCrLf &
            "        [BayanModel.MainSetup](T1.MainSetup_ClusterCode, T1.MainSetup_PropertyCode, T1.MainSetup_MonthCutOffDay, T1.MainSetup_MonthDaysModeCode, T1.MainSetup_AccruedVacationOnOffDaysPaid, T1.MainSetup_AdjustForSalaryOverpayment, T1.MainSetup_AutoAdjustVacationDaysAccordingtoCalendarDays, T1.MainSetup_PayrollCalculationModeID, T1.MainSetup_SystemCalendarTypeID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MainSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MainSetup_PropertyCode, " & vbCrLf &
            "            T.MonthCutOffDay AS MainSetup_MonthCutOffDay, " & vbCrLf &
            "            T.MonthDaysModeCode AS MainSetup_MonthDaysModeCode, " & vbCrLf &
            "            T.AccruedVacationOnOffDaysPaid AS MainSetup_AccruedVacationOnOffDaysPaid, " & vbCrLf &
            "            T.AdjustForSalaryOverpayment AS MainSetup_AdjustForSalaryOverpayment, " & vbCrLf &
            "            T.AutoAdjustVacationDaysAccordingtoCalendarDays AS MainSetup_AutoAdjustVacationDaysAccordingtoCalendarDays, " & vbCrLf &
            "            T.PayrollCalculationModeID AS MainSetup_PayrollCalculationModeID, " & vbCrLf &
            "            T.SystemCalendarTypeID AS MainSetup_SystemCalendarTypeID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MainSetup AS T" & vbCrLf &
            "    ) AS T1")

        ' The pair is a structure returned by value, so each caller gets its own pair holding the
        ' same two string references built above.
        Return result
    End Function

    ''' <summary>
    ''' Maps the MealSetup store table to MealSetups with four columns: ClusterCode and PropertyCode
    ''' first, then DailyMealsLimit and DefaultMealSlipFormat. The query has no WHERE clause, so
    ''' every store row becomes one MealSetup entity. A table with zero rows gives an empty set
    ''' rather than an error.
    ''' </summary>
    Private Function GetView485() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The type constructor binds its arguments by position, not by the MealSetup_ alias names.
        ' Swapping two names inside [BayanModel.MealSetup](...) would store each value in the
        ' other property, or fail if their types differ.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MealSetups", vbCrLf &
            "    SELECT VALUE -- Constructing MealSetups" & vbCrLf &
            "        [BayanModel.MealSetup](T1.MealSetup_ClusterCode, T1.MealSetup_PropertyCode, T1.MealSetup_DailyMealsLimit, T1.MealSetup_DefaultMealSlipFormat)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MealSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MealSetup_PropertyCode, " & vbCrLf &
            "            T.DailyMealsLimit AS MealSetup_DailyMealsLimit, " & vbCrLf &
            "            T.DefaultMealSlipFormat AS MealSetup_DefaultMealSlipFormat, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MealSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps MedicalInsuranceSetup rows to MedicalInsuranceSetups with five columns. The inner and
    ''' outer orders match one to one. T.ContractMonth becomes MedicalInsuranceSetup_ContractMonth,
    ''' the third constructor argument, and DeductionMinimumDays and DeductionIsPercentOfBasic
    ''' follow in fourth and fifth place.
    ''' </summary>
    Private Function GetView486() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MedicalInsuranceSetups", vbCrLf &
            "    SELECT VALUE -- Constructing MedicalInsuranceSetups" & vbCrLf &
            "        [BayanModel.MedicalInsuranceSetup](T1.MedicalInsuranceSetup_ClusterCode, T1.MedicalInsuranceSetup_PropertyCode, T1.MedicalInsuranceSetup_ContractMonth, T1.MedicalInsuranceSetup_DeductionMinimumDays, T1.MedicalInsuranceSetup_DeductionIsPercentOfBasic)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MedicalInsuranceSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MedicalInsuranceSetup_PropertyCode, " & vbCrLf &
            "            T.ContractMonth AS MedicalInsuranceSetup_ContractMonth, " & vbCrLf &
            "            T.DeductionMinimumDays AS MedicalInsuranceSetup_DeductionMinimumDays, " & vbCrLf &
            "            T.DeductionIsPercentOfBasic AS MedicalInsuranceSetup_DeductionIsPercentOfBasic, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MedicalInsuranceSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps OvertimeSetup rows to OvertimeSetups with six columns. The OvertimeSetup_ alias prefix
    ''' gives the intermediate row unique column names tied to the constructed type. The outer query
    ''' refers only to these aliases through T1 and never to the raw store columns, so renaming a
    ''' store column means changing only the inner select line.
    ''' </summary>
    Private Function GetView487() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The inner subquery is named T1 and the store table T. The outer constructor call can
        ' only reach the store data through T1's aliased columns, so every new column needs both
        ' an inner alias line and a matching T1 argument.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.OvertimeSetups", vbCrLf &
            "    SELECT VALUE -- Constructing OvertimeSetups" & vbCrLf &
            "        [BayanModel.OvertimeSetup](T1.OvertimeSetup_ClusterCode, T1.OvertimeSetup_PropertyCode, T1.OvertimeSetup_AccrueOvertime, T1.OvertimeSetup_MultiplyAccrualOvertimeDaysbyOvertimeRate, T1.OvertimeSetup_DefaultCompensationMethodID, T1.OvertimeSetup_FixedOvertimeDays)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS OvertimeSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS OvertimeSetup_PropertyCode, " & vbCrLf &
            "            T.AccrueOvertime AS OvertimeSetup_AccrueOvertime, " & vbCrLf &
            "            T.MultiplyAccrualOvertimeDaysbyOvertimeRate AS OvertimeSetup_MultiplyAccrualOvertimeDaysbyOvertimeRate, " & vbCrLf &
            "            T.DefaultCompensationMethodID AS OvertimeSetup_DefaultCompensationMethodID, " & vbCrLf &
            "            T.FixedOvertimeDays AS OvertimeSetup_FixedOvertimeDays, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.OvertimeSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Unlike the other setup views here, this one has no PropertyCode. The PasswordPolicySetup
    ''' constructor receives ClusterCode followed by ten policy columns, eleven arguments in all. An
    ''' Entity SQL type constructor needs a value for every property in declared order, so adding a
    ''' column here also means adding it to the entity type, and the other way round.
    ''' </summary>
    Private Function GetView488() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The eleven arguments run from PasswordLifeTime to PasswordCaseSensitive in the same
        ' order as the inner alias lines. A column added in only one of the two lists breaks the
        ' query, because the constructor call then names an alias that does not exist or leaves a
        ' property without a value.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PasswordPolicySetups", vbCrLf &
            "    SELECT VALUE -- Constructing PasswordPolicySetups" & vbCrLf &
            "        [BayanModel.PasswordPolicySetup](T1.PasswordPolicySetup_ClusterCode, T1.PasswordPolicySetup_PasswordLifeTime, T1.PasswordPolicySetup_MinimumPasswordLength, T1.PasswordPolicySetup_PasswordMaximumRetries, T1.PasswordPolicySetup_PasswordHistoryMaximumCount, T1.PasswordPolicySetup_PasswordMustContainLetter, T1.PasswordPolicySetup_PasswordMustContainCapitalLetter, T1.PasswordPolicySetup_PasswordMustContainNumber, T1.PasswordPolicySetup_PasswordMustContainSpecialCharacter, T1.PasswordPolicySetup_PasswordMustNotBeSameAsLoginName, T1.PasswordPolicySetup_PasswordCaseSensitive)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS PasswordPolicySetup_ClusterCode, " & vbCrLf &
            "            T.PasswordLifeTime AS PasswordPolicySetup_PasswordLifeTime, " & vbCrLf &
            "            T.MinimumPasswordLength AS PasswordPolicySetup_MinimumPasswordLength, " & vbCrLf &
            "            T.PasswordMaximumRetries AS PasswordPolicySetup_PasswordMaximumRetries, " & vbCrLf &
            "            T.PasswordHistoryMaximumCount AS PasswordPolicySetup_PasswordHistoryMaximumCount, " & vbCrLf &
            "            T.PasswordMustContainLetter AS PasswordPolicySetup_PasswordMustContainLetter, " & vbCrLf &
            "            T.PasswordMustContainCapitalLetter AS PasswordPolicySetup_PasswordMustContainCapitalLetter, " & vbCrLf &
            "            T.PasswordMustContainNumber AS PasswordPolicySetup_PasswordMustContainNumber, " & vbCrLf &
            "            T.PasswordMustContainSpecialCharacter AS PasswordPolicySetup_PasswordMustContainSpecialCharacter, " & vbCrLf &
            "            T.PasswordMustNotBeSameAsLoginName AS PasswordPolicySetup_PasswordMustNotBeSameAsLoginName, " & vbCrLf &
            "            T.PasswordCaseSensitive AS PasswordPolicySetup_PasswordCaseSensitive, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.PasswordPolicySetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps PropertyPreferences with eleven columns. The FROM clause names the store set
    ''' PropertyPreferences in the plural, while MainSetup, MealSetup and the other setup views use
    ''' the singular. The name must match the store container exactly, so it cannot be changed to
    ''' follow the entity type name.
    ''' </summary>
    Private Function GetView489() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The constructor receives ClusterCode, PropertyCode, two language codes with the
        ' UseAlternateNames flag between them, two mail names, the minimum and maximum admin unit
        ' levels, DefaultPageSize and DisplayCalendarTypeID. It takes each value exactly as
        ' stored, so the view applies no range check between MinimumAdminUnitLevel and
        ' MaximumAdminUnitLevel.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PropertyPreferences", vbCrLf &
            "    SELECT VALUE -- Constructing PropertyPreferences" & vbCrLf &
            "        [BayanModel.PropertyPreference](T1.PropertyPreference_ClusterCode, T1.PropertyPreference_PropertyCode, T1.PropertyPreference_DefaultLanguageCode, T1.PropertyPreference_UseAlternateNames, T1.PropertyPreference_AlternateLanguageCode, T1.PropertyPreference_MailProfileName, T1.PropertyPreference_MailAccountName, T1.PropertyPreference_MinimumAdminUnitLevel, T1.PropertyPreference_MaximumAdminUnitLevel, T1.PropertyPreference_DefaultPageSize, T1.PropertyPreference_DisplayCalendarTypeID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS PropertyPreference_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS PropertyPreference_PropertyCode, " & vbCrLf &
            "            T.DefaultLanguageCode AS PropertyPreference_DefaultLanguageCode, " & vbCrLf &
            "            T.UseAlternateNames AS PropertyPreference_UseAlternateNames, " & vbCrLf &
            "            T.AlternateLanguageCode AS PropertyPreference_AlternateLanguageCode, " & vbCrLf &
            "            T.MailProfileName AS PropertyPreference_MailProfileName, " & vbCrLf &
            "            T.MailAccountName AS PropertyPreference_MailAccountName, " & vbCrLf &
            "            T.MinimumAdminUnitLevel AS PropertyPreference_MinimumAdminUnitLevel, " & vbCrLf &
            "            T.MaximumAdminUnitLevel AS PropertyPreference_MaximumAdminUnitLevel, " & vbCrLf &
            "            T.DefaultPageSize AS PropertyPreference_DefaultPageSize, " & vbCrLf &
            "            T.DisplayCalendarTypeID AS PropertyPreference_DisplayCalendarTypeID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.PropertyPreferences AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps ReportSetup rows to ReportSetups with four columns. The two report IDs, portrait then
    ''' landscape, are passed third and fourth. Exchanging their order in the constructor call would
    ''' swap which value each property receives without any error, since both columns are read the
    ''' same way.
    ''' </summary>
    Private Function GetView490() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.ReportSetups", vbCrLf &
            "    SELECT VALUE -- Constructing ReportSetups" & vbCrLf &
            "        [BayanModel.ReportSetup](T1.ReportSetup_ClusterCode, T1.ReportSetup_PropertyCode, T1.ReportSetup_PortraitMasterPageReportID, T1.ReportSetup_LandscapeMasterPageReportID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS ReportSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS ReportSetup_PropertyCode, " & vbCrLf &
            "            T.PortraitMasterPageReportID AS ReportSetup_PortraitMasterPageReportID, " & vbCrLf &
            "            T.LandscapeMasterPageReportID AS ReportSetup_LandscapeMasterPageReportID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.ReportSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps ServiceChargeSetup rows to ServiceChargeSetups with eleven columns, the widest setup
    ''' view here apart from the two eleven-column views above. Columns such as ApproximateRate,
    ''' FixedAmount and PointsBySalary are copied without conversion, so their types in the entity
    ''' must match the store columns.
    ''' </summary>
    Private Function GetView491() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The constructor call lists UseServiceCharge third and FixedAmountAffectedByVacations
        ' last. This order must follow the ServiceChargeSetup property order, which is also the
        ' inner alias order shown below.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.ServiceChargeSetups", vbCrLf &
            "    SELECT VALUE -- Constructing ServiceChargeSetups" & vbCrLf &
            "        [BayanModel.ServiceChargeSetup](T1.ServiceChargeSetup_ClusterCode, T1.ServiceChargeSetup_PropertyCode, T1.ServiceChargeSetup_UseServiceCharge, T1.ServiceChargeSetup_ApproximateRate, T1.ServiceChargeSetup_MinimumMonths, T1.ServiceChargeSetup_AllowanceMinimumDays, T1.ServiceChargeSetup_AverageAmountIncludedInSocialSecuritySalaryCalculation, T1.ServiceChargeSetup_UpdateRateMonthly, T1.ServiceChargeSetup_FixedAmount, T1.ServiceChargeSetup_PointsBySalary, T1.ServiceChargeSetup_FixedAmountAffectedByVacations)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS ServiceChargeSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS ServiceChargeSetup_PropertyCode, " & vbCrLf &
            "            T.UseServiceCharge AS ServiceChargeSetup_UseServiceCharge, " & vbCrLf &
            "            T.ApproximateRate AS ServiceChargeSetup_ApproximateRate, " & vbCrLf &
            "            T.MinimumMonths AS ServiceChargeSetup_MinimumMonths, " & vbCrLf &
            "            T.AllowanceMinimumDays AS ServiceChargeSetup_AllowanceMinimumDays, " & vbCrLf &
            "            T.AverageAmountIncludedInSocialSecuritySalaryCalculation AS ServiceChargeSetup_AverageAmountIncludedInSocialSecuritySalaryCalculation, " & vbCrLf &
            "            T.UpdateRateMonthly AS ServiceChargeSetup_UpdateRateMonthly, " & vbCrLf &
            "            T.FixedAmount AS ServiceChargeSetup_FixedAmount, " & vbCrLf &
            "            T.PointsBySalary AS ServiceChargeSetup_PointsBySalary, " & vbCrLf &
            "            T.FixedAmountAffectedByVacations AS ServiceChargeSetup_FixedAmountAffectedByVacations, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.ServiceChargeSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps TicketSetup rows to TicketSetups with four columns: ClusterCode, PropertyCode,
    ''' UseTicketAccruals and CheckAgainstTicketBalance. Like every view in this class it reads a
    ''' single table with no join, so a TicketSetup entity never pulls in data from
    ''' EmployeeTicketBalances.
    ''' </summary>
    Private Function GetView492() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TicketSetups", vbCrLf &
            "    SELECT VALUE -- Constructing TicketSetups" & vbCrLf &
            "        [BayanModel.TicketSetup](T1.TicketSetup_ClusterCode, T1.TicketSetup_PropertyCode, T1.TicketSetup_UseTicketAccruals, T1.TicketSetup_CheckAgainstTicketBalance)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS TicketSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS TicketSetup_PropertyCode, " & vbCrLf &
            "            T.UseTicketAccruals AS TicketSetup_UseTicketAccruals, " & vbCrLf &
            "            T.CheckAgainstTicketBalance AS TicketSetup_CheckAgainstTicketBalance, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.TicketSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps WFSetup rows to WFSetups with seven columns. AdvanceMaximumPercent and
    ''' AdvanceMaximumPercentWithLoans are passed fourth and fifth, and AdvanceMinimumDay and
    ''' AdvanceMaximumDay sixth and seventh. The view copies each value as stored and does not
    ''' compare the minimum with the maximum.
    ''' </summary>
    Private Function GetView493() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.WFSetups", vbCrLf &
            "    SELECT VALUE -- Constructing WFSetups" & vbCrLf &
            "        [BayanModel.WFSetup](T1.WFSetup_ClusterCode, T1.WFSetup_PropertyCode, T1.WFSetup_IncludeTicketRequestInVacationRequest, T1.WFSetup_AdvanceMaximumPercent, T1.WFSetup_AdvanceMaximumPercentWithLoans, T1.WFSetup_AdvanceMinimumDay, T1.WFSetup_AdvanceMaximumDay)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS WFSetup_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS WFSetup_PropertyCode, " & vbCrLf &
            "            T.IncludeTicketRequestInVacationRequest AS WFSetup_IncludeTicketRequestInVacationRequest, " & vbCrLf &
            "            T.AdvanceMaximumPercent AS WFSetup_AdvanceMaximumPercent, " & vbCrLf &
            "            T.AdvanceMaximumPercentWithLoans AS WFSetup_AdvanceMaximumPercentWithLoans, " & vbCrLf &
            "            T.AdvanceMinimumDay AS WFSetup_AdvanceMinimumDay, " & vbCrLf &
            "            T.AdvanceMaximumDay AS WFSetup_AdvanceMaximumDay, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.WFSetup AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps PropertyWeekendDays with three columns, again from a plural store set name. Each store
    ''' row carries one WeekendDay, so two rows with the same ClusterCode and PropertyCode but
    ''' different WeekendDay values come out as two separate PropertyWeekendDay entities.
    ''' </summary>
    Private Function GetView494() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PropertyWeekendDays", vbCrLf &
            "    SELECT VALUE -- Constructing PropertyWeekendDays" & vbCrLf &
            "        [BayanModel.PropertyWeekendDay](T1.PropertyWeekendDay_ClusterCode, T1.PropertyWeekendDay_PropertyCode, T1.PropertyWeekendDay_WeekendDay)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS PropertyWeekendDay_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS PropertyWeekendDay_PropertyCode, " & vbCrLf &
            "            T.WeekendDay AS PropertyWeekendDay_WeekendDay, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.PropertyWeekendDays AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps MIClassAges with eleven columns. MIClassCode comes third, after the cluster and
    ''' property codes, followed by AgeLimit, ServiceYears and six share columns: plain, DI and OI,
    ''' each as an employee and employer pair. The pair order must stay EmployeeShare before
    ''' EmployerShare in both lists.
    ''' </summary>
    Private Function GetView495() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' The six share arguments are passed in the same order as the store columns, for example
        ' T.DIEmployeeShare becomes MIClassAge_DIEmployeeShare as the eighth argument. An entity
        ' therefore holds exactly the stored numbers, with no sum or split computed here.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MIClassAges", vbCrLf &
            "    SELECT VALUE -- Constructing MIClassAges" & vbCrLf &
            "        [BayanModel.MIClassAge](T1.MIClassAge_ClusterCode, T1.MIClassAge_PropertyCode, T1.MIClassAge_MIClassCode, T1.MIClassAge_AgeLimit, T1.MIClassAge_ServiceYears, T1.MIClassAge_EmployeeShare, T1.MIClassAge_EmployerShare, T1.MIClassAge_DIEmployeeShare, T1.MIClassAge_DIEmployerShare, T1.MIClassAge_OIEmployeeShare, T1.MIClassAge_OIEmployerShare)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MIClassAge_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MIClassAge_PropertyCode, " & vbCrLf &
            "            T.MIClassCode AS MIClassAge_MIClassCode, " & vbCrLf &
            "            T.AgeLimit AS MIClassAge_AgeLimit, " & vbCrLf &
            "            T.ServiceYears AS MIClassAge_ServiceYears, " & vbCrLf &
            "            T.EmployeeShare AS MIClassAge_EmployeeShare, " & vbCrLf &
            "            T.EmployerShare AS MIClassAge_EmployerShare, " & vbCrLf &
            "            T.DIEmployeeShare AS MIClassAge_DIEmployeeShare, " & vbCrLf &
            "            T.DIEmployerShare AS MIClassAge_DIEmployerShare, " & vbCrLf &
            "            T.OIEmployeeShare AS MIClassAge_OIEmployeeShare, " & vbCrLf &
            "            T.OIEmployerShare AS MIClassAge_OIEmployerShare, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MIClassAges AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps MIClassDependants with twelve columns. The column list of MIClassAges is repeated with
    ''' DependantCode inserted as the fourth argument, so every later argument sits one place
    ''' further along than in MIClassAges. For example, EmployeeShare is sixth there and seventh
    ''' here.
    ''' </summary>
    Private Function GetView496() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MIClassDependants", vbCrLf &
            "    SELECT VALUE -- Constructing MIClassDependants" & vbCrLf &
            "        [BayanModel.MIClassDependant](T1.MIClassDependant_ClusterCode, T1.MIClassDependant_PropertyCode, T1.MIClassDependant_MIClassCode, T1.MIClassDependant_DependantCode, T1.MIClassDependant_AgeLimit, T1.MIClassDependant_ServiceYears, T1.MIClassDependant_EmployeeShare, T1.MIClassDependant_EmployerShare, T1.MIClassDependant_DIEmployeeShare, T1.MIClassDependant_DIEmployerShare, T1.MIClassDependant_OIEmployeeShare, T1.MIClassDependant_OIEmployerShare)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MIClassDependant_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MIClassDependant_PropertyCode, " & vbCrLf &
            "            T.MIClassCode AS MIClassDependant_MIClassCode, " & vbCrLf &
            "            T.DependantCode AS MIClassDependant_DependantCode, " & vbCrLf &
            "            T.AgeLimit AS MIClassDependant_AgeLimit, " & vbCrLf &
            "            T.ServiceYears AS MIClassDependant_ServiceYears, " & vbCrLf &
            "            T.EmployeeShare AS MIClassDependant_EmployeeShare, " & vbCrLf &
            "            T.EmployerShare AS MIClassDependant_EmployerShare, " & vbCrLf &
            "            T.DIEmployeeShare AS MIClassDependant_DIEmployeeShare, " & vbCrLf &
            "            T.DIEmployerShare AS MIClassDependant_DIEmployerShare, " & vbCrLf &
            "            T.OIEmployeeShare AS MIClassDependant_OIEmployeeShare, " & vbCrLf &
            "            T.OIEmployerShare AS MIClassDependant_OIEmployerShare, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MIClassDependants AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps MIClasses with five columns: the cluster, property and class codes, then MIClassName
    ''' and MIClassNameAlternate. The MIClassCode column also appears in the MIClassAges,
    ''' MIClassDependants and MIClassExceptions views, but each view reads its own table on its own.
    ''' </summary>
    Private Function GetView497() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MIClasses", vbCrLf &
            "    SELECT VALUE -- Constructing MIClasses" & vbCrLf &
            "        [BayanModel.MIClass](T1.MIClass_ClusterCode, T1.MIClass_PropertyCode, T1.MIClass_MIClassCode, T1.MIClass_MIClassName, T1.MIClass_MIClassNameAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MIClass_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MIClass_PropertyCode, " & vbCrLf &
            "            T.MIClassCode AS MIClass_MIClassCode, " & vbCrLf &
            "            T.MIClassName AS MIClass_MIClassName, " & vbCrLf &
            "            T.MIClassNameAlternate AS MIClass_MIClassNameAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MIClasses AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps MIClassExceptions with eight columns. RuleNumber follows MIClassCode, and
    ''' DependantRelationCode, DependantNumberBase, DiscountPercent and FullyCoveredByEmployee come
    ''' after it in that order. DiscountPercent is copied unchanged, so the entity receives whatever
    ''' scale the store column uses.
    ''' </summary>
    Private Function GetView498() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MIClassExceptions", vbCrLf &
            "    SELECT VALUE -- Constructing MIClassExceptions" & vbCrLf &
            "        [BayanModel.MIClassException](T1.MIClassException_ClusterCode, T1.MIClassException_PropertyCode, T1.MIClassException_MIClassCode, T1.MIClassException_RuleNumber, T1.MIClassException_DependantRelationCode, T1.MIClassException_DependantNumberBase, T1.MIClassException_DiscountPercent, T1.MIClassException_FullyCoveredByEmployee)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MIClassException_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MIClassException_PropertyCode, " & vbCrLf &
            "            T.MIClassCode AS MIClassException_MIClassCode, " & vbCrLf &
            "            T.RuleNumber AS MIClassException_RuleNumber, " & vbCrLf &
            "            T.DependantRelationCode AS MIClassException_DependantRelationCode, " & vbCrLf &
            "            T.DependantNumberBase AS MIClassException_DependantNumberBase, " & vbCrLf &
            "            T.DiscountPercent AS MIClassException_DiscountPercent, " & vbCrLf &
            "            T.FullyCoveredByEmployee AS MIClassException_FullyCoveredByEmployee, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MIClassExceptions AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps SCPointRules with five columns: the cluster and property codes, StartBasicSalary,
    ''' EndBasicSalary and SCPoints. The view returns the rows as separate entities and does not
    ''' check that salary ranges are ordered or free of overlap. A row with start 500 and end 400
    ''' would be returned as stored.
    ''' </summary>
    Private Function GetView499() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.SCPointRules", vbCrLf &
            "    SELECT VALUE -- Constructing SCPointRules" & vbCrLf &
            "        [BayanModel.SCPointRule](T1.SCPointRule_ClusterCode, T1.SCPointRule_PropertyCode, T1.SCPointRule_StartBasicSalary, T1.SCPointRule_EndBasicSalary, T1.SCPointRule_SCPoints)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS SCPointRule_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS SCPointRule_PropertyCode, " & vbCrLf &
            "            T.StartBasicSalary AS SCPointRule_StartBasicSalary, " & vbCrLf &
            "            T.EndBasicSalary AS SCPointRule_EndBasicSalary, " & vbCrLf &
            "            T.SCPoints AS SCPointRule_SCPoints, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.SCPointRules AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps EmployeeTicketBalances with five columns. EmployeeNumber and AgeGroupCode sit between
    ''' the property code and CurrentBalance. Each store row yields one entity, so an employee with
    ''' rows for two age groups appears twice with different AgeGroupCode values.
    ''' </summary>
    Private Function GetView500() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeTicketBalances", vbCrLf &
            "    SELECT VALUE -- Constructing EmployeeTicketBalances" & vbCrLf &
            "        [BayanModel.EmployeeTicketBalance](T1.EmployeeTicketBalance_ClusterCode, T1.EmployeeTicketBalance_PropertyCode, T1.EmployeeTicketBalance_EmployeeNumber, T1.EmployeeTicketBalance_AgeGroupCode, T1.EmployeeTicketBalance_CurrentBalance)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS EmployeeTicketBalance_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS EmployeeTicketBalance_PropertyCode, " & vbCrLf &
            "            T.EmployeeNumber AS EmployeeTicketBalance_EmployeeNumber, " & vbCrLf &
            "            T.AgeGroupCode AS EmployeeTicketBalance_AgeGroupCode, " & vbCrLf &
            "            T.CurrentBalance AS EmployeeTicketBalance_CurrentBalance, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.EmployeeTicketBalances AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps LoanInstallments with seven columns. LoanID and InstallmentNumber come third and
    ''' fourth, then InstallmentPayrollMonth, InstallmentAmount and PaidAmount. PaidAmount is read
    ''' from the installment row itself and is not summed from LoanPayments by this view.
    ''' </summary>
    Private Function GetView501() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' Both the installment row and the LoanPayments view below carry LoanID and
        ' InstallmentNumber. They are mapped independently, so nothing in this query relates an
        ' installment to its payments.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.LoanInstallments", vbCrLf &
            "    SELECT VALUE -- Constructing LoanInstallments" & vbCrLf &
            "        [BayanModel.LoanInstallment](T1.LoanInstallment_ClusterCode, T1.LoanInstallment_PropertyCode, T1.LoanInstallment_LoanID, T1.LoanInstallment_InstallmentNumber, T1.LoanInstallment_InstallmentPayrollMonth, T1.LoanInstallment_InstallmentAmount, T1.LoanInstallment_PaidAmount)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS LoanInstallment_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS LoanInstallment_PropertyCode, " & vbCrLf &
            "            T.LoanID AS LoanInstallment_LoanID, " & vbCrLf &
            "            T.InstallmentNumber AS LoanInstallment_InstallmentNumber, " & vbCrLf &
            "            T.InstallmentPayrollMonth AS LoanInstallment_InstallmentPayrollMonth, " & vbCrLf &
            "            T.InstallmentAmount AS LoanInstallment_InstallmentAmount, " & vbCrLf &
            "            T.PaidAmount AS LoanInstallment_PaidAmount, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.LoanInstallments AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps LoanPayments with nine columns. PaymentNumber follows LoanID and InstallmentNumber,
    ''' then PaymentDate, PayrollMonth, PaymentAmount and the IsCashPayment flag. PaymentDate and
    ''' PayrollMonth are separate store columns, and the view does not derive one from the other.
    ''' </summary>
    Private Function GetView502() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.LoanPayments", vbCrLf &
            "    SELECT VALUE -- Constructing LoanPayments" & vbCrLf &
            "        [BayanModel.LoanPayment](T1.LoanPayment_ClusterCode, T1.LoanPayment_PropertyCode, T1.LoanPayment_LoanID, T1.LoanPayment_InstallmentNumber, T1.LoanPayment_PaymentNumber, T1.LoanPayment_PaymentDate, T1.LoanPayment_PayrollMonth, T1.LoanPayment_PaymentAmount, T1.LoanPayment_IsCashPayment)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS LoanPayment_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS LoanPayment_PropertyCode, " & vbCrLf &
            "            T.LoanID AS LoanPayment_LoanID, " & vbCrLf &
            "            T.InstallmentNumber AS LoanPayment_InstallmentNumber, " & vbCrLf &
            "            T.PaymentNumber AS LoanPayment_PaymentNumber, " & vbCrLf &
            "            T.PaymentDate AS LoanPayment_PaymentDate, " & vbCrLf &
            "            T.PayrollMonth AS LoanPayment_PayrollMonth, " & vbCrLf &
            "            T.PaymentAmount AS LoanPayment_PaymentAmount, " & vbCrLf &
            "            T.IsCashPayment AS LoanPayment_IsCashPayment, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.LoanPayments AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

    ''' <summary>
    ''' Maps Loans with twelve columns, the widest view in this class, tied with MIClassDependants.
    ''' LoanAmount, MonthlyInstallmentAmount, PaidAmount and RemainingAmount are all copied as
    ''' stored. For a row with LoanAmount 1000 and PaidAmount 400, RemainingAmount is whatever the
    ''' table holds rather than a value of 600 computed here.
    ''' </summary>
    Private Function GetView503() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
        ' Active and WFRequestID are the last two constructor arguments. A Loan entity is built
        ' for every store row, active or not, because the query has no filter on Active.
        Dim result = New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Loans", vbCrLf &
            "    SELECT VALUE -- Constructing Loans" & vbCrLf &
            "        [BayanModel.Loan](T1.Loan_ClusterCode, T1.Loan_PropertyCode, T1.Loan_LoanID, T1.Loan_EmployeeNumber, T1.Loan_LoanTypeID, T1.Loan_FirstInstallmentMonth, T1.Loan_LoanAmount, T1.Loan_MonthlyInstallmentAmount, T1.Loan_PaidAmount, T1.Loan_RemainingAmount, T1.Loan_Active, T1.Loan_WFRequestID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS Loan_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS Loan_PropertyCode, " & vbCrLf &
            "            T.LoanID AS Loan_LoanID, " & vbCrLf &
            "            T.EmployeeNumber AS Loan_EmployeeNumber, " & vbCrLf &
            "            T.LoanTypeID AS Loan_LoanTypeID, " & vbCrLf &
            "            T.FirstInstallmentMonth AS Loan_FirstInstallmentMonth, " & vbCrLf &
            "            T.LoanAmount AS Loan_LoanAmount, " & vbCrLf &
            "            T.MonthlyInstallmentAmount AS Loan_MonthlyInstallmentAmount, " & vbCrLf &
            "            T.PaidAmount AS Loan_PaidAmount, " & vbCrLf &
            "            T.RemainingAmount AS Loan_RemainingAmount, " & vbCrLf &
            "            T.Active AS Loan_Active, " & vbCrLf &
            "            T.WFRequestID AS Loan_WFRequestID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.Loans AS T" & vbCrLf &
            "    ) AS T1")

        Return result
    End Function

End Class
End Namespace
