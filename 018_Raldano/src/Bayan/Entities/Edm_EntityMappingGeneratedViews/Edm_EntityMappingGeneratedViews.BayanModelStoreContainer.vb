' Holds Entity Framework mapping views. Each function returns a pair whose key names an entity set
' and whose value is the Entity SQL query that fills that set. Query views read a store table in
' BayanModelStoreContainer and build a BayanModel entity for a BayanEntities set. Update views go
' the other way: they read a BayanEntities set and build a BayanModel.Store row for the store
' table. The functions share no state and can run in any order. The TKRecordsBuffer and
' TKErrorLogBuffer views come in mirrored pairs, so a column change must be made in both
' directions, with both column lists kept in the same order.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Query view for TKInterfaceLeaves. The inner SELECT gives every store column a
        ''' TKInterfaceLeaf_ alias. The outer SELECT VALUE passes those six aliases by position to
        ''' the entity type constructor, so their order must follow the type's declared property
        ''' order.
        ''' </summary>
        Private Function GetView667() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TKInterfaceLeaves
        [BayanModel.TKInterfaceLeaf](T1.TKInterfaceLeaf_ClusterCode, T1.TKInterfaceLeaf_InterfaceID, T1.TKInterfaceLeaf_PropertyCode, T1.TKInterfaceLeaf_VacationTypeCode, T1.TKInterfaceLeaf_InRecordCode, T1.TKInterfaceLeaf_OutRecordCode)
    FROM (
        SELECT 
            T.ClusterCode AS TKInterfaceLeaf_ClusterCode, 
            T.InterfaceID AS TKInterfaceLeaf_InterfaceID, 
            T.PropertyCode AS TKInterfaceLeaf_PropertyCode, 
            T.VacationTypeCode AS TKInterfaceLeaf_VacationTypeCode, 
            T.InRecordCode AS TKInterfaceLeaf_InRecordCode, 
            T.OutRecordCode AS TKInterfaceLeaf_OutRecordCode, 
            True AS _from0
        FROM BayanModelStoreContainer.TKInterfaceLeaves AS T
    ) AS T1"

            ' The key is the conceptual extent, container BayanEntities plus set name. It must
            ' match the model's extent name exactly, because that name identifies which set this
            ' query defines.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.TKInterfaceLeaves", qs)
            Return result
        End Function

        ''' <summary>
        ''' Query view for TKInterfaces with nineteen columns copied one to one. There is no WHERE
        ''' clause, so every store row yields exactly one TKInterface entity with its values
        ''' unchanged.
        ''' </summary>
        Private Function GetView668() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TKInterfaces
        [BayanModel.TKInterface](T1.TKInterface_ClusterCode, T1.TKInterface_InterfaceID, T1.TKInterface_InterfaceName, T1.TKInterface_InterfaceNameAlternate, T1.TKInterface_FixedSize, T1.TKInterface_ImportDelimiter, T1.TKInterface_FullRecords, T1.TKInterface_InRecordCode, T1.TKInterface_OutRecordCode, T1.TKInterface_FilePath, T1.TKInterface_DefaultDateOutToDateIn, T1.TKInterface_FilePassword, T1.TKInterface_SQLServerName, T1.TKInterface_SQLDatabaseName, T1.TKInterface_SQLServerLoginName, T1.TKInterface_SQLServerLoginPassword, T1.TKInterface_SQLInterface, T1.TKInterface_SystemCode, T1.TKInterface_TakeDirectionFromDevice)
    FROM (
        SELECT 
            T.ClusterCode AS TKInterface_ClusterCode, 
            T.InterfaceID AS TKInterface_InterfaceID, 
            T.InterfaceName AS TKInterface_InterfaceName, 
            T.InterfaceNameAlternate AS TKInterface_InterfaceNameAlternate, 
            T.FixedSize AS TKInterface_FixedSize, 
            T.ImportDelimiter AS TKInterface_ImportDelimiter, 
            T.FullRecords AS TKInterface_FullRecords, 
            T.InRecordCode AS TKInterface_InRecordCode, 
            T.OutRecordCode AS TKInterface_OutRecordCode, 
            T.FilePath AS TKInterface_FilePath, 
            T.DefaultDateOutToDateIn AS TKInterface_DefaultDateOutToDateIn, 
            T.FilePassword AS TKInterface_FilePassword, 
            T.SQLServerName AS TKInterface_SQLServerName, 
            T.SQLDatabaseName AS TKInterface_SQLDatabaseName, 
            T.SQLServerLoginName AS TKInterface_SQLServerLoginName, 
            T.SQLServerLoginPassword AS TKInterface_SQLServerLoginPassword, 
            T.SQLInterface AS TKInterface_SQLInterface, 
            T.SystemCode AS TKInterface_SystemCode, 
            T.TakeDirectionFromDevice AS TKInterface_TakeDirectionFromDevice, 
            True AS _from0
        FROM BayanModelStoreContainer.TKInterfaces AS T
    ) AS T1"

            ' Example: a store row with InterfaceID 5 becomes a TKInterface with InterfaceID 5 in
            ' BayanEntities.TKInterfaces. Here the store table and the entity set share the name
            ' TKInterfaces.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.TKInterfaces", qs)
            Return result
        End Function

        ''' <summary>
        ''' Query view for EmployeeNotifications with eleven columns. Nullable store columns such as
        ''' ClosedOn pass through as they are, so an empty store value stays empty on the entity.
        ''' </summary>
        Private Function GetView669() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing EmployeeNotifications
        [BayanModel.EmployeeNotification](T1.EmployeeNotification_ClusterCode, T1.EmployeeNotification_NotificationID, T1.EmployeeNotification_NotificationMethodID, T1.EmployeeNotification_PropertyCode, T1.EmployeeNotification_EmployeeNumber, T1.EmployeeNotification_EventPropertyCode, T1.EmployeeNotification_EventID, T1.EmployeeNotification_SentOn, T1.EmployeeNotification_StartDate, T1.EmployeeNotification_NotificationStateID, T1.EmployeeNotification_ClosedOn)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeNotification_ClusterCode, 
            T.NotificationID AS EmployeeNotification_NotificationID, 
            T.NotificationMethodID AS EmployeeNotification_NotificationMethodID, 
            T.PropertyCode AS EmployeeNotification_PropertyCode, 
            T.EmployeeNumber AS EmployeeNotification_EmployeeNumber, 
            T.EventPropertyCode AS EmployeeNotification_EventPropertyCode, 
            T.EventID AS EmployeeNotification_EventID, 
            T.SentOn AS EmployeeNotification_SentOn, 
            T.StartDate AS EmployeeNotification_StartDate, 
            T.NotificationStateID AS EmployeeNotification_NotificationStateID, 
            T.ClosedOn AS EmployeeNotification_ClosedOn, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeNotifications AS T
    ) AS T1"

            ' Registers the query under the BayanEntities.EmployeeNotifications extent, the same
            ' set name the FROM clause reads on the store side.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.EmployeeNotifications", qs)
            Return result
        End Function

        ''' <summary>
        ''' Query view for TRCoursesArrays. The store table is named TRCoursesArray in singular
        ''' form, while the entity set is TRCoursesArrays, so the FROM clause and the key below use
        ''' different names for the same data.
        ''' </summary>
        Private Function GetView670() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TRCoursesArrays
        [BayanModel.TRCoursesArray](T1.TRCoursesArray_ClusterCode, T1.TRCoursesArray_PropertyCode, T1.TRCoursesArray_CourseCode, T1.TRCoursesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS TRCoursesArray_ClusterCode, 
            T.PropertyCode AS TRCoursesArray_PropertyCode, 
            T.CourseCode AS TRCoursesArray_CourseCode, 
            T.SessionID AS TRCoursesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.TRCoursesArray AS T
    ) AS T1"

            ' The key uses the plural conceptual set name, not the singular store table name used
            ' in the FROM clause above.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.TRCoursesArrays", qs)
            Return result
        End Function

        ''' <summary>
        ''' Query view for TRTutorsArrays, built the same way as the course view. The store table
        ''' TRTutorsArray maps to the plural set TRTutorsArrays, and the four columns pass in
        ''' constructor order.
        ''' </summary>
        Private Function GetView671() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TRTutorsArrays
        [BayanModel.TRTutorsArray](T1.TRTutorsArray_ClusterCode, T1.TRTutorsArray_PropertyCode, T1.TRTutorsArray_TutorCode, T1.TRTutorsArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS TRTutorsArray_ClusterCode, 
            T.PropertyCode AS TRTutorsArray_PropertyCode, 
            T.TutorCode AS TRTutorsArray_TutorCode, 
            T.SessionID AS TRTutorsArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.TRTutorsArray AS T
    ) AS T1"

            ' The key names the conceptual set TRTutorsArrays. Keep it in step with the singular
            ' store name read above.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.TRTutorsArrays", qs)
            Return result
        End Function

        ''' <summary>
        ''' Update view, running opposite to the query views. It reads the conceptual set
        ''' BayanEntities.TKRecordsBuffers and constructs BayanModel.Store.TKRecordsBuffer rows,
        ''' which define how entity data lands in the store table. It carries all eighteen columns.
        ''' </summary>
        Private Function GetView672() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TKRecordsBuffer
        [BayanModel.Store.TKRecordsBuffer](T1.TKRecordsBuffer_ClusterCode, T1.TKRecordsBuffer_PropertyCode, T1.TKRecordsBuffer_EmployeeNumber, T1.TKRecordsBuffer_TransTypeCode, T1.TKRecordsBuffer_StartDate, T1.TKRecordsBuffer_EndDate, T1.TKRecordsBuffer_HoursCount, T1.TKRecordsBuffer_VacationTypeCode, T1.TKRecordsBuffer_StartDeviceNumber, T1.TKRecordsBuffer_EndDeviceNumber, T1.TKRecordsBuffer_TKNotes, T1.TKRecordsBuffer_Closed, T1.TKRecordsBuffer_AutoClosed, T1.TKRecordsBuffer_CreatedBy, T1.TKRecordsBuffer_CreatedOn, T1.TKRecordsBuffer_LastModifiedBy, T1.TKRecordsBuffer_LastModifiedOn, T1.TKRecordsBuffer_LeaveLatencyCode)
    FROM (
        SELECT 
            T.ClusterCode AS TKRecordsBuffer_ClusterCode, 
            T.PropertyCode AS TKRecordsBuffer_PropertyCode, 
            T.EmployeeNumber AS TKRecordsBuffer_EmployeeNumber, 
            T.TransTypeCode AS TKRecordsBuffer_TransTypeCode, 
            T.StartDate AS TKRecordsBuffer_StartDate, 
            T.EndDate AS TKRecordsBuffer_EndDate, 
            T.HoursCount AS TKRecordsBuffer_HoursCount, 
            T.VacationTypeCode AS TKRecordsBuffer_VacationTypeCode, 
            T.StartDeviceNumber AS TKRecordsBuffer_StartDeviceNumber, 
            T.EndDeviceNumber AS TKRecordsBuffer_EndDeviceNumber, 
            T.TKNotes AS TKRecordsBuffer_TKNotes, 
            T.Closed AS TKRecordsBuffer_Closed, 
            T.AutoClosed AS TKRecordsBuffer_AutoClosed, 
            T.CreatedBy AS TKRecordsBuffer_CreatedBy, 
            T.CreatedOn AS TKRecordsBuffer_CreatedOn, 
            T.LastModifiedBy AS TKRecordsBuffer_LastModifiedBy, 
            T.LastModifiedOn AS TKRecordsBuffer_LastModifiedOn, 
            T.LeaveLatencyCode AS TKRecordsBuffer_LeaveLatencyCode, 
            True AS _from0
        FROM BayanEntities.TKRecordsBuffers AS T
    ) AS T1"

            ' Because this is an update view, the key names the store extent
            ' BayanModelStoreContainer.TKRecordsBuffer rather than a BayanEntities set.
            Dim result = New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKRecordsBuffer", qs)
            Return result
        End Function

        ''' <summary>
        ''' Query view that mirrors the update view above. It reads store table TKRecordsBuffer and
        ''' builds BayanModel.TKRecordsBuffer entities. The eighteen aliases must stay in the same
        ''' order as in the update view, or a round trip would shift values between properties.
        ''' </summary>
        Private Function GetView673() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TKRecordsBuffers
        [BayanModel.TKRecordsBuffer](T1.TKRecordsBuffer_ClusterCode, T1.TKRecordsBuffer_PropertyCode, T1.TKRecordsBuffer_EmployeeNumber, T1.TKRecordsBuffer_TransTypeCode, T1.TKRecordsBuffer_StartDate, T1.TKRecordsBuffer_EndDate, T1.TKRecordsBuffer_HoursCount, T1.TKRecordsBuffer_VacationTypeCode, T1.TKRecordsBuffer_StartDeviceNumber, T1.TKRecordsBuffer_EndDeviceNumber, T1.TKRecordsBuffer_TKNotes, T1.TKRecordsBuffer_Closed, T1.TKRecordsBuffer_AutoClosed, T1.TKRecordsBuffer_CreatedBy, T1.TKRecordsBuffer_CreatedOn, T1.TKRecordsBuffer_LastModifiedBy, T1.TKRecordsBuffer_LastModifiedOn, T1.TKRecordsBuffer_LeaveLatencyCode)
    FROM (
        SELECT 
            T.ClusterCode AS TKRecordsBuffer_ClusterCode, 
            T.PropertyCode AS TKRecordsBuffer_PropertyCode, 
            T.EmployeeNumber AS TKRecordsBuffer_EmployeeNumber, 
            T.TransTypeCode AS TKRecordsBuffer_TransTypeCode, 
            T.StartDate AS TKRecordsBuffer_StartDate, 
            T.EndDate AS TKRecordsBuffer_EndDate, 
            T.HoursCount AS TKRecordsBuffer_HoursCount, 
            T.VacationTypeCode AS TKRecordsBuffer_VacationTypeCode, 
            T.StartDeviceNumber AS TKRecordsBuffer_StartDeviceNumber, 
            T.EndDeviceNumber AS TKRecordsBuffer_EndDeviceNumber, 
            T.TKNotes AS TKRecordsBuffer_TKNotes, 
            T.Closed AS TKRecordsBuffer_Closed, 
            T.AutoClosed AS TKRecordsBuffer_AutoClosed, 
            T.CreatedBy AS TKRecordsBuffer_CreatedBy, 
            T.CreatedOn AS TKRecordsBuffer_CreatedOn, 
            T.LastModifiedBy AS TKRecordsBuffer_LastModifiedBy, 
            T.LastModifiedOn AS TKRecordsBuffer_LastModifiedOn, 
            T.LeaveLatencyCode AS TKRecordsBuffer_LeaveLatencyCode, 
            True AS _from0
        FROM BayanModelStoreContainer.TKRecordsBuffer AS T
    ) AS T1"

            ' Example of a round trip: an entity with HoursCount 8 is written through the update
            ' view and read back through this view, arriving in BayanEntities.TKRecordsBuffers
            ' with HoursCount still 8.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.TKRecordsBuffers", qs)
            Return result
        End Function

        ''' <summary>
        ''' Update view for error log entries. It reads BayanEntities.TKErrorLogBuffers and
        ''' constructs BayanModel.Store.TKErrorLogBuffer rows. LogID comes first in the argument
        ''' list, ahead of ClusterCode, because that is the type's property order.
        ''' </summary>
        Private Function GetView674() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TKErrorLogBuffer
        [BayanModel.Store.TKErrorLogBuffer](T1.TKErrorLogBuffer_LogID, T1.TKErrorLogBuffer_ClusterCode, T1.TKErrorLogBuffer_PropertyCode, T1.TKErrorLogBuffer_LogDate, T1.TKErrorLogBuffer_TKNumber, T1.TKErrorLogBuffer_EmployeeNumber, T1.TKErrorLogBuffer_DeviceNumber, T1.TKErrorLogBuffer_TKErrorCode, T1.TKErrorLogBuffer_Notes)
    FROM (
        SELECT 
            T.LogID AS TKErrorLogBuffer_LogID, 
            T.ClusterCode AS TKErrorLogBuffer_ClusterCode, 
            T.PropertyCode AS TKErrorLogBuffer_PropertyCode, 
            T.LogDate AS TKErrorLogBuffer_LogDate, 
            T.TKNumber AS TKErrorLogBuffer_TKNumber, 
            T.EmployeeNumber AS TKErrorLogBuffer_EmployeeNumber, 
            T.DeviceNumber AS TKErrorLogBuffer_DeviceNumber, 
            T.TKErrorCode AS TKErrorLogBuffer_TKErrorCode, 
            T.Notes AS TKErrorLogBuffer_Notes, 
            True AS _from0
        FROM BayanEntities.TKErrorLogBuffers AS T
    ) AS T1"

            ' Keyed by the store extent BayanModelStoreContainer.TKErrorLogBuffer, because this
            ' view defines store rows from entities.
            Dim result = New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKErrorLogBuffer", qs)
            Return result
        End Function

        ''' <summary>
        ''' Query view that mirrors the error log update view. It reads store table TKErrorLogBuffer
        ''' and builds BayanModel.TKErrorLogBuffer entities, with the same nine columns in the same
        ''' order as the update view.
        ''' </summary>
        Private Function GetView675() As KeyValuePair(Of String, String)
            Dim qs As String = "
    SELECT VALUE -- Constructing TKErrorLogBuffers
        [BayanModel.TKErrorLogBuffer](T1.TKErrorLogBuffer_LogID, T1.TKErrorLogBuffer_ClusterCode, T1.TKErrorLogBuffer_PropertyCode, T1.TKErrorLogBuffer_LogDate, T1.TKErrorLogBuffer_TKNumber, T1.TKErrorLogBuffer_EmployeeNumber, T1.TKErrorLogBuffer_DeviceNumber, T1.TKErrorLogBuffer_TKErrorCode, T1.TKErrorLogBuffer_Notes)
    FROM (
        SELECT 
            T.LogID AS TKErrorLogBuffer_LogID, 
            T.ClusterCode AS TKErrorLogBuffer_ClusterCode, 
            T.PropertyCode AS TKErrorLogBuffer_PropertyCode, 
            T.LogDate AS TKErrorLogBuffer_LogDate, 
            T.TKNumber AS TKErrorLogBuffer_TKNumber, 
            T.EmployeeNumber AS TKErrorLogBuffer_EmployeeNumber, 
            T.DeviceNumber AS TKErrorLogBuffer_DeviceNumber, 
            T.TKErrorCode AS TKErrorLogBuffer_TKErrorCode, 
            T.Notes AS TKErrorLogBuffer_Notes, 
            True AS _from0
        FROM BayanModelStoreContainer.TKErrorLogBuffer AS T
    ) AS T1"

            ' The key uses the plural conceptual set TKErrorLogBuffers, while the FROM clause
            ' reads the singular store table TKErrorLogBuffer.
            Dim result = New KeyValuePair(Of String, String)("BayanEntities.TKErrorLogBuffers", qs)
            Return result
        End Function

    End Class

End Namespace
