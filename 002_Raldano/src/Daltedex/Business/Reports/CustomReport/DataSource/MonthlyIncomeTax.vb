' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/MonthlyIncomeTax.vb (the sibling line's report), in the Daltedex types.
Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' MonthlyIncomeTax DataSource.
    ''' </summary>
    ''' <remarks>
    '''   - Created : April 02, 2015
    ''' </remarks>
    Public Class MonthlyIncomeTax : Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Backing field for HideZeroRecords. It is overwritten on every read and holds only the
        ''' last value computed.
        ''' </summary>
        Private _HideZeroRecords As Boolean

        ''' <summary>
        ''' Takes the filter criteria and the design-view flag besides the usual context, variables
        ''' and lexicon, and hands all five to Base.MonthlyPayroll.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByRef DesignViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesignViewParameter)
        End Sub

        ''' <summary>
        ''' Returns False in design view, so no rows are hidden there; otherwise
        ''' Helper.getHideZeroRecords decides from FilterCriteiraObj. The value is not cached, and
        ''' the non-short-circuit And in the Where below reads it for each joined row, so the helper
        ''' runs once per row.
        ''' </summary>
        Public ReadOnly Property HideZeroRecords As Boolean
            Get
                ' In design view the helper is never called.
                If Not DesginView Then
                    _HideZeroRecords = Helper.getHideZeroRecords(FilterCriteiraObj)
                Else
                    _HideZeroRecords = False
                End If
                Return _HideZeroRecords
            End Get
        End Property

        ''' <summary>
        ''' Sets the pay months, then loads employees and monthly payrolls. It keeps the calculated
        ''' payrolls of FilterView's employee-months, converts salary and income tax by the exchange
        ''' rate, and finally applies the admin unit view.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object

            ' Runs before the payroll query, which reads ConsideredPayrollMonths.
            CreatePayMonthList(PeriodEnum.ByPayMonth)

            ' The employee names, state, dates and numbers in each row come from this set, joined
            ' by employee number.
            Dim Employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
            ' Fetches the payroll rows for ConsideredPayrollMonths. AsEnumerable below makes the
            ' joins and the filtering run in memory.
            Dim MonthlyPayrolls = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths)
            ' The first join matches on a four-field Key anonymous type, so a payroll row is kept
            ' only for a FilterView row with the same cluster, property, employee and pay month;
            ' the second join matches employees by number alone. Only rows with Calculated True
            ' pass, and when HideZeroRecords is True, IncomeTax must also be set and non-zero.
            ' Amounts are converted by ExchangeRate, so a salary of 1000 at rate 0.5 gives 500,
            ' and a missing amount or rate gives 0. CurrencyFormat for 2 decimals is "#,##0.00".
            ' TerminationDate is kept only for state code T.
            Dim MonthlyIncomeTaxList = (From MonthlyPayroll In MonthlyPayrolls.AsEnumerable _
                          Join F In FilterView _
                             On New With {Key .ClusterCode = MonthlyPayroll.ClusterCode, Key .PropertyCode = MonthlyPayroll.PropertyCode, Key .EmployeeNumber = MonthlyPayroll.EmployeeNumber, Key .PayMonth = MonthlyPayroll.PayMonth} Equals New With {Key .ClusterCode = F.ClusterCode, Key .PropertyCode = F.PropertyCode, Key .EmployeeNumber = F.EmployeeNumber, Key .PayMonth = F.PayMonth} _
                     Join Employee In Employees _
                         On MonthlyPayroll.EmployeeNumber Equals Employee.EmployeeNumber _
                     Where ((Not MonthlyPayroll.Calculated Is Nothing) AndAlso
                         (MonthlyPayroll.Calculated = True)) And
                         (Not HideZeroRecords OrElse Not MonthlyPayroll.IncomeTax Is Nothing AndAlso MonthlyPayroll.IncomeTax <> 0) _
                     Select New Reports.Views.Custom.Payroll.MonthlyIncomeTax With {
                         .ClusterCode = MonthlyPayroll.ClusterCode _
                         , .PropertyCode = MonthlyPayroll.PropertyCode _
                         , .PayMonth = MonthlyPayroll.PayMonth _
                         , .EmployeeNumber = MonthlyPayroll.EmployeeNumber _
                         , .EmployeeUnitID = MonthlyPayroll.UnitID _
                         , .EmployeeShortName = Employee.EmployeeShortName _
                         , .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate _
                         , .EmployeeStandardName = Employee.EmployeeStandardName _
                         , .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate _
                         , .EmployeeFullName = Employee.EmployeeFullName _
                         , .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate _
                         , .GradeCode = MonthlyPayroll.GradeCode _
                         , .GradeName = If(MonthlyPayroll.GradeCode Is Nothing, Nothing, MonthlyPayroll.Grade.GradeName) _
                         , .GradeNameAlternate = If(MonthlyPayroll.GradeCode Is Nothing, Nothing, MonthlyPayroll.Grade.GradeNameAlternate) _
                         , .OccupationCode = MonthlyPayroll.OccupationCode _
                         , .OccupationName = If(MonthlyPayroll.OccupationCode Is Nothing, Nothing, MonthlyPayroll.Occupation.OccupationName) _
                         , .OccupationNameAlternate = If(MonthlyPayroll.OccupationCode Is Nothing, Nothing, MonthlyPayroll.Occupation.OccupationNameAlternate) _
                         , .CurrencyCode = MonthlyPayroll.CurrencyCode _
                         , .CurrencyName = If(MonthlyPayroll.CurrencyCode Is Nothing, Nothing, MonthlyPayroll.Currency.CurrencyName) _
                         , .CurrencyNameAlternate = If(MonthlyPayroll.CurrencyCode Is Nothing, Nothing, MonthlyPayroll.Currency.CurrencyNameAlternate) _
                         , .EmployeeStateCode = Employee.EmployeeStateCode _
                         , .EmployeeStateName = Employee.EmployeeState.EmployeeStateName _
                         , .EmployeeStateNameAlternate = Employee.EmployeeState.EmployeeStateNameAlternate _
                         , .EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode _
                         , .EmployeeTypeName = If(MonthlyPayroll.EmployeeTypeCode Is Nothing, Nothing, MonthlyPayroll.EmployeeType.EmployeeTypeName) _
                         , .EmployeeTypeNameAlternate = If(MonthlyPayroll.EmployeeTypeCode Is Nothing, Nothing, MonthlyPayroll.EmployeeType.EmployeeTypeNameAlternate) _
                         , .Archived = Employee.Archived _
                         , .TerminationDate = If(Employee.EmployeeStateCode = "T" AndAlso Not Employee.TerminationDate Is Nothing, Employee.TerminationDate, Nothing) _
                         , .StartDate = Employee.StartDate _
                         , .CanViewSalaries = F.CanViewSalaries _
                         , .CurrencyDecimals = If(MonthlyPayroll.CurrencyCode Is Nothing, 0, MonthlyPayroll.Currency.CurrencyDecimals) _
                         , .CurrencyFormat = "#,##0." & New String("0"c, If(MonthlyPayroll.CurrencyCode Is Nothing, 0, MonthlyPayroll.Currency.CurrencyDecimals)) _
                         , .NationalNumber = Employee.NationalNumber _
                         , .SSNumber = Employee.SSNumber _
                         , .BasicSalary = CDec(If(MonthlyPayroll.BasicSalary Is Nothing OrElse MonthlyPayroll.ExchangeRate Is Nothing, _
                                             0, _
                                             MonthlyPayroll.BasicSalary * CDec(MonthlyPayroll.ExchangeRate))) _
                         , .IncomeTax = CDec(If(MonthlyPayroll.IncomeTax Is Nothing OrElse MonthlyPayroll.ExchangeRate Is Nothing, _
                                             0, _
                                             MonthlyPayroll.IncomeTax * CDec(MonthlyPayroll.ExchangeRate))) _
                         }).ToList

            ' Called on the materialized list, so only the rows that passed the filters are handed
            ' to it.
            ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, MonthlyIncomeTaxList)

            ' Returns the same list that ApplyThreeLevelAdminUnitView was given; if no rows match,
            ' it is empty.
            Return MonthlyIncomeTaxList
        End Function


    End Class
End Namespace
