' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportEnum.vb (the sibling line's report base), in the Bayan types.
Imports System

Namespace Bayan.Business.Reports
#Region "Enumerations"
    ''' <summary>
    ''' Values run from 0 to 10 without gaps, and None (0) is what a field of this type holds until
    ''' it is assigned.
    ''' </summary>
    Public Enum SourceEnum
        None = 0
        Payroll = 1
        WorkFlow = 2
        TimeKeeping = 3
        HumanResources = 4
        Setup = 5
        Portal = 6
        ESS = 7
        ' The payslip's two sources (payroll as calculated, or posted months only) and the
        ' reporting service.
        Normal = 8
        Posted = 9
        ReportingService = 10
    End Enum

    ''' <summary>
    ''' Like most enums here it starts at 1, so an unassigned field holds 0, which matches no member
    ''' and falls to a Case Else.
    ''' </summary>
    Public Enum CellOption
        OneCell = 1
        TwoCells = 2
    End Enum

    ''' <summary>
    ''' Complie and ApplyComponentStyles branch on this value. CrossTab makes them look up the
    ''' cross-tab component, and DataBand makes Complie run the grouping and page hooks.
    ''' </summary>
    Public Enum ReportTypeEnum
        DataBand = 1
        CrossTab = 2
    End Enum

    Public Enum AttendanceSheetMode
        Attendance = 1
        DutyRoster = 2
        TotalSubtractiveHours = 3
        TotalExtraHours = 4
        Overtime = 5
    End Enum

    Public Enum ViewOptions
        HierarchicalView = 1
        TabularView = 2
    End Enum

    ''' <summary>
    ''' Some names are aliases with equal values, so a Select Case cannot tell EmpName from Code,
    ''' and ToString on such a value may return either name.
    ''' </summary>
    Public Enum GroupBySortingOptions
        Code = 1
        Name = 2
        RecordOrder = 3
        ' The names the group and detail tabs sort by: the same three choices.
        EmpName = Code
        EmpNo = Name
        ValueAsc = RecordOrder
        ' The cross-tab's ascending and descending sorts: by code or name ascending, by code descending.
        CodeAscending = Code
        NameAscending = Name
        CodeDescending = 4
    End Enum

    ''' <summary>
    ''' Explicit values run from 1 to 12 in listing order, with each total placed right after its
    ''' item, as with Allowance at 7 and TotalAllownaces at 8.
    ''' </summary>
    Public Enum PayrollReportRecordType
        HeadCount = 1
        WorkingDays = 2
        BasicSalary = 3
        ActualSalary = 4
        DueSalary = 5
        PaidLeaves = 6
        Allowance = 7
        TotalAllownaces = 8
        GrossSalary = 9
        Deducation = 10
        TotalDeductions = 11
        NetSalary = 12
    End Enum

    ''' <summary>
    ''' A bit set: members combine with Or and are tested with And or HasFlag.
    ''' </summary>
    <Flags>
    Public Enum MultiSelectionArrays As ULong
        ''' <summary>
        ''' The lowest member is bit 1 (value 2), so bit 0 and the value 1 belong to no member. With
        ''' no zero member, an empty selection is a bare 0.
        ''' </summary>
        Employees = 1UL << 1
        EmployeeTypes = 1UL << 2
        EmployeeStates = 1UL << 3
        AdminUnits = 1UL << 4
        Occupations = 1UL << 5
        VacationTypes = 1UL << 6
        DependantTypes = 1UL << 7
        BankBranches = 1UL << 8
        Deductions = 1UL << 9
        Allowances = 1UL << 10
        Degrees = 1UL << 11
        CustodyItems = 1UL << 12
        PreEmploymentCheckList = 1UL << 13
        DynamicFields = 1UL << 14
        Main = 1UL << 15
        ErrorCodes = 1UL << 16
        Users = 1UL << 17
        AuditLogs = 1UL << 18
        ''' <summary>
        ''' The highest bit in use is 19 (value 524288), so any combination fits well inside the
        ''' ULong base.
        ''' </summary>
        VacationTypeCodes = 1UL << 19
    End Enum

    Public Enum SignatureOptions
        ShowSignature1 = 1
        ShowSignature2 = 2
        ShowSignature3 = 3
        ShowSignature4 = 4
    End Enum

    Public Enum DateModeEnum
        StartDate = 1
        EnrollmentDate = 2
    End Enum

    ''' <summary>
    ''' DefaultNumOfDec is another name for 7, which is NumberOfDecimals. OptionsEnum also has a
    ''' NumberOfDecimals, but its value is 5, so the two cannot be matched by number.
    ''' </summary>
    Public Enum OtherOptionsEnum
        ReportView = 1
        EmployeeStatuses = 2
        OtherCheckBoxList = 3
        OtherRadioButtonList = 4
        SpinEdit = 5
        ComboBox = 6
        ' The numeric options the reports register: decimals, rank step, year and a plain number.
        NumberOfDecimals = 7
        RankStep = 8
        OtherNumericBox = 9
        Year = 10
        DefaultNumOfDec = NumberOfDecimals
    End Enum

    Public Enum SubTitle1Enum
        None = 0
        EmployeeTypes = 1
    End Enum

    Public Enum SubTitle2Enum
        None = 0
        DocumentStatus = 1
        EmployeesStatus = 2
        DocumentStatusAndEmployeesStatus = 3
    End Enum

    Public Enum Status
        CurrentStatus = 1
        NewStutus = 2
        AllStatus = 3
    End Enum

    ''' <summary>
    ''' None of these members has an explicit value: None is 0 and the rest count up to UpToYear at
    ''' 9. Inserting or reordering members changes the stored numbers.
    ''' </summary>
    Public Enum MainTitleDetailPartEnum
        None
        PayMonth
        UpToPayMonth
        FromToPayMonth
        UpToDate
        FromToDate
        InMonthName
        FromToYear
        Year
        UpToYear
    End Enum

    Public Enum SpinNumberType
        ''' <summary>
        ''' The brackets escape Integer, a Visual Basic keyword; on Float they are allowed but
        ''' change nothing.
        ''' </summary>
        [Integer] = 1
        [Float] = 2
    End Enum

    Public Enum EmployeeStatus
        ResignedEmployees = 1
        TransferedEmployees = 2
        ActiveEmployees = 3
    End Enum
    ''' <summary>
    ''' Every value is explicit. InThisMonth reuses 4, no member holds 27, and the list ends at
    ''' DateRange = 58.
    ''' </summary>
    Public Enum DateSelectionEnum
        PayMonth = 1
        FromDate = 2
        ToDate = 3
        ShowOnlyInThisMonth = 4
        PayMonthFrom = 5
        PayMonthTo = 6
        ' The other date choices the reports offer on the filter page.
        ANYDay = 7
        After = 8
        AllDates = 9
        AmountToDay = 10
        AsOf = 11
        BeginingOfThePeriod = 12
        Between = 13
        ByFromDateToDate = 14
        ByLoanPeriod = 15
        ByPayMonth = 16
        ByYearMonth = 17
        CheckDate = 18
        Chronologic = 19
        CurrentDate = 20
        Day = 21
        DayDate = 22
        FinancialPeriod = 23
        FirstLastDate = 24
        FromRange = 25
        FromToDate = 26
        ' The "in this month" check box under the name the free selection offers it: read as ShowOnlyInThisMonth.
        InThisMonth = ShowOnlyInThisMonth
        Last5FiscalYears = 28
        LastXDays = 29
        LastXMonths = 30
        LastXYears = 31
        Month = 32
        MonthDate = 33
        MonthsInPeriod = 34
        ''' <summary>
        ''' The brackets are needed because Nothing is a keyword. DateSelectionEnum.Nothing is 35,
        ''' whereas assigning the keyword Nothing to a variable of this type gives 0, which no
        ''' member holds.
        ''' </summary>
        [Nothing] = 35
        NumberofMonths = 36
        PayPeriod = 37
        PayrollMonth = 38
        PayrollProcessDate = 39
        PayrollYear = 40
        Period = 41
        Period_Vacations = 42
        PreviousDay = 43
        Prior = 44
        Query = 45
        RangeDate = 46
        ReportMonth = 47
        StartDateFrom = 48
        StartDateTo = 49
        ThisMonth = 50
        ThisWeek = 51
        TillDate = 52
        TimePeriod = 53
        ToRange = 54
        CurrentPeriod = 55
        CurrentMonth = 56
        MonthPeriod = 57
        DateRange = 58
    End Enum

    Public Enum BankTransferTypeEnum
        All = 1
        Transfer = 2
        Loan = 3
    End Enum

    Public Enum AllowanceType
        Cash = 1
        InKind = 2
        All = 3
    End Enum

    Public Enum TaxEnum
        TaxableIncome = 1
        TotalExemptions = 2
        TotalTax = 3
    End Enum

    ''' <summary>
    ''' None (0) is what an unassigned field of this type holds.
    ''' </summary>
    Public Enum FilterModeEnum
        None = 0
        HR = 1
        TK = 2
        Payroll = 3
        Training = 4
    End Enum
    ''' <summary>
    ''' Only PageBreak has an explicit value and the rest count on from it, so IncludeInActiveUsers
    ''' is 37. Inserting a member renumbers everything after it.
    ''' </summary>
    Public Enum OptionsEnum
        PageBreak = 1
        PrintGroupHeadersOnAllPages
        ViewLastDegree
        YTD
        NumberOfDecimals
        HideSalaries
        HijriDates
        ExcludeTerminatedEmployeesUnderPorbation
        ShowTotalTicketBalances
        PrintBlankProfile
        UseCorporateDate
        HideGradeData
        ShowTotalVacationBalances
        ShowReconciliationAmount
        PrintBlankSheet
        HideZeroColumns
        HideZeroRecords
        ShowInactiveSalaryTransferOnly
        ShowCashList
        CheckIsAttached
        StatisticalVouchTypes
        IncludeUnApprovedVacations
        GroupByDate
        RepeatEmployeeInAllRecords
        ManualAttendanceRecordsOnly
        ShowSummeryPanel
        WithBalance
        WithSchedule
        ShowWorkingDetails
        EligibleWithNoDeduction
        ShowSalaryDistribution
        RepeatEmployeesInAllRecords
        IncludeArchived
        ShowClosedLoans
        CurrentInaMonth
        ShowAllMenus
        IncludeInActiveUsers

    End Enum
    ''' <summary>
    ''' ByDate is 0, so an unassigned PeriodEnum reads as ByDate.
    ''' </summary>
    Public Enum PeriodEnum
        ByDate
        ByPayMonth
    End Enum
    Public Enum VacationsOption
        WithVacations = 1
        WithoutVacations = 2
    End Enum


    ''' <summary>
    ''' EmpNo and EmployeeCode both equal EmployeeNumber (3), and EmpName equals EmployeeName (4).
    ''' All is 10, after the HRD values.
    ''' </summary>
    Public Enum ReportSortingOption
        StartDate = 1
        TerminationDate = 2
        EmployeeNumber = 3
        EmployeeName = 4
        BirthDate = 5
        DateIn = 6
        TimeIn = 7
        ' The names the employee tabs sort by.
        EmpNo = EmployeeNumber
        EmpName = EmployeeName
        ' The dependant and vacation detail tabs sort by their code or name.
        HRDCode = 8
        HRDName = 9
        EmployeeCode = EmployeeNumber
        All = 10
    End Enum
    Public Enum VacationViewOption
        ByDays = 1
        ByAmount = 2
        ByDaysAndAmount = 3
    End Enum
    ''' <summary>
    ''' Explicit values run from 1 to 94 in order with no gaps.
    ''' </summary>
    Public Enum HeaderCaption
        Number = 1
        Name = 2
        EmployeeType = 3
        EmployeeStatus = 4
        StartDate = 5
        BasicSalary = 6
        UnitLevel1 = 7
        UnitLevel2 = 8
        UnitLevel3 = 9
        Occupation = 10
        Grade = 11
        Gender = 12
        MaritalState = 13
        Nationality = 14
        Religion = 15
        BirthDate = 16
        City = 17
        Address = 18
        BirthPlace = 19
        POBox = 20
        PostalCode = 21
        HomePhone = 22
        MobileNumber = 23
        Email = 24
        NationalNumber = 25
        CorporateStartDate = 26
        PassPortNumber = 27
        PassPortExpDate = 28
        PassPortIssueDate = 29
        PassPortIssuePlace = 30
        WorkPermitNumber = 31
        WorkPermitExpDate = 32
        ResidencyPermitNumber = 33
        ResidencyPermitExpDate = 34
        IDNumber = 35
        IDExpDate = 36
        FamilyBookNumber = 37
        FamilyBookExpDate = 38
        MIMember = 39
        MIClass_ = 40
        LifeInsurance = 41
        PolicyNumber = 42
        LifeInsuranceCoverage = 43
        MedicalCheckupRequired = 44
        MedicalCardIssueDate = 45
        MedicalCardExpDate = 46
        RoomNumber = 47
        Accommodation = 48
        GOSINumber = 49
        IncomeTaxNumber = 50
        SecurityPermitNumber = 51
        SecurityPermitDdate = 52
        LockerNumber = 53
        LockerCombination = 54
        Sponsor = 55
        WorkPermit = 56
        HRRemarks = 57
        BusinessEmail = 58
        EmployeeInterfaceCode = 59
        TicketSector = 60
        TicketClass = 61
        AttendanceRecord = 62
        Shift = 63
        TKNumber = 64
        TKNumber2 = 65
        TKShortCode = 66
        BloodType = 67
        SCPoints = 68
        DueSalary = 69
        SCAmount = 70
        TotalAllowances = 71
        TotalInKindAllowances = 72
        GrossSalary = 73
        TotalDeductions = 74
        NetSalary = 75
        SuspendSalary = 76
        GOSIMember = 77
        GOSIEnrollmentDate = 78
        GOSISalary = 79
        ReturnSS = 80
        GOSIEmployeeShare = 81
        GOSIEmployerShare = 82
        DeductIncomeTax = 83
        ReturnIncomeTax = 84
        YearlyHouseRent = 85
        MedicalExpenses = 86
        FixedSCAmount = 87
        ActualBasicSalary = 88
        HouseLoanInterest = 89
        CurrentBasicSalary = 90
        OccupationCode = 91
        UnitLevel1Code = 92
        UnitLevel2Code = 93
        UnitLevel3Code = 94

    End Enum
    Public Enum ReportType
        Detailed = 1
        Summarized = 2
    End Enum
    Public Enum ReportModeEnum
        Report = 1
        Chart = 2
    End Enum
    ''' <summary>
    ''' The same names carry different numbers in OptionsEnum: PageBreak is 2 here but 1 there, and
    ''' ShowSummeryPanel is 3 here but 26 there.
    ''' </summary>
    Public Enum ReportOption
        PrintBlanckSheet = 1
        PageBreak = 2
        ShowSummeryPanel = 3
        WithBalance = 4
        WithSchedule = 5
        ShowWorkingDetails = 6
    End Enum
    Public Enum OvertimeOption
        RegularOvertime = 1
        AssignedRateOvertime = 2
        All = 3
    End Enum
    Public Enum SalaryOption
        GrossSalary = 1
        BasicSalary = 2
        NetSalary = 3
    End Enum
    Public Enum ReportViewMode
        DesignMode = 1
        ViewMode = 2
    End Enum

    Public Enum TicketOption
        ByCount = 1
        ByCost = 2
    End Enum
    ''' <summary>
    ''' Detailed and summarized forms come in pairs: odd values are detailed and even ones
    ''' summarized, for header, group and data.
    ''' </summary>
    Public Enum ReportControlType
        DetailedHeader = 1
        SummarizedHeader = 2
        DetailedGroup = 3
        SummarizedGroup = 4
        DetailedData = 5
        SummarizedData = 6
    End Enum
    Public Enum MenuRights
        Add = 1
        Edit = 2
        Delete = 3
        View = 4
    End Enum
    Public Enum PrintOptions
        PrintInColors = 1
        HideGridLines = 2
        A3PaperSize = 3
    End Enum


    Public Enum MovementTypeEnum
        SalaryChange = 1
        AdminUnitChange = 2
        OccupationChange = 3
        GradeChange = 4
        EmployeeTypeChange = 5
        AllowanceChange = 6
        ' The salary list reads the salary change under this name.
        SalaryIncrease = SalaryChange
    End Enum

    ''' <summary>
    ''' Powers of two from 1 to 16384, with None at 0, so choices combine with Or. A combined value
    ''' equals no single member, which matters wherever code compares by equality.
    ''' </summary>
    <Flags>
    Public Enum GroupByOptions
        None = 0
        AdminUnitFirstLevel = 1
        AdminUnitSecondLevel = 2
        AdminUnitThirdLevel = 4
        AdminUnitLastLevel = 8
        Occupation = 16
        Employee = 32
        Document = 64
        Dependant = 128
        AccountNumber = 256
        Bank = 512
        BankBranch = 1024
        RecordType = 2048
        DetailCode = 4096
        Grade = 8192
        PropertyGroup = 16384
    End Enum


    ''' <summary>
    ''' After ClusterCode = 1 the values are implicit: PropertyCode is 2, UserID 3 and SessionID 4.
    ''' </summary>
    Public Enum CommonVeriablesEnum
        ClusterCode = 1
        PropertyCode
        UserID
        SessionID
    End Enum

#End Region


End Namespace
