Option Strict Off
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Returns the Entity SQL view for the PublicHolidays entity set as a key/value pair. The
        ''' key names the set as container-dot-set, and the value is query text that reads the store
        ''' table and builds one PublicHoliday per row. The view takes no parameters and has no
        ''' WHERE clause, so every stored row becomes an entity. Nothing here is filtered, joined or
        ''' converted.
        ''' </summary>
        Private Function GetView604() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner SELECT renames each store column with a PublicHoliday_ prefix, and the
            ' outer SELECT VALUE passes those aliases to the type constructor. Entity SQL binds
            ' constructor arguments by position, so the six arguments must stay in the order the
            ' entity type declares its properties. Swapping StartDate and EndDate here would still
            ' parse but would exchange the two dates. The line break after the "-- Constructing"
            ' comment is part of the literal and is what ends that comment.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.PublicHolidays", "
    SELECT VALUE -- Constructing PublicHolidays
        [BayanModel.PublicHoliday](T1.PublicHoliday_ClusterCode, T1.PublicHoliday_PropertyCode, T1.PublicHoliday_StartDate, T1.PublicHoliday_EndDate, T1.PublicHoliday_Description, T1.PublicHoliday_DescriptionAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS PublicHoliday_ClusterCode, 
            T.PropertyCode AS PublicHoliday_PropertyCode, 
            T.StartDate AS PublicHoliday_StartDate, 
            T.EndDate AS PublicHoliday_EndDate, 
            T.Description AS PublicHoliday_Description, 
            T.DescriptionAlternate AS PublicHoliday_DescriptionAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.PublicHolidays AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Builds the SocialSecuritySetups view from fragments rather than one literal. The
        ''' fragments are joined in call order, so the result is one query of the same shape the
        ''' other methods return whole, mapping the fourteen SocialSecuritySetup columns one to one.
        ''' </summary>
        Private Function GetView605() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' 2231 is only the starting capacity. If the appended text is longer, the builder
            ' grows on its own, so this number affects how often memory is reallocated, not the
            ' query that comes out.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2231)
            ' Fragment boundaries fall in the middle of identifiers and carry no meaning. This
            ' piece ends with "[BayanModel.Soc" and the next starts with "ialSecuritySetup]",
            ' which join to give "[BayanModel.SocialSecuritySetup]". When renaming a column,
            ' search the joined text, because a name may be split across two Append calls. The
            ' newline inside this first fragment also ends the "--" comment; without it the
            ' comment would run on and swallow the type constructor.
            builder.Append("
    SELECT VALUE -- Constructing SocialSecuritySetups
        [BayanModel.Soc")
            ' These appends list the constructor arguments. As in the single-literal views, their
            ' order is positional and must match the property order of the SocialSecuritySetup
            ' type, for example MinimumSalary before MaximumSalary.
            builder.Append("ialSecuritySetup](T1.SocialSecuritySetup_ClusterCode, T1.SocialSecuritySetup_Pro")
            builder.Append("pertyCode, T1.SocialSecuritySetup_UseSocialSecurity, T1.SocialSecuritySetup_Dedu")
            builder.Append("ctionBasedOnWorkingDays, T1.SocialSecuritySetup_DeductionMinimumWorkingDays, T1.")
            builder.Append("SocialSecuritySetup_SalaryRoundingDecimals, T1.SocialSecuritySetup_MinimumSalary")
            builder.Append(", T1.SocialSecuritySetup_MaximumSalary, T1.SocialSecuritySetup_CalculateSalaryEv")
            builder.Append("eryMonth, T1.SocialSecuritySetup_SalaryCalculationBasedOnMonthlyPayrollCalculati")
            builder.Append("on, T1.SocialSecuritySetup_AskForCalculatingSalary, T1.SocialSecuritySetup_Deduc")
            builder.Append("tForTerminatedEmployeeBeforeEndOfMonth, T1.SocialSecuritySetup_DeductForEmployee")
            builder.Append("sHiredAndTerminatedinSameMonth, T1.SocialSecuritySetup_UseIncrementalCalculation")
            ' The constructor's closing parenthesis and the start of the derived table share this
            ' fragment. Dropping or duplicating it unbalances the parentheses, and the returned
            ' text no longer parses as Entity SQL.
            builder.Append(")
    FROM (
        SELECT 
            T.ClusterCode AS SocialSecuritySetup")
            ' From here on, each pair of fragments produces one "T.Column AS
            ' SocialSecuritySetup_Column," line of the inner projection. Every alias produced here
            ' must be spelled exactly as the T1 list above references it, or the outer query
            ' cannot resolve the name.
            builder.Append("_ClusterCode, 
            T.PropertyCode AS SocialSecuritySetup_PropertyCode, ")
            builder.Append("
            T.UseSocialSecurity AS SocialSecuritySetup_UseSocialSecurity, 
  ")
            builder.Append("          T.DeductionBasedOnWorkingDays AS SocialSecuritySetup_DeductionBasedOnW")
            builder.Append("orkingDays, 
            T.DeductionMinimumWorkingDays AS SocialSecuritySetup_D")
            builder.Append("eductionMinimumWorkingDays, 
            T.SalaryRoundingDecimals AS SocialSecu")
            builder.Append("ritySetup_SalaryRoundingDecimals, 
            T.MinimumSalary AS SocialSecurit")
            builder.Append("ySetup_MinimumSalary, 
            T.MaximumSalary AS SocialSecuritySetup_Maxim")
            builder.Append("umSalary, 
            T.CalculateSalaryEveryMonth AS SocialSecuritySetup_Calcu")
            builder.Append("lateSalaryEveryMonth, 
            T.SalaryCalculationBasedOnMonthlyPayrollCalc")
            builder.Append("ulation AS SocialSecuritySetup_SalaryCalculationBasedOnMonthlyPayrollCalculation")
            builder.Append(", 
            T.AskForCalculatingSalary AS SocialSecuritySetup_AskForCalculati")
            builder.Append("ngSalary, 
            T.DeductForTerminatedEmployeeBeforeEndOfMonth AS SocialS")
            builder.Append("ecuritySetup_DeductForTerminatedEmployeeBeforeEndOfMonth, 
            T.Deduct")
            builder.Append("ForEmployeesHiredAndTerminatedinSameMonth AS SocialSecuritySetup_DeductForEmploy")
            builder.Append("eesHiredAndTerminatedinSameMonth, 
            T.UseIncrementalCalculation AS S")
            ' The constant True column is the last projected item and carries no trailing comma.
            ' New columns belong before it, each followed by a comma.
            builder.Append("ocialSecuritySetup_UseIncrementalCalculation, 
            True AS _from0
    ")
            ' The store side reads the singular table SocialSecuritySetup, while the entity set
            ' key uses SocialSecuritySetups. The two names are independent, and renaming one does
            ' not rename the other.
            builder.Append("    FROM BayanModelStoreContainer.SocialSecuritySetup AS T
    ) AS T1")
            ' ToString runs once, after all appends, so the pair's value is the complete query.
            ' The key string identifies which entity set this view serves.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.SocialSecuritySetups", builder.ToString)
        End Function
        
        ''' <summary>
        ''' Returns the SSShareRules view, mapping eleven columns of the SSShareRules store table
        ''' one to one onto SSShareRule, with no filter.
        ''' </summary>
        Private Function GetView606() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The percent and maximum columns pass through unchanged, because the view applies no
            ' arithmetic. The employee and employer pairs sit next to each other in the argument
            ' list. Since binding is positional, swapping EmployeeShareMax and EmployerShareMax
            ' would go unnoticed by any type check wherever both columns share a type.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.SSShareRules", "
    SELECT VALUE -- Constructing SSShareRules
        [BayanModel.SSShareRule](T1.SSShareRule_ClusterCode, T1.SSShareRule_PropertyCode, T1.SSShareRule_RuleNumber, T1.SSShareRule_ShareTypeCode, T1.SSShareRule_NationalityCode, T1.SSShareRule_Foreigner, T1.SSShareRule_EmployeeSharePercent, T1.SSShareRule_EmployeeShareMax, T1.SSShareRule_EmployerSharePercent, T1.SSShareRule_EmployerShareMax, T1.SSShareRule_TotalShareMax)
    FROM (
        SELECT 
            T.ClusterCode AS SSShareRule_ClusterCode, 
            T.PropertyCode AS SSShareRule_PropertyCode, 
            T.RuleNumber AS SSShareRule_RuleNumber, 
            T.ShareTypeCode AS SSShareRule_ShareTypeCode, 
            T.NationalityCode AS SSShareRule_NationalityCode, 
            T.Foreigner AS SSShareRule_Foreigner, 
            T.EmployeeSharePercent AS SSShareRule_EmployeeSharePercent, 
            T.EmployeeShareMax AS SSShareRule_EmployeeShareMax, 
            T.EmployerSharePercent AS SSShareRule_EmployerSharePercent, 
            T.EmployerShareMax AS SSShareRule_EmployerShareMax, 
            T.TotalShareMax AS SSShareRule_TotalShareMax, 
            True AS _from0
        FROM BayanModelStoreContainer.SSShareRules AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the SSShareTypes view, mapping five columns onto SSShareType. SSShareRules
        ''' carries a column of the same name, ShareTypeCode, but this view expresses no
        ''' relationship between the two sets.
        ''' </summary>
        Private Function GetView607() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The query has no COALESCE, CASE or WHERE, so whatever the store holds in
            ' ShareTypeNameAlternate, including NULL, is exactly what gets projected.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.SSShareTypes", "
    SELECT VALUE -- Constructing SSShareTypes
        [BayanModel.SSShareType](T1.SSShareType_ClusterCode, T1.SSShareType_PropertyCode, T1.SSShareType_ShareTypeCode, T1.SSShareType_ShareTypeName, T1.SSShareType_ShareTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SSShareType_ClusterCode, 
            T.PropertyCode AS SSShareType_PropertyCode, 
            T.ShareTypeCode AS SSShareType_ShareTypeCode, 
            T.ShareTypeName AS SSShareType_ShareTypeName, 
            T.ShareTypeNameAlternate AS SSShareType_ShareTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.SSShareTypes AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the WFRequestCategories view. Unlike most views in this class, its row has no
        ''' PropertyCode, only ClusterCode plus the category code and its two names.
        ''' </summary>
        Private Function GetView608() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The four arguments follow the declared order of WFRequestCategory. Adding a column
            ' would need both an inner alias and a constructor argument in the matching position.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.WFRequestCategories", "
    SELECT VALUE -- Constructing WFRequestCategories
        [BayanModel.WFRequestCategory](T1.WFRequestCategory_ClusterCode, T1.WFRequestCategory_RequestCatCode, T1.WFRequestCategory_RequestCatName, T1.WFRequestCategory_RequestCatNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestCategory_ClusterCode, 
            T.RequestCatCode AS WFRequestCategory_RequestCatCode, 
            T.RequestCatName AS WFRequestCategory_RequestCatName, 
            T.RequestCatNameAlternate AS WFRequestCategory_RequestCatNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.WFRequestCategories AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the WFEmailTemplateRules view, mapping eight columns onto WFEmailTemplateRule.
        ''' </summary>
        Private Function GetView609() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The rule carries both a RuleID and a RuleNumber and refers to a template only
            ' through TemplateID. The view keeps these as plain scalars and does not join
            ' WFEmailTemplates.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.WFEmailTemplateRules", "
    SELECT VALUE -- Constructing WFEmailTemplateRules
        [BayanModel.WFEmailTemplateRule](T1.WFEmailTemplateRule_ClusterCode, T1.WFEmailTemplateRule_PropertyCode, T1.WFEmailTemplateRule_RuleID, T1.WFEmailTemplateRule_RuleNumber, T1.WFEmailTemplateRule_EventTypeID, T1.WFEmailTemplateRule_RequestTypeID, T1.WFEmailTemplateRule_ChangeToStateCode, T1.WFEmailTemplateRule_TemplateID)
    FROM (
        SELECT 
            T.ClusterCode AS WFEmailTemplateRule_ClusterCode, 
            T.PropertyCode AS WFEmailTemplateRule_PropertyCode, 
            T.RuleID AS WFEmailTemplateRule_RuleID, 
            T.RuleNumber AS WFEmailTemplateRule_RuleNumber, 
            T.EventTypeID AS WFEmailTemplateRule_EventTypeID, 
            T.RequestTypeID AS WFEmailTemplateRule_RequestTypeID, 
            T.ChangeToStateCode AS WFEmailTemplateRule_ChangeToStateCode, 
            T.TemplateID AS WFEmailTemplateRule_TemplateID, 
            True AS _from0
        FROM BayanModelStoreContainer.WFEmailTemplateRules AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the WFEmailTemplates view, mapping seven columns onto WFEmailTemplate.
        ''' </summary>
        Private Function GetView610() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The subject and message detail columns are copied as stored. This query does no
            ' trimming, placeholder expansion or other text processing.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.WFEmailTemplates", "
    SELECT VALUE -- Constructing WFEmailTemplates
        [BayanModel.WFEmailTemplate](T1.WFEmailTemplate_ClusterCode, T1.WFEmailTemplate_PropertyCode, T1.WFEmailTemplate_TemplateID, T1.WFEmailTemplate_TemplateName, T1.WFEmailTemplate_TemplateNameAlternate, T1.WFEmailTemplate_TemplateSubjectDetails, T1.WFEmailTemplate_TemplateMessageDetails)
    FROM (
        SELECT 
            T.ClusterCode AS WFEmailTemplate_ClusterCode, 
            T.PropertyCode AS WFEmailTemplate_PropertyCode, 
            T.TemplateID AS WFEmailTemplate_TemplateID, 
            T.TemplateName AS WFEmailTemplate_TemplateName, 
            T.TemplateNameAlternate AS WFEmailTemplate_TemplateNameAlternate, 
            T.TemplateSubjectDetails AS WFEmailTemplate_TemplateSubjectDetails, 
            T.TemplateMessageDetails AS WFEmailTemplate_TemplateMessageDetails, 
            True AS _from0
        FROM BayanModelStoreContainer.WFEmailTemplates AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the VacationEntitlementsExtras view. The store table is the singular
        ''' VacationEntitlementsExtra, while the set uses the plural name.
        ''' </summary>
        Private Function GetView611() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Twelve columns map one to one. The criterion columns (employee type, grade, level
            ' and service years) are projected as stored, so how a rule is matched cannot be read
            ' from this view. EntitlementDays is likewise returned as stored.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.VacationEntitlementsExtras", "
    SELECT VALUE -- Constructing VacationEntitlementsExtras
        [BayanModel.VacationEntitlementsExtra](T1.VacationEntitlementsExtra_ClusterCode, T1.VacationEntitlementsExtra_PropertyCode, T1.VacationEntitlementsExtra_VacationTypeCode, T1.VacationEntitlementsExtra_RuleNumber, T1.VacationEntitlementsExtra_EntitlementDays, T1.VacationEntitlementsExtra_EmployeeTypeCode, T1.VacationEntitlementsExtra_EmployeeTypeCollectionID, T1.VacationEntitlementsExtra_GradeCode, T1.VacationEntitlementsExtra_GradeCollectionID, T1.VacationEntitlementsExtra_LevelCode, T1.VacationEntitlementsExtra_ServiceYears, T1.VacationEntitlementsExtra_ServiceYearsTypeID)
    FROM (
        SELECT 
            T.ClusterCode AS VacationEntitlementsExtra_ClusterCode, 
            T.PropertyCode AS VacationEntitlementsExtra_PropertyCode, 
            T.VacationTypeCode AS VacationEntitlementsExtra_VacationTypeCode, 
            T.RuleNumber AS VacationEntitlementsExtra_RuleNumber, 
            T.EntitlementDays AS VacationEntitlementsExtra_EntitlementDays, 
            T.EmployeeTypeCode AS VacationEntitlementsExtra_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS VacationEntitlementsExtra_EmployeeTypeCollectionID, 
            T.GradeCode AS VacationEntitlementsExtra_GradeCode, 
            T.GradeCollectionID AS VacationEntitlementsExtra_GradeCollectionID, 
            T.LevelCode AS VacationEntitlementsExtra_LevelCode, 
            T.ServiceYears AS VacationEntitlementsExtra_ServiceYears, 
            T.ServiceYearsTypeID AS VacationEntitlementsExtra_ServiceYearsTypeID, 
            True AS _from0
        FROM BayanModelStoreContainer.VacationEntitlementsExtra AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the EmployeePasswords view, mapping five columns onto EmployeePassword, one
        ''' entity per stored row.
        ''' </summary>
        Private Function GetView612() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ChangeDate and Password are projected exactly as stored. The query neither
            ' transforms nor filters them, so the entity receives whatever form the store holds.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.EmployeePasswords", "
    SELECT VALUE -- Constructing EmployeePasswords
        [BayanModel.EmployeePassword](T1.EmployeePassword_ClusterCode, T1.EmployeePassword_PropertyCode, T1.EmployeePassword_EmployeeNumber, T1.EmployeePassword_ChangeDate, T1.EmployeePassword_Password)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeePassword_ClusterCode, 
            T.PropertyCode AS EmployeePassword_PropertyCode, 
            T.EmployeeNumber AS EmployeePassword_EmployeeNumber, 
            T.ChangeDate AS EmployeePassword_ChangeDate, 
            T.Password AS EmployeePassword_Password, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeePasswords AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the EmployeeProperties view, mapping seven columns onto EmployeeProperty.
        ''' </summary>
        Private Function GetView613() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Here EmployeePropertyCode is the second constructor argument and PropertyCode the
            ' fourth, unlike the views where PropertyCode directly follows ClusterCode. The order
            ' follows this entity type, so copying the argument list from another view would
            ' assign values to the wrong properties.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.EmployeeProperties", "
    SELECT VALUE -- Constructing EmployeeProperties
        [BayanModel.EmployeeProperty](T1.EmployeeProperty_ClusterCode, T1.EmployeeProperty_EmployeePropertyCode, T1.EmployeeProperty_EmployeeNumber, T1.EmployeeProperty_PropertyCode, T1.EmployeeProperty_GroupID, T1.EmployeeProperty_EmployeeFlags, T1.EmployeeProperty_EmployeeMenuRights)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeProperty_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeProperty_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeProperty_EmployeeNumber, 
            T.PropertyCode AS EmployeeProperty_PropertyCode, 
            T.GroupID AS EmployeeProperty_GroupID, 
            T.EmployeeFlags AS EmployeeProperty_EmployeeFlags, 
            T.EmployeeMenuRights AS EmployeeProperty_EmployeeMenuRights, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeProperties AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the EmployeeSystemSettings view, mapping five columns onto
        ''' EmployeeSystemSetting.
        ''' </summary>
        Private Function GetView614() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' DashboardSettings is passed through as a single column, so any structure inside it
            ' is invisible to this query.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.EmployeeSystemSettings", "
    SELECT VALUE -- Constructing EmployeeSystemSettings
        [BayanModel.EmployeeSystemSetting](T1.EmployeeSystemSetting_ClusterCode, T1.EmployeeSystemSetting_PropertyCode, T1.EmployeeSystemSetting_EmployeeNumber, T1.EmployeeSystemSetting_SystemCode, T1.EmployeeSystemSetting_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeSystemSetting_ClusterCode, 
            T.PropertyCode AS EmployeeSystemSetting_PropertyCode, 
            T.EmployeeNumber AS EmployeeSystemSetting_EmployeeNumber, 
            T.SystemCode AS EmployeeSystemSetting_SystemCode, 
            T.DashboardSettings AS EmployeeSystemSetting_DashboardSettings, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeSystemSettings AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the EventCategories view. Like WFRequestCategories, it has no PropertyCode; the
        ''' only codes on the row are ClusterCode and EventCategoryID.
        ''' </summary>
        Private Function GetView615() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' EventNature is the fifth and last argument, and the five inner aliases match the
            ' five T1 references one to one.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.EventCategories", "
    SELECT VALUE -- Constructing EventCategories
        [BayanModel.EventCategory](T1.EventCategory_ClusterCode, T1.EventCategory_EventCategoryID, T1.EventCategory_EventCategoryName, T1.EventCategory_EventCategoryNameAlternate, T1.EventCategory_EventNature)
    FROM (
        SELECT 
            T.ClusterCode AS EventCategory_ClusterCode, 
            T.EventCategoryID AS EventCategory_EventCategoryID, 
            T.EventCategoryName AS EventCategory_EventCategoryName, 
            T.EventCategoryNameAlternate AS EventCategory_EventCategoryNameAlternate, 
            T.EventNature AS EventCategory_EventNature, 
            True AS _from0
        FROM BayanModelStoreContainer.EventCategories AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Builds the EventRuleNotifications view from fragments, mapping seventeen columns onto
        ''' EventRuleNotification. The joined text has the same shape as the single-literal views.
        ''' </summary>
        Private Function GetView616() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' 2324 is only the starting capacity and does not limit the length of the query.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2324)
            ' The first fragment ends at "[BayanModel.E" and the next continues with
            ' "ventRuleNotification]", so the full type name exists only in the joined text.
            builder.Append("
    SELECT VALUE -- Constructing EventRuleNotifications
        [BayanModel.E")
            ' The recipient columns come in code and collection pairs (occupation, role and unit)
            ' plus a single designation ID. Each is a separate positional argument, so their order
            ' here must match the entity type exactly.
            builder.Append("ventRuleNotification](T1.EventRuleNotification_ClusterCode, T1.EventRuleNotifica")
            builder.Append("tion_PropertyCode, T1.EventRuleNotification_EventCategoryID, T1.EventRuleNotific")
            builder.Append("ation_RuleID, T1.EventRuleNotification_NotificationID, T1.EventRuleNotification_")
            builder.Append("NotificationNumber, T1.EventRuleNotification_RecipientPropertyCode, T1.EventRule")
            builder.Append("Notification_RecipientOccupationCode, T1.EventRuleNotification_RecipientOccupati")
            builder.Append("onCollectionID, T1.EventRuleNotification_RecipientRoleID, T1.EventRuleNotificati")
            builder.Append("on_RecipientRoleCollectionID, T1.EventRuleNotification_RecipientDesignationID, T")
            builder.Append("1.EventRuleNotification_RecipientUnitID, T1.EventRuleNotification_RecipientUnitC")
            builder.Append("ollectionID, T1.EventRuleNotification_IsEmployee, T1.EventRuleNotification_Recur")
            ' This fragment closes the argument list with NotificationDays and also opens the
            ' derived table. It ends mid-keyword with "SELEC", which the next append completes as
            ' "SELECT".
            builder.Append("siveLevel, T1.EventRuleNotification_NotificationDays)
    FROM (
        SELEC")
            builder.Append("T 
            T.ClusterCode AS EventRuleNotification_ClusterCode, 
          ")
            builder.Append("  T.PropertyCode AS EventRuleNotification_PropertyCode, 
            T.EventCat")
            builder.Append("egoryID AS EventRuleNotification_EventCategoryID, 
            T.RuleID AS Even")
            builder.Append("tRuleNotification_RuleID, 
            T.NotificationID AS EventRuleNotificatio")
            builder.Append("n_NotificationID, 
            T.NotificationNumber AS EventRuleNotification_No")
            builder.Append("tificationNumber, 
            T.RecipientPropertyCode AS EventRuleNotification")
            builder.Append("_RecipientPropertyCode, 
            T.RecipientOccupationCode AS EventRuleNoti")
            builder.Append("fication_RecipientOccupationCode, 
            T.RecipientOccupationCollectionI")
            builder.Append("D AS EventRuleNotification_RecipientOccupationCollectionID, 
            T.Reci")
            builder.Append("pientRoleID AS EventRuleNotification_RecipientRoleID, 
            T.RecipientR")
            builder.Append("oleCollectionID AS EventRuleNotification_RecipientRoleCollectionID, 
          ")
            builder.Append("  T.RecipientDesignationID AS EventRuleNotification_RecipientDesignationID, 
  ")
            builder.Append("          T.RecipientUnitID AS EventRuleNotification_RecipientUnitID, 
        ")
            builder.Append("    T.RecipientUnitCollectionID AS EventRuleNotification_RecipientUnitCollection")
            builder.Append("ID, 
            T.IsEmployee AS EventRuleNotification_IsEmployee, 
          ")
            builder.Append("  T.RecursiveLevel AS EventRuleNotification_RecursiveLevel, 
            T.Noti")
            ' This boundary splits the constant alias: "True AS _f" plus "rom0" gives "_from0".
            builder.Append("ficationDays AS EventRuleNotification_NotificationDays, 
            True AS _f")
            ' The store table EventRuleNotifications has the same name as the set. The closing ")
            ' A" here and the next fragment's "S T1" together form ") AS T1", the derived-table
            ' alias that every outer T1 reference depends on.
            builder.Append("rom0
        FROM BayanModelStoreContainer.EventRuleNotifications AS T
    ) A")
            builder.Append("S T1")
            ' The pair is created only after the final append and is keyed by
            ' BayanEntities.EventRuleNotifications.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EventRuleNotifications", builder.ToString)
        End Function
        
        ''' <summary>
        ''' Returns the EventRules view, mapping fourteen columns onto EventRule.
        ''' </summary>
        Private Function GetView617() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Criteria such as GenderCode, ServiceYears, ServiceDays and Age are projected as
            ' stored. The view does not check whether any employee meets them.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.EventRules", "
    SELECT VALUE -- Constructing EventRules
        [BayanModel.EventRule](T1.EventRule_ClusterCode, T1.EventRule_PropertyCode, T1.EventRule_EventCategoryID, T1.EventRule_RuleID, T1.EventRule_RuleNumber, T1.EventRule_GenderCode, T1.EventRule_ServiceYears, T1.EventRule_ServiceDays, T1.EventRule_VacationTypeCode, T1.EventRule_OfficialDocumentTypeCode, T1.EventRule_DependantRelationCode, T1.EventRule_DependantTypeCode, T1.EventRule_Age, T1.EventRule_EventDays)
    FROM (
        SELECT 
            T.ClusterCode AS EventRule_ClusterCode, 
            T.PropertyCode AS EventRule_PropertyCode, 
            T.EventCategoryID AS EventRule_EventCategoryID, 
            T.RuleID AS EventRule_RuleID, 
            T.RuleNumber AS EventRule_RuleNumber, 
            T.GenderCode AS EventRule_GenderCode, 
            T.ServiceYears AS EventRule_ServiceYears, 
            T.ServiceDays AS EventRule_ServiceDays, 
            T.VacationTypeCode AS EventRule_VacationTypeCode, 
            T.OfficialDocumentTypeCode AS EventRule_OfficialDocumentTypeCode, 
            T.DependantRelationCode AS EventRule_DependantRelationCode, 
            T.DependantTypeCode AS EventRule_DependantTypeCode, 
            T.Age AS EventRule_Age, 
            T.EventDays AS EventRule_EventDays, 
            True AS _from0
        FROM BayanModelStoreContainer.EventRules AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the Events view, mapping nine columns onto Event.
        ''' </summary>
        Private Function GetView618() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ExpiryDate and Enabled are only projected, not used as filters. As a result, expired
            ' or disabled events are returned alongside all others.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.Events", "
    SELECT VALUE -- Constructing Events
        [BayanModel.Event](T1.Event_ClusterCode, T1.Event_PropertyCode, T1.Event_EventID, T1.Event_EventTypeID, T1.Event_EmployeeNumber, T1.Event_DependantNumber, T1.Event_ExpiryDate, T1.Event_Enabled, T1.Event_EventDetails)
    FROM (
        SELECT 
            T.ClusterCode AS Event_ClusterCode, 
            T.PropertyCode AS Event_PropertyCode, 
            T.EventID AS Event_EventID, 
            T.EventTypeID AS Event_EventTypeID, 
            T.EmployeeNumber AS Event_EmployeeNumber, 
            T.DependantNumber AS Event_DependantNumber, 
            T.ExpiryDate AS Event_ExpiryDate, 
            T.Enabled AS Event_Enabled, 
            T.EventDetails AS Event_EventDetails, 
            True AS _from0
        FROM BayanModelStoreContainer.Events AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the EventTypes view, mapping eight columns onto EventType.
        ''' </summary>
        Private Function GetView619() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' EventType refers to the category, vacation type, document type and checklist item
            ' only through scalar columns. No join reaches those sets.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.EventTypes", "
    SELECT VALUE -- Constructing EventTypes
        [BayanModel.EventType](T1.EventType_ClusterCode, T1.EventType_PropertyCode, T1.EventType_EventTypeID, T1.EventType_EventCategoryID, T1.EventType_VacationTypeCode, T1.EventType_OfficialDocumentTypeCode, T1.EventType_EmploymentCheckListItemCode, T1.EventType_ReminderInterval)
    FROM (
        SELECT 
            T.ClusterCode AS EventType_ClusterCode, 
            T.PropertyCode AS EventType_PropertyCode, 
            T.EventTypeID AS EventType_EventTypeID, 
            T.EventCategoryID AS EventType_EventCategoryID, 
            T.VacationTypeCode AS EventType_VacationTypeCode, 
            T.OfficialDocumentTypeCode AS EventType_OfficialDocumentTypeCode, 
            T.EmploymentCheckListItemCode AS EventType_EmploymentCheckListItemCode, 
            T.ReminderInterval AS EventType_ReminderInterval, 
            True AS _from0
        FROM BayanModelStoreContainer.EventTypes AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the PayrollLogs view. The set name is plural, but the store table is the
        ''' singular PayrollLog.
        ''' </summary>
        Private Function GetView620() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' LogID is the first constructor argument, ahead of ClusterCode, as this entity type
            ' declares it. StartTime and EndTime are returned as stored, with no computed duration
            ' or filter on either.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.PayrollLogs", "
    SELECT VALUE -- Constructing PayrollLogs
        [BayanModel.PayrollLog](T1.PayrollLog_LogID, T1.PayrollLog_ClusterCode, T1.PayrollLog_PropertyCode, T1.PayrollLog_PayMonth, T1.PayrollLog_EmployeeNumber, T1.PayrollLog_StartTime, T1.PayrollLog_EndTime, T1.PayrollLog_Comments, T1.PayrollLog_CalculateSocialSecuritySalary, T1.PayrollLog_CalculateSocialSecuritySalaryForNewHires)
    FROM (
        SELECT 
            T.LogID AS PayrollLog_LogID, 
            T.ClusterCode AS PayrollLog_ClusterCode, 
            T.PropertyCode AS PayrollLog_PropertyCode, 
            T.PayMonth AS PayrollLog_PayMonth, 
            T.EmployeeNumber AS PayrollLog_EmployeeNumber, 
            T.StartTime AS PayrollLog_StartTime, 
            T.EndTime AS PayrollLog_EndTime, 
            T.Comments AS PayrollLog_Comments, 
            T.CalculateSocialSecuritySalary AS PayrollLog_CalculateSocialSecuritySalary, 
            T.CalculateSocialSecuritySalaryForNewHires AS PayrollLog_CalculateSocialSecuritySalaryForNewHires, 
            True AS _from0
        FROM BayanModelStoreContainer.PayrollLog AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the PayrollLogEmployees view, mapping six columns onto PayrollLogEmployee. It
        ''' uses the same LogID-first argument order as PayrollLogs.
        ''' </summary>
        Private Function GetView621() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' StateID and Comments are projected as stored. The view does not join PayrollLogs, so
            ' rows are returned for any LogID without checking that a matching log exists.
            Return New System.Collections.Generic.KeyValuePair(Of String, Global.System.String)("BayanEntities.PayrollLogEmployees", "
    SELECT VALUE -- Constructing PayrollLogEmployees
        [BayanModel.PayrollLogEmployee](T1.PayrollLogEmployee_LogID, T1.PayrollLogEmployee_ClusterCode, T1.PayrollLogEmployee_PropertyCode, T1.PayrollLogEmployee_EmployeeNumber, T1.PayrollLogEmployee_StateID, T1.PayrollLogEmployee_Comments)
    FROM (
        SELECT 
            T.LogID AS PayrollLogEmployee_LogID, 
            T.ClusterCode AS PayrollLogEmployee_ClusterCode, 
            T.PropertyCode AS PayrollLogEmployee_PropertyCode, 
            T.EmployeeNumber AS PayrollLogEmployee_EmployeeNumber, 
            T.StateID AS PayrollLogEmployee_StateID, 
            T.Comments AS PayrollLogEmployee_Comments, 
            True AS _from0
        FROM BayanModelStoreContainer.PayrollLogEmployees AS T
    ) AS T1")
        End Function
    End Class
End Namespace
