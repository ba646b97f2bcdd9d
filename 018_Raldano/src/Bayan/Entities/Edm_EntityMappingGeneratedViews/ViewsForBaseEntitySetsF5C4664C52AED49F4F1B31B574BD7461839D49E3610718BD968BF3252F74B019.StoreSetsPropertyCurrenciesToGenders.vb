' Supplies Entity Framework with prepared mapping views. Each private GetView function returns a
' pair: the key names a store entity set in BayanModelStoreContainer, and the value is an Entity
' SQL query that rebuilds that set's rows from the matching conceptual set in BayanEntities. Every
' query has the same two-level shape. An inner SELECT renames each conceptual property to a
' SetName_Property alias and adds a constant True column named _from0. An outer SELECT VALUE then
' passes the aliases to the store type's constructor. The functions share no state and depend on
' no call order, and each call builds a fresh pair.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Builds the PropertyCurrencies store rows straight from the conceptual PropertyCurrencies
    ''' set, copying four columns unchanged. Entity SQL type constructors bind their arguments by
    ''' position. The order ClusterCode, PropertyCode, CurrencyCode, ExchangeRate must therefore
    ''' follow the order in which BayanModel.Store.PropertyCurrencies declares its properties,
    ''' whatever order the inner aliases are listed in.
    ''' </summary>
    Private Function GetView207() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The multi-line literal keeps its line breaks and indentation inside the query text, and
        ' Entity SQL ignores that whitespace. The break after "-- Constructing PropertyCurrencies"
        ' does matter: a double dash starts a comment that runs to the end of the line, so without
        ' the break the constructor call would be commented out.
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PropertyCurrencies", _
"
    SELECT VALUE -- Constructing PropertyCurrencies
        [BayanModel.Store.PropertyCurrencies](T1.PropertyCurrencies_ClusterCode, T1.PropertyCurrencies_PropertyCode, T1.PropertyCurrencies_CurrencyCode, T1.PropertyCurrencies_ExchangeRate)
    FROM (
        SELECT 
            T.ClusterCode AS PropertyCurrencies_ClusterCode, 
            T.PropertyCode AS PropertyCurrencies_PropertyCode, 
            T.CurrencyCode AS PropertyCurrencies_CurrencyCode, 
            T.ExchangeRate AS PropertyCurrencies_ExchangeRate, 
            True AS _from0
        FROM BayanEntities.PropertyCurrencies AS T
    ) AS T1")
        ' The key string is what ties this query to the
        ' BayanModelStoreContainer.PropertyCurrencies extent, so it must spell the container and
        ' set names exactly.
        Return result
    End Function

    ''' <summary>
    ''' Same shape for SystemCollectionAllowances. The four aliased columns ClusterCode,
    ''' CollectionID, PropertyCode and AllowanceCode are passed through without filtering or
    ''' conversion, so every conceptual row yields exactly one store row.
    ''' </summary>
    Private Function GetView208() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Square brackets around BayanModel.Store.SystemCollectionAllowances escape the dotted
        ' type name so Entity SQL reads it as one qualified type.
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionAllowances", _
"
    SELECT VALUE -- Constructing SystemCollectionAllowances
        [BayanModel.Store.SystemCollectionAllowances](T1.SystemCollectionAllowances_ClusterCode, T1.SystemCollectionAllowances_CollectionID, T1.SystemCollectionAllowances_PropertyCode, T1.SystemCollectionAllowances_AllowanceCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionAllowances_ClusterCode, 
            T.CollectionID AS SystemCollectionAllowances_CollectionID, 
            T.PropertyCode AS SystemCollectionAllowances_PropertyCode, 
            T.AllowanceCode AS SystemCollectionAllowances_AllowanceCode, 
            True AS _from0
        FROM BayanEntities.SystemCollectionAllowances AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Mirrors the allowances view with DeductionCode in the fourth position. Only the set name and
    ''' the last column differ, so edits made to one of these sibling views usually need matching
    ''' edits here.
    ''' </summary>
    Private Function GetView209() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionDeductions", _
"
    SELECT VALUE -- Constructing SystemCollectionDeductions
        [BayanModel.Store.SystemCollectionDeductions](T1.SystemCollectionDeductions_ClusterCode, T1.SystemCollectionDeductions_CollectionID, T1.SystemCollectionDeductions_PropertyCode, T1.SystemCollectionDeductions_DeductionCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionDeductions_ClusterCode, 
            T.CollectionID AS SystemCollectionDeductions_CollectionID, 
            T.PropertyCode AS SystemCollectionDeductions_PropertyCode, 
            T.DeductionCode AS SystemCollectionDeductions_DeductionCode, 
            True AS _from0
        FROM BayanEntities.SystemCollectionDeductions AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Third sibling of the SystemCollection views, with VacationTypeCode as the fourth argument.
    ''' The argument order stays ClusterCode, CollectionID, PropertyCode, then the type code.
    ''' </summary>
    Private Function GetView210() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionVacationTypes", _
"
    SELECT VALUE -- Constructing SystemCollectionVacationTypes
        [BayanModel.Store.SystemCollectionVacationTypes](T1.SystemCollectionVacationTypes_ClusterCode, T1.SystemCollectionVacationTypes_CollectionID, T1.SystemCollectionVacationTypes_PropertyCode, T1.SystemCollectionVacationTypes_VacationTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionVacationTypes_ClusterCode, 
            T.CollectionID AS SystemCollectionVacationTypes_CollectionID, 
            T.PropertyCode AS SystemCollectionVacationTypes_PropertyCode, 
            T.VacationTypeCode AS SystemCollectionVacationTypes_VacationTypeCode, 
            True AS _from0
        FROM BayanEntities.SystemCollectionVacationTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Companies is read without a ClusterCode column. Its argument list starts with CompanyCode
    ''' and ends with MasterClusterCode, which shows that each view follows its own set's columns
    ''' rather than a fixed ClusterCode-first pattern.
    ''' </summary>
    Private Function GetView211() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Companies", _
"
    SELECT VALUE -- Constructing Companies
        [BayanModel.Store.Companies](T1.Companies_CompanyCode, T1.Companies_CompanyName, T1.Companies_CompanyNameAlternate, T1.Companies_MasterClusterCode)
    FROM (
        SELECT 
            T.CompanyCode AS Companies_CompanyCode, 
            T.CompanyName AS Companies_CompanyName, 
            T.CompanyNameAlternate AS Companies_CompanyNameAlternate, 
            T.MasterClusterCode AS Companies_MasterClusterCode, 
            True AS _from0
        FROM BayanEntities.Companies AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Set names differ here: the key and the store type use the singular ScouterSetup, while the
    ''' FROM clause reads the plural conceptual set BayanEntities.ScouterSetups. Renaming either
    ''' side requires changing the matching name in this string, or the view will point at a set
    ''' that does not exist.
    ''' </summary>
    Private Function GetView212() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Six columns, including AdjustStartTimeToShiftStartTime, DoubleSwipeInterval and
        ' TKMaximumHours, are copied as they are. The view does no unit or time conversion, so any
        ' such logic lives outside the mapping.
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ScouterSetup", _
"
    SELECT VALUE -- Constructing ScouterSetup
        [BayanModel.Store.ScouterSetup](T1.ScouterSetup_ClusterCode, T1.ScouterSetup_PropertyCode, T1.ScouterSetup_AdjustStartTimeToShiftStartTime, T1.ScouterSetup_ShowEmployeePicturesGenderCode, T1.ScouterSetup_DoubleSwipeInterval, T1.ScouterSetup_TKMaximumHours)
    FROM (
        SELECT 
            T.ClusterCode AS ScouterSetup_ClusterCode, 
            T.PropertyCode AS ScouterSetup_PropertyCode, 
            T.AdjustStartTimeToShiftStartTime AS ScouterSetup_AdjustStartTimeToShiftStartTime, 
            T.ShowEmployeePicturesGenderCode AS ScouterSetup_ShowEmployeePicturesGenderCode, 
            T.DoubleSwipeInterval AS ScouterSetup_DoubleSwipeInterval, 
            T.TKMaximumHours AS ScouterSetup_TKMaximumHours, 
            True AS _from0
        FROM BayanEntities.ScouterSetups AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' TKDeviceEmployees rows carry ClusterCode, DeviceNumber, PropertyCode and EmployeeNumber,
    ''' copied one-to-one from the conceptual set of the same name.
    ''' </summary>
    Private Function GetView213() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKDeviceEmployees", _
"
    SELECT VALUE -- Constructing TKDeviceEmployees
        [BayanModel.Store.TKDeviceEmployees](T1.TKDeviceEmployees_ClusterCode, T1.TKDeviceEmployees_DeviceNumber, T1.TKDeviceEmployees_PropertyCode, T1.TKDeviceEmployees_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS TKDeviceEmployees_ClusterCode, 
            T.DeviceNumber AS TKDeviceEmployees_DeviceNumber, 
            T.PropertyCode AS TKDeviceEmployees_PropertyCode, 
            T.EmployeeNumber AS TKDeviceEmployees_EmployeeNumber, 
            True AS _from0
        FROM BayanEntities.TKDeviceEmployees AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' TKDevices has 32 mapped columns, from ClusterCode through TKInterfaceID. Its query is
    ''' assembled piece by piece in a StringBuilder instead of one literal, but the resulting text
    ''' has the same two-level shape as the other views.
    ''' </summary>
    Private Function GetView214() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' 2776 is only the initial buffer capacity. If the appended text grows past it, the
        ' builder enlarges itself and the result stays the same.
        Dim builder As New System.Text.StringBuilder(2776)
        ' Fragments are cut at arbitrary character positions, not at token boundaries. For
        ' example, "[BayanModel.Store.TKDevice" here and "s](" on the next append join into
        ' "[BayanModel.Store.TKDevices](". Inserting or trimming text at a seam silently splits an
        ' identifier.
        builder.Append("
    SELECT VALUE -- Constructing TKDevices
        [BayanModel.Store.TKDevice")
        ' The constructor's argument list continues across the following appends in the store
        ' type's property order. For example, "T1.TKDevices_DeviceT" and "ypeCode" on the next
        ' line join into T1.TKDevices_DeviceTypeCode.
        builder.Append("s](T1.TKDevices_ClusterCode, T1.TKDevices_DeviceNumber, T1.TKDevices_DeviceName,")
        builder.Append(" T1.TKDevices_DeviceNameAlternate, T1.TKDevices_LocationID, T1.TKDevices_DeviceT")
        builder.Append("ypeCode, T1.TKDevices_DirectionCode, T1.TKDevices_RevDir1, T1.TKDevices_RevDir2,")
        builder.Append(" T1.TKDevices_RevDir3, T1.TKDevices_IPAddress, T1.TKDevices_TerminalNumber, T1.T")
        ' ForEntry, ForAccess, ForTK and ForCafeteriaAccess sit together in the argument list, so
        ' their relative positions must match the store type's declaration.
        builder.Append("KDevices_ForEntry, T1.TKDevices_ForAccess, T1.TKDevices_ForTK, T1.TKDevices_ForC")
        builder.Append("afeteriaAccess, T1.TKDevices_UseLeaveKeys, T1.TKDevices_Active, T1.TKDevices_Exi")
        builder.Append("tDeviceNumber, T1.TKDevices_MessageTime, T1.TKDevices_LockOpenTime, T1.TKDevices")
        builder.Append("_Magnetic, T1.TKDevices_ClockWait, T1.TKDevices_TotalRecordLength, T1.TKDevices_")
        builder.Append("TKRecordPosition, T1.TKDevices_TKRecordLength, T1.TKDevices_TKCommonRecord, T1.T")
        builder.Append("KDevices_TKDrive, T1.TKDevices_PrinterName, T1.TKDevices_UserName, T1.TKDevices_")
        ' This fragment closes the constructor's argument list, then opens the inner subquery with
        ' FROM ( and SELECT. Its trailing indentation flows into the next fragment's leading
        ' spaces.
        builder.Append("UserPassword, T1.TKDevices_TKInterfaceID)
    FROM (
        SELECT 
        ")
        ' The inner select list starts here. Each entry renames T.Column to TKDevices_Column; for
        ' example, "T.Lo" ending a later fragment and "cationID AS TKDevices_De" starting the next
        ' join into T.LocationID AS TKDevices_LocationID.
        builder.Append("    T.ClusterCode AS TKDevices_ClusterCode, 
            T.DeviceNumber AS TKDe")
        builder.Append("vices_DeviceNumber, 
            T.DeviceName AS TKDevices_DeviceName, 
      ")
        builder.Append("      T.DeviceNameAlternate AS TKDevices_DeviceNameAlternate, 
            T.Lo")
        builder.Append("cationID AS TKDevices_LocationID, 
            T.DeviceTypeCode AS TKDevices_De")
        builder.Append("viceTypeCode, 
            T.DirectionCode AS TKDevices_DirectionCode, 
      ")
        builder.Append("      T.RevDir1 AS TKDevices_RevDir1, 
            T.RevDir2 AS TKDevices_RevDi")
        builder.Append("r2, 
            T.RevDir3 AS TKDevices_RevDir3, 
            T.IPAddress AS T")
        builder.Append("KDevices_IPAddress, 
            T.TerminalNumber AS TKDevices_TerminalNumber, ")
        ' The fragment opens with a line break, so the comma that ends the previous fragment is
        ' followed by a new line before T.ForEntry.
        builder.Append("
            T.ForEntry AS TKDevices_ForEntry, 
            T.ForAccess AS TKD")
        builder.Append("evices_ForAccess, 
            T.ForTK AS TKDevices_ForTK, 
            T.ForC")
        builder.Append("afeteriaAccess AS TKDevices_ForCafeteriaAccess, 
            T.UseLeaveKeys AS ")
        builder.Append("TKDevices_UseLeaveKeys, 
            T.Active AS TKDevices_Active, 
          ")
        builder.Append("  T.ExitDeviceNumber AS TKDevices_ExitDeviceNumber, 
            T.MessageTime ")
        builder.Append("AS TKDevices_MessageTime, 
            T.LockOpenTime AS TKDevices_LockOpenTime")
        ' Leading ", " closes the LockOpenTime entry begun in the previous fragment, so a new
        ' column inserted at this seam needs its own separating comma.
        builder.Append(", 
            T.Magnetic AS TKDevices_Magnetic, 
            T.ClockWait AS T")
        builder.Append("KDevices_ClockWait, 
            T.TotalRecordLength AS TKDevices_TotalRecordLe")
        builder.Append("ngth, 
            T.TKRecordPosition AS TKDevices_TKRecordPosition, 
        ")
        builder.Append("    T.TKRecordLength AS TKDevices_TKRecordLength, 
            T.TKCommonRecord")
        builder.Append(" AS TKDevices_TKCommonRecord, 
            T.TKDrive AS TKDevices_TKDrive, 
  ")
        builder.Append("          T.PrinterName AS TKDevices_PrinterName, 
            T.UserName AS TK")
        ' UserName and UserPassword are projected exactly like every other column, with no
        ' transformation of their values.
        builder.Append("Devices_UserName, 
            T.UserPassword AS TKDevices_UserPassword, 
    ")
        ' TKInterfaceID is the last aliased column, followed by the constant _from0. A column
        ' added after it needs a comma inserted before True.
        builder.Append("        T.TKInterfaceID AS TKDevices_TKInterfaceID, 
            True AS _from0")
        ' The subquery alias T1 is what the outer constructor's T1.TKDevices_* references resolve
        ' against, so it must match those prefixes.
        builder.Append("
        FROM BayanEntities.TKDevices AS T
    ) AS T1")
        ' ToString joins every fragment into one query string, which is paired with the key
        ' BayanModelStoreContainer.TKDevices in the same way the literal-based views are.
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKDevices", builder.ToString)
        Return result
    End Function

    ''' <summary>
    ''' TKDeviceTypes carries three columns, with a single DeviceTypeName and no alternate-name
    ''' column, unlike most of the lookup views that follow.
    ''' </summary>
    Private Function GetView215() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKDeviceTypes", _
"
    SELECT VALUE -- Constructing TKDeviceTypes
        [BayanModel.Store.TKDeviceTypes](T1.TKDeviceTypes_ClusterCode, T1.TKDeviceTypes_DeviceTypeCode, T1.TKDeviceTypes_DeviceTypeName)
    FROM (
        SELECT 
            T.ClusterCode AS TKDeviceTypes_ClusterCode, 
            T.DeviceTypeCode AS TKDeviceTypes_DeviceTypeCode, 
            T.DeviceTypeName AS TKDeviceTypes_DeviceTypeName, 
            True AS _from0
        FROM BayanEntities.TKDeviceTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' TKDirections follows the common lookup pattern of cluster, code, name and alternate name,
    ''' copied one-to-one.
    ''' </summary>
    Private Function GetView216() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKDirections", _
"
    SELECT VALUE -- Constructing TKDirections
        [BayanModel.Store.TKDirections](T1.TKDirections_ClusterCode, T1.TKDirections_DirectionCode, T1.TKDirections_DirectionName, T1.TKDirections_DirectionNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TKDirections_ClusterCode, 
            T.DirectionCode AS TKDirections_DirectionCode, 
            T.DirectionName AS TKDirections_DirectionName, 
            T.DirectionNameAlternate AS TKDirections_DirectionNameAlternate, 
            True AS _from0
        FROM BayanEntities.TKDirections AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' TKLocationProperties pairs a LocationID with a PropertyCode under a ClusterCode. It has only
    ''' three columns and no name fields.
    ''' </summary>
    Private Function GetView217() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKLocationProperties", _
"
    SELECT VALUE -- Constructing TKLocationProperties
        [BayanModel.Store.TKLocationProperties](T1.TKLocationProperties_ClusterCode, T1.TKLocationProperties_LocationID, T1.TKLocationProperties_PropertyCode)
    FROM (
        SELECT 
            T.ClusterCode AS TKLocationProperties_ClusterCode, 
            T.LocationID AS TKLocationProperties_LocationID, 
            T.PropertyCode AS TKLocationProperties_PropertyCode, 
            True AS _from0
        FROM BayanEntities.TKLocationProperties AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' TKLocations has ten columns. Besides names, it carries database server, database name, login
    ''' name, login password, master IP address and port. All of them are passed through unchanged,
    ''' in the argument order shown.
    ''' </summary>
    Private Function GetView218() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKLocations", _
"
    SELECT VALUE -- Constructing TKLocations
        [BayanModel.Store.TKLocations](T1.TKLocations_ClusterCode, T1.TKLocations_LocationID, T1.TKLocations_LocationName, T1.TKLocations_LocationNameAlternate, T1.TKLocations_DatabaseServerName, T1.TKLocations_DatabaseName, T1.TKLocations_DatabaseLoginName, T1.TKLocations_DatabaseLoginPassword, T1.TKLocations_MasterIPAddress, T1.TKLocations_MasterIPPortNumber)
    FROM (
        SELECT 
            T.ClusterCode AS TKLocations_ClusterCode, 
            T.LocationID AS TKLocations_LocationID, 
            T.LocationName AS TKLocations_LocationName, 
            T.LocationNameAlternate AS TKLocations_LocationNameAlternate, 
            T.DatabaseServerName AS TKLocations_DatabaseServerName, 
            T.DatabaseName AS TKLocations_DatabaseName, 
            T.DatabaseLoginName AS TKLocations_DatabaseLoginName, 
            T.DatabaseLoginPassword AS TKLocations_DatabaseLoginPassword, 
            T.MasterIPAddress AS TKLocations_MasterIPAddress, 
            T.MasterIPPortNumber AS TKLocations_MasterIPPortNumber, 
            True AS _from0
        FROM BayanEntities.TKLocations AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' TKTransTypes uses the standard four-column lookup layout of cluster, code, name and
    ''' alternate name.
    ''' </summary>
    Private Function GetView219() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.TKTransTypes", _
"
    SELECT VALUE -- Constructing TKTransTypes
        [BayanModel.Store.TKTransTypes](T1.TKTransTypes_ClusterCode, T1.TKTransTypes_TransTypeCode, T1.TKTransTypes_TransTypeName, T1.TKTransTypes_TransTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TKTransTypes_ClusterCode, 
            T.TransTypeCode AS TKTransTypes_TransTypeCode, 
            T.TransTypeName AS TKTransTypes_TransTypeName, 
            T.TransTypeNameAlternate AS TKTransTypes_TransTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.TKTransTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' BayanSystems adds ShowInUserSystems as a fifth argument after the name pair. A change to
    ''' that column's position in the store type must be mirrored in this argument list.
    ''' </summary>
    Private Function GetView220() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.BayanSystems", _
"
    SELECT VALUE -- Constructing BayanSystems
        [BayanModel.Store.BayanSystems](T1.BayanSystems_ClusterCode, T1.BayanSystems_SystemCode, T1.BayanSystems_SystemName, T1.BayanSystems_SystemNameAlternate, T1.BayanSystems_ShowInUserSystems)
    FROM (
        SELECT 
            T.ClusterCode AS BayanSystems_ClusterCode, 
            T.SystemCode AS BayanSystems_SystemCode, 
            T.SystemName AS BayanSystems_SystemName, 
            T.SystemNameAlternate AS BayanSystems_SystemNameAlternate, 
            T.ShowInUserSystems AS BayanSystems_ShowInUserSystems, 
            True AS _from0
        FROM BayanEntities.BayanSystems AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' BloodTypes is the smallest view here, with just ClusterCode and BloodTypeCode. The
    ''' constructor therefore takes two arguments.
    ''' </summary>
    Private Function GetView221() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.BloodTypes", _
"
    SELECT VALUE -- Constructing BloodTypes
        [BayanModel.Store.BloodTypes](T1.BloodTypes_ClusterCode, T1.BloodTypes_BloodTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS BloodTypes_ClusterCode, 
            T.BloodTypeCode AS BloodTypes_BloodTypeCode, 
            True AS _from0
        FROM BayanEntities.BloodTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' BOVouchTypes keeps the four-column lookup layout. Its code column is VouchTypeCode, not a
    ''' name derived from the set name.
    ''' </summary>
    Private Function GetView222() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.BOVouchTypes", _
"
    SELECT VALUE -- Constructing BOVouchTypes
        [BayanModel.Store.BOVouchTypes](T1.BOVouchTypes_ClusterCode, T1.BOVouchTypes_VouchTypeCode, T1.BOVouchTypes_VouchTypeName, T1.BOVouchTypes_VouchTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS BOVouchTypes_ClusterCode, 
            T.VouchTypeCode AS BOVouchTypes_VouchTypeCode, 
            T.VouchTypeName AS BOVouchTypes_VouchTypeName, 
            T.VouchTypeNameAlternate AS BOVouchTypes_VouchTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.BOVouchTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' DependantRelations copies the relation code, name and alternate name under ClusterCode,
    ''' spelled exactly as the conceptual set spells them.
    ''' </summary>
    Private Function GetView223() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.DependantRelations", _
"
    SELECT VALUE -- Constructing DependantRelations
        [BayanModel.Store.DependantRelations](T1.DependantRelations_ClusterCode, T1.DependantRelations_DependantRelationCode, T1.DependantRelations_DependantRelationName, T1.DependantRelations_DependantRelationNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS DependantRelations_ClusterCode, 
            T.DependantRelationCode AS DependantRelations_DependantRelationCode, 
            T.DependantRelationName AS DependantRelations_DependantRelationName, 
            T.DependantRelationNameAlternate AS DependantRelations_DependantRelationNameAlternate, 
            True AS _from0
        FROM BayanEntities.DependantRelations AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' VacationCostModes names its columns CostModeCode, CostModeName and CostModeNameAlternate,
    ''' without the Vacation prefix. Only the alias adds the set prefix, for example
    ''' VacationCostModes_CostModeCode.
    ''' </summary>
    Private Function GetView224() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationCostModes", _
"
    SELECT VALUE -- Constructing VacationCostModes
        [BayanModel.Store.VacationCostModes](T1.VacationCostModes_ClusterCode, T1.VacationCostModes_CostModeCode, T1.VacationCostModes_CostModeName, T1.VacationCostModes_CostModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS VacationCostModes_ClusterCode, 
            T.CostModeCode AS VacationCostModes_CostModeCode, 
            T.CostModeName AS VacationCostModes_CostModeName, 
            T.CostModeNameAlternate AS VacationCostModes_CostModeNameAlternate, 
            True AS _from0
        FROM BayanEntities.VacationCostModes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Countries carries seven columns, including NationalityName, its alternate and
    ''' LocalCurrencyCode. All are passed through, and the view does not join to Currencies.
    ''' </summary>
    Private Function GetView225() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Countries", _
"
    SELECT VALUE -- Constructing Countries
        [BayanModel.Store.Countries](T1.Countries_ClusterCode, T1.Countries_CountryCode, T1.Countries_CountryName, T1.Countries_CountryNameAlternate, T1.Countries_NationalityName, T1.Countries_NationalityNameAlternate, T1.Countries_LocalCurrencyCode)
    FROM (
        SELECT 
            T.ClusterCode AS Countries_ClusterCode, 
            T.CountryCode AS Countries_CountryCode, 
            T.CountryName AS Countries_CountryName, 
            T.CountryNameAlternate AS Countries_CountryNameAlternate, 
            T.NationalityName AS Countries_NationalityName, 
            T.NationalityNameAlternate AS Countries_NationalityNameAlternate, 
            T.LocalCurrencyCode AS Countries_LocalCurrencyCode, 
            True AS _from0
        FROM BayanEntities.Countries AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Currencies adds CurrencyDecimals after the name pair. The value is copied as stored, with no
    ''' rounding applied in the view.
    ''' </summary>
    Private Function GetView226() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Currencies", _
"
    SELECT VALUE -- Constructing Currencies
        [BayanModel.Store.Currencies](T1.Currencies_ClusterCode, T1.Currencies_CurrencyCode, T1.Currencies_CurrencyName, T1.Currencies_CurrencyNameAlternate, T1.Currencies_CurrencyDecimals)
    FROM (
        SELECT 
            T.ClusterCode AS Currencies_ClusterCode, 
            T.CurrencyCode AS Currencies_CurrencyCode, 
            T.CurrencyName AS Currencies_CurrencyName, 
            T.CurrencyNameAlternate AS Currencies_CurrencyNameAlternate, 
            T.CurrencyDecimals AS Currencies_CurrencyDecimals, 
            True AS _from0
        FROM BayanEntities.Currencies AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' EmployeeNationalities links an employee, identified by ClusterCode, PropertyCode and
    ''' EmployeeNumber, to a NationalityCode, one store row per conceptual row.
    ''' </summary>
    Private Function GetView227() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeNationalities", _
"
    SELECT VALUE -- Constructing EmployeeNationalities
        [BayanModel.Store.EmployeeNationalities](T1.EmployeeNationalities_ClusterCode, T1.EmployeeNationalities_PropertyCode, T1.EmployeeNationalities_EmployeeNumber, T1.EmployeeNationalities_NationalityCode)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeNationalities_ClusterCode, 
            T.PropertyCode AS EmployeeNationalities_PropertyCode, 
            T.EmployeeNumber AS EmployeeNationalities_EmployeeNumber, 
            T.NationalityCode AS EmployeeNationalities_NationalityCode, 
            True AS _from0
        FROM BayanEntities.EmployeeNationalities AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' DiscrepancyTypes uses an ID column, DiscrepancyTypeID, and ends with Added as a fifth
    ''' argument after the name pair.
    ''' </summary>
    Private Function GetView228() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.DiscrepancyTypes", _
"
    SELECT VALUE -- Constructing DiscrepancyTypes
        [BayanModel.Store.DiscrepancyTypes](T1.DiscrepancyTypes_ClusterCode, T1.DiscrepancyTypes_DiscrepancyTypeID, T1.DiscrepancyTypes_DiscrepancyTypeName, T1.DiscrepancyTypes_DiscrepancyTypeNameAlternate, T1.DiscrepancyTypes_Added)
    FROM (
        SELECT 
            T.ClusterCode AS DiscrepancyTypes_ClusterCode, 
            T.DiscrepancyTypeID AS DiscrepancyTypes_DiscrepancyTypeID, 
            T.DiscrepancyTypeName AS DiscrepancyTypes_DiscrepancyTypeName, 
            T.DiscrepancyTypeNameAlternate AS DiscrepancyTypes_DiscrepancyTypeNameAlternate, 
            T.Added AS DiscrepancyTypes_Added, 
            True AS _from0
        FROM BayanEntities.DiscrepancyTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' EmployeeStates follows the four-column lookup layout with EmployeeStateCode as its code
    ''' column.
    ''' </summary>
    Private Function GetView229() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeStates", _
"
    SELECT VALUE -- Constructing EmployeeStates
        [BayanModel.Store.EmployeeStates](T1.EmployeeStates_ClusterCode, T1.EmployeeStates_EmployeeStateCode, T1.EmployeeStates_EmployeeStateName, T1.EmployeeStates_EmployeeStateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeStates_ClusterCode, 
            T.EmployeeStateCode AS EmployeeStates_EmployeeStateCode, 
            T.EmployeeStateName AS EmployeeStates_EmployeeStateName, 
            T.EmployeeStateNameAlternate AS EmployeeStates_EmployeeStateNameAlternate, 
            True AS _from0
        FROM BayanEntities.EmployeeStates AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' ExternalInterfaceTypes names its columns InterfaceTypeCode, InterfaceTypeName and
    ''' InterfaceTypeNameAlternate, without the External prefix. The alias then prefixes them with
    ''' the full set name.
    ''' </summary>
    Private Function GetView230() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ExternalInterfaceTypes", _
"
    SELECT VALUE -- Constructing ExternalInterfaceTypes
        [BayanModel.Store.ExternalInterfaceTypes](T1.ExternalInterfaceTypes_ClusterCode, T1.ExternalInterfaceTypes_InterfaceTypeCode, T1.ExternalInterfaceTypes_InterfaceTypeName, T1.ExternalInterfaceTypes_InterfaceTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS ExternalInterfaceTypes_ClusterCode, 
            T.InterfaceTypeCode AS ExternalInterfaceTypes_InterfaceTypeCode, 
            T.InterfaceTypeName AS ExternalInterfaceTypes_InterfaceTypeName, 
            T.InterfaceTypeNameAlternate AS ExternalInterfaceTypes_InterfaceTypeNameAlternate, 
            True AS _from0
        FROM BayanEntities.ExternalInterfaceTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Genders is the last view here and uses the same four-column lookup layout: ClusterCode,
    ''' GenderCode, GenderName and GenderNameAlternate.
    ''' </summary>
    Private Function GetView231() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Genders", _
"
    SELECT VALUE -- Constructing Genders
        [BayanModel.Store.Genders](T1.Genders_ClusterCode, T1.Genders_GenderCode, T1.Genders_GenderName, T1.Genders_GenderNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS Genders_ClusterCode, 
            T.GenderCode AS Genders_GenderCode, 
            T.GenderName AS Genders_GenderName, 
            T.GenderNameAlternate AS Genders_GenderNameAlternate, 
            True AS _from0
        FROM BayanEntities.Genders AS T
    ) AS T1")
        Return result
    End Function

End Class
End Namespace
