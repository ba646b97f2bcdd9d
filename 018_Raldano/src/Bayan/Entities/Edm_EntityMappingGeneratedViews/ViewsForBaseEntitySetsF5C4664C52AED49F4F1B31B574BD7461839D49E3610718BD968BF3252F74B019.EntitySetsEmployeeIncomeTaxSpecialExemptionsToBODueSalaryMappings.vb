' Supplies Entity SQL query views that tell Entity Framework how to build each conceptual entity
' set from its storage table, so that mapping does not have to be worked out when the model is
' first used. Each GetView function returns a pair: the key names an entity set in the
' BayanEntities container, and the value is a query over the matching BayanModelStoreContainer
' table. Every query has the same two-level shape. An inner SELECT reads the table and renames
' each column with an entity-type prefix, then an outer SELECT VALUE passes those aliases by
' position to the BayanModel entity type constructor. The functions share no state, can be called
' in any order, and each builds its result from a string constant.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits System.Data.Mapping.EntityViewContainer
    ' BayanEntities.EmployeeIncomeTaxSpecialExemptions
    Private Function GetView524() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The key must equal the entity set name exactly, including the container prefix, because
        ' that is how the view is matched to its set. The value is the Entity SQL itself, written
        ' as a multi-line literal whose line breaks and indentation are plain whitespace to the
        ' query parser. The constructor takes five arguments in the entity type's property order,
        ' with ClusterCode first and ExemptionAmount fifth. Swapping two aliases in the outer list
        ' would put values in the wrong properties.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeIncomeTaxSpecialExemptions", "
    SELECT VALUE -- Constructing EmployeeIncomeTaxSpecialExemptions
        [BayanModel.EmployeeIncomeTaxSpecialExemption](T1.EmployeeIncomeTaxSpecialExemption_ClusterCode, T1.EmployeeIncomeTaxSpecialExemption_PropertyCode, T1.EmployeeIncomeTaxSpecialExemption_EmployeeNumber, T1.EmployeeIncomeTaxSpecialExemption_ExemptionID, T1.EmployeeIncomeTaxSpecialExemption_ExemptionAmount)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeIncomeTaxSpecialExemption_ClusterCode, 
            T.PropertyCode AS EmployeeIncomeTaxSpecialExemption_PropertyCode, 
            T.EmployeeNumber AS EmployeeIncomeTaxSpecialExemption_EmployeeNumber, 
            T.ExemptionID AS EmployeeIncomeTaxSpecialExemption_ExemptionID, 
            T.ExemptionAmount AS EmployeeIncomeTaxSpecialExemption_ExemptionAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeIncomeTaxSpecialExemptions AS T
    ) AS T1")
        ' The view has no WHERE clause and no join, so each row of the table becomes exactly one
        ' entity, and an empty table yields an empty set.
        Return result
    End Function

    ' BayanEntities.IncomeTaxExemptionEmployeeTypes
    Private Function GetView525() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Unlike most views here, PropertyCode is the third constructor argument, after
        ' ExemptionTypeID. Positions are bound to this entity type's own property order rather
        ' than to a shared convention, so copying the argument list from a neighbouring view would
        ' misplace values.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxExemptionEmployeeTypes", "
    SELECT VALUE -- Constructing IncomeTaxExemptionEmployeeTypes
        [BayanModel.IncomeTaxExemptionEmployeeType](T1.IncomeTaxExemptionEmployeeType_ClusterCode, T1.IncomeTaxExemptionEmployeeType_ExemptionTypeID, T1.IncomeTaxExemptionEmployeeType_PropertyCode, T1.IncomeTaxExemptionEmployeeType_EmployeeTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxExemptionEmployeeType_ClusterCode, 
            T.ExemptionTypeID AS IncomeTaxExemptionEmployeeType_ExemptionTypeID, 
            T.PropertyCode AS IncomeTaxExemptionEmployeeType_PropertyCode, 
            T.EmployeeTypeCode AS IncomeTaxExemptionEmployeeType_EmployeeTypeCode, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxExemptionEmployeeTypes AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.IncomeTaxExemptionTypes
    Private Function GetView526() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Trace of the renaming: T.ExemptionOrder is read from the store table and aliased
        ' IncomeTaxExemptionType_ExemptionOrder in the inner query. It is then passed as the fifth
        ' and last constructor argument, so it lands in the fifth property of
        ' BayanModel.IncomeTaxExemptionType. Renaming a column at one level without the other
        ' breaks the reference.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxExemptionTypes", "
    SELECT VALUE -- Constructing IncomeTaxExemptionTypes
        [BayanModel.IncomeTaxExemptionType](T1.IncomeTaxExemptionType_ClusterCode, T1.IncomeTaxExemptionType_ExemptionTypeID, T1.IncomeTaxExemptionType_ExemptionTypeName, T1.IncomeTaxExemptionType_ExemptionTypeNameAlternate, T1.IncomeTaxExemptionType_ExemptionOrder)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxExemptionType_ClusterCode, 
            T.ExemptionTypeID AS IncomeTaxExemptionType_ExemptionTypeID, 
            T.ExemptionTypeName AS IncomeTaxExemptionType_ExemptionTypeName, 
            T.ExemptionTypeNameAlternate AS IncomeTaxExemptionType_ExemptionTypeNameAlternate, 
            T.ExemptionOrder AS IncomeTaxExemptionType_ExemptionOrder, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxExemptionTypes AS T
    ) AS T1")
        ' Strings such as the alternate name are copied as stored. The view does no filtering,
        ' defaulting or conversion, so whatever the column holds reaches the entity unchanged.
        Return result
    End Function

    ' BayanEntities.IncomeTaxFamilyExemptions
    Private Function GetView527() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' This constructor list has thirteen arguments. The inner SELECT must keep all thirteen
        ' aliases, and the outer list must name exactly those thirteen, because the argument count
        ' has to match the entity type's properties for the view to be valid.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxFamilyExemptions", "
    SELECT VALUE -- Constructing IncomeTaxFamilyExemptions
        [BayanModel.IncomeTaxFamilyExemption](T1.IncomeTaxFamilyExemption_ClusterCode, T1.IncomeTaxFamilyExemption_PropertyCode, T1.IncomeTaxFamilyExemption_RuleNumber, T1.IncomeTaxFamilyExemption_DependantRelationCode, T1.IncomeTaxFamilyExemption_DependantTypeCode, T1.IncomeTaxFamilyExemption_IsStudent, T1.IncomeTaxFamilyExemption_SchoolTypeCode, T1.IncomeTaxFamilyExemption_MaximumAge, T1.IncomeTaxFamilyExemption_MaximumCount, T1.IncomeTaxFamilyExemption_ExemptionAmount, T1.IncomeTaxFamilyExemption_AllowanceCode, T1.IncomeTaxFamilyExemption_MaximumExemptionAmount, T1.IncomeTaxFamilyExemption_MaritalStateCode)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxFamilyExemption_ClusterCode, 
            T.PropertyCode AS IncomeTaxFamilyExemption_PropertyCode, 
            T.RuleNumber AS IncomeTaxFamilyExemption_RuleNumber, 
            T.DependantRelationCode AS IncomeTaxFamilyExemption_DependantRelationCode, 
            T.DependantTypeCode AS IncomeTaxFamilyExemption_DependantTypeCode, 
            T.IsStudent AS IncomeTaxFamilyExemption_IsStudent, 
            T.SchoolTypeCode AS IncomeTaxFamilyExemption_SchoolTypeCode, 
            T.MaximumAge AS IncomeTaxFamilyExemption_MaximumAge, 
            T.MaximumCount AS IncomeTaxFamilyExemption_MaximumCount, 
            T.ExemptionAmount AS IncomeTaxFamilyExemption_ExemptionAmount, 
            T.AllowanceCode AS IncomeTaxFamilyExemption_AllowanceCode, 
            T.MaximumExemptionAmount AS IncomeTaxFamilyExemption_MaximumExemptionAmount, 
            T.MaritalStateCode AS IncomeTaxFamilyExemption_MaritalStateCode, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxFamilyExemptions AS T
    ) AS T1")
        ' Nothing is cached; the query text is a constant, so every call returns an equal pair
        ' with the same text.
        Return result
    End Function

    ' BayanEntities.IncomeTaxPersonalExemptions
    Private Function GetView528() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' MaritalStateCode and GenderCode sit between RuleNumber and ExemptionAmount in the
        ' argument list. A column added to the store table is ignored here until it is added to
        ' the inner SELECT and, at the matching position, to the constructor call.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxPersonalExemptions", "
    SELECT VALUE -- Constructing IncomeTaxPersonalExemptions
        [BayanModel.IncomeTaxPersonalExemption](T1.IncomeTaxPersonalExemption_ClusterCode, T1.IncomeTaxPersonalExemption_PropertyCode, T1.IncomeTaxPersonalExemption_RuleNumber, T1.IncomeTaxPersonalExemption_MaritalStateCode, T1.IncomeTaxPersonalExemption_GenderCode, T1.IncomeTaxPersonalExemption_ExemptionAmount)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxPersonalExemption_ClusterCode, 
            T.PropertyCode AS IncomeTaxPersonalExemption_PropertyCode, 
            T.RuleNumber AS IncomeTaxPersonalExemption_RuleNumber, 
            T.MaritalStateCode AS IncomeTaxPersonalExemption_MaritalStateCode, 
            T.GenderCode AS IncomeTaxPersonalExemption_GenderCode, 
            T.ExemptionAmount AS IncomeTaxPersonalExemption_ExemptionAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxPersonalExemptions AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.IncomeTaxSalaryExemptions
    Private Function GetView529() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' SalaryAmount and ExemptionPercent are carried through as raw column values. The view
        ' does no arithmetic on them, so a percent stored as 15 arrives in the entity as 15.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxSalaryExemptions", "
    SELECT VALUE -- Constructing IncomeTaxSalaryExemptions
        [BayanModel.IncomeTaxSalaryExemption](T1.IncomeTaxSalaryExemption_ClusterCode, T1.IncomeTaxSalaryExemption_PropertyCode, T1.IncomeTaxSalaryExemption_RuleNumber, T1.IncomeTaxSalaryExemption_SalaryAmount, T1.IncomeTaxSalaryExemption_ExemptionPercent)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxSalaryExemption_ClusterCode, 
            T.PropertyCode AS IncomeTaxSalaryExemption_PropertyCode, 
            T.RuleNumber AS IncomeTaxSalaryExemption_RuleNumber, 
            T.SalaryAmount AS IncomeTaxSalaryExemption_SalaryAmount, 
            T.ExemptionPercent AS IncomeTaxSalaryExemption_ExemptionPercent, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxSalaryExemptions AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.IncomeTaxSlices
    Private Function GetView530() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Seven arguments, with SliceNumber third and PaymentDurationCode last. The key and the
        ' constructed type differ only in plural versus singular form, the usual pairing of set
        ' and type names in this container.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxSlices", "
    SELECT VALUE -- Constructing IncomeTaxSlices
        [BayanModel.IncomeTaxSlice](T1.IncomeTaxSlice_ClusterCode, T1.IncomeTaxSlice_PropertyCode, T1.IncomeTaxSlice_SliceNumber, T1.IncomeTaxSlice_EmployeeTypeCode, T1.IncomeTaxSlice_SliceAmount, T1.IncomeTaxSlice_TaxPercent, T1.IncomeTaxSlice_PaymentDurationCode)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxSlice_ClusterCode, 
            T.PropertyCode AS IncomeTaxSlice_PropertyCode, 
            T.SliceNumber AS IncomeTaxSlice_SliceNumber, 
            T.EmployeeTypeCode AS IncomeTaxSlice_EmployeeTypeCode, 
            T.SliceAmount AS IncomeTaxSlice_SliceAmount, 
            T.TaxPercent AS IncomeTaxSlice_TaxPercent, 
            T.PaymentDurationCode AS IncomeTaxSlice_PaymentDurationCode, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxSlices AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.IncomeTaxSpecialExemptions
    Private Function GetView531() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' ExemptionName and ExemptionNameAlternate are separate store columns mapped to separate
        ' properties; the view does not choose between them or fall back from one to the other.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxSpecialExemptions", "
    SELECT VALUE -- Constructing IncomeTaxSpecialExemptions
        [BayanModel.IncomeTaxSpecialExemption](T1.IncomeTaxSpecialExemption_ClusterCode, T1.IncomeTaxSpecialExemption_PropertyCode, T1.IncomeTaxSpecialExemption_ExemptionID, T1.IncomeTaxSpecialExemption_ExemptionName, T1.IncomeTaxSpecialExemption_ExemptionNameAlternate, T1.IncomeTaxSpecialExemption_MaximumExemptionAmount)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxSpecialExemption_ClusterCode, 
            T.PropertyCode AS IncomeTaxSpecialExemption_PropertyCode, 
            T.ExemptionID AS IncomeTaxSpecialExemption_ExemptionID, 
            T.ExemptionName AS IncomeTaxSpecialExemption_ExemptionName, 
            T.ExemptionNameAlternate AS IncomeTaxSpecialExemption_ExemptionNameAlternate, 
            T.MaximumExemptionAmount AS IncomeTaxSpecialExemption_MaximumExemptionAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxSpecialExemptions AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.SocialSecurityExemptions
    Private Function GetView532() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Eight arguments, with AllowanceCode fourth, whereas the family exemption view places
        ' AllowanceCode eleventh. Argument positions therefore cannot be copied between views that
        ' have similar columns.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.SocialSecurityExemptions", "
    SELECT VALUE -- Constructing SocialSecurityExemptions
        [BayanModel.SocialSecurityExemption](T1.SocialSecurityExemption_ClusterCode, T1.SocialSecurityExemption_PropertyCode, T1.SocialSecurityExemption_RuleNumber, T1.SocialSecurityExemption_AllowanceCode, T1.SocialSecurityExemption_DependantRelationCode, T1.SocialSecurityExemption_DependantTypeCode, T1.SocialSecurityExemption_MaximumCount, T1.SocialSecurityExemption_MaximumExemptionAmount)
    FROM (
        SELECT 
            T.ClusterCode AS SocialSecurityExemption_ClusterCode, 
            T.PropertyCode AS SocialSecurityExemption_PropertyCode, 
            T.RuleNumber AS SocialSecurityExemption_RuleNumber, 
            T.AllowanceCode AS SocialSecurityExemption_AllowanceCode, 
            T.DependantRelationCode AS SocialSecurityExemption_DependantRelationCode, 
            T.DependantTypeCode AS SocialSecurityExemption_DependantTypeCode, 
            T.MaximumCount AS SocialSecurityExemption_MaximumCount, 
            T.MaximumExemptionAmount AS SocialSecurityExemption_MaximumExemptionAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.SocialSecurityExemptions AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.IncomeTaxSetups
    Private Function GetView533() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The entity set is IncomeTaxSetups, but the FROM clause reads
        ' BayanModelStoreContainer.IncomeTaxSetup in the singular, so this store-side set name
        ' breaks the plural pattern of the other views. Renaming either name on its own would make
        ' the view refer to a set that does not exist.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.IncomeTaxSetups", "
    SELECT VALUE -- Constructing IncomeTaxSetups
        [BayanModel.IncomeTaxSetup](T1.IncomeTaxSetup_ClusterCode, T1.IncomeTaxSetup_PropertyCode, T1.IncomeTaxSetup_UseIncomeTax, T1.IncomeTaxSetup_ExemptionsBasedOnPaidDays, T1.IncomeTaxSetup_SplitDependantExemptionBetweenSpouses, T1.IncomeTaxSetup_UseIncrementalCalculation, T1.IncomeTaxSetup_TaxRoundingDecimals)
    FROM (
        SELECT 
            T.ClusterCode AS IncomeTaxSetup_ClusterCode, 
            T.PropertyCode AS IncomeTaxSetup_PropertyCode, 
            T.UseIncomeTax AS IncomeTaxSetup_UseIncomeTax, 
            T.ExemptionsBasedOnPaidDays AS IncomeTaxSetup_ExemptionsBasedOnPaidDays, 
            T.SplitDependantExemptionBetweenSpouses AS IncomeTaxSetup_SplitDependantExemptionBetweenSpouses, 
            T.UseIncrementalCalculation AS IncomeTaxSetup_UseIncrementalCalculation, 
            T.TaxRoundingDecimals AS IncomeTaxSetup_TaxRoundingDecimals, 
            True AS _from0
        FROM BayanModelStoreContainer.IncomeTaxSetup AS T
    ) AS T1")
        ' The flags and TaxRoundingDecimals pass through unchanged. The view imposes no single-row
        ' rule, so a table holding several rows yields several setup entities.
        Return result
    End Function

    ' BayanEntities.EmployeeBanks
    Private Function GetView534() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Twelve arguments, ending with WFRequestID and then IBAN. Active is copied as stored, so
        ' inactive rows remain part of the entity set, and any selection on that flag must be made
        ' by queries over the set.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeBanks", "
    SELECT VALUE -- Constructing EmployeeBanks
        [BayanModel.EmployeeBank](T1.EmployeeBank_ClusterCode, T1.EmployeeBank_PropertyCode, T1.EmployeeBank_TransferID, T1.EmployeeBank_EmployeeNumber, T1.EmployeeBank_BankBranchCode, T1.EmployeeBank_BankAccountNumber, T1.EmployeeBank_BeneficiaryName, T1.EmployeeBank_SwiftCode, T1.EmployeeBank_TransferAmount, T1.EmployeeBank_Active, T1.EmployeeBank_WFRequestID, T1.EmployeeBank_IBAN)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeBank_ClusterCode, 
            T.PropertyCode AS EmployeeBank_PropertyCode, 
            T.TransferID AS EmployeeBank_TransferID, 
            T.EmployeeNumber AS EmployeeBank_EmployeeNumber, 
            T.BankBranchCode AS EmployeeBank_BankBranchCode, 
            T.BankAccountNumber AS EmployeeBank_BankAccountNumber, 
            T.BeneficiaryName AS EmployeeBank_BeneficiaryName, 
            T.SwiftCode AS EmployeeBank_SwiftCode, 
            T.TransferAmount AS EmployeeBank_TransferAmount, 
            T.Active AS EmployeeBank_Active, 
            T.WFRequestID AS EmployeeBank_WFRequestID, 
            T.IBAN AS EmployeeBank_IBAN, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeBanks AS T
    ) AS T1")
        Return result
    End Function

    ' BayanEntities.BOAllowanceMappings
    Private Function GetView535() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' This view builds its query in a StringBuilder instead of passing a literal to the pair
        ' constructor. The number is only the initial capacity: the builder grows if the text is
        ' longer, and the resulting string is the same either way.
        Dim esql As New System.Text.StringBuilder(2366)
        ' Twenty arguments. EmployeeCollectionID comes last, after the credit columns rather than
        ' beside EmployeeNumber, because position follows the entity type's property order, not
        ' grouping by meaning. Each scope column has a CollectionID partner (allowance, unit,
        ' employee type, grade, occupation, employee), and all of them are copied independently.
        esql.Append("
    SELECT VALUE -- Constructing BOAllowanceMappings
        [BayanModel.BOAllowanceMapping](T1.BOAllowanceMapping_ClusterCode, T1.BOAllowanceMapping_PropertyCode, T1.BOAllowanceMapping_RuleID, T1.BOAllowanceMapping_RuleNumber, T1.BOAllowanceMapping_AllowanceCode, T1.BOAllowanceMapping_AllowanceCollectionID, T1.BOAllowanceMapping_UnitID, T1.BOAllowanceMapping_UnitCollectionID, T1.BOAllowanceMapping_EmployeeTypeCode, T1.BOAllowanceMapping_EmployeeTypeCollectionID, T1.BOAllowanceMapping_GradeCode, T1.BOAllowanceMapping_GradeCollectionID, T1.BOAllowanceMapping_OccupationCode, T1.BOAllowanceMapping_OccupationCollectionID, T1.BOAllowanceMapping_EmployeeNumber, T1.BOAllowanceMapping_DBAccountNumber, T1.BOAllowanceMapping_DBTValues, T1.BOAllowanceMapping_CRAccountNumber, T1.BOAllowanceMapping_CRTValues, T1.BOAllowanceMapping_EmployeeCollectionID)
    FROM (
        SELECT 
            T.ClusterCode AS BOAllowanceMapping_ClusterCode, 
            T.PropertyCode AS BOAllowanceMapping_PropertyCode, 
            T.RuleID AS BOAllowanceMapping_RuleID, 
            T.RuleNumber AS BOAllowanceMapping_RuleNumber, 
            T.AllowanceCode AS BOAllowanceMapping_AllowanceCode, 
            T.AllowanceCollectionID AS BOAllowanceMapping_AllowanceCollectionID, 
            T.UnitID AS BOAllowanceMapping_UnitID, 
            T.UnitCollectionID AS BOAllowanceMapping_UnitCollectionID, 
            T.EmployeeTypeCode AS BOAllowanceMapping_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BOAllowanceMapping_EmployeeTypeCollectionID, 
            T.GradeCode AS BOAllowanceMapping_GradeCode, 
            T.GradeCollectionID AS BOAllowanceMapping_GradeCollectionID, 
            T.OccupationCode AS BOAllowanceMapping_OccupationCode, 
            T.OccupationCollectionID AS BOAllowanceMapping_OccupationCollectionID, 
            T.EmployeeNumber AS BOAllowanceMapping_EmployeeNumber, 
            T.DBAccountNumber AS BOAllowanceMapping_DBAccountNumber, 
            T.DBTValues AS BOAllowanceMapping_DBTValues, 
            T.CRAccountNumber AS BOAllowanceMapping_CRAccountNumber, 
            T.CRTValues AS BOAllowanceMapping_CRTValues, 
            T.EmployeeCollectionID AS BOAllowanceMapping_EmployeeCollectionID, 
            True AS _from0
        FROM BayanModelStoreContainer.BOAllowanceMappings AS T
    ) AS T1")
        ' ToString yields the finished query after the single Append. The key follows the same
        ' exact-name rule as the literal-based views.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOAllowanceMappings", esql.ToString())
        Return result
    End Function

    ' BayanEntities.BODeductionMappings
    Private Function GetView536() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Same builder pattern as the allowance view, with a larger initial capacity. Capacity
        ' affects only the size of the first buffer, never the query text.
        Dim esql As New System.Text.StringBuilder(2664)
        ' Twenty-two arguments. Compared with the allowance mapping, DBAccountNumber and DBTValues
        ' are absent, four Employer-prefixed account columns follow CRTValues, and
        ' EmployeeCollectionID is again last. Several adjacent columns have near-identical names,
        ' so a swapped alias is easy to miss when editing this list.
        esql.Append("
    SELECT VALUE -- Constructing BODeductionMappings
        [BayanModel.BODeductionMapping](T1.BODeductionMapping_ClusterCode, T1.BODeductionMapping_PropertyCode, T1.BODeductionMapping_RuleID, T1.BODeductionMapping_RuleNumber, T1.BODeductionMapping_DeductionCode, T1.BODeductionMapping_DeductionCollectionID, T1.BODeductionMapping_UnitID, T1.BODeductionMapping_UnitCollectionID, T1.BODeductionMapping_EmployeeTypeCode, T1.BODeductionMapping_EmployeeTypeCollectionID, T1.BODeductionMapping_GradeCode, T1.BODeductionMapping_GradeCollectionID, T1.BODeductionMapping_OccupationCode, T1.BODeductionMapping_OccupationCollectionID, T1.BODeductionMapping_EmployeeNumber, T1.BODeductionMapping_CRAccountNumber, T1.BODeductionMapping_CRTValues, T1.BODeductionMapping_EmployerDBAccountNumber, T1.BODeductionMapping_EmployerDBTValues, T1.BODeductionMapping_EmployerCRAccountNumber, T1.BODeductionMapping_EmployerCRTValues, T1.BODeductionMapping_EmployeeCollectionID)
    FROM (
        SELECT 
            T.ClusterCode AS BODeductionMapping_ClusterCode, 
            T.PropertyCode AS BODeductionMapping_PropertyCode, 
            T.RuleID AS BODeductionMapping_RuleID, 
            T.RuleNumber AS BODeductionMapping_RuleNumber, 
            T.DeductionCode AS BODeductionMapping_DeductionCode, 
            T.DeductionCollectionID AS BODeductionMapping_DeductionCollectionID, 
            T.UnitID AS BODeductionMapping_UnitID, 
            T.UnitCollectionID AS BODeductionMapping_UnitCollectionID, 
            T.EmployeeTypeCode AS BODeductionMapping_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BODeductionMapping_EmployeeTypeCollectionID, 
            T.GradeCode AS BODeductionMapping_GradeCode, 
            T.GradeCollectionID AS BODeductionMapping_GradeCollectionID, 
            T.OccupationCode AS BODeductionMapping_OccupationCode, 
            T.OccupationCollectionID AS BODeductionMapping_OccupationCollectionID, 
            T.EmployeeNumber AS BODeductionMapping_EmployeeNumber, 
            T.CRAccountNumber AS BODeductionMapping_CRAccountNumber, 
            T.CRTValues AS BODeductionMapping_CRTValues, 
            T.EmployerDBAccountNumber AS BODeductionMapping_EmployerDBAccountNumber, 
            T.EmployerDBTValues AS BODeductionMapping_EmployerDBTValues, 
            T.EmployerCRAccountNumber AS BODeductionMapping_EmployerCRAccountNumber, 
            T.EmployerCRTValues AS BODeductionMapping_EmployerCRTValues, 
            T.EmployeeCollectionID AS BODeductionMapping_EmployeeCollectionID, 
            True AS _from0
        FROM BayanModelStoreContainer.BODeductionMappings AS T
    ) AS T1")
        ' The key must match the deduction mapping set exactly; the query text comes from the
        ' builder above.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BODeductionMappings", esql.ToString())
        Return result
    End Function

    ' BayanEntities.BODueSalaryMappings
    Private Function GetView537() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Sixteen arguments: the same rule and scope columns as the allowance mapping, but with no
        ' allowance code and no credit columns. Only DBAccountNumber and DBTValues appear before
        ' the trailing EmployeeCollectionID.
        Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = _
                       New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BODueSalaryMappings", "
    SELECT VALUE -- Constructing BODueSalaryMappings
        [BayanModel.BODueSalaryMapping](T1.BODueSalaryMapping_ClusterCode, T1.BODueSalaryMapping_PropertyCode, T1.BODueSalaryMapping_RuleID, T1.BODueSalaryMapping_RuleNumber, T1.BODueSalaryMapping_UnitID, T1.BODueSalaryMapping_UnitCollectionID, T1.BODueSalaryMapping_EmployeeTypeCode, T1.BODueSalaryMapping_EmployeeTypeCollectionID, T1.BODueSalaryMapping_GradeCode, T1.BODueSalaryMapping_GradeCollectionID, T1.BODueSalaryMapping_OccupationCode, T1.BODueSalaryMapping_OccupationCollectionID, T1.BODueSalaryMapping_EmployeeNumber, T1.BODueSalaryMapping_DBAccountNumber, T1.BODueSalaryMapping_DBTValues, T1.BODueSalaryMapping_EmployeeCollectionID)
    FROM (
        SELECT 
            T.ClusterCode AS BODueSalaryMapping_ClusterCode, 
            T.PropertyCode AS BODueSalaryMapping_PropertyCode, 
            T.RuleID AS BODueSalaryMapping_RuleID, 
            T.RuleNumber AS BODueSalaryMapping_RuleNumber, 
            T.UnitID AS BODueSalaryMapping_UnitID, 
            T.UnitCollectionID AS BODueSalaryMapping_UnitCollectionID, 
            T.EmployeeTypeCode AS BODueSalaryMapping_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BODueSalaryMapping_EmployeeTypeCollectionID, 
            T.GradeCode AS BODueSalaryMapping_GradeCode, 
            T.GradeCollectionID AS BODueSalaryMapping_GradeCollectionID, 
            T.OccupationCode AS BODueSalaryMapping_OccupationCode, 
            T.OccupationCollectionID AS BODueSalaryMapping_OccupationCollectionID, 
            T.EmployeeNumber AS BODueSalaryMapping_EmployeeNumber, 
            T.DBAccountNumber AS BODueSalaryMapping_DBAccountNumber, 
            T.DBTValues AS BODueSalaryMapping_DBTValues, 
            T.EmployeeCollectionID AS BODueSalaryMapping_EmployeeCollectionID, 
            True AS _from0
        FROM BayanModelStoreContainer.BODueSalaryMappings AS T
    ) AS T1")
        ' Like every view here, the pair is returned directly, with no caching or validation in
        ' this function.
        Return result
    End Function

End Class
End Namespace
