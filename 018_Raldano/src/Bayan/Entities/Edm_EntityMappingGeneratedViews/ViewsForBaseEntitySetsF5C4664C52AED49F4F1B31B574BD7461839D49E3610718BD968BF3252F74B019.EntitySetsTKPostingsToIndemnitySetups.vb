' Supplies Entity Framework mapping views as text. Each private function returns a new pair: the
' key names one entity set in the BayanEntities container, and the value is an Entity SQL query
' that builds that set's BayanModel entities from one table in BayanModelStoreContainer. Every
' query has the same two-level shape. An inner SELECT reads a single store table with no join,
' filter or ordering, renames each column to an entity-prefixed alias and adds a constant _from0
' column. An outer SELECT VALUE then passes those aliases to the entity type's constructor. The
' functions share no state and may be called in any order.
Imports System.Data.Mapping

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

	Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
		Inherits EntityViewContainer
		
        ''' <summary>
        ''' Maps BayanEntities.TKPostings one-to-one onto the store table TKPostings, so each table
        ''' row yields exactly one TKPosting with seven values. The outer constructor call is
        ''' positional, so the argument order (ClusterCode, TKPostingID, TKPostingDescription,
        ''' PropertyCode, PayMonth, PostedBy, PostedOn) must follow the declared property order of
        ''' BayanModel.TKPosting. Swapping two arguments of compatible type would not fail; it would
        ''' quietly load values into the wrong properties.
        ''' </summary>
        Private Function GetView462() As KeyValuePair(Of String, String)
            ' The key must match the entity set name exactly, including the BayanEntities prefix.
            ' The multi-line literal keeps its line breaks, which Entity SQL reads as whitespace.
            ' The text after -- is an Entity SQL comment inside the query, not a Visual Basic
            ' comment.
            Return new KeyValuePair(Of String, string)("BayanEntities.TKPostings", "
    SELECT VALUE -- Constructing TKPostings
        [BayanModel.TKPosting](T1.TKPosting_ClusterCode, T1.TKPosting_TKPostingID, T1.TKPosting_TKPostingDescription, T1.TKPosting_PropertyCode, T1.TKPosting_PayMonth, T1.TKPosting_PostedBy, T1.TKPosting_PostedOn)
    FROM (
        SELECT 
            T.ClusterCode AS TKPosting_ClusterCode, 
            T.TKPostingID AS TKPosting_TKPostingID, 
            T.TKPostingDescription AS TKPosting_TKPostingDescription, 
            T.PropertyCode AS TKPosting_PropertyCode, 
            T.PayMonth AS TKPosting_PayMonth, 
            T.PostedBy AS TKPosting_PostedBy, 
            T.PostedOn AS TKPosting_PostedOn, 
            True AS _from0
        FROM BayanModelStoreContainer.TKPostings AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Projects all four columns of SystemCollectionAdminUnits with no substitution or
        ''' filtering, so a null in any column reaches the entity unchanged. The constant _from0 is
        ''' never passed to the constructor; only the prefixed aliases are consumed. Renaming an
        ''' alias in the inner list therefore needs the same rename in the constructor arguments, or
        ''' the outer query refers to a column that no longer exists.
        ''' </summary>
        Private Function GetView463() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollectionAdminUnits", "
    SELECT VALUE -- Constructing SystemCollectionAdminUnits
        [BayanModel.SystemCollectionAdminUnit](T1.SystemCollectionAdminUnit_ClusterCode, T1.SystemCollectionAdminUnit_CollectionID, T1.SystemCollectionAdminUnit_PropertyCode, T1.SystemCollectionAdminUnit_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionAdminUnit_ClusterCode, 
            T.CollectionID AS SystemCollectionAdminUnit_CollectionID, 
            T.PropertyCode AS SystemCollectionAdminUnit_PropertyCode, 
            T.UnitID AS SystemCollectionAdminUnit_UnitID, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionAdminUnits AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Follows the same four-column pattern for SystemCollectionOccupations, with CollectionID
        ''' before PropertyCode in the constructor. A column added to the table or the type must be
        ''' added in both places: once as an aliased column in the inner SELECT and once at the
        ''' matching position in the constructor call.
        ''' </summary>
        Private Function GetView464() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollectionOccupations", "
    SELECT VALUE -- Constructing SystemCollectionOccupations
        [BayanModel.SystemCollectionOccupation](T1.SystemCollectionOccupation_ClusterCode, T1.SystemCollectionOccupation_CollectionID, T1.SystemCollectionOccupation_PropertyCode, T1.SystemCollectionOccupation_OccupationCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionOccupation_ClusterCode, 
            T.CollectionID AS SystemCollectionOccupation_CollectionID, 
            T.PropertyCode AS SystemCollectionOccupation_PropertyCode, 
            T.OccupationCode AS SystemCollectionOccupation_OccupationCode, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionOccupations AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' In SystemCollectionRoles the constructor takes RoleID before PropertyCode, unlike the
        ''' other SystemCollection views, which put PropertyCode right after CollectionID. The order
        ''' tracks BayanModel.SystemCollectionRole's own property order, not a shared template.
        ''' Reordering it to look like the siblings would hand RoleID values to PropertyCode and the
        ''' reverse.
        ''' </summary>
        Private Function GetView465() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollectionRoles", "
    SELECT VALUE -- Constructing SystemCollectionRoles
        [BayanModel.SystemCollectionRole](T1.SystemCollectionRole_ClusterCode, T1.SystemCollectionRole_CollectionID, T1.SystemCollectionRole_RoleID, T1.SystemCollectionRole_PropertyCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionRole_ClusterCode, 
            T.CollectionID AS SystemCollectionRole_CollectionID, 
            T.RoleID AS SystemCollectionRole_RoleID, 
            T.PropertyCode AS SystemCollectionRole_PropertyCode, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionRoles AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds SystemCollectionWFRequestActors from only three values: ClusterCode, CollectionID
        ''' and ActorID. Unlike most SystemCollection views here, no PropertyCode is read from the
        ''' store or passed to the constructor.
        ''' </summary>
        Private Function GetView466() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollectionWFRequestActors", "
    SELECT VALUE -- Constructing SystemCollectionWFRequestActors
        [BayanModel.SystemCollectionWFRequestActor](T1.SystemCollectionWFRequestActor_ClusterCode, T1.SystemCollectionWFRequestActor_CollectionID, T1.SystemCollectionWFRequestActor_ActorID)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionWFRequestActor_ClusterCode, 
            T.CollectionID AS SystemCollectionWFRequestActor_CollectionID, 
            T.ActorID AS SystemCollectionWFRequestActor_ActorID, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionWFRequestActors AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' WFRequestEvents carries thirteen values, so the inner list holds thirteen aliases plus
        ''' _from0, fourteen items in all. The constructor takes exactly those thirteen aliases.
        ''' Leaving the count unequal, for example after adding a table column to only one list,
        ''' makes the constructor call invalid. Paired From/To columns for property, employee and
        ''' state are passed in adjacent positions and must keep that order.
        ''' </summary>
        Private Function GetView467() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.WFRequestEvents", "
    SELECT VALUE -- Constructing WFRequestEvents
        [BayanModel.WFRequestEvent](T1.WFRequestEvent_ClusterCode, T1.WFRequestEvent_EventID, T1.WFRequestEvent_PropertyCode, T1.WFRequestEvent_RequestID, T1.WFRequestEvent_EventTypeID, T1.WFRequestEvent_EventDate, T1.WFRequestEvent_FromPropertyCode, T1.WFRequestEvent_FromEmployeeNumber, T1.WFRequestEvent_ToPropertyCode, T1.WFRequestEvent_ToEmployeeNumber, T1.WFRequestEvent_FromStateCode, T1.WFRequestEvent_ToStateCode, T1.WFRequestEvent_SignatureNumber)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestEvent_ClusterCode, 
            T.EventID AS WFRequestEvent_EventID, 
            T.PropertyCode AS WFRequestEvent_PropertyCode, 
            T.RequestID AS WFRequestEvent_RequestID, 
            T.EventTypeID AS WFRequestEvent_EventTypeID, 
            T.EventDate AS WFRequestEvent_EventDate, 
            T.FromPropertyCode AS WFRequestEvent_FromPropertyCode, 
            T.FromEmployeeNumber AS WFRequestEvent_FromEmployeeNumber, 
            T.ToPropertyCode AS WFRequestEvent_ToPropertyCode, 
            T.ToEmployeeNumber AS WFRequestEvent_ToEmployeeNumber, 
            T.FromStateCode AS WFRequestEvent_FromStateCode, 
            T.ToStateCode AS WFRequestEvent_ToStateCode, 
            T.SignatureNumber AS WFRequestEvent_SignatureNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.WFRequestEvents AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Constructs SystemCollection from five columns: ClusterCode, CollectionID,
        ''' CollectionName, CollectionNameAlternate and CollectionTypeID. No PropertyCode is
        ''' involved. The name and alternate name are copied as stored, with no fallback from one to
        ''' the other.
        ''' </summary>
        Private Function GetView468() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollections", "
    SELECT VALUE -- Constructing SystemCollections
        [BayanModel.SystemCollection](T1.SystemCollection_ClusterCode, T1.SystemCollection_CollectionID, T1.SystemCollection_CollectionName, T1.SystemCollection_CollectionNameAlternate, T1.SystemCollection_CollectionTypeID)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollection_ClusterCode, 
            T.CollectionID AS SystemCollection_CollectionID, 
            T.CollectionName AS SystemCollection_CollectionName, 
            T.CollectionNameAlternate AS SystemCollection_CollectionNameAlternate, 
            T.CollectionTypeID AS SystemCollection_CollectionTypeID, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollections AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' The key uses the plural set name BayanEntities.AdminUnitsArrays, while the FROM clause
        ''' reads the singular store set AdminUnitsArray. Each name must match its own container
        ''' independently. Making the two names agree, in either direction, would point at a set
        ''' that the respective container may not define. SessionID is passed last, after UnitID.
        ''' </summary>
        Private Function GetView469() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.AdminUnitsArrays", "
    SELECT VALUE -- Constructing AdminUnitsArrays
        [BayanModel.AdminUnitsArray](T1.AdminUnitsArray_ClusterCode, T1.AdminUnitsArray_PropertyCode, T1.AdminUnitsArray_UnitID, T1.AdminUnitsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS AdminUnitsArray_ClusterCode, 
            T.PropertyCode AS AdminUnitsArray_PropertyCode, 
            T.UnitID AS AdminUnitsArray_UnitID, 
            T.SessionID AS AdminUnitsArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.AdminUnitsArray AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Like the previous view, pairs the plural entity set EmployeesArrays with the singular
        ''' store set EmployeesArray. It copies ClusterCode, PropertyCode, EmployeeNumber and
        ''' SessionID in that order, one entity per row.
        ''' </summary>
        Private Function GetView470() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.EmployeesArrays", "
    SELECT VALUE -- Constructing EmployeesArrays
        [BayanModel.EmployeesArray](T1.EmployeesArray_ClusterCode, T1.EmployeesArray_PropertyCode, T1.EmployeesArray_EmployeeNumber, T1.EmployeesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeesArray_ClusterCode, 
            T.PropertyCode AS EmployeesArray_PropertyCode, 
            T.EmployeeNumber AS EmployeesArray_EmployeeNumber, 
            T.SessionID AS EmployeesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeesArray AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Same shape for EmployeeTypesArrays, read from the singular store set EmployeeTypesArray.
        ''' EmployeeTypeCode takes the third position, where the sibling array views put UnitID or
        ''' EmployeeNumber, and SessionID stays last.
        ''' </summary>
        Private Function GetView471() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.EmployeeTypesArrays", "
    SELECT VALUE -- Constructing EmployeeTypesArrays
        [BayanModel.EmployeeTypesArray](T1.EmployeeTypesArray_ClusterCode, T1.EmployeeTypesArray_PropertyCode, T1.EmployeeTypesArray_EmployeeTypeCode, T1.EmployeeTypesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeTypesArray_ClusterCode, 
            T.PropertyCode AS EmployeeTypesArray_PropertyCode, 
            T.EmployeeTypeCode AS EmployeeTypesArray_EmployeeTypeCode, 
            T.SessionID AS EmployeeTypesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeTypesArray AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Same shape for VacationTypesArrays, read from the singular store set VacationTypesArray.
        ''' VacationTypeCode takes the third constructor position and SessionID the fourth.
        ''' </summary>
        Private Function GetView472() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.VacationTypesArrays", "
    SELECT VALUE -- Constructing VacationTypesArrays
        [BayanModel.VacationTypesArray](T1.VacationTypesArray_ClusterCode, T1.VacationTypesArray_PropertyCode, T1.VacationTypesArray_VacationTypeCode, T1.VacationTypesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS VacationTypesArray_ClusterCode, 
            T.PropertyCode AS VacationTypesArray_PropertyCode, 
            T.VacationTypeCode AS VacationTypesArray_VacationTypeCode, 
            T.SessionID AS VacationTypesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.VacationTypesArray AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds DiscrepancyRule from six columns of DiscrepancyRules. DefaultTolerance, like
        ''' every other column here, is passed exactly as stored, with no rounding, conversion or
        ''' default.
        ''' </summary>
        Private Function GetView473() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.DiscrepancyRules", "
    SELECT VALUE -- Constructing DiscrepancyRules
        [BayanModel.DiscrepancyRule](T1.DiscrepancyRule_ClusterCode, T1.DiscrepancyRule_PropertyCode, T1.DiscrepancyRule_DiscrepancyTypeID, T1.DiscrepancyRule_VacationTypeCode, T1.DiscrepancyRule_DeductionCode, T1.DiscrepancyRule_DefaultTolerance)
    FROM (
        SELECT 
            T.ClusterCode AS DiscrepancyRule_ClusterCode, 
            T.PropertyCode AS DiscrepancyRule_PropertyCode, 
            T.DiscrepancyTypeID AS DiscrepancyRule_DiscrepancyTypeID, 
            T.VacationTypeCode AS DiscrepancyRule_VacationTypeCode, 
            T.DeductionCode AS DiscrepancyRule_DeductionCode, 
            T.DefaultTolerance AS DiscrepancyRule_DefaultTolerance, 
            True AS _from0
        FROM BayanModelStoreContainer.DiscrepancyRules AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' ExtraHoursRules shares the DiscrepancyTypeID and DefaultTolerance column names with
        ''' DiscrepancyRules but reads its own table. The two sets stay independent, so a change to
        ''' one view does not affect the other. The AddtoExtraHours and AddtoAttendanceHours names
        ''' must match the store columns and the entity properties letter for letter, lowercase "to"
        ''' included.
        ''' </summary>
        Private Function GetView474() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.ExtraHoursRules", "
    SELECT VALUE -- Constructing ExtraHoursRules
        [BayanModel.ExtraHoursRule](T1.ExtraHoursRule_ClusterCode, T1.ExtraHoursRule_PropertyCode, T1.ExtraHoursRule_DiscrepancyTypeID, T1.ExtraHoursRule_AddtoExtraHours, T1.ExtraHoursRule_AddtoAttendanceHours, T1.ExtraHoursRule_DefaultTolerance)
    FROM (
        SELECT 
            T.ClusterCode AS ExtraHoursRule_ClusterCode, 
            T.PropertyCode AS ExtraHoursRule_PropertyCode, 
            T.DiscrepancyTypeID AS ExtraHoursRule_DiscrepancyTypeID, 
            T.AddtoExtraHours AS ExtraHoursRule_AddtoExtraHours, 
            T.AddtoAttendanceHours AS ExtraHoursRule_AddtoAttendanceHours, 
            T.DefaultTolerance AS ExtraHoursRule_DefaultTolerance, 
            True AS _from0
        FROM BayanModelStoreContainer.ExtraHoursRules AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Domains are built from six columns: ClusterCode, DomainID, DomainName,
        ''' DomainNameAlternate, SystemCode and DesignationID. There is no PropertyCode, so each row
        ''' maps to one Domain entity without any property-level column.
        ''' </summary>
        Private Function GetView475() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.Domains", "
    SELECT VALUE -- Constructing Domains
        [BayanModel.Domain](T1.Domain_ClusterCode, T1.Domain_DomainID, T1.Domain_DomainName, T1.Domain_DomainNameAlternate, T1.Domain_SystemCode, T1.Domain_DesignationID)
    FROM (
        SELECT 
            T.ClusterCode AS Domain_ClusterCode, 
            T.DomainID AS Domain_DomainID, 
            T.DomainName AS Domain_DomainName, 
            T.DomainNameAlternate AS Domain_DomainNameAlternate, 
            T.SystemCode AS Domain_SystemCode, 
            T.DesignationID AS Domain_DesignationID, 
            True AS _from0
        FROM BayanModelStoreContainer.Domains AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' SystemCollectionEmployeeTypes follows the four-column collection pattern: ClusterCode,
        ''' CollectionID, PropertyCode, then EmployeeTypeCode. Rows are copied one-to-one without
        ''' filtering.
        ''' </summary>
        Private Function GetView476() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollectionEmployeeTypes", "
    SELECT VALUE -- Constructing SystemCollectionEmployeeTypes
        [BayanModel.SystemCollectionEmployeeType](T1.SystemCollectionEmployeeType_ClusterCode, T1.SystemCollectionEmployeeType_CollectionID, T1.SystemCollectionEmployeeType_PropertyCode, T1.SystemCollectionEmployeeType_EmployeeTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionEmployeeType_ClusterCode, 
            T.CollectionID AS SystemCollectionEmployeeType_CollectionID, 
            T.PropertyCode AS SystemCollectionEmployeeType_PropertyCode, 
            T.EmployeeTypeCode AS SystemCollectionEmployeeType_EmployeeTypeCode, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionEmployeeTypes AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' SystemCollectionGrades uses the same four-column collection pattern, with GradeCode in
        ''' the last constructor position after PropertyCode.
        ''' </summary>
        Private Function GetView477() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.SystemCollectionGrades", "
    SELECT VALUE -- Constructing SystemCollectionGrades
        [BayanModel.SystemCollectionGrade](T1.SystemCollectionGrade_ClusterCode, T1.SystemCollectionGrade_CollectionID, T1.SystemCollectionGrade_PropertyCode, T1.SystemCollectionGrade_GradeCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionGrade_ClusterCode, 
            T.CollectionID AS SystemCollectionGrade_CollectionID, 
            T.PropertyCode AS SystemCollectionGrade_PropertyCode, 
            T.GradeCode AS SystemCollectionGrade_GradeCode, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionGrades AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' AdminUnitLevels are built from ClusterCode, PropertyCode, LevelNumber, LevelName and
        ''' LevelNameAlternate. LevelNumber is copied as stored; nothing in the query renumbers or
        ''' orders the levels.
        ''' </summary>
        Private Function GetView478() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.AdminUnitLevels", "
    SELECT VALUE -- Constructing AdminUnitLevels
        [BayanModel.AdminUnitLevel](T1.AdminUnitLevel_ClusterCode, T1.AdminUnitLevel_PropertyCode, T1.AdminUnitLevel_LevelNumber, T1.AdminUnitLevel_LevelName, T1.AdminUnitLevel_LevelNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS AdminUnitLevel_ClusterCode, 
            T.PropertyCode AS AdminUnitLevel_PropertyCode, 
            T.LevelNumber AS AdminUnitLevel_LevelNumber, 
            T.LevelName AS AdminUnitLevel_LevelName, 
            T.LevelNameAlternate AS AdminUnitLevel_LevelNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.AdminUnitLevels AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' The largest view in this class. AttendanceSetups takes fourteen values from the singular
        ''' store set AttendanceSetup. With this many adjacent columns of likely matching types, a
        ''' misplaced constructor argument would not stop the query from running; it would swap
        ''' settings between properties, so the order must track the type exactly.
        ''' </summary>
        Private Function GetView479() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.AttendanceSetups", "
    SELECT VALUE -- Constructing AttendanceSetups
        [BayanModel.AttendanceSetup](T1.AttendanceSetup_ClusterCode, T1.AttendanceSetup_PropertyCode, T1.AttendanceSetup_ShiftModeCode, T1.AttendanceSetup_WeeklyWorkingHours, T1.AttendanceSetup_DiscrepancyRounding, T1.AttendanceSetup_OffdayVacationTypeCode, T1.AttendanceSetup_OvertimeVacationTypeCode, T1.AttendanceSetup_TKNumberSize, T1.AttendanceSetup_UsePartialCasualOffdaysComputation, T1.AttendanceSetup_PreventWorkingOnNextMonthAttendance, T1.AttendanceSetup_UseEmployeeNumberAsTKNumberByDefault, T1.AttendanceSetup_CaptureDataInterval, T1.AttendanceSetup_DisableUserLogInTimekeepingInterface, T1.AttendanceSetup_DefaultBadgeFormat)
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
        FROM BayanModelStoreContainer.AttendanceSetup AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' BonusSalarySetups reads the singular store set BonusSalarySetup. The column
        ''' UseBonuSalary is spelled that way in both the store reference and the constructor alias.
        ''' Correcting the spelling in only one of the store column, the alias or the entity
        ''' property would break the mapping.
        ''' </summary>
        Private Function GetView480() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.BonusSalarySetups", "
    SELECT VALUE -- Constructing BonusSalarySetups
        [BayanModel.BonusSalarySetup](T1.BonusSalarySetup_ClusterCode, T1.BonusSalarySetup_PropertyCode, T1.BonusSalarySetup_UseBonuSalary, T1.BonusSalarySetup_MinimumMonths, T1.BonusSalarySetup_DeductBonusSalaryIncomeTaxonMonthlyBasis)
    FROM (
        SELECT 
            T.ClusterCode AS BonusSalarySetup_ClusterCode, 
            T.PropertyCode AS BonusSalarySetup_PropertyCode, 
            T.UseBonuSalary AS BonusSalarySetup_UseBonuSalary, 
            T.MinimumMonths AS BonusSalarySetup_MinimumMonths, 
            T.DeductBonusSalaryIncomeTaxonMonthlyBasis AS BonusSalarySetup_DeductBonusSalaryIncomeTaxonMonthlyBasis, 
            True AS _from0
        FROM BayanModelStoreContainer.BonusSalarySetup AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' ClusterPreferences reads ClusterCode but no PropertyCode, so each row maps to one
        ''' preference entity. DatabaseBackupPath and the language codes are passed through as
        ''' stored text.
        ''' </summary>
        Private Function GetView481() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.ClusterPreferences", "
    SELECT VALUE -- Constructing ClusterPreferences
        [BayanModel.ClusterPreference](T1.ClusterPreference_ClusterCode, T1.ClusterPreference_DatabaseBackupPath, T1.ClusterPreference_BackupDatabaseBeforeMonthClosure, T1.ClusterPreference_DefaultLanguageCode, T1.ClusterPreference_AlternateLanguageCode)
    FROM (
        SELECT 
            T.ClusterCode AS ClusterPreference_ClusterCode, 
            T.DatabaseBackupPath AS ClusterPreference_DatabaseBackupPath, 
            T.BackupDatabaseBeforeMonthClosure AS ClusterPreference_BackupDatabaseBeforeMonthClosure, 
            T.DefaultLanguageCode AS ClusterPreference_DefaultLanguageCode, 
            T.AlternateLanguageCode AS ClusterPreference_AlternateLanguageCode, 
            True AS _from0
        FROM BayanModelStoreContainer.ClusterPreferences AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' HRSetups carries eleven values from the singular store set HRSetup. They run from
        ''' ServiceYearsByCorporateStartDate through DefaultRecognitionReportID, and their order
        ''' must follow BayanModel.HRSetup's properties.
        ''' </summary>
        Private Function GetView482() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.HRSetups", "
    SELECT VALUE -- Constructing HRSetups
        [BayanModel.HRSetup](T1.HRSetup_ClusterCode, T1.HRSetup_PropertyCode, T1.HRSetup_ServiceYearsByCorporateStartDate, T1.HRSetup_CheckAgainstJobBudgets, T1.HRSetup_AllowTerminationOnClosedMonth, T1.HRSetup_AllowClearingMovementsUponEmployeeRehire, T1.HRSetup_AllowChangingSuggestedEmployeeNumber, T1.HRSetup_AllowLockerSharing, T1.HRSetup_InterfaceCode, T1.HRSetup_DefaultWarningReportID, T1.HRSetup_DefaultRecognitionReportID)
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
        FROM BayanModelStoreContainer.HRSetup AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' IndemnitySetups, the last view here, copies eleven values from the singular store set
        ''' IndemnitySetup. The Use and Previous flags are passed in positions three, seven, eight,
        ''' nine and ten. As in every view, the inner alias list and the constructor list must
        ''' change together.
        ''' </summary>
        Private Function GetView483() As KeyValuePair(Of String, String)
            Return new KeyValuePair(Of String, string)("BayanEntities.IndemnitySetups", "
    SELECT VALUE -- Constructing IndemnitySetups
        [BayanModel.IndemnitySetup](T1.IndemnitySetup_ClusterCode, T1.IndemnitySetup_PropertyCode, T1.IndemnitySetup_UseIndemnity, T1.IndemnitySetup_MinimumServiceYears, T1.IndemnitySetup_MaximumPaymentInMonths, T1.IndemnitySetup_IndemnityMonthDays, T1.IndemnitySetup_IndemnityStartDateAffectsIndemnitySlicesOnly, T1.IndemnitySetup_UseLastIndemnitySliceVoluntaryTerminationFactor, T1.IndemnitySetup_UnpaidDaysSubtractedFromIndemnitySlices, T1.IndemnitySetup_PreviousIndemnityNotPaid, T1.IndemnitySetup_IndemnityMonthDaysByEmployeePayrollDays)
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
        FROM BayanModelStoreContainer.IndemnitySetup AS T
    ) AS T1")
        End Function

    End Class
End Namespace
