' Data methods of the Daltedex monthly payroll, tax and overtime reports, held here as partial pieces of
' the report classes: each reads the report's rows from the payroll records of the considered pay months (or
' the overtime records of the report's dates) of the employees in the report's filter.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public MustInherit Class DaltedexReportBase
    ''' <summary>
    ''' A row of the derived view T holding the employee, unit and payroll values of Source.
    ''' </summary>
    Protected Shared Function RowFrom(Of T As {New, EmployeeView})(Source As EmployeeView) As T
        Dim Row As New T
        Dim SourceType = Source.GetType()
        For Each P In SourceType.GetProperties()
            If P.CanRead AndAlso P.CanWrite AndAlso P.DeclaringType.IsAssignableFrom(GetType(T)) Then P.SetValue(Row, P.GetValue(Source))
        Next
        Return Row
    End Function
End Class

Partial Public Class IncomeTaxbyPeriodReport
    ''' <summary>
    ''' The income tax of the considered pay months (FromPayMonth..ToPayMonth), one row per employee and
    ''' pay month, the pay month being the cross tab's column (DetailCode) and the month's income tax its Amount.
    ''' </summary>
    Private Function GetIncomeTaxByPeriodDS() As List(Of PayrollReportView)
        Dim Taxes = GetMonthlyPayrollList.ToDictionary(Function(MP) MP.EmployeeNumber & "|" & MP.PayMonth, Function(MP) If(MP.IncomeTax, 0D))
        Return (From MP In MonthlyPayRollInThreeLevelAdminUnits
                Order By MP.EmployeeNumber, MP.PayMonth.Substring(3) & MP.PayMonth.Substring(0, 2)
                Let Row = RowFrom(Of PayrollReportView)(MP)
                Select SetValues(Row, MP.PayMonth, MP.PayMonth, If(Taxes.ContainsKey(MP.EmployeeNumber & "|" & MP.PayMonth), Taxes(MP.EmployeeNumber & "|" & MP.PayMonth), 0D))).ToList()
    End Function

    Private Shared Function SetValues(Row As PayrollReportView, DetailCode As String, DetailName As String, Amount As Decimal) As PayrollReportView
        Row.DetailCode = DetailCode
        Row.DetailName = DetailName
        Row.Amount = Amount
        Return Row
    End Function
End Class

Partial Public Class MonthlyIncomeTaxCalculationReport
    ''' <summary>
    ''' The income tax calculation records of the pay month (income, exemptions, slices) of the employees
    ''' in the filter, in employee and record order.
    ''' </summary>
    Private Function GetMonthlyIncomeTaxCalculationDS() As List(Of MonthlyPayrollTaxCalculation)
        Dim Filter = GetFilterView(True).ToList()
        Dim Month = PayMonth
        Return (From C In DataContext.Set(Of MonthlyPayrollTaxCalculation)().
                    Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.PayMonth = Month).ToList()
                Where Filter.Any(Function(F) F.EmployeeNumber = C.EmployeeNumber)
                Order By C.EmployeeNumber, C.RecordNumber
                Select C).ToList()
    End Function
End Class

Partial Public Class MonthlyOvertimeReport
    ''' <summary>
    ''' The overtime records of the pay month of the employees in the filter, one row a record, with the
    ''' overtime type, whether it is paid or accrued (hours split alike), and the employee's currency.
    ''' </summary>
    Private Function GetMonthlyOvertimeDS() As List(Of EmployeeOvertimeView)
        Dim Month = PayMonth
        Dim Overtimes = DataContext.Set(Of Overtime)().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode AndAlso O.PayMonth = Month).ToList()
        Dim Currencies = Helper.GetCurrencyView(DataContext, DisplayAlternateNames)
        Dim Rows As New List(Of EmployeeOvertimeView)
        For Each O In Overtimes.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.OTDate)
            Dim Employee = EmployeesInThreeLevelAdminUnits.FirstOrDefault(Function(E) E.EmployeeNumber = O.EmployeeNumber)
            If Employee Is Nothing Then Continue For
            Dim Row = RowFrom(Of EmployeeOvertimeView)(Employee)
            Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Employee.CurrencyCode)
            If Currency IsNot Nothing Then Row.CurrencyName = Currency.CurrencyName : Row.CurrencyFormat = Currency.CurrencyFormat
            Row.PayMonth = O.PayMonth : Row.OTTypeCode = O.OTTypeCode : Row.DocumentNumber = O.DocumentNumber
            Row.OTDate = O.OTDate : Row.OTRate = O.OTRate : Row.PayRate = O.PayRate : Row.OTHours = O.OTHours : Row.OTDays = O.OTDays
            Row.OTAmount = O.OTAmount : Row.OTSalary = O.OTSalary
            Row.Accrued = O.Accrued : Row.Paid = Not O.Accrued
            Row.AccruedHours = If(O.Accrued, O.OTHours, 0D) : Row.PaidHours = If(O.Accrued, 0D, O.OTHours)
            Rows.Add(Row)
        Next
        Return Rows
    End Function
End Class

Partial Public Class MonthlyOvertimeHoursReport
    ''' <summary>
    ''' The overtime records dated within FromDate..ToDate of the employees in the filter, one row a
    ''' record, with its hours split into paid and accrued hours.
    ''' </summary>
    Private Function GetMonthlyOvertimeHoursDS() As List(Of OvertimeView)
        Dim FirstDay = FromDate.Value.Date, LastDay = ToDate.Value.Date
        Dim Overtimes = DataContext.Set(Of Overtime)().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode AndAlso O.OTDate >= FirstDay AndAlso O.OTDate <= LastDay).ToList()
        Dim Rows As New List(Of OvertimeView)
        For Each O In Overtimes.OrderBy(Function(X) X.EmployeeNumber).ThenBy(Function(X) X.OTDate)
            Dim Employee = EmployeesInThreeLevelAdminUnits.FirstOrDefault(Function(E) E.EmployeeNumber = O.EmployeeNumber)
            If Employee Is Nothing Then Continue For
            Dim Row = RowFrom(Of OvertimeView)(Employee)
            Row.DocumentNumber = O.DocumentNumber : Row.OTDate = O.OTDate : Row.OTRate = O.OTRate : Row.PayRate = O.PayRate
            Row.OTHours = O.OTHours : Row.OTDays = O.OTDays : Row.OTAmount = O.OTAmount : Row.OTSalary = O.OTSalary
            Row.AccruedHours = If(O.Accrued, O.OTHours, 0D) : Row.PaidHours = If(O.Accrued, 0D, O.OTHours)
            Rows.Add(Row)
        Next
        Return Rows
    End Function
End Class

Partial Public Class MonthlyExceptionReport
    ''' <summary>
    ''' The pay month's exceptions against the month before, one row each: employees paid for the first
    ''' time (Type "New"), employees terminated in the month ("Terminated"), a changed basic salary
    ''' ("BasicSalary") and a changed bank transfer branch or account ("Bank").
    ''' </summary>
    Private Function GetMonthlyExceptionDS() As List(Of MonthlyExceptionView)
        Dim Months = PayRollMonthList.Select(Function(M) M.PayMonth).ToList()
        Dim Index = Months.IndexOf(PayMonth)
        Dim PreviousMonth = If(Index > 0, Months(Index - 1), Nothing)
        Dim Month = PayMonth
        Dim Filter = GetFilterEmployeeTypesView().ToList()
        Dim Payrolls = DataContext.Set(Of MonthlyPayroll)().Where(Function(MP) MP.ClusterCode = ClusterCode AndAlso MP.PropertyCode = PropertyCode AndAlso (MP.PayMonth = Month OrElse MP.PayMonth = PreviousMonth)).ToList()
        Dim Transfers = DataContext.Set(Of MonthlyPayrollBankTransfer)().Include("BankBranch.Bank").Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso (T.PayMonth = Month OrElse T.PayMonth = PreviousMonth)).ToList()
        Dim Currencies = Helper.GetCurrencyView(DataContext, DisplayAlternateNames)
        Dim Rows As New List(Of MonthlyExceptionView)
        For Each Current In Payrolls.Where(Function(MP) MP.PayMonth = Month AndAlso Filter.Any(Function(F) F.EmployeeNumber = MP.EmployeeNumber)).OrderBy(Function(MP) MP.EmployeeNumber)
            Dim Employee = EmployeesInThreeLevelAdminUnits.FirstOrDefault(Function(E) E.EmployeeNumber = Current.EmployeeNumber)
            If Employee Is Nothing Then Continue For
            Dim Previous = Payrolls.FirstOrDefault(Function(MP) MP.PayMonth = PreviousMonth AndAlso MP.EmployeeNumber = Current.EmployeeNumber)
            Dim NewRow = Function(Type As String)
                             Dim Row = RowFrom(Of MonthlyExceptionView)(Employee)
                             Row.Type = Type : Row.PayMonth = Month
                             Row.Terminated = If(Current.Terminated, False) : Row.Calculated = If(Current.Calculated, False)
                             Row.NewBasicSalary = If(Current.BasicSalary, 0D)
                             Row.PreviousBasicSalary = If(Previous Is Nothing, 0D, If(Previous.BasicSalary, 0D))
                             Dim Currency = Currencies.FirstOrDefault(Function(C) C.CurrencyCode = Current.CurrencyCode)
                             If Currency IsNot Nothing Then Row.CurrencyName = Currency.CurrencyName : Row.CurrencyFormat = Currency.CurrencyFormat
                             Rows.Add(Row)
                             Return Row
                         End Function
            If Previous Is Nothing Then NewRow("New")
            If Current.Terminated.GetValueOrDefault() Then NewRow("Terminated")
            If Previous IsNot Nothing AndAlso If(Previous.BasicSalary, 0D) <> If(Current.BasicSalary, 0D) Then NewRow("BasicSalary")
            Dim NewTransfer = Transfers.FirstOrDefault(Function(T) T.PayMonth = Month AndAlso T.EmployeeNumber = Current.EmployeeNumber)
            Dim OldTransfer = Transfers.FirstOrDefault(Function(T) T.PayMonth = PreviousMonth AndAlso T.EmployeeNumber = Current.EmployeeNumber)
            If Previous IsNot Nothing AndAlso NewTransfer IsNot Nothing AndAlso OldTransfer IsNot Nothing AndAlso
               (NewTransfer.BankBranchCode <> OldTransfer.BankBranchCode OrElse NewTransfer.BankAccountNumber <> OldTransfer.BankAccountNumber) Then
                Dim Row = NewRow("Bank")
                Row.PreviousBankBranchCode = OldTransfer.BankBranchCode : Row.NewBankBranchCode = NewTransfer.BankBranchCode
                Row.PreviousBankAccountNumber = OldTransfer.BankAccountNumber : Row.NewBankAccountNumber = NewTransfer.BankAccountNumber
                If OldTransfer.BankBranch IsNot Nothing Then
                    Row.PreviousBankBranchName = If(DisplayAlternateNames, OldTransfer.BankBranch.BankBranchNameAlternate, OldTransfer.BankBranch.BankBranchName)
                    Row.PreviousBankCode = OldTransfer.BankBranch.BankCode
                    If OldTransfer.BankBranch.Bank IsNot Nothing Then Row.PreviousBankName = If(DisplayAlternateNames, OldTransfer.BankBranch.Bank.BankNameAlternate, OldTransfer.BankBranch.Bank.BankName)
                End If
                If NewTransfer.BankBranch IsNot Nothing Then
                    Row.NewBankBranchName = If(DisplayAlternateNames, NewTransfer.BankBranch.BankBranchNameAlternate, NewTransfer.BankBranch.BankBranchName)
                    Row.NewBankCode = NewTransfer.BankBranch.BankCode
                    If NewTransfer.BankBranch.Bank IsNot Nothing Then Row.NewBankName = If(DisplayAlternateNames, NewTransfer.BankBranch.Bank.BankNameAlternate, NewTransfer.BankBranch.Bank.BankName)
                End If
            End If
        Next
        Return Rows
    End Function
End Class

End Namespace
