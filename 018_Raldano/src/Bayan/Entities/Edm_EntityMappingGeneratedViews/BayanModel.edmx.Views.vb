' Supplies Entity Framework with fixed query views, each linking an entity set of the conceptual
' container BayanEntities to an Entity SQL query over the matching table in
' BayanModelStoreContainer. The class derives from System.Data.Mapping.EntityViewContainer. Each
' private GetViewNNN function builds one KeyValuePair: its key names the entity set, and its value
' holds the query text the framework uses to read that set. Every view here is a plain one-to-one
' projection with no filter, join, type test or ordering, so each table row becomes exactly one
' entity. The functions share no state and can be called in any order. What ties them together is
' that each query's set name, store name, argument count and argument order must keep matching the
' model's entity types and store tables.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Returns the view for the BOVouchers set, which copies the seven columns of the
        ''' BOVouchers table into BOVoucher entities.
        ''' </summary>
        Private Function GetView647() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key takes the form "Container.Set" and must match the conceptual set name
            ' exactly. In the query, the text after "--" is an Entity SQL comment that runs to the
            ' end of its line, so the line break after it is required. Without it, the rest of the
            ' query would be commented out. The inner SELECT gives each column a BOVoucher_
            ' prefix, and the outer constructor uses those values by position. For example,
            ' T.PayMonth becomes BOVoucher_PayMonth, the third argument, so it fills the entity's
            ' third declared property.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOVouchers", "
    SELECT VALUE -- Constructing BOVouchers
        [BayanModel.BOVoucher](T1.BOVoucher_ClusterCode, T1.BOVoucher_PropertyCode, T1.BOVoucher_PayMonth, T1.BOVoucher_VoucherTypeCode, T1.BOVoucher_LastVoucherDate, T1.BOVoucher_LastVoucherByPropertyCode, T1.BOVoucher_LastVoucherByNumber)
    FROM (
        SELECT 
            T.ClusterCode AS BOVoucher_ClusterCode, 
            T.PropertyCode AS BOVoucher_PropertyCode, 
            T.PayMonth AS BOVoucher_PayMonth, 
            T.VoucherTypeCode AS BOVoucher_VoucherTypeCode, 
            T.LastVoucherDate AS BOVoucher_LastVoucherDate, 
            T.LastVoucherByPropertyCode AS BOVoucher_LastVoucherByPropertyCode, 
            T.LastVoucherByNumber AS BOVoucher_LastVoucherByNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.BOVouchers AS T
    ) AS T1")
            ' KeyValuePair is a structure, so each caller gets its own copy of the set name and
            ' the query text.
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for BOVoucherDetails, which copies all sixteen detail columns of each
        ''' stored voucher line into one BOVoucherDetail.
        ''' </summary>
        Private Function GetView648() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor list and the inner SELECT list follow the same sixteen-step order,
            ' from ClusterCode first to CurrencyCode sixteenth. Adding a column to the table alone
            ' changes nothing here, because it is never selected. Adding a property to the entity
            ' type without adding its value in the right slot leaves the constructor short by one
            ' argument. DBAmount and CRAmount are passed twelfth and thirteenth, unchanged.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOVoucherDetails", "
    SELECT VALUE -- Constructing BOVoucherDetails
        [BayanModel.BOVoucherDetail](T1.BOVoucherDetail_ClusterCode, T1.BOVoucherDetail_PropertyCode, T1.BOVoucherDetail_PayMonth, T1.BOVoucherDetail_VoucherTypeCode, T1.BOVoucherDetail_RecordNumber, T1.BOVoucherDetail_EmployeeNumber, T1.BOVoucherDetail_AccountNumber, T1.BOVoucherDetail_TValues, T1.BOVoucherDetail_VacationTypeCode, T1.BOVoucherDetail_AllowanceCode, T1.BOVoucherDetail_DeductionCode, T1.BOVoucherDetail_DBAmount, T1.BOVoucherDetail_CRAmount, T1.BOVoucherDetail_WorkingHours, T1.BOVoucherDetail_RecordDescription, T1.BOVoucherDetail_CurrencyCode)
    FROM (
        SELECT 
            T.ClusterCode AS BOVoucherDetail_ClusterCode, 
            T.PropertyCode AS BOVoucherDetail_PropertyCode, 
            T.PayMonth AS BOVoucherDetail_PayMonth, 
            T.VoucherTypeCode AS BOVoucherDetail_VoucherTypeCode, 
            T.RecordNumber AS BOVoucherDetail_RecordNumber, 
            T.EmployeeNumber AS BOVoucherDetail_EmployeeNumber, 
            T.AccountNumber AS BOVoucherDetail_AccountNumber, 
            T.TValues AS BOVoucherDetail_TValues, 
            T.VacationTypeCode AS BOVoucherDetail_VacationTypeCode, 
            T.AllowanceCode AS BOVoucherDetail_AllowanceCode, 
            T.DeductionCode AS BOVoucherDetail_DeductionCode, 
            T.DBAmount AS BOVoucherDetail_DBAmount, 
            T.CRAmount AS BOVoucherDetail_CRAmount, 
            T.WorkingHours AS BOVoucherDetail_WorkingHours, 
            T.RecordDescription AS BOVoucherDetail_RecordDescription, 
            T.CurrencyCode AS BOVoucherDetail_CurrencyCode, 
            True AS _from0
        FROM BayanModelStoreContainer.BOVoucherDetails AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for AuditLogDetails, nine columns per row from LogID through
        ''' IsPrimaryKey.
        ''' </summary>
        Private Function GetView649() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The query has no WHERE clause, so every stored detail row becomes an entity,
            ' whatever its IsPrimaryKey value. LogID, FieldID and FieldOrder fill the first three
            ' constructor positions in that order.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogDetails", "
    SELECT VALUE -- Constructing AuditLogDetails
        [BayanModel.AuditLogDetail](T1.AuditLogDetail_LogID, T1.AuditLogDetail_FieldID, T1.AuditLogDetail_FieldOrder, T1.AuditLogDetail_FieldName, T1.AuditLogDetail_FieldOldValue, T1.AuditLogDetail_FieldOldValueDescription, T1.AuditLogDetail_FieldNewValue, T1.AuditLogDetail_FieldNewValueDescription, T1.AuditLogDetail_IsPrimaryKey)
    FROM (
        SELECT 
            T.LogID AS AuditLogDetail_LogID, 
            T.FieldID AS AuditLogDetail_FieldID, 
            T.FieldOrder AS AuditLogDetail_FieldOrder, 
            T.FieldName AS AuditLogDetail_FieldName, 
            T.FieldOldValue AS AuditLogDetail_FieldOldValue, 
            T.FieldOldValueDescription AS AuditLogDetail_FieldOldValueDescription, 
            T.FieldNewValue AS AuditLogDetail_FieldNewValue, 
            T.FieldNewValueDescription AS AuditLogDetail_FieldNewValueDescription, 
            T.IsPrimaryKey AS AuditLogDetail_IsPrimaryKey, 
            True AS _from0
        FROM BayanModelStoreContainer.AuditLogDetails AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for AuditLogDetailsHistories. Its nine-column layout is identical to
        ''' the AuditLogDetails view and differs only in the entity type and the store table it
        ''' reads.
        ''' </summary>
        Private Function GetView650() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key uses the plural set name AuditLogDetailsHistories, while the FROM clause
            ' reads the singular store set AuditLogDetailsHistory. When editing, neither name can
            ' be copied from the other.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogDetailsHistories", "
    SELECT VALUE -- Constructing AuditLogDetailsHistories
        [BayanModel.AuditLogDetailsHistory](T1.AuditLogDetailsHistory_LogID, T1.AuditLogDetailsHistory_FieldID, T1.AuditLogDetailsHistory_FieldOrder, T1.AuditLogDetailsHistory_FieldName, T1.AuditLogDetailsHistory_FieldOldValue, T1.AuditLogDetailsHistory_FieldOldValueDescription, T1.AuditLogDetailsHistory_FieldNewValue, T1.AuditLogDetailsHistory_FieldNewValueDescription, T1.AuditLogDetailsHistory_IsPrimaryKey)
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
        FROM BayanModelStoreContainer.AuditLogDetailsHistory AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for BOVoucherTypeSetups, five columns per setup row.
        ''' </summary>
        Private Function GetView651() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The set name BOVoucherTypeSetups in the key differs from the store name
            ' BOVoucherTypeSetup in the FROM clause. ExcludeTerminatedEmployees is fifth in both
            ' lists and is copied as stored, so the view itself excludes no rows.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOVoucherTypeSetups", "
    SELECT VALUE -- Constructing BOVoucherTypeSetups
        [BayanModel.BOVoucherTypeSetup](T1.BOVoucherTypeSetup_ClusterCode, T1.BOVoucherTypeSetup_PropertyCode, T1.BOVoucherTypeSetup_VoucherTypeCode, T1.BOVoucherTypeSetup_InterfaceCode, T1.BOVoucherTypeSetup_ExcludeTerminatedEmployees)
    FROM (
        SELECT 
            T.ClusterCode AS BOVoucherTypeSetup_ClusterCode, 
            T.PropertyCode AS BOVoucherTypeSetup_PropertyCode, 
            T.VoucherTypeCode AS BOVoucherTypeSetup_VoucherTypeCode, 
            T.InterfaceCode AS BOVoucherTypeSetup_InterfaceCode, 
            T.ExcludeTerminatedEmployees AS BOVoucherTypeSetup_ExcludeTerminatedEmployees, 
            True AS _from0
        FROM BayanModelStoreContainer.BOVoucherTypeSetup AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for CustomReportComputedFields, seven columns per computed field.
        ''' </summary>
        Private Function GetView652() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Expression is passed through as stored text, and the query evaluates nothing.
            ' FieldPosition and Visible become the sixth and seventh arguments, and rows whose
            ' Visible value is false are still returned.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.CustomReportComputedFields", "
    SELECT VALUE -- Constructing CustomReportComputedFields
        [BayanModel.CustomReportComputedField](T1.CustomReportComputedField_ClusterCode, T1.CustomReportComputedField_ReportID, T1.CustomReportComputedField_FieldID, T1.CustomReportComputedField_FieldName, T1.CustomReportComputedField_Expression, T1.CustomReportComputedField_FieldPosition, T1.CustomReportComputedField_Visible)
    FROM (
        SELECT 
            T.ClusterCode AS CustomReportComputedField_ClusterCode, 
            T.ReportID AS CustomReportComputedField_ReportID, 
            T.FieldID AS CustomReportComputedField_FieldID, 
            T.FieldName AS CustomReportComputedField_FieldName, 
            T.Expression AS CustomReportComputedField_Expression, 
            T.FieldPosition AS CustomReportComputedField_FieldPosition, 
            T.Visible AS CustomReportComputedField_Visible, 
            True AS _from0
        FROM BayanModelStoreContainer.CustomReportComputedFields AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for CustomReports, six columns per report.
        ''' </summary>
        Private Function GetView653() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ReportMRT is copied unchanged as the fourth argument. ReportIndex and
            ' TemplateReportIndex follow as the fifth and sixth, with no join linking one report
            ' to another.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.CustomReports", "
    SELECT VALUE -- Constructing CustomReports
        [BayanModel.CustomReport](T1.CustomReport_ClusterCode, T1.CustomReport_ReportID, T1.CustomReport_ReportName, T1.CustomReport_ReportMRT, T1.CustomReport_ReportIndex, T1.CustomReport_TemplateReportIndex)
    FROM (
        SELECT 
            T.ClusterCode AS CustomReport_ClusterCode, 
            T.ReportID AS CustomReport_ReportID, 
            T.ReportName AS CustomReport_ReportName, 
            T.ReportMRT AS CustomReport_ReportMRT, 
            T.ReportIndex AS CustomReport_ReportIndex, 
            T.TemplateReportIndex AS CustomReport_TemplateReportIndex, 
            True AS _from0
        FROM BayanModelStoreContainer.CustomReports AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for ReportSignatures, nine columns per signature row.
        ''' </summary>
        Private Function GetView654() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The four Signature identifier columns, from SignaturePropertyCode to
            ' SignatureEmployeeNumber, take arguments five to eight as raw values. No join
            ' resolves them to other sets here. SignatureHeader is ninth.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.ReportSignatures", "
    SELECT VALUE -- Constructing ReportSignatures
        [BayanModel.ReportSignature](T1.ReportSignature_ClusterCode, T1.ReportSignature_PropertyCode, T1.ReportSignature_ReportIndex, T1.ReportSignature_SignatureNumber, T1.ReportSignature_SignaturePropertyCode, T1.ReportSignature_SignatureOccupationCode, T1.ReportSignature_SignatureUnitID, T1.ReportSignature_SignatureEmployeeNumber, T1.ReportSignature_SignatureHeader)
    FROM (
        SELECT 
            T.ClusterCode AS ReportSignature_ClusterCode, 
            T.PropertyCode AS ReportSignature_PropertyCode, 
            T.ReportIndex AS ReportSignature_ReportIndex, 
            T.SignatureNumber AS ReportSignature_SignatureNumber, 
            T.SignaturePropertyCode AS ReportSignature_SignaturePropertyCode, 
            T.SignatureOccupationCode AS ReportSignature_SignatureOccupationCode, 
            T.SignatureUnitID AS ReportSignature_SignatureUnitID, 
            T.SignatureEmployeeNumber AS ReportSignature_SignatureEmployeeNumber, 
            T.SignatureHeader AS ReportSignature_SignatureHeader, 
            True AS _from0
        FROM BayanModelStoreContainer.ReportSignatures AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for NotificationMethods, five columns per method.
        ''' </summary>
        Private Function GetView655() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' NotificationLifetime is the fifth argument and is copied without conversion. The
            ' name and its alternate take positions three and four.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.NotificationMethods", "
    SELECT VALUE -- Constructing NotificationMethods
        [BayanModel.NotificationMethod](T1.NotificationMethod_ClusterCode, T1.NotificationMethod_NotificationMethodID, T1.NotificationMethod_NotificationMethodName, T1.NotificationMethod_NotificationMethodNameAlternate, T1.NotificationMethod_NotificationLifetime)
    FROM (
        SELECT 
            T.ClusterCode AS NotificationMethod_ClusterCode, 
            T.NotificationMethodID AS NotificationMethod_NotificationMethodID, 
            T.NotificationMethodName AS NotificationMethod_NotificationMethodName, 
            T.NotificationMethodNameAlternate AS NotificationMethod_NotificationMethodNameAlternate, 
            T.NotificationLifetime AS NotificationMethod_NotificationLifetime, 
            True AS _from0
        FROM BayanModelStoreContainer.NotificationMethods AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for WFNotificationRules, the widest view in this class at seventeen
        ''' columns.
        ''' </summary>
        Private Function GetView656() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Positions follow the entity's declared order, not any grouping of related IDs. For
            ' example, RuleNumber is third while RuleID sits sixteenth, and NotificationDays comes
            ' last. All eight Recipient columns, from RecipientActorID seventh to
            ' RecipientIndirectActorCollectionID fourteenth, are copied as stored. Reordering any
            ' one of them would shift every later value into the wrong property.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.WFNotificationRules", "
    SELECT VALUE -- Constructing WFNotificationRules
        [BayanModel.WFNotificationRule](T1.WFNotificationRule_ClusterCode, T1.WFNotificationRule_PropertyCode, T1.WFNotificationRule_RuleNumber, T1.WFNotificationRule_RequestTypeID, T1.WFNotificationRule_EventTypeID, T1.WFNotificationRule_ChangedToStateCode, T1.WFNotificationRule_RecipientActorID, T1.WFNotificationRule_RecipientActorCollectionID, T1.WFNotificationRule_RecipientPropertyCode, T1.WFNotificationRule_RecipientRoleID, T1.WFNotificationRule_RecipientRoleCollectionID, T1.WFNotificationRule_RecipientRecursiveLevel, T1.WFNotificationRule_RecipientIndirectActorID, T1.WFNotificationRule_RecipientIndirectActorCollectionID, T1.WFNotificationRule_NotificationMethodID, T1.WFNotificationRule_RuleID, T1.WFNotificationRule_NotificationDays)
    FROM (
        SELECT 
            T.ClusterCode AS WFNotificationRule_ClusterCode, 
            T.PropertyCode AS WFNotificationRule_PropertyCode, 
            T.RuleNumber AS WFNotificationRule_RuleNumber, 
            T.RequestTypeID AS WFNotificationRule_RequestTypeID, 
            T.EventTypeID AS WFNotificationRule_EventTypeID, 
            T.ChangedToStateCode AS WFNotificationRule_ChangedToStateCode, 
            T.RecipientActorID AS WFNotificationRule_RecipientActorID, 
            T.RecipientActorCollectionID AS WFNotificationRule_RecipientActorCollectionID, 
            T.RecipientPropertyCode AS WFNotificationRule_RecipientPropertyCode, 
            T.RecipientRoleID AS WFNotificationRule_RecipientRoleID, 
            T.RecipientRoleCollectionID AS WFNotificationRule_RecipientRoleCollectionID, 
            T.RecipientRecursiveLevel AS WFNotificationRule_RecipientRecursiveLevel, 
            T.RecipientIndirectActorID AS WFNotificationRule_RecipientIndirectActorID, 
            T.RecipientIndirectActorCollectionID AS WFNotificationRule_RecipientIndirectActorCollectionID, 
            T.NotificationMethodID AS WFNotificationRule_NotificationMethodID, 
            T.RuleID AS WFNotificationRule_RuleID, 
            T.NotificationDays AS WFNotificationRule_NotificationDays, 
            True AS _from0
        FROM BayanModelStoreContainer.WFNotificationRules AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for Roles, nine columns per role.
        ''' </summary>
        Private Function GetView657() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' RoleFlags and RoleMenuRights are copied as stored, as the seventh and eighth
            ' arguments. Active is ninth, and because there is no filter on it, roles stored as
            ' inactive are still returned by this set.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Roles", "
    SELECT VALUE -- Constructing Roles
        [BayanModel.Role](T1.Role_ClusterCode, T1.Role_PropertyCode, T1.Role_RoleID, T1.Role_RoleName, T1.Role_RoleNameAlternate, T1.Role_RoleDescription, T1.Role_RoleFlags, T1.Role_RoleMenuRights, T1.Role_Active)
    FROM (
        SELECT 
            T.ClusterCode AS Role_ClusterCode, 
            T.PropertyCode AS Role_PropertyCode, 
            T.RoleID AS Role_RoleID, 
            T.RoleName AS Role_RoleName, 
            T.RoleNameAlternate AS Role_RoleNameAlternate, 
            T.RoleDescription AS Role_RoleDescription, 
            T.RoleFlags AS Role_RoleFlags, 
            T.RoleMenuRights AS Role_RoleMenuRights, 
            T.Active AS Role_Active, 
            True AS _from0
        FROM BayanModelStoreContainer.Roles AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for AuditLogTablesArrays, three columns per row.
        ''' </summary>
        Private Function GetView658() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key uses the plural AuditLogTablesArrays, while the FROM clause reads the
            ' singular store set AuditLogTablesArray. SessionID is passed third.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AuditLogTablesArrays", "
    SELECT VALUE -- Constructing AuditLogTablesArrays
        [BayanModel.AuditLogTablesArray](T1.AuditLogTablesArray_ClusterCode, T1.AuditLogTablesArray_TableName, T1.AuditLogTablesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS AuditLogTablesArray_ClusterCode, 
            T.TableName AS AuditLogTablesArray_TableName, 
            T.SessionID AS AuditLogTablesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.AuditLogTablesArray AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for ServiceYearsTypes, four columns per type.
        ''' </summary>
        Private Function GetView659() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The layout is cluster code, then ID, name and alternate name. CalendarTypes and
            ' NotificationStates use the same four-argument pattern, so a change to one of these
            ' layouts needs care to stay in step with its own entity type only.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.ServiceYearsTypes", "
    SELECT VALUE -- Constructing ServiceYearsTypes
        [BayanModel.ServiceYearsType](T1.ServiceYearsType_ClusterCode, T1.ServiceYearsType_ServiceYearsTypeID, T1.ServiceYearsType_ServiceYearsTypeName, T1.ServiceYearsType_ServiceYearsTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS ServiceYearsType_ClusterCode, 
            T.ServiceYearsTypeID AS ServiceYearsType_ServiceYearsTypeID, 
            T.ServiceYearsTypeName AS ServiceYearsType_ServiceYearsTypeName, 
            T.ServiceYearsTypeNameAlternate AS ServiceYearsType_ServiceYearsTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.ServiceYearsTypes AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for SystemCollectionEmployees, four columns per membership row.
        ''' </summary>
        Private Function GetView660() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Here CollectionID comes before PropertyCode, unlike most views in this class, where
            ' PropertyCode directly follows ClusterCode. Swapping the two would send each value to
            ' the other property, or fail outright if their types differ.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.SystemCollectionEmployees", "
    SELECT VALUE -- Constructing SystemCollectionEmployees
        [BayanModel.SystemCollectionEmployee](T1.SystemCollectionEmployee_ClusterCode, T1.SystemCollectionEmployee_CollectionID, T1.SystemCollectionEmployee_PropertyCode, T1.SystemCollectionEmployee_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionEmployee_ClusterCode, 
            T.CollectionID AS SystemCollectionEmployee_CollectionID, 
            T.PropertyCode AS SystemCollectionEmployee_PropertyCode, 
            T.EmployeeNumber AS SystemCollectionEmployee_EmployeeNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionEmployees AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for TextEncodingTypes, three columns per type.
        ''' </summary>
        Private Function GetView661() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The row has only an ID and a name after ClusterCode, with no alternate-name column,
            ' so the constructor takes three arguments rather than the four used by the other
            ' lookup views.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TextEncodingTypes", "
    SELECT VALUE -- Constructing TextEncodingTypes
        [BayanModel.TextEncodingType](T1.TextEncodingType_ClusterCode, T1.TextEncodingType_EncodingTypeID, T1.TextEncodingType_EncodingTypeName)
    FROM (
        SELECT 
            T.ClusterCode AS TextEncodingType_ClusterCode, 
            T.EncodingTypeID AS TextEncodingType_EncodingTypeID, 
            T.EncodingTypeName AS TextEncodingType_EncodingTypeName, 
            True AS _from0
        FROM BayanModelStoreContainer.TextEncodingTypes AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for CalendarTypes, four columns per type.
        ''' </summary>
        Private Function GetView662() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' CalendarTypeID is the second argument and both name columns follow it. Every stored
            ' calendar type is returned, with no ordering.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.CalendarTypes", "
    SELECT VALUE -- Constructing CalendarTypes
        [BayanModel.CalendarType](T1.CalendarType_ClusterCode, T1.CalendarType_CalendarTypeID, T1.CalendarType_CalendarTypeName, T1.CalendarType_CalendarTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS CalendarType_ClusterCode, 
            T.CalendarTypeID AS CalendarType_CalendarTypeID, 
            T.CalendarTypeName AS CalendarType_CalendarTypeName, 
            T.CalendarTypeNameAlternate AS CalendarType_CalendarTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.CalendarTypes AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for NotificationStates, four columns per state.
        ''' </summary>
        Private Function GetView663() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' NotificationStateID is passed second, and its name and alternate name are passed
            ' third and fourth. These are the same stored values that WFEmployeeNotifications rows
            ' hold in their own NotificationStateID column, though no join links them here.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.NotificationStates", "
    SELECT VALUE -- Constructing NotificationStates
        [BayanModel.NotificationState](T1.NotificationState_ClusterCode, T1.NotificationState_NotificationStateID, T1.NotificationState_NotificationStateName, T1.NotificationState_NotificationStateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS NotificationState_ClusterCode, 
            T.NotificationStateID AS NotificationState_NotificationStateID, 
            T.NotificationStateName AS NotificationState_NotificationStateName, 
            T.NotificationStateNameAlternate AS NotificationState_NotificationStateNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.NotificationStates AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for WFEmployeeNotifications, thirteen columns per notification.
        ''' </summary>
        Private Function GetView664() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' NotificationMethodID is third and PropertyCode is fourth, which differs from the
            ' usual placement of PropertyCode. SentOn and ClosedOn are ninth and tenth, and
            ' SignatureNumber is thirteenth. Every notification is returned whatever its state,
            ' because there is no filter on NotificationStateID.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.WFEmployeeNotifications", "
    SELECT VALUE -- Constructing WFEmployeeNotifications
        [BayanModel.WFEmployeeNotification](T1.WFEmployeeNotification_ClusterCode, T1.WFEmployeeNotification_NotificationID, T1.WFEmployeeNotification_NotificationMethodID, T1.WFEmployeeNotification_PropertyCode, T1.WFEmployeeNotification_EmployeeNumber, T1.WFEmployeeNotification_EventID, T1.WFEmployeeNotification_StartDate, T1.WFEmployeeNotification_NotificationStateID, T1.WFEmployeeNotification_SentOn, T1.WFEmployeeNotification_ClosedOn, T1.WFEmployeeNotification_RequestPropertyCode, T1.WFEmployeeNotification_RequestID, T1.WFEmployeeNotification_SignatureNumber)
    FROM (
        SELECT 
            T.ClusterCode AS WFEmployeeNotification_ClusterCode, 
            T.NotificationID AS WFEmployeeNotification_NotificationID, 
            T.NotificationMethodID AS WFEmployeeNotification_NotificationMethodID, 
            T.PropertyCode AS WFEmployeeNotification_PropertyCode, 
            T.EmployeeNumber AS WFEmployeeNotification_EmployeeNumber, 
            T.EventID AS WFEmployeeNotification_EventID, 
            T.StartDate AS WFEmployeeNotification_StartDate, 
            T.NotificationStateID AS WFEmployeeNotification_NotificationStateID, 
            T.SentOn AS WFEmployeeNotification_SentOn, 
            T.ClosedOn AS WFEmployeeNotification_ClosedOn, 
            T.RequestPropertyCode AS WFEmployeeNotification_RequestPropertyCode, 
            T.RequestID AS WFEmployeeNotification_RequestID, 
            T.SignatureNumber AS WFEmployeeNotification_SignatureNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.WFEmployeeNotifications AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for WFEmployeeNotificationsLogs, eight columns per log entry.
        ''' </summary>
        Private Function GetView665() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The plural key WFEmployeeNotificationsLogs differs from the singular store set
            ' WFEmployeeNotificationsLog. Successful and FailureReason are copied sixth and
            ' seventh, and MailItemID is eighth, so failed and successful entries come back
            ' together.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.WFEmployeeNotificationsLogs", "
    SELECT VALUE -- Constructing WFEmployeeNotificationsLogs
        [BayanModel.WFEmployeeNotificationsLog](T1.WFEmployeeNotificationsLog_ClusterCode, T1.WFEmployeeNotificationsLog_LogID, T1.WFEmployeeNotificationsLog_NotificationID, T1.WFEmployeeNotificationsLog_LogDate, T1.WFEmployeeNotificationsLog_Email, T1.WFEmployeeNotificationsLog_Successful, T1.WFEmployeeNotificationsLog_FailureReason, T1.WFEmployeeNotificationsLog_MailItemID)
    FROM (
        SELECT 
            T.ClusterCode AS WFEmployeeNotificationsLog_ClusterCode, 
            T.LogID AS WFEmployeeNotificationsLog_LogID, 
            T.NotificationID AS WFEmployeeNotificationsLog_NotificationID, 
            T.LogDate AS WFEmployeeNotificationsLog_LogDate, 
            T.Email AS WFEmployeeNotificationsLog_Email, 
            T.Successful AS WFEmployeeNotificationsLog_Successful, 
            T.FailureReason AS WFEmployeeNotificationsLog_FailureReason, 
            T.MailItemID AS WFEmployeeNotificationsLog_MailItemID, 
            True AS _from0
        FROM BayanModelStoreContainer.WFEmployeeNotificationsLog AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
        
        ''' <summary>
        ''' Returns the view for TKInterfaceDetails, six columns per field definition.
        ''' </summary>
        Private Function GetView666() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' FieldPosition, FieldValue, FieldSize and FieldFormat fill arguments three to six.
            ' The query has no ORDER BY, so rows come back in no guaranteed order, and callers
            ' that need fields in position order must sort them by FieldPosition themselves.
            Dim dbEntityEntry As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.TKInterfaceDetails", "
    SELECT VALUE -- Constructing TKInterfaceDetails
        [BayanModel.TKInterfaceDetail](T1.TKInterfaceDetail_ClusterCode, T1.TKInterfaceDetail_InterfaceID, T1.TKInterfaceDetail_FieldPosition, T1.TKInterfaceDetail_FieldValue, T1.TKInterfaceDetail_FieldSize, T1.TKInterfaceDetail_FieldFormat)
    FROM (
        SELECT 
            T.ClusterCode AS TKInterfaceDetail_ClusterCode, 
            T.InterfaceID AS TKInterfaceDetail_InterfaceID, 
            T.FieldPosition AS TKInterfaceDetail_FieldPosition, 
            T.FieldValue AS TKInterfaceDetail_FieldValue, 
            T.FieldSize AS TKInterfaceDetail_FieldSize, 
            T.FieldFormat AS TKInterfaceDetail_FieldFormat, 
            True AS _from0
        FROM BayanModelStoreContainer.TKInterfaceDetails AS T
    ) AS T1")
            Return dbEntityEntry
        End Function
    End Class
End Namespace
