' Supplies Entity Framework mapping views for sixteen entity sets. Each private function returns a
' key-value pair: the key is the container-qualified entity set name and the value is an Entity
' SQL query over the matching store table. Every query has two layers. An inner SELECT renames
' each store column T.X to an alias prefixed with the entity type name and adds a constant True
' column, and an outer SELECT VALUE passes those aliases by position to the conceptual type's
' constructor. No method keeps state, so they can be called in any order and any number of times,
' and only GetView375 uses System.Text, for its StringBuilder.
Imports System.Text

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the EmployeeVacations set from the store's EmployeeVacations table.
        ''' The query has no WHERE clause, so each store row yields exactly one
        ''' BayanModel.EmployeeVacation entity.
        ''' </summary>
        Private Function GetView362() As KeyValuePair(Of String, String)
            ' The constructor receives 19 arguments, while the inner SELECT yields 20 columns
            ' because of _from0. Arguments bind by position, not by alias, so
            ' EmployeeVacation_StartDate must stay sixth to fill the sixth property. Swapping two
            ' aliases of the same type would quietly fill the wrong properties.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeVacations", _
               "
    SELECT VALUE -- Constructing EmployeeVacations
        [BayanModel.EmployeeVacation](T1.EmployeeVacation_ClusterCode, T1.EmployeeVacation_PropertyCode, T1.EmployeeVacation_EmployeeNumber, T1.EmployeeVacation_VacationTypeCode, T1.EmployeeVacation_AdjustmentFlag, T1.EmployeeVacation_StartDate, T1.EmployeeVacation_EndDate, T1.EmployeeVacation_VacationDays, T1.EmployeeVacation_VacationDescription, T1.EmployeeVacation_Credit, T1.EmployeeVacation_DocumentNumber, T1.EmployeeVacation_AddedBySystem, T1.EmployeeVacation_AddedByTK, T1.EmployeeVacation_TKPostingID, T1.EmployeeVacation_Posted, T1.EmployeeVacation_PayMonth, T1.EmployeeVacation_WFRequestID, T1.EmployeeVacation_PrepaymentID, T1.EmployeeVacation_VacationAmount)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeVacation_ClusterCode, 
            T.PropertyCode AS EmployeeVacation_PropertyCode, 
            T.EmployeeNumber AS EmployeeVacation_EmployeeNumber, 
            T.VacationTypeCode AS EmployeeVacation_VacationTypeCode, 
            T.AdjustmentFlag AS EmployeeVacation_AdjustmentFlag, 
            T.StartDate AS EmployeeVacation_StartDate, 
            T.EndDate AS EmployeeVacation_EndDate, 
            T.VacationDays AS EmployeeVacation_VacationDays, 
            T.VacationDescription AS EmployeeVacation_VacationDescription, 
            T.Credit AS EmployeeVacation_Credit, 
            T.DocumentNumber AS EmployeeVacation_DocumentNumber, 
            T.AddedBySystem AS EmployeeVacation_AddedBySystem, 
            T.AddedByTK AS EmployeeVacation_AddedByTK, 
            T.TKPostingID AS EmployeeVacation_TKPostingID, 
            T.Posted AS EmployeeVacation_Posted, 
            T.PayMonth AS EmployeeVacation_PayMonth, 
            T.WFRequestID AS EmployeeVacation_WFRequestID, 
            T.PrepaymentID AS EmployeeVacation_PrepaymentID, 
            T.VacationAmount AS EmployeeVacation_VacationAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeVacations AS T
    ) AS T1")
            ' KeyValuePair is a structure, so the caller gets its own copy of the pair and this
            ' method holds nothing afterwards.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the EmploymentCheckLists set. Its store table is the singular
        ''' EmploymentCheckList, so the key and the FROM name are independent and renaming one does
        ''' not rename the other.
        ''' </summary>
        Private Function GetView363() As KeyValuePair(Of String, String)
            ' Five columns flow through unchanged. For example, T.CLCode becomes
            ' EmploymentCheckList_CLCode and is the third constructor argument, matching the third
            ' property of BayanModel.EmploymentCheckList.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmploymentCheckLists", _
               "
    SELECT VALUE -- Constructing EmploymentCheckLists
        [BayanModel.EmploymentCheckList](T1.EmploymentCheckList_ClusterCode, T1.EmploymentCheckList_PropertyCode, T1.EmploymentCheckList_CLCode, T1.EmploymentCheckList_CLName, T1.EmploymentCheckList_CLNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS EmploymentCheckList_ClusterCode, 
            T.PropertyCode AS EmploymentCheckList_PropertyCode, 
            T.CLCode AS EmploymentCheckList_CLCode, 
            T.CLName AS EmploymentCheckList_CLName, 
            T.CLNameAlternate AS EmploymentCheckList_CLNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.EmploymentCheckList AS T
    ) AS T1")
            ' A new pair is built on every call, with no caching between calls.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the ExternalInterfaceDetails set from the store table of the same
        ''' name.
        ''' </summary>
        Private Function GetView364() As KeyValuePair(Of String, String)
            ' The constructor takes 11 arguments in store-column order. For example, FieldPosition
            ' is sixth and IsPaddingRight is eleventh. Adding a column means inserting it in both
            ' the inner SELECT and the constructor list at the same position.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.ExternalInterfaceDetails", _
               "
    SELECT VALUE -- Constructing ExternalInterfaceDetails
        [BayanModel.ExternalInterfaceDetail](T1.ExternalInterfaceDetail_ClusterCode, T1.ExternalInterfaceDetail_PropertyCode, T1.ExternalInterfaceDetail_InterfaceCode, T1.ExternalInterfaceDetail_LinePosition, T1.ExternalInterfaceDetail_LineType, T1.ExternalInterfaceDetail_FieldPosition, T1.ExternalInterfaceDetail_FieldValue, T1.ExternalInterfaceDetail_FieldSize, T1.ExternalInterfaceDetail_FieldFormat, T1.ExternalInterfaceDetail_PaddingChar, T1.ExternalInterfaceDetail_IsPaddingRight)
    FROM (
        SELECT 
            T.ClusterCode AS ExternalInterfaceDetail_ClusterCode, 
            T.PropertyCode AS ExternalInterfaceDetail_PropertyCode, 
            T.InterfaceCode AS ExternalInterfaceDetail_InterfaceCode, 
            T.LinePosition AS ExternalInterfaceDetail_LinePosition, 
            T.LineType AS ExternalInterfaceDetail_LineType, 
            T.FieldPosition AS ExternalInterfaceDetail_FieldPosition, 
            T.FieldValue AS ExternalInterfaceDetail_FieldValue, 
            T.FieldSize AS ExternalInterfaceDetail_FieldSize, 
            T.FieldFormat AS ExternalInterfaceDetail_FieldFormat, 
            T.PaddingChar AS ExternalInterfaceDetail_PaddingChar, 
            T.IsPaddingRight AS ExternalInterfaceDetail_IsPaddingRight, 
            True AS _from0
        FROM BayanModelStoreContainer.ExternalInterfaceDetails AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the ExternalInterfaces set, with 15 constructor arguments taken
        ''' one-to-one from the ExternalInterfaces store table.
        ''' </summary>
        Private Function GetView365() As KeyValuePair(Of String, String)
            ' Every column, including UserPassword and FilePassword, is passed through as read,
            ' with no conversion or computation. The value in the store is exactly the value the
            ' entity property receives.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.ExternalInterfaces", _
               "
    SELECT VALUE -- Constructing ExternalInterfaces
        [BayanModel.ExternalInterface](T1.ExternalInterface_ClusterCode, T1.ExternalInterface_PropertyCode, T1.ExternalInterface_InterfaceCode, T1.ExternalInterface_InterfaceName, T1.ExternalInterface_InterfaceNameAlternate, T1.ExternalInterface_FTPSite, T1.ExternalInterface_UserName, T1.ExternalInterface_UserPassword, T1.ExternalInterface_InterfaceTypeCode, T1.ExternalInterface_FilePath, T1.ExternalInterface_FixedSizeExport, T1.ExternalInterface_ExportDelimiter, T1.ExternalInterface_SystemRecord, T1.ExternalInterface_FilePassword, T1.ExternalInterface_TextEncodingTypeID)
    FROM (
        SELECT 
            T.ClusterCode AS ExternalInterface_ClusterCode, 
            T.PropertyCode AS ExternalInterface_PropertyCode, 
            T.InterfaceCode AS ExternalInterface_InterfaceCode, 
            T.InterfaceName AS ExternalInterface_InterfaceName, 
            T.InterfaceNameAlternate AS ExternalInterface_InterfaceNameAlternate, 
            T.FTPSite AS ExternalInterface_FTPSite, 
            T.UserName AS ExternalInterface_UserName, 
            T.UserPassword AS ExternalInterface_UserPassword, 
            T.InterfaceTypeCode AS ExternalInterface_InterfaceTypeCode, 
            T.FilePath AS ExternalInterface_FilePath, 
            T.FixedSizeExport AS ExternalInterface_FixedSizeExport, 
            T.ExportDelimiter AS ExternalInterface_ExportDelimiter, 
            T.SystemRecord AS ExternalInterface_SystemRecord, 
            T.FilePassword AS ExternalInterface_FilePassword, 
            T.TextEncodingTypeID AS ExternalInterface_TextEncodingTypeID, 
            True AS _from0
        FROM BayanModelStoreContainer.ExternalInterfaces AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the FundEmployeeTypes set from the FundEmployeeTypes store table,
        ''' which has four columns.
        ''' </summary>
        Private Function GetView366() As KeyValuePair(Of String, String)
            ' The order is ClusterCode, PropertyCode, FundCode, EmployeeTypeCode. A fifth store
            ' column would not reach the entity unless both lists gained it at the same position.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.FundEmployeeTypes", _
               "
    SELECT VALUE -- Constructing FundEmployeeTypes
        [BayanModel.FundEmployeeType](T1.FundEmployeeType_ClusterCode, T1.FundEmployeeType_PropertyCode, T1.FundEmployeeType_FundCode, T1.FundEmployeeType_EmployeeTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS FundEmployeeType_ClusterCode, 
            T.PropertyCode AS FundEmployeeType_PropertyCode, 
            T.FundCode AS FundEmployeeType_FundCode, 
            T.EmployeeTypeCode AS FundEmployeeType_EmployeeTypeCode, 
            True AS _from0
        FROM BayanModelStoreContainer.FundEmployeeTypes AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the FundExclusions set. It has the same four-column shape as the
        ''' previous view, but with EmployeeNumber in place of EmployeeTypeCode as the fourth
        ''' argument.
        ''' </summary>
        Private Function GetView367() As KeyValuePair(Of String, String)
            ' The entity set name and the store table name are both FundExclusions, and each row
            ' maps to one BayanModel.FundExclusion.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.FundExclusions", _
               "
    SELECT VALUE -- Constructing FundExclusions
        [BayanModel.FundExclusion](T1.FundExclusion_ClusterCode, T1.FundExclusion_PropertyCode, T1.FundExclusion_FundCode, T1.FundExclusion_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS FundExclusion_ClusterCode, 
            T.PropertyCode AS FundExclusion_PropertyCode, 
            T.FundCode AS FundExclusion_FundCode, 
            T.EmployeeNumber AS FundExclusion_EmployeeNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.FundExclusions AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the Grades set from the Grades store table, with 11 constructor
        ''' arguments.
        ''' </summary>
        Private Function GetView368() As KeyValuePair(Of String, String)
            ' For example, InterfaceCode is the sixth alias and sixth argument, and BOTCodeValue
            ' is the eleventh. The names of the outer argument list must match the inner aliases
            ' exactly, or the query refers to a column that does not exist.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.Grades", _
               "
    SELECT VALUE -- Constructing Grades
        [BayanModel.Grade](T1.Grade_ClusterCode, T1.Grade_PropertyCode, T1.Grade_GradeCode, T1.Grade_GradeName, T1.Grade_GradeNameAlternate, T1.Grade_InterfaceCode, T1.Grade_SCPoints, T1.Grade_LevelCode, T1.Grade_EligibleForOvertime, T1.Grade_OvertimeCompensationMethodID, T1.Grade_BOTCodeValue)
    FROM (
        SELECT 
            T.ClusterCode AS Grade_ClusterCode, 
            T.PropertyCode AS Grade_PropertyCode, 
            T.GradeCode AS Grade_GradeCode, 
            T.GradeName AS Grade_GradeName, 
            T.GradeNameAlternate AS Grade_GradeNameAlternate, 
            T.InterfaceCode AS Grade_InterfaceCode, 
            T.SCPoints AS Grade_SCPoints, 
            T.LevelCode AS Grade_LevelCode, 
            T.EligibleForOvertime AS Grade_EligibleForOvertime, 
            T.OvertimeCompensationMethodID AS Grade_OvertimeCompensationMethodID, 
            T.BOTCodeValue AS Grade_BOTCodeValue, 
            True AS _from0
        FROM BayanModelStoreContainer.Grades AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the HealthStates set. It uses five columns: two scope codes, a code,
        ''' a name and an alternate name.
        ''' </summary>
        Private Function GetView369() As KeyValuePair(Of String, String)
            ' Each store row becomes one BayanModel.HealthState, with HealthStateCode as the third
            ' argument.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.HealthStates", _
               "
    SELECT VALUE -- Constructing HealthStates
        [BayanModel.HealthState](T1.HealthState_ClusterCode, T1.HealthState_PropertyCode, T1.HealthState_HealthStateCode, T1.HealthState_HealthStateName, T1.HealthState_HealthStateNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS HealthState_ClusterCode, 
            T.PropertyCode AS HealthState_PropertyCode, 
            T.HealthStateCode AS HealthState_HealthStateCode, 
            T.HealthStateName AS HealthState_HealthStateName, 
            T.HealthStateNameAlternate AS HealthState_HealthStateNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.HealthStates AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the HirePoints set from the HirePoints store table.
        ''' </summary>
        Private Function GetView370() As KeyValuePair(Of String, String)
            ' The store column is HirePointsCode, with a plural Points, and its alias is
            ' HirePoint_HirePointsCode. That alias must be spelled the same way in the constructor
            ' list, where it is the third argument.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.HirePoints", _
               "
    SELECT VALUE -- Constructing HirePoints
        [BayanModel.HirePoint](T1.HirePoint_ClusterCode, T1.HirePoint_PropertyCode, T1.HirePoint_HirePointsCode, T1.HirePoint_HirePointName, T1.HirePoint_HirePointNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS HirePoint_ClusterCode, 
            T.PropertyCode AS HirePoint_PropertyCode, 
            T.HirePointsCode AS HirePoint_HirePointsCode, 
            T.HirePointName AS HirePoint_HirePointName, 
            T.HirePointNameAlternate AS HirePoint_HirePointNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.HirePoints AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the HireSources set. It follows the same five-column code, name and
        ''' alternate name pattern as HirePoints and HealthStates.
        ''' </summary>
        Private Function GetView371() As KeyValuePair(Of String, String)
            ' HireSourceCode is the third argument, and the constant _from0 is the sixth inner
            ' column.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.HireSources", _
               "
    SELECT VALUE -- Constructing HireSources
        [BayanModel.HireSource](T1.HireSource_ClusterCode, T1.HireSource_PropertyCode, T1.HireSource_HireSourceCode, T1.HireSource_HireSourceName, T1.HireSource_HireSourceNameAlternate)
    FROM (
        SELECT 
            T.ClusterCode AS HireSource_ClusterCode, 
            T.PropertyCode AS HireSource_PropertyCode, 
            T.HireSourceCode AS HireSource_HireSourceCode, 
            T.HireSourceName AS HireSource_HireSourceName, 
            T.HireSourceNameAlternate AS HireSource_HireSourceNameAlternate, 
            True AS _from0
        FROM BayanModelStoreContainer.HireSources AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the MessagesLogs set. Its store table is the singular MessagesLog,
        ''' so the plural entity set name and the singular table name must each be kept as written.
        ''' </summary>
        Private Function GetView372() As KeyValuePair(Of String, String)
            ' The constructor takes six arguments: ClusterCode, PropertyCode, EmployeeNumber,
            ' MessageTypeCode, MessageID and MessageDescription, in that order.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MessagesLogs", _
               "
    SELECT VALUE -- Constructing MessagesLogs
        [BayanModel.MessagesLog](T1.MessagesLog_ClusterCode, T1.MessagesLog_PropertyCode, T1.MessagesLog_EmployeeNumber, T1.MessagesLog_MessageTypeCode, T1.MessagesLog_MessageID, T1.MessagesLog_MessageDescription)
    FROM (
        SELECT 
            T.ClusterCode AS MessagesLog_ClusterCode, 
            T.PropertyCode AS MessagesLog_PropertyCode, 
            T.EmployeeNumber AS MessagesLog_EmployeeNumber, 
            T.MessageTypeCode AS MessagesLog_MessageTypeCode, 
            T.MessageID AS MessagesLog_MessageID, 
            T.MessageDescription AS MessagesLog_MessageDescription, 
            True AS _from0
        FROM BayanModelStoreContainer.MessagesLog AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the MonthlyExchangeRates set from the MonthlyExchangeRates store
        ''' table, with five columns.
        ''' </summary>
        Private Function GetView373() As KeyValuePair(Of String, String)
            ' ExchangeRate is the fifth and last constructor argument, preceded by PayMonth and
            ' CurrencyCode.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyExchangeRates", _
               "
    SELECT VALUE -- Constructing MonthlyExchangeRates
        [BayanModel.MonthlyExchangeRate](T1.MonthlyExchangeRate_ClusterCode, T1.MonthlyExchangeRate_PropertyCode, T1.MonthlyExchangeRate_PayMonth, T1.MonthlyExchangeRate_CurrencyCode, T1.MonthlyExchangeRate_ExchangeRate)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyExchangeRate_ClusterCode, 
            T.PropertyCode AS MonthlyExchangeRate_PropertyCode, 
            T.PayMonth AS MonthlyExchangeRate_PayMonth, 
            T.CurrencyCode AS MonthlyExchangeRate_CurrencyCode, 
            T.ExchangeRate AS MonthlyExchangeRate_ExchangeRate, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyExchangeRates AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the MonthlyLeaves set, whose entity type is BayanModel.MonthlyLeaf,
        ''' singular with "Leaf", while the store table is MonthlyLeaves.
        ''' </summary>
        Private Function GetView374() As KeyValuePair(Of String, String)
            ' The constructor takes 12 arguments. For example, DeductedDays is eighth and
            ' DeductionVacationTypeCode is twelfth. The aliases use the MonthlyLeaf_ prefix,
            ' matching the type name rather than the set name.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyLeaves", _
               "
    SELECT VALUE -- Constructing MonthlyLeaves
        [BayanModel.MonthlyLeaf](T1.MonthlyLeaf_ClusterCode, T1.MonthlyLeaf_PropertyCode, T1.MonthlyLeaf_PayMonth, T1.MonthlyLeaf_EmployeeNumber, T1.MonthlyLeaf_VacationTypeCode, T1.MonthlyLeaf_TotalHours, T1.MonthlyLeaf_DeductedHours, T1.MonthlyLeaf_DeductedDays, T1.MonthlyLeaf_Posted, T1.MonthlyLeaf_PostedBy, T1.MonthlyLeaf_PostedOn, T1.MonthlyLeaf_DeductionVacationTypeCode)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyLeaf_ClusterCode, 
            T.PropertyCode AS MonthlyLeaf_PropertyCode, 
            T.PayMonth AS MonthlyLeaf_PayMonth, 
            T.EmployeeNumber AS MonthlyLeaf_EmployeeNumber, 
            T.VacationTypeCode AS MonthlyLeaf_VacationTypeCode, 
            T.TotalHours AS MonthlyLeaf_TotalHours, 
            T.DeductedHours AS MonthlyLeaf_DeductedHours, 
            T.DeductedDays AS MonthlyLeaf_DeductedDays, 
            T.Posted AS MonthlyLeaf_Posted, 
            T.PostedBy AS MonthlyLeaf_PostedBy, 
            T.PostedOn AS MonthlyLeaf_PostedOn, 
            T.DeductionVacationTypeCode AS MonthlyLeaf_DeductionVacationTypeCode, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyLeaves AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the MonthlyPayrolls set. It is the only method that assembles its
        ''' query in a StringBuilder before pairing it with the key, and it returns the same kind of
        ''' pair as the others.
        ''' </summary>
        Private Function GetView375() As KeyValuePair(Of String, String)
            ' 4314 is only the builder's initial capacity. If the appended text is longer the
            ' builder grows, so the resulting query text does not depend on this number.
            Dim builder As New StringBuilder(4314)
            ' The constructor takes 44 arguments and the inner SELECT yields 45 columns. For
            ' example, NetSalary is 26th and Precalculated is 44th. The store table is the
            ' singular MonthlyPayroll, while the set is MonthlyPayrolls.
            builder.Append("
    SELECT VALUE -- Constructing MonthlyPayrolls
        [BayanModel.MonthlyPayroll](T1.MonthlyPayroll_ClusterCode, T1.MonthlyPayroll_PropertyCode, T1.MonthlyPayroll_PayMonth, T1.MonthlyPayroll_EmployeeNumber, T1.MonthlyPayroll_UnitID, T1.MonthlyPayroll_EmployeeTypeCode, T1.MonthlyPayroll_OccupationCode, T1.MonthlyPayroll_GradeCode, T1.MonthlyPayroll_TotalDays, T1.MonthlyPayroll_PaidVacationDays, T1.MonthlyPayroll_DueDays, T1.MonthlyPayroll_UnpaidVacationDays, T1.MonthlyPayroll_PaidDays, T1.MonthlyPayroll_WorkingDays, T1.MonthlyPayroll_SCPoints, T1.MonthlyPayroll_ActualSCPoints, T1.MonthlyPayroll_CurrencyCode, T1.MonthlyPayroll_ExchangeRate, T1.MonthlyPayroll_BasicSalary, T1.MonthlyPayroll_ActualBasicSalary, T1.MonthlyPayroll_DueSalary, T1.MonthlyPayroll_TotalAllowances, T1.MonthlyPayroll_TotalInkindAllowances, T1.MonthlyPayroll_GrossSalary, T1.MonthlyPayroll_TotalDeductions, T1.MonthlyPayroll_NetSalary, T1.MonthlyPayroll_TaxableIncome, T1.MonthlyPayroll_IncomeTax, T1.MonthlyPayroll_Notes, T1.MonthlyPayroll_Calculated, T1.MonthlyPayroll_DueVacationDays, T1.MonthlyPayroll_Terminated, T1.MonthlyPayroll_SSSalary, T1.MonthlyPayroll_SuspendSalary, T1.MonthlyPayroll_BankBranchCode, T1.MonthlyPayroll_SSEnrollmentDate, T1.MonthlyPayroll_SSDays, T1.MonthlyPayroll_MonthPayrollDays, T1.MonthlyPayroll_PayrollUnitPropertyCode, T1.MonthlyPayroll_PayrollUnitID, T1.MonthlyPayroll_IndemnitySalary, T1.MonthlyPayroll_APVOFDays, T1.MonthlyPayroll_UPVOFDays, T1.MonthlyPayroll_Precalculated)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayroll_ClusterCode, 
            T.PropertyCode AS MonthlyPayroll_PropertyCode, 
            T.PayMonth AS MonthlyPayroll_PayMonth, 
            T.EmployeeNumber AS MonthlyPayroll_EmployeeNumber, 
            T.UnitID AS MonthlyPayroll_UnitID, 
            T.EmployeeTypeCode AS MonthlyPayroll_EmployeeTypeCode, 
            T.OccupationCode AS MonthlyPayroll_OccupationCode, 
            T.GradeCode AS MonthlyPayroll_GradeCode, 
            T.TotalDays AS MonthlyPayroll_TotalDays, 
            T.PaidVacationDays AS MonthlyPayroll_PaidVacationDays, 
            T.DueDays AS MonthlyPayroll_DueDays, 
            T.UnpaidVacationDays AS MonthlyPayroll_UnpaidVacationDays, 
            T.PaidDays AS MonthlyPayroll_PaidDays, 
            T.WorkingDays AS MonthlyPayroll_WorkingDays, 
            T.SCPoints AS MonthlyPayroll_SCPoints, 
            T.ActualSCPoints AS MonthlyPayroll_ActualSCPoints, 
            T.CurrencyCode AS MonthlyPayroll_CurrencyCode, 
            T.ExchangeRate AS MonthlyPayroll_ExchangeRate, 
            T.BasicSalary AS MonthlyPayroll_BasicSalary, 
            T.ActualBasicSalary AS MonthlyPayroll_ActualBasicSalary, 
            T.DueSalary AS MonthlyPayroll_DueSalary, 
            T.TotalAllowances AS MonthlyPayroll_TotalAllowances, 
            T.TotalInkindAllowances AS MonthlyPayroll_TotalInkindAllowances, 
            T.GrossSalary AS MonthlyPayroll_GrossSalary, 
            T.TotalDeductions AS MonthlyPayroll_TotalDeductions, 
            T.NetSalary AS MonthlyPayroll_NetSalary, 
            T.TaxableIncome AS MonthlyPayroll_TaxableIncome, 
            T.IncomeTax AS MonthlyPayroll_IncomeTax, 
            T.Notes AS MonthlyPayroll_Notes, 
            T.Calculated AS MonthlyPayroll_Calculated, 
            T.DueVacationDays AS MonthlyPayroll_DueVacationDays, 
            T.Terminated AS MonthlyPayroll_Terminated, 
            T.SSSalary AS MonthlyPayroll_SSSalary, 
            T.SuspendSalary AS MonthlyPayroll_SuspendSalary, 
            T.BankBranchCode AS MonthlyPayroll_BankBranchCode, 
            T.SSEnrollmentDate AS MonthlyPayroll_SSEnrollmentDate, 
            T.SSDays AS MonthlyPayroll_SSDays, 
            T.MonthPayrollDays AS MonthlyPayroll_MonthPayrollDays, 
            T.PayrollUnitPropertyCode AS MonthlyPayroll_PayrollUnitPropertyCode, 
            T.PayrollUnitID AS MonthlyPayroll_PayrollUnitID, 
            T.IndemnitySalary AS MonthlyPayroll_IndemnitySalary, 
            T.APVOFDays AS MonthlyPayroll_APVOFDays, 
            T.UPVOFDays AS MonthlyPayroll_UPVOFDays, 
            T.Precalculated AS MonthlyPayroll_Precalculated, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyPayroll AS T
    ) AS T1")
            ' The pair is created only after all query text has been appended.
            ' StringBuilder.ToString returns a new string, so later use of the builder would not
            ' change the returned view.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrolls", _
               builder.ToString())
            ' The builder is local to this call, so each call starts from an empty buffer.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the MonthlyPayrollAccrualPayments set from the store table of the
        ''' same name, with eight columns.
        ''' </summary>
        Private Function GetView376() As KeyValuePair(Of String, String)
            ' Order: ClusterCode, PropertyCode, PayMonth, EmployeeNumber, VacationTypeCode,
            ' PaidDays, PayRate, PaymentSalary. For example, PayRate is seventh.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollAccrualPayments", _
               "
    SELECT VALUE -- Constructing MonthlyPayrollAccrualPayments
        [BayanModel.MonthlyPayrollAccrualPayment](T1.MonthlyPayrollAccrualPayment_ClusterCode, T1.MonthlyPayrollAccrualPayment_PropertyCode, T1.MonthlyPayrollAccrualPayment_PayMonth, T1.MonthlyPayrollAccrualPayment_EmployeeNumber, T1.MonthlyPayrollAccrualPayment_VacationTypeCode, T1.MonthlyPayrollAccrualPayment_PaidDays, T1.MonthlyPayrollAccrualPayment_PayRate, T1.MonthlyPayrollAccrualPayment_PaymentSalary)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayrollAccrualPayment_ClusterCode, 
            T.PropertyCode AS MonthlyPayrollAccrualPayment_PropertyCode, 
            T.PayMonth AS MonthlyPayrollAccrualPayment_PayMonth, 
            T.EmployeeNumber AS MonthlyPayrollAccrualPayment_EmployeeNumber, 
            T.VacationTypeCode AS MonthlyPayrollAccrualPayment_VacationTypeCode, 
            T.PaidDays AS MonthlyPayrollAccrualPayment_PaidDays, 
            T.PayRate AS MonthlyPayrollAccrualPayment_PayRate, 
            T.PaymentSalary AS MonthlyPayrollAccrualPayment_PaymentSalary, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyPayrollAccrualPayments AS T
    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the MonthlyPayrollAdvances set from the MonthlyPayrollAdvances store
        ''' table. It is the last view in this class.
        ''' </summary>
        Private Function GetView377() As KeyValuePair(Of String, String)
            ' The constructor takes seven arguments, ending with AdvanceAmount sixth and
            ' WFRequestID seventh. Every row of the store table becomes one
            ' BayanModel.MonthlyPayrollAdvance.
            Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollAdvances", _
               "
    SELECT VALUE -- Constructing MonthlyPayrollAdvances
        [BayanModel.MonthlyPayrollAdvance](T1.MonthlyPayrollAdvance_ClusterCode, T1.MonthlyPayrollAdvance_PropertyCode, T1.MonthlyPayrollAdvance_PayMonth, T1.MonthlyPayrollAdvance_EmployeeNumber, T1.MonthlyPayrollAdvance_DocumentNumber, T1.MonthlyPayrollAdvance_AdvanceAmount, T1.MonthlyPayrollAdvance_WFRequestID)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayrollAdvance_ClusterCode, 
            T.PropertyCode AS MonthlyPayrollAdvance_PropertyCode, 
            T.PayMonth AS MonthlyPayrollAdvance_PayMonth, 
            T.EmployeeNumber AS MonthlyPayrollAdvance_EmployeeNumber, 
            T.DocumentNumber AS MonthlyPayrollAdvance_DocumentNumber, 
            T.AdvanceAmount AS MonthlyPayrollAdvance_AdvanceAmount, 
            T.WFRequestID AS MonthlyPayrollAdvance_WFRequestID, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyPayrollAdvances AS T
    ) AS T1")
            ' The key must match the entity set name exactly, including the BayanEntities prefix,
            ' for the view to be tied to that set.
            Return result
        End Function
    End Class
End Namespace
