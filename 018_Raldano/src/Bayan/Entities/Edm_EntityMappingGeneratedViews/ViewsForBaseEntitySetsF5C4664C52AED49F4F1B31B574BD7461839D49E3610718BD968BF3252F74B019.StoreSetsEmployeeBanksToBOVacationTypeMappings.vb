' Supplies Entity Framework with ready-made Entity SQL views for store entity sets, from
' EmployeeBanks through BOVacationTypeMappings, through its EntityViewContainer base. With these
' views the mapping between the BayanEntities conceptual sets and the BayanModel store sets does
' not have to be worked out when the model loads. Each private GetViewNNN method returns a pair.
' Its key is a set name in BayanModelStoreContainer, and its value is a query that reads the
' matching BayanEntities set and rebuilds each row as a BayanModel.Store entity. The methods share
' no state and need no call order. Some build their text in a StringBuilder and others return one
' joined literal, with the same kind of pair as the result.
Imports System.Data.Mapping

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits EntityViewContainer

        ''' <summary>
        ''' Returns the EmployeeBanks view as one string made of literals joined with &amp;, without
        ''' a StringBuilder. The pieces break inside names, for example PropertyCod followed by e.
        ''' The &amp; joins them with nothing between, so adding a space or line break at a join
        ''' would split the column name and the query would no longer parse.
        ''' </summary>
        Private Function GetView198() As KeyValuePair(Of String, String)
            ' The inner SELECT copies each of the twelve columns of BayanEntities.EmployeeBanks
            ' under an EmployeeBanks_ prefix and adds _from0 as the constant True. The outer
            ' SELECT VALUE passes the prefixed columns by position to the
            ' BayanModel.Store.EmployeeBanks constructor, so their order must follow that store
            ' type's properties. The text has no WHERE and no join, so each conceptual row yields
            ' exactly one store row. The newline after the -- Constructing note ends that Entity
            ' SQL comment; joining those two lines would comment out the constructor call.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeBanks", "
    SELECT VALUE -- Constructing EmployeeBanks
        [BayanModel.Store.EmployeeBanks](T1.EmployeeBanks_ClusterCode, T1.EmployeeBanks_PropertyCod"& _ 
                    "e, T1.EmployeeBanks_TransferID, T1.EmployeeBanks_EmployeeNumber, T1.EmployeeBanks_B"& _ 
                    "ankBranchCode, T1.EmployeeBanks_BankAccountNumber, T1.EmployeeBanks_BeneficiaryName"& _ 
                    ", T1.EmployeeBanks_IBAN, T1.EmployeeBanks_SwiftCode, T1.EmployeeBanks_TransferAmoun"& _ 
                    "t, T1.EmployeeBanks_Active, T1.EmployeeBanks_WFRequestID)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeBanks_ClusterCode, 
            T.PropertyCode AS EmployeeBanks_PropertyCode, 
            T.TransferID AS EmployeeBanks_TransferID, 
            T.EmployeeNumber AS EmployeeBanks_EmployeeNumber, 
            T.BankBranchCode AS EmployeeBanks_BankBranchCode, 
            T.BankAccountNumber AS EmployeeBanks_BankAccountNumber, 
            T.BeneficiaryName AS EmployeeBanks_BeneficiaryName, 
            T.IBAN AS EmployeeBanks_IBAN, 
            T.SwiftCode AS EmployeeBanks_SwiftCode, 
            T.TransferAmount AS EmployeeBanks_TransferAmount, 
            T.Active AS EmployeeBanks_Active, 
            T.WFRequestID AS EmployeeBanks_WFRequestID, 
            True AS _from0
        FROM BayanEntities.EmployeeBanks AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the BOAllowanceMappings view with twenty columns in this order: ClusterCode and
        ''' PropertyCode; the rule, allowance, unit, employee type, grade, occupation and employee
        ''' keys; the debit and credit account numbers with their T values; and EmployeeCollectionID
        ''' last. Each column is renamed with a BOAllowanceMappings_ prefix in the inner SELECT and
        ''' then handed by position to the store type constructor.
        ''' </summary>
        Private Function GetView199() As KeyValuePair(Of String, String)
            ' 2402 is only the builder's starting capacity. If the text runs past it, the builder
            ' grows, so the number affects allocation but never the returned query.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2402)
            ' The whole query goes in through a single Append of a literal joined with &. Some
            ' joins fall mid-word, as in BOAllowanceMapping followed by s_PropertyCode, so any
            ' edit must keep the characters on each side of a join touching. The line breaks
            ' inside the literal become part of the query, where Entity SQL treats them as
            ' whitespace.
            builder.Append("
    SELECT VALUE -- Constructing BOAllowanceMappings
        [BayanModel.Stor"& _ 
                    "e.BOAllowanceMappings](T1.BOAllowanceMappings_ClusterCode, T1.BOAllowanceMapping"& _ 
                    "s_PropertyCode, T1.BOAllowanceMappings_RuleID, T1.BOAllowanceMappings_RuleNumber"& _ 
                    ", T1.BOAllowanceMappings_AllowanceCode, T1.BOAllowanceMappings_AllowanceCollecti"& _ 
                    "onID, T1.BOAllowanceMappings_UnitID, T1.BOAllowanceMappings_UnitCollectionID, T1"& _ 
                    ".BOAllowanceMappings_EmployeeTypeCode, T1.BOAllowanceMappings_EmployeeTypeCollec"& _ 
                    "tionID, T1.BOAllowanceMappings_GradeCode, T1.BOAllowanceMappings_GradeCollection"& _ 
                    "ID, T1.BOAllowanceMappings_OccupationCode, T1.BOAllowanceMappings_OccupationColl"& _ 
                    "ectionID, T1.BOAllowanceMappings_EmployeeNumber, T1.BOAllowanceMappings_DBAccoun"& _ 
                    "tNumber, T1.BOAllowanceMappings_DBTValues, T1.BOAllowanceMappings_CRAccountNumbe"& _ 
                    "r, T1.BOAllowanceMappings_CRTValues, T1.BOAllowanceMappings_EmployeeCollectionID"& _ 
                    ")
    FROM (
        SELECT 
            T.ClusterCode AS BOAllowanceMappings"& _ 
                    "_ClusterCode, 
            T.PropertyCode AS BOAllowanceMappings_PropertyCode, "& _ 
                    "
            T.RuleID AS BOAllowanceMappings_RuleID, 
            T.RuleNumber"& _ 
                    " AS BOAllowanceMappings_RuleNumber, 
            T.AllowanceCode AS BOAllowance"& _ 
                    "Mappings_AllowanceCode, 
            T.AllowanceCollectionID AS BOAllowanceMapp"& _ 
                    "ings_AllowanceCollectionID, 
            T.UnitID AS BOAllowanceMappings_UnitID"& _ 
                    ", 
            T.UnitCollectionID AS BOAllowanceMappings_UnitCollectionID, 
  "& _ 
                    "          T.EmployeeTypeCode AS BOAllowanceMappings_EmployeeTypeCode, 
        "& _ 
                    "    T.EmployeeTypeCollectionID AS BOAllowanceMappings_EmployeeTypeCollectionID, "& _ 
                    "
            T.GradeCode AS BOAllowanceMappings_GradeCode, 
            T.Grad"& _ 
                    "eCollectionID AS BOAllowanceMappings_GradeCollectionID, 
            T.Occupati"& _ 
                    "onCode AS BOAllowanceMappings_OccupationCode, 
            T.OccupationCollecti"& _ 
                    "onID AS BOAllowanceMappings_OccupationCollectionID, 
            T.EmployeeNumb"& _ 
                    "er AS BOAllowanceMappings_EmployeeNumber, 
            T.DBAccountNumber AS BOA"& _ 
                    "llowanceMappings_DBAccountNumber, 
            T.DBTValues AS BOAllowanceMappin"& _ 
                    "gs_DBTValues, 
            T.CRAccountNumber AS BOAllowanceMappings_CRAccountNu"& _ 
                    "mber, 
            T.CRTValues AS BOAllowanceMappings_CRTValues, 
            "& _ 
                    "T.EmployeeCollectionID AS BOAllowanceMappings_EmployeeCollectionID, 
          "& _ 
                    "  True AS _from0
        FROM BayanEntities.BOAllowanceMappings AS T
    ) AS "& _ 
                    "T1")
            ' ToString turns the builder's content into the pair's value. The key names the store
            ' set that the constructor builds, and here it has the same name as the BayanEntities
            ' set in the FROM clause.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOAllowanceMappings", builder.ToString)
        End Function

        ''' <summary>
        ''' Builds the BODeductionMappings view, which has twenty-two columns, the longest list
        ''' here. Unlike the allowance view, it has no employee debit pair. After EmployeeNumber
        ''' come CRAccountNumber and CRTValues, then the employer debit pair, then the employer
        ''' credit pair, and EmployeeCollectionID last. The constructor list and the inner SELECT
        ''' keep this same order, which positional construction relies on.
        ''' </summary>
        Private Function GetView200() As KeyValuePair(Of String, String)
            ' 2704 is the largest starting capacity in this class and sits alongside the longest
            ' column list. Text beyond it only makes the builder reallocate.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2704)
            ' The joins here also cut through words, for example T.ClusterC followed by ode, and
            ' the inner SELECT lines carry their own newlines and indentation. Those separate the
            ' aliased columns but have no meaning to the parser.
            builder.Append("
    SELECT VALUE -- Constructing BODeductionMappings
        [BayanModel.Stor"& _ 
                    "e.BODeductionMappings](T1.BODeductionMappings_ClusterCode, T1.BODeductionMapping"& _ 
                    "s_PropertyCode, T1.BODeductionMappings_RuleID, T1.BODeductionMappings_RuleNumber"& _ 
                    ", T1.BODeductionMappings_DeductionCode, T1.BODeductionMappings_DeductionCollecti"& _ 
                    "onID, T1.BODeductionMappings_UnitID, T1.BODeductionMappings_UnitCollectionID, T1"& _ 
                    ".BODeductionMappings_EmployeeTypeCode, T1.BODeductionMappings_EmployeeTypeCollec"& _ 
                    "tionID, T1.BODeductionMappings_GradeCode, T1.BODeductionMappings_GradeCollection"& _ 
                    "ID, T1.BODeductionMappings_OccupationCode, T1.BODeductionMappings_OccupationColl"& _ 
                    "ectionID, T1.BODeductionMappings_EmployeeNumber, T1.BODeductionMappings_CRAccoun"& _ 
                    "tNumber, T1.BODeductionMappings_CRTValues, T1.BODeductionMappings_EmployerDBAcco"& _ 
                    "untNumber, T1.BODeductionMappings_EmployerDBTValues, T1.BODeductionMappings_Empl"& _ 
                    "oyerCRAccountNumber, T1.BODeductionMappings_EmployerCRTValues, T1.BODeductionMap"& _ 
                    "pings_EmployeeCollectionID)
    FROM (
        SELECT 
            T.ClusterC"& _ 
                    "ode AS BODeductionMappings_ClusterCode, 
            T.PropertyCode AS BODeduct"& _ 
                    "ionMappings_PropertyCode, 
            T.RuleID AS BODeductionMappings_RuleID, "& _ 
                    "
            T.RuleNumber AS BODeductionMappings_RuleNumber, 
            T.De"& _ 
                    "ductionCode AS BODeductionMappings_DeductionCode, 
            T.DeductionColle"& _ 
                    "ctionID AS BODeductionMappings_DeductionCollectionID, 
            T.UnitID AS "& _ 
                    "BODeductionMappings_UnitID, 
            T.UnitCollectionID AS BODeductionMappi"& _ 
                    "ngs_UnitCollectionID, 
            T.EmployeeTypeCode AS BODeductionMappings_Em"& _ 
                    "ployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BODeductionMappings_"& _ 
                    "EmployeeTypeCollectionID, 
            T.GradeCode AS BODeductionMappings_Grade"& _ 
                    "Code, 
            T.GradeCollectionID AS BODeductionMappings_GradeCollectionID"& _ 
                    ", 
            T.OccupationCode AS BODeductionMappings_OccupationCode, 
      "& _ 
                    "      T.OccupationCollectionID AS BODeductionMappings_OccupationCollectionID, 
"& _ 
                    "            T.EmployeeNumber AS BODeductionMappings_EmployeeNumber, 
          "& _ 
                    "  T.CRAccountNumber AS BODeductionMappings_CRAccountNumber, 
            T.CRTV"& _ 
                    "alues AS BODeductionMappings_CRTValues, 
            T.EmployerDBAccountNumber "& _ 
                    "AS BODeductionMappings_EmployerDBAccountNumber, 
            T.EmployerDBTValue"& _ 
                    "s AS BODeductionMappings_EmployerDBTValues, 
            T.EmployerCRAccountNum"& _ 
                    "ber AS BODeductionMappings_EmployerCRAccountNumber, 
            T.EmployerCRTV"& _ 
                    "alues AS BODeductionMappings_EmployerCRTValues, 
            T.EmployeeCollecti"& _ 
                    "onID AS BODeductionMappings_EmployeeCollectionID, 
            True AS _from0
"& _ 
                    "        FROM BayanEntities.BODeductionMappings AS T
    ) AS T1")
            ' The key has to name the same store set whose type the constructor builds,
            ' BODeductionMappings. The FROM clause independently names the conceptual set it
            ' reads.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BODeductionMappings", builder.ToString)
        End Function

        ''' <summary>
        ''' Returns the BODueSalaryMappings view as a direct literal. Its sixteen columns carry only
        ''' a debit side, DBAccountNumber and DBTValues, with no credit pair, so its column list is
        ''' shorter than those of the other rule-based views.
        ''' </summary>
        Private Function GetView201() As KeyValuePair(Of String, String)
            ' In this literal the pieces split after a comma and space rather than inside names,
            ' so each & join falls between complete column references. Even dropping the space
            ' before a join would leave the arguments separated by their commas.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BODueSalaryMappings", "
    SELECT VALUE -- Constructing BODueSalaryMappings
        [BayanModel.Store.BODueSalaryMappings](T1.BODueSalaryMappings_ClusterCode, T1.BODueSalaryMappings_PropertyCode, "& _ 
                    "T1.BODueSalaryMappings_RuleID, T1.BODueSalaryMappings_RuleNumber, T1.BODueSalaryMappings_UnitID, "& _ 
                    "T1.BODueSalaryMappings_UnitCollectionID, T1.BODueSalaryMappings_EmployeeTypeCode, "& _ 
                    "T1.BODueSalaryMappings_EmployeeTypeCollectionID, T1.BODueSalaryMappings_GradeCode, "& _ 
                    "T1.BODueSalaryMappings_GradeCollectionID, T1.BODueSalaryMappings_OccupationCode, "& _ 
                    "T1.BODueSalaryMappings_OccupationCollectionID, T1.BODueSalaryMappings_EmployeeNumber, "& _ 
                    "T1.BODueSalaryMappings_DBAccountNumber, T1.BODueSalaryMappings_DBTValues, "& _ 
                    "T1.BODueSalaryMappings_EmployeeCollectionID)
    FROM (
        SELECT 
            T.ClusterCode AS BODueSalaryMappings_ClusterCode, 
            T.PropertyCode AS BODueSalaryMappings_PropertyCode, 
            T.RuleID AS BODueSalaryMappings_RuleID, 
            T.RuleNumber AS BODueSalaryMappings_RuleNumber, 
            T.UnitID AS BODueSalaryMappings_UnitID, 
            T.UnitCollectionID AS BODueSalaryMappings_UnitCollectionID, 
            T.EmployeeTypeCode AS BODueSalaryMappings_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BODueSalaryMappings_EmployeeTypeCollectionID, 
            T.GradeCode AS BODueSalaryMappings_GradeCode, 
            T.GradeCollectionID AS BODueSalaryMappings_GradeCollectionID, 
            T.OccupationCode AS BODueSalaryMappings_OccupationCode, 
            T.OccupationCollectionID AS BODueSalaryMappings_OccupationCollectionID, 
            T.EmployeeNumber AS BODueSalaryMappings_EmployeeNumber, 
            T.DBAccountNumber AS BODueSalaryMappings_DBAccountNumber, 
            T.DBTValues AS BODueSalaryMappings_DBTValues, 
            T.EmployeeCollectionID AS BODueSalaryMappings_EmployeeCollectionID, 
            True AS _from0
        FROM BayanEntities.BODueSalaryMappings AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the BOIndemnityMappings view with eighteen columns. It has the shared rule, unit,
        ''' employee type, grade, occupation and employee keys, then the debit and credit account
        ''' numbers with their T values, then EmployeeCollectionID.
        ''' </summary>
        Private Function GetView202() As KeyValuePair(Of String, String)
            ' 2166 is a starting size for the buffer, not a limit on the text.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2166)
            ' The first join splits the store type name into BayanModel.Stor and
            ' e.BOIndemnityMappings. The bracketed name is valid only once the pieces are joined
            ' with no gap.
            builder.Append("
    SELECT VALUE -- Constructing BOIndemnityMappings
        [BayanModel.Stor"& _ 
                    "e.BOIndemnityMappings](T1.BOIndemnityMappings_ClusterCode, T1.BOIndemnityMapping"& _ 
                    "s_PropertyCode, T1.BOIndemnityMappings_RuleID, T1.BOIndemnityMappings_RuleNumber"& _ 
                    ", T1.BOIndemnityMappings_UnitID, T1.BOIndemnityMappings_UnitCollectionID, T1.BOI"& _ 
                    "ndemnityMappings_EmployeeTypeCode, T1.BOIndemnityMappings_EmployeeTypeCollection"& _ 
                    "ID, T1.BOIndemnityMappings_GradeCode, T1.BOIndemnityMappings_GradeCollectionID, "& _ 
                    "T1.BOIndemnityMappings_OccupationCode, T1.BOIndemnityMappings_OccupationCollecti"& _ 
                    "onID, T1.BOIndemnityMappings_EmployeeNumber, T1.BOIndemnityMappings_DBAccountNum"& _ 
                    "ber, T1.BOIndemnityMappings_DBTValues, T1.BOIndemnityMappings_CRAccountNumber, T"& _ 
                    "1.BOIndemnityMappings_CRTValues, T1.BOIndemnityMappings_EmployeeCollectionID)
 "& _ 
                    "   FROM (
        SELECT 
            T.ClusterCode AS BOIndemnityMappings_Clu"& _ 
                    "sterCode, 
            T.PropertyCode AS BOIndemnityMappings_PropertyCode, 
  "& _ 
                    "          T.RuleID AS BOIndemnityMappings_RuleID, 
            T.RuleNumber AS "& _ 
                    "BOIndemnityMappings_RuleNumber, 
            T.UnitID AS BOIndemnityMappings_Un"& _ 
                    "itID, 
            T.UnitCollectionID AS BOIndemnityMappings_UnitCollectionID, "& _ 
                    "
            T.EmployeeTypeCode AS BOIndemnityMappings_EmployeeTypeCode, 
    "& _ 
                    "        T.EmployeeTypeCollectionID AS BOIndemnityMappings_EmployeeTypeCollection"& _ 
                    "ID, 
            T.GradeCode AS BOIndemnityMappings_GradeCode, 
            T."& _ 
                    "GradeCollectionID AS BOIndemnityMappings_GradeCollectionID, 
            T.Occu"& _ 
                    "pationCode AS BOIndemnityMappings_OccupationCode, 
            T.OccupationColl"& _ 
                    "ectionID AS BOIndemnityMappings_OccupationCollectionID, 
            T.Employee"& _ 
                    "Number AS BOIndemnityMappings_EmployeeNumber, 
            T.DBAccountNumber AS"& _ 
                    " BOIndemnityMappings_DBAccountNumber, 
            T.DBTValues AS BOIndemnityMa"& _ 
                    "ppings_DBTValues, 
            T.CRAccountNumber AS BOIndemnityMappings_CRAccou"& _ 
                    "ntNumber, 
            T.CRTValues AS BOIndemnityMappings_CRTValues, 
        "& _ 
                    "    T.EmployeeCollectionID AS BOIndemnityMappings_EmployeeCollectionID, 
      "& _ 
                    "      True AS _from0
        FROM BayanEntities.BOIndemnityMappings AS T
    )"& _ 
                    " AS T1")
            ' The pair's key and the FROM clause share the BOIndemnityMappings name. The value is
            ' the full text collected by the single Append above.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOIndemnityMappings", builder.ToString)
        End Function

        ''' <summary>
        ''' Returns the BOSetup view with fourteen columns copied one to one from the conceptual
        ''' set. These are account numbers, some with T values, then BOSystemCode and BOSystemPath,
        ''' TCodes, and three voucher-related flags. There are no rule or collection columns.
        ''' </summary>
        Private Function GetView203() As KeyValuePair(Of String, String)
            ' The key and the store type use the singular BOSetup, while the FROM clause reads the
            ' plural BayanEntities.BOSetups. The names belong to different containers, so each
            ' must stay spelled as its model defines it, and neither can be derived from the
            ' other.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOSetup", "
    SELECT VALUE -- Constructing BOSetup
        [BayanModel.Store.BOSetup](T1.BOSetup_ClusterCode, T1.BOSetup_PropertyCode, T1.BOSetup_BOSystemCode, "& _ 
                    "T1.BOSetup_BOSystemPath, T1.BOSetup_NetSalaryAccountNumber, T1.BOSetup_NetSalaryTValues, "& _ 
                    "T1.BOSetup_UnclaimedWagesAccountNumber, T1.BOSetup_UnclaimedWagesTValues, "& _ 
                    "T1.BOSetup_WagesReceivableAccountNumber, T1.BOSetup_VouchDifferenceAccountNumber, "& _ 
                    "T1.BOSetup_TCodes, T1.BOSetup_GenerateVouchersByEmployeeType, "& _ 
                    "T1.BOSetup_ExcludeTerminatedEmployeesFromPayrollVoucher, T1.BOSetup_ExportWorkingHoursInPayrollVoucher)
    FROM (
        SELECT 
            T.ClusterCode AS BOSetup_ClusterCode, 
            T.PropertyCode AS BOSetup_PropertyCode, 
            T.BOSystemCode AS BOSetup_BOSystemCode, 
            T.BOSystemPath AS BOSetup_BOSystemPath, 
            T.NetSalaryAccountNumber AS BOSetup_NetSalaryAccountNumber, 
            T.NetSalaryTValues AS BOSetup_NetSalaryTValues, 
            T.UnclaimedWagesAccountNumber AS BOSetup_UnclaimedWagesAccountNumber, 
            T.UnclaimedWagesTValues AS BOSetup_UnclaimedWagesTValues, 
            T.WagesReceivableAccountNumber AS BOSetup_WagesReceivableAccountNumber, 
            T.VouchDifferenceAccountNumber AS BOSetup_VouchDifferenceAccountNumber, 
            T.TCodes AS BOSetup_TCodes, 
            T.GenerateVouchersByEmployeeType AS BOSetup_GenerateVouchersByEmployeeType, 
            T.ExcludeTerminatedEmployeesFromPayrollVoucher AS BOSetup_ExcludeTerminatedEmployeesFromPayrollVoucher, 
            T.ExportWorkingHoursInPayrollVoucher AS BOSetup_ExportWorkingHoursInPayrollVoucher, 
            True AS _from0
        FROM BayanEntities.BOSetups AS T
    ) AS T1")
        End Function

        ''' <summary>
        ''' Builds the BOStatisticMappings view with seventeen columns. VouchTypeCode sits between
        ''' RuleID and RuleNumber in both the constructor list and the inner SELECT. The account
        ''' side is a single AccountNumber with TValues rather than a debit and credit pair.
        ''' </summary>
        Private Function GetView204() As KeyValuePair(Of String, String)
            ' 2054 is a starting capacity only.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2054)
            ' The constructor takes its arguments by position. Moving VouchTypeCode in the list
            ' without matching the store type's property order would send values to the wrong
            ' properties or fail type checking when the view is compiled.
            builder.Append("
    SELECT VALUE -- Constructing BOStatisticMappings
        [BayanModel.Stor"& _ 
                    "e.BOStatisticMappings](T1.BOStatisticMappings_ClusterCode, T1.BOStatisticMapping"& _ 
                    "s_PropertyCode, T1.BOStatisticMappings_RuleID, T1.BOStatisticMappings_VouchTypeC"& _ 
                    "ode, T1.BOStatisticMappings_RuleNumber, T1.BOStatisticMappings_UnitID, T1.BOStat"& _ 
                    "isticMappings_UnitCollectionID, T1.BOStatisticMappings_EmployeeTypeCode, T1.BOSt"& _ 
                    "atisticMappings_EmployeeTypeCollectionID, T1.BOStatisticMappings_GradeCode, T1.B"& _ 
                    "OStatisticMappings_GradeCollectionID, T1.BOStatisticMappings_OccupationCode, T1."& _ 
                    "BOStatisticMappings_OccupationCollectionID, T1.BOStatisticMappings_EmployeeNumbe"& _ 
                    "r, T1.BOStatisticMappings_AccountNumber, T1.BOStatisticMappings_TValues, T1.BOSt"& _ 
                    "atisticMappings_EmployeeCollectionID)
    FROM (
        SELECT 
            "& _ 
                    "T.ClusterCode AS BOStatisticMappings_ClusterCode, 
            T.PropertyCode A"& _ 
                    "S BOStatisticMappings_PropertyCode, 
            T.RuleID AS BOStatisticMapping"& _ 
                    "s_RuleID, 
            T.VouchTypeCode AS BOStatisticMappings_VouchTypeCode, 
"& _ 
                    "            T.RuleNumber AS BOStatisticMappings_RuleNumber, 
            T.Unit"& _ 
                    "ID AS BOStatisticMappings_UnitID, 
            T.UnitCollectionID AS BOStatisti"& _ 
                    "cMappings_UnitCollectionID, 
            T.EmployeeTypeCode AS BOStatisticMappi"& _ 
                    "ngs_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BOStatisticMap"& _ 
                    "pings_EmployeeTypeCollectionID, 
            T.GradeCode AS BOStatisticMappings"& _ 
                    "_GradeCode, 
            T.GradeCollectionID AS BOStatisticMappings_GradeCollec"& _ 
                    "tionID, 
            T.OccupationCode AS BOStatisticMappings_OccupationCode, 
"& _ 
                    "            T.OccupationCollectionID AS BOStatisticMappings_OccupationCollection"& _ 
                    "ID, 
            T.EmployeeNumber AS BOStatisticMappings_EmployeeNumber, 
    "& _ 
                    "        T.AccountNumber AS BOStatisticMappings_AccountNumber, 
            T.TV"& _ 
                    "alues AS BOStatisticMappings_TValues, 
            T.EmployeeCollectionID AS BO"& _ 
                    "StatisticMappings_EmployeeCollectionID, 
            True AS _from0
        FR"& _ 
                    "OM BayanEntities.BOStatisticMappings AS T
    ) AS T1")
            ' The value is the text assembled above, and the key links it to the
            ' BOStatisticMappings store set.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOStatisticMappings", builder.ToString)
        End Function

        ''' <summary>
        ''' Builds the BOTicketMappings view. Its eighteen columns follow the same order as the
        ''' indemnity view, and only the prefix, the store type and the source set differ.
        ''' </summary>
        Private Function GetView205() As KeyValuePair(Of String, String)
            ' 2049 is a sizing hint for the first buffer. It does not bound the text that follows.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2049)
            ' The first join cuts the bracketed type name into BayanModel.Store.B and
            ' OTicketMappings, so both halves must stay adjacent for the constructor to resolve.
            builder.Append("
    SELECT VALUE -- Constructing BOTicketMappings
        [BayanModel.Store.B"& _ 
                    "OTicketMappings](T1.BOTicketMappings_ClusterCode, T1.BOTicketMappings_PropertyCo"& _ 
                    "de, T1.BOTicketMappings_RuleID, T1.BOTicketMappings_RuleNumber, T1.BOTicketMappi"& _ 
                    "ngs_UnitID, T1.BOTicketMappings_UnitCollectionID, T1.BOTicketMappings_EmployeeTy"& _ 
                    "peCode, T1.BOTicketMappings_EmployeeTypeCollectionID, T1.BOTicketMappings_GradeC"& _ 
                    "ode, T1.BOTicketMappings_GradeCollectionID, T1.BOTicketMappings_OccupationCode, "& _ 
                    "T1.BOTicketMappings_OccupationCollectionID, T1.BOTicketMappings_EmployeeNumber, "& _ 
                    "T1.BOTicketMappings_DBAccountNumber, T1.BOTicketMappings_DBTValues, T1.BOTicketM"& _ 
                    "appings_CRAccountNumber, T1.BOTicketMappings_CRTValues, T1.BOTicketMappings_Empl"& _ 
                    "oyeeCollectionID)
    FROM (
        SELECT 
            T.ClusterCode AS BOT"& _ 
                    "icketMappings_ClusterCode, 
            T.PropertyCode AS BOTicketMappings_Prop"& _ 
                    "ertyCode, 
            T.RuleID AS BOTicketMappings_RuleID, 
            T.Rul"& _ 
                    "eNumber AS BOTicketMappings_RuleNumber, 
            T.UnitID AS BOTicketMappin"& _ 
                    "gs_UnitID, 
            T.UnitCollectionID AS BOTicketMappings_UnitCollectionID"& _ 
                    ", 
            T.EmployeeTypeCode AS BOTicketMappings_EmployeeTypeCode, 
     "& _ 
                    "       T.EmployeeTypeCollectionID AS BOTicketMappings_EmployeeTypeCollectionID, "& _ 
                    "
            T.GradeCode AS BOTicketMappings_GradeCode, 
            T.GradeCo"& _ 
                    "llectionID AS BOTicketMappings_GradeCollectionID, 
            T.OccupationCode"& _ 
                    " AS BOTicketMappings_OccupationCode, 
            T.OccupationCollectionID AS B"& _ 
                    "OTicketMappings_OccupationCollectionID, 
            T.EmployeeNumber AS BOTick"& _ 
                    "etMappings_EmployeeNumber, 
            T.DBAccountNumber AS BOTicketMappings_D"& _ 
                    "BAccountNumber, 
            T.DBTValues AS BOTicketMappings_DBTValues, 
     "& _ 
                    "       T.CRAccountNumber AS BOTicketMappings_CRAccountNumber, 
            T.CR"& _ 
                    "TValues AS BOTicketMappings_CRTValues, 
            T.EmployeeCollectionID AS B"& _ 
                    "OTicketMappings_EmployeeCollectionID, 
            True AS _from0
        FROM"& _ 
                    " BayanEntities.BOTicketMappings AS T
    ) AS T1")
            ' ToString produces the query text, and the key names BOTicketMappings in
            ' BayanModelStoreContainer.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOTicketMappings", builder.ToString)
        End Function

        ''' <summary>
        ''' Builds the BOVacationTypeMappings view with twenty columns. It is laid out like the
        ''' allowance view, but VacationTypeCode and VacationTypeCollectionID come after RuleNumber.
        ''' </summary>
        Private Function GetView206() As KeyValuePair(Of String, String)
            ' 2549 only sizes the builder's first buffer.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2549)
            ' Near the end, the piece after True AS _from0 starts with a line break and
            ' indentation that keep FROM apart from the alias. The last piece closes the derived
            ' table as T1, which the outer constructor's column references depend on.
            builder.Append("
    SELECT VALUE -- Constructing BOVacationTypeMappings
        [BayanModel.S"& _ 
                    "tore.BOVacationTypeMappings](T1.BOVacationTypeMappings_ClusterCode, T1.BOVacatio"& _ 
                    "nTypeMappings_PropertyCode, T1.BOVacationTypeMappings_RuleID, T1.BOVacationTypeM"& _ 
                    "appings_RuleNumber, T1.BOVacationTypeMappings_VacationTypeCode, T1.BOVacationTyp"& _ 
                    "eMappings_VacationTypeCollectionID, T1.BOVacationTypeMappings_UnitID, T1.BOVacat"& _ 
                    "ionTypeMappings_UnitCollectionID, T1.BOVacationTypeMappings_EmployeeTypeCode, T1"& _ 
                    ".BOVacationTypeMappings_EmployeeTypeCollectionID, T1.BOVacationTypeMappings_Grad"& _ 
                    "eCode, T1.BOVacationTypeMappings_GradeCollectionID, T1.BOVacationTypeMappings_Oc"& _ 
                    "cupationCode, T1.BOVacationTypeMappings_OccupationCollectionID, T1.BOVacationTyp"& _ 
                    "eMappings_EmployeeNumber, T1.BOVacationTypeMappings_DBAccountNumber, T1.BOVacati"& _ 
                    "onTypeMappings_DBTValues, T1.BOVacationTypeMappings_CRAccountNumber, T1.BOVacati"& _ 
                    "onTypeMappings_CRTValues, T1.BOVacationTypeMappings_EmployeeCollectionID)
    F"& _ 
                    "ROM (
        SELECT 
            T.ClusterCode AS BOVacationTypeMappings_Clus"& _ 
                    "terCode, 
            T.PropertyCode AS BOVacationTypeMappings_PropertyCode, 
"& _ 
                    "            T.RuleID AS BOVacationTypeMappings_RuleID, 
            T.RuleNumbe"& _ 
                    "r AS BOVacationTypeMappings_RuleNumber, 
            T.VacationTypeCode AS BOVa"& _ 
                    "cationTypeMappings_VacationTypeCode, 
            T.VacationTypeCollectionID AS"& _ 
                    " BOVacationTypeMappings_VacationTypeCollectionID, 
            T.UnitID AS BOVa"& _ 
                    "cationTypeMappings_UnitID, 
            T.UnitCollectionID AS BOVacationTypeMap"& _ 
                    "pings_UnitCollectionID, 
            T.EmployeeTypeCode AS BOVacationTypeMappin"& _ 
                    "gs_EmployeeTypeCode, 
            T.EmployeeTypeCollectionID AS BOVacationTypeM"& _ 
                    "appings_EmployeeTypeCollectionID, 
            T.GradeCode AS BOVacationTypeMap"& _ 
                    "pings_GradeCode, 
            T.GradeCollectionID AS BOVacationTypeMappings_Gra"& _ 
                    "deCollectionID, 
            T.OccupationCode AS BOVacationTypeMappings_Occupat"& _ 
                    "ionCode, 
            T.OccupationCollectionID AS BOVacationTypeMappings_Occupa"& _ 
                    "tionCollectionID, 
            T.EmployeeNumber AS BOVacationTypeMappings_Emplo"& _ 
                    "yeeNumber, 
            T.DBAccountNumber AS BOVacationTypeMappings_DBAccountNu"& _ 
                    "mber, 
            T.DBTValues AS BOVacationTypeMappings_DBTValues, 
         "& _ 
                    "   T.CRAccountNumber AS BOVacationTypeMappings_CRAccountNumber, 
            T."& _ 
                    "CRTValues AS BOVacationTypeMappings_CRTValues, 
            T.EmployeeCollectio"& _ 
                    "nID AS BOVacationTypeMappings_EmployeeCollectionID, 
            True AS _from0"& _ 
                    "
        FROM BayanEntities.BOVacationTypeMappings AS T
    ) AS T1")
            ' The key BayanModelStoreContainer.BOVacationTypeMappings pairs this text with its
            ' store set.
            Return New KeyValuePair(Of String, String)("BayanModelStoreContainer.BOVacationTypeMappings", builder.ToString)
        End Function
    End Class
End Namespace
