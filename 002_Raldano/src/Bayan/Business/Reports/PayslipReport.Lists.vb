Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports BuiltInPayslip = Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip

' The payslip report's own lists, keys and conversions (PayslipReport.vb, PayslipReport.DataSourcesAndOptions.vb, PayslipReport.Queries.vb),
' following the sibling line's payslip report where it holds the same.
Namespace Bayan.Business.Reports

    Partial Public Class PayslipReport

        ''' <summary>
        ''' The employee chosen in the filter; with none, the pay month choice offers every pay month.
        ''' </summary>
        Public ReadOnly Property EmployeeNumber As String
            Get
                ' Read through the filter object on every call and never cached, so a change to
                ' the filter's employee shows up at once.
                Return FilterCriteiraObj.CommonVeriables.EmployeeNumber
            End Get
        End Property

        ''' <summary>
        ''' The first date of the from pay month.
        ''' </summary>
        Public ReadOnly Property BeginDate As DateTime?
            Get
                ' The lookup runs only while the backing field has no value, so a from month that
                ' resolves to a date is fixed for the life of the instance. A month that resolves
                ' to Nothing is looked up again on the next read.
                If Not _BeginDate.HasValue Then _BeginDate = PayMonthFirstDate(FromPayMonth)
                Return _BeginDate
            End Get
        End Property

        ''' <summary>
        ''' The first date of the to pay month.
        ''' </summary>
        Public ReadOnly Property EndDate As DateTime?
            Get
                ' The first date of the to month, not its last date, is used here. A check such as
                ' FirstDate <= EndDate therefore still takes in the to month itself, because that
                ' month's first date equals EndDate. As with BeginDate, an unresolved month is
                ' retried on each read.
                If Not _EndDate.HasValue Then _EndDate = PayMonthFirstDate(ToPayMonth)
                Return _EndDate
            End Get
        End Property

        ''' <summary>
        ''' Searches PayrollMonthList in memory by exact PayMonth string. On duplicates the first
        ''' match wins. An unknown or Nothing month gives Nothing instead of throwing.
        ''' </summary>
        Private Function PayMonthFirstDate(PayMonth As String) As DateTime?
            Dim Month = PayrollMonthList.FirstOrDefault(Function(pm) pm.PayMonth = PayMonth)
            If Month Is Nothing Then Return Nothing
            Return Month.FirstDate
        End Function

        ''' <summary>
        ''' The allowance lines of the payroll rows in MonthlyPayRollList, each with its allowance's names and
        ''' in-kind flag. Built once per instance.
        ''' </summary>
        Public ReadOnly Property MonthlyPayRollAllowancesList As List(Of MonthlyPayrollAllowance)
            Get
                ' Nothing means "not built yet". An empty result is stored as an empty list, so it
                ' is cached and not queried again.
                If _MonthlyAllowancesDataSource Is Nothing Then
                    ' The allowance definitions for this cluster and property are loaded into
                    ' memory once, so the join below does not query per line.
                    Dim Allowances = ST.GetAllowances(ClusterCode, PropertyCode).ToList()
                    ' The Where on the DbSet runs in the database, filtering on cluster, property
                    ' and ConsideredPayrollMonths. ToList then pulls the rows into memory, so both
                    ' joins run as LINQ to Objects. The payroll join matches on pay month and
                    ' employee number only, and both joins are inner. A line with no payroll row,
                    ' or with no allowance of its code, is dropped. An allowance code listed twice
                    ' yields the line twice. Nullable amounts become zero.
                    _MonthlyAllowancesDataSource = (From MonthlyAllowance In DataContext.Set(Of Entities.MonthlyPayrollAllowance)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
                                                    Join Payroll In MonthlyPayRollList
                                                        On MonthlyAllowance.PayMonth Equals Payroll.PayMonth _
                                                        And MonthlyAllowance.EmployeeNumber Equals Payroll.EmployeeNumber
                                                    Join Allowance In Allowances
                                                        On MonthlyAllowance.AllowanceCode Equals Allowance.AllowanceCode
                                                    Select New MonthlyPayrollAllowance With
                                                        {
                                                            .ClusterCode = MonthlyAllowance.ClusterCode,
                                                            .PropertyCode = MonthlyAllowance.PropertyCode,
                                                            .EmployeeNumber = MonthlyAllowance.EmployeeNumber,
                                                            .AllowanceCode = MonthlyAllowance.AllowanceCode,
                                                            .AllowanceName = Allowance.AllowanceName,
                                                            .AllowanceNameAlternate = Allowance.AllowanceNameAlternate,
                                                            .PayMonth = MonthlyAllowance.PayMonth,
                                                            .TotalAmount = If(MonthlyAllowance.TotalAmount, Decimal.Zero),
                                                            .AllowanceAmount = If(MonthlyAllowance.AllowanceAmount, Decimal.Zero),
                                                            .AllowanceDays = If(MonthlyAllowance.AllowanceDays, Decimal.Zero),
                                                            .CalculatedAllowanceDays = If(MonthlyAllowance.CalculatedAllowanceDays, Decimal.Zero),
                                                            .CalculatedAmount = If(MonthlyAllowance.CalculatedAmount, Decimal.Zero),
                                                            .OriginalAmount = If(MonthlyAllowance.OriginalAmount, Decimal.Zero),
                                                            .InKind = Allowance.Inkind,
                                                            .AllowanceType = Allowance
                                                        }).ToList()
                End If
                ' Later reads return the same list instance, so changes a caller makes to it are
                ' seen by every later reader.
                Return _MonthlyAllowancesDataSource
            End Get
        End Property

        ''' <summary>
        ''' The employee vacations booked in the considered pay months of the payroll rows in MonthlyPayRollList,
        ''' each with its vacation and its payroll row. Built once per instance.
        ''' </summary>
        Public ReadOnly Property EmployeeVacationsList As List(Of EmployeeVacationView)
            Get
                ' Nothing means "not built yet", and an empty result is cached like any other.
                If _EmployeeVacationsDataSource Is Nothing Then
                    ' Filtering by cluster, property and considered months happens in the database
                    ' before ToList. The join with MonthlyPayRollList on pay month and employee
                    ' number runs in memory and drops vacations with no payroll row. A missing
                    ' VacationType leaves both names Nothing. BasicSalary and Terminated come from
                    ' the payroll row, defaulting to zero and False.
                    _EmployeeVacationsDataSource = (From Vacation In DataContext.Set(Of Entities.EmployeeVacation)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode And ConsideredPayrollMonths.Contains(x.PayMonth)).ToList()
                                                    Join Payroll In MonthlyPayRollList
                                                        On Vacation.PayMonth Equals Payroll.PayMonth _
                                                        And Vacation.EmployeeNumber Equals Payroll.EmployeeNumber
                                                    Select New EmployeeVacationView With {
                                                        .ClusterCode = Vacation.ClusterCode,
                                                        .PropertyCode = Vacation.PropertyCode,
                                                        .EmployeeNumber = Vacation.EmployeeNumber,
                                                        .PayMonth = Vacation.PayMonth,
                                                        .VacationTypeCode = Vacation.VacationTypeCode,
                                                        .VacationTypeName = If(Vacation.VacationType Is Nothing, Nothing, Vacation.VacationType.VacationTypeName),
                                                        .VacationTypeNameAlternate = If(Vacation.VacationType Is Nothing, Nothing, Vacation.VacationType.VacationTypeNameAlternate),
                                                        .VacationDays = Vacation.VacationDays,
                                                        .Amount = If(Vacation.VacationAmount, Decimal.Zero),
                                                        .AdjustmentFlag = Vacation.AdjustmentFlag,
                                                        .StartDate = Vacation.StartDate,
                                                        .BasicSalary = If(Payroll.BasicSalary, Decimal.Zero),
                                                        .Terminated = If(Payroll.Terminated, False),
                                                        .Vacation = Vacation,
                                                        .Payslip = Payroll}).ToList()
                End If
                ' Callers share this one cached list, so in-place changes affect every later
                ' reader.
                Return _EmployeeVacationsDataSource
            End Get
        End Property

        ''' <summary>
        ''' One vacation row per employee vacation in EmployeeVacationsList.
        ''' </summary>
        Private Function GetVacationsDataSource() As List(Of BuiltInPayslip.Vacation)
            ' Reading EmployeeVacationsList here builds that cache on first use. Rows keep its
            ' order. StartDate, BasicSalary, Terminated and the entity references are not carried
            ' into the vacation rows.
            Return EmployeeVacationsList.Select(Function(evv) New BuiltInPayslip.Vacation With {
                                                    .ClusterCode = evv.ClusterCode,
                                                    .PropertyCode = evv.PropertyCode,
                                                    .EmployeeNumber = evv.EmployeeNumber,
                                                    .PayMonth = evv.PayMonth,
                                                    .VacationTypeCode = evv.VacationTypeCode,
                                                    .VacationTypeName = evv.VacationTypeName,
                                                    .VacationTypeNameAlternate = evv.VacationTypeNameAlternate,
                                                    .VacationDays = evv.VacationDays,
                                                    .Amount = evv.Amount,
                                                    .AdjustmentFlag = evv.AdjustmentFlag}).ToList()
        End Function

    End Class

    ''' <summary>
    ''' A vacation's status; a vacation whose days were stopped counts as paid on the payslip.
    ''' </summary>
    Public Enum VacationStatusEnum As Byte
        ''' <summary>
        ''' The enum is Byte-backed and has no zero member, so its default value 0 has no name.
        ''' Stored values other than 1 compare unequal to Stopped.
        ''' </summary>
        Stopped = 1
    End Enum

    ''' <summary>
    ''' A payslip allowance line with its allowance (AllowanceType) and the allowance's in-kind flag.
    ''' </summary>
    Public Class MonthlyPayrollAllowance
        Inherits BuiltInPayslip.Allowance
        ''' <summary>
        ''' Set from the allowance definition's Inkind flag when MonthlyPayRollAllowancesList is
        ''' built. It is the field that decides cash versus in-kind.
        ''' </summary>
        Property InKind As Boolean
        ''' <summary>
        ''' Holds the full allowance definition matched by AllowanceCode in the join, not a copy of
        ''' selected fields.
        ''' </summary>
        Property AllowanceType As Entities.Allowance
    End Class

    ''' <summary>
    ''' The key of a payroll row: cluster, property, pay month and employee number.
    ''' </summary>
    Public Class KeyFour
        ''' <summary>
        ''' The four keys are ReadOnly and set only in the constructor. Equality and the hash
        ''' therefore cannot change while an instance is used as a dictionary or set key.
        ''' </summary>
        Public ReadOnly Key1 As String
        Public ReadOnly Key2 As String
        Public ReadOnly Key3 As String
        Public ReadOnly Key4 As String

        ''' <summary>
        ''' Nothing is accepted for any key. Equals and GetHashCode both treat it as a value of its
        ''' own.
        ''' </summary>
        Public Sub New(Key1 As String, Key2 As String, Key3 As String, Key4 As String)
            Me.Key1 = Key1 : Me.Key2 = Key2 : Me.Key3 = Key3 : Me.Key4 = Key4
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            ' TryCast gives Nothing for Nothing or for any other type, so such comparisons return
            ' False rather than throwing.
            Dim Other = TryCast(obj, KeyFour)
            ' The shared String.Equals compares ordinally and case-sensitively. Two Nothing keys
            ' are equal, but Nothing and "" are not.
            Return Other IsNot Nothing AndAlso String.Equals(Key1, Other.Key1) AndAlso String.Equals(Key2, Other.Key2) AndAlso
                   String.Equals(Key3, Other.Key3) AndAlso String.Equals(Key4, Other.Key4)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Each Nothing key hashes as "", so no key can throw here. Nothing and "" hash alike,
            ' which is allowed because only equal keys must hash equal. Xor ignores which field
            ' holds which value, so keys with swapped parts share a hash and Equals separates
            ' them.
            Return If(Key1, "").GetHashCode() Xor If(Key2, "").GetHashCode() Xor If(Key3, "").GetHashCode() Xor If(Key4, "").GetHashCode()
        End Function
    End Class

    Public Module PayslipReportExtensions

        ''' <summary>
        ''' The order here fixes the indexes used in FilterCriteriaWhere: 0 cluster, 1 property, 2
        ''' pay month, 3 employee number.
        ''' </summary>
        Private ReadOnly KeyNames As String() = {"ClusterCode", "PropertyCode", "PayMonth", "EmployeeNumber"}

        ''' <summary>
        ''' A predicate on a row: true when a filter row matches the keys (cluster, property, pay month, employee
        ''' number) that Source and the row hold, Source's first.
        ''' </summary>
        <Extension()>
        Public Function FilterCriteriaWhere(Filter As IQueryable(Of FilterView), Source As Object) As Func(Of Object, Boolean)
            ' The filter query runs once, when the predicate is created. Every later call of the
            ' returned function checks the same in-memory rows.
            Dim Rows = Filter.ToList()
            Return Function(Target As Object)
                       ' Keys are read by reflection, Source first and the row second. For
                       ' example, a Source with ClusterCode "C1" and no PayMonth property, tested
                       ' on a row with PayMonth "P" and EmployeeNumber "E", gives { "C1", the
                       ' row's PropertyCode or Nothing, "P", "E" }.
                       Dim Keys = KeyNames.Select(Function(Name) If(KeyValue(Source, Name), KeyValue(Target, Name))).ToArray()
                       ' A Nothing key acts as a wildcard. When all four keys are Nothing, any
                       ' filter row matches. With no filter rows the predicate is False for every
                       ' row.
                       Return Rows.Any(Function(f) (Keys(0) Is Nothing OrElse f.ClusterCode = Keys(0)) AndAlso
                                                   (Keys(1) Is Nothing OrElse f.PropertyCode = Keys(1)) AndAlso
                                                   (Keys(2) Is Nothing OrElse f.PayMonth = Keys(2)) AndAlso
                                                   (Keys(3) Is Nothing OrElse f.EmployeeNumber = Keys(3)))
                   End Function
        End Function

        ''' <summary>
        ''' Turns a named public property of any object into text for FilterCriteriaWhere. A Nothing
        ''' row, a missing property or a Nothing value all give Nothing, which that caller treats as
        ''' "no constraint".
        ''' </summary>
        Private Function KeyValue(Row As Object, Name As String) As String
            If Row Is Nothing Then Return Nothing
            ' The lookup is by exact, case-sensitive property name on the runtime type, so any row
            ' type with a property of that name can supply the key.
            Dim Member = Row.GetType().GetProperty(Name)
            If Member Is Nothing Then Return Nothing
            Dim Value = Member.GetValue(Row, Nothing)
            ' Non-string values are compared as their ToString text. A numeric key of 12 thus
            ' matches a filter value of "12".
            Return If(Value Is Nothing, Nothing, Value.ToString())
        End Function

        ''' <summary>
        ''' The payslip row of a payroll row, with its bank transfer's account and its bank branch and bank.
        ''' </summary>
        <Extension()>
        Public Function ToPaySlipView(MonthlyPayroll As Entities.MonthlyPayroll,
                                      Allowances As List(Of MonthlyPayrollAllowance),
                                      EmployeeVacations As List(Of EmployeeVacationView),
                                      MonthlyVacations As List(Of MonthlyPayRollVacationView),
                                      AllowanceRows As List(Of BuiltInPayslip.Allowance),
                                      DeductionRows As List(Of BuiltInPayslip.Deduction),
                                      VacationBalances As List(Of BuiltInPayslip.VacationBalance),
                                      InkindAllowances As List(Of BuiltInPayslip.InkindAllowance),
                                      BankTransfer As Entities.MonthlyPayrollBankTransfer,
                                      BankBranch As Entities.BankBranch) As BuiltInPayslip.Payslip
            ' The day count is the row's own MonthPayrollDays, then its payroll month's, then 0
            ' when the row has no payroll month.
            Dim PayrollDays As Decimal = If(MonthlyPayroll.MonthPayrollDays, If(MonthlyPayroll.PayrollMonth Is Nothing, 0D, MonthlyPayroll.PayrollMonth.MonthPayrollDays))
            ' The zero guard keeps the division from throwing. With no day count every vacation
            ' amount below comes out 0. For example, a BasicSalary of 3000 over 30 days gives a
            ' DayRate of 100.
            Dim DayRate As Decimal = If(PayrollDays = 0D, 0D, If(MonthlyPayroll.BasicSalary, 0D) / PayrollDays)
            Dim Result = New BuiltInPayslip.Payslip With {
                .ClusterCode = MonthlyPayroll.ClusterCode,
                .PropertyCode = MonthlyPayroll.PropertyCode,
                .EmployeeNumber = MonthlyPayroll.EmployeeNumber,
                .PayMonth = MonthlyPayroll.PayMonth,
                .BankAccountNumber = If(BankTransfer Is Nothing, Nothing, BankTransfer.BankAccountNumber),
                .BankBranchCode = If(BankBranch Is Nothing, Nothing, BankBranch.BankBranchCode),
                .BankBranchName = If(BankBranch Is Nothing, Nothing, BankBranch.BankBranchName),
                .BankBranchNameAlternate = If(BankBranch Is Nothing, Nothing, BankBranch.BankBranchNameAlternate),
                .BankCode = If(BankBranch Is Nothing, Nothing, BankBranch.BankCode),
                .BankName = If(BankBranch Is Nothing OrElse BankBranch.Bank Is Nothing, Nothing, BankBranch.Bank.BankName),
                .BankNameAlternate = If(BankBranch Is Nothing OrElse BankBranch.Bank Is Nothing, Nothing, BankBranch.Bank.BankNameAlternate),
                .BasicSalary = If(MonthlyPayroll.BasicSalary, 0D),
                .ActualBasicSalary = If(MonthlyPayroll.ActualBasicSalary, 0D),
                .TotalDays = If(MonthlyPayroll.TotalDays, 0D),
                .PaidVacationDays = If(MonthlyPayroll.PaidVacationDays, 0D),
                .UnpaidVacationDays = If(MonthlyPayroll.UnpaidVacationDays, 0D),
                .DueDays = If(MonthlyPayroll.DueDays, 0D),
                .DueVacationDays = If(MonthlyPayroll.DueVacationDays, 0D),
                .WorkingDays = If(MonthlyPayroll.WorkingDays, 0D),
                .DueSalary = If(MonthlyPayroll.DueSalary, 0D),
                .GrossSalary = If(MonthlyPayroll.GrossSalary, 0D),
                .NetSalary = If(MonthlyPayroll.NetSalary, 0D),
                .Terminated = If(MonthlyPayroll.Terminated, False),
                .MonthPayRollDays = PayrollDays}
            ' Set after the initializer because DayRate is a local, not a member of the result.
            ' With DayRate 100 and 4 paid vacation days, the amount is 400.
            Result.PaidVacationDaysAmount = Result.PaidVacationDays * DayRate
            ' Uses the same DayRate. For example, 2 unpaid days at 100 give 200.
            Result.UnpaidVacationDaysAmount = Result.UnpaidVacationDays * DayRate
            ' Uses DueVacationDays as already defaulted to zero above. Every vacation amount is
            ' therefore a whole-day multiple of the basic salary's day rate.
            Result.DueVacationAmount = Result.DueVacationDays * DayRate
            Return Result
        End Function

        ''' <summary>
        ''' The paid vacation row of an employee vacation.
        ''' </summary>
        <Extension()>
        Public Function ToPaySlipView(Vacation As Entities.EmployeeVacation) As BuiltInPayslip.PaidVacation
            ' Only keys, type and days are copied. A missing VacationType leaves both names
            ' Nothing instead of throwing.
            Return New BuiltInPayslip.PaidVacation With {
                .ClusterCode = Vacation.ClusterCode,
                .PropertyCode = Vacation.PropertyCode,
                .EmployeeNumber = Vacation.EmployeeNumber,
                .PayMonth = Vacation.PayMonth,
                .VacationTypeCode = Vacation.VacationTypeCode,
                .VacationTypeName = If(Vacation.VacationType Is Nothing, Nothing, Vacation.VacationType.VacationTypeName),
                .VacationTypeNameAlternate = If(Vacation.VacationType Is Nothing, Nothing, Vacation.VacationType.VacationTypeNameAlternate),
                .VacationDays = Vacation.VacationDays}
        End Function

        ''' <summary>
        ''' The payslip allowance row of an allowance line.
        ''' </summary>
        <Extension()>
        Public Function ToPaySlipView(Allowance As MonthlyPayrollAllowance) As BuiltInPayslip.Allowance
            ' The shared fields are copied field by field into a new base-type row. InKind and
            ' AllowanceType stay behind, so the result no longer says which kind it was.
            Return New BuiltInPayslip.Allowance With {
                .ClusterCode = Allowance.ClusterCode, .PropertyCode = Allowance.PropertyCode,
                .EmployeeNumber = Allowance.EmployeeNumber, .PayMonth = Allowance.PayMonth,
                .AllowanceCode = Allowance.AllowanceCode, .AllowanceName = Allowance.AllowanceName,
                .AllowanceNameAlternate = Allowance.AllowanceNameAlternate, .AllowanceAmount = Allowance.AllowanceAmount,
                .CalculatedAmount = Allowance.CalculatedAmount, .TotalAmount = Allowance.TotalAmount,
                .AllowanceDays = Allowance.AllowanceDays, .CalculatedAllowanceDays = Allowance.CalculatedAllowanceDays,
                .OriginalAmount = Allowance.OriginalAmount}
        End Function

        ''' <summary>
        ''' The payslip in-kind allowance row of an allowance line.
        ''' </summary>
        <Extension()>
        Public Function ToInkindPaySlipView(Allowance As MonthlyPayrollAllowance) As BuiltInPayslip.InkindAllowance
            ' Copies the same fields as the cash conversion, whatever the InKind flag says.
            ' Choosing which lines become in-kind rows is left to the caller.
            Return New BuiltInPayslip.InkindAllowance With {
                .ClusterCode = Allowance.ClusterCode, .PropertyCode = Allowance.PropertyCode,
                .EmployeeNumber = Allowance.EmployeeNumber, .PayMonth = Allowance.PayMonth,
                .AllowanceCode = Allowance.AllowanceCode, .AllowanceName = Allowance.AllowanceName,
                .AllowanceNameAlternate = Allowance.AllowanceNameAlternate, .AllowanceAmount = Allowance.AllowanceAmount,
                .CalculatedAmount = Allowance.CalculatedAmount, .TotalAmount = Allowance.TotalAmount,
                .AllowanceDays = Allowance.AllowanceDays, .CalculatedAllowanceDays = Allowance.CalculatedAllowanceDays,
                .OriginalAmount = Allowance.OriginalAmount}
        End Function

        ''' <summary>
        ''' The balance row of a payroll vacation line of this vacation type: its closing balance under the type's names.
        ''' </summary>
        <Extension()>
        Public Function ToVacationBalance(VacationType As Entities.VacationType, Vacation As MonthlyPayRollVacationView,
                                          EmployeeVacations As List(Of EmployeeVacationView),
                                          MonthlyVacations As List(Of MonthlyPayRollVacationView)) As BuiltInPayslip.VacationBalance
            ' Keys and CloseBalance come from the payroll vacation line, and names come from
            ' VacationType. The code does not compare VacationType's code with the line's own
            ' type.
            Return New BuiltInPayslip.VacationBalance With {
                .ClusterCode = Vacation.ClusterCode,
                .PropertyCode = Vacation.PropertyCode,
                .EmployeeNumber = Vacation.EmployeeNumber,
                .PayMonth = Vacation.PayMonth,
                .CloseBalance = Vacation.CloseBalance,
                .VacationTypeCode = VacationType.VacationTypeCode,
                .VacationTypeName = VacationType.VacationTypeName,
                .VacationTypeNameAlternate = VacationType.VacationTypeNameAlternate}
        End Function

    End Module

End Namespace

Namespace Bayan.Business.Reports.ReportViews
    Partial Public Class MonthlyPayRollVacationView
        ''' <summary>
        ''' The payroll vacation line this view holds (PayslipReport.DataSourcesAndOptions.vb): the view itself.
        ''' </summary>
        Public ReadOnly Property Vacation As MonthlyPayRollVacationView
            Get
                ' Returns this same instance, not a copy. Changes made through Vacation are
                ' changes to the view itself.
                Return Me
            End Get
        End Property
    End Class
End Namespace

Namespace Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip
    Partial Public Class Deduction
        ' Read or written by PayslipReport.DataSourcesAndOptions.vb.
        Public Property Count As Decimal
        ''' <summary>
        ''' Both are non-nullable Decimal, so an unset value reads as 0 and cannot be told apart
        ''' from a real zero.
        ''' </summary>
        Public Property DeductionValue As Decimal
    End Class
End Namespace
