Imports System.IO
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

''' <summary>
''' A new SQLite database file for each test (the SQLite stand-in gives it the model's schema on
''' first use), and the setup rows of one cluster and property that the services read.
''' </summary>
Friend Module TestData

    ''' <summary>
    ''' In value position Cluster is this constant, while in a type position such as Set(Of Cluster)
    ''' the same name is the entity type. Month has the MM/yyyy form that PayMonth values use.
    ''' </summary>
    Public Const Cluster As String = "C1"
    Public Const Prop As String = "P1"
    Public Const Month As String = "01/2024"

    Function NewConnectionString() As String
        ' Format "N" gives the Guid's 32 hex digits without hyphens, so every call names a fresh
        ' file in the temp folder.
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "raldano-bayan-" & Guid.NewGuid().ToString("N") & ".db")
        ' This is an Entity Framework 6 entity connection string. The model's conceptual, storage
        ' and mapping parts are read from embedded resources of the loaded assemblies. The single
        ' quotes keep the provider connection string, with the file path, as one value.
        Return "metadata=res://*/BayanModel.csdl|res://*/BayanModel.ssdl|res://*/BayanModel.msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & DataFile & "'"
    End Function

    ''' <summary>
    ''' A cluster with one property, its attendance setup, and its open payroll month January 2024.
    ''' </summary>
    Sub SeedProperty(ConnStr As String)
        ' All rows go through one context and one SaveChanges. The TK tests call this before
        ' SeedEmployee, whose row uses the unit, occupation, grade, type and shift codes added
        ' here.
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of Cluster)().Add(New Cluster With {.ClusterCode = Cluster, .ClusterName = "Cluster"})
            Cxt.Set(Of [Property])().Add(New [Property] With {.ClusterCode = Cluster, .PropertyCode = Prop, .PropertyName = "Property"})
            Cxt.Set(Of AttendanceSetup)().Add(New AttendanceSetup With {.ClusterCode = Cluster, .PropertyCode = Prop, .OffdayVacationTypeCode = "OF"})
            ' The open month 01/2024 runs from 1 to 31 January, counted as 31 calendar days but 30
            ' payroll days.
            Cxt.Set(Of PayrollMonth)().Add(New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = Prop, .PayMonth = Month,
                                           .FirstDate = #1/1/2024#, .LastDate = #1/31/2024#, .StartDate = #1/1/2024#, .EndDate = #1/31/2024#,
                                           .MonthCalendarDays = 31, .MonthPayrollDays = 30})
            Cxt.Set(Of MainSetup)().Add(New MainSetup With {.ClusterCode = Cluster, .PropertyCode = Prop, .MonthCutOffDay = 31, .MonthDaysModeCode = "1"})
            Cxt.Set(Of PropertyPreference)().Add(New PropertyPreference With {.ClusterCode = Cluster, .PropertyCode = Prop, .MinimumAdminUnitLevel = 1})
            Cxt.Set(Of HRSetup)().Add(New HRSetup With {.ClusterCode = Cluster, .PropertyCode = Prop})
            Cxt.Set(Of PayrollSetup)().Add(New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = Prop, .MasterCurrencyCode = "USD"})
            Cxt.Set(Of IndemnitySetup)().Add(New IndemnitySetup With {.ClusterCode = Cluster, .PropertyCode = Prop})
            Cxt.Set(Of SocialSecuritySetup)().Add(New SocialSecuritySetup With {.ClusterCode = Cluster, .PropertyCode = Prop})
            Cxt.Set(Of Currency)().Add(New Currency With {.ClusterCode = Cluster, .CurrencyCode = "USD", .CurrencyName = "Dollar"})
            ' USD is both the payroll master currency and the property's default currency, at
            ' exchange rate 1.
            Cxt.Set(Of PropertyCurrency)().Add(New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = Prop, .CurrencyCode = "USD", .ExchangeRate = 1, .DefaultExchangeRate = True})
            Cxt.Set(Of PaymentDuration)().Add(New PaymentDuration With {.ClusterCode = Cluster, .PaymentDurationCode = "M", .PaymentDurationName = "Monthly"})
            Cxt.Set(Of EmployeeType)().Add(New EmployeeType With {.ClusterCode = Cluster, .PropertyCode = Prop, .EmployeeTypeCode = "E", .EmployeeTypeName = "Staff", .PaymentDurationCode = "M"})
            ' User 1 is tied to the property and to employee type E, the type SeedEmployee gives
            ' every employee, with rights to add, view and modify salaries.
            Cxt.Set(Of User)().Add(New User With {.ClusterCode = Cluster, .UserID = 1, .UserName = "admin", .LoginName = "admin", .DefaultPropertyCode = Prop, .Active = True})
            Cxt.Set(Of UserProperty)().Add(New UserProperty With {.ClusterCode = Cluster, .UserID = 1, .PropertyCode = Prop})
            Cxt.Set(Of UserEmployeeType)().Add(New UserEmployeeType With {.ClusterCode = Cluster, .UserID = 1, .PropertyCode = Prop, .EmployeeTypeCode = "E", .CanAddSalaries = True, .CanViewSalaries = True, .CanModifySalaries = True})
            ' Unit 1 defaults to shift S1, the shift added below and the default shift of every
            ' seeded employee.
            Cxt.Set(Of AdminUnit)().Add(New AdminUnit With {.ClusterCode = Cluster, .PropertyCode = Prop, .UnitID = 1, .UnitCode = "U1", .UnitName = "Unit", .UnitLevel = 1, .DefaultShiftCode = "S1"})
            Cxt.Set(Of Occupation)().Add(New Occupation With {.ClusterCode = Cluster, .PropertyCode = Prop, .OccupationCode = "OC", .OccupationName = "Clerk"})
            Cxt.Set(Of Grade)().Add(New Grade With {.ClusterCode = Cluster, .PropertyCode = Prop, .GradeCode = "G1", .GradeName = "Grade 1"})
            Cxt.Set(Of OccupationGrade)().Add(New OccupationGrade With {.ClusterCode = Cluster, .PropertyCode = Prop, .OccupationCode = "OC", .GradeCode = "G1"})
            Cxt.Set(Of UnitOccupation)().Add(New UnitOccupation With {.ClusterCode = Cluster, .PropertyCode = Prop, .UnitID = 1, .OccupationCode = "OC"})
            ' Shift S1 works 8 hours a day with Sunday as its first off day. Together with off-day
            ' type OF above, this gives the daily sheet test its 8 scheduled hours and its four
            ' Sundays.
            Cxt.Set(Of TKShift)().Add(New TKShift With {.ClusterCode = Cluster, .PropertyCode = Prop, .ShiftCode = "S1", .ShiftName = "Day", .WorkingHours = 8D, .Offday1 = DayOfWeek.Sunday})
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' One current employee of the property, on shift S1, paid 1000 USD a month since the start of 2024.
    ''' </summary>
    Sub SeedEmployee(ConnStr As String, Number As String)
        ' This is a context separate from SeedProperty's, so the property rows it refers to are
        ' already saved when it runs.
        Using Cxt As New BayanEntities(ConnStr)
            ' Only the number varies between calls. Every employee seeded here shares the same
            ' name, type E, unit 1, occupation OC, grade G1, shift S1, a 1 January 2024 start and
            ' a basic salary of 1000.
            Cxt.Set(Of Employee)().Add(New Employee With {.ClusterCode = Cluster, .PropertyCode = Prop, .EmployeeNumber = Number,
                                       .EmployeeName1 = "Rana", .EmployeeName4 = "Saleh", .EmployeeTypeCode = "E", .EmployeeStateCode = "C",
                                       .UnitID = 1, .PayrollUnitPropertyCode = Prop, .PayrollUnitID = 1, .OccupationCode = "OC", .GradeCode = "G1", .DefaultShiftCode = "S1",
                                       .StartDate = #1/1/2024#, .CorporateStartDate = #1/1/2024#, .IndemnityStartDate = #1/1/2024#, .BirthDate = #3/3/1985#,
                                       .GenderCode = "M", .MaritalStateCode = "M", .ReligionCode = "R", .CurrencyCode = "USD",
                                       .StartBasicSalary = 1000D, .CurrentBasicSalary = 1000D})
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' The payroll settings the calculation reads: no income tax, social security, service
    ''' charge, bonus or tickets, and the property's overtime, basic salary and medical insurance
    ''' allowances and deductions.
    ''' </summary>
    Sub SeedPayrollSetup(ConnStr As String)
        ' The setup rows carry only cluster and property, so their other columns keep their
        ' defaults. Code BS is both an allowance and a deduction, and each is mapped under key
        ' BSD.
        Add(ConnStr, New IncomeTaxSetup With {.ClusterCode = Cluster, .PropertyCode = Prop},
            New ServiceChargeSetup With {.ClusterCode = Cluster, .PropertyCode = Prop},
            New BonusSalarySetup With {.ClusterCode = Cluster, .PropertyCode = Prop},
            New MedicalInsuranceSetup With {.ClusterCode = Cluster, .PropertyCode = Prop},
            New TicketSetup With {.ClusterCode = Cluster, .PropertyCode = Prop},
            New BOSetup With {.ClusterCode = Cluster, .PropertyCode = Prop},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceCode = "OT", .AllowanceName = "Overtime"},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceCode = "BS", .AllowanceName = "Basic salary difference"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionCode = "BS", .DeductionName = "Basic salary difference"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionCode = "MI", .DeductionName = "Medical insurance"},
            New PropertySignificantAllowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceKey = "OVT", .AllowanceCode = "OT"},
            New PropertySignificantAllowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceKey = "BSD", .AllowanceCode = "BS"},
            New PropertySignificantDeduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionKey = "BSD", .DeductionCode = "BS"},
            New PropertySignificantDeduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionKey = "MDI", .DeductionCode = "MI"})
    End Sub

    ''' <summary>
    ''' Income tax in use for the property, in a country whose currency has 2 decimals: the first
    ''' 6000 a year free, 10% above; the tax deduction TX and the return allowance RT mapped.
    ''' </summary>
    Sub SeedIncomeTax(ConnStr As String)
        ' The rows are stored first through Add. The context below then changes rows that are
        ' already saved.
        Add(ConnStr, New Country With {.ClusterCode = Cluster, .CountryCode = "LB", .CountryName = "Lebanon", .LocalCurrencyCode = "USD"},
            New IncomeTaxSlice With {.ClusterCode = Cluster, .PropertyCode = Prop, .SliceNumber = 1, .SliceAmount = 6000D, .TaxPercent = 0D},
            New IncomeTaxSlice With {.ClusterCode = Cluster, .PropertyCode = Prop, .SliceNumber = 2, .SliceAmount = 1000000D, .TaxPercent = 10D},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceCode = "RT", .AllowanceName = "Income tax return"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionCode = "TX", .DeductionName = "Income tax"},
            New PropertySignificantAllowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceKey = "RTX", .AllowanceCode = "RT"},
            New PropertySignificantDeduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionKey = "TAX", .DeductionCode = "TX"})
        Using Cxt As New BayanEntities(ConnStr)
            ' Each Single call needs exactly one matching row and throws otherwise. The property
            ' and the currency come from SeedProperty, and the IncomeTaxSetup row comes from
            ' SeedPayrollSetup, so both must have run first.
            Cxt.Set(Of [Property])().Single().CountryCode = "LB"
            Cxt.Set(Of Currency)().Single().CurrencyDecimals = 2
            With Cxt.Set(Of IncomeTaxSetup)().Single()
                .UseIncomeTax = True
                .TaxRoundingDecimals = 2
            End With
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Social security in use for the property on the employee's profile salary: 7% from the
    ''' employee and 14% from the employer; the deduction SS and the return allowance RS mapped;
    ''' employee 000002 a member whose share is returned.
    ''' </summary>
    Sub SeedSocialSecurity(ConnStr As String)
        ' On the 1000 basic salary that SeedEmployee gives, the 7 and 14 percent shares are 70 and
        ' 140.
        Add(ConnStr, New SSShareRule With {.ClusterCode = Cluster, .PropertyCode = Prop, .RuleNumber = 1, .ShareTypeCode = 1, .EmployeeSharePercent = 7D, .EmployerSharePercent = 14D},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceCode = "RS", .AllowanceName = "Social security return"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionCode = "SS", .DeductionName = "Social security"},
            New PropertySignificantAllowance With {.ClusterCode = Cluster, .PropertyCode = Prop, .AllowanceKey = "RSS", .AllowanceCode = "RS"},
            New PropertySignificantDeduction With {.ClusterCode = Cluster, .PropertyCode = Prop, .DeductionKey = "SSD", .DeductionCode = "SS"})
        Using Cxt As New BayanEntities(ConnStr)
            ' SocialSecuritySetup comes from SeedProperty and employee 000002 from SeedEmployee.
            ' Single throws if either is missing, so both must run before this.
            With Cxt.Set(Of SocialSecuritySetup)().Single()
                .UseSocialSecurity = True
                .DeductionMinimumWorkingDays = 1
                .SalaryRoundingDecimals = 2
            End With
            With Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000002")
                .SSMember = True
                .SSReturn = True
            End With
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Stores the given rows, each in the entity set of its type.
    ''' </summary>
    Sub Add(ConnStr As String, ParamArray Rows As Object())
        ' Each row goes into the set named by its runtime type, so it must be an instance of an
        ' entity type of the model. A Nothing row fails at GetType. All rows are written by one
        ' SaveChanges, and an empty call writes nothing.
        Using Cxt As New BayanEntities(ConnStr)
            For Each Row In Rows
                Cxt.Set(Row.GetType()).Add(Row)
            Next
            Cxt.SaveChanges()
        End Using
    End Sub

End Module
