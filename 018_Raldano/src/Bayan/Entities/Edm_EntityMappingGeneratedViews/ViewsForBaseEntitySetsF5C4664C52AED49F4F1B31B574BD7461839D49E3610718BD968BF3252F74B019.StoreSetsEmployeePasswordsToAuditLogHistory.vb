' Supplies one Entity SQL view per private function, each returning a pair of a
' BayanModelStoreContainer store set name and a query that rebuilds that set's rows from a
' BayanEntities set. Every query has the same shape. An inner SELECT reads the source set, renames
' each column with a set-specific prefix and adds a constant True column named _from0. An outer
' SELECT VALUE then passes the renamed columns, by position, to the store type constructor. The
' functions share no state and need no call order, since each builds a new pair on every call.
Option Strict Off
Option Explicit On

Imports System.Data.Mapping
Imports System.Text

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits EntityViewContainer
        
        ''' <summary>
        ''' Maps every EmployeePasswords row, with no WHERE clause, into the store type, copying all
        ''' five columns including Password as they are, with no conversion.
        ''' </summary>
        Private Function GetView276()  _
                As KeyValuePair(Of String, String)
            ' Entity SQL type constructors bind by position, so the order ClusterCode,
            ' PropertyCode, EmployeeNumber, ChangeDate, Password must match the store type's
            ' property order. Swapping two entries would put one value into the other's property.
            ' The line break after the -- text ends that Entity SQL comment, so joining the lines
            ' would comment out the constructor.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeePasswords", "
    SELECT VALUE -- Constructing EmployeePasswords
        [BayanModel.Store.EmployeePasswords](T1.EmployeePasswords_ClusterCode, T1.EmployeePasswords_PropertyCode, T1.EmployeePasswords_EmployeeNumber, T1.EmployeePasswords_ChangeDate, T1.EmployeePasswords_Password)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeePasswords_ClusterCode, 
            T.PropertyCode AS EmployeePasswords_PropertyCode, 
            T.EmployeeNumber AS EmployeePasswords_EmployeeNumber, 
            T.ChangeDate AS EmployeePasswords_ChangeDate, 
            T.Password AS EmployeePasswords_Password, 
            True AS _from0
        FROM BayanEntities.EmployeePasswords AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Carries both EmployeePropertyCode and PropertyCode across unchanged; the view never
        ''' compares or merges the two.
        ''' </summary>
        Private Function GetView277()  _
                As KeyValuePair(Of String, String)
            ' The constructor list is ordered ClusterCode, EmployeePropertyCode, EmployeeNumber,
            ' PropertyCode, GroupID, EmployeeFlags, EmployeeMenuRights. The two property codes are
            ' not adjacent, so a reorder must follow the store type's declared order and not group
            ' similar names together.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeProperties", "
    SELECT VALUE -- Constructing EmployeeProperties
        [BayanModel.Store.EmployeeProperties](T1.EmployeeProperties_ClusterCode, T1.EmployeeProperties_EmployeePropertyCode, T1.EmployeeProperties_EmployeeNumber, T1.EmployeeProperties_PropertyCode, T1.EmployeeProperties_GroupID, T1.EmployeeProperties_EmployeeFlags, T1.EmployeeProperties_EmployeeMenuRights)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeProperties_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeProperties_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeProperties_EmployeeNumber, 
            T.PropertyCode AS EmployeeProperties_PropertyCode, 
            T.GroupID AS EmployeeProperties_GroupID, 
            T.EmployeeFlags AS EmployeeProperties_EmployeeFlags, 
            T.EmployeeMenuRights AS EmployeeProperties_EmployeeMenuRights, 
            True AS _from0
        FROM BayanEntities.EmployeeProperties AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Rebuilds EmployeeSystemSettings rows one to one. DashboardSettings passes through as a
        ''' single column, and the query does not parse or split it.
        ''' </summary>
        Private Function GetView278()  _
                As KeyValuePair(Of String, String)
            ' Each inner alias is the source column name prefixed with EmployeeSystemSettings_.
            ' For example, T.SystemCode becomes EmployeeSystemSettings_SystemCode and is read back
            ' as T1.EmployeeSystemSettings_SystemCode. A rename on one side only breaks the query.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeSystemSettings", "
    SELECT VALUE -- Constructing EmployeeSystemSettings
        [BayanModel.Store.EmployeeSystemSettings](T1.EmployeeSystemSettings_ClusterCode, T1.EmployeeSystemSettings_PropertyCode, T1.EmployeeSystemSettings_EmployeeNumber, T1.EmployeeSystemSettings_SystemCode, T1.EmployeeSystemSettings_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeSystemSettings_ClusterCode, 
            T.PropertyCode AS EmployeeSystemSettings_PropertyCode, 
            T.EmployeeNumber AS EmployeeSystemSettings_EmployeeNumber, 
            T.SystemCode AS EmployeeSystemSettings_SystemCode, 
            T.DashboardSettings AS EmployeeSystemSettings_DashboardSettings, 
            True AS _from0
        FROM BayanEntities.EmployeeSystemSettings AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Unlike Events and EventTypes further down, EventCategories has no PropertyCode column.
        ''' Its rows are keyed in the projection by ClusterCode and EventCategoryID alone.
        ''' </summary>
        Private Function GetView279()  _
                As KeyValuePair(Of String, String)
            ' Both name columns, EventCategoryName and EventCategoryNameAlternate, are copied
            ' separately, and nothing chooses between them here.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EventCategories", "
    SELECT VALUE -- Constructing EventCategories
        [BayanModel.Store.EventCategories](T1.EventCategories_ClusterCode, T1.EventCategories_EventCategoryID, T1.EventCategories_EventCategoryName, T1.EventCategories_EventCategoryNameAlternate, T1.EventCategories_EventNature)
    FROM (
        SELECT 
            T.ClusterCode AS EventCategories_ClusterCode, 
            T.EventCategoryID AS EventCategories_EventCategoryID, 
            T.EventCategoryName AS EventCategories_EventCategoryName, 
            T.EventCategoryNameAlternate AS EventCategories_EventCategoryNameAlternate, 
            T.EventNature AS EventCategories_EventNature, 
            True AS _from0
        FROM BayanEntities.EventCategories AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Builds the EventRuleNotifications query with a StringBuilder in short pieces. The
        ''' concatenated text has the same shape as the single-literal views, with eighteen columns
        ''' on both the constructor and the inner SELECT side.
        ''' </summary>
        Private Function GetView280()  _
                As KeyValuePair(Of String, String)
            ' 2354 is only the builder's starting capacity. If the appended text is longer the
            ' builder grows, and if it is shorter the spare capacity is unused, so the returned
            ' query is the same either way.
            Dim builder As StringBuilder = New StringBuilder(2354)
            ' This piece ends partway through a name, at "[BayanModel.S". The newline inside it
            ' comes after the -- comment text, which keeps the constructor name out of the Entity
            ' SQL comment.
            builder.Append("
    SELECT VALUE -- Constructing EventRuleNotifications
        [BayanModel.S")
            ' The pieces join with no separator. "[BayanModel.S" plus
            ' "tore.EventRuleNotifications]" gives "[BayanModel.Store.EventRuleNotifications]",
            ' and "T1.EventRule" plus "Notifications_PropertyCode" gives
            ' "T1.EventRuleNotifications_PropertyCode". A search of the source for a full column
            ' name can miss it.
            builder.Append("tore.EventRuleNotifications](T1.EventRuleNotifications_ClusterCode, T1.EventRule")
            builder.Append("Notifications_PropertyCode, T1.EventRuleNotifications_EventCategoryID, T1.EventR")
            builder.Append("uleNotifications_RuleID, T1.EventRuleNotifications_NotificationID, T1.EventRuleN")
            ' RecipientPropertyCode is one of several Recipient* columns: property, occupation,
            ' occupation collection, role, role collection, designation, unit and unit collection.
            ' The constructor passes them in that order.
            builder.Append("otifications_NotificationNumber, T1.EventRuleNotifications_RecipientPropertyCode")
            builder.Append(", T1.EventRuleNotifications_RecipientOccupationCode, T1.EventRuleNotifications_R")
            builder.Append("ecipientOccupationCollectionID, T1.EventRuleNotifications_RecipientRoleID, T1.Ev")
            ' To rename a column here, edit every piece that holds part of it and check that the
            ' joined text still spells both the T1 reference and the inner alias the same way.
            builder.Append("entRuleNotifications_RecipientRoleCollectionID, T1.EventRuleNotifications_Recipi")
            builder.Append("entDesignationID, T1.EventRuleNotifications_RecipientUnitID, T1.EventRuleNotific")
            builder.Append("ations_RecipientUnitCollectionID, T1.EventRuleNotifications_IsEmployee, T1.Event")
            ' NotificationDays closes the constructor argument list. The piece then ends with a
            ' newline and one space, and the next piece adds the rest of the FROM line's
            ' indentation. The split touches only whitespace.
            builder.Append("RuleNotifications_RecursiveLevel, T1.EventRuleNotifications_NotificationDays)
 ")
            ' Starts the inner SELECT whose aliases the T1 references above must match one for
            ' one.
            builder.Append("   FROM (
        SELECT 
            T.ClusterCode AS EventRuleNotifications_")
            ' ClusterCode and PropertyCode aliases are split across pieces like the rest; the join
            ' gives "EventRuleNotifications_ClusterCode".
            builder.Append("ClusterCode, 
            T.PropertyCode AS EventRuleNotifications_PropertyCode")
            builder.Append(", 
            T.EventCategoryID AS EventRuleNotifications_EventCategoryID, 
 ")
            ' RuleID and EventCategoryID are both carried into the store row, but this query does
            ' not check them against EventRules or EventCategories.
            builder.Append("           T.RuleID AS EventRuleNotifications_RuleID, 
            T.Notificati")
            builder.Append("onID AS EventRuleNotifications_NotificationID, 
            T.NotificationNumbe")
            builder.Append("r AS EventRuleNotifications_NotificationNumber, 
            T.RecipientPropert")
            builder.Append("yCode AS EventRuleNotifications_RecipientPropertyCode, 
            T.Recipient")
            builder.Append("OccupationCode AS EventRuleNotifications_RecipientOccupationCode, 
            ")
            ' One alias is split in two here, so "EventRuleNotifications_RecipientOccupationC"
            ' plus "ollectionID" gives EventRuleNotifications_RecipientOccupationCollectionID.
            builder.Append("T.RecipientOccupationCollectionID AS EventRuleNotifications_RecipientOccupationC")
            builder.Append("ollectionID, 
            T.RecipientRoleID AS EventRuleNotifications_Recipient")
            builder.Append("RoleID, 
            T.RecipientRoleCollectionID AS EventRuleNotifications_Reci")
            builder.Append("pientRoleCollectionID, 
            T.RecipientDesignationID AS EventRuleNotifi")
            builder.Append("cations_RecipientDesignationID, 
            T.RecipientUnitID AS EventRuleNoti")
            builder.Append("fications_RecipientUnitID, 
            T.RecipientUnitCollectionID AS EventRul")
            builder.Append("eNotifications_RecipientUnitCollectionID, 
            T.IsEmployee AS EventRul")
            ' IsEmployee, RecursiveLevel and NotificationDays are copied without conversion, so
            ' any type difference between the two models must already be handled by the mapping.
            builder.Append("eNotifications_IsEmployee, 
            T.RecursiveLevel AS EventRuleNotificati")
            builder.Append("ons_RecursiveLevel, 
            T.NotificationDays AS EventRuleNotifications_N")
            ' The constant True AS _from0 matches every other view. The outer constructor lists
            ' only the prefixed columns, so _from0 does not reach the store row.
            builder.Append("otificationDays, 
            True AS _from0
        FROM BayanEntities.EventR")
            ' This piece finishes the source set name, so "BayanEntities.EventR" plus
            ' "uleNotifications" gives BayanEntities.EventRuleNotifications, and it closes the T1
            ' subquery.
            builder.Append("uleNotifications AS T
    ) AS T1")
            ' ToString is called once, after every Append, so the Append calls run in the same
            ' order as the text of the query. Only the key is a plain literal.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EventRuleNotifications", builder.ToString)
        End Function
        
        ''' <summary>
        ''' EventRules holds fourteen columns, including GenderCode, ServiceYears, ServiceDays, Age
        ''' and EventDays. All rows are returned, with no filter or computed column.
        ''' </summary>
        Private Function GetView281()  _
                As KeyValuePair(Of String, String)
            ' The constructor list and the inner SELECT must keep the same count and order,
            ' fourteen each. Dropping a column from only one side fails against the store type's
            ' constructor.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EventRules", "
    SELECT VALUE -- Constructing EventRules
        [BayanModel.Store.EventRules](T1.EventRules_ClusterCode, T1.EventRules_PropertyCode, T1.EventRules_EventCategoryID, T1.EventRules_RuleID, T1.EventRules_RuleNumber, T1.EventRules_GenderCode, T1.EventRules_ServiceYears, T1.EventRules_ServiceDays, T1.EventRules_VacationTypeCode, T1.EventRules_OfficialDocumentTypeCode, T1.EventRules_DependantRelationCode, T1.EventRules_DependantTypeCode, T1.EventRules_Age, T1.EventRules_EventDays)
    FROM (
        SELECT 
            T.ClusterCode AS EventRules_ClusterCode, 
            T.PropertyCode AS EventRules_PropertyCode, 
            T.EventCategoryID AS EventRules_EventCategoryID, 
            T.RuleID AS EventRules_RuleID, 
            T.RuleNumber AS EventRules_RuleNumber, 
            T.GenderCode AS EventRules_GenderCode, 
            T.ServiceYears AS EventRules_ServiceYears, 
            T.ServiceDays AS EventRules_ServiceDays, 
            T.VacationTypeCode AS EventRules_VacationTypeCode, 
            T.OfficialDocumentTypeCode AS EventRules_OfficialDocumentTypeCode, 
            T.DependantRelationCode AS EventRules_DependantRelationCode, 
            T.DependantTypeCode AS EventRules_DependantTypeCode, 
            T.Age AS EventRules_Age, 
            T.EventDays AS EventRules_EventDays, 
            True AS _from0
        FROM BayanEntities.EventRules AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Events includes DependantNumber, ExpiryDate and Enabled. The query keeps disabled and
        ''' expired rows as well, since it has no WHERE clause.
        ''' </summary>
        Private Function GetView282()  _
                As KeyValuePair(Of String, String)
            ' EventDetails is copied as a single column, with no parsing or length change.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.Events", "
    SELECT VALUE -- Constructing Events
        [BayanModel.Store.Events](T1.Events_ClusterCode, T1.Events_PropertyCode, T1.Events_EventID, T1.Events_EventTypeID, T1.Events_EmployeeNumber, T1.Events_DependantNumber, T1.Events_ExpiryDate, T1.Events_Enabled, T1.Events_EventDetails)
    FROM (
        SELECT 
            T.ClusterCode AS Events_ClusterCode, 
            T.PropertyCode AS Events_PropertyCode, 
            T.EventID AS Events_EventID, 
            T.EventTypeID AS Events_EventTypeID, 
            T.EmployeeNumber AS Events_EmployeeNumber, 
            T.DependantNumber AS Events_DependantNumber, 
            T.ExpiryDate AS Events_ExpiryDate, 
            T.Enabled AS Events_Enabled, 
            T.EventDetails AS Events_EventDetails, 
            True AS _from0
        FROM BayanEntities.Events AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' EventTypes links by code to a vacation type, an official document type and an employment
        ''' checklist item, but no joins are made here; each code passes through as a plain column.
        ''' </summary>
        Private Function GetView283()  _
                As KeyValuePair(Of String, String)
            ' ReminderInterval is the last constructor argument and the last inner alias before
            ' _from0, so the two lists end in the same place.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EventTypes", "
    SELECT VALUE -- Constructing EventTypes
        [BayanModel.Store.EventTypes](T1.EventTypes_ClusterCode, T1.EventTypes_PropertyCode, T1.EventTypes_EventTypeID, T1.EventTypes_EventCategoryID, T1.EventTypes_VacationTypeCode, T1.EventTypes_OfficialDocumentTypeCode, T1.EventTypes_EmploymentCheckListItemCode, T1.EventTypes_ReminderInterval)
    FROM (
        SELECT 
            T.ClusterCode AS EventTypes_ClusterCode, 
            T.PropertyCode AS EventTypes_PropertyCode, 
            T.EventTypeID AS EventTypes_EventTypeID, 
            T.EventCategoryID AS EventTypes_EventCategoryID, 
            T.VacationTypeCode AS EventTypes_VacationTypeCode, 
            T.OfficialDocumentTypeCode AS EventTypes_OfficialDocumentTypeCode, 
            T.EmploymentCheckListItemCode AS EventTypes_EmploymentCheckListItemCode, 
            T.ReminderInterval AS EventTypes_ReminderInterval, 
            True AS _from0
        FROM BayanEntities.EventTypes AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' The store set is named PayrollLog, in the singular, while the source is
        ''' BayanEntities.PayrollLogs. The key and the FROM clause must be edited separately when
        ''' either name changes.
        ''' </summary>
        Private Function GetView284()  _
                As KeyValuePair(Of String, String)
            ' LogID comes first here, ahead of ClusterCode, unlike most sets above. The
            ' constructor order follows that: LogID, ClusterCode, PropertyCode, PayMonth, and so
            ' on through CalculateSocialSecuritySalaryForNewHires.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollLog", "
    SELECT VALUE -- Constructing PayrollLog
        [BayanModel.Store.PayrollLog](T1.PayrollLog_LogID, T1.PayrollLog_ClusterCode, T1.PayrollLog_PropertyCode, T1.PayrollLog_PayMonth, T1.PayrollLog_EmployeeNumber, T1.PayrollLog_StartTime, T1.PayrollLog_EndTime, T1.PayrollLog_Comments, T1.PayrollLog_CalculateSocialSecuritySalary, T1.PayrollLog_CalculateSocialSecuritySalaryForNewHires)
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
        FROM BayanEntities.PayrollLogs AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' PayrollLogEmployees shares the LogID column name with PayrollLog, but each view reads
        ''' only its own source set and there is no join between them.
        ''' </summary>
        Private Function GetView285()  _
                As KeyValuePair(Of String, String)
            ' StateID and Comments are copied as they are, with no lookup into PayrollLogStates.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollLogEmployees", "
    SELECT VALUE -- Constructing PayrollLogEmployees
        [BayanModel.Store.PayrollLogEmployees](T1.PayrollLogEmployees_LogID, T1.PayrollLogEmployees_ClusterCode, T1.PayrollLogEmployees_PropertyCode, T1.PayrollLogEmployees_EmployeeNumber, T1.PayrollLogEmployees_StateID, T1.PayrollLogEmployees_Comments)
    FROM (
        SELECT 
            T.LogID AS PayrollLogEmployees_LogID, 
            T.ClusterCode AS PayrollLogEmployees_ClusterCode, 
            T.PropertyCode AS PayrollLogEmployees_PropertyCode, 
            T.EmployeeNumber AS PayrollLogEmployees_EmployeeNumber, 
            T.StateID AS PayrollLogEmployees_StateID, 
            T.Comments AS PayrollLogEmployees_Comments, 
            True AS _from0
        FROM BayanEntities.PayrollLogEmployees AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' PayrollLogMessages rows pass through one to one, with LogID, ClusterCode, PropertyCode,
        ''' EmployeeNumber and MessageID in front of MessageDescription.
        ''' </summary>
        Private Function GetView286()  _
                As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollLogMessages", "
    SELECT VALUE -- Constructing PayrollLogMessages
        [BayanModel.Store.PayrollLogMessages](T1.PayrollLogMessages_LogID, T1.PayrollLogMessages_ClusterCode, T1.PayrollLogMessages_PropertyCode, T1.PayrollLogMessages_EmployeeNumber, T1.PayrollLogMessages_MessageID, T1.PayrollLogMessages_MessageDescription)
    FROM (
        SELECT 
            T.LogID AS PayrollLogMessages_LogID, 
            T.ClusterCode AS PayrollLogMessages_ClusterCode, 
            T.PropertyCode AS PayrollLogMessages_PropertyCode, 
            T.EmployeeNumber AS PayrollLogMessages_EmployeeNumber, 
            T.MessageID AS PayrollLogMessages_MessageID, 
            T.MessageDescription AS PayrollLogMessages_MessageDescription, 
            True AS _from0
        FROM BayanEntities.PayrollLogMessages AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' PayrollLogStates is the smallest set here, with four columns, and has no PropertyCode.
        ''' </summary>
        Private Function GetView287()  _
                As KeyValuePair(Of String, String)
            ' The constructor takes ClusterCode, StateID, StateName and StateNameAlternate, in
            ' that order, to match the inner aliases.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollLogStates", "
    SELECT VALUE -- Constructing PayrollLogStates
        [BayanModel.Store.PayrollLogStates](T1.PayrollLogStates_ClusterCode, T1.PayrollLogStates_StateID, T1.PayrollLogStates_StateName, T1.PayrollLogStates_StateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS PayrollLogStates_ClusterCode, 
            T.StateID AS PayrollLogStates_StateID, 
            T.StateName AS PayrollLogStates_StateName, 
            T.StateNameAlternate AS PayrollLogStates_StateNameAlternate, 
            True AS _from0
        FROM BayanEntities.PayrollLogStates AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' As with PayrollLog, the key uses the singular TKErrorLog while the FROM clause reads the
        ''' plural BayanEntities.TKErrorLogs.
        ''' </summary>
        Private Function GetView288()  _
                As KeyValuePair(Of String, String)
            ' TKNumber, DeviceNumber and TKErrorCode are separate columns, and the query keeps all
            ' nine columns in their declared order.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKErrorLog", "
    SELECT VALUE -- Constructing TKErrorLog
        [BayanModel.Store.TKErrorLog](T1.TKErrorLog_LogID, T1.TKErrorLog_ClusterCode, T1.TKErrorLog_PropertyCode, T1.TKErrorLog_LogDate, T1.TKErrorLog_TKNumber, T1.TKErrorLog_EmployeeNumber, T1.TKErrorLog_DeviceNumber, T1.TKErrorLog_TKErrorCode, T1.TKErrorLog_Notes)
    FROM (
        SELECT 
            T.LogID AS TKErrorLog_LogID, 
            T.ClusterCode AS TKErrorLog_ClusterCode, 
            T.PropertyCode AS TKErrorLog_PropertyCode, 
            T.LogDate AS TKErrorLog_LogDate, 
            T.TKNumber AS TKErrorLog_TKNumber, 
            T.EmployeeNumber AS TKErrorLog_EmployeeNumber, 
            T.DeviceNumber AS TKErrorLog_DeviceNumber, 
            T.TKErrorCode AS TKErrorLog_TKErrorCode, 
            T.Notes AS TKErrorLog_Notes, 
            True AS _from0
        FROM BayanEntities.TKErrorLogs AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' MonthlyPayrollBankTransfers copies eleven columns, including BankAccountNumber,
        ''' TransferAmount, SwiftCode and IBAN, unchanged and unfiltered.
        ''' </summary>
        Private Function GetView289()  _
                As KeyValuePair(Of String, String)
            ' TransferAmount passes straight through with no rounding or conversion in the query,
            ' so its type must already agree between the two models.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyPayrollBankTransfers", "
    SELECT VALUE -- Constructing MonthlyPayrollBankTransfers
        [BayanModel.Store.MonthlyPayrollBankTransfers](T1.MonthlyPayrollBankTransfers_ClusterCode, T1.MonthlyPayrollBankTransfers_PropertyCode, T1.MonthlyPayrollBankTransfers_PayMonth, T1.MonthlyPayrollBankTransfers_EmployeeNumber, T1.MonthlyPayrollBankTransfers_TransferID, T1.MonthlyPayrollBankTransfers_BankBranchCode, T1.MonthlyPayrollBankTransfers_BankAccountNumber, T1.MonthlyPayrollBankTransfers_TransferAmount, T1.MonthlyPayrollBankTransfers_BeneficiaryName, T1.MonthlyPayrollBankTransfers_SwiftCode, T1.MonthlyPayrollBankTransfers_IBAN)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayrollBankTransfers_ClusterCode, 
            T.PropertyCode AS MonthlyPayrollBankTransfers_PropertyCode, 
            T.PayMonth AS MonthlyPayrollBankTransfers_PayMonth, 
            T.EmployeeNumber AS MonthlyPayrollBankTransfers_EmployeeNumber, 
            T.TransferID AS MonthlyPayrollBankTransfers_TransferID, 
            T.BankBranchCode AS MonthlyPayrollBankTransfers_BankBranchCode, 
            T.BankAccountNumber AS MonthlyPayrollBankTransfers_BankAccountNumber, 
            T.TransferAmount AS MonthlyPayrollBankTransfers_TransferAmount, 
            T.BeneficiaryName AS MonthlyPayrollBankTransfers_BeneficiaryName, 
            T.SwiftCode AS MonthlyPayrollBankTransfers_SwiftCode, 
            T.IBAN AS MonthlyPayrollBankTransfers_IBAN, 
            True AS _from0
        FROM BayanEntities.MonthlyPayrollBankTransfers AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' EmployeeAdminUnits keeps two property codes, EmployeePropertyCode and UnitPropertyCode,
        ''' in separate positions. Each is copied as its own column.
        ''' </summary>
        Private Function GetView290()  _
                As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeAdminUnits", "
    SELECT VALUE -- Constructing EmployeeAdminUnits
        [BayanModel.Store.EmployeeAdminUnits](T1.EmployeeAdminUnits_ClusterCode, T1.EmployeeAdminUnits_EmployeePropertyCode, T1.EmployeeAdminUnits_EmployeeNumber, T1.EmployeeAdminUnits_UnitPropertyCode, T1.EmployeeAdminUnits_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeAdminUnits_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeAdminUnits_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeAdminUnits_EmployeeNumber, 
            T.UnitPropertyCode AS EmployeeAdminUnits_UnitPropertyCode, 
            T.UnitID AS EmployeeAdminUnits_UnitID, 
            True AS _from0
        FROM BayanEntities.EmployeeAdminUnits AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' EmployeeEmployeeTypes carries three flags, CanViewSalaries, CanModifySalaries and
        ''' CanAddSalaries, which are copied as they are and in that order.
        ''' </summary>
        Private Function GetView291()  _
                As KeyValuePair(Of String, String)
            ' The source names and the store names are the same, so T.CanAddSalaries becomes
            ' EmployeeEmployeeTypes_CanAddSalaries and then the constructor's last argument.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeEmployeeTypes", "
    SELECT VALUE -- Constructing EmployeeEmployeeTypes
        [BayanModel.Store.EmployeeEmployeeTypes](T1.EmployeeEmployeeTypes_ClusterCode, T1.EmployeeEmployeeTypes_EmployeePropertyCode, T1.EmployeeEmployeeTypes_EmployeeNumber, T1.EmployeeEmployeeTypes_EmployeeTypePropertyCode, T1.EmployeeEmployeeTypes_EmployeeTypeCode, T1.EmployeeEmployeeTypes_CanViewSalaries, T1.EmployeeEmployeeTypes_CanModifySalaries, T1.EmployeeEmployeeTypes_CanAddSalaries)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeEmployeeTypes_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeEmployeeTypes_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeEmployeeTypes_EmployeeNumber, 
            T.EmployeeTypePropertyCode AS EmployeeEmployeeTypes_EmployeeTypePropertyCode, 
            T.EmployeeTypeCode AS EmployeeEmployeeTypes_EmployeeTypeCode, 
            T.CanViewSalaries AS EmployeeEmployeeTypes_CanViewSalaries, 
            T.CanModifySalaries AS EmployeeEmployeeTypes_CanModifySalaries, 
            T.CanAddSalaries AS EmployeeEmployeeTypes_CanAddSalaries, 
            True AS _from0
        FROM BayanEntities.EmployeeEmployeeTypes AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' EmployeeRoles includes StartDate and EndDate, but the query does not compare either
        ''' date, so rows are returned whatever their date range.
        ''' </summary>
        Private Function GetView292()  _
                As KeyValuePair(Of String, String)
            ' The seven-argument constructor takes EmployeePropertyCode and RolePropertyCode at
            ' separate positions, second and fourth.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeRoles", "
    SELECT VALUE -- Constructing EmployeeRoles
        [BayanModel.Store.EmployeeRoles](T1.EmployeeRoles_ClusterCode, T1.EmployeeRoles_EmployeePropertyCode, T1.EmployeeRoles_EmployeeNumber, T1.EmployeeRoles_RolePropertyCode, T1.EmployeeRoles_RoleID, T1.EmployeeRoles_StartDate, T1.EmployeeRoles_EndDate)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeRoles_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeRoles_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeRoles_EmployeeNumber, 
            T.RolePropertyCode AS EmployeeRoles_RolePropertyCode, 
            T.RoleID AS EmployeeRoles_RoleID, 
            T.StartDate AS EmployeeRoles_StartDate, 
            T.EndDate AS EmployeeRoles_EndDate, 
            True AS _from0
        FROM BayanEntities.EmployeeRoles AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' AuditLog reads from the plural BayanEntities.AuditLogs under the singular store key
        ''' BayanModelStoreContainer.AuditLog.
        ''' </summary>
        Private Function GetView293()  _
                As KeyValuePair(Of String, String)
            ' LoginName, TableName and ComputerName are copied as text along with LogTime, with no
            ' conversion.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLog", "
    SELECT VALUE -- Constructing AuditLog
        [BayanModel.Store.AuditLog](T1.AuditLog_LogID, T1.AuditLog_LoginName, T1.AuditLog_ActionTypeCode, T1.AuditLog_LogTime, T1.AuditLog_TableName, T1.AuditLog_ClusterCode, T1.AuditLog_PropertyCode, T1.AuditLog_EmployeeNumber, T1.AuditLog_ComputerName)
    FROM (
        SELECT 
            T.LogID AS AuditLog_LogID, 
            T.LoginName AS AuditLog_LoginName, 
            T.ActionTypeCode AS AuditLog_ActionTypeCode, 
            T.LogTime AS AuditLog_LogTime, 
            T.TableName AS AuditLog_TableName, 
            T.ClusterCode AS AuditLog_ClusterCode, 
            T.PropertyCode AS AuditLog_PropertyCode, 
            T.EmployeeNumber AS AuditLog_EmployeeNumber, 
            T.ComputerName AS AuditLog_ComputerName, 
            True AS _from0
        FROM BayanEntities.AuditLogs AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' AuditLogActionTypes is a four-column set that pairs ActionTypeCode with a name and an
        ''' alternate name.
        ''' </summary>
        Private Function GetView294()  _
                As KeyValuePair(Of String, String)
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogActionTypes", "
    SELECT VALUE -- Constructing AuditLogActionTypes
        [BayanModel.Store.AuditLogActionTypes](T1.AuditLogActionTypes_ClusterCode, T1.AuditLogActionTypes_ActionTypeCode, T1.AuditLogActionTypes_ActionTypeName, T1.AuditLogActionTypes_ActionTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogActionTypes_ClusterCode, 
            T.ActionTypeCode AS AuditLogActionTypes_ActionTypeCode, 
            T.ActionTypeName AS AuditLogActionTypes_ActionTypeName, 
            T.ActionTypeNameAlternate AS AuditLogActionTypes_ActionTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.AuditLogActionTypes AS T
    ) AS T1")
        End Function
        
        ''' <summary>
        ''' AuditLogHistory has the same nine columns, in the same order, as AuditLog, but it is a
        ''' separate set read from BayanEntities.AuditLogHistories. A column change to one of the
        ''' two views does not carry over to the other.
        ''' </summary>
        Private Function GetView295()  _
                As KeyValuePair(Of String, String)
            ' The key's AuditLogHistory and the source's AuditLogHistories differ only in the
            ' plural ending, so a rename must keep both spellings in step.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogHistory", "
    SELECT VALUE -- Constructing AuditLogHistory
        [BayanModel.Store.AuditLogHistory](T1.AuditLogHistory_LogID, T1.AuditLogHistory_LoginName, T1.AuditLogHistory_ActionTypeCode, T1.AuditLogHistory_LogTime, T1.AuditLogHistory_TableName, T1.AuditLogHistory_ClusterCode, T1.AuditLogHistory_PropertyCode, T1.AuditLogHistory_EmployeeNumber, T1.AuditLogHistory_ComputerName)
    FROM (
        SELECT 
            T.LogID AS AuditLogHistory_LogID, 
            T.LoginName AS AuditLogHistory_LoginName, 
            T.ActionTypeCode AS AuditLogHistory_ActionTypeCode, 
            T.LogTime AS AuditLogHistory_LogTime, 
            T.TableName AS AuditLogHistory_TableName, 
            T.ClusterCode AS AuditLogHistory_ClusterCode, 
            T.PropertyCode AS AuditLogHistory_PropertyCode, 
            T.EmployeeNumber AS AuditLogHistory_EmployeeNumber, 
            T.ComputerName AS AuditLogHistory_ComputerName, 
            True AS _from0
        FROM BayanEntities.AuditLogHistories AS T
    ) AS T1")
        End Function
    End Class
    
End Namespace
