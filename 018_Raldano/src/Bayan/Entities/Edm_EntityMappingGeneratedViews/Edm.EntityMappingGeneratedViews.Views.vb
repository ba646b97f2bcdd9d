' Defines read-only Entity SQL mapping views for Entity Framework: each private GetViewNNN method
' pairs one conceptual entity set name with a query that builds that set's entities from the
' matching store-side table. Every query follows the same two-level pattern: an inner SELECT reads
' a store set and renames each column with an EntityName_ prefix, and an outer SELECT VALUE passes
' those aliases, in order, to the model type's constructor. The methods share no state and depend
' on no call order. Each call builds a new pair from literal text. As an EntityViewContainer, the
' class supplies these pre-built views so the runtime can use them instead of generating mapping
' views itself.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the Allowances entity set, which has the most columns here, by
        ''' appending fixed chunks to a StringBuilder rather than using one literal. The
        ''' concatenated result has the same shape as the single-literal views below.
        ''' </summary>
        Private Function GetView338() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' 2680 is only the builder's initial capacity. If the appended text were longer, the
            ' builder would grow rather than fail, so the number need not match the exact query
            ' length.
            Dim builder As New System.Text.StringBuilder(2680)
            ' Chunks break at arbitrary points, even inside identifiers and keywords. Only their
            ' concatenation in this exact order forms valid Entity SQL, so any edit must keep the
            ' joined text intact. For example, the "T" ending one chunk and the
            ' "1.Allowance_AllowanceName" starting the next join into
            ' "T1.Allowance_AllowanceName".
            builder.Append("
    SELECT VALUE -- Constructing Allowances
        [BayanModel.Allowance](T1")
            builder.Append(".Allowance_ClusterCode, T1.Allowance_PropertyCode, T1.Allowance_AllowanceCode, T")
            builder.Append("1.Allowance_AllowanceName, T1.Allowance_AllowanceNameAlternate, T1.Allowance_Ink")
            ' Constructor arguments are positional and must follow the order in which the
            ' BayanModel.Allowance type declares its properties. Tracing the list,
            ' T1.Allowance_Inkind is the sixth argument, after ClusterCode, PropertyCode,
            ' AllowanceCode, AllowanceName and AllowanceNameAlternate, so it fills the sixth
            ' declared property.
            builder.Append("ind, T1.Allowance_Recurring, T1.Allowance_Taxable, T1.Allowance_FixedIncomeTax, ")
            builder.Append("T1.Allowance_FixedIncomeTaxPercent, T1.Allowance_PercentOfBasic, T1.Allowance_In")
            builder.Append("cludeInBOVoucher, T1.Allowance_AffectsOTCalculation, T1.Allowance_AffectsVacatio")
            builder.Append("nPaymentCalculation, T1.Allowance_AffectsIndemnityCalculation, T1.Allowance_Inte")
            builder.Append("rfaceCode, T1.Allowance_Daily, T1.Allowance_MaximumAmountPerMonth, T1.Allowance_")
            builder.Append("IncludedInSocialSecurity, T1.Allowance_MaximumSocialSecurityExemptionAmount, T1.")
            builder.Append("Allowance_MaximumSocialSecurityExemptionPercent, T1.Allowance_IsExemptedFromInco")
            builder.Append("meTax, T1.Allowance_MaximumTaxExemptionAmount, T1.Allowance_MaximumTaxExemptionP")
            ' This chunk closes the constructor call and opens the inner subquery. The inner
            ' SELECT produces the T1 aliases that the constructor arguments above refer to.
            builder.Append("ercent)
    FROM (
        SELECT 
            T.ClusterCode AS Allowance_Clu")
            ' Each store column is renamed to Allowance_<column>. The outer query reads only these
            ' prefixed aliases, so renaming an alias here requires the same change in the
            ' constructor list.
            builder.Append("sterCode, 
            T.PropertyCode AS Allowance_PropertyCode, 
            ")
            builder.Append("T.AllowanceCode AS Allowance_AllowanceCode, 
            T.AllowanceName AS All")
            builder.Append("owance_AllowanceName, 
            T.AllowanceNameAlternate AS Allowance_Allowa")
            builder.Append("nceNameAlternate, 
            T.Inkind AS Allowance_Inkind, 
            T.Re")
            builder.Append("curring AS Allowance_Recurring, 
            T.Taxable AS Allowance_Taxable, 
")
            builder.Append("            T.FixedIncomeTax AS Allowance_FixedIncomeTax, 
            T.FixedI")
            builder.Append("ncomeTaxPercent AS Allowance_FixedIncomeTaxPercent, 
            T.PercentOfBas")
            builder.Append("ic AS Allowance_PercentOfBasic, 
            T.IncludeInBOVoucher AS Allowance_")
            builder.Append("IncludeInBOVoucher, 
            T.AffectsOTCalculation AS Allowance_AffectsOTC")
            builder.Append("alculation, 
            T.AffectsVacationPaymentCalculation AS Allowance_Affec")
            builder.Append("tsVacationPaymentCalculation, 
            T.AffectsIndemnityCalculation AS All")
            builder.Append("owance_AffectsIndemnityCalculation, 
            T.InterfaceCode AS Allowance_I")
            builder.Append("nterfaceCode, 
            T.Daily AS Allowance_Daily, 
            T.MaximumA")
            builder.Append("mountPerMonth AS Allowance_MaximumAmountPerMonth, 
            T.IncludedInSoci")
            builder.Append("alSecurity AS Allowance_IncludedInSocialSecurity, 
            T.MaximumSocialS")
            builder.Append("ecurityExemptionAmount AS Allowance_MaximumSocialSecurityExemptionAmount, 
    ")
            builder.Append("        T.MaximumSocialSecurityExemptionPercent AS Allowance_MaximumSocialSecuri")
            builder.Append("tyExemptionPercent, 
            T.IsExemptedFromIncomeTax AS Allowance_IsExemp")
            builder.Append("tedFromIncomeTax, 
            T.MaximumTaxExemptionAmount AS Allowance_Maximum")
            builder.Append("TaxExemptionAmount, 
            T.MaximumTaxExemptionPercent AS Allowance_Maxi")
            ' The constant True column is projected on every row, but the outer constructor never
            ' reads _from0. It only marks that the row came from this single store set.
            builder.Append("mumTaxExemptionPercent, 
            True AS _from0
        FROM BayanModelSto")
            ' The inner query reads BayanModelStoreContainer.Allowances, the store-side set. That
            ' name is separate from the conceptual set name used as the key below, and the two are
            ' not required to match.
            builder.Append("reContainer.Allowances AS T
    ) AS T1")
            ' The key is the conceptual container-qualified set name, and the value is the
            ' assembled query. The pair ties this query to BayanEntities.Allowances only.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Allowances", builder.ToString())

        End Function
        ''' <summary>
        ''' Builds the AllowanceVacationTypes view as one multi-line literal. The embedded line
        ''' breaks and indentation are only whitespace to Entity SQL.
        ''' </summary>
        Private Function GetView339() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' The text after "--" on the SELECT VALUE line is an Entity SQL comment and has no
            ' effect on the query. The five columns map one-to-one, in the same order, from store
            ' to constructor.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.AllowanceVacationTypes", "
    SELECT VALUE -- Constructing AllowanceVacationTypes
        [BayanModel.AllowanceVacationType](T1.AllowanceVacationType_ClusterCode, T1.AllowanceVacationType_PropertyCode, T1.AllowanceVacationType_AllowanceCode, T1.AllowanceVacationType_VacationTypeCode, T1.AllowanceVacationType_ExceedingEntitlementOnly)
    FROM (
        SELECT 
            T.ClusterCode AS AllowanceVacationType_ClusterCode, 
            T.PropertyCode AS AllowanceVacationType_PropertyCode, 
            T.AllowanceCode AS AllowanceVacationType_AllowanceCode, 
            T.VacationTypeCode AS AllowanceVacationType_VacationTypeCode, 
            T.ExceedingEntitlementOnly AS AllowanceVacationType_ExceedingEntitlementOnly, 
            True AS _from0
        FROM BayanModelStoreContainer.AllowanceVacationTypes AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the BOAccounts view. It maps five store columns straight through to
        ''' BayanModel.BOAccount, with no filtering or computed values.
        ''' </summary>
        Private Function GetView340() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' No WHERE clause appears, so every row of the store BOAccounts set becomes one
            ' BOAccount entity, and an empty table yields an empty set.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOAccounts", "
    SELECT VALUE -- Constructing BOAccounts
        [BayanModel.BOAccount](T1.BOAccount_ClusterCode, T1.BOAccount_PropertyCode, T1.BOAccount_AccountNumber, T1.BOAccount_AccountName, T1.BOAccount_AccountNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS BOAccount_ClusterCode, 
            T.PropertyCode AS BOAccount_PropertyCode, 
            T.AccountNumber AS BOAccount_AccountNumber, 
            T.AccountName AS BOAccount_AccountName, 
            T.AccountNameAlternate AS BOAccount_AccountNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.BOAccounts AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the BoardMembers view, the narrowest here with three columns. Cluster, property
        ''' and employee number are the only data carried into each BoardMember.
        ''' </summary>
        Private Function GetView341() As System.Collections.Generic.KeyValuePair(Of String, String)

            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BoardMembers", "
    SELECT VALUE -- Constructing BoardMembers
        [BayanModel.BoardMember](T1.BoardMember_ClusterCode, T1.BoardMember_PropertyCode, T1.BoardMember_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS BoardMember_ClusterCode, 
            T.PropertyCode AS BoardMember_PropertyCode, 
            T.EmployeeNumber AS BoardMember_EmployeeNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.BoardMembers AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the BOErrorLogs view. Eight store columns become BOErrorLog constructor arguments
        ''' in matching order.
        ''' </summary>
        Private Function GetView342() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' The conceptual set is plural, BOErrorLogs, while the inner FROM reads the singular
            ' store set BOErrorLog. Renaming either side needs only its own name changed in this
            ' method, never both.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BOErrorLogs", "
    SELECT VALUE -- Constructing BOErrorLogs
        [BayanModel.BOErrorLog](T1.BOErrorLog_ClusterCode, T1.BOErrorLog_PropertyCode, T1.BOErrorLog_PayMonth, T1.BOErrorLog_RecordNumber, T1.BOErrorLog_VouchType, T1.BOErrorLog_EmployeeNumber, T1.BOErrorLog_ErrorDescription, T1.BOErrorLog_ErrorAmount)
    FROM (
        SELECT 
            T.ClusterCode AS BOErrorLog_ClusterCode, 
            T.PropertyCode AS BOErrorLog_PropertyCode, 
            T.PayMonth AS BOErrorLog_PayMonth, 
            T.RecordNumber AS BOErrorLog_RecordNumber, 
            T.VouchType AS BOErrorLog_VouchType, 
            T.EmployeeNumber AS BOErrorLog_EmployeeNumber, 
            T.ErrorDescription AS BOErrorLog_ErrorDescription, 
            T.ErrorAmount AS BOErrorLog_ErrorAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.BOErrorLog AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the BonusSalaryRules view. Five columns pass through unchanged to
        ''' BayanModel.BonusSalaryRule.
        ''' </summary>
        Private Function GetView343() As System.Collections.Generic.KeyValuePair(Of String, String)

            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.BonusSalaryRules", "
    SELECT VALUE -- Constructing BonusSalaryRules
        [BayanModel.BonusSalaryRule](T1.BonusSalaryRule_ClusterCode, T1.BonusSalaryRule_PropertyCode, T1.BonusSalaryRule_RuleNumber, T1.BonusSalaryRule_BonusMonth, T1.BonusSalaryRule_BasicSalaryPercent)
    FROM (
        SELECT 
            T.ClusterCode AS BonusSalaryRule_ClusterCode, 
            T.PropertyCode AS BonusSalaryRule_PropertyCode, 
            T.RuleNumber AS BonusSalaryRule_RuleNumber, 
            T.BonusMonth AS BonusSalaryRule_BonusMonth, 
            T.BasicSalaryPercent AS BonusSalaryRule_BasicSalaryPercent, 
            True AS _from0
        FROM BayanModelStoreContainer.BonusSalaryRules AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the CareerTerminations view. Its seventeen columns are still held in a single
        ''' literal rather than assembled in chunks.
        ''' </summary>
        Private Function GetView344() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' Argument order in the constructor matches the inner SELECT order column for column.
            ' Any new column must be inserted at the same position in both lists, and at the
            ' position its property holds in the model type.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.CareerTerminations", "
    SELECT VALUE -- Constructing CareerTerminations
        [BayanModel.CareerTermination](T1.CareerTermination_ClusterCode, T1.CareerTermination_PropertyCode, T1.CareerTermination_EmployeeNumber, T1.CareerTermination_MovementDate, T1.CareerTermination_TerminationReasonCode, T1.CareerTermination_TerminationNotes, T1.CareerTermination_EligibleForRehiring, T1.CareerTermination_Voluntary, T1.CareerTermination_InternalRelocation, T1.CareerTermination_ExternalRelocation, T1.CareerTermination_Reverted, T1.CareerTermination_PrevStartDate, T1.CareerTermination_InformDate, T1.CareerTermination_PayMonth, T1.CareerTermination_Posted, T1.CareerTermination_WFRequestID, T1.CareerTermination_TerminationCalculationDate)
    FROM (
        SELECT 
            T.ClusterCode AS CareerTermination_ClusterCode, 
            T.PropertyCode AS CareerTermination_PropertyCode, 
            T.EmployeeNumber AS CareerTermination_EmployeeNumber, 
            T.MovementDate AS CareerTermination_MovementDate, 
            T.TerminationReasonCode AS CareerTermination_TerminationReasonCode, 
            T.TerminationNotes AS CareerTermination_TerminationNotes, 
            T.EligibleForRehiring AS CareerTermination_EligibleForRehiring, 
            T.Voluntary AS CareerTermination_Voluntary, 
            T.InternalRelocation AS CareerTermination_InternalRelocation, 
            T.ExternalRelocation AS CareerTermination_ExternalRelocation, 
            T.Reverted AS CareerTermination_Reverted, 
            T.PrevStartDate AS CareerTermination_PrevStartDate, 
            T.InformDate AS CareerTermination_InformDate, 
            T.PayMonth AS CareerTermination_PayMonth, 
            T.Posted AS CareerTermination_Posted, 
            T.WFRequestID AS CareerTermination_WFRequestID, 
            T.TerminationCalculationDate AS CareerTermination_TerminationCalculationDate, 
            True AS _from0
        FROM BayanModelStoreContainer.CareerTerminations AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the CustodyItems view. Here PropertyCode is the fifth argument, after the item
        ''' name columns, not the second as in most views.
        ''' </summary>
        Private Function GetView345() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' That ordering shows the constructor list follows the CustodyItem type's declared
            ' property order, not any common key layout. Moving T1.CustodyItem_PropertyCode to
            ' second place would pass the wrong value into each property after it.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.CustodyItems", "
    SELECT VALUE -- Constructing CustodyItems
        [BayanModel.CustodyItem](T1.CustodyItem_ClusterCode, T1.CustodyItem_CustItemCode, T1.CustodyItem_CustItemName, T1.CustodyItem_CustItemNameAlternate, T1.CustodyItem_PropertyCode, T1.CustodyItem_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS CustodyItem_ClusterCode, 
            T.CustItemCode AS CustodyItem_CustItemCode, 
            T.CustItemName AS CustodyItem_CustItemName, 
            T.CustItemNameAlternate AS CustodyItem_CustItemNameAlternate, 
            T.PropertyCode AS CustodyItem_PropertyCode, 
            T.UnitID AS CustodyItem_UnitID, 
            True AS _from0
        FROM BayanModelStoreContainer.CustodyItems AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the DBSchemas view. Unlike the other sets here, it has no PropertyCode column,
        ''' and its nine columns pass straight through to BayanModel.DBSchema.
        ''' </summary>
        Private Function GetView346() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' Each column keeps its store name behind the DBSchema_ prefix, so the alias for
            ' T.DatabaseVersion is DBSchema_DatabaseVersion, the seventh constructor argument.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.DBSchemas", "
    SELECT VALUE -- Constructing DBSchemas
        [BayanModel.DBSchema](T1.DBSchema_ClusterCode, T1.DBSchema_ServerName, T1.DBSchema_DBName, T1.DBSchema_DBSchemaName, T1.DBSchema_DBLoginName, T1.DBSchema_DBLoginPassword, T1.DBSchema_DatabaseVersion, T1.DBSchema_WorkflowLoginName, T1.DBSchema_WorkflowLoginPassword)
    FROM (
        SELECT 
            T.ClusterCode AS DBSchema_ClusterCode, 
            T.ServerName AS DBSchema_ServerName, 
            T.DBName AS DBSchema_DBName, 
            T.DBSchemaName AS DBSchema_DBSchemaName, 
            T.DBLoginName AS DBSchema_DBLoginName, 
            T.DBLoginPassword AS DBSchema_DBLoginPassword, 
            T.DatabaseVersion AS DBSchema_DatabaseVersion, 
            T.WorkflowLoginName AS DBSchema_WorkflowLoginName, 
            T.WorkflowLoginPassword AS DBSchema_WorkflowLoginPassword, 
            True AS _from0
        FROM BayanModelStoreContainer.DBSchemas AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the Deductions view. Ten store columns map in order to BayanModel.Deduction.
        ''' </summary>
        Private Function GetView347() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' The outer constructor and the inner SELECT list the same ten aliases in the same
            ' order. T1.Deduction_IsExemptedFromIncomeTax, the last argument, comes from the last
            ' projected column before _from0.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Deductions", "
    SELECT VALUE -- Constructing Deductions
        [BayanModel.Deduction](T1.Deduction_ClusterCode, T1.Deduction_PropertyCode, T1.Deduction_DeductionCode, T1.Deduction_DeductionName, T1.Deduction_DeductionNameAlternate, T1.Deduction_Recurring, T1.Deduction_PercentOfBasic, T1.Deduction_NotAffectedbyWorkingDays, T1.Deduction_ExemptedFromSocialSecurity, T1.Deduction_IsExemptedFromIncomeTax)
    FROM (
        SELECT 
            T.ClusterCode AS Deduction_ClusterCode, 
            T.PropertyCode AS Deduction_PropertyCode, 
            T.DeductionCode AS Deduction_DeductionCode, 
            T.DeductionName AS Deduction_DeductionName, 
            T.DeductionNameAlternate AS Deduction_DeductionNameAlternate, 
            T.Recurring AS Deduction_Recurring, 
            T.PercentOfBasic AS Deduction_PercentOfBasic, 
            T.NotAffectedbyWorkingDays AS Deduction_NotAffectedbyWorkingDays, 
            T.ExemptedFromSocialSecurity AS Deduction_ExemptedFromSocialSecurity, 
            T.IsExemptedFromIncomeTax AS Deduction_IsExemptedFromIncomeTax, 
            True AS _from0
        FROM BayanModelStoreContainer.Deductions AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the EmployeeAllowances view. Eight columns, including the StartDate and EndDate
        ''' range columns, pass through unchanged.
        ''' </summary>
        Private Function GetView348() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' No date filtering happens here, so rows whose EndDate has passed are still returned.
            ' Any range logic is left to queries written against the entity set.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeAllowances", "
    SELECT VALUE -- Constructing EmployeeAllowances
        [BayanModel.EmployeeAllowance](T1.EmployeeAllowance_ClusterCode, T1.EmployeeAllowance_PropertyCode, T1.EmployeeAllowance_EmployeeNumber, T1.EmployeeAllowance_AllowanceCode, T1.EmployeeAllowance_AllowanceAmount, T1.EmployeeAllowance_StartDate, T1.EmployeeAllowance_EndDate, T1.EmployeeAllowance_TaxExemptionAmount)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeAllowance_ClusterCode, 
            T.PropertyCode AS EmployeeAllowance_PropertyCode, 
            T.EmployeeNumber AS EmployeeAllowance_EmployeeNumber, 
            T.AllowanceCode AS EmployeeAllowance_AllowanceCode, 
            T.AllowanceAmount AS EmployeeAllowance_AllowanceAmount, 
            T.StartDate AS EmployeeAllowance_StartDate, 
            T.EndDate AS EmployeeAllowance_EndDate, 
            T.TaxExemptionAmount AS EmployeeAllowance_TaxExemptionAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeAllowances AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the EmployeeCheckLists view from five store columns.
        ''' </summary>
        Private Function GetView349() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' As with BOErrorLogs, the conceptual set EmployeeCheckLists reads the singular store
            ' set EmployeeCheckList in its FROM clause.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeCheckLists", "
    SELECT VALUE -- Constructing EmployeeCheckLists
        [BayanModel.EmployeeCheckList](T1.EmployeeCheckList_ClusterCode, T1.EmployeeCheckList_PropertyCode, T1.EmployeeCheckList_EmployeeNumber, T1.EmployeeCheckList_CLCode, T1.EmployeeCheckList_Checked)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeCheckList_ClusterCode, 
            T.PropertyCode AS EmployeeCheckList_PropertyCode, 
            T.EmployeeNumber AS EmployeeCheckList_EmployeeNumber, 
            T.CLCode AS EmployeeCheckList_CLCode, 
            T.Checked AS EmployeeCheckList_Checked, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeCheckList AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the EmployeeCustodies view from eight columns, including the custody and turn-in
        ''' dates and the Lost flag.
        ''' </summary>
        Private Function GetView350() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' The conceptual set EmployeeCustodies draws from the store set EmployeeCustody. The
            ' plural form, with "ies", exists only on the conceptual side.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeCustodies", "
    SELECT VALUE -- Constructing EmployeeCustodies
        [BayanModel.EmployeeCustody](T1.EmployeeCustody_ClusterCode, T1.EmployeeCustody_PropertyCode, T1.EmployeeCustody_EmployeeNumber, T1.EmployeeCustody_CustItemCode, T1.EmployeeCustody_CustDate, T1.EmployeeCustody_Notes, T1.EmployeeCustody_TurnInDate, T1.EmployeeCustody_Lost)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeCustody_ClusterCode, 
            T.PropertyCode AS EmployeeCustody_PropertyCode, 
            T.EmployeeNumber AS EmployeeCustody_EmployeeNumber, 
            T.CustItemCode AS EmployeeCustody_CustItemCode, 
            T.CustDate AS EmployeeCustody_CustDate, 
            T.Notes AS EmployeeCustody_Notes, 
            T.TurnInDate AS EmployeeCustody_TurnInDate, 
            T.Lost AS EmployeeCustody_Lost, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeCustody AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the EmployeeDeductions view. Five columns map to BayanModel.EmployeeDeduction in
        ''' declared order.
        ''' </summary>
        Private Function GetView351() As System.Collections.Generic.KeyValuePair(Of String, String)

            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeDeductions", "
    SELECT VALUE -- Constructing EmployeeDeductions
        [BayanModel.EmployeeDeduction](T1.EmployeeDeduction_ClusterCode, T1.EmployeeDeduction_PropertyCode, T1.EmployeeDeduction_EmployeeNumber, T1.EmployeeDeduction_DeductionCode, T1.EmployeeDeduction_DeductionAmount)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeDeduction_ClusterCode, 
            T.PropertyCode AS EmployeeDeduction_PropertyCode, 
            T.EmployeeNumber AS EmployeeDeduction_EmployeeNumber, 
            T.DeductionCode AS EmployeeDeduction_DeductionCode, 
            T.DeductionAmount AS EmployeeDeduction_DeductionAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeDeductions AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the EmployeeDependantOfficialDocumentAttachments view. Eight columns each carry
        ''' the full entity name as their alias prefix.
        ''' </summary>
        Private Function GetView352() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' Aliases are long only because the entity name is long. Length alone did not move
            ' this view into a chunked StringBuilder, since the text still fits in one literal.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeDependantOfficialDocumentAttachments", "
    SELECT VALUE -- Constructing EmployeeDependantOfficialDocumentAttachments
        [BayanModel.EmployeeDependantOfficialDocumentAttachment](T1.EmployeeDependantOfficialDocumentAttachment_ClusterCode, T1.EmployeeDependantOfficialDocumentAttachment_PropertyCode, T1.EmployeeDependantOfficialDocumentAttachment_EmployeeNumber, T1.EmployeeDependantOfficialDocumentAttachment_DependantNumber, T1.EmployeeDependantOfficialDocumentAttachment_DocumentTypeCode, T1.EmployeeDependantOfficialDocumentAttachment_PageNumber, T1.EmployeeDependantOfficialDocumentAttachment_Attachment, T1.EmployeeDependantOfficialDocumentAttachment_AttachmentType)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeDependantOfficialDocumentAttachment_ClusterCode, 
            T.PropertyCode AS EmployeeDependantOfficialDocumentAttachment_PropertyCode, 
            T.EmployeeNumber AS EmployeeDependantOfficialDocumentAttachment_EmployeeNumber, 
            T.DependantNumber AS EmployeeDependantOfficialDocumentAttachment_DependantNumber, 
            T.DocumentTypeCode AS EmployeeDependantOfficialDocumentAttachment_DocumentTypeCode, 
            T.PageNumber AS EmployeeDependantOfficialDocumentAttachment_PageNumber, 
            T.Attachment AS EmployeeDependantOfficialDocumentAttachment_Attachment, 
            T.AttachmentType AS EmployeeDependantOfficialDocumentAttachment_AttachmentType, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeDependantOfficialDocumentAttachments AS T
    ) AS T1")

        End Function
        ''' <summary>
        ''' Builds the EmployeeDependants view with a StringBuilder, like the Allowances view. The
        ''' joined chunks form the same inner-select and constructor pattern.
        ''' </summary>
        Private Function GetView353() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' 2650 is again only an initial capacity. The builder expands if the text is longer.
            Dim builder As New System.Text.StringBuilder(2650)
            builder.Append("
    SELECT VALUE -- Constructing EmployeeDependants
        [BayanModel.Emplo")
            ' The constructor list continues from the previous chunk's "Emplo", so this chunk
            ' completes the type name BayanModel.EmployeeDependant before the first argument.
            builder.Append("yeeDependant](T1.EmployeeDependant_ClusterCode, T1.EmployeeDependant_PropertyCod")
            builder.Append("e, T1.EmployeeDependant_EmployeeNumber, T1.EmployeeDependant_DependantNumber, T1")
            builder.Append(".EmployeeDependant_DependantTypeCode, T1.EmployeeDependant_DependantName, T1.Emp")
            builder.Append("loyeeDependant_DependantNameAlternate, T1.EmployeeDependant_BirthDate, T1.Employ")
            builder.Append("eeDependant_BirthPlace, T1.EmployeeDependant_InformDate, T1.EmployeeDependant_St")
            builder.Append("udent, T1.EmployeeDependant_EligibleForIncometaxExemption, T1.EmployeeDependant_")
            builder.Append("MIBeneficiary, T1.EmployeeDependant_MIBenefitDate, T1.EmployeeDependant_FullyCov")
            builder.Append("eredByEmployer, T1.EmployeeDependant_FullyCoveredByEmployee, T1.EmployeeDependan")
            builder.Append("t_DICover, T1.EmployeeDependant_OICover, T1.EmployeeDependant_MINumber, T1.Emplo")
            builder.Append("yeeDependant_Unemployed, T1.EmployeeDependant_MonthsPerTicketEntitlement, T1.Emp")
            ' This chunk ends with a bare vbCr after "FROM (". The next chunk starts with vbLf, so
            ' the two join into a carriage return plus line feed between "FROM (" and the inner
            ' SELECT.
            builder.Append("loyeeDependant_NationalNumber, T1.EmployeeDependant_SchoolTypeCode)
    FROM (" & vbCr)
            ' The leading vbLf completes the line break begun by the previous chunk. Removing
            ' either half leaves only a lone CR or LF, which is still whitespace to Entity SQL.
            builder.Append(vbLf & "        SELECT 
            T.ClusterCode AS EmployeeDependant_ClusterCode, 
")
            builder.Append("            T.PropertyCode AS EmployeeDependant_PropertyCode, 
            T.Em")
            builder.Append("ployeeNumber AS EmployeeDependant_EmployeeNumber, 
            T.DependantNumbe")
            builder.Append("r AS EmployeeDependant_DependantNumber, 
            T.DependantTypeCode AS Emp")
            builder.Append("loyeeDependant_DependantTypeCode, 
            T.DependantName AS EmployeeDepen")
            builder.Append("dant_DependantName, 
            T.DependantNameAlternate AS EmployeeDependant_")
            builder.Append("DependantNameAlternate, 
            T.BirthDate AS EmployeeDependant_BirthDate")
            ' The comma that ends the BirthDate column line sits at the start of this chunk.
            ' Dropping it would run two select items together and make the query invalid.
            builder.Append(", 
            T.BirthPlace AS EmployeeDependant_BirthPlace, 
            T.In")
            builder.Append("formDate AS EmployeeDependant_InformDate, 
            T.Student AS EmployeeDep")
            builder.Append("endant_Student, 
            T.EligibleForIncometaxExemption AS EmployeeDependa")
            builder.Append("nt_EligibleForIncometaxExemption, 
            T.MIBeneficiary AS EmployeeDepen")
            builder.Append("dant_MIBeneficiary, 
            T.MIBenefitDate AS EmployeeDependant_MIBenefit")
            builder.Append("Date, 
            T.FullyCoveredByEmployer AS EmployeeDependant_FullyCoveredBy")
            builder.Append("Employer, 
            T.FullyCoveredByEmployee AS EmployeeDependant_FullyCover")
            builder.Append("edByEmployee, 
            T.DICover AS EmployeeDependant_DICover, 
          ")
            builder.Append("  T.OICover AS EmployeeDependant_OICover, 
            T.MINumber AS EmployeeDe")
            builder.Append("pendant_MINumber, 
            T.Unemployed AS EmployeeDependant_Unemployed, 
")
            builder.Append("            T.MonthsPerTicketEntitlement AS EmployeeDependant_MonthsPerTicketEnt")
            builder.Append("itlement, 
            T.NationalNumber AS EmployeeDependant_NationalNumber, 
")
            ' SchoolTypeCode is the last real column. In the constructor list above it is also the
            ' last argument, so it fills the final declared property of EmployeeDependant.
            builder.Append("            T.SchoolTypeCode AS EmployeeDependant_SchoolTypeCode, 
            ")
            builder.Append("True AS _from0
        FROM BayanModelStoreContainer.EmployeeDependants AS T
 ")
            ' This final chunk closes the inner subquery and names it T1, which the constructor
            ' arguments reference. Without it, the parenthesis opened after FROM would never
            ' close.
            builder.Append("   ) AS T1")
            ' Pairs the joined text with BayanEntities.EmployeeDependants, the conceptual set,
            ' while the query itself reads the store set of the same base name.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeDependants", builder.ToString())

        End Function
        ''' <summary>
        ''' Builds the EmployeeLanguages view from four columns, pairing each employee with a
        ''' language code.
        ''' </summary>
        Private Function GetView354() As System.Collections.Generic.KeyValuePair(Of String, String)

            ' Every EmployeeLanguages store row yields one entity. Duplicate rows in the table
            ' would therefore produce duplicate entities, because the view applies no DISTINCT.
            Return New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.EmployeeLanguages", "
    SELECT VALUE -- Constructing EmployeeLanguages
        [BayanModel.EmployeeLanguage](T1.EmployeeLanguage_ClusterCode, T1.EmployeeLanguage_PropertyCode, T1.EmployeeLanguage_EmployeeNumber, T1.EmployeeLanguage_LanguageCode)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeLanguage_ClusterCode, 
            T.PropertyCode AS EmployeeLanguage_PropertyCode, 
            T.EmployeeNumber AS EmployeeLanguage_EmployeeNumber, 
            T.LanguageCode AS EmployeeLanguage_LanguageCode, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeLanguages AS T
    ) AS T1")

        End Function
    End Class

End Namespace
