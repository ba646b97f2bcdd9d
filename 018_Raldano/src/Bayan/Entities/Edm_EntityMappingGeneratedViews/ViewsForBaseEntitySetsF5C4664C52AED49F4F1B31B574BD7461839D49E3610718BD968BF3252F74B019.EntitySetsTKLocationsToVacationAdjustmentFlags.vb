' Supplies Entity Framework with ready-made mapping views for 28 entity sets, so that these views
' need not be built from the mapping when the model is first used. Each Private function builds
' one pair from string literals. The key names a set in the BayanEntities container. The value is
' an Entity SQL query that reads the set of the same name in BayanModelStoreContainer and
' constructs BayanModel entities from it. No function keeps state, reads a field or calls another,
' so the functions can be called in any order and any number of times with the same result. Every
' view is a straight projection with no filter, join, DISTINCT or type test, so each store row
' becomes exactly one entity with its column values passed through unchanged.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer
        ''' <summary>
        ''' <para>EdmEntitySet: Name="TKLocations", EntityType: Name="TKLocation"</para>
        ''' </summary>
        Private Function GetView554() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key is the conceptual set name qualified by its container. The value's inner
            ' SELECT renames each store column with a TKLocation_ prefix, and the outer SELECT
            ' VALUE passes the ten renamed columns to the TKLocation constructor. Entity SQL type
            ' constructors bind their arguments by position, so this order has to follow the
            ' property order declared for TKLocation. Swapping two columns of the same type here
            ' would swap their values without any error.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.TKLocations",
                "
    SELECT VALUE -- Constructing TKLocations
        [BayanModel.TKLocation](T1.TKLocation_ClusterCode, T1.TKLocation_LocationID, T1.TKLocation_LocationName, T1.TKLocation_LocationNameAlternate, T1.TKLocation_DatabaseServerName, T1.TKLocation_DatabaseName, T1.TKLocation_DatabaseLoginName, T1.TKLocation_DatabaseLoginPassword, T1.TKLocation_MasterIPAddress, T1.TKLocation_MasterIPPortNumber)
    FROM (
        SELECT 
            T.ClusterCode AS TKLocation_ClusterCode, 
            T.LocationID AS TKLocation_LocationID, 
            T.LocationName AS TKLocation_LocationName, 
            T.LocationNameAlternate AS TKLocation_LocationNameAlternate, 
            T.DatabaseServerName AS TKLocation_DatabaseServerName, 
            T.DatabaseName AS TKLocation_DatabaseName, 
            T.DatabaseLoginName AS TKLocation_DatabaseLoginName, 
            T.DatabaseLoginPassword AS TKLocation_DatabaseLoginPassword, 
            T.MasterIPAddress AS TKLocation_MasterIPAddress, 
            T.MasterIPPortNumber AS TKLocation_MasterIPPortNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.TKLocations AS T
    ) AS T1")
            ' KeyValuePair is a structure, so the caller gets its own copy of the pair. Both
            ' strings are literals, so every call returns the same text.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="TKTransTypes", EntityType: Name="TKTransType"</para>
        ''' </summary>
        Private Function GetView555() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four columns go to the TKTransType constructor in the order ClusterCode,
            ' TransTypeCode, TransTypeName, TransTypeNameAlternate. Because there is no WHERE
            ' clause, a store table of 12 rows yields 12 entities, and an empty table yields an
            ' empty set rather than an error.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.TKTransTypes",
                "
    SELECT VALUE -- Constructing TKTransTypes
        [BayanModel.TKTransType](T1.TKTransType_ClusterCode, T1.TKTransType_TransTypeCode, T1.TKTransType_TransTypeName, T1.TKTransType_TransTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TKTransType_ClusterCode, 
            T.TransTypeCode AS TKTransType_TransTypeCode, 
            T.TransTypeName AS TKTransType_TransTypeName, 
            T.TransTypeNameAlternate AS TKTransType_TransTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.TKTransTypes AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="BayanSystems", EntityType: Name="BayanSystem"</para>
        ''' </summary>
        Private Function GetView556() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' ShowInUserSystems is copied as stored, with no cast or default. The store column's
            ' type therefore has to be one the BayanSystem property accepts, since the view does
            ' no conversion.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.BayanSystems",
                "
    SELECT VALUE -- Constructing BayanSystems
        [BayanModel.BayanSystem](T1.BayanSystem_ClusterCode, T1.BayanSystem_SystemCode, T1.BayanSystem_SystemName, T1.BayanSystem_SystemNameAlternate, T1.BayanSystem_ShowInUserSystems)
    FROM (
        SELECT 
            T.ClusterCode AS BayanSystem_ClusterCode, 
            T.SystemCode AS BayanSystem_SystemCode, 
            T.SystemName AS BayanSystem_SystemName, 
            T.SystemNameAlternate AS BayanSystem_SystemNameAlternate, 
            T.ShowInUserSystems AS BayanSystem_ShowInUserSystems, 
            True AS _from0
        FROM BayanModelStoreContainer.BayanSystems AS T
    ) AS T1")
            ' The pair is returned as built, so the query text reaches the caller unchanged,
            ' including its leading line break and indentation. Entity SQL ignores that
            ' whitespace.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="BloodTypes", EntityType: Name="BloodType"</para>
        ''' </summary>
        Private Function GetView557() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' BloodType is the smallest view in this group, with only two constructor arguments
            ' and no name columns. A store row holding cluster c and code b becomes BloodType(c,
            ' b).
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.BloodTypes",
                "
    SELECT VALUE -- Constructing BloodTypes
        [BayanModel.BloodType](T1.BloodType_ClusterCode, T1.BloodType_BloodTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS BloodType_ClusterCode, 
            T.BloodTypeCode AS BloodType_BloodTypeCode, 
            True AS _from0
        FROM BayanModelStoreContainer.BloodTypes AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="BOVouchTypes", EntityType: Name="BOVouchType"</para>
        ''' </summary>
        Private Function GetView558() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Nothing in the query tests ClusterCode, so rows belonging to every cluster appear in
            ' BOVouchTypes. Any narrowing to one cluster has to be done in the queries written
            ' against the entity set.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.BOVouchTypes",
                "
    SELECT VALUE -- Constructing BOVouchTypes
        [BayanModel.BOVouchType](T1.BOVouchType_ClusterCode, T1.BOVouchType_VouchTypeCode, T1.BOVouchType_VouchTypeName, T1.BOVouchType_VouchTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS BOVouchType_ClusterCode, 
            T.VouchTypeCode AS BOVouchType_VouchTypeCode, 
            T.VouchTypeName AS BOVouchType_VouchTypeName, 
            T.VouchTypeNameAlternate AS BOVouchType_VouchTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.BOVouchTypes AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="DependantRelations", EntityType: Name="DependantRelation"</para>
        ''' </summary>
        Private Function GetView559() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' No COALESCE or default wraps any column. A NULL DependantRelationNameAlternate in
            ' the store reaches the entity as NULL, and the nullability declared for the model
            ' property decides whether that is accepted.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.DependantRelations",
                "
    SELECT VALUE -- Constructing DependantRelations
        [BayanModel.DependantRelation](T1.DependantRelation_ClusterCode, T1.DependantRelation_DependantRelationCode, T1.DependantRelation_DependantRelationName, T1.DependantRelation_DependantRelationNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS DependantRelation_ClusterCode, 
            T.DependantRelationCode AS DependantRelation_DependantRelationCode, 
            T.DependantRelationName AS DependantRelation_DependantRelationName, 
            T.DependantRelationNameAlternate AS DependantRelation_DependantRelationNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.DependantRelations AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="VacationCostModes", EntityType: Name="VacationCostMode"</para>
        ''' </summary>
        Private Function GetView560() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner row carries a constant True as _from0. This query has a single FROM source
            ' and no UNION, so the outer projection builds a VacationCostMode from every inner row
            ' without testing that column.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.VacationCostModes",
                "
    SELECT VALUE -- Constructing VacationCostModes
        [BayanModel.VacationCostMode](T1.VacationCostMode_ClusterCode, T1.VacationCostMode_CostModeCode, T1.VacationCostMode_CostModeName, T1.VacationCostMode_CostModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS VacationCostMode_ClusterCode, 
            T.CostModeCode AS VacationCostMode_CostModeCode, 
            T.CostModeName AS VacationCostMode_CostModeName, 
            T.CostModeNameAlternate AS VacationCostMode_CostModeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.VacationCostModes AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="Countries", EntityType: Name="Country"</para>
        ''' </summary>
        Private Function GetView561() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Country takes seven arguments. LocalCurrencyCode is copied as a plain column, and
            ' the view makes no join to Currencies, so each country row is read on its own.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.Countries",
                "
    SELECT VALUE -- Constructing Countries
        [BayanModel.Country](T1.Country_ClusterCode, T1.Country_CountryCode, T1.Country_CountryName, T1.Country_CountryNameAlternate, T1.Country_NationalityName, T1.Country_NationalityNameAlternate, T1.Country_LocalCurrencyCode)
    FROM (
        SELECT 
            T.ClusterCode AS Country_ClusterCode, 
            T.CountryCode AS Country_CountryCode, 
            T.CountryName AS Country_CountryName, 
            T.CountryNameAlternate AS Country_CountryNameAlternate, 
            T.NationalityName AS Country_NationalityName, 
            T.NationalityNameAlternate AS Country_NationalityNameAlternate, 
            T.LocalCurrencyCode AS Country_LocalCurrencyCode, 
            True AS _from0
        FROM BayanModelStoreContainer.Countries AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="Currencies", EntityType: Name="Currency"</para>
        ''' </summary>
        Private Function GetView562() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' CurrencyDecimals is the fifth argument and is passed through without any range
            ' check. Whatever number is stored for a currency is the number the entity carries.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.Currencies",
                "
    SELECT VALUE -- Constructing Currencies
        [BayanModel.Currency](T1.Currency_ClusterCode, T1.Currency_CurrencyCode, T1.Currency_CurrencyName, T1.Currency_CurrencyNameAlternate, T1.Currency_CurrencyDecimals)
    FROM (
        SELECT 
            T.ClusterCode AS Currency_ClusterCode, 
            T.CurrencyCode AS Currency_CurrencyCode, 
            T.CurrencyName AS Currency_CurrencyName, 
            T.CurrencyNameAlternate AS Currency_CurrencyNameAlternate, 
            T.CurrencyDecimals AS Currency_CurrencyDecimals, 
            True AS _from0
        FROM BayanModelStoreContainer.Currencies AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="EmployeeNationalities", EntityType: Name="EmployeeNationality"</para>
        ''' </summary>
        Private Function GetView563() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor gets cluster, property, employee number and nationality code in that
            ' order, so a store row (c, p, e, n) becomes EmployeeNationality(c, p, e, n). There is
            ' no DISTINCT, so two identical store rows would give two entities.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.EmployeeNationalities",
                "
    SELECT VALUE -- Constructing EmployeeNationalities
        [BayanModel.EmployeeNationality](T1.EmployeeNationality_ClusterCode, T1.EmployeeNationality_PropertyCode, T1.EmployeeNationality_EmployeeNumber, T1.EmployeeNationality_NationalityCode)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeNationality_ClusterCode, 
            T.PropertyCode AS EmployeeNationality_PropertyCode, 
            T.EmployeeNumber AS EmployeeNationality_EmployeeNumber, 
            T.NationalityCode AS EmployeeNationality_NationalityCode, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeNationalities AS T
    ) AS T1")
            ' As with every function here, the pair is built fresh on each call and nothing is
            ' cached in the class.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="DiscrepancyTypes", EntityType: Name="DiscrepancyType"</para>
        ''' </summary>
        Private Function GetView564() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Added is the fifth argument, after the two name columns. Adding another store column
            ' to DiscrepancyType means adding it to both SELECT lists in the position its model
            ' property holds.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.DiscrepancyTypes",
                "
    SELECT VALUE -- Constructing DiscrepancyTypes
        [BayanModel.DiscrepancyType](T1.DiscrepancyType_ClusterCode, T1.DiscrepancyType_DiscrepancyTypeID, T1.DiscrepancyType_DiscrepancyTypeName, T1.DiscrepancyType_DiscrepancyTypeNameAlternate, T1.DiscrepancyType_Added)
    FROM (
        SELECT 
            T.ClusterCode AS DiscrepancyType_ClusterCode, 
            T.DiscrepancyTypeID AS DiscrepancyType_DiscrepancyTypeID, 
            T.DiscrepancyTypeName AS DiscrepancyType_DiscrepancyTypeName, 
            T.DiscrepancyTypeNameAlternate AS DiscrepancyType_DiscrepancyTypeNameAlternate, 
            T.Added AS DiscrepancyType_Added, 
            True AS _from0
        FROM BayanModelStoreContainer.DiscrepancyTypes AS T
    ) AS T1")
            ' The return is a copy of the local structure. Changing the query means editing the
            ' literal above, because nothing else in this class feeds into it.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="EmployeeStates", EntityType: Name="EmployeeState"</para>
        ''' </summary>
        Private Function GetView565() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The inner aliases carry the type-name prefix while the T.Column side keeps the store
            ' name. If a store column is renamed, only the T. reference has to change; the alias
            ' and the constructor reference stay the same.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.EmployeeStates",
                "
    SELECT VALUE -- Constructing EmployeeStates
        [BayanModel.EmployeeState](T1.EmployeeState_ClusterCode, T1.EmployeeState_EmployeeStateCode, T1.EmployeeState_EmployeeStateName, T1.EmployeeState_EmployeeStateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeState_ClusterCode, 
            T.EmployeeStateCode AS EmployeeState_EmployeeStateCode, 
            T.EmployeeStateName AS EmployeeState_EmployeeStateName, 
            T.EmployeeStateNameAlternate AS EmployeeState_EmployeeStateNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeStates AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="ExternalInterfaceTypes", EntityType: Name="ExternalInterfaceType"</para>
        ''' </summary>
        Private Function GetView566() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The text after -- on the SELECT VALUE line is an Entity SQL comment and is ignored
            ' by the parser. The alias T names the store set inside the subquery, and T1 names the
            ' subquery for the outer projection.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.ExternalInterfaceTypes",
                "
    SELECT VALUE -- Constructing ExternalInterfaceTypes
        [BayanModel.ExternalInterfaceType](T1.ExternalInterfaceType_ClusterCode, T1.ExternalInterfaceType_InterfaceTypeCode, T1.ExternalInterfaceType_InterfaceTypeName, T1.ExternalInterfaceType_InterfaceTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS ExternalInterfaceType_ClusterCode, 
            T.InterfaceTypeCode AS ExternalInterfaceType_InterfaceTypeCode, 
            T.InterfaceTypeName AS ExternalInterfaceType_InterfaceTypeName, 
            T.InterfaceTypeNameAlternate AS ExternalInterfaceType_InterfaceTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.ExternalInterfaceTypes AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="Genders", EntityType: Name="Gender"</para>
        ''' </summary>
        Private Function GetView567() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key has to spell the container and set name exactly as the conceptual model
            ' does, since that name is what the view is matched to. Genders appears in both
            ' containers here, but only the key refers to BayanEntities.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.Genders",
                "
    SELECT VALUE -- Constructing Genders
        [BayanModel.Gender](T1.Gender_ClusterCode, T1.Gender_GenderCode, T1.Gender_GenderName, T1.Gender_GenderNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS Gender_ClusterCode, 
            T.GenderCode AS Gender_GenderCode, 
            T.GenderName AS Gender_GenderName, 
            T.GenderNameAlternate AS Gender_GenderNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.Genders AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="MaritalStates", EntityType: Name="MaritalState"</para>
        ''' </summary>
        Private Function GetView568() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' MaritalState takes six arguments in the order NameM, NameF, AlternateM, AlternateF.
            ' This groups the two plain names before the two alternates instead of pairing each
            ' name with its alternate, and the inner SELECT lists them in the same order.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.MaritalStates",
                "
    SELECT VALUE -- Constructing MaritalStates
        [BayanModel.MaritalState](T1.MaritalState_ClusterCode, T1.MaritalState_MaritalStateCode, T1.MaritalState_MaritalStateNameM, T1.MaritalState_MaritalStateNameF, T1.MaritalState_MaritalStateNameAlternateM, T1.MaritalState_MaritalStateNameAlternateF)
    FROM (
        SELECT 
            T.ClusterCode AS MaritalState_ClusterCode, 
            T.MaritalStateCode AS MaritalState_MaritalStateCode, 
            T.MaritalStateNameM AS MaritalState_MaritalStateNameM, 
            T.MaritalStateNameF AS MaritalState_MaritalStateNameF, 
            T.MaritalStateNameAlternateM AS MaritalState_MaritalStateNameAlternateM, 
            T.MaritalStateNameAlternateF AS MaritalState_MaritalStateNameAlternateF, 
            True AS _from0
        FROM BayanModelStoreContainer.MaritalStates AS T
    ) AS T1")
            ' The literal spans several source lines, and the line breaks inside it become part of
            ' the returned string.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="MonthDaysModes", EntityType: Name="MonthDaysMode"</para>
        ''' </summary>
        Private Function GetView569() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The square brackets around BayanModel.MonthDaysMode mark it as an escaped Entity SQL
            ' identifier. The dotted name therefore refers to the namespace-qualified entity type.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.MonthDaysModes",
                "
    SELECT VALUE -- Constructing MonthDaysModes
        [BayanModel.MonthDaysMode](T1.MonthDaysMode_ClusterCode, T1.MonthDaysMode_MonthDaysModeCode, T1.MonthDaysMode_MonthDaysModeName, T1.MonthDaysMode_MonthDaysModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS MonthDaysMode_ClusterCode, 
            T.MonthDaysModeCode AS MonthDaysMode_MonthDaysModeCode, 
            T.MonthDaysModeName AS MonthDaysMode_MonthDaysModeName, 
            T.MonthDaysModeNameAlternate AS MonthDaysMode_MonthDaysModeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthDaysModes AS T
    ) AS T1")
            ' The pair goes back by value with the same two literals on every call.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="PayrollCalculationModes", EntityType: Name="PayrollCalculationMode"</para>
        ''' </summary>
        Private Function GetView570() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The identifying column here is CalculationModeID, not a Code column. The view copies
            ' whichever column the store has, so the ID and Code naming simply follows each table.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.PayrollCalculationModes",
                "
    SELECT VALUE -- Constructing PayrollCalculationModes
        [BayanModel.PayrollCalculationMode](T1.PayrollCalculationMode_ClusterCode, T1.PayrollCalculationMode_CalculationModeID, T1.PayrollCalculationMode_CalculationModeName, T1.PayrollCalculationMode_CalculationModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS PayrollCalculationMode_ClusterCode, 
            T.CalculationModeID AS PayrollCalculationMode_CalculationModeID, 
            T.CalculationModeName AS PayrollCalculationMode_CalculationModeName, 
            T.CalculationModeNameAlternate AS PayrollCalculationMode_CalculationModeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.PayrollCalculationModes AS T
    ) AS T1")
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="PropertySignificantAllowances", EntityType: Name="PropertySignificantAllowance"</para>
        ''' </summary>
        Private Function GetView571() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Each row ties a PropertyCode to an AllowanceKey and an AllowanceCode. The view does
            ' not join to SignificantAllowances, so a key with no matching allowance still yields
            ' an entity.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.PropertySignificantAllowances",
                "
    SELECT VALUE -- Constructing PropertySignificantAllowances
        [BayanModel.PropertySignificantAllowance](T1.PropertySignificantAllowance_ClusterCode, T1.PropertySignificantAllowance_PropertyCode, T1.PropertySignificantAllowance_AllowanceKey, T1.PropertySignificantAllowance_AllowanceCode)
    FROM (
        SELECT 
            T.ClusterCode AS PropertySignificantAllowance_ClusterCode, 
            T.PropertyCode AS PropertySignificantAllowance_PropertyCode, 
            T.AllowanceKey AS PropertySignificantAllowance_AllowanceKey, 
            T.AllowanceCode AS PropertySignificantAllowance_AllowanceCode, 
            True AS _from0
        FROM BayanModelStoreContainer.PropertySignificantAllowances AS T
    ) AS T1")
            ' The return carries the finished pair, and the function does no other work.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="PropertySignificantDeductions", EntityType: Name="PropertySignificantDeduction"</para>
        ''' </summary>
        Private Function GetView572() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This view follows the same shape as the allowance view above, with DeductionKey and
            ' DeductionCode in the third and fourth positions. As there, no join checks the key
            ' against SignificantDeductions.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.PropertySignificantDeductions",
                "
    SELECT VALUE -- Constructing PropertySignificantDeductions
        [BayanModel.PropertySignificantDeduction](T1.PropertySignificantDeduction_ClusterCode, T1.PropertySignificantDeduction_PropertyCode, T1.PropertySignificantDeduction_DeductionKey, T1.PropertySignificantDeduction_DeductionCode)
    FROM (
        SELECT 
            T.ClusterCode AS PropertySignificantDeduction_ClusterCode, 
            T.PropertyCode AS PropertySignificantDeduction_PropertyCode, 
            T.DeductionKey AS PropertySignificantDeduction_DeductionKey, 
            T.DeductionCode AS PropertySignificantDeduction_DeductionCode, 
            True AS _from0
        FROM BayanModelStoreContainer.PropertySignificantDeductions AS T
    ) AS T1")
            ' A copy of the structure is returned. A caller changing its copy cannot affect later
            ' calls.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="SignificantAllowances", EntityType: Name="SignificantAllowance"</para>
        ''' </summary>
        Private Function GetView573() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' AllowanceKey has the same column name as in PropertySignificantAllowances. This view
            ' reads only its own set, though, so nothing here relates the two tables.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.SignificantAllowances",
                "
    SELECT VALUE -- Constructing SignificantAllowances
        [BayanModel.SignificantAllowance](T1.SignificantAllowance_ClusterCode, T1.SignificantAllowance_AllowanceKey, T1.SignificantAllowance_AllowanceDescription, T1.SignificantAllowance_AllowanceDescriptionAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SignificantAllowance_ClusterCode, 
            T.AllowanceKey AS SignificantAllowance_AllowanceKey, 
            T.AllowanceDescription AS SignificantAllowance_AllowanceDescription, 
            T.AllowanceDescriptionAlternate AS SignificantAllowance_AllowanceDescriptionAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.SignificantAllowances AS T
    ) AS T1")
            ' The same literals come back on every call, so holding on to an earlier result is
            ' equivalent to calling again.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="SignificantDeductions", EntityType: Name="SignificantDeduction"</para>
        ''' </summary>
        Private Function GetView574() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The third and fourth arguments are description columns rather than name columns.
            ' They are still passed positionally, after ClusterCode and DeductionKey.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.SignificantDeductions",
                "
    SELECT VALUE -- Constructing SignificantDeductions
        [BayanModel.SignificantDeduction](T1.SignificantDeduction_ClusterCode, T1.SignificantDeduction_DeductionKey, T1.SignificantDeduction_DeductionDescription, T1.SignificantDeduction_DeductionDescriptionAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SignificantDeduction_ClusterCode, 
            T.DeductionKey AS SignificantDeduction_DeductionKey, 
            T.DeductionDescription AS SignificantDeduction_DeductionDescription, 
            T.DeductionDescriptionAlternate AS SignificantDeduction_DeductionDescriptionAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.SignificantDeductions AS T
    ) AS T1")
            ' The returned pair maps BayanEntities.SignificantDeductions to the query built above.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="Designations", EntityType: Name="Designation"</para>
        ''' </summary>
        Private Function GetView575() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' With no filter and no DISTINCT, a Designations table of 40 rows becomes 40
            ' Designation entities, one per row, each holding that row's four values.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.Designations",
                "
    SELECT VALUE -- Constructing Designations
        [BayanModel.Designation](T1.Designation_ClusterCode, T1.Designation_DesignationID, T1.Designation_DesignationName, T1.Designation_DesignationNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS Designation_ClusterCode, 
            T.DesignationID AS Designation_DesignationID, 
            T.DesignationName AS Designation_DesignationName, 
            T.DesignationNameAlternate AS Designation_DesignationNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.Designations AS T
    ) AS T1")
            ' The structure is returned by value once construction is complete.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="OvertimeCompensationMethods", EntityType: Name="OvertimeCompensationMethod"</para>
        ''' </summary>
        Private Function GetView576() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' CompensationMethodID is the second constructor argument and is copied from the store
            ' column without conversion, as are the two names that follow it.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.OvertimeCompensationMethods",
                "
    SELECT VALUE -- Constructing OvertimeCompensationMethods
        [BayanModel.OvertimeCompensationMethod](T1.OvertimeCompensationMethod_ClusterCode, T1.OvertimeCompensationMethod_CompensationMethodID, T1.OvertimeCompensationMethod_CompensationMethodName, T1.OvertimeCompensationMethod_CompensationMethodNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS OvertimeCompensationMethod_ClusterCode, 
            T.CompensationMethodID AS OvertimeCompensationMethod_CompensationMethodID, 
            T.CompensationMethodName AS OvertimeCompensationMethod_CompensationMethodName, 
            T.CompensationMethodNameAlternate AS OvertimeCompensationMethod_CompensationMethodNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.OvertimeCompensationMethods AS T
    ) AS T1")
            ' The function reads no instance state, so its result does not depend on when or how
            ' often it is called.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="SystemCollectionTypes", EntityType: Name="SystemCollectionType"</para>
        ''' </summary>
        Private Function GetView577() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The four columns go through in the order ClusterCode, CollectionTypeID,
            ' CollectionTypeName, CollectionTypeNameAlternate. An empty store table gives an empty
            ' SystemCollectionTypes set.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.SystemCollectionTypes",
                "
    SELECT VALUE -- Constructing SystemCollectionTypes
        [BayanModel.SystemCollectionType](T1.SystemCollectionType_ClusterCode, T1.SystemCollectionType_CollectionTypeID, T1.SystemCollectionType_CollectionTypeName, T1.SystemCollectionType_CollectionTypeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionType_ClusterCode, 
            T.CollectionTypeID AS SystemCollectionType_CollectionTypeID, 
            T.CollectionTypeName AS SystemCollectionType_CollectionTypeName, 
            T.CollectionTypeNameAlternate AS SystemCollectionType_CollectionTypeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionTypes AS T
    ) AS T1")
            ' The pair is returned unchanged from the literals above.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="SystemCollectionWFRequestIndirectActors", EntityType: Name="SystemCollectionWFRequestIndirectActor"</para>
        ''' </summary>
        Private Function GetView578() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' This view has three identifier columns and no name columns. Several indirect actors
            ' for one CollectionID appear as separate entities, one per store row.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.SystemCollectionWFRequestIndirectActors",
                "
    SELECT VALUE -- Constructing SystemCollectionWFRequestIndirectActors
        [BayanModel.SystemCollectionWFRequestIndirectActor](T1.SystemCollectionWFRequestIndirectActor_ClusterCode, T1.SystemCollectionWFRequestIndirectActor_CollectionID, T1.SystemCollectionWFRequestIndirectActor_IndirectActorID)
    FROM (
        SELECT 
            T.ClusterCode AS SystemCollectionWFRequestIndirectActor_ClusterCode, 
            T.CollectionID AS SystemCollectionWFRequestIndirectActor_CollectionID, 
            T.IndirectActorID AS SystemCollectionWFRequestIndirectActor_IndirectActorID, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemCollectionWFRequestIndirectActors AS T
    ) AS T1")
            ' A structure copy is returned, so the caller owns its result.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="SystemLanguages", EntityType: Name="SystemLanguage"</para>
        ''' </summary>
        Private Function GetView579() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' UICultureCode and RightToLeft are copied verbatim. The view neither checks that the
            ' culture code is valid nor converts the RightToLeft value.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.SystemLanguages",
                "
    SELECT VALUE -- Constructing SystemLanguages
        [BayanModel.SystemLanguage](T1.SystemLanguage_ClusterCode, T1.SystemLanguage_LanguageCode, T1.SystemLanguage_LanguageName, T1.SystemLanguage_UICultureCode, T1.SystemLanguage_RightToLeft)
    FROM (
        SELECT 
            T.ClusterCode AS SystemLanguage_ClusterCode, 
            T.LanguageCode AS SystemLanguage_LanguageCode, 
            T.LanguageName AS SystemLanguage_LanguageName, 
            T.UICultureCode AS SystemLanguage_UICultureCode, 
            T.RightToLeft AS SystemLanguage_RightToLeft, 
            True AS _from0
        FROM BayanModelStoreContainer.SystemLanguages AS T
    ) AS T1")
            ' The return hands back the pair for BayanEntities.SystemLanguages.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="TKShiftModes", EntityType: Name="TKShiftMode"</para>
        ''' </summary>
        Private Function GetView580() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' TKShiftMode has the same four-column code, name and alternate shape as most lookup
            ' sets here. A column added to the type must appear in both SELECT lists at its
            ' declared position.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.TKShiftModes",
                "
    SELECT VALUE -- Constructing TKShiftModes
        [BayanModel.TKShiftMode](T1.TKShiftMode_ClusterCode, T1.TKShiftMode_ShiftModeCode, T1.TKShiftMode_ShiftModeName, T1.TKShiftMode_ShiftModeNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS TKShiftMode_ClusterCode, 
            T.ShiftModeCode AS TKShiftMode_ShiftModeCode, 
            T.ShiftModeName AS TKShiftMode_ShiftModeName, 
            T.ShiftModeNameAlternate AS TKShiftMode_ShiftModeNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.TKShiftModes AS T
    ) AS T1")
            ' The literals make the result identical across calls.
            Return result
        End Function
        ''' <summary>
        ''' <para>EdmEntitySet: Name="VacationAdjustmentFlags", EntityType: Name="VacationAdjustmentFlag"</para>
        ''' </summary>
        Private Function GetView581() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The constructor takes ClusterCode, AdjustmentFlag, FlagDescription and Source.
            ' Source is the fourth value and is copied like the others, with no condition on what
            ' it holds.
            Dim result As New System.Collections.Generic.KeyValuePair(Of String, String)(
                "BayanEntities.VacationAdjustmentFlags",
                "
    SELECT VALUE -- Constructing VacationAdjustmentFlags
        [BayanModel.VacationAdjustmentFlag](T1.VacationAdjustmentFlag_ClusterCode, T1.VacationAdjustmentFlag_AdjustmentFlag, T1.VacationAdjustmentFlag_FlagDescription, T1.VacationAdjustmentFlag_Source)
    FROM (
        SELECT 
            T.ClusterCode AS VacationAdjustmentFlag_ClusterCode, 
            T.AdjustmentFlag AS VacationAdjustmentFlag_AdjustmentFlag, 
            T.FlagDescription AS VacationAdjustmentFlag_FlagDescription, 
            T.Source AS VacationAdjustmentFlag_Source, 
            True AS _from0
        FROM BayanModelStoreContainer.VacationAdjustmentFlags AS T
    ) AS T1")
            ' The pair for VacationAdjustmentFlags is returned by value, and the function keeps
            ' nothing between calls.
            Return result
        End Function
    End Class
End Namespace
