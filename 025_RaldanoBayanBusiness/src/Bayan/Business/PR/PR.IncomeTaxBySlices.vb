' Bayan PR helpers for the income tax worked out by slices and the tax of previous months, which the other
' Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR
Imports System.Transactions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Interfaces.ST
Imports System.Data.Entity

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Splits TaxableIncome across the employee's tax slices in SliceNumber order and returns
        ''' the unrounded sum of the slice taxes. Each slice that is reached gets one
        ''' tax-calculation record. A slice's band is SliceAmount divided by CalculationMonths, and
        ''' the loop stops at the first band that holds all of the income still left.
        ''' </summary>
        Private Function GetIncomeTaxBySlices(ByVal Employee As Entities.Employee, ByVal PayrollMonth As PayrollMonth _
                                              , ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal TaxableIncome As Decimal _
                                              , ByVal IncomeTaxSetup As Entities.IncomeTaxSetup, ByVal Commit As Boolean) As Decimal
            Dim CurrentRecordIncomeTax As Decimal
            Dim TaxSliceIncomeTax As Decimal
            Dim RunningTaxableIncome As Decimal
            Dim TaxableAmount As Decimal
            Dim IsLessThanFirstAmount As Boolean
            Dim CurrencyDecimals As Integer = GetST().GetProperty(Employee.ClusterCode, Employee.PropertyCode) _
                                                     .Country.Currency.CurrencyDecimals
            Dim CalculationMonths As Integer
            Dim IncomeTaxSlices As List(Of Entities.IncomeTaxSlice)

            ' With incremental calculation the slice amounts are used whole. Otherwise they are
            ' treated as yearly and divided by 12, so a 12,000 slice becomes a 1,000 monthly band.
            CalculationMonths = If(IncomeTaxSetup.UseIncrementalCalculation = True, 1, 12)
            RunningTaxableIncome = TaxableIncome
            IncomeTaxSlices = GetEmployeeIncomeTaxSlices(Employee).OrderBy(Function(X) X.SliceNumber).ToList()
            Dim i As Integer
            Dim RunningTotalSliceIncomeTax As Decimal
            Dim SlicePostedIncomeTax As New Dictionary(Of Integer, Decimal)

            For Each Slice In IncomeTaxSlices
                ' Reads the entry with the highest key, which is the rounded tax added up over the
                ' slices already passed. It is 0 on the first slice.
                RunningTotalSliceIncomeTax = If(SlicePostedIncomeTax.Count > 0, SlicePostedIncomeTax.OrderByDescending(Function(Y) Y.Key).FirstOrDefault.Value, 0)

                ' Worked example with divisor 1, slices of 1,000 at 0% and 2,000 at 10%, and
                ' income 1,500. The first slice uses its full band for 0 tax and leaves 500. The
                ' second takes the 500 for 50 tax, sets the flag and ends the loop, so 50 is
                ' returned.
                If RunningTaxableIncome <= Slice.SliceAmount / CalculationMonths Then
                    TaxSliceIncomeTax = RunningTaxableIncome * (Slice.TaxPercent / 100)
                    IsLessThanFirstAmount = True
                Else
                    RunningTaxableIncome = RunningTaxableIncome - (Slice.SliceAmount / CalculationMonths)
                    TaxSliceIncomeTax = (Slice.SliceAmount / CalculationMonths) * (Slice.TaxPercent / 100)
                End If
                CurrentRecordIncomeTax = CurrentRecordIncomeTax + TaxSliceIncomeTax

                ' TaxableAmount is the running total of rounded slice taxes, including this slice.
                ' CurrentRecordIncomeTax adds up the unrounded values, so the returned tax can
                ' differ from the last recorded total by the rounding.
                TaxableAmount = RunningTotalSliceIncomeTax + Math.Round(TaxSliceIncomeTax, CurrencyDecimals, MidpointRounding.AwayFromZero)
                TaxSliceIncomeTax = Math.Round(TaxSliceIncomeTax, CurrencyDecimals, MidpointRounding.AwayFromZero)
                i = If(SlicePostedIncomeTax.Count > 0, SlicePostedIncomeTax.Select(Function(sp) sp.Key).Max(), 0)
                SlicePostedIncomeTax.Add(i + 1, TaxableAmount)

                ' The record is added without committing, and the single SaveChanges after the
                ' loop applies or defers every slice record according to Commit.
                InsertMonthlyPayrollTaxCalculationForTaxSlice(EmployeeMonthlyPayroll, TaxableAmount, Slice.TaxPercent, TaxSliceIncomeTax, False)

                If IsLessThanFirstAmount Then
                    Exit For
                End If
            Next

            SaveChanges(Commit)
            Return CurrentRecordIncomeTax
        End Function
        ''' <summary>
        ''' Adds up the employee's income tax from earlier payroll months of the same calendar year,
        ''' each amount divided by its exchange rate and summed as Double. From that it subtracts
        ''' the sum of taxable incomes on the "F" tax records of those months. Distinct runs over
        ''' cluster, property, month, employee and taxable income, so identical "F" rows within one
        ''' month count once.
        ''' </summary>
        Private Function GetTotalIncomeTaxForPreviousMonths(ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll _
                                                            , ByVal PayrollMonth As PayrollMonth, ByVal TaxRoundingDecimals As Integer) As Decimal
            Dim PreviousMonthsIncomeTax As Double = Aggregate Payroll In GetMonthlyPayrolls(PayrollMonth.ClusterCode, PayrollMonth.PropertyCode) _
                                         Where Payroll.EmployeeNumber = EmployeeMonthlyPayroll.EmployeeNumber _
                                               And Payroll.PayrollMonth.FirstDate < PayrollMonth.FirstDate _
                                               And Payroll.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year _
                                         Into Sum(CType(Payroll.IncomeTax, Double) / Payroll.ExchangeRate)

            Dim PreviousMonthsTotalTaxableIncome As Decimal = (From Tax In GetMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode) _
                                                                     Where Tax.EmployeeNumber = EmployeeMonthlyPayroll.EmployeeNumber _
                                                                           And Tax.PayrollMonth.FirstDate < PayrollMonth.FirstDate _
                                                                           And Tax.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year _
                                                                           And Tax.RecordType = "F" _
                                                                     Select Key = Tax.ClusterCode _
                                                                            , Tax.PropertyCode _
                                                                            , Tax.PayMonth _
                                                                            , Tax.EmployeeNumber _
                                                                            , Tax.TaxableIncome).Distinct().Sum(Function(y) y.TaxableIncome)

            ' Math.Round on a Double rounds half to even, and the Decimal sum is rounded before it
            ' is converted. The Double difference is then converted to the Decimal return type.
            Return Math.Round(PreviousMonthsIncomeTax, TaxRoundingDecimals) - Convert.ToDouble(Math.Round(PreviousMonthsTotalTaxableIncome, TaxRoundingDecimals))
        End Function

        ''' <summary>
        ''' Returns the property's slices that name no employee type, together with those for the
        ''' employee's own type. Callers do the ordering.
        ''' </summary>
        Private Function GetEmployeeIncomeTaxSlices(ByVal Employee As Entities.Employee) As IQueryable(Of Entities.IncomeTaxSlice)
            Return (From Slice In GetIncomeTaxSlices(Employee.ClusterCode, Employee.PropertyCode) _
                         Where String.IsNullOrEmpty(Slice.EmployeeTypeCode) _
                               Or Employee.EmployeeTypeCode = Slice.EmployeeTypeCode)
        End Function

    End Class

End Namespace
