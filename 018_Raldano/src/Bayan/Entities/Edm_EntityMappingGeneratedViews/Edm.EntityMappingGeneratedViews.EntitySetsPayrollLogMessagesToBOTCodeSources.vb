Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Each GetView method returns one precomputed mapping view. The key is the entity set name
        ''' qualified by the BayanEntities container, and the value is the Entity SQL that builds
        ''' that set's entities from BayanModelStoreContainer. The framework uses these strings
        ''' instead of deriving views from the mapping, so they are correct only while the
        ''' conceptual model, the storage model and the mapping stay as they are. A change to any
        ''' mapped set or column means regenerating the whole class rather than editing a single
        ''' string. None of these views has a WHERE clause or a type condition, so every store row
        ''' becomes exactly one entity and an empty table yields an empty set.
        ''' </summary>
        Private Function GetView622() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The pair is filled once and then returned through the function name. KeyValuePair is
            ' a structure and both strings are immutable, so a caller gets its own copy of the
            ' pair and cannot change the key or query that a later call to this method builds.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The text after "--" on the first query line is an Entity SQL comment that runs to
            ' the end of its line. The line breaks inside this literal keep it from swallowing the
            ' constructor call and the FROM clause, so no query here may be reflowed onto one
            ' line. The arguments to the type constructor are positional and must follow the order
            ' in which BayanModel.PayrollLogMessage declares its properties; the inner SELECT
            ' aliases only make them readable. For example, swapping LogID and ClusterCode in the
            ' constructor list would put each value into the other property, or fail if their
            ' types differ. The key must spell the entity set exactly as the BayanEntities
            ' container declares it. Both strings are parsed only at runtime, so a typo in either
            ' shows up when the views are loaded, not when the project compiles.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PayrollLogMessages", "
    SELECT VALUE -- Constructing PayrollLogMessages
        [BayanModel.PayrollLogMessage](T1.PayrollLogMessage_LogID, T1.PayrollLogMessage_ClusterCode, T1.PayrollLogMessage_PropertyCode, T1.PayrollLogMessage_EmployeeNumber, T1.PayrollLogMessage_MessageID, T1.PayrollLogMessage_MessageDescription)
    FROM (
        SELECT 
            T.LogID AS PayrollLogMessage_LogID, 
            T.ClusterCode AS PayrollLogMessage_ClusterCode, 
            T.PropertyCode AS PayrollLogMessage_PropertyCode, 
            T.EmployeeNumber AS PayrollLogMessage_EmployeeNumber, 
            T.MessageID AS PayrollLogMessage_MessageID, 
            T.MessageDescription AS PayrollLogMessage_MessageDescription, 
            True AS _from0
        FROM BayanModelStoreContainer.PayrollLogMessages AS T
    ) AS T1")
            ' Assigning to the function name sets the return value without leaving the method.
            ' Without this assignment the method would return a default pair whose Key and Value
            ' are both Nothing, and that pair names no entity set and holds no query.
            GetView622 = result
        End Function
        
        ''' <summary>
        ''' Reads PayrollLogStates into four values with ClusterCode first, whereas
        ''' PayrollLogMessages above starts with LogID. A store row holding ClusterCode, StateID,
        ''' StateName and StateNameAlternate fills the four PayrollLogState properties in that
        ''' order. The view treats the two name columns separately and derives neither from the
        ''' other, so a null alternate name stays null in the entity.
        ''' </summary>
        Private Function GetView623() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PayrollLogStates", "
    SELECT VALUE -- Constructing PayrollLogStates
        [BayanModel.PayrollLogState](T1.PayrollLogState_ClusterCode, T1.PayrollLogState_StateID, T1.PayrollLogState_StateName, T1.PayrollLogState_StateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS PayrollLogState_ClusterCode, 
            T.StateID AS PayrollLogState_StateID, 
            T.StateName AS PayrollLogState_StateName, 
            T.StateNameAlternate AS PayrollLogState_StateNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.PayrollLogStates AS T
    ) AS T1")
            GetView623 = result
        End Function
        
        ''' <summary>
        ''' Builds TKErrorLogs from nine store columns, with LogID first and Notes last. TKErrorCode
        ''' is copied as a plain value. This view does not join TKErrorsArray, so a log row appears
        ''' whether or not any session lists its code. LogDate reaches the entity in the form the
        ''' store column holds it.
        ''' </summary>
        Private Function GetView624() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The store set is the singular TKErrorLog while the entity set is TKErrorLogs. The
            ' two names belong to different models, so renaming one does not rename the other, and
            ' this view must name both.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKErrorLogs", "
    SELECT VALUE -- Constructing TKErrorLogs
        [BayanModel.TKErrorLog](T1.TKErrorLog_LogID, T1.TKErrorLog_ClusterCode, T1.TKErrorLog_PropertyCode, T1.TKErrorLog_LogDate, T1.TKErrorLog_TKNumber, T1.TKErrorLog_EmployeeNumber, T1.TKErrorLog_DeviceNumber, T1.TKErrorLog_TKErrorCode, T1.TKErrorLog_Notes)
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
        FROM BayanModelStoreContainer.TKErrorLog AS T
    ) AS T1")
            GetView624 = result
        End Function
        
        ''' <summary>
        ''' Builds MonthlyPayrollBankTransfers from eleven columns. ClusterCode, PropertyCode,
        ''' PayMonth and EmployeeNumber lead the list, followed by TransferID and the bank details.
        ''' The view does no formatting and no validation of BankAccountNumber, SwiftCode or IBAN,
        ''' so any check on those values has to happen outside these views.
        ''' </summary>
        Private Function GetView625() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This view copies eleven columns one to one. TransferAmount is eighth in both the
            ' constructor list and the inner SELECT, and the two lists must be edited together to
            ' keep every column landing in its own property.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollBankTransfers", "
    SELECT VALUE -- Constructing MonthlyPayrollBankTransfers
        [BayanModel.MonthlyPayrollBankTransfer](T1.MonthlyPayrollBankTransfer_ClusterCode, T1.MonthlyPayrollBankTransfer_PropertyCode, T1.MonthlyPayrollBankTransfer_PayMonth, T1.MonthlyPayrollBankTransfer_EmployeeNumber, T1.MonthlyPayrollBankTransfer_TransferID, T1.MonthlyPayrollBankTransfer_BankBranchCode, T1.MonthlyPayrollBankTransfer_BankAccountNumber, T1.MonthlyPayrollBankTransfer_TransferAmount, T1.MonthlyPayrollBankTransfer_BeneficiaryName, T1.MonthlyPayrollBankTransfer_SwiftCode, T1.MonthlyPayrollBankTransfer_IBAN)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayrollBankTransfer_ClusterCode, 
            T.PropertyCode AS MonthlyPayrollBankTransfer_PropertyCode, 
            T.PayMonth AS MonthlyPayrollBankTransfer_PayMonth, 
            T.EmployeeNumber AS MonthlyPayrollBankTransfer_EmployeeNumber, 
            T.TransferID AS MonthlyPayrollBankTransfer_TransferID, 
            T.BankBranchCode AS MonthlyPayrollBankTransfer_BankBranchCode, 
            T.BankAccountNumber AS MonthlyPayrollBankTransfer_BankAccountNumber, 
            T.TransferAmount AS MonthlyPayrollBankTransfer_TransferAmount, 
            T.BeneficiaryName AS MonthlyPayrollBankTransfer_BeneficiaryName, 
            T.SwiftCode AS MonthlyPayrollBankTransfer_SwiftCode, 
            T.IBAN AS MonthlyPayrollBankTransfer_IBAN, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyPayrollBankTransfers AS T
    ) AS T1")
            GetView625 = result
        End Function
        
        ''' <summary>
        ''' Builds EmployeeAdminUnits from five columns that carry two property codes,
        ''' EmployeePropertyCode for the employee and UnitPropertyCode for the unit. The view passes
        ''' both through unchanged and never compares them. A row whose employee and unit sit under
        ''' different property codes therefore yields an entity just as a matching row would.
        ''' </summary>
        Private Function GetView626() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeAdminUnits", "
    SELECT VALUE -- Constructing EmployeeAdminUnits
        [BayanModel.EmployeeAdminUnit](T1.EmployeeAdminUnit_ClusterCode, T1.EmployeeAdminUnit_EmployeePropertyCode, T1.EmployeeAdminUnit_EmployeeNumber, T1.EmployeeAdminUnit_UnitPropertyCode, T1.EmployeeAdminUnit_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeAdminUnit_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeAdminUnit_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeAdminUnit_EmployeeNumber, 
            T.UnitPropertyCode AS EmployeeAdminUnit_UnitPropertyCode, 
            T.UnitID AS EmployeeAdminUnit_UnitID, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeAdminUnits AS T
    ) AS T1")
            GetView626 = result
        End Function
        
        ''' <summary>
        ''' Builds EmployeeEmployeeTypes from eight values. It has the same two-property-code
        ''' pattern as EmployeeAdminUnits, with EmployeeTypePropertyCode and EmployeeTypeCode in
        ''' fourth and fifth place. The three flags come last, in the order View, Modify, Add, so
        ''' CanAddSalaries is the eighth constructor argument.
        ''' </summary>
        Private Function GetView627() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The three Can...Salaries flags are copied straight from the store row. The view
            ' applies no default and no filter, so whatever the column holds reaches the entity
            ' unchanged.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeEmployeeTypes", "
    SELECT VALUE -- Constructing EmployeeEmployeeTypes
        [BayanModel.EmployeeEmployeeType](T1.EmployeeEmployeeType_ClusterCode, T1.EmployeeEmployeeType_EmployeePropertyCode, T1.EmployeeEmployeeType_EmployeeNumber, T1.EmployeeEmployeeType_EmployeeTypePropertyCode, T1.EmployeeEmployeeType_EmployeeTypeCode, T1.EmployeeEmployeeType_CanViewSalaries, T1.EmployeeEmployeeType_CanModifySalaries, T1.EmployeeEmployeeType_CanAddSalaries)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeEmployeeType_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeEmployeeType_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeEmployeeType_EmployeeNumber, 
            T.EmployeeTypePropertyCode AS EmployeeEmployeeType_EmployeeTypePropertyCode, 
            T.EmployeeTypeCode AS EmployeeEmployeeType_EmployeeTypeCode, 
            T.CanViewSalaries AS EmployeeEmployeeType_CanViewSalaries, 
            T.CanModifySalaries AS EmployeeEmployeeType_CanModifySalaries, 
            T.CanAddSalaries AS EmployeeEmployeeType_CanAddSalaries, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeEmployeeTypes AS T
    ) AS T1")
            GetView627 = result
        End Function
        
        ''' <summary>
        ''' Builds EmployeeRoles from seven values. EmployeePropertyCode and RolePropertyCode are
        ''' kept as separate columns, as in the two employee link views above. RoleID is fifth,
        ''' StartDate is sixth and EndDate is seventh. Whatever a stored EndDate holds, including
        ''' null where the column allows it, reaches the entity as is.
        ''' </summary>
        Private Function GetView628() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' StartDate and EndDate are copied as stored. The view enforces no order between them
            ' and no rule about overlapping roles for the same employee.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeRoles", "
    SELECT VALUE -- Constructing EmployeeRoles
        [BayanModel.EmployeeRole](T1.EmployeeRole_ClusterCode, T1.EmployeeRole_EmployeePropertyCode, T1.EmployeeRole_EmployeeNumber, T1.EmployeeRole_RolePropertyCode, T1.EmployeeRole_RoleID, T1.EmployeeRole_StartDate, T1.EmployeeRole_EndDate)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeRole_ClusterCode, 
            T.EmployeePropertyCode AS EmployeeRole_EmployeePropertyCode, 
            T.EmployeeNumber AS EmployeeRole_EmployeeNumber, 
            T.RolePropertyCode AS EmployeeRole_RolePropertyCode, 
            T.RoleID AS EmployeeRole_RoleID, 
            T.StartDate AS EmployeeRole_StartDate, 
            T.EndDate AS EmployeeRole_EndDate, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeRoles AS T
    ) AS T1")
            GetView628 = result
        End Function
        
        ''' <summary>
        ''' Builds AuditLogs from nine values. LogID leads and ClusterCode is only sixth, so this
        ''' view shows that the argument order follows the entity rather than a shared pattern. In
        ''' most views here ClusterCode comes first. ActionTypeCode is third and is copied without a
        ''' lookup in AuditLogActionTypes.
        ''' </summary>
        Private Function GetView629() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The store set is the singular AuditLog, mapped to the plural entity set AuditLogs.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogs", "
    SELECT VALUE -- Constructing AuditLogs
        [BayanModel.AuditLog](T1.AuditLog_LogID, T1.AuditLog_LoginName, T1.AuditLog_ActionTypeCode, T1.AuditLog_LogTime, T1.AuditLog_TableName, T1.AuditLog_ClusterCode, T1.AuditLog_PropertyCode, T1.AuditLog_EmployeeNumber, T1.AuditLog_ComputerName)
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
        FROM BayanModelStoreContainer.AuditLog AS T
    ) AS T1")
            GetView629 = result
        End Function
        
        ''' <summary>
        ''' Builds AuditLogActionTypes from four values: ClusterCode, ActionTypeCode, ActionTypeName
        ''' and ActionTypeNameAlternate. ActionTypeCode is second here but third in AuditLogs and
        ''' AuditLogHistories. Neither of those views joins this one, so an action code in a log is
        ''' never checked against this set.
        ''' </summary>
        Private Function GetView630() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogActionTypes", "
    SELECT VALUE -- Constructing AuditLogActionTypes
        [BayanModel.AuditLogActionType](T1.AuditLogActionType_ClusterCode, T1.AuditLogActionType_ActionTypeCode, T1.AuditLogActionType_ActionTypeName, T1.AuditLogActionType_ActionTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogActionType_ClusterCode, 
            T.ActionTypeCode AS AuditLogActionType_ActionTypeCode, 
            T.ActionTypeName AS AuditLogActionType_ActionTypeName, 
            T.ActionTypeNameAlternate AS AuditLogActionType_ActionTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.AuditLogActionTypes AS T
    ) AS T1")
            GetView630 = result
        End Function
        
        ''' <summary>
        ''' The key uses the plural AuditLogHistories while the entity type and the store set are
        ''' both AuditLogHistory, so a rename must keep the singular and plural forms apart. The
        ''' nine values have the same column names and positions as in AuditLogs, with LogID first
        ''' and ComputerName ninth.
        ''' </summary>
        Private Function GetView631() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This builds a separate entity type from the AuditLogHistory store set, using the
            ' same nine columns in the same order as AuditLogs above. The two views share no text,
            ' so a column added to one table changes only that table's view and entity.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogHistories", "
    SELECT VALUE -- Constructing AuditLogHistories
        [BayanModel.AuditLogHistory](T1.AuditLogHistory_LogID, T1.AuditLogHistory_LoginName, T1.AuditLogHistory_ActionTypeCode, T1.AuditLogHistory_LogTime, T1.AuditLogHistory_TableName, T1.AuditLogHistory_ClusterCode, T1.AuditLogHistory_PropertyCode, T1.AuditLogHistory_EmployeeNumber, T1.AuditLogHistory_ComputerName)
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
        FROM BayanModelStoreContainer.AuditLogHistory AS T
    ) AS T1")
            GetView631 = result
        End Function
        
        ''' <summary>
        ''' Builds TKLocationAutoPostTimes from three values: ClusterCode, LocationID and
        ''' AutoPostTime. The view applies no conversion to AutoPostTime, so the entity sees the
        ''' time exactly as the store column holds it. Any change in that column's type must be
        ''' matched by the entity property.
        ''' </summary>
        Private Function GetView632() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKLocationAutoPostTimes", "
    SELECT VALUE -- Constructing TKLocationAutoPostTimes
        [BayanModel.TKLocationAutoPostTime](T1.TKLocationAutoPostTime_ClusterCode, T1.TKLocationAutoPostTime_LocationID, T1.TKLocationAutoPostTime_AutoPostTime)
    FROM (
        SELECT 
            T.ClusterCode AS TKLocationAutoPostTime_ClusterCode, 
            T.LocationID AS TKLocationAutoPostTime_LocationID, 
            T.AutoPostTime AS TKLocationAutoPostTime_AutoPostTime, 
            True AS _from0
        FROM BayanModelStoreContainer.TKLocationAutoPostTimes AS T
    ) AS T1")
            GetView632 = result
        End Function
        
        ''' <summary>
        ''' Builds ScouterLeaveTypes from three values: ClusterCode, LeaveTypeID and LeaveTypeName.
        ''' Several other lookup views in this class have a NameAlternate column, but this one has a
        ''' single name. Adding an alternate name would mean a fourth argument in both the
        ''' constructor list and the inner SELECT.
        ''' </summary>
        Private Function GetView633() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.ScouterLeaveTypes", "
    SELECT VALUE -- Constructing ScouterLeaveTypes
        [BayanModel.ScouterLeaveType](T1.ScouterLeaveType_ClusterCode, T1.ScouterLeaveType_LeaveTypeID, T1.ScouterLeaveType_LeaveTypeName)
    FROM (
        SELECT 
            T.ClusterCode AS ScouterLeaveType_ClusterCode, 
            T.LeaveTypeID AS ScouterLeaveType_LeaveTypeID, 
            T.LeaveTypeName AS ScouterLeaveType_LeaveTypeName, 
            True AS _from0
        FROM BayanModelStoreContainer.ScouterLeaveTypes AS T
    ) AS T1")
            GetView633 = result
        End Function
        
        ''' <summary>
        ''' Builds TKDeviceLeaveKeys from four values: ClusterCode, DeviceNumber, LeaveTypeID and
        ''' LeaveKey. LeaveTypeID has the same name as the column in ScouterLeaveTypes, but this
        ''' view does not join that set. A device key row therefore appears even when no leave type
        ''' with that ID is present.
        ''' </summary>
        Private Function GetView634() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKDeviceLeaveKeys", "
    SELECT VALUE -- Constructing TKDeviceLeaveKeys
        [BayanModel.TKDeviceLeaveKey](T1.TKDeviceLeaveKey_ClusterCode, T1.TKDeviceLeaveKey_DeviceNumber, T1.TKDeviceLeaveKey_LeaveTypeID, T1.TKDeviceLeaveKey_LeaveKey)
    FROM (
        SELECT 
            T.ClusterCode AS TKDeviceLeaveKey_ClusterCode, 
            T.DeviceNumber AS TKDeviceLeaveKey_DeviceNumber, 
            T.LeaveTypeID AS TKDeviceLeaveKey_LeaveTypeID, 
            T.LeaveKey AS TKDeviceLeaveKey_LeaveKey, 
            True AS _from0
        FROM BayanModelStoreContainer.TKDeviceLeaveKeys AS T
    ) AS T1")
            GetView634 = result
        End Function
        
        ''' <summary>
        ''' Builds WFRequestTypeClosingAgents from four values in the order ClusterCode,
        ''' ClosingAgentID, ClosingAgentName and ClosingAgentNameAlternate. WFRequestTypeImpacts
        ''' below has the same shape with Impact in place of ClosingAgent. The two queries share no
        ''' text, so each must be edited on its own.
        ''' </summary>
        Private Function GetView635() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.WFRequestTypeClosingAgents", "
    SELECT VALUE -- Constructing WFRequestTypeClosingAgents
        [BayanModel.WFRequestTypeClosingAgent](T1.WFRequestTypeClosingAgent_ClusterCode, T1.WFRequestTypeClosingAgent_ClosingAgentID, T1.WFRequestTypeClosingAgent_ClosingAgentName, T1.WFRequestTypeClosingAgent_ClosingAgentNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeClosingAgent_ClusterCode, 
            T.ClosingAgentID AS WFRequestTypeClosingAgent_ClosingAgentID, 
            T.ClosingAgentName AS WFRequestTypeClosingAgent_ClosingAgentName, 
            T.ClosingAgentNameAlternate AS WFRequestTypeClosingAgent_ClosingAgentNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.WFRequestTypeClosingAgents AS T
    ) AS T1")
            GetView635 = result
        End Function
        
        ''' <summary>
        ''' Builds WFRequestTypeImpacts from four values: ClusterCode, ImpactID, ImpactName and
        ''' ImpactNameAlternate. A store row becomes a WFRequestTypeImpact with those properties in
        ''' that order. Nothing here links an impact to a closing agent or to any request type.
        ''' </summary>
        Private Function GetView636() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.WFRequestTypeImpacts", "
    SELECT VALUE -- Constructing WFRequestTypeImpacts
        [BayanModel.WFRequestTypeImpact](T1.WFRequestTypeImpact_ClusterCode, T1.WFRequestTypeImpact_ImpactID, T1.WFRequestTypeImpact_ImpactName, T1.WFRequestTypeImpact_ImpactNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeImpact_ClusterCode, 
            T.ImpactID AS WFRequestTypeImpact_ImpactID, 
            T.ImpactName AS WFRequestTypeImpact_ImpactName, 
            T.ImpactNameAlternate AS WFRequestTypeImpact_ImpactNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.WFRequestTypeImpacts AS T
    ) AS T1")
            GetView636 = result
        End Function
        
        ''' <summary>
        ''' SessionID is the last argument in every Array view, so its position depends on whether
        ''' PropertyCode is present. It is fourth here, in DeductionsArrays and in
        ''' EmploymentCheckListArrays, and third in CustodyItemsArrays, DegreesArrays and
        ''' TKErrorsArrays.
        ''' </summary>
        Private Function GetView637() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This view and the four Array views after it each read a singular store set
            ' (AllowancesArray, CustodyItemsArray, DeductionsArray, DegreesArray,
            ' EmploymentCheckListArray, TKErrorsArray) into a plural entity set. Each carries
            ' SessionID as an ordinary column, and nothing here filters on it, so rows for every
            ' session are returned together.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AllowancesArrays", "
    SELECT VALUE -- Constructing AllowancesArrays
        [BayanModel.AllowancesArray](T1.AllowancesArray_ClusterCode, T1.AllowancesArray_PropertyCode, T1.AllowancesArray_AllowanceCode, T1.AllowancesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS AllowancesArray_ClusterCode, 
            T.PropertyCode AS AllowancesArray_PropertyCode, 
            T.AllowanceCode AS AllowancesArray_AllowanceCode, 
            T.SessionID AS AllowancesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.AllowancesArray AS T
    ) AS T1")
            GetView637 = result
        End Function
        
        ''' <summary>
        ''' Builds CustodyItemsArrays from three values: ClusterCode, CustItemCode and SessionID.
        ''' There is no PropertyCode column. The column keeps the shortened CustItemCode spelling in
        ''' both the store SELECT and the entity alias, and a rename on either side must change
        ''' both.
        ''' </summary>
        Private Function GetView638() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.CustodyItemsArrays", "
    SELECT VALUE -- Constructing CustodyItemsArrays
        [BayanModel.CustodyItemsArray](T1.CustodyItemsArray_ClusterCode, T1.CustodyItemsArray_CustItemCode, T1.CustodyItemsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS CustodyItemsArray_ClusterCode, 
            T.CustItemCode AS CustodyItemsArray_CustItemCode, 
            T.SessionID AS CustodyItemsArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.CustodyItemsArray AS T
    ) AS T1")
            GetView638 = result
        End Function
        
        ''' <summary>
        ''' Builds DeductionsArrays from four values: ClusterCode, PropertyCode, DeductionCode and
        ''' SessionID. It has the same shape as AllowancesArrays, with DeductionCode third in place
        ''' of AllowanceCode. A store row with four columns becomes one DeductionsArray with those
        ''' four properties.
        ''' </summary>
        Private Function GetView639() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.DeductionsArrays", "
    SELECT VALUE -- Constructing DeductionsArrays
        [BayanModel.DeductionsArray](T1.DeductionsArray_ClusterCode, T1.DeductionsArray_PropertyCode, T1.DeductionsArray_DeductionCode, T1.DeductionsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS DeductionsArray_ClusterCode, 
            T.PropertyCode AS DeductionsArray_PropertyCode, 
            T.DeductionCode AS DeductionsArray_DeductionCode, 
            T.SessionID AS DeductionsArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.DeductionsArray AS T
    ) AS T1")
            GetView639 = result
        End Function
        
        ''' <summary>
        ''' Builds DegreesArrays from three values: ClusterCode, DegreeCode and SessionID. Like
        ''' CustodyItemsArrays it has no PropertyCode, so SessionID is the third constructor
        ''' argument.
        ''' </summary>
        Private Function GetView640() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.DegreesArrays", "
    SELECT VALUE -- Constructing DegreesArrays
        [BayanModel.DegreesArray](T1.DegreesArray_ClusterCode, T1.DegreesArray_DegreeCode, T1.DegreesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS DegreesArray_ClusterCode, 
            T.DegreeCode AS DegreesArray_DegreeCode, 
            T.SessionID AS DegreesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.DegreesArray AS T
    ) AS T1")
            GetView640 = result
        End Function
        
        ''' <summary>
        ''' Builds EmploymentCheckListArrays from four values: ClusterCode, PropertyCode, CLCode and
        ''' SessionID. The CLCode column name is used unchanged in the store SELECT, the alias and
        ''' the constructor argument.
        ''' </summary>
        Private Function GetView641() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmploymentCheckListArrays", "
    SELECT VALUE -- Constructing EmploymentCheckListArrays
        [BayanModel.EmploymentCheckListArray](T1.EmploymentCheckListArray_ClusterCode, T1.EmploymentCheckListArray_PropertyCode, T1.EmploymentCheckListArray_CLCode, T1.EmploymentCheckListArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS EmploymentCheckListArray_ClusterCode, 
            T.PropertyCode AS EmploymentCheckListArray_PropertyCode, 
            T.CLCode AS EmploymentCheckListArray_CLCode, 
            T.SessionID AS EmploymentCheckListArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.EmploymentCheckListArray AS T
    ) AS T1")
            GetView641 = result
        End Function
        
        ''' <summary>
        ''' Builds TKErrorsArrays from three values: ClusterCode, TKErrorCode and SessionID.
        ''' TKErrorCode has the same name as the column in TKErrorLogs, but neither view reads the
        ''' other, so the two sets are filled independently.
        ''' </summary>
        Private Function GetView642() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKErrorsArrays", "
    SELECT VALUE -- Constructing TKErrorsArrays
        [BayanModel.TKErrorsArray](T1.TKErrorsArray_ClusterCode, T1.TKErrorsArray_TKErrorCode, T1.TKErrorsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS TKErrorsArray_ClusterCode, 
            T.TKErrorCode AS TKErrorsArray_TKErrorCode, 
            T.SessionID AS TKErrorsArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.TKErrorsArray AS T
    ) AS T1")
            GetView642 = result
        End Function
        
        ''' <summary>
        ''' Builds AuditLogFields from six values, with TableName second and FieldName third.
        ''' AffectsPayrollCalculation is the sixth and last argument. The view does not join
        ''' AuditLogTables, so a field row whose TableName has no matching table row still produces
        ''' an entity.
        ''' </summary>
        Private Function GetView643() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogFields", "
    SELECT VALUE -- Constructing AuditLogFields
        [BayanModel.AuditLogField](T1.AuditLogField_ClusterCode, T1.AuditLogField_TableName, T1.AuditLogField_FieldName, T1.AuditLogField_FieldDescription, T1.AuditLogField_FieldDescriptionAlternate, T1.AuditLogField_AffectsPayrollCalculation)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogField_ClusterCode, 
            T.TableName AS AuditLogField_TableName, 
            T.FieldName AS AuditLogField_FieldName, 
            T.FieldDescription AS AuditLogField_FieldDescription, 
            T.FieldDescriptionAlternate AS AuditLogField_FieldDescriptionAlternate, 
            T.AffectsPayrollCalculation AS AuditLogField_AffectsPayrollCalculation, 
            True AS _from0
        FROM BayanModelStoreContainer.AuditLogFields AS T
    ) AS T1")
            GetView643 = result
        End Function
        
        ''' <summary>
        ''' Builds AuditLogTables from seven values. AffectsPayrollCalculation is fifth, followed by
        ''' the IsDefault and IsEmployeeTable flags. All three flags are copied straight from the
        ''' store row. Nothing here limits how many rows may have IsDefault set.
        ''' </summary>
        Private Function GetView644() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' AffectsPayrollCalculation appears here and in AuditLogFields as two independent
            ' columns, and no view ties a field's value to its table's value.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogTables", "
    SELECT VALUE -- Constructing AuditLogTables
        [BayanModel.AuditLogTable](T1.AuditLogTable_ClusterCode, T1.AuditLogTable_TableName, T1.AuditLogTable_TableDescription, T1.AuditLogTable_TableDescriptionAlternate, T1.AuditLogTable_AffectsPayrollCalculation, T1.AuditLogTable_IsDefault, T1.AuditLogTable_IsEmployeeTable)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogTable_ClusterCode, 
            T.TableName AS AuditLogTable_TableName, 
            T.TableDescription AS AuditLogTable_TableDescription, 
            T.TableDescriptionAlternate AS AuditLogTable_TableDescriptionAlternate, 
            T.AffectsPayrollCalculation AS AuditLogTable_AffectsPayrollCalculation, 
            T.IsDefault AS AuditLogTable_IsDefault, 
            T.IsEmployeeTable AS AuditLogTable_IsEmployeeTable, 
            True AS _from0
        FROM BayanModelStoreContainer.AuditLogTables AS T
    ) AS T1")
            GetView644 = result
        End Function
        
        ''' <summary>
        ''' Builds BOTCodeSetups from five values: ClusterCode, PropertyCode, TCode, TCodeSourceID
        ''' and AdminUnitLevelNumber. AdminUnitLevelNumber is copied as stored, with no range check
        ''' against any admin unit data.
        ''' </summary>
        Private Function GetView645() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The store set is the singular BOTCodeSetup. The view reads it alone and does not
            ' join BOTCodeSources on TCodeSourceID, so it does not check that the source exists.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOTCodeSetups", "
    SELECT VALUE -- Constructing BOTCodeSetups
        [BayanModel.BOTCodeSetup](T1.BOTCodeSetup_ClusterCode, T1.BOTCodeSetup_PropertyCode, T1.BOTCodeSetup_TCode, T1.BOTCodeSetup_TCodeSourceID, T1.BOTCodeSetup_AdminUnitLevelNumber)
    FROM (
        SELECT 
            T.ClusterCode AS BOTCodeSetup_ClusterCode, 
            T.PropertyCode AS BOTCodeSetup_PropertyCode, 
            T.TCode AS BOTCodeSetup_TCode, 
            T.TCodeSourceID AS BOTCodeSetup_TCodeSourceID, 
            T.AdminUnitLevelNumber AS BOTCodeSetup_AdminUnitLevelNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.BOTCodeSetup AS T
    ) AS T1")
            GetView645 = result
        End Function
        
        ''' <summary>
        ''' Builds BOTCodeSources from four values: ClusterCode, TCodeSourceID, TCodeSourceName and
        ''' TCodeSourceNameAlternate. The store set and the entity set are both named
        ''' BOTCodeSources, unlike the singular BOTCodeSetup store set above. TCodeSourceID is the
        ''' column that BOTCodeSetups carries as its fourth value.
        ''' </summary>
        Private Function GetView646() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOTCodeSources", "
    SELECT VALUE -- Constructing BOTCodeSources
        [BayanModel.BOTCodeSource](T1.BOTCodeSource_ClusterCode, T1.BOTCodeSource_TCodeSourceID, T1.BOTCodeSource_TCodeSourceName, T1.BOTCodeSource_TCodeSourceNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS BOTCodeSource_ClusterCode, 
            T.TCodeSourceID AS BOTCodeSource_TCodeSourceID, 
            T.TCodeSourceName AS BOTCodeSource_TCodeSourceName, 
            T.TCodeSourceNameAlternate AS BOTCodeSource_TCodeSourceNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.BOTCodeSources AS T
    ) AS T1")
            GetView646 = result
        End Function
    End Class
End Namespace
