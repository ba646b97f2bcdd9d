' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/DataSource/SSMembersList.vb (the sibling line's data source), in the Bayan types.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Lib
Imports Raldano.Bayan.Business.Reports.DataSource
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.CustomReport.DynamicReportViews
Imports System.Math
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll
Imports Raldano.Bayan.Business.Reports.Views
Imports System.Reflection

Namespace Bayan.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Builds the SSMembersList report rows for the chosen pay month and the month before it. It
    ''' loads the property's significant deduction rows for the filtered employees, converts the
    ''' amounts by each payroll's exchange rate, and labels each employee as current, new or
    ''' terminated by comparing which employees carry that deduction in each month. GetDataSource
    ''' first adds the previous month to the base class's considered pay months, so that one
    ''' deduction query covers both months. The two employee-number lists drawn from that query then
    ''' drive the labelling loop.
    ''' </summary>
    Public Class SSMembersList
        Inherits Base.MonthlyPayroll


        Private _PreviousPayMonth As String
        Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByRef DesignViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesignViewParameter)


        End Sub
        Public Overrides Function GetDataSource() As Object
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' The previous month is appended after the base list is built so the deduction query
            ' below also returns last month's rows, which the terminated-employee check needs.
            ConsideredPayrollMonths.Add(GetPreviousPayMonth)

            ' Both employee-number lists and the report rows below are drawn from this one result.
            Dim MonthlyPayrollDeductions = FunctionsModule.GetMonthlyPayrollDeductions(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView)
            Dim result As New List(Of Raldano.Bayan.Business.Reports.Views.Custom.Payroll.SSMembersList)

            ' These labels are written into RecordStatus by the loop below and are fetched once
            ' rather than per row.
            Dim StrCurrentEmployees As String = Lexicon.GetLexiconText("CurrentEmployees")
            Dim StrNewEmployeesRecord As String = Lexicon.GetLexiconText("NewEmployeesRecord")
            Dim StrTerminatedEmployees As String = Lexicon.GetLexiconText("TerminatedEmployees")

            Dim LocalCurrency = GetLocalCurrency(Me.DataContext, ClusterCode, PropertyCode)
            Dim LocalCurrencyFormat = LocalCurrency.CurrencyFormat

            Dim Property_ = ST.GetProperty(ClusterCode, PropertyCode)
            Dim AlternateLanguageCode As String = Nothing
            ' AlternateLanguageCode stays Nothing when the property or its preference record is
            ' missing; the same value is copied to every row.
            If Property_ IsNot Nothing AndAlso Property_.PropertyPreference IsNot Nothing Then
                AlternateLanguageCode = Property_.PropertyPreference.AlternateLanguageCode
            End If
            ' Only rows of this single deduction code are reported; both month lists and the join
            ' below filter on it.
            Dim DeductionCode = ST.GetPropertySignificantDeduction(ClusterCode, PropertyCode, "SSD").DeductionCode
            Dim PreviousPayMonth As String = GetPreviousPayMonth

            ' Employees who had the deduction last month; a current-month row whose employee is in
            ' this list is an existing member, otherwise a new one.
            Dim MonthlyPayrollDeductionsEmployeeNumbers As List(Of String) = (From d In MonthlyPayrollDeductions Where d.PayMonth = PreviousPayMonth And d.DeductionCode = DeductionCode Select d.EmployeeNumber).ToList()
            ' Employees with the deduction this month; a previous-month row whose employee is
            ' missing here is reported as terminated.
            Dim CurrentMonthPayrollDeductionsEmployeeNumbers As List(Of String) = (From d In MonthlyPayrollDeductions Where d.PayMonth = PayMonth And d.DeductionCode = DeductionCode Select d.EmployeeNumber).ToList()


            ' The join matches on pay month too, so each deduction row pairs only with the filter
            ' entry for its own month, and rows without a MonthlyPayroll are dropped because the
            ' amounts need its exchange rate. Each share and salary is multiplied by that rate and
            ' becomes 0 when either the amount or the rate is missing. For example, TotalAmount 50
            ' with rate 2 gives an employee share of 100, but a missing rate gives 0 even though
            ' TotalAmount is set. BothShares sums the two converted shares, while CalculatedAmount
            ' and TotalAmount stay unconverted, with Nothing read as 0.
            Dim TempResult As List(Of Raldano.Bayan.Business.Reports.Views.Custom.Payroll.SSMembersList) = (From MonthlyPayrollDeduction In MonthlyPayrollDeductions.AsEnumerable() _
                     Join Filter In FilterView On New With {Key MonthlyPayrollDeduction.ClusterCode, Key MonthlyPayrollDeduction.PropertyCode, _
Key MonthlyPayrollDeduction.PayMonth, Key MonthlyPayrollDeduction.EmployeeNumber} Equals New With {Key Filter.ClusterCode, Key Filter.PropertyCode, Key Filter.PayMonth, Key Filter.EmployeeNumber} _
                     Where MonthlyPayrollDeduction.MonthlyPayroll IsNot Nothing AndAlso _
            MonthlyPayrollDeduction.DeductionCode = DeductionCode _
                     Select New Raldano.Bayan.Business.Reports.Views.Custom.Payroll.SSMembersList() With {.ClusterCode = MonthlyPayrollDeduction.ClusterCode, _
                                                                                           .PropertyCode = MonthlyPayrollDeduction.PropertyCode, _
                                                                                           .EmployeeNumber = MonthlyPayrollDeduction.EmployeeNumber, _
                                                                                           .PayMonth = MonthlyPayrollDeduction.PayMonth, _
                                                                                           .EmployeeShareAmount = If(MonthlyPayrollDeduction.TotalAmount.HasValue And MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate.HasValue, MonthlyPayrollDeduction.TotalAmount * MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate, 0), _
                                                                                           .EmployerShareAmount = If(MonthlyPayrollDeduction.EmployerShareAmount.HasValue And MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate.HasValue, MonthlyPayrollDeduction.EmployerShareAmount * MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate, 0), _
                                                                                           .SSSalary = If(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate.HasValue And MonthlyPayrollDeduction.MonthlyPayroll.SSSalary.HasValue, MonthlyPayrollDeduction.MonthlyPayroll.SSSalary * MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate, 0), _
                                                                                           .GrossSalary = If(MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate.HasValue And MonthlyPayrollDeduction.MonthlyPayroll.GrossSalary.HasValue, MonthlyPayrollDeduction.MonthlyPayroll.GrossSalary * MonthlyPayrollDeduction.MonthlyPayroll.ExchangeRate, 0), _
                                                                                           .BothShares = .EmployeeShareAmount + .EmployerShareAmount, _
                                                                                           .LocalCurrencyFormat = LocalCurrencyFormat, _
                                                                                           .AlternateLanguageCode = AlternateLanguageCode, _
                                                                                           .DeductionCode = MonthlyPayrollDeduction.DeductionCode, _
                                                                                           .DeductionName = If(MonthlyPayrollDeduction.DeductionCode Is Nothing, Nothing, MonthlyPayrollDeduction.Deduction.DeductionName), _
                                                                                           .DeductionNameAlternate = If(MonthlyPayrollDeduction.DeductionCode Is Nothing, Nothing, MonthlyPayrollDeduction.Deduction.DeductionNameAlternate), _
                                                                                           .CalculatedAmount = If(MonthlyPayrollDeduction.CalculatedAmount Is Nothing, 0, MonthlyPayrollDeduction.CalculatedAmount), _
                                                                                           .TotalAmount = If(MonthlyPayrollDeduction.TotalAmount Is Nothing, 0, MonthlyPayrollDeduction.TotalAmount)}).ToList()

            ' Each row is classified by its month. Take A deducted in both months, B only this
            ' month and C only last month: A's current row is labelled current and B's is labelled
            ' new. C's previous-month row is labelled terminated. A's previous-month row matches
            ' no branch and is left out, as are rows of any other considered month.
            For Each item In TempResult

                If item.PayMonth = PayMonth AndAlso MonthlyPayrollDeductionsEmployeeNumbers.Contains(item.EmployeeNumber) Then
                    Dim NewItem = item
                    NewItem.RecordStatus = StrCurrentEmployees
                    result.Add(NewItem)
                ElseIf item.PayMonth = PayMonth AndAlso Not MonthlyPayrollDeductionsEmployeeNumbers.Contains(item.EmployeeNumber) Then
                    Dim NewItem = item
                    NewItem.RecordStatus = StrNewEmployeesRecord
                    result.Add(NewItem)
                ElseIf item.PayMonth = PreviousPayMonth AndAlso Not CurrentMonthPayrollDeductionsEmployeeNumbers.Contains(item.EmployeeNumber) Then
                    Dim NewItem = item
                    NewItem.RecordStatus = StrTerminatedEmployees
                    result.Add(NewItem)


                End If

            Next
            Dim x = result
            Return x

        End Function

    End Class

End Namespace
