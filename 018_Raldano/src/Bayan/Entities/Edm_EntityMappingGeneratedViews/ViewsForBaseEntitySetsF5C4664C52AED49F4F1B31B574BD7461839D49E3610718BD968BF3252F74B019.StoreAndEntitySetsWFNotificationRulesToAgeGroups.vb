' Supplies Entity Framework mapping views as Entity SQL text. Each private function returns a
' pair: the key is a container-qualified entity set, and the value is a query that builds every
' instance of that set from a set in the other container. From WFNotificationRules through
' TRTutorsArray, the target sets live in BayanModelStoreContainer and are read from BayanEntities;
' AdminUnits and AgeGroups go the other way. Every query has the same shape: an inner SELECT
' renames each source column to a prefixed alias and adds a constant _from0 column, and an outer
' SELECT VALUE passes those aliases, in order, to the target type's constructor. The functions
' share no state, so they can be called in any order, and their set, type and property names must
' agree with the model and storage schema the EntityViewContainer base class works with.
Option Strict On
Option Explicit On
Imports System.CodeDom.Compiler
Imports System.Data.Common
Imports System.Data.Mapping
Imports System.Data.Metadata.Edm
Imports System.Linq

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Creates a view that projects the set WFNotificationRules from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView320() As KeyValuePair(Of String, String)
            ' The capacity 2267 only sizes the builder's first buffer. If the appended text turns
            ' out longer the builder grows, and if shorter it leaves slack, so an edit to the
            ' query never needs this number changed for the result to be right.
            Dim StringBuilder As New System.Text.StringBuilder(2267)
            ' The query is appended in short chunks that cut through identifiers, such as
            ' "[BayanModel.Stor" here and "e.WFNotificationRules]" in the next chunk, so a rename
            ' must be edited across both pieces. The vbCrLf after the "--" text matters: an Entity
            ' SQL comment runs to the end of its line, and without that break the type constructor
            ' would fall inside the comment.
            StringBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing WFNotificationRules" & vbCrLf & "        [BayanModel.Stor")
            ' The seventeen T1 arguments go to the BayanModel.Store.WFNotificationRules
            ' constructor by position, from ClusterCode to NotificationDays. Their order must
            ' follow that type's property order: swapping two changes which property each value
            ' fills, or makes the query fail when the two property types differ.
            StringBuilder.Append("e.WFNotificationRules](T1.WFNotificationRules_ClusterCode, T1.WFNotificationRule")
            StringBuilder.Append("s_PropertyCode, T1.WFNotificationRules_NotificationMethodID, T1.WFNotificationRu")
            StringBuilder.Append("les_RuleID, T1.WFNotificationRules_RuleNumber, T1.WFNotificationRules_RequestTyp")
            StringBuilder.Append("eID, T1.WFNotificationRules_EventTypeID, T1.WFNotificationRules_ChangedToStateCo")
            ' RecipientActorID, RecipientActorCollectionID, RecipientPropertyCode, RecipientRoleID
            ' and RecipientRoleCollectionID are separate constructor arguments, each copied from
            ' its own source column. No argument is derived from another or combined with one.
            StringBuilder.Append("de, T1.WFNotificationRules_RecipientActorID, T1.WFNotificationRules_RecipientAct")
            StringBuilder.Append("orCollectionID, T1.WFNotificationRules_RecipientPropertyCode, T1.WFNotificationR")
            StringBuilder.Append("ules_RecipientRoleID, T1.WFNotificationRules_RecipientRoleCollectionID, T1.WFNot")
            StringBuilder.Append("ificationRules_RecipientRecursiveLevel, T1.WFNotificationRules_RecipientIndirect")
            StringBuilder.Append("ActorID, T1.WFNotificationRules_RecipientIndirectActorCollectionID, T1.WFNotific")
            ' The argument list closes here and the subquery begins. That subquery is aliased T1
            ' only at its end, which is why every constructor argument above is written T1.<alias>
            ' even though T1 is defined later in the text.
            StringBuilder.Append("ationRules_NotificationDays)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Cluster")
            ' Each column of BayanEntities.WFNotificationRules is renamed with the
            ' WFNotificationRules_ prefix. The outer constructor reads only these aliases, so
            ' renaming one here needs the same change in the argument list, or the outer SELECT
            ' refers to a column the subquery no longer has.
            StringBuilder.Append("Code AS WFNotificationRules_ClusterCode, " & vbCrLf & "            T.PropertyCode AS WFNotif")
            StringBuilder.Append("icationRules_PropertyCode, " & vbCrLf & "            T.NotificationMethodID AS WFNotificatio")
            StringBuilder.Append("nRules_NotificationMethodID, " & vbCrLf & "            T.RuleID AS WFNotificationRules_RuleI")
            StringBuilder.Append("D, " & vbCrLf & "            T.RuleNumber AS WFNotificationRules_RuleNumber, " & vbCrLf & "            T")
            StringBuilder.Append(".RequestTypeID AS WFNotificationRules_RequestTypeID, " & vbCrLf & "            T.EventTypeID")
            StringBuilder.Append(" AS WFNotificationRules_EventTypeID, " & vbCrLf & "            T.ChangedToStateCode AS WFNot")
            StringBuilder.Append("ificationRules_ChangedToStateCode, " & vbCrLf & "            T.RecipientActorID AS WFNotific")
            StringBuilder.Append("ationRules_RecipientActorID, " & vbCrLf & "            T.RecipientActorCollectionID AS WFNot")
            StringBuilder.Append("ificationRules_RecipientActorCollectionID, " & vbCrLf & "            T.RecipientPropertyCode")
            StringBuilder.Append(" AS WFNotificationRules_RecipientPropertyCode, " & vbCrLf & "            T.RecipientRoleID A")
            StringBuilder.Append("S WFNotificationRules_RecipientRoleID, " & vbCrLf & "            T.RecipientRoleCollectionID")
            StringBuilder.Append(" AS WFNotificationRules_RecipientRoleCollectionID, " & vbCrLf & "            T.RecipientRecu")
            StringBuilder.Append("rsiveLevel AS WFNotificationRules_RecipientRecursiveLevel, " & vbCrLf & "            T.Recip")
            ' This chunk ends in the middle of the indentation spaces before the next column.
            ' Whitespace and line breaks inside the query carry no meaning except after the "--"
            ' comment, so the odd split changes nothing in the parsed query.
            StringBuilder.Append("ientIndirectActorID AS WFNotificationRules_RecipientIndirectActorID, " & vbCrLf & "         ")
            StringBuilder.Append("   T.RecipientIndirectActorCollectionID AS WFNotificationRules_RecipientIndirect")
            StringBuilder.Append("ActorCollectionID, " & vbCrLf & "            T.NotificationDays AS WFNotificationRules_Notif")
            ' _from0 is a constant True column added to each inner row, and the outer constructor
            ' does not take it. No WHERE clause follows the FROM, so each row of
            ' BayanEntities.WFNotificationRules yields exactly one store instance. An empty source
            ' set gives an empty view rather than an error.
            StringBuilder.Append("icationDays, " & vbCrLf & "            True AS _from0" & vbCrLf & "        FROM BayanEntities.WFNotifica")
            StringBuilder.Append("tionRules AS T" & vbCrLf & "    ) AS T1")
            ' The key names the store set this view fills, qualified with
            ' BayanModelStoreContainer, while the query reads from BayanEntities. The pair
            ' therefore describes how model entities become store rows. The value is the whole
            ' assembled text, produced once per call by ToString.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFNotificationRules", StringBuilder.ToString)
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set Roles from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView321() As KeyValuePair(Of String, String)
            ' Unlike GetView320, the query is one concatenation of constant pieces. The vbCrLf
            ' pieces only lay it out line by line, except the one after "-- Constructing Roles",
            ' which ends that comment. Nine columns of BayanEntities.Roles map one to one into
            ' BayanModel.Store.Roles, from ClusterCode through RoleMenuRights to Active, with no
            ' filter or conversion.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.Roles", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing Roles" & _ 
                    vbCrLf & "        [BayanModel.Store.Roles](T1.Roles_ClusterCode, T1.Roles_PropertyCode, T1.Roles_RoleID, T1.Roles_RoleName, T1.Roles_RoleNameAlternate, T1.Roles_RoleDescription, T1.Roles_RoleFlags, T1.Roles_RoleMenuRights, T1.Roles_Active)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS Roles_ClusterCode, " & _ 
                    vbCrLf & "            T.PropertyCode AS Roles_PropertyCode, " & _ 
                    vbCrLf & "            T.RoleID AS Roles_RoleID, " & _ 
                    vbCrLf & "            T.RoleName AS Roles_RoleName, " & _ 
                    vbCrLf & "            T.RoleNameAlternate AS Roles_RoleNameAlternate, " & _ 
                    vbCrLf & "            T.RoleDescription AS Roles_RoleDescription, " & _ 
                    vbCrLf & "            T.RoleFlags AS Roles_RoleFlags, " & _ 
                    vbCrLf & "            T.RoleMenuRights AS Roles_RoleMenuRights, " & _ 
                    vbCrLf & "            T.Active AS Roles_Active, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.Roles AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set AuditLogTablesArray from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView322() As KeyValuePair(Of String, String)
            ' The key and type use the singular AuditLogTablesArray, but the source set is
            ' BayanEntities.AuditLogTablesArrays, with a trailing s. The two names belong to
            ' different containers, so a rename on one side must change only that side's name
            ' here. The three columns ClusterCode, TableName and SessionID map in that order.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.AuditLogTablesArray", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing AuditLogTablesArray" & _ 
                    vbCrLf & "        [BayanModel.Store.AuditLogTablesArray](T1.AuditLogTablesArray_ClusterCode, T1.AuditLogTablesArray_TableName, T1.AuditLogTablesArray_SessionID)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS AuditLogTablesArray_ClusterCode, " & _ 
                    vbCrLf & "            T.TableName AS AuditLogTablesArray_TableName, " & _ 
                    vbCrLf & "            T.SessionID AS AuditLogTablesArray_SessionID, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.AuditLogTablesArrays AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set ServiceYearsTypes from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView323() As KeyValuePair(Of String, String)
            ' The set has the same name in both containers. The four constructor arguments run
            ' ClusterCode, ServiceYearsTypeID, ServiceYearsTypeName,
            ' ServiceYearsTypeNameAlternate, and each must keep its position because the store
            ' type constructor is positional.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.ServiceYearsTypes", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing ServiceYearsTypes" & _ 
                    vbCrLf & "        [BayanModel.Store.ServiceYearsTypes](T1.ServiceYearsTypes_ClusterCode, T1.ServiceYearsTypes_ServiceYearsTypeID, T1.ServiceYearsTypes_ServiceYearsTypeName, T1.ServiceYearsTypes_ServiceYearsTypeNameAlternate)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS ServiceYearsTypes_ClusterCode, " & _ 
                    vbCrLf & "            T.ServiceYearsTypeID AS ServiceYearsTypes_ServiceYearsTypeID, " & _ 
                    vbCrLf & "            T.ServiceYearsTypeName AS ServiceYearsTypes_ServiceYearsTypeName, " & _ 
                    vbCrLf & "            T.ServiceYearsTypeNameAlternate AS ServiceYearsTypes_ServiceYearsTypeNameAlternate, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.ServiceYearsTypes AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set SystemCollectionEmployees from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView324() As KeyValuePair(Of String, String)
            ' CollectionID comes right after ClusterCode, with PropertyCode third, unlike Roles or
            ' AgeGroups, where PropertyCode follows ClusterCode directly. The constructor reads
            ' arguments by position, so this order has to match
            ' BayanModel.Store.SystemCollectionEmployees rather than the other views. For example,
            ' a source row with CollectionID 4 and EmployeeNumber 120 becomes a store row holding
            ' the same two values.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionEmployees", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing SystemCollectionEmployees" & _ 
                    vbCrLf & "        [BayanModel.Store.SystemCollectionEmployees](T1.SystemCollectionEmployees_ClusterCode, T1.SystemCollectionEmployees_CollectionID, T1.SystemCollectionEmployees_PropertyCode, T1.SystemCollectionEmployees_EmployeeNumber)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS SystemCollectionEmployees_ClusterCode, " & _ 
                    vbCrLf & "            T.CollectionID AS SystemCollectionEmployees_CollectionID, " & _ 
                    vbCrLf & "            T.PropertyCode AS SystemCollectionEmployees_PropertyCode, " & _ 
                    vbCrLf & "            T.EmployeeNumber AS SystemCollectionEmployees_EmployeeNumber, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.SystemCollectionEmployees AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set TextEncodingTypes from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView325() As KeyValuePair(Of String, String)
            ' Three columns, ClusterCode, EncodingTypeID and EncodingTypeName, copy straight
            ' across. This type has no alternate-name column, unlike the CalendarTypes and
            ' NotificationStates views below, so adding one means changing both the inner alias
            ' list and the constructor arguments.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TextEncodingTypes", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing TextEncodingTypes" & _ 
                    vbCrLf & "        [BayanModel.Store.TextEncodingTypes](T1.TextEncodingTypes_ClusterCode, T1.TextEncodingTypes_EncodingTypeID, T1.TextEncodingTypes_EncodingTypeName)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS TextEncodingTypes_ClusterCode, " & _ 
                    vbCrLf & "            T.EncodingTypeID AS TextEncodingTypes_EncodingTypeID, " & _ 
                    vbCrLf & "            T.EncodingTypeName AS TextEncodingTypes_EncodingTypeName, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.TextEncodingTypes AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set CalendarTypes from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView326() As KeyValuePair(Of String, String)
            ' Four columns map one to one from BayanEntities.CalendarTypes to the store type,
            ' ending with CalendarTypeNameAlternate. As in every view here, there is no WHERE
            ' clause, so the store set mirrors the model set row for row.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.CalendarTypes", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing CalendarTypes" & _ 
                    vbCrLf & "        [BayanModel.Store.CalendarTypes](T1.CalendarTypes_ClusterCode, T1.CalendarTypes_CalendarTypeID, T1.CalendarTypes_CalendarTypeName, T1.CalendarTypes_CalendarTypeNameAlternate)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS CalendarTypes_ClusterCode, " & _ 
                    vbCrLf & "            T.CalendarTypeID AS CalendarTypes_CalendarTypeID, " & _ 
                    vbCrLf & "            T.CalendarTypeName AS CalendarTypes_CalendarTypeName, " & _ 
                    vbCrLf & "            T.CalendarTypeNameAlternate AS CalendarTypes_CalendarTypeNameAlternate, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.CalendarTypes AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set NotificationStates from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView327() As KeyValuePair(Of String, String)
            ' Same pattern as CalendarTypes: ClusterCode, NotificationStateID,
            ' NotificationStateName and NotificationStateNameAlternate pass through by position
            ' into BayanModel.Store.NotificationStates.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.NotificationStates", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing NotificationStates" & _ 
                    vbCrLf & "        [BayanModel.Store.NotificationStates](T1.NotificationStates_ClusterCode, T1.NotificationStates_NotificationStateID, T1.NotificationStates_NotificationStateName, T1.NotificationStates_NotificationStateNameAlternate)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS NotificationStates_ClusterCode, " & _ 
                    vbCrLf & "            T.NotificationStateID AS NotificationStates_NotificationStateID, " & _ 
                    vbCrLf & "            T.NotificationStateName AS NotificationStates_NotificationStateName, " & _ 
                    vbCrLf & "            T.NotificationStateNameAlternate AS NotificationStates_NotificationStateNameAlternate, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.NotificationStates AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set WFEmployeeNotifications from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView328() As KeyValuePair(Of String, String)
            ' Thirteen columns pass through unchanged. They include the date columns StartDate,
            ' SentOn and ClosedOn and the request columns RequestPropertyCode, RequestID and
            ' SignatureNumber. The query applies no conversion or default, so a null in any source
            ' property reaches the store row as null.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFEmployeeNotifications", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing WFEmployeeNotifications" & _ 
                    vbCrLf & "        [BayanModel.Store.WFEmployeeNotifications](T1.WFEmployeeNotifications_ClusterCode, T1.WFEmployeeNotifications_NotificationID, T1.WFEmployeeNotifications_NotificationMethodID, T1.WFEmployeeNotifications_PropertyCode, T1.WFEmployeeNotifications_EmployeeNumber, T1.WFEmployeeNotifications_EventID, T1.WFEmployeeNotifications_StartDate, T1.WFEmployeeNotifications_NotificationStateID, T1.WFEmployeeNotifications_SentOn, T1.WFEmployeeNotifications_ClosedOn, T1.WFEmployeeNotifications_RequestPropertyCode, T1.WFEmployeeNotifications_RequestID, T1.WFEmployeeNotifications_SignatureNumber)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS WFEmployeeNotifications_ClusterCode, " & _ 
                    vbCrLf & "            T.NotificationID AS WFEmployeeNotifications_NotificationID, " & _ 
                    vbCrLf & "            T.NotificationMethodID AS WFEmployeeNotifications_NotificationMethodID, " & _ 
                    vbCrLf & "            T.PropertyCode AS WFEmployeeNotifications_PropertyCode, " & _ 
                    vbCrLf & "            T.EmployeeNumber AS WFEmployeeNotifications_EmployeeNumber, " & _ 
                    vbCrLf & "            T.EventID AS WFEmployeeNotifications_EventID, " & _ 
                    vbCrLf & "            T.StartDate AS WFEmployeeNotifications_StartDate, " & _ 
                    vbCrLf & "            T.NotificationStateID AS WFEmployeeNotifications_NotificationStateID, " & _ 
                    vbCrLf & "            T.SentOn AS WFEmployeeNotifications_SentOn, " & _ 
                    vbCrLf & "            T.ClosedOn AS WFEmployeeNotifications_ClosedOn, " & _ 
                    vbCrLf & "            T.RequestPropertyCode AS WFEmployeeNotifications_RequestPropertyCode, " & _ 
                    vbCrLf & "            T.RequestID AS WFEmployeeNotifications_RequestID, " & _ 
                    vbCrLf & "            T.SignatureNumber AS WFEmployeeNotifications_SignatureNumber, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.WFEmployeeNotifications AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set WFEmployeeNotificationsLog from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView329() As KeyValuePair(Of String, String)
            ' The store set is WFEmployeeNotificationsLog, but the source is
            ' BayanEntities.WFEmployeeNotificationsLogs, so the key and the FROM name differ by a
            ' trailing s. Eight columns map in order, from ClusterCode and LogID through Email,
            ' Successful and FailureReason to MailItemID.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFEmployeeNotificationsLog", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing WFEmployeeNotificationsLog" & _ 
                    vbCrLf & "        [BayanModel.Store.WFEmployeeNotificationsLog](T1.WFEmployeeNotificationsLog_ClusterCode, T1.WFEmployeeNotificationsLog_LogID, T1.WFEmployeeNotificationsLog_NotificationID, T1.WFEmployeeNotificationsLog_LogDate, T1.WFEmployeeNotificationsLog_Email, T1.WFEmployeeNotificationsLog_Successful, T1.WFEmployeeNotificationsLog_FailureReason, T1.WFEmployeeNotificationsLog_MailItemID)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS WFEmployeeNotificationsLog_ClusterCode, " & _ 
                    vbCrLf & "            T.LogID AS WFEmployeeNotificationsLog_LogID, " & _ 
                    vbCrLf & "            T.NotificationID AS WFEmployeeNotificationsLog_NotificationID, " & _ 
                    vbCrLf & "            T.LogDate AS WFEmployeeNotificationsLog_LogDate, " & _ 
                    vbCrLf & "            T.Email AS WFEmployeeNotificationsLog_Email, " & _ 
                    vbCrLf & "            T.Successful AS WFEmployeeNotificationsLog_Successful, " & _ 
                    vbCrLf & "            T.FailureReason AS WFEmployeeNotificationsLog_FailureReason, " & _ 
                    vbCrLf & "            T.MailItemID AS WFEmployeeNotificationsLog_MailItemID, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.WFEmployeeNotificationsLogs AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set TKInterfaceDetails from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView330() As KeyValuePair(Of String, String)
            ' Six columns map in order: ClusterCode, InterfaceID, FieldPosition, FieldValue,
            ' FieldSize, FieldFormat. FieldPosition is copied as a plain value, and the view
            ' neither sorts nor renumbers the rows by it.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKInterfaceDetails", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing TKInterfaceDetails" & _ 
                    vbCrLf & "        [BayanModel.Store.TKInterfaceDetails](T1.TKInterfaceDetails_ClusterCode, T1.TKInterfaceDetails_InterfaceID, T1.TKInterfaceDetails_FieldPosition, T1.TKInterfaceDetails_FieldValue, T1.TKInterfaceDetails_FieldSize, T1.TKInterfaceDetails_FieldFormat)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS TKInterfaceDetails_ClusterCode, " & _ 
                    vbCrLf & "            T.InterfaceID AS TKInterfaceDetails_InterfaceID, " & _ 
                    vbCrLf & "            T.FieldPosition AS TKInterfaceDetails_FieldPosition, " & _ 
                    vbCrLf & "            T.FieldValue AS TKInterfaceDetails_FieldValue, " & _ 
                    vbCrLf & "            T.FieldSize AS TKInterfaceDetails_FieldSize, " & _ 
                    vbCrLf & "            T.FieldFormat AS TKInterfaceDetails_FieldFormat, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.TKInterfaceDetails AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set TKInterfaceLeaves from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView331() As KeyValuePair(Of String, String)
            ' Six columns copy straight across. InterfaceID comes before PropertyCode here, and
            ' InRecordCode and OutRecordCode close the argument list, matching the positional
            ' order of BayanModel.Store.TKInterfaceLeaves.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKInterfaceLeaves", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing TKInterfaceLeaves" & _ 
                    vbCrLf & "        [BayanModel.Store.TKInterfaceLeaves](T1.TKInterfaceLeaves_ClusterCode, T1.TKInterfaceLeaves_InterfaceID, T1.TKInterfaceLeaves_PropertyCode, T1.TKInterfaceLeaves_VacationTypeCode, T1.TKInterfaceLeaves_InRecordCode, T1.TKInterfaceLeaves_OutRecordCode)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS TKInterfaceLeaves_ClusterCode, " & _ 
                    vbCrLf & "            T.InterfaceID AS TKInterfaceLeaves_InterfaceID, " & _ 
                    vbCrLf & "            T.PropertyCode AS TKInterfaceLeaves_PropertyCode, " & _ 
                    vbCrLf & "            T.VacationTypeCode AS TKInterfaceLeaves_VacationTypeCode, " & _ 
                    vbCrLf & "            T.InRecordCode AS TKInterfaceLeaves_InRecordCode, " & _ 
                    vbCrLf & "            T.OutRecordCode AS TKInterfaceLeaves_OutRecordCode, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.TKInterfaceLeaves AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set TKInterfaces from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView332() As KeyValuePair(Of String, String)
            ' This is the widest view in the class: nineteen columns, from ClusterCode to
            ' TakeDirectionFromDevice. Every column, including the path, server, database and
            ' login columns, is copied unchanged by position, so inserting a property in the
            ' middle of the type means inserting its argument at the same position here.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKInterfaces", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing TKInterfaces" & _ 
                    vbCrLf & "        [BayanModel.Store.TKInterfaces](T1.TKInterfaces_ClusterCode, T1.TKInterfaces_InterfaceID, T1.TKInterfaces_InterfaceName, T1.TKInterfaces_InterfaceNameAlternate, T1.TKInterfaces_FixedSize, T1.TKInterfaces_ImportDelimiter, T1.TKInterfaces_FullRecords, T1.TKInterfaces_InRecordCode, T1.TKInterfaces_OutRecordCode, T1.TKInterfaces_FilePath, T1.TKInterfaces_DefaultDateOutToDateIn, T1.TKInterfaces_FilePassword, T1.TKInterfaces_SQLServerName, T1.TKInterfaces_SQLDatabaseName, T1.TKInterfaces_SQLServerLoginName, T1.TKInterfaces_SQLServerLoginPassword, T1.TKInterfaces_SQLInterface, T1.TKInterfaces_SystemCode, T1.TKInterfaces_TakeDirectionFromDevice)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS TKInterfaces_ClusterCode, " & _ 
                    vbCrLf & "            T.InterfaceID AS TKInterfaces_InterfaceID, " & _ 
                    vbCrLf & "            T.InterfaceName AS TKInterfaces_InterfaceName, " & _ 
                    vbCrLf & "            T.InterfaceNameAlternate AS TKInterfaces_InterfaceNameAlternate, " & _ 
                    vbCrLf & "            T.FixedSize AS TKInterfaces_FixedSize, " & _ 
                    vbCrLf & "            T.ImportDelimiter AS TKInterfaces_ImportDelimiter, " & _ 
                    vbCrLf & "            T.FullRecords AS TKInterfaces_FullRecords, " & _ 
                    vbCrLf & "            T.InRecordCode AS TKInterfaces_InRecordCode, " & _ 
                    vbCrLf & "            T.OutRecordCode AS TKInterfaces_OutRecordCode, " & _ 
                    vbCrLf & "            T.FilePath AS TKInterfaces_FilePath, " & _ 
                    vbCrLf & "            T.DefaultDateOutToDateIn AS TKInterfaces_DefaultDateOutToDateIn, " & _ 
                    vbCrLf & "            T.FilePassword AS TKInterfaces_FilePassword, " & _ 
                    vbCrLf & "            T.SQLServerName AS TKInterfaces_SQLServerName, " & _ 
                    vbCrLf & "            T.SQLDatabaseName AS TKInterfaces_SQLDatabaseName, " & _ 
                    vbCrLf & "            T.SQLServerLoginName AS TKInterfaces_SQLServerLoginName, " & _ 
                    vbCrLf & "            T.SQLServerLoginPassword AS TKInterfaces_SQLServerLoginPassword, " & _ 
                    vbCrLf & "            T.SQLInterface AS TKInterfaces_SQLInterface, " & _ 
                    vbCrLf & "            T.SystemCode AS TKInterfaces_SystemCode, " & _ 
                    vbCrLf & "            T.TakeDirectionFromDevice AS TKInterfaces_TakeDirectionFromDevice, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.TKInterfaces AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set EmployeeNotifications from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView333() As KeyValuePair(Of String, String)
            ' EmployeeNotifications is a separate set from WFEmployeeNotifications. Its eleven
            ' columns include EventPropertyCode before EventID and end at ClosedOn, without the
            ' request columns, so a change to one notification view does not carry over to the
            ' other.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeNotifications", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing EmployeeNotifications" & _ 
                    vbCrLf & "        [BayanModel.Store.EmployeeNotifications](T1.EmployeeNotifications_ClusterCode, T1.EmployeeNotifications_NotificationID, T1.EmployeeNotifications_NotificationMethodID, T1.EmployeeNotifications_PropertyCode, T1.EmployeeNotifications_EmployeeNumber, T1.EmployeeNotifications_EventPropertyCode, T1.EmployeeNotifications_EventID, T1.EmployeeNotifications_StartDate, T1.EmployeeNotifications_NotificationStateID, T1.EmployeeNotifications_SentOn, T1.EmployeeNotifications_ClosedOn)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS EmployeeNotifications_ClusterCode, " & _ 
                    vbCrLf & "            T.NotificationID AS EmployeeNotifications_NotificationID, " & _ 
                    vbCrLf & "            T.NotificationMethodID AS EmployeeNotifications_NotificationMethodID, " & _ 
                    vbCrLf & "            T.PropertyCode AS EmployeeNotifications_PropertyCode, " & _ 
                    vbCrLf & "            T.EmployeeNumber AS EmployeeNotifications_EmployeeNumber, " & _ 
                    vbCrLf & "            T.EventPropertyCode AS EmployeeNotifications_EventPropertyCode, " & _ 
                    vbCrLf & "            T.EventID AS EmployeeNotifications_EventID, " & _ 
                    vbCrLf & "            T.StartDate AS EmployeeNotifications_StartDate, " & _ 
                    vbCrLf & "            T.NotificationStateID AS EmployeeNotifications_NotificationStateID, " & _ 
                    vbCrLf & "            T.SentOn AS EmployeeNotifications_SentOn, " & _ 
                    vbCrLf & "            T.ClosedOn AS EmployeeNotifications_ClosedOn, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.EmployeeNotifications AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set TRCoursesArray from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView334() As KeyValuePair(Of String, String)
            ' The key uses TRCoursesArray, while the source is BayanEntities.TRCoursesArrays. The
            ' four columns ClusterCode, PropertyCode, CourseCode and SessionID map in that order.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TRCoursesArray", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing TRCoursesArray" & _ 
                    vbCrLf & "        [BayanModel.Store.TRCoursesArray](T1.TRCoursesArray_ClusterCode, T1.TRCoursesArray_PropertyCode, T1.TRCoursesArray_CourseCode, T1.TRCoursesArray_SessionID)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS TRCoursesArray_ClusterCode, " & _ 
                    vbCrLf & "            T.PropertyCode AS TRCoursesArray_PropertyCode, " & _ 
                    vbCrLf & "            T.CourseCode AS TRCoursesArray_CourseCode, " & _ 
                    vbCrLf & "            T.SessionID AS TRCoursesArray_SessionID, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.TRCoursesArrays AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set TRTutorsArray from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView335() As KeyValuePair(Of String, String)
            ' This mirrors the TRCoursesArray view with TutorCode in place of CourseCode. The key
            ' is TRTutorsArray and the source is BayanEntities.TRTutorsArrays.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.TRTutorsArray", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing TRTutorsArray" & _ 
                    vbCrLf & "        [BayanModel.Store.TRTutorsArray](T1.TRTutorsArray_ClusterCode, T1.TRTutorsArray_PropertyCode, T1.TRTutorsArray_TutorCode, T1.TRTutorsArray_SessionID)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS TRTutorsArray_ClusterCode, " & _ 
                    vbCrLf & "            T.PropertyCode AS TRTutorsArray_PropertyCode, " & _ 
                    vbCrLf & "            T.TutorCode AS TRTutorsArray_TutorCode, " & _ 
                    vbCrLf & "            T.SessionID AS TRTutorsArray_SessionID, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanEntities.TRTutorsArrays AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set AdminUnits from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView336() As KeyValuePair(Of String, String)
            ' The direction reverses here: the key is the model set BayanEntities.AdminUnits, and
            ' the rows come from BayanModelStoreContainer.AdminUnits. The constructed type is the
            ' singular BayanModel.AdminUnit, and the aliases use the AdminUnit_ prefix. All
            ' fifteen columns copy by position with no join, so ParentUnitID stays a plain value.
            ' For example, a store row with UnitID 7 and ParentUnitID 3 becomes an AdminUnit
            ' holding 7 and 3.
            Return New KeyValuePair(Of String, String)("BayanEntities.AdminUnits", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing AdminUnits" & _ 
                    vbCrLf & "        [BayanModel.AdminUnit](T1.AdminUnit_ClusterCode, T1.AdminUnit_PropertyCode, T1.AdminUnit_UnitID, T1.AdminUnit_UnitCode, T1.AdminUnit_UnitName, T1.AdminUnit_UnitNameAlternate, T1.AdminUnit_ParentUnitID, T1.AdminUnit_DefaultShiftCode, T1.AdminUnit_Active, T1.AdminUnit_RecordOrder, T1.AdminUnit_InterfaceCode, T1.AdminUnit_UnitHeadPropertyCode, T1.AdminUnit_UnitHeadNumber, T1.AdminUnit_UnitLevel, T1.AdminUnit_BOTCodeValue)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS AdminUnit_ClusterCode, " & _ 
                    vbCrLf & "            T.PropertyCode AS AdminUnit_PropertyCode, " & _ 
                    vbCrLf & "            T.UnitID AS AdminUnit_UnitID, " & _ 
                    vbCrLf & "            T.UnitCode AS AdminUnit_UnitCode, " & _ 
                    vbCrLf & "            T.UnitName AS AdminUnit_UnitName, " & _ 
                    vbCrLf & "            T.UnitNameAlternate AS AdminUnit_UnitNameAlternate, " & _ 
                    vbCrLf & "            T.ParentUnitID AS AdminUnit_ParentUnitID, " & _ 
                    vbCrLf & "            T.DefaultShiftCode AS AdminUnit_DefaultShiftCode, " & _ 
                    vbCrLf & "            T.Active AS AdminUnit_Active, " & _ 
                    vbCrLf & "            T.RecordOrder AS AdminUnit_RecordOrder, " & _ 
                    vbCrLf & "            T.InterfaceCode AS AdminUnit_InterfaceCode, " & _ 
                    vbCrLf & "            T.UnitHeadPropertyCode AS AdminUnit_UnitHeadPropertyCode, " & _ 
                    vbCrLf & "            T.UnitHeadNumber AS AdminUnit_UnitHeadNumber, " & _ 
                    vbCrLf & "            T.UnitLevel AS AdminUnit_UnitLevel, " & _ 
                    vbCrLf & "            T.BOTCodeValue AS AdminUnit_BOTCodeValue, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanModelStoreContainer.AdminUnits AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Creates a view that projects the set AgeGroups from the store container BayanModelStoreContainer
        ''' </summary>
        Private Function GetView337() As KeyValuePair(Of String, String)
            ' This also reads from the store container: BayanModelStoreContainer.AgeGroups becomes
            ' instances of BayanModel.AgeGroup in BayanEntities.AgeGroups. Six columns map one to
            ' one, and AgeLimit is copied without any range check. A store row with AgeGroupCode 2
            ' and AgeLimit 40 therefore yields an AgeGroup with those same two values.
            Return New KeyValuePair(Of String, String)("BayanEntities.AgeGroups", "" & _ 
                    vbCrLf & "    SELECT VALUE -- Constructing AgeGroups" & _ 
                    vbCrLf & "        [BayanModel.AgeGroup](T1.AgeGroup_ClusterCode, T1.AgeGroup_PropertyCode, T1.AgeGroup_AgeGroupCode, T1.AgeGroup_AgeGroupName, T1.AgeGroup_AgeGroupNameAlternate, T1.AgeGroup_AgeLimit)" & _ 
                    vbCrLf & "    FROM (" & _ 
                    vbCrLf & "        SELECT " & _ 
                    vbCrLf & "            T.ClusterCode AS AgeGroup_ClusterCode, " & _ 
                    vbCrLf & "            T.PropertyCode AS AgeGroup_PropertyCode, " & _ 
                    vbCrLf & "            T.AgeGroupCode AS AgeGroup_AgeGroupCode, " & _ 
                    vbCrLf & "            T.AgeGroupName AS AgeGroup_AgeGroupName, " & _ 
                    vbCrLf & "            T.AgeGroupNameAlternate AS AgeGroup_AgeGroupNameAlternate, " & _ 
                    vbCrLf & "            T.AgeLimit AS AgeGroup_AgeLimit, " & _ 
                    vbCrLf & "            True AS _from0" & _ 
                    vbCrLf & "        FROM BayanModelStoreContainer.AgeGroups AS T" & _ 
                    vbCrLf & "    ) AS T1")
        End Function
    End Class
End Namespace
