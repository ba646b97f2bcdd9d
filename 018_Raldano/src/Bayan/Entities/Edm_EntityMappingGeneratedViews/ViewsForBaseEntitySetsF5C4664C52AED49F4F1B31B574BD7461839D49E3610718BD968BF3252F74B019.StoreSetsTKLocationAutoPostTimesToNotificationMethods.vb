' Supplies, for twenty-four store-side entity sets of BayanModelStoreContainer, an Entity SQL
' query that rebuilds each store row type from the matching conceptual entity set in
' BayanEntities. Each private method from GetView296 to GetView319 returns a KeyValuePair whose
' key is the qualified store set name and whose value is the query text. No state is shared
' between them. Every query has the same two-level shape: an inner SELECT reads each column of the
' conceptual set and renames it with the store type name as prefix, and the outer SELECT VALUE
' passes those renamed columns by position to the store type constructor. Because the methods only
' build pairs from constant strings, they can be called in any order, any number of times, with
' the same result.
Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports Raldano.Bayan.Entities

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    '''<summary>
    '''Implements a precompiled EntitySetView.
    '''</summary>
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Maps the store set TKLocationAutoPostTimes one to one onto the conceptual set of the
        ''' same name. ClusterCode, LocationID and AutoPostTime are read from T, aliased as
        ''' TKLocationAutoPostTimes_ClusterCode and so on, and handed back in that order as the
        ''' three constructor arguments.
        ''' </summary>
        Private Function GetView296() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' KeyValuePair is a structure, so until the next line assigns it this holds Nothing
            ' for both key and value.
            Dim resultPair As KeyValuePair(Of String,String)
            ' The key joins the store container name and the set name with a dot, and it is the
            ' only part of the pair that ties this query to its set. The value is a multi-line
            ' string literal, so its leading line break and indentation become part of the query
            ' text, which Entity SQL reads as whitespace. The text after -- is an Entity SQL line
            ' comment that ends at the line break, so the constructor call on the next line is
            ' still part of the query.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKLocationAutoPostTimes", "
    SELECT VALUE -- Constructing TKLocationAutoPostTimes
        [BayanModel.Store.TKLocationAutoPostTimes](T1.TKLocationAutoPostTimes_ClusterCode, T1.TKLocationAutoPostTimes_LocationID, T1.TKLocationAutoPostTimes_AutoPostTime)
    FROM (
        SELECT 
            T.ClusterCode AS TKLocationAutoPostTimes_ClusterCode, 
            T.LocationID AS TKLocationAutoPostTimes_LocationID, 
            T.AutoPostTime AS TKLocationAutoPostTimes_AutoPostTime, 
            True AS _from0
        FROM BayanEntities.TKLocationAutoPostTimes AS T
    ) AS T1")
            ' KeyValuePair is returned by value, and its Key and Value are read-only, so the
            ' caller receives a pair it cannot alter; each call builds a fresh pair from the same
            ' literals.
            Return resultPair
        End Function
        
        ''' <summary>
        ''' Same one-to-one shape for ScouterLeaveTypes: ClusterCode, LeaveTypeID and LeaveTypeName
        ''' go into the constructor in that order, with no filter, so every conceptual row yields
        ''' one store row.
        ''' </summary>
        Private Function GetView297() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' Entity SQL constructor arguments are positional and must follow the property order
            ' of BayanModel.Store.ScouterLeaveTypes. Swapping LeaveTypeID and LeaveTypeName in the
            ' outer list would put the name in the ID slot, whatever the aliases say.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.ScouterLeaveTypes", "
    SELECT VALUE -- Constructing ScouterLeaveTypes
        [BayanModel.Store.ScouterLeaveTypes](T1.ScouterLeaveTypes_ClusterCode, T1.ScouterLeaveTypes_LeaveTypeID, T1.ScouterLeaveTypes_LeaveTypeName)
    FROM (
        SELECT 
            T.ClusterCode AS ScouterLeaveTypes_ClusterCode, 
            T.LeaveTypeID AS ScouterLeaveTypes_LeaveTypeID, 
            T.LeaveTypeName AS ScouterLeaveTypes_LeaveTypeName, 
            True AS _from0
        FROM BayanEntities.ScouterLeaveTypes AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' Builds the view for TKDeviceLeaveKeys, a four-column row: ClusterCode, DeviceNumber,
        ''' LeaveTypeID and LeaveKey, read from BayanEntities.TKDeviceLeaveKeys and passed on
        ''' unchanged.
        ''' </summary>
        Private Function GetView298() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' The outer SELECT refers only to the inner aliases. For example, T.DeviceNumber
            ' becomes TKDeviceLeaveKeys_DeviceNumber in T1, and that alias is the second
            ' constructor argument. Renaming a column therefore means changing both the inner
            ' alias and the outer reference.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKDeviceLeaveKeys", "
    SELECT VALUE -- Constructing TKDeviceLeaveKeys
        [BayanModel.Store.TKDeviceLeaveKeys](T1.TKDeviceLeaveKeys_ClusterCode, T1.TKDeviceLeaveKeys_DeviceNumber, T1.TKDeviceLeaveKeys_LeaveTypeID, T1.TKDeviceLeaveKeys_LeaveKey)
    FROM (
        SELECT 
            T.ClusterCode AS TKDeviceLeaveKeys_ClusterCode, 
            T.DeviceNumber AS TKDeviceLeaveKeys_DeviceNumber, 
            T.LeaveTypeID AS TKDeviceLeaveKeys_LeaveTypeID, 
            T.LeaveKey AS TKDeviceLeaveKeys_LeaveKey, 
            True AS _from0
        FROM BayanEntities.TKDeviceLeaveKeys AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' WFRequestTypeClosingAgents gets four columns: ClusterCode, ClosingAgentID,
        ''' ClosingAgentName and ClosingAgentNameAlternate. Each is copied straight across with no
        ''' join or conversion.
        ''' </summary>
        Private Function GetView299() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestTypeClosingAgents", "
    SELECT VALUE -- Constructing WFRequestTypeClosingAgents
        [BayanModel.Store.WFRequestTypeClosingAgents](T1.WFRequestTypeClosingAgents_ClusterCode, T1.WFRequestTypeClosingAgents_ClosingAgentID, T1.WFRequestTypeClosingAgents_ClosingAgentName, T1.WFRequestTypeClosingAgents_ClosingAgentNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeClosingAgents_ClusterCode, 
            T.ClosingAgentID AS WFRequestTypeClosingAgents_ClosingAgentID, 
            T.ClosingAgentName AS WFRequestTypeClosingAgents_ClosingAgentName, 
            T.ClosingAgentNameAlternate AS WFRequestTypeClosingAgents_ClosingAgentNameAlternate, 
            True AS _from0
        FROM BayanEntities.WFRequestTypeClosingAgents AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' WFRequestTypeImpacts has the same layout as the closing agents view above, with
        ''' ImpactID, ImpactName and ImpactNameAlternate after ClusterCode, and the same set name on
        ''' both sides.
        ''' </summary>
        Private Function GetView300() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestTypeImpacts", "
    SELECT VALUE -- Constructing WFRequestTypeImpacts
        [BayanModel.Store.WFRequestTypeImpacts](T1.WFRequestTypeImpacts_ClusterCode, T1.WFRequestTypeImpacts_ImpactID, T1.WFRequestTypeImpacts_ImpactName, T1.WFRequestTypeImpacts_ImpactNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeImpacts_ClusterCode, 
            T.ImpactID AS WFRequestTypeImpacts_ImpactID, 
            T.ImpactName AS WFRequestTypeImpacts_ImpactName, 
            T.ImpactNameAlternate AS WFRequestTypeImpacts_ImpactNameAlternate, 
            True AS _from0
        FROM BayanEntities.WFRequestTypeImpacts AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' The store set AllowancesArray is read from the conceptual set AllowancesArrays, which
        ''' ends in s. The key and type keep the singular name while the FROM clause uses the
        ''' plural.
        ''' </summary>
        Private Function GetView301() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' Four values in order: ClusterCode, PropertyCode, AllowanceCode and SessionID. For
            ' each source row, the constructor receives exactly those four, position for position.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.AllowancesArray", "
    SELECT VALUE -- Constructing AllowancesArray
        [BayanModel.Store.AllowancesArray](T1.AllowancesArray_ClusterCode, T1.AllowancesArray_PropertyCode, T1.AllowancesArray_AllowanceCode, T1.AllowancesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS AllowancesArray_ClusterCode, 
            T.PropertyCode AS AllowancesArray_PropertyCode, 
            T.AllowanceCode AS AllowancesArray_AllowanceCode, 
            T.SessionID AS AllowancesArray_SessionID, 
            True AS _from0
        FROM BayanEntities.AllowancesArrays AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' CustodyItemsArray also reads from a plural conceptual set, CustodyItemsArrays. It
        ''' carries only three columns, ClusterCode, CustItemCode and SessionID, with no
        ''' PropertyCode, unlike AllowancesArray.
        ''' </summary>
        Private Function GetView302() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.CustodyItemsArray", "
    SELECT VALUE -- Constructing CustodyItemsArray
        [BayanModel.Store.CustodyItemsArray](T1.CustodyItemsArray_ClusterCode, T1.CustodyItemsArray_CustItemCode, T1.CustodyItemsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS CustodyItemsArray_ClusterCode, 
            T.CustItemCode AS CustodyItemsArray_CustItemCode, 
            T.SessionID AS CustodyItemsArray_SessionID, 
            True AS _from0
        FROM BayanEntities.CustodyItemsArrays AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' DeductionsArray mirrors AllowancesArray with DeductionCode in third place, and its
        ''' source is the plural set DeductionsArrays.
        ''' </summary>
        Private Function GetView303() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.DeductionsArray", "
    SELECT VALUE -- Constructing DeductionsArray
        [BayanModel.Store.DeductionsArray](T1.DeductionsArray_ClusterCode, T1.DeductionsArray_PropertyCode, T1.DeductionsArray_DeductionCode, T1.DeductionsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS DeductionsArray_ClusterCode, 
            T.PropertyCode AS DeductionsArray_PropertyCode, 
            T.DeductionCode AS DeductionsArray_DeductionCode, 
            T.SessionID AS DeductionsArray_SessionID, 
            True AS _from0
        FROM BayanEntities.DeductionsArrays AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' DegreesArray has the three-column shape of CustodyItemsArray, with DegreeCode between
        ''' ClusterCode and SessionID, and is read from DegreesArrays.
        ''' </summary>
        Private Function GetView304() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.DegreesArray", "
    SELECT VALUE -- Constructing DegreesArray
        [BayanModel.Store.DegreesArray](T1.DegreesArray_ClusterCode, T1.DegreesArray_DegreeCode, T1.DegreesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS DegreesArray_ClusterCode, 
            T.DegreeCode AS DegreesArray_DegreeCode, 
            T.SessionID AS DegreesArray_SessionID, 
            True AS _from0
        FROM BayanEntities.DegreesArrays AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' EmploymentCheckListArray takes ClusterCode, PropertyCode, CLCode and SessionID from the
        ''' plural conceptual set EmploymentCheckListArrays.
        ''' </summary>
        Private Function GetView305() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmploymentCheckListArray", "
    SELECT VALUE -- Constructing EmploymentCheckListArray
        [BayanModel.Store.EmploymentCheckListArray](T1.EmploymentCheckListArray_ClusterCode, T1.EmploymentCheckListArray_PropertyCode, T1.EmploymentCheckListArray_CLCode, T1.EmploymentCheckListArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS EmploymentCheckListArray_ClusterCode, 
            T.PropertyCode AS EmploymentCheckListArray_PropertyCode, 
            T.CLCode AS EmploymentCheckListArray_CLCode, 
            T.SessionID AS EmploymentCheckListArray_SessionID, 
            True AS _from0
        FROM BayanEntities.EmploymentCheckListArrays AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' TKErrorsArray reads ClusterCode, TKErrorCode and SessionID from the plural set
        ''' TKErrorsArrays and passes them in that order.
        ''' </summary>
        Private Function GetView306() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKErrorsArray", "
    SELECT VALUE -- Constructing TKErrorsArray
        [BayanModel.Store.TKErrorsArray](T1.TKErrorsArray_ClusterCode, T1.TKErrorsArray_TKErrorCode, T1.TKErrorsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS TKErrorsArray_ClusterCode, 
            T.TKErrorCode AS TKErrorsArray_TKErrorCode, 
            T.SessionID AS TKErrorsArray_SessionID, 
            True AS _from0
        FROM BayanEntities.TKErrorsArrays AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' AuditLogFields carries six columns ending with AffectsPayrollCalculation, and the
        ''' conceptual and store sets share the name AuditLogFields.
        ''' </summary>
        Private Function GetView307() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' The constructor needs one argument per store property in declared order. Adding a
            ' column to the store type therefore means adding it both to the inner SELECT and at
            ' the matching position in this six-entry list.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogFields", "
    SELECT VALUE -- Constructing AuditLogFields
        [BayanModel.Store.AuditLogFields](T1.AuditLogFields_ClusterCode, T1.AuditLogFields_TableName, T1.AuditLogFields_FieldName, T1.AuditLogFields_FieldDescription, T1.AuditLogFields_FieldDescriptionAlternate, T1.AuditLogFields_AffectsPayrollCalculation)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogFields_ClusterCode, 
            T.TableName AS AuditLogFields_TableName, 
            T.FieldName AS AuditLogFields_FieldName, 
            T.FieldDescription AS AuditLogFields_FieldDescription, 
            T.FieldDescriptionAlternate AS AuditLogFields_FieldDescriptionAlternate, 
            T.AffectsPayrollCalculation AS AuditLogFields_AffectsPayrollCalculation, 
            True AS _from0
        FROM BayanEntities.AuditLogFields AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' AuditLogTables passes seven values in order: ClusterCode, TableName, its two description
        ''' columns, AffectsPayrollCalculation, IsDefault and IsEmployeeTable.
        ''' </summary>
        Private Function GetView308() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' AffectsPayrollCalculation also appears in AuditLogFields, but each view copies only
            ' its own set's value; there is no join between the two sets.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogTables", "
    SELECT VALUE -- Constructing AuditLogTables
        [BayanModel.Store.AuditLogTables](T1.AuditLogTables_ClusterCode, T1.AuditLogTables_TableName, T1.AuditLogTables_TableDescription, T1.AuditLogTables_TableDescriptionAlternate, T1.AuditLogTables_AffectsPayrollCalculation, T1.AuditLogTables_IsDefault, T1.AuditLogTables_IsEmployeeTable)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogTables_ClusterCode, 
            T.TableName AS AuditLogTables_TableName, 
            T.TableDescription AS AuditLogTables_TableDescription, 
            T.TableDescriptionAlternate AS AuditLogTables_TableDescriptionAlternate, 
            T.AffectsPayrollCalculation AS AuditLogTables_AffectsPayrollCalculation, 
            T.IsDefault AS AuditLogTables_IsDefault, 
            T.IsEmployeeTable AS AuditLogTables_IsEmployeeTable, 
            True AS _from0
        FROM BayanEntities.AuditLogTables AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' BOTCodeSetup passes five values, from ClusterCode through AdminUnitLevelNumber, with
        ''' TCodeSourceID in fourth place.
        ''' </summary>
        Private Function GetView309() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' The FROM clause names the plural set BOTCodeSetups, while the key and the type use
            ' BOTCodeSetup. Editing one spelling without the other would point the view at a set
            ' that no longer matches its key.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOTCodeSetup", "
    SELECT VALUE -- Constructing BOTCodeSetup
        [BayanModel.Store.BOTCodeSetup](T1.BOTCodeSetup_ClusterCode, T1.BOTCodeSetup_PropertyCode, T1.BOTCodeSetup_TCode, T1.BOTCodeSetup_TCodeSourceID, T1.BOTCodeSetup_AdminUnitLevelNumber)
    FROM (
        SELECT 
            T.ClusterCode AS BOTCodeSetup_ClusterCode, 
            T.PropertyCode AS BOTCodeSetup_PropertyCode, 
            T.TCode AS BOTCodeSetup_TCode, 
            T.TCodeSourceID AS BOTCodeSetup_TCodeSourceID, 
            T.AdminUnitLevelNumber AS BOTCodeSetup_AdminUnitLevelNumber, 
            True AS _from0
        FROM BayanEntities.BOTCodeSetups AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' BOTCodeSources keeps the same name on both sides and passes ClusterCode, TCodeSourceID
        ''' and the two TCodeSourceName columns. TCodeSourceID is also a column of BOTCodeSetup, but
        ''' no join is made here.
        ''' </summary>
        Private Function GetView310() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOTCodeSources", "
    SELECT VALUE -- Constructing BOTCodeSources
        [BayanModel.Store.BOTCodeSources](T1.BOTCodeSources_ClusterCode, T1.BOTCodeSources_TCodeSourceID, T1.BOTCodeSources_TCodeSourceName, T1.BOTCodeSources_TCodeSourceNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS BOTCodeSources_ClusterCode, 
            T.TCodeSourceID AS BOTCodeSources_TCodeSourceID, 
            T.TCodeSourceName AS BOTCodeSources_TCodeSourceName, 
            T.TCodeSourceNameAlternate AS BOTCodeSources_TCodeSourceNameAlternate, 
            True AS _from0
        FROM BayanEntities.BOTCodeSources AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' BOVouchers passes seven values: ClusterCode, PropertyCode, PayMonth and VoucherTypeCode,
        ''' then the three LastVoucher columns ending with LastVoucherDate.
        ''' </summary>
        Private Function GetView311() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOVouchers", "
    SELECT VALUE -- Constructing BOVouchers
        [BayanModel.Store.BOVouchers](T1.BOVouchers_ClusterCode, T1.BOVouchers_PropertyCode, T1.BOVouchers_PayMonth, T1.BOVouchers_VoucherTypeCode, T1.BOVouchers_LastVoucherByPropertyCode, T1.BOVouchers_LastVoucherByNumber, T1.BOVouchers_LastVoucherDate)
    FROM (
        SELECT 
            T.ClusterCode AS BOVouchers_ClusterCode, 
            T.PropertyCode AS BOVouchers_PropertyCode, 
            T.PayMonth AS BOVouchers_PayMonth, 
            T.VoucherTypeCode AS BOVouchers_VoucherTypeCode, 
            T.LastVoucherByPropertyCode AS BOVouchers_LastVoucherByPropertyCode, 
            T.LastVoucherByNumber AS BOVouchers_LastVoucherByNumber, 
            T.LastVoucherDate AS BOVouchers_LastVoucherDate, 
            True AS _from0
        FROM BayanEntities.BOVouchers AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' BOVoucherDetails is the widest view in this class, with sixteen columns. Its first four
        ''' match the first four of BOVouchers, and DBAmount and CRAmount sit twelfth and thirteenth
        ''' in the constructor list.
        ''' </summary>
        Private Function GetView312() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOVoucherDetails", "
    SELECT VALUE -- Constructing BOVoucherDetails
        [BayanModel.Store.BOVoucherDetails](T1.BOVoucherDetails_ClusterCode, T1.BOVoucherDetails_PropertyCode, T1.BOVoucherDetails_PayMonth, T1.BOVoucherDetails_VoucherTypeCode, T1.BOVoucherDetails_RecordNumber, T1.BOVoucherDetails_EmployeeNumber, T1.BOVoucherDetails_AccountNumber, T1.BOVoucherDetails_TValues, T1.BOVoucherDetails_VacationTypeCode, T1.BOVoucherDetails_AllowanceCode, T1.BOVoucherDetails_DeductionCode, T1.BOVoucherDetails_DBAmount, T1.BOVoucherDetails_CRAmount, T1.BOVoucherDetails_WorkingHours, T1.BOVoucherDetails_RecordDescription, T1.BOVoucherDetails_CurrencyCode)
    FROM (
        SELECT 
            T.ClusterCode AS BOVoucherDetails_ClusterCode, 
            T.PropertyCode AS BOVoucherDetails_PropertyCode, 
            T.PayMonth AS BOVoucherDetails_PayMonth, 
            T.VoucherTypeCode AS BOVoucherDetails_VoucherTypeCode, 
            T.RecordNumber AS BOVoucherDetails_RecordNumber, 
            T.EmployeeNumber AS BOVoucherDetails_EmployeeNumber, 
            T.AccountNumber AS BOVoucherDetails_AccountNumber, 
            T.TValues AS BOVoucherDetails_TValues, 
            T.VacationTypeCode AS BOVoucherDetails_VacationTypeCode, 
            T.AllowanceCode AS BOVoucherDetails_AllowanceCode, 
            T.DeductionCode AS BOVoucherDetails_DeductionCode, 
            T.DBAmount AS BOVoucherDetails_DBAmount, 
            T.CRAmount AS BOVoucherDetails_CRAmount, 
            T.WorkingHours AS BOVoucherDetails_WorkingHours, 
            T.RecordDescription AS BOVoucherDetails_RecordDescription, 
            T.CurrencyCode AS BOVoucherDetails_CurrencyCode, 
            True AS _from0
        FROM BayanEntities.BOVoucherDetails AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' AuditLogDetails is one of two views here whose first column is LogID rather than
        ''' ClusterCode. Its nine values run from LogID and FieldID through the old and new values
        ''' with their descriptions to IsPrimaryKey.
        ''' </summary>
        Private Function GetView313() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            ' The inner SELECT and the constructor list both hold nine entries, with FieldOrder
            ' passed third, right after FieldID.
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogDetails", "
    SELECT VALUE -- Constructing AuditLogDetails
        [BayanModel.Store.AuditLogDetails](T1.AuditLogDetails_LogID, T1.AuditLogDetails_FieldID, T1.AuditLogDetails_FieldOrder, T1.AuditLogDetails_FieldName, T1.AuditLogDetails_FieldOldValue, T1.AuditLogDetails_FieldOldValueDescription, T1.AuditLogDetails_FieldNewValue, T1.AuditLogDetails_FieldNewValueDescription, T1.AuditLogDetails_IsPrimaryKey)
    FROM (
        SELECT 
            T.LogID AS AuditLogDetails_LogID, 
            T.FieldID AS AuditLogDetails_FieldID, 
            T.FieldOrder AS AuditLogDetails_FieldOrder, 
            T.FieldName AS AuditLogDetails_FieldName, 
            T.FieldOldValue AS AuditLogDetails_FieldOldValue, 
            T.FieldOldValueDescription AS AuditLogDetails_FieldOldValueDescription, 
            T.FieldNewValue AS AuditLogDetails_FieldNewValue, 
            T.FieldNewValueDescription AS AuditLogDetails_FieldNewValueDescription, 
            T.IsPrimaryKey AS AuditLogDetails_IsPrimaryKey, 
            True AS _from0
        FROM BayanEntities.AuditLogDetails AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' AuditLogDetailsHistory has the same nine columns as AuditLogDetails in the same order.
        ''' It reads them from the conceptual set AuditLogDetailsHistories, so the key and the FROM
        ''' clause use different spellings.
        ''' </summary>
        Private Function GetView314() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogDetailsHistory", "
    SELECT VALUE -- Constructing AuditLogDetailsHistory
        [BayanModel.Store.AuditLogDetailsHistory](T1.AuditLogDetailsHistory_LogID, T1.AuditLogDetailsHistory_FieldID, T1.AuditLogDetailsHistory_FieldOrder, T1.AuditLogDetailsHistory_FieldName, T1.AuditLogDetailsHistory_FieldOldValue, T1.AuditLogDetailsHistory_FieldOldValueDescription, T1.AuditLogDetailsHistory_FieldNewValue, T1.AuditLogDetailsHistory_FieldNewValueDescription, T1.AuditLogDetailsHistory_IsPrimaryKey)
    FROM (
        SELECT 
            T.LogID AS AuditLogDetailsHistory_LogID, 
            T.FieldID AS AuditLogDetailsHistory_FieldID, 
            T.FieldOrder AS AuditLogDetailsHistory_FieldOrder, 
            T.FieldName AS AuditLogDetailsHistory_FieldName, 
            T.FieldOldValue AS AuditLogDetailsHistory_FieldOldValue, 
            T.FieldOldValueDescription AS AuditLogDetailsHistory_FieldOldValueDescription, 
            T.FieldNewValue AS AuditLogDetailsHistory_FieldNewValue, 
            T.FieldNewValueDescription AS AuditLogDetailsHistory_FieldNewValueDescription, 
            T.IsPrimaryKey AS AuditLogDetailsHistory_IsPrimaryKey, 
            True AS _from0
        FROM BayanEntities.AuditLogDetailsHistories AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' BOVoucherTypeSetup reads from the plural set BOVoucherTypeSetups and passes five values,
        ''' ending with ExcludeTerminatedEmployees.
        ''' </summary>
        Private Function GetView315() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOVoucherTypeSetup", "
    SELECT VALUE -- Constructing BOVoucherTypeSetup
        [BayanModel.Store.BOVoucherTypeSetup](T1.BOVoucherTypeSetup_ClusterCode, T1.BOVoucherTypeSetup_PropertyCode, T1.BOVoucherTypeSetup_VoucherTypeCode, T1.BOVoucherTypeSetup_InterfaceCode, T1.BOVoucherTypeSetup_ExcludeTerminatedEmployees)
    FROM (
        SELECT 
            T.ClusterCode AS BOVoucherTypeSetup_ClusterCode, 
            T.PropertyCode AS BOVoucherTypeSetup_PropertyCode, 
            T.VoucherTypeCode AS BOVoucherTypeSetup_VoucherTypeCode, 
            T.InterfaceCode AS BOVoucherTypeSetup_InterfaceCode, 
            T.ExcludeTerminatedEmployees AS BOVoucherTypeSetup_ExcludeTerminatedEmployees, 
            True AS _from0
        FROM BayanEntities.BOVoucherTypeSetups AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' CustomReportComputedFields passes seven values. The Expression column is handed over as
        ''' a plain column value and is not evaluated by this query.
        ''' </summary>
        Private Function GetView316() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.CustomReportComputedFields", "
    SELECT VALUE -- Constructing CustomReportComputedFields
        [BayanModel.Store.CustomReportComputedFields](T1.CustomReportComputedFields_ClusterCode, T1.CustomReportComputedFields_ReportID, T1.CustomReportComputedFields_FieldID, T1.CustomReportComputedFields_FieldName, T1.CustomReportComputedFields_Expression, T1.CustomReportComputedFields_FieldPosition, T1.CustomReportComputedFields_Visible)
    FROM (
        SELECT 
            T.ClusterCode AS CustomReportComputedFields_ClusterCode, 
            T.ReportID AS CustomReportComputedFields_ReportID, 
            T.FieldID AS CustomReportComputedFields_FieldID, 
            T.FieldName AS CustomReportComputedFields_FieldName, 
            T.Expression AS CustomReportComputedFields_Expression, 
            T.FieldPosition AS CustomReportComputedFields_FieldPosition, 
            T.Visible AS CustomReportComputedFields_Visible, 
            True AS _from0
        FROM BayanEntities.CustomReportComputedFields AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' CustomReports passes six values, from ClusterCode to TemplateReportIndex. ReportID is
        ''' also the second column of CustomReportComputedFields, though the two views stay
        ''' independent.
        ''' </summary>
        Private Function GetView317() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.CustomReports", "
    SELECT VALUE -- Constructing CustomReports
        [BayanModel.Store.CustomReports](T1.CustomReports_ClusterCode, T1.CustomReports_ReportID, T1.CustomReports_ReportName, T1.CustomReports_ReportMRT, T1.CustomReports_ReportIndex, T1.CustomReports_TemplateReportIndex)
    FROM (
        SELECT 
            T.ClusterCode AS CustomReports_ClusterCode, 
            T.ReportID AS CustomReports_ReportID, 
            T.ReportName AS CustomReports_ReportName, 
            T.ReportMRT AS CustomReports_ReportMRT, 
            T.ReportIndex AS CustomReports_ReportIndex, 
            T.TemplateReportIndex AS CustomReports_TemplateReportIndex, 
            True AS _from0
        FROM BayanEntities.CustomReports AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' ReportSignatures passes nine values: ClusterCode, PropertyCode, ReportIndex and
        ''' SignatureNumber, then five further Signature columns ending with SignatureHeader.
        ''' </summary>
        Private Function GetView318() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.ReportSignatures", "
    SELECT VALUE -- Constructing ReportSignatures
        [BayanModel.Store.ReportSignatures](T1.ReportSignatures_ClusterCode, T1.ReportSignatures_PropertyCode, T1.ReportSignatures_ReportIndex, T1.ReportSignatures_SignatureNumber, T1.ReportSignatures_SignaturePropertyCode, T1.ReportSignatures_SignatureOccupationCode, T1.ReportSignatures_SignatureUnitID, T1.ReportSignatures_SignatureEmployeeNumber, T1.ReportSignatures_SignatureHeader)
    FROM (
        SELECT 
            T.ClusterCode AS ReportSignatures_ClusterCode, 
            T.PropertyCode AS ReportSignatures_PropertyCode, 
            T.ReportIndex AS ReportSignatures_ReportIndex, 
            T.SignatureNumber AS ReportSignatures_SignatureNumber, 
            T.SignaturePropertyCode AS ReportSignatures_SignaturePropertyCode, 
            T.SignatureOccupationCode AS ReportSignatures_SignatureOccupationCode, 
            T.SignatureUnitID AS ReportSignatures_SignatureUnitID, 
            T.SignatureEmployeeNumber AS ReportSignatures_SignatureEmployeeNumber, 
            T.SignatureHeader AS ReportSignatures_SignatureHeader, 
            True AS _from0
        FROM BayanEntities.ReportSignatures AS T
    ) AS T1")
            Return resultPair
        End Function
        
        ''' <summary>
        ''' NotificationMethods, the last view here, passes five values ending with
        ''' NotificationLifetime, from a conceptual set of the same name.
        ''' </summary>
        Private Function GetView319() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim resultPair As KeyValuePair(Of String,String)
            resultPair = New KeyValuePair(Of String, String)("BayanModelStoreContainer.NotificationMethods", "
    SELECT VALUE -- Constructing NotificationMethods
        [BayanModel.Store.NotificationMethods](T1.NotificationMethods_ClusterCode, T1.NotificationMethods_NotificationMethodID, T1.NotificationMethods_NotificationMethodName, T1.NotificationMethods_NotificationMethodNameAlternate, T1.NotificationMethods_NotificationLifetime)
    FROM (
        SELECT 
            T.ClusterCode AS NotificationMethods_ClusterCode, 
            T.NotificationMethodID AS NotificationMethods_NotificationMethodID, 
            T.NotificationMethodName AS NotificationMethods_NotificationMethodName, 
            T.NotificationMethodNameAlternate AS NotificationMethods_NotificationMethodNameAlternate, 
            T.NotificationLifetime AS NotificationMethods_NotificationLifetime, 
            True AS _from0
        FROM BayanEntities.NotificationMethods AS T
    ) AS T1")
            ' Like every method above, this returns without touching any field, so the class keeps
            ' no state across these calls.
            Return resultPair
        End Function
        
    End Class
    
End Namespace
