-- SQLite schema of DaltedexModel (matches DaltedexModel.ssdl).
PRAGMA foreign_keys = OFF;
CREATE TABLE [AdminUnits] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCode] nvarchar,
  [UnitName] nvarchar,
  [UnitNameAlternate] nvarchar,
  [ParentUnitID] int,
  [DefaultShiftCode] nvarchar,
  [Active] bit NOT NULL,
  [RecordOrder] int,
  [InterfaceCode] nvarchar,
  [UnitHeadPropertyCode] nvarchar,
  [UnitHeadNumber] nvarchar,
  [UnitLevel] int NOT NULL,
  [BOTCodeValue] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [UnitID])
);
CREATE TABLE [AdminUnitLevels] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LevelNumber] int NOT NULL,
  [LevelName] nvarchar,
  [LevelNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [LevelNumber])
);
CREATE TABLE [AdminUnitsArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [UnitID], [SessionID])
);
CREATE TABLE [AgeGroups] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AgeGroupCode] nvarchar NOT NULL,
  [AgeGroupName] nvarchar,
  [AgeGroupNameAlternate] nvarchar,
  [AgeLimit] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [AgeGroupCode])
);
CREATE TABLE [Allowances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [AllowanceName] nvarchar,
  [AllowanceNameAlternate] nvarchar,
  [Inkind] bit NOT NULL,
  [Recurring] bit NOT NULL,
  [Taxable] bit NOT NULL,
  [FixedIncomeTax] bit NOT NULL,
  [FixedIncomeTaxPercent] decimal,
  [PercentOfBasic] bit NOT NULL,
  [IncludeInBOVoucher] bit NOT NULL,
  [AffectsOTCalculation] bit NOT NULL,
  [AffectsVacationPaymentCalculation] bit NOT NULL,
  [AffectsIndemnityCalculation] bit NOT NULL,
  [InterfaceCode] nvarchar,
  [Daily] bit NOT NULL,
  [MaximumAmountPerMonth] decimal,
  [IncludedInSocialSecurity] bit NOT NULL,
  [MaximumSocialSecurityExemptionAmount] decimal,
  [MaximumSocialSecurityExemptionPercent] decimal,
  [IsExemptedFromIncomeTax] bit NOT NULL,
  [MaximumTaxExemptionAmount] decimal,
  [MaximumTaxExemptionPercent] decimal,
  [AllowanceID] int NOT NULL,
  [AllowanceType] int,
  [TaxRuleNumber] int,
  [SeparatelyPaid] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [AllowanceCode])
);
CREATE TABLE [AllowanceVacationTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [ExceedingEntitlementOnly] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [AllowanceCode], [VacationTypeCode])
);
CREATE TABLE [AllowancesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [AllowanceCode], [SessionID])
);
CREATE TABLE [AttendanceSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ShiftModeCode] nvarchar,
  [WeeklyWorkingHours] decimal NOT NULL,
  [DiscrepancyRounding] int NOT NULL,
  [OffdayVacationTypeCode] nvarchar,
  [OvertimeVacationTypeCode] nvarchar,
  [TKNumberSize] int NOT NULL,
  [UsePartialCasualOffdaysComputation] bit NOT NULL,
  [PreventWorkingOnNextMonthAttendance] bit NOT NULL,
  [UseEmployeeNumberAsTKNumberByDefault] bit NOT NULL,
  [CaptureDataInterval] decimal,
  [DisableUserLogInTimekeepingInterface] bit NOT NULL,
  [DefaultBadgeFormat] nvarchar,
  [AccruedMultipleVacationTypeCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [AuditLog] (
  [LogID] int NOT NULL,
  [LoginName] nvarchar,
  [ActionTypeCode] nvarchar,
  [LogTime] datetime,
  [TableName] nvarchar,
  [ClusterCode] nvarchar,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [ComputerName] nvarchar,
  PRIMARY KEY ([LogID])
);
CREATE TABLE [AuditLogActionTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [ActionTypeCode] nvarchar NOT NULL,
  [ActionTypeName] nvarchar,
  [ActionTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [ActionTypeCode])
);
CREATE TABLE [AuditLogDetails] (
  [LogID] int NOT NULL,
  [FieldID] int NOT NULL,
  [FieldOrder] int NOT NULL,
  [FieldName] nvarchar,
  [FieldOldValue] nvarchar,
  [FieldOldValueDescription] nvarchar,
  [FieldNewValue] nvarchar,
  [FieldNewValueDescription] nvarchar,
  [IsPrimaryKey] bit NOT NULL,
  PRIMARY KEY ([LogID], [FieldID])
);
CREATE TABLE [AuditLogDetailsHistory] (
  [LogID] int NOT NULL,
  [FieldID] int NOT NULL,
  [FieldOrder] int NOT NULL,
  [FieldName] nvarchar,
  [FieldOldValue] nvarchar,
  [FieldOldValueDescription] nvarchar,
  [FieldNewValue] nvarchar,
  [FieldNewValueDescription] nvarchar,
  [IsPrimaryKey] bit NOT NULL,
  PRIMARY KEY ([LogID], [FieldID])
);
CREATE TABLE [AuditLogFields] (
  [ClusterCode] nvarchar NOT NULL,
  [TableName] nvarchar NOT NULL,
  [FieldName] nvarchar NOT NULL,
  [FieldDescription] nvarchar,
  [FieldDescriptionAlternate] nvarchar,
  [AffectsPayrollCalculation] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [TableName], [FieldName])
);
CREATE TABLE [AuditLogHistory] (
  [LogID] int NOT NULL,
  [LoginName] nvarchar,
  [ActionTypeCode] nvarchar,
  [LogTime] datetime,
  [TableName] nvarchar,
  [ClusterCode] nvarchar,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [ComputerName] nvarchar,
  PRIMARY KEY ([LogID])
);
CREATE TABLE [AuditLogTables] (
  [ClusterCode] nvarchar NOT NULL,
  [TableName] nvarchar NOT NULL,
  [TableDescription] nvarchar,
  [TableDescriptionAlternate] nvarchar,
  [AffectsPayrollCalculation] bit NOT NULL,
  [IsDefault] bit NOT NULL,
  [IsEmployeeTable] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [TableName])
);
CREATE TABLE [AuditLogTablesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [TableName] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [TableName], [SessionID])
);
CREATE TABLE [BOAccounts] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AccountNumber] nvarchar NOT NULL,
  [AccountName] nvarchar,
  [AccountNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [AccountNumber])
);
CREATE TABLE [BOAllowanceMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [AllowanceCollectionID] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DBAccountNumber] nvarchar NOT NULL,
  [DBTValues] nvarchar,
  [CRAccountNumber] nvarchar,
  [CRTValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [RuleNumber], [AllowanceCode], [AllowanceCollectionID], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [DBAccountNumber])
);
CREATE TABLE [BODeductionMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [DeductionCollectionID] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [CRAccountNumber] nvarchar NOT NULL,
  [CRTValues] nvarchar,
  [EmployerDBAccountNumber] nvarchar,
  [EmployerDBTValues] nvarchar,
  [EmployerCRAccountNumber] nvarchar,
  [EmployerCRTValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [RuleNumber], [DeductionCode], [DeductionCollectionID], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [CRAccountNumber])
);
CREATE TABLE [BODueSalaryMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DBAccountNumber] nvarchar NOT NULL,
  [DBTValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [RuleNumber], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [DBAccountNumber])
);
CREATE TABLE [BOErrorLog] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [RecordNumber] int NOT NULL,
  [VouchType] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [ErrorDescription] nvarchar,
  [ErrorAmount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [RecordNumber])
);
CREATE TABLE [BOIndemnityMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DBAccountNumber] nvarchar NOT NULL,
  [DBTValues] nvarchar,
  [CRAccountNumber] nvarchar,
  [CRTValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [RuleNumber], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [DBAccountNumber])
);
CREATE TABLE [BOSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [BOSystemCode] nvarchar,
  [BOSystemPath] nvarchar,
  [NetSalaryAccountNumber] nvarchar,
  [NetSalaryTValues] nvarchar,
  [UnclaimedWagesAccountNumber] nvarchar,
  [UnclaimedWagesTValues] nvarchar,
  [WagesReceivableAccountNumber] nvarchar,
  [VouchDifferenceAccountNumber] nvarchar,
  [TCodes] nvarchar,
  [GenerateVouchersByEmployeeType] bit NOT NULL,
  [ExcludeTerminatedEmployeesFromPayrollVoucher] bit NOT NULL,
  [ExportWorkingHoursInPayrollVoucher] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [BOStatisticMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [VouchTypeCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [AccountNumber] nvarchar NOT NULL,
  [TValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [VouchTypeCode], [RuleNumber], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [AccountNumber])
);
CREATE TABLE [BOTCodeSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [TCode] nvarchar NOT NULL,
  [TCodeSourceID] int,
  [AdminUnitLevelNumber] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [TCode])
);
CREATE TABLE [BOTCodeSources] (
  [ClusterCode] nvarchar NOT NULL,
  [TCodeSourceID] int NOT NULL,
  [TCodeSourceName] nvarchar,
  [TCodeSourceNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [TCodeSourceID])
);
CREATE TABLE [BOTicketMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DBAccountNumber] nvarchar NOT NULL,
  [DBTValues] nvarchar,
  [CRAccountNumber] nvarchar,
  [CRTValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [RuleNumber], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [DBAccountNumber])
);
CREATE TABLE [BOVacationTypeMappings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [VacationTypeCollectionID] int NOT NULL,
  [UnitID] int NOT NULL,
  [UnitCollectionID] int NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeCollectionID] int NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeCollectionID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationCollectionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DBAccountNumber] nvarchar NOT NULL,
  [DBTValues] nvarchar,
  [CRAccountNumber] nvarchar,
  [CRTValues] nvarchar,
  [EmployeeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID], [RuleNumber], [VacationTypeCode], [VacationTypeCollectionID], [UnitID], [UnitCollectionID], [EmployeeTypeCode], [EmployeeTypeCollectionID], [GradeCode], [GradeCollectionID], [OccupationCode], [OccupationCollectionID], [EmployeeNumber], [DBAccountNumber])
);
CREATE TABLE [BOVouchTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [VouchTypeCode] nvarchar NOT NULL,
  [VouchTypeName] nvarchar,
  [VouchTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [VouchTypeCode])
);
CREATE TABLE [BOVouchers] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [VoucherTypeCode] nvarchar NOT NULL,
  [LastVoucherByPropertyCode] nvarchar,
  [LastVoucherByNumber] nvarchar,
  [LastVoucherDate] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [VoucherTypeCode])
);
CREATE TABLE [BOVoucherDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [VoucherTypeCode] nvarchar NOT NULL,
  [RecordNumber] int NOT NULL,
  [EmployeeNumber] nvarchar(6),
  [AccountNumber] nvarchar,
  [TValues] nvarchar,
  [VacationTypeCode] nvarchar,
  [AllowanceCode] nvarchar,
  [DeductionCode] nvarchar,
  [DBAmount] decimal NOT NULL,
  [CRAmount] decimal NOT NULL,
  [WorkingHours] decimal,
  [RecordDescription] nvarchar,
  [CurrencyCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [VoucherTypeCode], [RecordNumber])
);
CREATE TABLE [BOVoucherTypeSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VoucherTypeCode] nvarchar NOT NULL,
  [InterfaceCode] nvarchar,
  [ExcludeTerminatedEmployees] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [VoucherTypeCode])
);
CREATE TABLE [Banks] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [BankCode] nvarchar NOT NULL,
  [BankName] nvarchar,
  [BankNameAlternate] nvarchar,
  [InterfaceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [BankCode])
);
CREATE TABLE [BankBranches] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [BankBranchCode] nvarchar NOT NULL,
  [BankBranchName] nvarchar,
  [BankBranchNameAlternate] nvarchar,
  [BankCode] nvarchar,
  [InterfaceCode] nvarchar,
  [BankAccountNumber] nvarchar,
  [BankPropertyCode] nvarchar,
  [IBAN] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [BankBranchCode])
);
CREATE TABLE [BankBranchesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [BankBranchCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [BankBranchCode], [SessionID])
);
CREATE TABLE [BloodTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [BloodTypeCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [BloodTypeCode])
);
CREATE TABLE [BoardMembers] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber])
);
CREATE TABLE [BonusSalaryRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [BonusMonth] int NOT NULL,
  [BasicSalaryPercent] float NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber])
);
CREATE TABLE [BonusSalarySetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UseBonuSalary] bit NOT NULL,
  [MinimumMonths] int,
  [DeductBonusSalaryIncomeTaxonMonthlyBasis] bit NOT NULL,
  [ProcessingMonth] nvarchar,
  [ExcludeFixedProratedIncomeTaxAllowances] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [Budgets] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [BudgetYear] int NOT NULL,
  [UnitID] int NOT NULL,
  [OccupationCode] nvarchar,
  [MaxCount] int,
  [MinPay] decimal,
  [MaxPay] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [BudgetYear])
);
CREATE TABLE [CalendarTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [CalendarTypeID] int NOT NULL,
  [CalendarTypeName] nvarchar,
  [CalendarTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [CalendarTypeID])
);
CREATE TABLE [CareerTerminations] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [MovementDate] datetime NOT NULL,
  [TerminationReasonCode] nvarchar,
  [TerminationNotes] nvarchar,
  [EligibleForRehiring] bit NOT NULL,
  [Voluntary] bit NOT NULL,
  [InternalRelocation] bit NOT NULL,
  [ExternalRelocation] bit NOT NULL,
  [Reverted] bit NOT NULL,
  [PrevStartDate] datetime,
  [InformDate] datetime,
  [PayMonth] nvarchar(7),
  [Posted] bit NOT NULL,
  [WFRequestID] integer,
  [TerminationCalculationDate] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [MovementDate])
);
CREATE TABLE [Clusters] (
  [ClusterCode] nvarchar NOT NULL,
  [ClusterName] nvarchar,
  [ClusterNameAlternate] nvarchar,
  [CompanyCode] nvarchar,
  [ClusterLogo] blob,
  PRIMARY KEY ([ClusterCode])
);
CREATE TABLE [ClusterPreferences] (
  [ClusterCode] nvarchar NOT NULL,
  [DatabaseBackupPath] nvarchar,
  [BackupDatabaseBeforeMonthClosure] bit NOT NULL,
  [DefaultLanguageCode] nvarchar,
  [AlternateLanguageCode] nvarchar,
  PRIMARY KEY ([ClusterCode])
);
CREATE TABLE [Companies] (
  [CompanyCode] nvarchar NOT NULL,
  [CompanyName] nvarchar,
  [CompanyNameAlternate] nvarchar,
  [MasterClusterCode] nvarchar,
  PRIMARY KEY ([CompanyCode])
);
CREATE TABLE [ContractTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ContractCode] nvarchar NOT NULL,
  [ContractName] nvarchar,
  [ContractNameAlternate] nvarchar,
  [StartDate] datetime,
  [EndDate] datetime,
  [Duration] decimal,
  [InterfaceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ContractCode])
);
CREATE TABLE [Countries] (
  [ClusterCode] nvarchar NOT NULL,
  [CountryCode] nvarchar NOT NULL,
  [CountryName] nvarchar,
  [CountryNameAlternate] nvarchar,
  [NationalityName] nvarchar,
  [NationalityNameAlternate] nvarchar,
  [LocalCurrencyCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [CountryCode])
);
CREATE TABLE [CountryInterfaceCodes] (
  [ClusterCode] nvarchar NOT NULL,
  [CountryCode] nvarchar NOT NULL,
  [InterfaceCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CountryCode], [InterfaceCode])
);
CREATE TABLE [CourseTitles] (
  [Progressive] int NOT NULL,
  PRIMARY KEY ([Progressive])
);
CREATE TABLE [Currencies] (
  [ClusterCode] nvarchar NOT NULL,
  [CurrencyCode] nvarchar NOT NULL,
  [CurrencyName] nvarchar,
  [CurrencyNameAlternate] nvarchar,
  [CurrencyDecimals] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [CurrencyCode])
);
CREATE TABLE [CustodyItems] (
  [ClusterCode] nvarchar NOT NULL,
  [CustItemCode] nvarchar NOT NULL,
  [CustItemName] nvarchar,
  [CustItemNameAlternate] nvarchar,
  [PropertyCode] nvarchar,
  [UnitID] int,
  PRIMARY KEY ([ClusterCode], [CustItemCode])
);
CREATE TABLE [CustodyItemsArray] (
  [ClusterCode] nvarchar NOT NULL,
  [CustItemCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CustItemCode], [SessionID])
);
CREATE TABLE [CustomReports] (
  [ClusterCode] nvarchar NOT NULL,
  [ReportID] int NOT NULL,
  [ReportName] nvarchar,
  [ReportMRT] blob,
  [ReportIndex] int NOT NULL,
  [TemplateReportIndex] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [ReportID])
);
CREATE TABLE [CustomReportComputedFields] (
  [ClusterCode] nvarchar NOT NULL,
  [ReportID] int NOT NULL,
  [FieldID] int NOT NULL,
  [FieldName] nvarchar,
  [Expression] nvarchar,
  [FieldPosition] decimal NOT NULL,
  [Visible] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [ReportID], [FieldID])
);
CREATE TABLE [DBSchemas] (
  [ClusterCode] nvarchar NOT NULL,
  [ServerName] nvarchar,
  [DBName] nvarchar,
  [DBSchemaName] nvarchar,
  [DBLoginName] nvarchar,
  [DBLoginPassword] nvarchar,
  [DatabaseVersion] nvarchar,
  [WorkflowLoginName] nvarchar,
  [WorkflowLoginPassword] nvarchar,
  PRIMARY KEY ([ClusterCode])
);
CREATE TABLE [DaltedexSystems] (
  [ClusterCode] nvarchar NOT NULL,
  [SystemCode] nvarchar NOT NULL,
  [SystemName] nvarchar,
  [SystemNameAlternate] nvarchar,
  [ShowInUserSystems] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [SystemCode])
);
CREATE TABLE [Deductions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [DeductionName] nvarchar,
  [DeductionNameAlternate] nvarchar,
  [Recurring] bit NOT NULL,
  [PercentOfBasic] bit NOT NULL,
  [NotAffectedbyWorkingDays] bit NOT NULL,
  [IsExemptedFromIncomeTax] bit NOT NULL,
  [ExemptedFromSocialSecurity] bit NOT NULL,
  [TaxRuleNumber] int,
  [IncludeInSocialSecurityGrossSalary] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [DeductionCode])
);
CREATE TABLE [DeductionsArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [DeductionCode], [SessionID])
);
CREATE TABLE [Degrees] (
  [ClusterCode] nvarchar NOT NULL,
  [DegreeCode] nvarchar NOT NULL,
  [DegreeName] nvarchar,
  [DegreeNameAlternate] nvarchar,
  [IntefaceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [DegreeCode])
);
CREATE TABLE [DegreesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [DegreeCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [DegreeCode], [SessionID])
);
CREATE TABLE [DependantRelations] (
  [ClusterCode] nvarchar NOT NULL,
  [DependantRelationCode] nvarchar NOT NULL,
  [DependantRelationName] nvarchar,
  [DependantRelationNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [DependantRelationCode])
);
CREATE TABLE [DependantTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [DependantTypeCode] nvarchar NOT NULL,
  [DependantTypeName] nvarchar,
  [DependantTypeNameAlternate] nvarchar,
  [GenderCode] nvarchar,
  [DependantRelationCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [DependantTypeCode])
);
CREATE TABLE [DependantTypesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [DependantTypeCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [DependantTypeCode], [SessionID])
);
CREATE TABLE [Designations] (
  [ClusterCode] nvarchar NOT NULL,
  [DesignationID] int NOT NULL,
  [DesignationName] nvarchar,
  [DesignationNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [DesignationID])
);
CREATE TABLE [DiscrepancyRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DiscrepancyTypeID] int NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [DefaultTolerance] int,
  [CodeDiscrepancy] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [DiscrepancyTypeID], [VacationTypeCode], [DeductionCode])
);
CREATE TABLE [DiscrepancyTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [DiscrepancyTypeID] int NOT NULL,
  [DiscrepancyTypeName] nvarchar,
  [DiscrepancyTypeNameAlternate] nvarchar,
  [Added] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [DiscrepancyTypeID])
);
CREATE TABLE [Domains] (
  [ClusterCode] nvarchar NOT NULL,
  [DomainID] int NOT NULL,
  [DomainName] nvarchar,
  [DomainNameAlternate] nvarchar,
  [SystemCode] int,
  [DesignationID] int,
  PRIMARY KEY ([ClusterCode], [DomainID])
);
CREATE TABLE [Employees] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [EmployeeName1] nvarchar,
  [EmployeeName2] nvarchar,
  [EmployeeName3] nvarchar,
  [EmployeeName4] nvarchar,
  [EmployeeFullName] nvarchar,
  [EmployeeShortName] nvarchar,
  [EmployeeStandardName] nvarchar,
  [EmployeeName1Alternate] nvarchar,
  [EmployeeName2Alternate] nvarchar,
  [EmployeeName3Alternate] nvarchar,
  [EmployeeName4Alternate] nvarchar,
  [EmployeeFullNameAlternate] nvarchar,
  [EmployeeShortNameAlternate] nvarchar,
  [EmployeeStandardNameAlternate] nvarchar,
  [EmployeeTypeCode] nvarchar,
  [EmployeeStateCode] nvarchar,
  [Archived] bit NOT NULL,
  [OccupationCode] nvarchar,
  [DefaultShiftCode] nvarchar,
  [StartDate] datetime NOT NULL,
  [CorporateStartDate] datetime,
  [GenderCode] nvarchar,
  [MaritalStateCode] nvarchar,
  [NationalityCode] nvarchar,
  [ReligionCode] nvarchar,
  [GradeCode] nvarchar,
  [BloodTypeCode] nvarchar,
  [HealthStateCode] nvarchar,
  [HirePointCode] nvarchar,
  [HireSourceCode] nvarchar,
  [SalutationCode] nvarchar,
  [FixedSCAmount] bit NOT NULL,
  [SCAmount] decimal,
  [SCPoints] decimal NOT NULL,
  [CurrencyCode] nvarchar,
  [StartBasicSalary] decimal NOT NULL,
  [CurrentBasicSalary] decimal,
  [MIMember] bit NOT NULL,
  [MIClassCode] nvarchar,
  [MIEmployeeShare] decimal,
  [MIEmployerShare] decimal,
  [MINumber] nvarchar,
  [LifeInsurance] bit NOT NULL,
  [LIPolicyNumber] nvarchar,
  [TicketEntitlement] bit NOT NULL,
  [SSMember] bit NOT NULL,
  [SSNumber] nvarchar,
  [SSEnrollmentDate] datetime,
  [SSSalary] decimal,
  [SSReturn] bit NOT NULL,
  [SSEmployeeShare] decimal,
  [SSEmployerShare] decimal,
  [IncomeTaxNumber] nvarchar,
  [DeductIncomeTax] bit NOT NULL,
  [ReturnIncomeTax] bit NOT NULL,
  [BirthDate] datetime NOT NULL,
  [BirthPlace] nvarchar,
  [City] nvarchar,
  [Address] nvarchar,
  [AddressAlternate] nvarchar,
  [POBox] nvarchar,
  [PostalCode] nvarchar,
  [HomePhone] nvarchar,
  [MobileNumber] nvarchar,
  [Email] nvarchar,
  [NationalNumber] nvarchar,
  [LockerNumber] nvarchar,
  [LockerCombination] nvarchar,
  [MedicalCheckupRequired] bit NOT NULL,
  [CompanyMobile] bit NOT NULL,
  [CompanyMobileNumber] nvarchar,
  [MotherName] nvarchar,
  [OriginTown] nvarchar,
  [GuestContact] bit NOT NULL,
  [Foreigner] bit NOT NULL,
  [EligibleForBonus] bit NOT NULL,
  [AttendanceRecord] bit NOT NULL,
  [TKNumber] nvarchar,
  [TKNumber2] nvarchar,
  [TKShortCode] nvarchar,
  [EmployeePhoto] blob,
  [LoginPassword] nvarchar,
  [Evaluated] bit NOT NULL,
  [EvaluationDate] datetime,
  [EvaluatedBy] nvarchar,
  [EvaluationNotes] nvarchar,
  [DICover] bit NOT NULL,
  [OICover] bit NOT NULL,
  [OffDay1] int,
  [OffDay2] int,
  [FixedIncomeTax] bit NOT NULL,
  [FixedIncomeTaxAmount] decimal,
  [EligibleForIndemnity] bit NOT NULL,
  [Student] bit NOT NULL,
  [OffDaysPerMonth] int,
  [ContractCode] nvarchar,
  [ContractStartDate] datetime,
  [ContractEndDate] datetime,
  [ContractReference] nvarchar,
  [ContractComments] nvarchar,
  [LifeInsuranceCoverageAmount] decimal,
  [DailyMealsLimit] int,
  [Remarks] nvarchar,
  [TerminationDate] datetime,
  [ExcludeFromAttendanceSheet] bit NOT NULL,
  [TicketClassCode] nvarchar,
  [TicketSectorCode] nvarchar,
  [MonthsPerTicketEntitlement] int,
  [CommonCode] nvarchar,
  [MOLNumber] nvarchar,
  [EmergencyContact] nvarchar,
  [Signature] blob,
  [BusinessEmail] nvarchar,
  [SponserCode] nvarchar,
  [WorkPermitCode] nvarchar,
  [IndemnityStartDate] datetime,
  [HRRemarks] nvarchar,
  [IndemnityPreviousUnpaidDays] decimal,
  [InterfaceCode] nvarchar,
  [OnVacation] bit NOT NULL,
  [PreviousIndemnityNotPaid] bit NOT NULL,
  [CorporateStartDateAffectsIndemnitySlicesOnly] bit NOT NULL,
  [GroupID] int,
  [UnitID] int,
  [PayrollUnitPropertyCode] nvarchar,
  [PayrollUnitID] int NOT NULL,
  [LevelStartDate] datetime,
  [ContractMaritalStateCode] nvarchar,
  [WFForwardToPropertyCode] nvarchar,
  [WFForwardToEmployeeNumber] nvarchar,
  [WFForwardStartDate] datetime,
  [WFForwardEndDate] datetime,
  [EligibleForOvertime] bit NOT NULL,
  [OvertimeCompensationMethodID] int,
  [WFDashboardSettings] nvarchar,
  [EmployeeMenuRights] nvarchar,
  [EmployeeFlags] nvarchar,
  [DefaultLanguageCode] nvarchar,
  [PasswordBlocked] bit NOT NULL,
  [PasswordNeverExpires] bit NOT NULL,
  [PasswordExpired] bit NOT NULL,
  [PasswordRetriesCount] int,
  [LastFailedLogin] datetime,
  [LastLoginDate] datetime,
  [IsAuthorizedEmployee] bit NOT NULL,
  [SQLLoginName] nvarchar,
  [PasswordLastChangeDate] datetime,
  [BOTCodeValue] nvarchar,
  [PaymentDurationCode] nvarchar,
  [VacationTypeCodes] nvarchar,
  [SeparationDate] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber])
);
CREATE TABLE [EmployeeAdminUnits] (
  [ClusterCode] nvarchar NOT NULL,
  [EmployeePropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [UnitPropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [EmployeePropertyCode], [EmployeeNumber], [UnitPropertyCode])
);
CREATE TABLE [EmployeeAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [AllowanceAmount] decimal NOT NULL,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime,
  [TaxExemptionAmount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [AllowanceCode])
);
CREATE TABLE [EmployeeBanks] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [TransferID] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [BankBranchCode] nvarchar NOT NULL,
  [BankAccountNumber] nvarchar,
  [BeneficiaryName] nvarchar,
  [IBAN] nvarchar,
  [SwiftCode] nvarchar,
  [TransferAmount] decimal,
  [Active] bit NOT NULL,
  [WFRequestID] integer,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [TransferID], [EmployeeNumber], [BankBranchCode])
);
CREATE TABLE [EmployeeCheckList] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [CLCode] int NOT NULL,
  [Checked] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [CLCode])
);
CREATE TABLE [EmployeeCustody] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [CustItemCode] nvarchar NOT NULL,
  [CustDate] datetime NOT NULL,
  [Notes] nvarchar,
  [TurnInDate] datetime,
  [Lost] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [CustItemCode])
);
CREATE TABLE [EmployeeDeductions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [DeductionAmount] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DeductionCode])
);
CREATE TABLE [EmployeeDegrees] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DegreeYear] int NOT NULL,
  [CountryCode] nvarchar,
  [DegreeCode] nvarchar,
  [Specialty] nvarchar,
  [Institute] nvarchar,
  [DegreeDocument] blob,
  [DegreeDocumentType] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DegreeYear])
);
CREATE TABLE [EmployeeDependants] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DependantNumber] int NOT NULL,
  [DependantTypeCode] nvarchar,
  [DependantName] nvarchar,
  [DependantNameAlternate] nvarchar,
  [BirthDate] datetime NOT NULL,
  [BirthPlace] nvarchar,
  [InformDate] datetime,
  [Student] bit NOT NULL,
  [EligibleForIncometaxExemption] bit NOT NULL,
  [MIBeneficiary] bit NOT NULL,
  [MIBenefitDate] datetime,
  [FullyCoveredByEmployer] bit NOT NULL,
  [FullyCoveredByEmployee] bit NOT NULL,
  [DICover] bit NOT NULL,
  [OICover] bit NOT NULL,
  [MINumber] nvarchar,
  [Unemployed] bit NOT NULL,
  [MonthsPerTicketEntitlement] int,
  [NationalNumber] nvarchar,
  [SchoolTypeCode] nvarchar,
  [UnderCustody] bit,
  [ChildrenGiven] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DependantNumber])
);
CREATE TABLE [EmployeeDependantOfficialDocuments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DependantNumber] int NOT NULL,
  [DocumentTypeCode] int NOT NULL,
  [DocumentNumber] nvarchar,
  [ExpiryDate] datetime,
  [IssueDate] datetime,
  [IssuePlace] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DependantNumber], [DocumentTypeCode])
);
CREATE TABLE [EmployeeDependantOfficialDocumentAttachments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DependantNumber] int NOT NULL,
  [DocumentTypeCode] int NOT NULL,
  [PageNumber] int NOT NULL,
  [Attachment] blob,
  [AttachmentType] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DependantNumber], [DocumentTypeCode], [PageNumber])
);
CREATE TABLE [EmployeeEmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [EmployeePropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [EmployeeTypePropertyCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [CanViewSalaries] bit NOT NULL,
  [CanModifySalaries] bit NOT NULL,
  [CanAddSalaries] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [EmployeePropertyCode], [EmployeeNumber], [EmployeeTypePropertyCode], [EmployeeTypeCode])
);
CREATE TABLE [EmployeeIncomeTaxSpecialExemptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [ExemptionID] int NOT NULL,
  [ExemptionAmount] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [ExemptionID])
);
CREATE TABLE [EmployeeLanguages] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [LanguageCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [LanguageCode])
);
CREATE TABLE [EmployeeMovements] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [MovementDate] datetime NOT NULL,
  [MovementReasonCode] nvarchar,
  [ReferenceNumber] nvarchar,
  [MovementDocument] blob,
  [MovementDocumentType] nvarchar,
  [Posted] bit NOT NULL,
  [PayMonth] nvarchar(7),
  [WFRequestID] integer,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldAllowanceAmount] decimal,
  [AllowanceIncreaseAmount] decimal NOT NULL,
  [NewAllowanceAmount] decimal,
  PRIMARY KEY ([ClusterCode], [MovementID], [PropertyCode], [AllowanceCode])
);
CREATE TABLE [EmployeeMovementBonusEligibilities] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldEligibleForBonus] bit NOT NULL,
  [NewEligibleForBonus] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementContractMaritalStates] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldContractMaritalStateCode] nvarchar,
  [NewContractMaritalStateCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementDependantTicketEntitlements] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DependantNumber] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldMonthsPerTicketEntitlement] int,
  [NewMonthsPerTicketEntitlement] int,
  PRIMARY KEY ([ClusterCode], [MovementID], [PropertyCode], [EmployeeNumber], [DependantNumber])
);
CREATE TABLE [EmployeeMovementDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [MovementTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [MovementID], [MovementTypeID])
);
CREATE TABLE [EmployeeMovementEmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [PropertyCode] nvarchar,
  [OldEmployeeTypeCode] nvarchar,
  [NewEmployeeTypeCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementGrades] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [PropertyCode] nvarchar,
  [OldGradeCode] nvarchar,
  [NewGradeCode] nvarchar,
  [OldSCPoints] decimal,
  [NewSCPoints] decimal,
  [OldEligibleForOvertime] bit,
  [OldOvertimeCompensationMethodID] int,
  [NewEligibleForOvertime] bit,
  [NewOvertimeCompensationMethodID] int,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementIncreases] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldBasicSalary] decimal NOT NULL,
  [IncreaseAmount] decimal NOT NULL,
  [NewBasicSalary] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementOccupations] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [PropertyCode] nvarchar,
  [OldOccupationCode] nvarchar,
  [NewOccupationCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementOvertimeEligibilities] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldEligibleForOvertime] bit NOT NULL,
  [OldOvertimeCompensationMethodID] int,
  [NewEligibleForOvertime] bit NOT NULL,
  [NewOvertimeCompensationMethodID] int,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementServiceCharges] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [OldSCPoints] decimal NOT NULL,
  [NewSCPoints] decimal NOT NULL,
  [OldFixedSCAmount] bit NOT NULL,
  [NewFixedSCAmount] bit NOT NULL,
  [OldSCAmount] decimal,
  [NewSCAmount] decimal,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementTicketEntitlements] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [PropertyCode] nvarchar,
  [OldTicketEntitlement] bit NOT NULL,
  [NewTicketEntitlement] bit NOT NULL,
  [OldMonthsPerTicketEntitlement] int,
  [NewMonthsPerTicketEntitlement] int,
  [OldTicketClassCode] nvarchar,
  [NewTicketClassCode] nvarchar,
  [OldTicketSectorCode] nvarchar,
  [NewTicketSectorCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeMovementUnits] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [PropertyCode] nvarchar,
  [OldUnitID] int NOT NULL,
  [NewUnitID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [MovementID])
);
CREATE TABLE [EmployeeNationalities] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [NationalityCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [NationalityCode])
);
CREATE TABLE [EmployeeNotifications] (
  [ClusterCode] nvarchar NOT NULL,
  [NotificationID] int NOT NULL,
  [NotificationMethodID] int NOT NULL,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [EventPropertyCode] nvarchar,
  [EventID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [NotificationStateID] int NOT NULL,
  [SentOn] datetime,
  [ClosedOn] datetime,
  PRIMARY KEY ([ClusterCode], [NotificationID])
);
CREATE TABLE [EmployeeOfficialDocuments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DocumentTypeCode] int NOT NULL,
  [DocumentNumber] nvarchar,
  [ExpiryDate] datetime,
  [IssueDate] datetime,
  [IssuePlace] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DocumentTypeCode])
);
CREATE TABLE [EmployeeOfficialDocumentAttachments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DocumentTypeCode] int NOT NULL,
  [PageNumber] int NOT NULL,
  [Attachment] blob,
  [AttachmentType] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [DocumentTypeCode], [PageNumber])
);
CREATE TABLE [EmployeePasswords] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [ChangeDate] datetime NOT NULL,
  [Password] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [ChangeDate])
);
CREATE TABLE [EmployeePrepayments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PrepaymentID] int NOT NULL,
  [EmployeeNumber] nvarchar(6),
  [PayMonth] nvarchar(7),
  [VacationStartDate] datetime NOT NULL,
  [VacationEndDate] datetime NOT NULL,
  [ExpectedReturnDate] datetime NOT NULL,
  [ActualReturnDate] datetime,
  [SuspensionID] int,
  [WFRequestID] integer,
  [Calculated] bit NOT NULL,
  [PrepaymentAmount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PrepaymentID])
);
CREATE TABLE [EmployeePrevJobs] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime NOT NULL,
  [Employer] nvarchar,
  [Occupation] nvarchar,
  [TerminationReason] nvarchar,
  [PrevJobDocument] blob,
  [PrevJobDocumentType] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [StartDate])
);
CREATE TABLE [EmployeeProperties] (
  [ClusterCode] nvarchar NOT NULL,
  [EmployeePropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6),
  [PropertyCode] nvarchar,
  [GroupID] int NOT NULL,
  [EmployeeFlags] nvarchar,
  [EmployeeMenuRights] nvarchar,
  PRIMARY KEY ([ClusterCode], [EmployeePropertyCode])
);
CREATE TABLE [EmployeeRecognitions] (
  [ClusterCode] nvarchar NOT NULL,
  [RecognitionID] integer PRIMARY KEY AUTOINCREMENT,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [RecognitionDate] datetime NOT NULL,
  [RecognitionReasonCode] nvarchar,
  [RecognitionDocument] blob,
  [RecognitionDocumentType] nvarchar,
  [RecognitionDescription] nvarchar,
  [WFRequestID] integer,
  [RequestedByPropertyCode] nvarchar,
  [RequestedByNumber] nvarchar
);
CREATE TABLE [EmployeeRoles] (
  [ClusterCode] nvarchar NOT NULL,
  [EmployeePropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [RolePropertyCode] nvarchar NOT NULL,
  [RoleID] int NOT NULL,
  [StartDate] datetime,
  [EndDate] datetime,
  PRIMARY KEY ([ClusterCode], [EmployeePropertyCode], [EmployeeNumber], [RolePropertyCode])
);
CREATE TABLE [EmployeeStates] (
  [ClusterCode] nvarchar NOT NULL,
  [EmployeeStateCode] nvarchar NOT NULL,
  [EmployeeStateName] nvarchar,
  [EmployeeStateNameAlternate] nvarchar,
  [NotHired] bit NOT NULL,
  [Retirement] bit NOT NULL,
  [Resignation] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [EmployeeStateCode])
);
CREATE TABLE [EmployeeSuspensions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SuspensionID] int NOT NULL,
  [EmployeeNumber] nvarchar(6),
  [StartDate] datetime NOT NULL,
  [EndDate] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SuspensionID])
);
CREATE TABLE [EmployeeSystemSettings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [SystemCode] nvarchar NOT NULL,
  [DashboardSettings] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [SystemCode])
);
CREATE TABLE [EmployeeTickets] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [AdjustmentFlag] nvarchar NOT NULL,
  [AgeGroupCode] nvarchar NOT NULL,
  [TicketDate] datetime NOT NULL,
  [Credit] bit NOT NULL,
  [TicketCount] decimal NOT NULL,
  [TicketCost] decimal NOT NULL,
  [TicketDescription] nvarchar,
  [PayMonth] nvarchar(7),
  [Posted] bit NOT NULL,
  [AddedBySystem] bit NOT NULL,
  [WFRequestID] integer,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [AgeGroupCode], [AdjustmentFlag], [TicketDate])
);
CREATE TABLE [EmployeeTicketBalances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [AgeGroupCode] nvarchar NOT NULL,
  [CurrentBalance] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [AgeGroupCode])
);
CREATE TABLE [EmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [EmployeeTypeName] nvarchar,
  [EmployeeTypeNameAlternate] nvarchar,
  [UseSegmentedEmployeeNumbering] bit NOT NULL,
  [PaymentDurationCode] nvarchar,
  [BOTCodeValue] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeTypeCode])
);
CREATE TABLE [EmployeeTypesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeTypeCode], [SessionID])
);
CREATE TABLE [EmployeeVacations] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [AdjustmentFlag] nvarchar NOT NULL,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime,
  [VacationDays] decimal NOT NULL,
  [VacationDescription] nvarchar,
  [Credit] bit NOT NULL,
  [DocumentNumber] nvarchar,
  [AddedBySystem] bit NOT NULL,
  [AddedByTK] bit NOT NULL,
  [TKPostingID] int,
  [Posted] bit NOT NULL,
  [PayMonth] nvarchar(7),
  [WFRequestID] integer,
  [PrepaymentID] int,
  [VacationAmount] decimal,
  [ExceedingEntitlementOnly] bit NOT NULL,
  [DaysOffCount] decimal,
  [StartHalfDayOffCount] decimal,
  [EndHalfDayOffCount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [VacationTypeCode], [AdjustmentFlag], [StartDate])
);
CREATE TABLE [EmployeeVacationBalances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [CurrentBalance] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [VacationTypeCode])
);
CREATE TABLE [EmployeeVacationEntitlements] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [EntitlementDays] decimal NOT NULL,
  [Fixed] bit NOT NULL,
  [EntitlementPeriodID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [VacationTypeCode])
);
CREATE TABLE [EmployeeWarnings] (
  [ClusterCode] nvarchar NOT NULL,
  [WarningID] integer PRIMARY KEY AUTOINCREMENT,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [WarningDate] datetime NOT NULL,
  [WarningTypeCode] nvarchar,
  [WarningReasonCode] nvarchar,
  [WarningDocument] blob,
  [WarningDocumentType] nvarchar,
  [WarningDescription] nvarchar,
  [WFRequestID] integer,
  [RequestedByPropertyCode] nvarchar,
  [RequestedByNumber] nvarchar
);
CREATE TABLE [EmployeesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [SessionID])
);
CREATE TABLE [EmploymentCheckList] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CLCode] int NOT NULL,
  [CLName] nvarchar,
  [CLNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CLCode])
);
CREATE TABLE [EmploymentCheckListArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CLCode] int NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CLCode], [SessionID])
);
CREATE TABLE [Events] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EventID] int NOT NULL,
  [EventTypeID] int NOT NULL,
  [EmployeeNumber] nvarchar(6),
  [DependantNumber] int,
  [ExpiryDate] datetime,
  [Enabled] bit NOT NULL,
  [EventDetails] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EventID])
);
CREATE TABLE [EventCategories] (
  [ClusterCode] nvarchar NOT NULL,
  [EventCategoryID] int NOT NULL,
  [EventCategoryName] nvarchar,
  [EventCategoryNameAlternate] nvarchar,
  [EventNature] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [EventCategoryID])
);
CREATE TABLE [EventRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EventCategoryID] int NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [GenderCode] nvarchar,
  [ServiceYears] int,
  [ServiceDays] int,
  [VacationTypeCode] nvarchar,
  [OfficialDocumentTypeCode] int,
  [DependantRelationCode] nvarchar,
  [DependantTypeCode] nvarchar,
  [Age] int,
  [EventDays] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EventCategoryID], [RuleID])
);
CREATE TABLE [EventRuleNotifications] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EventCategoryID] int NOT NULL,
  [RuleID] int NOT NULL,
  [NotificationID] int NOT NULL,
  [NotificationNumber] int NOT NULL,
  [RecipientPropertyCode] nvarchar,
  [RecipientOccupationCode] nvarchar,
  [RecipientOccupationCollectionID] int,
  [RecipientRoleID] int,
  [RecipientRoleCollectionID] int,
  [RecipientDesignationID] int,
  [RecipientUnitID] int,
  [RecipientUnitCollectionID] int,
  [IsEmployee] bit NOT NULL,
  [RecursiveLevel] int,
  [NotificationDays] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EventCategoryID], [RuleID], [NotificationID])
);
CREATE TABLE [EventTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EventTypeID] int NOT NULL,
  [EventCategoryID] int NOT NULL,
  [VacationTypeCode] nvarchar,
  [OfficialDocumentTypeCode] int,
  [EmploymentCheckListItemCode] int,
  [ReminderInterval] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EventTypeID])
);
CREATE TABLE [ExternalInterfaces] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [InterfaceCode] nvarchar NOT NULL,
  [InterfaceName] nvarchar,
  [InterfaceNameAlternate] nvarchar,
  [FTPSite] nvarchar,
  [UserName] nvarchar,
  [UserPassword] nvarchar,
  [InterfaceTypeCode] nvarchar,
  [FilePath] nvarchar,
  [FilePassword] nvarchar,
  [FixedSizeExport] bit NOT NULL,
  [ExportDelimiter] nvarchar,
  [SystemRecord] bit NOT NULL,
  [TextEncodingTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [InterfaceCode])
);
CREATE TABLE [ExternalInterfaceDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [InterfaceCode] nvarchar NOT NULL,
  [LinePosition] int NOT NULL,
  [LineType] nvarchar,
  [FieldPosition] int NOT NULL,
  [FieldValue] nvarchar,
  [FieldSize] int,
  [FieldFormat] nvarchar,
  [PaddingChar] nvarchar,
  [IsPaddingRight] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [InterfaceCode], [LinePosition], [FieldPosition])
);
CREATE TABLE [ExternalInterfaceTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [InterfaceTypeCode] nvarchar NOT NULL,
  [InterfaceTypeName] nvarchar,
  [InterfaceTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [InterfaceTypeCode])
);
CREATE TABLE [ExtraHoursRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DiscrepancyTypeID] int NOT NULL,
  [AddtoExtraHours] bit NOT NULL,
  [AddtoAttendanceHours] bit NOT NULL,
  [DefaultTolerance] int,
  [CodeExtraHours] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [DiscrepancyTypeID])
);
CREATE TABLE [Funds] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [FundCode] nvarchar NOT NULL,
  [FundName] nvarchar,
  [FundNameAlternate] nvarchar,
  [PercentOfBasic] bit NOT NULL,
  [EmployeeShare] decimal NOT NULL,
  [EmployerShare] decimal NOT NULL,
  [FundMonths] int,
  [DeductionCode] nvarchar,
  [FundMinimumDays] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [FundCode])
);
CREATE TABLE [FundEmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [FundCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [FundCode], [EmployeeTypeCode])
);
CREATE TABLE [FundExclusions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [FundCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [FundCode], [EmployeeNumber])
);
CREATE TABLE [Genders] (
  [ClusterCode] nvarchar NOT NULL,
  [GenderCode] nvarchar NOT NULL,
  [GenderName] nvarchar,
  [GenderNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [GenderCode])
);
CREATE TABLE [Grades] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [GradeName] nvarchar,
  [GradeNameAlternate] nvarchar,
  [LevelCode] nvarchar,
  [InterfaceCode] nvarchar,
  [SCPoints] decimal,
  [EligibleForOvertime] bit,
  [OvertimeCompensationMethodID] int,
  [BOTCodeValue] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [GradeCode])
);
CREATE TABLE [GradeLevels] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LevelCode] nvarchar NOT NULL,
  [LevelName] nvarchar,
  [LevelNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [LevelCode])
);
CREATE TABLE [HRSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ServiceYearsByCorporateStartDate] bit NOT NULL,
  [CheckAgainstJobBudgets] bit NOT NULL,
  [AllowTerminationOnClosedMonth] bit NOT NULL,
  [AllowClearingMovementsUponEmployeeRehire] bit NOT NULL,
  [AllowChangingSuggestedEmployeeNumber] bit NOT NULL,
  [AllowLockerSharing] bit NOT NULL,
  [InterfaceCode] nvarchar,
  [DefaultWarningReportID] int,
  [DefaultRecognitionReportID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [HealthStates] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [HealthStateCode] nvarchar NOT NULL,
  [HealthStateName] nvarchar,
  [HealthStateNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [HealthStateCode])
);
CREATE TABLE [HirePoints] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [HirePointsCode] nvarchar NOT NULL,
  [HirePointName] nvarchar,
  [HirePointNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [HirePointsCode])
);
CREATE TABLE [HireSources] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [HireSourceCode] nvarchar NOT NULL,
  [HireSourceName] nvarchar,
  [HireSourceNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [HireSourceCode])
);
CREATE TABLE [IncomeTaxExemptionEmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [ExemptionTypeID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [ExemptionTypeID], [PropertyCode], [EmployeeTypeCode])
);
CREATE TABLE [IncomeTaxExemptionTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [ExemptionTypeID] int NOT NULL,
  [ExemptionTypeName] nvarchar,
  [ExemptionTypeNameAlternate] nvarchar,
  [ExemptionOrder] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [ExemptionTypeID])
);
CREATE TABLE [IncomeTaxFamilyExemptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [MaritalStateCode] nvarchar NOT NULL,
  [DependantRelationCode] nvarchar NOT NULL,
  [DependantTypeCode] nvarchar NOT NULL,
  [IsStudent] bit NOT NULL,
  [SchoolTypeCode] nvarchar,
  [MaximumAge] int,
  [MaximumCount] int,
  [ExemptionAmount] decimal,
  [AllowanceCode] nvarchar,
  [MaximumExemptionAmount] decimal,
  [DependantAgeBasis] nvarchar,
  [MinimumAge] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber], [MaritalStateCode], [DependantRelationCode], [DependantTypeCode])
);
CREATE TABLE [IncomeTaxPersonalExemptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [MaritalStateCode] nvarchar NOT NULL,
  [GenderCode] nvarchar NOT NULL,
  [ExemptionAmount] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber], [MaritalStateCode], [GenderCode])
);
CREATE TABLE [IncomeTaxSalaryExemptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [SalaryAmount] decimal NOT NULL,
  [ExemptionPercent] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber])
);
CREATE TABLE [IncomeTaxSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UseIncomeTax] bit NOT NULL,
  [ExemptionsBasedOnPaidDays] bit NOT NULL,
  [SplitDependantExemptionBetweenSpouses] bit NOT NULL,
  [UseIncrementalCalculation] bit NOT NULL,
  [TaxRoundingDecimals] int NOT NULL,
  [Rule1409IncludedAllowanceRuleNumber] int,
  [Rule1409IncludedDeductionRuleNumber] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [IncomeTaxSlices] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SliceNumber] int NOT NULL,
  [EmployeeTypeCode] nvarchar,
  [PaymentDurationCode] nvarchar,
  [SliceAmount] decimal NOT NULL,
  [TaxPercent] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SliceNumber])
);
CREATE TABLE [IncomeTaxSpecialExemptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ExemptionID] int NOT NULL,
  [ExemptionName] nvarchar,
  [ExemptionNameAlternate] nvarchar,
  [MaximumExemptionAmount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ExemptionID])
);
CREATE TABLE [IndemnityRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [ServiceYears] decimal NOT NULL,
  [IndemnityDaysPerYear] int NOT NULL,
  [VoluntaryTerminationFactor] decimal,
  [Foreigner] bit NOT NULL,
  [OccupationCode] nvarchar,
  [IndemnityAccrualDaysPerYear] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber])
);
CREATE TABLE [IndemnitySetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UseIndemnity] bit NOT NULL,
  [MinimumServiceYears] decimal,
  [MaximumPaymentInMonths] int,
  [IndemnityMonthDays] decimal NOT NULL,
  [IndemnityStartDateAffectsIndemnitySlicesOnly] bit NOT NULL,
  [UseLastIndemnitySliceVoluntaryTerminationFactor] bit NOT NULL,
  [UnpaidDaysSubtractedFromIndemnitySlices] bit NOT NULL,
  [PreviousIndemnityNotPaid] bit NOT NULL,
  [IndemnityMonthDaysByEmployeePayrollDays] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [InputMasks] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [FieldCode] nvarchar NOT NULL,
  [FieldName] nvarchar,
  [FieldNameAlternate] nvarchar,
  [FieldSize] int,
  [FieldInputMask] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [FieldCode])
);
CREATE TABLE [Languages] (
  [ClusterCode] nvarchar NOT NULL,
  [LanguageCode] nvarchar NOT NULL,
  [LanguageName] nvarchar,
  [LanguageNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [LanguageCode])
);
CREATE TABLE [Loans] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LoanID] int NOT NULL,
  [EmployeeNumber] nvarchar(6),
  [LoanTypeID] int NOT NULL,
  [FirstInstallmentMonth] nvarchar,
  [LoanAmount] decimal NOT NULL,
  [MonthlyInstallmentAmount] decimal NOT NULL,
  [PaidAmount] decimal NOT NULL,
  [RemainingAmount] decimal GENERATED ALWAYS AS ([LoanAmount] - [PaidAmount]),
  [Active] bit NOT NULL,
  [WFRequestID] integer,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [LoanID])
);
CREATE TABLE [LoanInstallments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LoanID] int NOT NULL,
  [InstallmentNumber] int NOT NULL,
  [InstallmentPayrollMonth] nvarchar,
  [InstallmentAmount] decimal NOT NULL,
  [PaidAmount] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [LoanID], [InstallmentNumber])
);
CREATE TABLE [LoanPayments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LoanID] int NOT NULL,
  [InstallmentNumber] int NOT NULL,
  [PaymentNumber] int NOT NULL,
  [PaymentDate] datetime NOT NULL,
  [PayrollMonth] nvarchar(7),
  [PaymentAmount] decimal NOT NULL,
  [IsCashPayment] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [LoanID], [InstallmentNumber], [PaymentNumber])
);
CREATE TABLE [LoanTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LoanTypeID] int NOT NULL,
  [LoanTypeName] nvarchar,
  [LoanTypeNameAlternate] nvarchar,
  [DeductionCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [LoanTypeID])
);
CREATE TABLE [MIClasses] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [MIClassCode] nvarchar NOT NULL,
  [MIClassName] nvarchar,
  [MIClassNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [MIClassCode])
);
CREATE TABLE [MIClassAges] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [MIClassCode] nvarchar NOT NULL,
  [AgeLimit] int NOT NULL,
  [ServiceYears] int NOT NULL,
  [EmployeeShare] decimal NOT NULL,
  [EmployerShare] decimal NOT NULL,
  [DIEmployeeShare] decimal NOT NULL,
  [DIEmployerShare] decimal NOT NULL,
  [OIEmployeeShare] decimal NOT NULL,
  [OIEmployerShare] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [MIClassCode], [AgeLimit], [ServiceYears])
);
CREATE TABLE [MIClassDependants] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [MIClassCode] nvarchar NOT NULL,
  [DependantCode] nvarchar NOT NULL,
  [AgeLimit] int NOT NULL,
  [ServiceYears] int NOT NULL,
  [EmployeeShare] decimal NOT NULL,
  [EmployerShare] decimal NOT NULL,
  [DIEmployeeShare] decimal NOT NULL,
  [DIEmployerShare] decimal NOT NULL,
  [OIEmployeeShare] decimal NOT NULL,
  [OIEmployerShare] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [MIClassCode], [DependantCode])
);
CREATE TABLE [MIClassExceptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [MIClassCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [DependantRelationCode] nvarchar NOT NULL,
  [DependantNumberBase] int,
  [DiscountPercent] decimal,
  [FullyCoveredByEmployee] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [MIClassCode], [RuleNumber], [DependantRelationCode])
);
CREATE TABLE [MainSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [MonthCutOffDay] int NOT NULL,
  [MonthDaysModeCode] nvarchar,
  [PayrollCalculationModeID] int NOT NULL,
  [AccruedVacationOnOffDaysPaid] bit NOT NULL,
  [AdjustForSalaryOverpayment] bit NOT NULL,
  [AutoAdjustVacationDaysAccordingtoCalendarDays] bit NOT NULL,
  [SystemCalendarTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [MaritalStates] (
  [ClusterCode] nvarchar NOT NULL,
  [MaritalStateCode] nvarchar NOT NULL,
  [MaritalStateNameM] nvarchar,
  [MaritalStateNameF] nvarchar,
  [MaritalStateNameAlternateM] nvarchar,
  [MaritalStateNameAlternateF] nvarchar,
  PRIMARY KEY ([ClusterCode], [MaritalStateCode])
);
CREATE TABLE [MealSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DailyMealsLimit] int,
  [DefaultMealSlipFormat] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [MedicalInsuranceSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ContractMonth] int,
  [DeductionMinimumDays] int,
  [DeductionIsPercentOfBasic] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [MessagesLog] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [MessageTypeCode] nvarchar NOT NULL,
  [MessageID] integer PRIMARY KEY AUTOINCREMENT,
  [MessageDescription] nvarchar
);
CREATE TABLE [MonthDaysModes] (
  [ClusterCode] nvarchar NOT NULL,
  [MonthDaysModeCode] nvarchar NOT NULL,
  [MonthDaysModeName] nvarchar,
  [MonthDaysModeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [MonthDaysModeCode])
);
CREATE TABLE [MonthlyExchangeRates] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [CurrencyCode] nvarchar NOT NULL,
  [ExchangeRate] float NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [CurrencyCode])
);
CREATE TABLE [MonthlyLatencies] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [LateArrivalHours] decimal,
  [EarlyDepartureHours] decimal,
  [SkipHours] decimal,
  [DeductedHours] decimal,
  [ApprovedBy] int,
  [ApprovedOn] datetime,
  [Approved] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber])
);
CREATE TABLE [MonthlyLeaves] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [TotalHours] decimal NOT NULL,
  [DeductedHours] decimal NOT NULL,
  [DeductedDays] decimal NOT NULL,
  [DeductionVacationTypeCode] nvarchar,
  [Posted] bit NOT NULL,
  [PostedBy] int,
  [PostedOn] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber], [VacationTypeCode])
);
CREATE TABLE [MonthlyPayroll] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [UnitID] int,
  [EmployeeTypeCode] nvarchar,
  [OccupationCode] nvarchar,
  [GradeCode] nvarchar,
  [TotalDays] decimal,
  [PaidVacationDays] decimal,
  [PaidDays] decimal,
  [DueDays] decimal,
  [UnpaidVacationDays] decimal,
  [WorkingDays] decimal,
  [SCPoints] decimal,
  [ActualSCPoints] decimal,
  [CurrencyCode] nvarchar,
  [ExchangeRate] float,
  [BasicSalary] decimal,
  [ActualBasicSalary] decimal,
  [DueSalary] decimal,
  [TotalAllowances] decimal,
  [TotalInkindAllowances] decimal,
  [GrossSalary] decimal,
  [TotalDeductions] decimal,
  [NetSalary] decimal,
  [TaxableIncome] decimal,
  [IncomeTax] decimal,
  [Notes] nvarchar,
  [Calculated] bit,
  [DueVacationDays] decimal,
  [Terminated] bit,
  [SSSalary] decimal,
  [SuspendSalary] bit,
  [BankBranchCode] nvarchar,
  [SSEnrollmentDate] datetime,
  [SSDays] decimal,
  [MonthPayrollDays] decimal,
  [PayrollUnitPropertyCode] nvarchar,
  [PayrollUnitID] int NOT NULL,
  [IndemnitySalary] decimal,
  [APVOFDays] decimal,
  [UPVOFDays] decimal,
  [Precalculated] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber])
);
CREATE TABLE [MonthlyPayrollAccrualPayments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [PaidDays] decimal,
  [PayRate] decimal,
  [PaymentSalary] decimal,
  [BankAccountNumber] nvarchar,
  [WorkingDays] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber], [VacationTypeCode])
);
CREATE TABLE [MonthlyPayrollAdvances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DocumentNumber] nvarchar NOT NULL,
  [AdvanceAmount] decimal,
  [WFRequestID] integer,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber], [DocumentNumber])
);
CREATE TABLE [MonthlyPayrollAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [ForMonth] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [AllowanceDays] decimal,
  [AllowanceAmount] decimal,
  [CalculatedAllowanceDays] decimal,
  [CalculatedAmount] decimal,
  [TotalAmount] decimal,
  [OriginalAmount] decimal,
  [AllowanceID] int NOT NULL,
  [FixedIncomeTax] bit NOT NULL,
  [MonthlyAmount] decimal,
  [FixedValue] decimal NOT NULL,
  [FixedTaxableValue] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [ForMonth], [EmployeeNumber], [AllowanceCode])
);
CREATE TABLE [MonthlyPayrollBankTransfers] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [TransferID] integer PRIMARY KEY AUTOINCREMENT,
  [BankBranchCode] nvarchar,
  [BankAccountNumber] nvarchar,
  [TransferAmount] decimal,
  [BeneficiaryName] nvarchar,
  [SwiftCode] nvarchar,
  [IBAN] nvarchar
);
CREATE TABLE [MonthlyPayrollCasualSheet] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DailyRate] decimal,
  [RegularDays] decimal,
  [OffDays] decimal,
  [TotalPay] decimal,
  [SCDailyRate] decimal,
  [SCAmount] decimal,
  [RegularPaidLeavesCounterCredit] decimal,
  [RegularPaidLeavesDays] decimal,
  [RegularPaidLeavesAmount] decimal,
  [SpecialPaidLeavesCounterCredit] decimal,
  [SpecialPaidLeavesDays] decimal,
  [SpecialPaidLeavesAmount] decimal,
  [UnpaidLeavesCounterCredit] decimal,
  [UnpaidLeavesDays] decimal,
  [PaidHajjLeavesCounterCredit] decimal,
  [PaidHajjLeavesDays] decimal,
  [PaidHajjLeavesAmount] decimal,
  [PaidMartyrLeavesCounterCredit] decimal,
  [PaidMartyrLeavesDays] decimal,
  [PaidMartyrLeavesAmount] decimal,
  [WorkingHours] decimal,
  [Notes] nvarchar,
  [TotalDaysMonthCount] decimal,
  [EntitledDaysLeftAllocated] decimal,
  [AddToAllocatedByDaysLeftAllocated] decimal,
  [AddToAllocatedForTotalDaysMonthCount] decimal,
  [GrosAmountTransfered_GeneralRules] decimal,
  [GrossAmountTransfered_SpecialRules] decimal,
  [NetAmountTransfered_SpecialRules] decimal,
  [NetAmountTransfered_GeneralRules] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber])
);
CREATE TABLE [MonthlyPayrollCityLedger] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DocumentNumber] nvarchar NOT NULL,
  [CityLedgerAmount] decimal,
  [Notes] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber], [DocumentNumber])
);
CREATE TABLE [MonthlyPayrollDeductions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [ForMonth] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [DeductionAmount] decimal,
  [CalculatedAmount] decimal,
  [TotalAmount] decimal,
  [EmployerShareAmount] decimal,
  [DeductionDays] decimal,
  [CalculatedDeductionDays] decimal,
  [FullName] nvarchar,
  [EmployeeGroup] nvarchar,
  [EmployeeOccupationDesc] nvarchar,
  [EmployeeNationality] nvarchar,
  [EmployeeHireDate] datetime,
  [EmployeeUnpaidLeave] decimal,
  [DeductionTitle] nvarchar,
  [DeductionDesc] nvarchar,
  [AddToPayroll] bit,
  [StopSalary] bit,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [ForMonth], [EmployeeNumber], [DeductionCode])
);
CREATE TABLE [MonthlyPayrollLaborSheet] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [HourlyRate] decimal,
  [RegularHours] decimal,
  [OffHours] decimal NOT NULL,
  [RegularPay] decimal,
  [XHRate] decimal,
  [ExtraHours] decimal,
  [ExtraPay] decimal,
  [TotalPay] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber])
);
CREATE TABLE [MonthlyPayrollSSShareDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [ForMonth] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [ShareTypeCode] int NOT NULL,
  [EmployeeShareAmount] decimal,
  [EmployerShareAmount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [ForMonth], [EmployeeNumber], [ShareTypeCode])
);
CREATE TABLE [MonthlyPayrollTaxCalculation] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [ForMonth] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [RecordNumber] int NOT NULL,
  [RecordDescription] nvarchar,
  [ExemptionAmount] decimal,
  [TaxableIncome] decimal,
  [RecordType] nvarchar,
  [TaxPercent] decimal,
  [ExemptionTypeID] int,
  [AllowanceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [ForMonth], [EmployeeNumber], [RecordNumber])
);
CREATE TABLE [MonthlyPayrollTickets] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [AgeGroupCode] nvarchar NOT NULL,
  [OpenBalance] decimal,
  [Added] decimal,
  [Taken] decimal,
  [Adjustment] decimal,
  [CloseBalance] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber], [AgeGroupCode])
);
CREATE TABLE [MonthlyPayrollVacations] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [OpenBalance] decimal,
  [Added] decimal,
  [Taken] decimal,
  [Paid] decimal,
  [Adjustment] decimal,
  [CloseBalance] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth], [EmployeeNumber], [VacationTypeCode])
);
CREATE TABLE [MovementReasons] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementReasonCode] nvarchar NOT NULL,
  [MovementReasonName] nvarchar,
  [MovementReasonNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [MovementReasonCode])
);
CREATE TABLE [MovementTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [MovementTypeID] int NOT NULL,
  [MovementTypeName] nvarchar,
  [MovementTypeNameAlternate] nvarchar,
  [Used] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [MovementTypeID])
);
CREATE TABLE [NotificationMethods] (
  [ClusterCode] nvarchar NOT NULL,
  [NotificationMethodID] int NOT NULL,
  [NotificationMethodName] nvarchar,
  [NotificationMethodNameAlternate] nvarchar,
  [NotificationLifetime] int,
  PRIMARY KEY ([ClusterCode], [NotificationMethodID])
);
CREATE TABLE [NotificationStates] (
  [ClusterCode] nvarchar NOT NULL,
  [NotificationStateID] int NOT NULL,
  [NotificationStateName] nvarchar,
  [NotificationStateNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [NotificationStateID])
);
CREATE TABLE [Occupations] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [OccupationName] nvarchar,
  [OccupationNameAlternate] nvarchar,
  [InterfaceCode] nvarchar,
  [Description] nvarchar,
  [Active] bit NOT NULL,
  [BOTCodeValue] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [OccupationCode])
);
CREATE TABLE [OccupationGrades] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  [Active] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [OccupationCode], [GradeCode])
);
CREATE TABLE [OfficialDocumentTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DocumentTypeCode] int NOT NULL,
  [DocumentTypeName] nvarchar,
  [DocumentTypeNameAlternate] nvarchar,
  [DocumentNumberRequired] bit NOT NULL,
  [ExpiryDateRequired] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [DocumentTypeCode])
);
CREATE TABLE [Overtime] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [OTDate] datetime NOT NULL,
  [DocumentNumber] nvarchar NOT NULL,
  [PayMonth] nvarchar(7),
  [OTTypeCode] nvarchar,
  [OTRate] decimal,
  [PayRate] decimal NOT NULL,
  [OTHours] decimal NOT NULL,
  [OTDays] decimal,
  [OTAmount] decimal NOT NULL,
  [Accrued] bit NOT NULL,
  [CompansationMethodID] int NOT NULL,
  [AddedByTK] bit NOT NULL,
  [TKPostingID] int,
  [Posted] bit NOT NULL,
  [OTSalary] decimal,
  [Fixed] bit NOT NULL,
  [OvertimeTKID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [OTDate], [DocumentNumber])
);
CREATE TABLE [OvertimeCompensationMethods] (
  [ClusterCode] nvarchar NOT NULL,
  [CompensationMethodID] int NOT NULL,
  [CompensationMethodName] nvarchar,
  [CompensationMethodNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [CompensationMethodID])
);
CREATE TABLE [OvertimeSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AccrueOvertime] bit NOT NULL,
  [DefaultCompensationMethodID] int NOT NULL,
  [MultiplyAccrualOvertimeDaysbyOvertimeRate] bit NOT NULL,
  [FixedOvertimeDays] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [OvertimeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [OTTypeCode] nvarchar NOT NULL,
  [OTTypeName] nvarchar,
  [OTTypeNameAlternate] nvarchar,
  [OTRate] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [OTTypeCode])
);
CREATE TABLE [PasswordPolicySetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PasswordLifeTime] int,
  [MinimumPasswordLength] int,
  [PasswordMaximumRetries] int,
  [PasswordHistoryMaximumCount] int,
  [PasswordMustContainLetter] bit NOT NULL,
  [PasswordMustContainCapitalLetter] bit NOT NULL,
  [PasswordMustContainNumber] bit NOT NULL,
  [PasswordMustContainSpecialCharacter] bit NOT NULL,
  [PasswordMustNotBeSameAsLoginName] bit NOT NULL,
  [PasswordCaseSensitive] bit NOT NULL,
  PRIMARY KEY ([ClusterCode])
);
CREATE TABLE [PaymentDurations] (
  [ClusterCode] nvarchar NOT NULL,
  [PaymentDurationCode] nvarchar NOT NULL,
  [PaymentDurationName] nvarchar,
  [PaymentDurationNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PaymentDurationCode])
);
CREATE TABLE [PayrollCalculationModes] (
  [ClusterCode] nvarchar NOT NULL,
  [CalculationModeID] int NOT NULL,
  [CalculationModeName] nvarchar,
  [CalculationModeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [CalculationModeID])
);
CREATE TABLE [PayrollLog] (
  [LogID] int NOT NULL,
  [ClusterCode] nvarchar,
  [PropertyCode] nvarchar,
  [PayMonth] nvarchar(7),
  [EmployeeNumber] nvarchar(6),
  [StartTime] datetime,
  [EndTime] datetime,
  [Comments] nvarchar,
  [CalculateSocialSecuritySalary] bit NOT NULL,
  [CalculateSocialSecuritySalaryForNewHires] bit NOT NULL,
  PRIMARY KEY ([LogID])
);
CREATE TABLE [PayrollLogEmployees] (
  [LogID] int NOT NULL,
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [StateID] int NOT NULL,
  [Comments] nvarchar,
  PRIMARY KEY ([LogID], [ClusterCode], [PropertyCode], [EmployeeNumber])
);
CREATE TABLE [PayrollLogMessages] (
  [LogID] int NOT NULL,
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [MessageID] int NOT NULL,
  [MessageDescription] nvarchar,
  PRIMARY KEY ([LogID], [ClusterCode], [PropertyCode], [EmployeeNumber], [MessageID])
);
CREATE TABLE [PayrollLogStates] (
  [ClusterCode] nvarchar NOT NULL,
  [StateID] int NOT NULL,
  [StateName] nvarchar,
  [StateNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [StateID])
);
CREATE TABLE [PayrollMonths] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PayMonth] nvarchar(7) NOT NULL,
  [FirstDate] datetime NOT NULL,
  [LastDate] datetime NOT NULL,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime NOT NULL,
  [MonthCalendarDays] int NOT NULL,
  [MonthPayrollDays] decimal NOT NULL,
  [MonthVacationDays] decimal NOT NULL,
  [SCRate] decimal,
  [SCAmount] decimal,
  [LastTrialDate] datetime,
  [LastTrialBy] int,
  [Posted] bit NOT NULL,
  [PostedOn] datetime,
  [PostedBy] int,
  [LastJVDate] datetime,
  [LastJVBy] nvarchar,
  [PayrollCalculated] bit NOT NULL,
  [ContractEndDate] datetime NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [PayMonth])
);
CREATE TABLE [PayrollSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [MasterCurrencyCode] nvarchar,
  [MinimumWage] decimal,
  [RegularDaysPerOffDay] int NOT NULL,
  [TerminationBankBranchCode] nvarchar,
  [UseMutiCurrency] bit NOT NULL,
  [UseRetroactiveIncreases] bit NOT NULL,
  [ApplyMidMonthIncreaseToBasicSalary] bit NOT NULL,
  [AllowChangingDailyRateinCasualSheet] bit NOT NULL,
  [AllowFutureTerminationCalculation] bit NOT NULL,
  [VacationAdvancePaymentLoanTypeID] int,
  [LoanSalaryMultiplier] int,
  [UseVacationAdvancePayment] bit NOT NULL,
  [AllowExportingBankPayrollList] bit NOT NULL,
  [CashBankBranchCode] nvarchar,
  [CheckBankBranchCode] nvarchar,
  [DefaultPayslipReportID] int,
  [DefaultVacationAdvancePaymentReportID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [PermissionGroups] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [GroupID] int NOT NULL,
  [GroupName] nvarchar,
  [GroupNameAlternate] nvarchar,
  [GroupFlags] nvarchar,
  [GroupMenuRights] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [GroupID])
);
CREATE TABLE [PermissionGroupSystemSettings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [GroupID] int NOT NULL,
  [SystemCode] nvarchar NOT NULL,
  [DashboardSettings] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [GroupID], [SystemCode])
);
CREATE TABLE [Properties] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PropertyName] nvarchar,
  [PropertyNameAlternate] nvarchar,
  [CountryCode] nvarchar,
  [PropertyAddress] nvarchar,
  [PropertyAddressAlternate] nvarchar,
  [PropertyIncomeTaxNumber] nvarchar,
  [PropertyPOBox] nvarchar,
  [PropertyPhone] nvarchar,
  [PropertyMobile] nvarchar,
  [PropertyLogo] blob,
  [PropertyRepresentativeName] nvarchar,
  [PropertyDistrictName] nvarchar,
  [PropertyStreetName] nvarchar,
  [SocialSecurityCompanyName] nvarchar,
  [SocialSecurityPropertyNumber] nvarchar,
  [SocialSecurityPropertyName] nvarchar,
  [SocialSecurityLiaisonName] nvarchar,
  [City] nvarchar,
  [PostalCode] nvarchar,
  [MOLNumber] nvarchar,
  [PropertyHeadPropertyCode] nvarchar,
  [PropertyHeadNumber] nvarchar,
  [HRBlocked] bit NOT NULL,
  [TKBlocked] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [PropertyAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [AllowanceCode] nvarchar,
  [OccupationCode] nvarchar,
  [GradeCode] nvarchar,
  [Foreigner] bit NOT NULL,
  [DependantTypeCode] nvarchar,
  [PercentOfBasic] bit NOT NULL,
  [AllowanceAmount] decimal NOT NULL,
  [StartDate] datetime,
  [EndDate] datetime,
  [EmployeeTypeCode] nvarchar,
  [GenderCode] nvarchar,
  [MaxCount] int,
  [MaxAge] int,
  [DependantRelationCode] nvarchar,
  [ServiceYears] int,
  [NationalityCode] nvarchar,
  [MaritalStateCode] nvarchar,
  [SchoolTypeCode] nvarchar,
  [UnitID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber])
);
CREATE TABLE [PropertyAllowanceExclusions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber], [EmployeeNumber])
);
CREATE TABLE [PropertyCurrencies] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CurrencyCode] nvarchar NOT NULL,
  [ExchangeRate] float NOT NULL,
  [DefaultExchangeRate] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CurrencyCode])
);
CREATE TABLE [PropertyDeductions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  [OccupationCode] nvarchar,
  [GradeCode] nvarchar,
  [Foreigner] bit NOT NULL,
  [DependantTypeCode] nvarchar,
  [PercentOfBasic] bit NOT NULL,
  [DeductionAmount] decimal NOT NULL,
  [StartDate] datetime,
  [EndDate] datetime,
  [EmployeeTypeCode] nvarchar,
  [GenderCode] nvarchar,
  [MaxCount] int,
  [MaxAge] int,
  [DependantRelationCode] nvarchar,
  [ServiceYears] int,
  [NationalityCode] nvarchar,
  [MaritalStateCode] nvarchar,
  [SchoolTypeCode] nvarchar,
  [UnitID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber], [DeductionCode])
);
CREATE TABLE [PropertyPreferences] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DefaultLanguageCode] nvarchar,
  [UseAlternateNames] bit NOT NULL,
  [AlternateLanguageCode] nvarchar,
  [MailProfileName] nvarchar,
  [MailAccountName] nvarchar,
  [MinimumAdminUnitLevel] int NOT NULL,
  [MaximumAdminUnitLevel] int NOT NULL,
  [DefaultPageSize] int NOT NULL,
  [DisplayCalendarTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [PropertySignificantAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AllowanceKey] nvarchar NOT NULL,
  [AllowanceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [AllowanceKey])
);
CREATE TABLE [PropertySignificantDeductions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DeductionKey] nvarchar NOT NULL,
  [DeductionCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [DeductionKey])
);
CREATE TABLE [PropertyWeekendDays] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [WeekendDay] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [WeekendDay])
);
CREATE TABLE [PublicHolidays] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime NOT NULL,
  [Description] nvarchar,
  [DescriptionAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [StartDate])
);
CREATE TABLE [RecognitionReasons] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RecognitionReasonCode] nvarchar NOT NULL,
  [RecognitionReasonName] nvarchar,
  [RecognitionReasonNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RecognitionReasonCode])
);
CREATE TABLE [Religions] (
  [ClusterCode] nvarchar NOT NULL,
  [ReligionCode] nvarchar NOT NULL,
  [ReligionName] nvarchar,
  [ReligionNameAlternate] nvarchar,
  [InterfaceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [ReligionCode])
);
CREATE TABLE [ReportSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PortraitMasterPageReportID] int,
  [LandscapeMasterPageReportID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [ReportSignatures] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ReportIndex] int NOT NULL,
  [SignatureNumber] int NOT NULL,
  [SignaturePropertyCode] nvarchar,
  [SignatureOccupationCode] nvarchar,
  [SignatureUnitID] int,
  [SignatureEmployeeNumber] nvarchar,
  [SignatureHeader] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ReportIndex], [SignatureNumber])
);
CREATE TABLE [Roles] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RoleID] int NOT NULL,
  [RoleName] nvarchar,
  [RoleNameAlternate] nvarchar,
  [RoleDescription] nvarchar,
  [RoleFlags] nvarchar,
  [RoleMenuRights] nvarchar,
  [Active] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RoleID])
);
CREATE TABLE [RoleSystemSettings] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RoleID] int NOT NULL,
  [SystemCode] nvarchar NOT NULL,
  [DashboardSettings] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RoleID], [SystemCode])
);
CREATE TABLE [SCPointRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [StartBasicSalary] decimal NOT NULL,
  [EndBasicSalary] decimal NOT NULL,
  [SCPoints] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [StartBasicSalary])
);
CREATE TABLE [SSShareRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [ShareTypeCode] int NOT NULL,
  [NationalityCode] nvarchar,
  [Foreigner] bit NOT NULL,
  [EmployeeSharePercent] decimal NOT NULL,
  [EmployeeShareMax] decimal,
  [EmployerSharePercent] decimal NOT NULL,
  [EmployerShareMax] decimal,
  [TotalShareMax] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber])
);
CREATE TABLE [SSShareTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ShareTypeCode] int NOT NULL,
  [ShareTypeName] nvarchar,
  [ShareTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ShareTypeCode])
);
CREATE TABLE [Salutations] (
  [ClusterCode] nvarchar NOT NULL,
  [SalutationCode] nvarchar NOT NULL,
  [SalutationName] nvarchar,
  [SalutationNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [SalutationCode])
);
CREATE TABLE [SchoolTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SchoolTypeCode] nvarchar NOT NULL,
  [SchoolTypeName] nvarchar,
  [SchoolTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SchoolTypeCode])
);
CREATE TABLE [ScouterLeaveTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [LeaveTypeID] int NOT NULL,
  [LeaveTypeName] nvarchar,
  PRIMARY KEY ([ClusterCode], [LeaveTypeID])
);
CREATE TABLE [ScouterSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AdjustStartTimeToShiftStartTime] bit NOT NULL,
  [ShowEmployeePicturesGenderCode] nvarchar,
  [DoubleSwipeInterval] int,
  [TKMaximumHours] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [ServiceChargeSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UseServiceCharge] bit NOT NULL,
  [ApproximateRate] decimal,
  [MinimumMonths] int,
  [AllowanceMinimumDays] int,
  [AverageAmountIncludedInSocialSecuritySalaryCalculation] bit NOT NULL,
  [UpdateRateMonthly] bit NOT NULL,
  [FixedAmount] bit NOT NULL,
  [PointsBySalary] bit NOT NULL,
  [FixedAmountAffectedByVacations] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [ServiceYearsTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [ServiceYearsTypeID] int NOT NULL,
  [ServiceYearsTypeName] nvarchar,
  [ServiceYearsTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [ServiceYearsTypeID])
);
CREATE TABLE [SignificantAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [AllowanceKey] nvarchar NOT NULL,
  [AllowanceDescription] nvarchar,
  [AllowanceDescriptionAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [AllowanceKey])
);
CREATE TABLE [SignificantDeductions] (
  [ClusterCode] nvarchar NOT NULL,
  [DeductionKey] nvarchar NOT NULL,
  [DeductionDescription] nvarchar,
  [DeductionDescriptionAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [DeductionKey])
);
CREATE TABLE [SocialSecurityExemptions] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  [DependantRelationCode] nvarchar NOT NULL,
  [DependantTypeCode] nvarchar NOT NULL,
  [MaximumCount] int,
  [MaximumExemptionAmount] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleNumber], [AllowanceCode], [DependantRelationCode], [DependantTypeCode])
);
CREATE TABLE [SocialSecuritySetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UseSocialSecurity] bit NOT NULL,
  [DeductionBasedOnWorkingDays] bit NOT NULL,
  [DeductionMinimumWorkingDays] int,
  [SalaryRoundingDecimals] int NOT NULL,
  [MinimumSalary] decimal,
  [MaximumSalary] decimal,
  [CalculateSalaryEveryMonth] bit NOT NULL,
  [SalaryCalculationBasedOnMonthlyPayrollCalculation] bit NOT NULL,
  [AskForCalculatingSalary] bit NOT NULL,
  [DeductForTerminatedEmployeeBeforeEndOfMonth] bit NOT NULL,
  [DeductForEmployeesHiredAndTerminatedinSameMonth] bit NOT NULL,
  [UseIncrementalCalculation] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [Sponsers] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SponserCode] nvarchar NOT NULL,
  [SponserName] nvarchar,
  [SponserNameAlternate] nvarchar,
  [MOLNumber] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SponserCode])
);
CREATE TABLE [SystemCollections] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [CollectionName] nvarchar,
  [CollectionNameAlternate] nvarchar,
  [CollectionTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID])
);
CREATE TABLE [SystemCollectionAdminUnits] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [UnitID])
);
CREATE TABLE [SystemCollectionAllowances] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [AllowanceCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [AllowanceCode])
);
CREATE TABLE [SystemCollectionDeductions] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [DeductionCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [DeductionCode])
);
CREATE TABLE [SystemCollectionEmployees] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [EmployeeNumber])
);
CREATE TABLE [SystemCollectionEmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [EmployeeTypeCode])
);
CREATE TABLE [SystemCollectionGrades] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [GradeCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [GradeCode])
);
CREATE TABLE [SystemCollectionOccupations] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [OccupationCode])
);
CREATE TABLE [SystemCollectionRoles] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RoleID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [RoleID])
);
CREATE TABLE [SystemCollectionTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionTypeID] int NOT NULL,
  [CollectionTypeName] nvarchar,
  [CollectionTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [CollectionTypeID])
);
CREATE TABLE [SystemCollectionVacationTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [PropertyCode], [VacationTypeCode])
);
CREATE TABLE [SystemCollectionWFRequestActors] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [ActorID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [ActorID])
);
CREATE TABLE [SystemCollectionWFRequestIndirectActors] (
  [ClusterCode] nvarchar NOT NULL,
  [CollectionID] int NOT NULL,
  [IndirectActorID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [CollectionID], [IndirectActorID])
);
CREATE TABLE [SystemLanguages] (
  [ClusterCode] nvarchar NOT NULL,
  [LanguageCode] nvarchar NOT NULL,
  [LanguageName] nvarchar,
  [UICultureCode] nvarchar,
  [RightToLeft] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [LanguageCode])
);
CREATE TABLE [SystemLexicon] (
  [LexiconID] int NOT NULL,
  [ClusterCode] nvarchar NOT NULL,
  [LanguageCode] nvarchar NOT NULL,
  [OriginalText] nvarchar,
  [LexiconText] nvarchar,
  PRIMARY KEY ([LexiconID], [ClusterCode], [LanguageCode])
);
CREATE TABLE [TKDailySheet] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [TKDate] datetime NOT NULL,
  [ShiftCode] nvarchar,
  [VacationTypeCode] nvarchar,
  [ScheduledHours] decimal,
  [TKHours] decimal,
  [ApprovedHours] decimal,
  [ApprovedBy] int,
  [ApprovedOn] datetime,
  [OTHours] decimal,
  [DeductedHours] decimal,
  [OTPosted] bit,
  [OTPostingID] int,
  [Posted] bit,
  [TKPostingID] int,
  [LateArrivalHours] decimal,
  [SkipHours] decimal,
  [EarlyDepartureHours] decimal,
  [EarlyArrivalHours] decimal,
  [ExtendedHours] decimal,
  [LateDepartureHours] decimal,
  [Comments] nvarchar,
  [ScheduledVacationTypeCode] nvarchar,
  [ExtraHours] decimal,
  [Approved] bit,
  [ArrivalTime] datetime,
  [DepartureTime] datetime,
  [TotalLeaveHours] decimal,
  [PreshiftHours] decimal,
  [PostshiftHours] decimal,
  [VacationAddedByHR] bit NOT NULL,
  [LastModifiedBy] nvarchar,
  [LastModifiedOn] datetime,
  [MovementTKID] int,
  [FirstArrivalNumber] int,
  [TransactionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [TKDate])
);
CREATE TABLE [TKDevices] (
  [ClusterCode] nvarchar NOT NULL,
  [DeviceNumber] int NOT NULL,
  [DeviceName] nvarchar,
  [DeviceNameAlternate] nvarchar,
  [LocationID] int NOT NULL,
  [DeviceTypeCode] nvarchar,
  [DirectionCode] nvarchar,
  [RevDir1] datetime,
  [RevDir2] datetime,
  [RevDir3] datetime,
  [IPAddress] nvarchar,
  [TerminalNumber] int,
  [ForEntry] bit NOT NULL,
  [ForAccess] bit NOT NULL,
  [ForTK] bit NOT NULL,
  [ForCafeteriaAccess] bit NOT NULL,
  [UseLeaveKeys] bit NOT NULL,
  [Active] bit NOT NULL,
  [ExitDeviceNumber] int,
  [MessageTime] float,
  [LockOpenTime] float,
  [Magnetic] bit NOT NULL,
  [ClockWait] int,
  [TotalRecordLength] int NOT NULL,
  [TKRecordPosition] int NOT NULL,
  [TKRecordLength] int NOT NULL,
  [TKCommonRecord] nvarchar,
  [TKDrive] nvarchar,
  [PrinterName] nvarchar,
  [UserName] nvarchar,
  [UserPassword] nvarchar,
  [TKInterfaceID] int,
  PRIMARY KEY ([ClusterCode], [DeviceNumber])
);
CREATE TABLE [TKDeviceEmployees] (
  [ClusterCode] nvarchar NOT NULL,
  [DeviceNumber] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  PRIMARY KEY ([ClusterCode], [DeviceNumber], [PropertyCode], [EmployeeNumber])
);
CREATE TABLE [TKDeviceLeaveKeys] (
  [ClusterCode] nvarchar NOT NULL,
  [DeviceNumber] int NOT NULL,
  [LeaveTypeID] int NOT NULL,
  [LeaveKey] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [DeviceNumber], [LeaveTypeID], [LeaveKey])
);
CREATE TABLE [TKDeviceTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [DeviceTypeCode] nvarchar NOT NULL,
  [DeviceTypeName] nvarchar,
  PRIMARY KEY ([ClusterCode], [DeviceTypeCode])
);
CREATE TABLE [TKDirections] (
  [ClusterCode] nvarchar NOT NULL,
  [DirectionCode] nvarchar NOT NULL,
  [DirectionName] nvarchar,
  [DirectionNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [DirectionCode])
);
CREATE TABLE [TKEmployeeMeals] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [MealTime] datetime NOT NULL,
  [Successful] bit,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [MealTime])
);
CREATE TABLE [TKErrors] (
  [ClusterCode] nvarchar NOT NULL,
  [TKErrorCode] smallint NOT NULL,
  [TKErrorDescription] nvarchar,
  [TKErrorDescriptionAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [TKErrorCode])
);
CREATE TABLE [TKErrorLog] (
  [LogID] integer PRIMARY KEY AUTOINCREMENT,
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [LogDate] datetime NOT NULL,
  [TKNumber] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [DeviceNumber] int,
  [TKErrorCode] smallint,
  [Notes] nvarchar
);
CREATE TABLE [TKErrorsArray] (
  [ClusterCode] nvarchar NOT NULL,
  [TKErrorCode] smallint NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [TKErrorCode], [SessionID])
);
CREATE TABLE [TKInterfaces] (
  [ClusterCode] nvarchar NOT NULL,
  [InterfaceID] int NOT NULL,
  [InterfaceName] nvarchar,
  [InterfaceNameAlternate] nvarchar,
  [FixedSize] bit NOT NULL,
  [ImportDelimiter] nvarchar,
  [FullRecords] bit NOT NULL,
  [InRecordCode] nvarchar,
  [OutRecordCode] nvarchar,
  [FilePath] nvarchar,
  [DefaultDateOutToDateIn] bit NOT NULL,
  [FilePassword] nvarchar,
  [SQLServerName] nvarchar,
  [SQLDatabaseName] nvarchar,
  [SQLServerLoginName] nvarchar,
  [SQLServerLoginPassword] nvarchar,
  [SQLInterface] bit NOT NULL,
  [SystemCode] nvarchar,
  [TakeDirectionFromDevice] bit NOT NULL,
  [UserBuidIn] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [InterfaceID])
);
CREATE TABLE [TKInterfaceDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [InterfaceID] int NOT NULL,
  [FieldPosition] int NOT NULL,
  [FieldValue] nvarchar,
  [FieldSize] int,
  [FieldFormat] nvarchar,
  PRIMARY KEY ([ClusterCode], [InterfaceID], [FieldPosition])
);
CREATE TABLE [TKInterfaceLeaves] (
  [ClusterCode] nvarchar NOT NULL,
  [InterfaceID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [InRecordCode] nvarchar NOT NULL,
  [OutRecordCode] nvarchar NOT NULL,
  [OTInRecord] nvarchar,
  [OTOutRecord] nvarchar,
  PRIMARY KEY ([ClusterCode], [InterfaceID], [PropertyCode], [VacationTypeCode], [InRecordCode], [OutRecordCode])
);
CREATE TABLE [TKLocations] (
  [ClusterCode] nvarchar NOT NULL,
  [LocationID] int NOT NULL,
  [LocationName] nvarchar,
  [LocationNameAlternate] nvarchar,
  [DatabaseServerName] nvarchar,
  [DatabaseName] nvarchar,
  [DatabaseLoginName] nvarchar,
  [DatabaseLoginPassword] nvarchar,
  [MasterIPAddress] nvarchar,
  [MasterIPPortNumber] int,
  PRIMARY KEY ([ClusterCode], [LocationID])
);
CREATE TABLE [TKLocationAutoPostTimes] (
  [ClusterCode] nvarchar NOT NULL,
  [LocationID] int NOT NULL,
  [AutoPostTime] nvarchar,
  PRIMARY KEY ([ClusterCode], [LocationID])
);
CREATE TABLE [TKLocationProperties] (
  [ClusterCode] nvarchar NOT NULL,
  [LocationID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [LocationID], [PropertyCode])
);
CREATE TABLE [TKPostings] (
  [ClusterCode] nvarchar NOT NULL,
  [TKPostingID] int NOT NULL,
  [TKPostingDescription] nvarchar,
  [PropertyCode] nvarchar,
  [PayMonth] nvarchar(7),
  [PostedBy] int,
  [PostedOn] datetime,
  PRIMARY KEY ([ClusterCode], [TKPostingID])
);
CREATE TABLE [TKRecords] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [TransTypeCode] nvarchar NOT NULL,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime,
  [HoursCount] datetime,
  [VacationTypeCode] nvarchar,
  [StartDeviceNumber] int,
  [EndDeviceNumber] int,
  [TKNotes] nvarchar,
  [Closed] bit,
  [AutoClosed] bit,
  [CreatedBy] int,
  [CreatedOn] datetime,
  [LastModifiedBy] int,
  [LastModifiedOn] datetime,
  [LeaveLatencyCode] nvarchar,
  [IsDuty] bit NOT NULL,
  [RecordTypeCode] nvarchar,
  [RecordNumber] int,
  [MissionDestinationCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [TransTypeCode], [StartDate])
);
CREATE TABLE [TKShifts] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ShiftCode] nvarchar NOT NULL,
  [ShiftName] nvarchar,
  [ShiftNameAlternate] nvarchar,
  [Offday1] int,
  [Offday2] int,
  [StartTime] datetime NOT NULL,
  [EndTime] datetime NOT NULL,
  [ShiftHours] decimal,
  [WorkingHours] decimal NOT NULL,
  [OTRateHours] decimal NOT NULL,
  [WorkTimePeriodCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ShiftCode])
);
CREATE TABLE [TKShiftBreaks] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ShiftCode] nvarchar NOT NULL,
  [BreakNumber] int NOT NULL,
  [BreakName] nvarchar,
  [BreakNameAlternate] nvarchar,
  [StartTime] datetime NOT NULL,
  [EndTime] datetime NOT NULL,
  [Paid] bit,
  [BreakHours] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ShiftCode], [BreakNumber])
);
CREATE TABLE [TKShiftModes] (
  [ClusterCode] nvarchar NOT NULL,
  [ShiftModeCode] nvarchar NOT NULL,
  [ShiftModeName] nvarchar,
  [ShiftModeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [ShiftModeCode])
);
CREATE TABLE [TKTransTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [TransTypeCode] nvarchar NOT NULL,
  [TransTypeName] nvarchar,
  [TransTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [TransTypeCode])
);
CREATE TABLE [TKTransactionsArchives] (
  [TransactionID] int NOT NULL,
  [CardNumber] nvarchar,
  [PostTypeCode] nvarchar,
  [DateTime] datetime NOT NULL,
  PRIMARY KEY ([TransactionID])
);
CREATE TABLE [MissionDestinations] (
  [MissionDestinationCode] nvarchar NOT NULL,
  [MissionDestinationName] nvarchar,
  [MissionDestinationNameAlternate] nvarchar,
  PRIMARY KEY ([MissionDestinationCode])
);
CREATE TABLE [TRCostItems] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ItemCode] nvarchar NOT NULL,
  [ItemName] nvarchar,
  [ItemNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ItemCode])
);
CREATE TABLE [TRCourses] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  [CourseName] nvarchar,
  [CourseNameAlternate] nvarchar,
  [SubjectID] int NOT NULL,
  [Certified] bit,
  [CourseGoals] nvarchar,
  [Notes] nvarchar,
  [ExternalCourse] bit,
  [OnJob] bit,
  [CourseDocument] blob,
  [CourseDocumentType] nvarchar,
  [Duration] decimal,
  [Cost] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCode])
);
CREATE TABLE [TRCourseBudgets] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  [BudgetYear] int NOT NULL,
  [ItemCode] nvarchar,
  [Cost] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCode], [BudgetYear])
);
CREATE TABLE [TRCourseCalendar] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCalendarID] int NOT NULL,
  [CourseCode] nvarchar,
  [InstituteCode] nvarchar,
  [StartDate] datetime NOT NULL,
  [EndDate] datetime,
  [Duration] decimal,
  [MaximumSeats] int,
  [TutorCode] nvarchar,
  [Cost] decimal,
  [PaidBy] nvarchar,
  [Notes] nvarchar,
  [StateCode] nvarchar,
  [StatusReason] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCalendarID])
);
CREATE TABLE [TRCourseCalendarCostDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCalendarID] int NOT NULL,
  [ItemCode] nvarchar NOT NULL,
  [Cost] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCalendarID], [ItemCode])
);
CREATE TABLE [TRCourseCostDetails] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  [ItemCode] nvarchar NOT NULL,
  [Cost] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCode], [ItemCode])
);
CREATE TABLE [TRCourseStates] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [StateCode] nvarchar NOT NULL,
  [StateName] nvarchar,
  [StateNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [StateCode])
);
CREATE TABLE [TRCourseUnits] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCode], [UnitID])
);
CREATE TABLE [TREmployeeCourses] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [CourseCalendarID] int NOT NULL,
  [Taken] bit,
  [OverallEvaluationCode] nvarchar,
  [Attendance] decimal,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [CourseCalendarID])
);
CREATE TABLE [TREmployeeTrainingNeeds] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeNumber] nvarchar(6) NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  [AppraisalDate] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [EmployeeNumber], [CourseCode])
);
CREATE TABLE [TRInstitutes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [InstituteCode] nvarchar NOT NULL,
  [InstituteName] nvarchar,
  [InstituteNameAlternate] nvarchar,
  [CountryCode] nvarchar,
  [City] nvarchar,
  [Address] nvarchar,
  [POBox] nvarchar,
  [PostalCode] nvarchar,
  [Phone] nvarchar,
  [Fax] nvarchar,
  [EMail] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [InstituteCode])
);
CREATE TABLE [TROccupationTrainingNeeds] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [OccupationCode], [CourseCode])
);
CREATE TABLE [TROverallEvaluations] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [OverallEvaluationCode] nvarchar NOT NULL,
  [OverallEvaluationName] nvarchar,
  [OverallEvaluationNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [OverallEvaluationCode])
);
CREATE TABLE [TRPropertyTrainingNeeds] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [CourseCode])
);
CREATE TABLE [TRSubjects] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SubjectID] int NOT NULL,
  [SubjectName] nvarchar,
  [SubjectNameAlternate] nvarchar,
  [ParentSubjectID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SubjectID])
);
CREATE TABLE [TRTutors] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [TutorCode] nvarchar NOT NULL,
  [TutorName] nvarchar,
  [TutorNameAlternate] nvarchar,
  [InstituteCode] nvarchar,
  [Position] nvarchar,
  [Qualifications] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [TutorCode])
);
CREATE TABLE [TRUnitTargets] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  [TargetYear] int NOT NULL,
  [TargetPerEmployee] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [UnitID], [TargetYear])
);
CREATE TABLE [TRUnitTrainingNeeds] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  [CourseCode] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [UnitID], [CourseCode])
);
CREATE TABLE [TagObjects] (
  [Progressive] int NOT NULL,
  PRIMARY KEY ([Progressive])
);
CREATE TABLE [TerminationReasons] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [TerminationReasonCode] nvarchar NOT NULL,
  [TerminationReasonName] nvarchar,
  [TerminationReasonNameAlternate] nvarchar,
  [SSTerminationCode] nvarchar,
  [InterfaceCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [TerminationReasonCode])
);
CREATE TABLE [TextEncodingTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [EncodingTypeID] int NOT NULL,
  [EncodingTypeName] nvarchar,
  PRIMARY KEY ([ClusterCode], [EncodingTypeID])
);
CREATE TABLE [TicketClasses] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [ClassCode] nvarchar NOT NULL,
  [ClassName] nvarchar,
  [ClassNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [ClassCode])
);
CREATE TABLE [TicketCosts] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SectorCode] nvarchar NOT NULL,
  [ClassCode] nvarchar NOT NULL,
  [AgeGroupCode] nvarchar NOT NULL,
  [Cost] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SectorCode], [ClassCode], [AgeGroupCode])
);
CREATE TABLE [TicketSectors] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [SectorCode] nvarchar NOT NULL,
  [SectorName] nvarchar,
  [SectorNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [SectorCode])
);
CREATE TABLE [TicketSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UseTicketAccruals] bit NOT NULL,
  [CheckAgainstTicketBalance] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [UnitOccupations] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  [OccupationCode] nvarchar NOT NULL,
  [Active] bit NOT NULL,
  [ParentClusterCode] nvarchar,
  [ParentPropertyCode] nvarchar,
  [ParentUnitID] int,
  [ParentOccupationCode] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [UnitID], [OccupationCode])
);
CREATE TABLE [Users] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [UserName] nvarchar,
  [UserNameAlternate] nvarchar,
  [LoginName] nvarchar,
  [LoginPassword] nvarchar,
  [DefaultLanguageCode] nvarchar,
  [DefaultPropertyCode] nvarchar,
  [DefaultUnitID] int,
  [Active] bit NOT NULL,
  [Blocked] bit NOT NULL,
  [PasswordNeverExpires] bit NOT NULL,
  [PasswordExpired] bit NOT NULL,
  [PasswordLastChangeDate] datetime,
  [Signature] blob,
  [PasswordRetriesCount] int,
  [LastFailedLogin] datetime,
  [Email] nvarchar,
  [ProfilePhoto] blob,
  [LastLoginDate] datetime,
  [EmployeeNumber] nvarchar(6),
  PRIMARY KEY ([ClusterCode], [UserID])
);
CREATE TABLE [UserEmployeeTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [EmployeeTypeCode] nvarchar NOT NULL,
  [CanViewSalaries] bit,
  [CanModifySalaries] bit,
  [CanAddSalaries] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [UserID], [PropertyCode], [EmployeeTypeCode])
);
CREATE TABLE [UserPasswords] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [ChangeDate] datetime NOT NULL,
  [Password] nvarchar,
  PRIMARY KEY ([ClusterCode], [UserID], [ChangeDate])
);
CREATE TABLE [UserProperties] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [GroupID] int NOT NULL,
  [UserFlags] nvarchar,
  [UserMenuRights] nvarchar,
  PRIMARY KEY ([ClusterCode], [UserID], [PropertyCode])
);
CREATE TABLE [UserPropertyRoles] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RoleID] int NOT NULL,
  [StartDate] datetime,
  [EndDate] datetime,
  PRIMARY KEY ([ClusterCode], [UserID], [PropertyCode], [RoleID])
);
CREATE TABLE [UserSystemSettings] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [SystemCode] nvarchar NOT NULL,
  [DashboardSettings] nvarchar,
  PRIMARY KEY ([ClusterCode], [UserID], [SystemCode])
);
CREATE TABLE [UserUnits] (
  [ClusterCode] nvarchar NOT NULL,
  [UserID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [UnitID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [UserID], [PropertyCode], [UnitID])
);
CREATE TABLE [VacationAdjustmentFlags] (
  [ClusterCode] nvarchar NOT NULL,
  [AdjustmentFlag] nvarchar NOT NULL,
  [FlagDescription] nvarchar,
  [Source] nvarchar,
  PRIMARY KEY ([ClusterCode], [AdjustmentFlag])
);
CREATE TABLE [VacationCostModes] (
  [ClusterCode] nvarchar NOT NULL,
  [CostModeCode] nvarchar NOT NULL,
  [CostModeName] nvarchar,
  [CostModeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [CostModeCode])
);
CREATE TABLE [VacationEntitlements] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [ServiceYears] int NOT NULL,
  [EntitlementDays] decimal NOT NULL,
  [EmployeeTypeCode] nvarchar,
  [EmployeeTypeCollectionID] int,
  [GradeCode] nvarchar,
  [GradeCollectionID] int,
  [LevelCode] nvarchar,
  [ServiceYearsTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [VacationTypeCode], [RuleNumber])
);
CREATE TABLE [VacationEntitlementsExtra] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [ServiceYears] int NOT NULL,
  [EntitlementDays] decimal NOT NULL,
  [EmployeeTypeCode] nvarchar,
  [EmployeeTypeCollectionID] int,
  [GradeCode] nvarchar,
  [GradeCollectionID] int,
  [LevelCode] nvarchar,
  [ServiceYearsTypeID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [VacationTypeCode], [RuleNumber])
);
CREATE TABLE [VacationRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [VacationDays] decimal NOT NULL,
  [CoveragePercent] decimal NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [VacationTypeCode], [RuleNumber])
);
CREATE TABLE [VacationTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [VacationTypeName] nvarchar,
  [VacationTypeNameAlternate] nvarchar,
  [PaymentAllowanceCode] nvarchar,
  [VacationSymbol] nvarchar,
  [Paid] bit NOT NULL,
  [IsLeave] bit NOT NULL,
  [LeaveName] nvarchar,
  [LeaveNameAlternate] nvarchar,
  [DeductFromTKHours] bit NOT NULL,
  [DefaultAnnualDays] decimal,
  [AutoCredit] bit NOT NULL,
  [MonthlyAutoCredit] bit NOT NULL,
  [Accrued] bit NOT NULL,
  [MaximumAccrualYears] int,
  [TKFunctionKey] nvarchar,
  [AffectsDueSalary] bit NOT NULL,
  [PartialCredit] bit NOT NULL,
  [DeductionCode] nvarchar,
  [MaxMonthlyLeaveHours] decimal,
  [CreditFactor] decimal,
  [CheckAgainstVacationBalance] bit NOT NULL,
  [RequiresBOMapping] bit NOT NULL,
  [UseInAttendanceSheet] bit NOT NULL,
  [PaidVacationFactor] decimal,
  [MaximumOverdraft] decimal,
  [VacationDaysBasedonWorkingDays] bit NOT NULL,
  [Used] bit NOT NULL,
  [AffectsBenefits] bit NOT NULL,
  [UsedInWFRequests] bit NOT NULL,
  [GenderCode] nvarchar,
  [CostModeCode] nvarchar,
  [ScouterLeaveTypeID] int,
  [AffectedByExceedingEntitlement] bit NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [VacationTypeCode])
);
CREATE TABLE [VacationTypesArray] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [VacationTypeCode] nvarchar NOT NULL,
  [SessionID] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [VacationTypeCode], [SessionID])
);
CREATE TABLE [WFEmailTemplates] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [TemplateID] int NOT NULL,
  [TemplateName] nvarchar,
  [TemplateNameAlternate] nvarchar,
  [TemplateSubjectDetails] nvarchar,
  [TemplateMessageDetails] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [TemplateID])
);
CREATE TABLE [WFEmailTemplateRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [EventTypeID] int,
  [RequestTypeID] int,
  [ChangeToStateCode] nvarchar,
  [TemplateID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RuleID])
);
CREATE TABLE [WFEmployeeNotifications] (
  [ClusterCode] nvarchar NOT NULL,
  [NotificationID] int NOT NULL,
  [NotificationMethodID] int NOT NULL,
  [PropertyCode] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [EventID] int NOT NULL,
  [StartDate] datetime NOT NULL,
  [NotificationStateID] int NOT NULL,
  [SentOn] datetime,
  [ClosedOn] datetime,
  [RequestPropertyCode] nvarchar,
  [RequestID] integer,
  [SignatureNumber] int,
  PRIMARY KEY ([ClusterCode], [NotificationID])
);
CREATE TABLE [WFEmployeeNotificationsLog] (
  [ClusterCode] nvarchar NOT NULL,
  [LogID] int NOT NULL,
  [NotificationID] int NOT NULL,
  [LogDate] datetime NOT NULL,
  [Email] nvarchar,
  [Successful] bit NOT NULL,
  [FailureReason] nvarchar,
  [MailItemID] int,
  PRIMARY KEY ([ClusterCode], [LogID])
);
CREATE TABLE [WFNotificationRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [NotificationMethodID] int NOT NULL,
  [RuleID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [RequestTypeID] int,
  [EventTypeID] int,
  [ChangedToStateCode] nvarchar,
  [RecipientActorID] int,
  [RecipientActorCollectionID] int,
  [RecipientPropertyCode] nvarchar,
  [RecipientRoleID] int,
  [RecipientRoleCollectionID] int,
  [RecipientRecursiveLevel] int,
  [RecipientIndirectActorID] int,
  [RecipientIndirectActorCollectionID] int,
  [NotificationDays] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [NotificationMethodID], [RuleID])
);
CREATE TABLE [WFRequests] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestID] integer NOT NULL,
  [RequestTypeID] int NOT NULL,
  [RequestedByNumber] nvarchar,
  [RequestDate] datetime NOT NULL,
  [RequestStateCode] nvarchar,
  [RequestDetails] nvarchar,
  [EmployeeNumber] nvarchar(6),
  [StateChangedByPropertyCode] nvarchar,
  [StateChangedByEmployeeNumber] nvarchar,
  [RequestApprovalDeadline] datetime,
  [WithdrawRequested] bit,
  [LastOperProcessingDate] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestID])
);
CREATE TABLE [WFRequestActors] (
  [ClusterCode] nvarchar NOT NULL,
  [ActorID] int NOT NULL,
  [ActorName] nvarchar,
  [ActorNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [ActorID])
);
CREATE TABLE [WFRequestAttachments] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestID] integer NOT NULL,
  [AttachmentID] int NOT NULL,
  [Attachment] blob,
  [AttachmentType] nvarchar,
  [AttachmentName] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestID], [AttachmentID])
);
CREATE TABLE [WFRequestCategories] (
  [ClusterCode] nvarchar NOT NULL,
  [RequestCatCode] nvarchar NOT NULL,
  [RequestCatName] nvarchar,
  [RequestCatNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [RequestCatCode])
);
CREATE TABLE [WFRequestCurrentSignees] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestID] integer NOT NULL,
  [SignatureNumber] int NOT NULL,
  [SigneePropertyCode] nvarchar NOT NULL,
  [SigneeNumber] nvarchar,
  [CreatedOn] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestID], [SignatureNumber], [SigneePropertyCode])
);
CREATE TABLE [WFRequestEvents] (
  [ClusterCode] nvarchar NOT NULL,
  [EventID] int NOT NULL,
  [PropertyCode] nvarchar,
  [RequestID] integer NOT NULL,
  [EventTypeID] int NOT NULL,
  [EventDate] datetime NOT NULL,
  [FromPropertyCode] nvarchar,
  [FromEmployeeNumber] nvarchar,
  [ToPropertyCode] nvarchar,
  [ToEmployeeNumber] nvarchar,
  [FromStateCode] nvarchar,
  [ToStateCode] nvarchar,
  [SignatureNumber] int,
  PRIMARY KEY ([ClusterCode], [EventID])
);
CREATE TABLE [WFRequestEventTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [EventTypeID] int NOT NULL,
  [EventTypeName] nvarchar,
  [EventTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [EventTypeID])
);
CREATE TABLE [WFRequestIndirectActors] (
  [ClusterCode] nvarchar NOT NULL,
  [IndirectActorID] int NOT NULL,
  [ActorID] int NOT NULL,
  [DesignationID] int NOT NULL,
  PRIMARY KEY ([ClusterCode], [IndirectActorID])
);
CREATE TABLE [WFRequestSignatures] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestID] integer NOT NULL,
  [SignatureNumber] int NOT NULL,
  [SignedByNumber] nvarchar,
  [SignedOn] datetime,
  [NotificationEmails] nvarchar,
  [Comments] nvarchar,
  [SignedByPropertyCode] nvarchar,
  [SignatureOrder] int NOT NULL,
  [BatchNumber] int,
  [BatchOrder] int,
  [SignatureDeadline] datetime,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestID], [SignatureNumber])
);
CREATE TABLE [WFRequestSignatureCandidates] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestID] integer NOT NULL,
  [SignatureNumber] int NOT NULL,
  [SigneePropertyCode] nvarchar NOT NULL,
  [SigneeNumber] nvarchar NOT NULL,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestID], [SignatureNumber], [SigneePropertyCode], [SigneeNumber])
);
CREATE TABLE [WFRequestStates] (
  [ClusterCode] nvarchar NOT NULL,
  [RequestStateCode] nvarchar NOT NULL,
  [RequestStateName] nvarchar,
  [RequestStateNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [RequestStateCode])
);
CREATE TABLE [WFRequestTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [RequestTypeID] int NOT NULL,
  [RequestTypeName] nvarchar,
  [RequestTypeNameAlternate] nvarchar,
  [Used] bit,
  [RequestTypeSchema] nvarchar,
  [ProtectedInBayan] bit,
  [RequestCatCode] nvarchar,
  [RuleSubjectCode] nvarchar,
  [SingleSignatureDuration] int,
  [RequestStandardDuration] int,
  [EscalateToRule] nvarchar,
  [AffectedByMonthClosure] bit,
  [AutoClose] bit,
  [AutoPost] bit,
  [SystemCode] int,
  [MaximumRequestPastDays] int,
  [RequestTypeImpactID] int NOT NULL,
  [ByPassImpact] bit NOT NULL,
  [RequestTypeClosingAgentID] int NOT NULL,
  [SignatureReminderInterval] int,
  [RequestReminderInterval] int,
  [DefaultReportID] int,
  PRIMARY KEY ([ClusterCode], [RequestTypeID])
);
CREATE TABLE [WFRequestTypeClosingAgents] (
  [ClusterCode] nvarchar NOT NULL,
  [ClosingAgentID] int NOT NULL,
  [ClosingAgentName] nvarchar,
  [ClosingAgentNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [ClosingAgentID])
);
CREATE TABLE [WFRequestTypeImpacts] (
  [ClusterCode] nvarchar NOT NULL,
  [ImpactID] int NOT NULL,
  [ImpactName] nvarchar,
  [ImpactNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [ImpactID])
);
CREATE TABLE [WFRequestTypeRules] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestTypeID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [OccupationCode] nvarchar,
  [EmployeeTypeCode] nvarchar,
  [GradeCode] nvarchar,
  [VacationTypeCode] nvarchar,
  [RoleID] int,
  [UnitID] int,
  [OccupationCollectionID] int,
  [UnitCollectionID] int,
  [RoleCollectionID] int,
  [GradeCollectionID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestTypeID], [RuleNumber])
);
CREATE TABLE [WFRequestTypeRuleSignatures] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [RequestTypeID] int NOT NULL,
  [RuleNumber] int NOT NULL,
  [SignatureNumber] int NOT NULL,
  [SignaturePropertyCode] nvarchar,
  [OccupationCode] nvarchar,
  [SignatureOrder] int NOT NULL,
  [RoleID] int,
  [UnitID] int,
  [RecursiveLevel] int,
  [OccupationCollectionID] int,
  [UnitCollectionID] int,
  [RoleCollectionID] int,
  [DesignationID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [RequestTypeID], [RuleNumber], [SignatureNumber])
);
CREATE TABLE [WFRequestTypeSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [RequestTypeID] int NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [PostingRoleID] int,
  [SignalingRoleID] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [WFRequesterRules] (
  [ClusterCode] nvarchar NOT NULL,
  [RequestCatCode] nvarchar NOT NULL,
  [RuleNumber] int NOT NULL,
  [RequesterPropertyCode] nvarchar,
  [RequesterUnitID] int,
  [RequesterRoleID] int,
  [PropertyCode] nvarchar,
  [UnitID] int,
  [OccupationCode] nvarchar,
  [EmployeeTypeCode] nvarchar,
  [Recursive] bit,
  [RequestTypeID] int,
  [RequesterOccupationCode] nvarchar,
  [UnitCollectionID] int,
  [OccupationCollectionID] int,
  [EmployeeTypeCollectionID] int,
  [RequesterGradeCode] nvarchar,
  [GradeCode] nvarchar,
  [GradeCollectionID] int,
  [LimitToDomain] bit,
  [RequesterDesignationID] int,
  PRIMARY KEY ([ClusterCode], [RequestCatCode], [RuleNumber])
);
CREATE TABLE [WFSetup] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [IncludeTicketRequestInVacationRequest] bit NOT NULL,
  [AdvanceMaximumPercent] decimal,
  [AdvanceMaximumPercentWithLoans] decimal,
  [AdvanceMinimumDay] int,
  [AdvanceMaximumDay] int,
  PRIMARY KEY ([ClusterCode], [PropertyCode])
);
CREATE TABLE [WarningReasons] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [WarningReasonCode] nvarchar NOT NULL,
  [WarningReasonName] nvarchar,
  [WarningReasonNameAlternate] nvarchar,
  [ReasonDescription] nvarchar,
  [ReasonDescriptionAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [WarningReasonCode])
);
CREATE TABLE [WarningTypes] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [WarningTypeCode] nvarchar NOT NULL,
  [WarningTypeName] nvarchar,
  [WarningTypeNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [WarningTypeCode])
);
CREATE TABLE [WorkPermits] (
  [ClusterCode] nvarchar NOT NULL,
  [PropertyCode] nvarchar NOT NULL,
  [WorkPermitCode] nvarchar NOT NULL,
  [WorkPermitName] nvarchar,
  [WorkPermitNameAlternate] nvarchar,
  PRIMARY KEY ([ClusterCode], [PropertyCode], [WorkPermitCode])
);
