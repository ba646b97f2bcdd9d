' Supplies the Entity Framework mapping layer with fixed Entity SQL query views for fifteen entity
' sets, from MonthlyPayrollAllowances through Salutations, as part of a class derived from
' EntityViewContainer. Each private function returns one KeyValuePair: the key is an entity set
' name in the BayanEntities container, and the value is an Entity SQL query. That query reads
' every row of one table in BayanModelStoreContainer and builds a BayanModel entity from its
' columns. No function takes input, reads shared state or calls another, so they can run in any
' order and each always returns a pair with the same content. Most build their text in one
' concatenation expression, while GetView389 and GetView390 assemble theirs piece by piece in a
' StringBuilder.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Maps the MonthlyPayrollAllowances set onto the MonthlyPayrollAllowances table through twelve
    ''' columns. The inner SELECT renames each store column T.X to MonthlyPayrollAllowance_X. The
    ''' outer SELECT VALUE then passes those aliases, in the same order, as constructor arguments to
    ''' BayanModel.MonthlyPayrollAllowance. For example, T.PayMonth becomes
    ''' MonthlyPayrollAllowance_PayMonth and then the third argument. An Entity SQL type constructor
    ''' binds its arguments by position, so a new or reordered column must change both lists
    ''' together and follow the property order of the entity type.
    ''' </summary>
    Private Function GetView378() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The query has no WHERE clause or join, so each table row yields exactly one entity and
        ' no row is dropped. The text starts with vbCrLf and carries indentation only for layout,
        ' and Entity SQL ignores that whitespace. The constant True column _from0 is projected by
        ' the inner query, but the outer constructor does not take it as an argument.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollAllowances", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollAllowances" & vbCrLf &
            "        [BayanModel.MonthlyPayrollAllowance](T1.MonthlyPayrollAllowance_ClusterCode, T1.MonthlyPayrollAllowance_PropertyCode, T1.MonthlyPayrollAllowance_PayMonth, T1.MonthlyPayrollAllowance_EmployeeNumber, T1.MonthlyPayrollAllowance_AllowanceCode, T1.MonthlyPayrollAllowance_AllowanceDays, T1.MonthlyPayrollAllowance_AllowanceAmount, T1.MonthlyPayrollAllowance_CalculatedAllowanceDays, T1.MonthlyPayrollAllowance_CalculatedAmount, T1.MonthlyPayrollAllowance_TotalAmount, T1.MonthlyPayrollAllowance_OriginalAmount, T1.MonthlyPayrollAllowance_ForMonth)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollAllowance_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollAllowance_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollAllowance_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollAllowance_EmployeeNumber, " & vbCrLf &
            "            T.AllowanceCode AS MonthlyPayrollAllowance_AllowanceCode, " & vbCrLf &
            "            T.AllowanceDays AS MonthlyPayrollAllowance_AllowanceDays, " & vbCrLf &
            "            T.AllowanceAmount AS MonthlyPayrollAllowance_AllowanceAmount, " & vbCrLf &
            "            T.CalculatedAllowanceDays AS MonthlyPayrollAllowance_CalculatedAllowanceDays, " & vbCrLf &
            "            T.CalculatedAmount AS MonthlyPayrollAllowance_CalculatedAmount, " & vbCrLf &
            "            T.TotalAmount AS MonthlyPayrollAllowance_TotalAmount, " & vbCrLf &
            "            T.OriginalAmount AS MonthlyPayrollAllowance_OriginalAmount, " & vbCrLf &
            "            T.ForMonth AS MonthlyPayrollAllowance_ForMonth, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollAllowances AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the MonthlyPayrollCasualSheets set through ten columns, from ClusterCode to SCAmount,
    ''' onto the BayanModel.MonthlyPayrollCasualSheet constructor in the same positional order. The
    ''' set name in the key is plural, but the store table in the FROM clause is the singular
    ''' MonthlyPayrollCasualSheet. The two names are separate strings, so renaming the set or the
    ''' table changes only one of them.
    ''' </summary>
    Private Function GetView379() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' TotalPay and SCAmount are read as stored values. No arithmetic from DailyRate,
        ' RegularDays or SCDailyRate happens in this query, so any relation between these columns
        ' has to be kept wherever the table is written.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollCasualSheets", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollCasualSheets" & vbCrLf &
            "        [BayanModel.MonthlyPayrollCasualSheet](T1.MonthlyPayrollCasualSheet_ClusterCode, T1.MonthlyPayrollCasualSheet_PropertyCode, T1.MonthlyPayrollCasualSheet_PayMonth, T1.MonthlyPayrollCasualSheet_EmployeeNumber, T1.MonthlyPayrollCasualSheet_DailyRate, T1.MonthlyPayrollCasualSheet_RegularDays, T1.MonthlyPayrollCasualSheet_OffDays, T1.MonthlyPayrollCasualSheet_TotalPay, T1.MonthlyPayrollCasualSheet_SCDailyRate, T1.MonthlyPayrollCasualSheet_SCAmount)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollCasualSheet_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollCasualSheet_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollCasualSheet_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollCasualSheet_EmployeeNumber, " & vbCrLf &
            "            T.DailyRate AS MonthlyPayrollCasualSheet_DailyRate, " & vbCrLf &
            "            T.RegularDays AS MonthlyPayrollCasualSheet_RegularDays, " & vbCrLf &
            "            T.OffDays AS MonthlyPayrollCasualSheet_OffDays, " & vbCrLf &
            "            T.TotalPay AS MonthlyPayrollCasualSheet_TotalPay, " & vbCrLf &
            "            T.SCDailyRate AS MonthlyPayrollCasualSheet_SCDailyRate, " & vbCrLf &
            "            T.SCAmount AS MonthlyPayrollCasualSheet_SCAmount, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollCasualSheet AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the MonthlyPayrollCityLedgers set through seven columns. The four leading columns are
    ''' ClusterCode, PropertyCode, PayMonth and EmployeeNumber, as in the other MonthlyPayroll views
    ''' here. DocumentNumber, CityLedgerAmount and Notes then take constructor positions five to
    ''' seven. As with the casual sheet view, the table name MonthlyPayrollCityLedger is singular
    ''' while the set name is plural.
    ''' </summary>
    Private Function GetView380() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Notes passes through unchanged, so a null in the table stays null on the entity,
        ' provided the model property allows it. Otherwise the failure surfaces when the framework
        ' loads the row, not here.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollCityLedgers", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollCityLedgers" & vbCrLf &
            "        [BayanModel.MonthlyPayrollCityLedger](T1.MonthlyPayrollCityLedger_ClusterCode, T1.MonthlyPayrollCityLedger_PropertyCode, T1.MonthlyPayrollCityLedger_PayMonth, T1.MonthlyPayrollCityLedger_EmployeeNumber, T1.MonthlyPayrollCityLedger_DocumentNumber, T1.MonthlyPayrollCityLedger_CityLedgerAmount, T1.MonthlyPayrollCityLedger_Notes)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollCityLedger_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollCityLedger_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollCityLedger_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollCityLedger_EmployeeNumber, " & vbCrLf &
            "            T.DocumentNumber AS MonthlyPayrollCityLedger_DocumentNumber, " & vbCrLf &
            "            T.CityLedgerAmount AS MonthlyPayrollCityLedger_CityLedgerAmount, " & vbCrLf &
            "            T.Notes AS MonthlyPayrollCityLedger_Notes, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollCityLedger AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the MonthlyPayrollDeductions set through twelve columns onto
    ''' BayanModel.MonthlyPayrollDeduction. The order differs from the allowance view. In the
    ''' allowance view, AllowanceDays and CalculatedAllowanceDays sit before or between the amounts.
    ''' Here, DeductionDays and CalculatedDeductionDays come tenth and eleventh, after
    ''' EmployerShareAmount. Copying a column list from one view into the other would therefore
    ''' shift arguments onto the wrong properties.
    ''' </summary>
    Private Function GetView381() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' ForMonth is the last constructor argument, at position twelve. It is read straight from
        ' the store column of the same name, and PayMonth is never used to derive it.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollDeductions", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollDeductions" & vbCrLf &
            "        [BayanModel.MonthlyPayrollDeduction](T1.MonthlyPayrollDeduction_ClusterCode, T1.MonthlyPayrollDeduction_PropertyCode, T1.MonthlyPayrollDeduction_PayMonth, T1.MonthlyPayrollDeduction_EmployeeNumber, T1.MonthlyPayrollDeduction_DeductionCode, T1.MonthlyPayrollDeduction_DeductionAmount, T1.MonthlyPayrollDeduction_CalculatedAmount, T1.MonthlyPayrollDeduction_TotalAmount, T1.MonthlyPayrollDeduction_EmployerShareAmount, T1.MonthlyPayrollDeduction_DeductionDays, T1.MonthlyPayrollDeduction_CalculatedDeductionDays, T1.MonthlyPayrollDeduction_ForMonth)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollDeduction_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollDeduction_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollDeduction_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollDeduction_EmployeeNumber, " & vbCrLf &
            "            T.DeductionCode AS MonthlyPayrollDeduction_DeductionCode, " & vbCrLf &
            "            T.DeductionAmount AS MonthlyPayrollDeduction_DeductionAmount, " & vbCrLf &
            "            T.CalculatedAmount AS MonthlyPayrollDeduction_CalculatedAmount, " & vbCrLf &
            "            T.TotalAmount AS MonthlyPayrollDeduction_TotalAmount, " & vbCrLf &
            "            T.EmployerShareAmount AS MonthlyPayrollDeduction_EmployerShareAmount, " & vbCrLf &
            "            T.DeductionDays AS MonthlyPayrollDeduction_DeductionDays, " & vbCrLf &
            "            T.CalculatedDeductionDays AS MonthlyPayrollDeduction_CalculatedDeductionDays, " & vbCrLf &
            "            T.ForMonth AS MonthlyPayrollDeduction_ForMonth, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollDeductions AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the MonthlyPayrollLaborSheets set through twelve columns taken from the singular
    ''' MonthlyPayrollLaborSheet table. Hours and pay come in pairs: HourlyRate, RegularHours,
    ''' OffHours and RegularPay fill positions five to eight. XHRate, ExtraHours, ExtraPay and
    ''' TotalPay fill positions nine to twelve. None of the pay figures is computed in the query;
    ''' each is the stored value.
    ''' </summary>
    Private Function GetView382() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The column names XHRate and the rest pass through with only the
        ' MonthlyPayrollLaborSheet_ prefix added, so each alias here must match the inner SELECT
        ' character for character.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollLaborSheets", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollLaborSheets" & vbCrLf &
            "        [BayanModel.MonthlyPayrollLaborSheet](T1.MonthlyPayrollLaborSheet_ClusterCode, T1.MonthlyPayrollLaborSheet_PropertyCode, T1.MonthlyPayrollLaborSheet_PayMonth, T1.MonthlyPayrollLaborSheet_EmployeeNumber, T1.MonthlyPayrollLaborSheet_HourlyRate, T1.MonthlyPayrollLaborSheet_RegularHours, T1.MonthlyPayrollLaborSheet_OffHours, T1.MonthlyPayrollLaborSheet_RegularPay, T1.MonthlyPayrollLaborSheet_XHRate, T1.MonthlyPayrollLaborSheet_ExtraHours, T1.MonthlyPayrollLaborSheet_ExtraPay, T1.MonthlyPayrollLaborSheet_TotalPay)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollLaborSheet_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollLaborSheet_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollLaborSheet_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollLaborSheet_EmployeeNumber, " & vbCrLf &
            "            T.HourlyRate AS MonthlyPayrollLaborSheet_HourlyRate, " & vbCrLf &
            "            T.RegularHours AS MonthlyPayrollLaborSheet_RegularHours, " & vbCrLf &
            "            T.OffHours AS MonthlyPayrollLaborSheet_OffHours, " & vbCrLf &
            "            T.RegularPay AS MonthlyPayrollLaborSheet_RegularPay, " & vbCrLf &
            "            T.XHRate AS MonthlyPayrollLaborSheet_XHRate, " & vbCrLf &
            "            T.ExtraHours AS MonthlyPayrollLaborSheet_ExtraHours, " & vbCrLf &
            "            T.ExtraPay AS MonthlyPayrollLaborSheet_ExtraPay, " & vbCrLf &
            "            T.TotalPay AS MonthlyPayrollLaborSheet_TotalPay, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollLaborSheet AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the MonthlyPayrollTaxCalculations set through thirteen columns, the widest
    ''' single-expression view in this file. The singular MonthlyPayrollTaxCalculation table
    ''' supplies RecordNumber, RecordDescription, ExemptionAmount, TaxableIncome, RecordType,
    ''' TaxPercent, AllowanceCode, ForMonth and ExemptionTypeID after the four shared leading
    ''' columns. ExemptionTypeID is last, at position thirteen, so any new column added to the
    ''' entity goes after it only if the entity type also declares it there.
    ''' </summary>
    Private Function GetView383() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' TaxPercent and TaxableIncome are returned as stored, and no tax amount is computed in
        ' this view.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollTaxCalculations", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollTaxCalculations" & vbCrLf &
            "        [BayanModel.MonthlyPayrollTaxCalculation](T1.MonthlyPayrollTaxCalculation_ClusterCode, T1.MonthlyPayrollTaxCalculation_PropertyCode, T1.MonthlyPayrollTaxCalculation_PayMonth, T1.MonthlyPayrollTaxCalculation_EmployeeNumber, T1.MonthlyPayrollTaxCalculation_RecordNumber, T1.MonthlyPayrollTaxCalculation_RecordDescription, T1.MonthlyPayrollTaxCalculation_ExemptionAmount, T1.MonthlyPayrollTaxCalculation_TaxableIncome, T1.MonthlyPayrollTaxCalculation_RecordType, T1.MonthlyPayrollTaxCalculation_TaxPercent, T1.MonthlyPayrollTaxCalculation_AllowanceCode, T1.MonthlyPayrollTaxCalculation_ForMonth, T1.MonthlyPayrollTaxCalculation_ExemptionTypeID)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollTaxCalculation_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollTaxCalculation_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollTaxCalculation_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollTaxCalculation_EmployeeNumber, " & vbCrLf &
            "            T.RecordNumber AS MonthlyPayrollTaxCalculation_RecordNumber, " & vbCrLf &
            "            T.RecordDescription AS MonthlyPayrollTaxCalculation_RecordDescription, " & vbCrLf &
            "            T.ExemptionAmount AS MonthlyPayrollTaxCalculation_ExemptionAmount, " & vbCrLf &
            "            T.TaxableIncome AS MonthlyPayrollTaxCalculation_TaxableIncome, " & vbCrLf &
            "            T.RecordType AS MonthlyPayrollTaxCalculation_RecordType, " & vbCrLf &
            "            T.TaxPercent AS MonthlyPayrollTaxCalculation_TaxPercent, " & vbCrLf &
            "            T.AllowanceCode AS MonthlyPayrollTaxCalculation_AllowanceCode, " & vbCrLf &
            "            T.ForMonth AS MonthlyPayrollTaxCalculation_ForMonth, " & vbCrLf &
            "            T.ExemptionTypeID AS MonthlyPayrollTaxCalculation_ExemptionTypeID, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollTaxCalculation AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the MonthlyPayrollVacations set through eleven columns. After the four leading columns,
    ''' VacationTypeCode is fifth. The balance movement columns follow in the order OpenBalance,
    ''' Added, Taken, Paid, Adjustment and CloseBalance, at positions six to eleven.
    ''' </summary>
    Private Function GetView384() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' CloseBalance is read from the table rather than derived from OpenBalance and the
        ' movements. A mismatch between these values in stored data is passed to the entity as it
        ' is.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollVacations", vbCrLf &
            "    SELECT VALUE -- Constructing MonthlyPayrollVacations" & vbCrLf &
            "        [BayanModel.MonthlyPayrollVacation](T1.MonthlyPayrollVacation_ClusterCode, T1.MonthlyPayrollVacation_PropertyCode, T1.MonthlyPayrollVacation_PayMonth, T1.MonthlyPayrollVacation_EmployeeNumber, T1.MonthlyPayrollVacation_VacationTypeCode, T1.MonthlyPayrollVacation_OpenBalance, T1.MonthlyPayrollVacation_Added, T1.MonthlyPayrollVacation_Taken, T1.MonthlyPayrollVacation_Paid, T1.MonthlyPayrollVacation_Adjustment, T1.MonthlyPayrollVacation_CloseBalance)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS MonthlyPayrollVacation_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS MonthlyPayrollVacation_PropertyCode, " & vbCrLf &
            "            T.PayMonth AS MonthlyPayrollVacation_PayMonth, " & vbCrLf &
            "            T.EmployeeNumber AS MonthlyPayrollVacation_EmployeeNumber, " & vbCrLf &
            "            T.VacationTypeCode AS MonthlyPayrollVacation_VacationTypeCode, " & vbCrLf &
            "            T.OpenBalance AS MonthlyPayrollVacation_OpenBalance, " & vbCrLf &
            "            T.Added AS MonthlyPayrollVacation_Added, " & vbCrLf &
            "            T.Taken AS MonthlyPayrollVacation_Taken, " & vbCrLf &
            "            T.Paid AS MonthlyPayrollVacation_Paid, " & vbCrLf &
            "            T.Adjustment AS MonthlyPayrollVacation_Adjustment, " & vbCrLf &
            "            T.CloseBalance AS MonthlyPayrollVacation_CloseBalance, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.MonthlyPayrollVacations AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the Occupations set through nine columns. The key columns are ClusterCode, PropertyCode
    ''' and OccupationCode, in that order, with names, InterfaceCode, Description, Active and
    ''' BOTCodeValue after them. Active is only projected and never used in a filter, so inactive
    ''' occupations appear in the set like any other row, and callers must filter on it themselves.
    ''' </summary>
    Private Function GetView385() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' BOTCodeValue keeps its spelling in both the alias and the constructor argument, and it
        ' fills the ninth and last position.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Occupations", vbCrLf &
            "    SELECT VALUE -- Constructing Occupations" & vbCrLf &
            "        [BayanModel.Occupation](T1.Occupation_ClusterCode, T1.Occupation_PropertyCode, T1.Occupation_OccupationCode, T1.Occupation_OccupationName, T1.Occupation_OccupationNameAlternate, T1.Occupation_InterfaceCode, T1.Occupation_Description, T1.Occupation_Active, T1.Occupation_BOTCodeValue)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS Occupation_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS Occupation_PropertyCode, " & vbCrLf &
            "            T.OccupationCode AS Occupation_OccupationCode, " & vbCrLf &
            "            T.OccupationName AS Occupation_OccupationName, " & vbCrLf &
            "            T.OccupationNameAlternate AS Occupation_OccupationNameAlternate, " & vbCrLf &
            "            T.InterfaceCode AS Occupation_InterfaceCode, " & vbCrLf &
            "            T.Description AS Occupation_Description, " & vbCrLf &
            "            T.Active AS Occupation_Active, " & vbCrLf &
            "            T.BOTCodeValue AS Occupation_BOTCodeValue, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.Occupations AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the OfficialDocumentTypes set through seven columns. DocumentNumberRequired and
    ''' ExpiryDateRequired, at positions six and seven, are only read here. Whether a document
    ''' actually supplies a number or an expiry date is not checked by this view.
    ''' </summary>
    Private Function GetView386() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The table and the set share the name OfficialDocumentTypes, so here the FROM clause and
        ' the key differ only in their container prefixes.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.OfficialDocumentTypes", vbCrLf &
            "    SELECT VALUE -- Constructing OfficialDocumentTypes" & vbCrLf &
            "        [BayanModel.OfficialDocumentType](T1.OfficialDocumentType_ClusterCode, T1.OfficialDocumentType_PropertyCode, T1.OfficialDocumentType_DocumentTypeCode, T1.OfficialDocumentType_DocumentTypeName, T1.OfficialDocumentType_DocumentTypeNameAlternate, T1.OfficialDocumentType_DocumentNumberRequired, T1.OfficialDocumentType_ExpiryDateRequired)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS OfficialDocumentType_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS OfficialDocumentType_PropertyCode, " & vbCrLf &
            "            T.DocumentTypeCode AS OfficialDocumentType_DocumentTypeCode, " & vbCrLf &
            "            T.DocumentTypeName AS OfficialDocumentType_DocumentTypeName, " & vbCrLf &
            "            T.DocumentTypeNameAlternate AS OfficialDocumentType_DocumentTypeNameAlternate, " & vbCrLf &
            "            T.DocumentNumberRequired AS OfficialDocumentType_DocumentNumberRequired, " & vbCrLf &
            "            T.ExpiryDateRequired AS OfficialDocumentType_ExpiryDateRequired, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.OfficialDocumentTypes AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the OvertimeTypes set through six columns, with OTRate last at position six. The rate
    ''' is passed through unchanged, so any scaling applied when overtime pay is worked out happens
    ''' outside this query.
    ''' </summary>
    Private Function GetView387() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The OT prefix on OTTypeCode, OTTypeName and OTTypeNameAlternate is part of the store
        ' column names and of the aliases, so both must change together.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.OvertimeTypes", vbCrLf &
            "    SELECT VALUE -- Constructing OvertimeTypes" & vbCrLf &
            "        [BayanModel.OvertimeType](T1.OvertimeType_ClusterCode, T1.OvertimeType_PropertyCode, T1.OvertimeType_OTTypeCode, T1.OvertimeType_OTTypeName, T1.OvertimeType_OTTypeNameAlternate, T1.OvertimeType_OTRate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS OvertimeType_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS OvertimeType_PropertyCode, " & vbCrLf &
            "            T.OTTypeCode AS OvertimeType_OTTypeCode, " & vbCrLf &
            "            T.OTTypeName AS OvertimeType_OTTypeName, " & vbCrLf &
            "            T.OTTypeNameAlternate AS OvertimeType_OTTypeNameAlternate, " & vbCrLf &
            "            T.OTRate AS OvertimeType_OTRate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.OvertimeTypes AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the PropertyAllowanceExclusions set through four columns: ClusterCode, PropertyCode,
    ''' RuleNumber and EmployeeNumber. Each row pairs a rule number with an employee number and
    ''' carries no amount or date. The view returns one entity per row without checking whether the
    ''' rule exists in PropertyAllowances.
    ''' </summary>
    Private Function GetView388() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PropertyAllowanceExclusions", vbCrLf &
            "    SELECT VALUE -- Constructing PropertyAllowanceExclusions" & vbCrLf &
            "        [BayanModel.PropertyAllowanceExclusion](T1.PropertyAllowanceExclusion_ClusterCode, T1.PropertyAllowanceExclusion_PropertyCode, T1.PropertyAllowanceExclusion_RuleNumber, T1.PropertyAllowanceExclusion_EmployeeNumber)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS PropertyAllowanceExclusion_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS PropertyAllowanceExclusion_PropertyCode, " & vbCrLf &
            "            T.RuleNumber AS PropertyAllowanceExclusion_RuleNumber, " & vbCrLf &
            "            T.EmployeeNumber AS PropertyAllowanceExclusion_EmployeeNumber, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.PropertyAllowanceExclusions AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the PropertyAllowances set through twenty-two columns, from ClusterCode to UnitID, onto
    ''' BayanModel.PropertyAllowance. The same twenty-two names appear twice, once in the
    ''' constructor list and once in the inner SELECT, and both lists must keep the same order. For
    ''' example, PercentOfBasic is ninth and AllowanceAmount tenth in each list.
    ''' </summary>
    Private Function GetView389() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' The 2404 only sets the builder's starting capacity. If the appended text grows past it,
        ' StringBuilder enlarges itself, so the number affects allocation and never the result.
        Dim sqlText As New System.Text.StringBuilder(2404)
        ' Fragments are cut at fixed widths regardless of word boundaries: this one ends in
        ' "Prope" and the next begins with "rtyAllowance". The query is valid only once every
        ' Append has run, in exactly this order.
        Call sqlText.Append(vbCrLf & "    SELECT VALUE -- Constructing PropertyAllowances" & vbCrLf & "        [BayanModel.Prope")
        Call sqlText.Append("rtyAllowance](T1.PropertyAllowance_ClusterCode, T1.PropertyAllowance_PropertyCod")
        Call sqlText.Append("e, T1.PropertyAllowance_RuleNumber, T1.PropertyAllowance_AllowanceCode, T1.Prope")
        Call sqlText.Append("rtyAllowance_OccupationCode, T1.PropertyAllowance_GradeCode, T1.PropertyAllowanc")
        Call sqlText.Append("e_Foreigner, T1.PropertyAllowance_DependantTypeCode, T1.PropertyAllowance_Percen")
        Call sqlText.Append("tOfBasic, T1.PropertyAllowance_AllowanceAmount, T1.PropertyAllowance_StartDate, ")
        Call sqlText.Append("T1.PropertyAllowance_EndDate, T1.PropertyAllowance_EmployeeTypeCode, T1.Property")
        Call sqlText.Append("Allowance_GenderCode, T1.PropertyAllowance_MaxCount, T1.PropertyAllowance_MaxAge")
        Call sqlText.Append(", T1.PropertyAllowance_DependantRelationCode, T1.PropertyAllowance_ServiceYears,")
        Call sqlText.Append(" T1.PropertyAllowance_NationalityCode, T1.PropertyAllowance_MaritalStateCode, T1")
        ' This fragment closes the constructor argument list after UnitID and opens the FROM
        ' subquery. The trailing spaces carry on as indentation into the next fragment.
        Call sqlText.Append(".PropertyAllowance_SchoolTypeCode, T1.PropertyAllowance_UnitID)" & vbCrLf & "    FROM (" & vbCrLf & "   ")
        ' The inner SELECT starts here. From this point each fragment pairs a store column T.X
        ' with its PropertyAllowance_X alias, sometimes split across two Append calls.
        Call sqlText.Append("     SELECT " & vbCrLf & "            T.ClusterCode AS PropertyAllowance_ClusterCode, " & vbCrLf & "    ")
        Call sqlText.Append("        T.PropertyCode AS PropertyAllowance_PropertyCode, " & vbCrLf & "            T.RuleNu")
        Call sqlText.Append("mber AS PropertyAllowance_RuleNumber, " & vbCrLf & "            T.AllowanceCode AS PropertyA")
        Call sqlText.Append("llowance_AllowanceCode, " & vbCrLf & "            T.OccupationCode AS PropertyAllowance_Occu")
        Call sqlText.Append("pationCode, " & vbCrLf & "            T.GradeCode AS PropertyAllowance_GradeCode, " & vbCrLf & "        ")
        ' The alias "PropertyAllowance_Foreigner" is completed here from the text that ended the
        ' previous fragment. Removing or editing a single Append breaks names at both of its
        ' edges.
        Call sqlText.Append("    T.Foreigner AS PropertyAllowance_Foreigner, " & vbCrLf & "            T.DependantTypeCod")
        Call sqlText.Append("e AS PropertyAllowance_DependantTypeCode, " & vbCrLf & "            T.PercentOfBasic AS Prop")
        Call sqlText.Append("ertyAllowance_PercentOfBasic, " & vbCrLf & "            T.AllowanceAmount AS PropertyAllowan")
        ' This fragment ends with vbCrLf and the next one starts with the indentation. The line
        ' break between StartDate and EndDate therefore spans two calls.
        Call sqlText.Append("ce_AllowanceAmount, " & vbCrLf & "            T.StartDate AS PropertyAllowance_StartDate, " & vbCrLf)
        Call sqlText.Append("            T.EndDate AS PropertyAllowance_EndDate, " & vbCrLf & "            T.EmployeeType")
        Call sqlText.Append("Code AS PropertyAllowance_EmployeeTypeCode, " & vbCrLf & "            T.GenderCode AS Proper")
        Call sqlText.Append("tyAllowance_GenderCode, " & vbCrLf & "            T.MaxCount AS PropertyAllowance_MaxCount, ")
        ' The leading vbCrLf is needed because the previous fragment ended with "MaxCount, " and
        ' no line break.
        Call sqlText.Append(vbCrLf & "            T.MaxAge AS PropertyAllowance_MaxAge, " & vbCrLf & "            T.DependantRel")
        Call sqlText.Append("ationCode AS PropertyAllowance_DependantRelationCode, " & vbCrLf & "            T.ServiceYea")
        Call sqlText.Append("rs AS PropertyAllowance_ServiceYears, " & vbCrLf & "            T.NationalityCode AS Propert")
        Call sqlText.Append("yAllowance_NationalityCode, " & vbCrLf & "            T.MaritalStateCode AS PropertyAllowanc")
        Call sqlText.Append("e_MaritalStateCode, " & vbCrLf & "            T.SchoolTypeCode AS PropertyAllowance_SchoolTy")
        ' UnitID is the last data column. The constant True column _from0 is then split across
        ' this fragment and the next as "True A" plus "S _from0".
        Call sqlText.Append("peCode, " & vbCrLf & "            T.UnitID AS PropertyAllowance_UnitID, " & vbCrLf & "            True A")
        ' The FROM clause reads the PropertyAllowances table, which has the same name as the set
        ' in the key. No condition is applied, so every rule row, whatever its StartDate or
        ' EndDate, becomes an entity.
        Call sqlText.Append("S _from0" & vbCrLf & "        FROM BayanModelStoreContainer.PropertyAllowances AS T" & vbCrLf & "    ) A")
        ' These three characters finish the subquery alias "AS T1", which the outer constructor
        ' list references. Without them the query would end in a bare "A".
        Call sqlText.Append("S T1")
        ' The key is paired only after ToString, so the value holds the fully joined text, and
        ' later changes to the builder could not alter it.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PropertyAllowances", sqlText.ToString())
        Return value
    End Function

    ''' <summary>
    ''' Maps the PropertyDeductions set with the same twenty-two-column layout as the
    ''' PropertyAllowances view. Deduction replaces Allowance in every name, and DeductionCode and
    ''' DeductionAmount take positions four and ten. "Deduction" and "Allowance" are both nine
    ''' letters long, so every fragment below breaks at the same place as its counterpart and the
    ''' total length is unchanged. That is why the starting capacity is also 2404.
    ''' </summary>
    Private Function GetView390() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' As above, the capacity is only an initial allocation, and a longer query would still be
        ' built correctly.
        Dim sqlText As New System.Text.StringBuilder(2404)
        ' Splits such as "Prope" and "rtyDeduction" mirror the allowance view. A change made in
        ' one of these two views has to be repeated at the matching fragment of the other to keep
        ' them parallel.
        Call sqlText.Append(vbCrLf & "    SELECT VALUE -- Constructing PropertyDeductions" & vbCrLf & "        [BayanModel.Prope")
        Call sqlText.Append("rtyDeduction](T1.PropertyDeduction_ClusterCode, T1.PropertyDeduction_PropertyCod")
        Call sqlText.Append("e, T1.PropertyDeduction_RuleNumber, T1.PropertyDeduction_DeductionCode, T1.Prope")
        Call sqlText.Append("rtyDeduction_OccupationCode, T1.PropertyDeduction_GradeCode, T1.PropertyDeductio")
        Call sqlText.Append("n_Foreigner, T1.PropertyDeduction_DependantTypeCode, T1.PropertyDeduction_Percen")
        Call sqlText.Append("tOfBasic, T1.PropertyDeduction_DeductionAmount, T1.PropertyDeduction_StartDate, ")
        Call sqlText.Append("T1.PropertyDeduction_EndDate, T1.PropertyDeduction_EmployeeTypeCode, T1.Property")
        Call sqlText.Append("Deduction_GenderCode, T1.PropertyDeduction_MaxCount, T1.PropertyDeduction_MaxAge")
        Call sqlText.Append(", T1.PropertyDeduction_DependantRelationCode, T1.PropertyDeduction_ServiceYears,")
        Call sqlText.Append(" T1.PropertyDeduction_NationalityCode, T1.PropertyDeduction_MaritalStateCode, T1")
        ' This fragment closes the constructor list after PropertyDeduction_UnitID and opens the
        ' subquery, and the trailing spaces begin the indentation of the inner SELECT.
        Call sqlText.Append(".PropertyDeduction_SchoolTypeCode, T1.PropertyDeduction_UnitID)" & vbCrLf & "    FROM (" & vbCrLf & "   ")
        Call sqlText.Append("     SELECT " & vbCrLf & "            T.ClusterCode AS PropertyDeduction_ClusterCode, " & vbCrLf & "    ")
        Call sqlText.Append("        T.PropertyCode AS PropertyDeduction_PropertyCode, " & vbCrLf & "            T.RuleNu")
        Call sqlText.Append("mber AS PropertyDeduction_RuleNumber, " & vbCrLf & "            T.DeductionCode AS PropertyD")
        Call sqlText.Append("eduction_DeductionCode, " & vbCrLf & "            T.OccupationCode AS PropertyDeduction_Occu")
        Call sqlText.Append("pationCode, " & vbCrLf & "            T.GradeCode AS PropertyDeduction_GradeCode, " & vbCrLf & "        ")
        Call sqlText.Append("    T.Foreigner AS PropertyDeduction_Foreigner, " & vbCrLf & "            T.DependantTypeCod")
        Call sqlText.Append("e AS PropertyDeduction_DependantTypeCode, " & vbCrLf & "            T.PercentOfBasic AS Prop")
        ' DeductionAmount is read straight from the table, next to PercentOfBasic. Whether one or
        ' both apply to an employee is not decided in this query.
        Call sqlText.Append("ertyDeduction_PercentOfBasic, " & vbCrLf & "            T.DeductionAmount AS PropertyDeducti")
        Call sqlText.Append("on_DeductionAmount, " & vbCrLf & "            T.StartDate AS PropertyDeduction_StartDate, " & vbCrLf)
        Call sqlText.Append("            T.EndDate AS PropertyDeduction_EndDate, " & vbCrLf & "            T.EmployeeType")
        Call sqlText.Append("Code AS PropertyDeduction_EmployeeTypeCode, " & vbCrLf & "            T.GenderCode AS Proper")
        Call sqlText.Append("tyDeduction_GenderCode, " & vbCrLf & "            T.MaxCount AS PropertyDeduction_MaxCount, ")
        ' The leading vbCrLf ends the MaxCount line started in the previous fragment, which ended
        ' with a comma and a space.
        Call sqlText.Append(vbCrLf & "            T.MaxAge AS PropertyDeduction_MaxAge, " & vbCrLf & "            T.DependantRel")
        Call sqlText.Append("ationCode AS PropertyDeduction_DependantRelationCode, " & vbCrLf & "            T.ServiceYea")
        Call sqlText.Append("rs AS PropertyDeduction_ServiceYears, " & vbCrLf & "            T.NationalityCode AS Propert")
        Call sqlText.Append("yDeduction_NationalityCode, " & vbCrLf & "            T.MaritalStateCode AS PropertyDeductio")
        Call sqlText.Append("n_MaritalStateCode, " & vbCrLf & "            T.SchoolTypeCode AS PropertyDeduction_SchoolTy")
        Call sqlText.Append("peCode, " & vbCrLf & "            T.UnitID AS PropertyDeduction_UnitID, " & vbCrLf & "            True A")
        ' The FROM clause reads the PropertyDeductions table, with no filter on dates, gender,
        ' nationality or any other rule column.
        Call sqlText.Append("S _from0" & vbCrLf & "        FROM BayanModelStoreContainer.PropertyDeductions AS T" & vbCrLf & "    ) A")
        ' This fragment completes the alias "AS T1" that the outer list refers to, so it must stay
        ' last.
        Call sqlText.Append("S T1")
        ' The finished text is paired with the BayanEntities.PropertyDeductions key. A typo in the
        ' key would attach this query to a different set name than the one the mapping expects.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.PropertyDeductions", sqlText.ToString())
        Return value
    End Function

    ''' <summary>
    ''' Maps the RecognitionReasons set through five columns: ClusterCode, PropertyCode,
    ''' RecognitionReasonCode, RecognitionReasonName and RecognitionReasonNameAlternate. The code,
    ''' name and alternate name pattern matches the Occupations, OfficialDocumentTypes and
    ''' OvertimeTypes views, though each uses its own column prefixes.
    ''' </summary>
    Private Function GetView391() As System.Collections.Generic.KeyValuePair(Of String, String)
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.RecognitionReasons", vbCrLf &
            "    SELECT VALUE -- Constructing RecognitionReasons" & vbCrLf &
            "        [BayanModel.RecognitionReason](T1.RecognitionReason_ClusterCode, T1.RecognitionReason_PropertyCode, T1.RecognitionReason_RecognitionReasonCode, T1.RecognitionReason_RecognitionReasonName, T1.RecognitionReason_RecognitionReasonNameAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS RecognitionReason_ClusterCode, " & vbCrLf &
            "            T.PropertyCode AS RecognitionReason_PropertyCode, " & vbCrLf &
            "            T.RecognitionReasonCode AS RecognitionReason_RecognitionReasonCode, " & vbCrLf &
            "            T.RecognitionReasonName AS RecognitionReason_RecognitionReasonName, " & vbCrLf &
            "            T.RecognitionReasonNameAlternate AS RecognitionReason_RecognitionReasonNameAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.RecognitionReasons AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

    ''' <summary>
    ''' Maps the Salutations set through four columns and is the only view in this file without a
    ''' PropertyCode column. No column in it ties a salutation to a property, only to a cluster. The
    ''' constructor therefore takes four arguments: ClusterCode, SalutationCode, SalutationName and
    ''' SalutationNameAlternate.
    ''' </summary>
    Private Function GetView392() As System.Collections.Generic.KeyValuePair(Of String, String)
        ' Because the PropertyCode position is absent, SalutationCode is the second argument here,
        ' whereas the matching code column is third in the other lookup views.
        Dim value As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanEntities.Salutations", vbCrLf &
            "    SELECT VALUE -- Constructing Salutations" & vbCrLf &
            "        [BayanModel.Salutation](T1.Salutation_ClusterCode, T1.Salutation_SalutationCode, T1.Salutation_SalutationName, T1.Salutation_SalutationNameAlternate)" & vbCrLf &
            "    FROM (" & vbCrLf &
            "        SELECT " & vbCrLf &
            "            T.ClusterCode AS Salutation_ClusterCode, " & vbCrLf &
            "            T.SalutationCode AS Salutation_SalutationCode, " & vbCrLf &
            "            T.SalutationName AS Salutation_SalutationName, " & vbCrLf &
            "            T.SalutationNameAlternate AS Salutation_SalutationNameAlternate, " & vbCrLf &
            "            True AS _from0" & vbCrLf &
            "        FROM BayanModelStoreContainer.Salutations AS T" & vbCrLf &
            "    ) AS T1")
        Return value
    End Function

End Class
End Namespace
