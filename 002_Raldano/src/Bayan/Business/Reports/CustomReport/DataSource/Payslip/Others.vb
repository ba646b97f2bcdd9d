' Builds two payslip report data sources on the monthly payroll base, each turning payroll records
' into flat view rows. Both first call AddPayMonthsToList with ByPayMonth and only then read
' ConsideredPayrollMonths, so that order must stay. InkindAllowance keeps only the allowance lines
' marked in-kind. Overtime keeps unaccrued overtime that falls between the first dates of the
' range's end months and matches a FilterView row. Missing numeric amounts become zero in both.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.Custom

Namespace Bayan.Business.Reports.CustomReport.DataSource.Payslip
    ''' <summary>
    ''' Payslip rows for in-kind allowances, one per qualifying allowance line.
    ''' </summary>
    Public Class InkindAllowance
        Inherits Base.MonthlyPayroll

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

        ''' <summary>
        ''' One row per in-kind allowance line of the employees and months in FilterView, within the
        ''' considered pay months, with the allowance's names; missing amounts and days read as zero.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Runs ahead of the query below, which passes ConsideredPayrollMonths to
            ' GetMonthlyPayrollAllowances.
            AddPayMonthsToList(PeriodEnum.ByPayMonth)
            ' ToList loads the lines before the in-memory Where. Lines with no Allowance are
            ' dropped before its names and Inkind flag are read. Each If(x, 0) turns a missing
            ' amount or day count into 0.
            Return (From Line In FunctionsModule.GetMonthlyPayrollAllowances(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths, FilterView).ToList()
                    Where Line.Allowance IsNot Nothing AndAlso Line.Allowance.Inkind = True
                    Select New Reports.Views.Custom.Payroll.Payslip.InkindAllowance With {
                        .ClusterCode = Line.ClusterCode,
                        .PropertyCode = Line.PropertyCode,
                        .EmployeeNumber = Line.EmployeeNumber,
                        .PayMonth = Line.PayMonth,
                        .AllowanceCode = Line.AllowanceCode,
                        .AllowanceName = Line.Allowance.AllowanceName,
                        .AllowanceNameAlternate = Line.Allowance.AllowanceNameAlternate,
                        .AllowanceAmount = If(Line.AllowanceAmount, 0),
                        .CalculatedAmount = If(Line.CalculatedAmount, 0),
                        .TotalAmount = If(Line.TotalAmount, 0),
                        .AllowanceDays = If(Line.AllowanceDays, 0),
                        .CalculatedAllowanceDays = If(Line.CalculatedAllowanceDays, 0),
                        .OriginalAmount = If(Line.OriginalAmount, 0)}).ToList()
        End Function
    End Class

    ''' <summary>
    ''' Payslip rows for overtime entries of the filtered employees and pay months.
    ''' </summary>
    Public Class Overtime
        Inherits Base.MonthlyPayroll

        ''' <summary>
        ''' Both fields are set again on each GetDataSource call and hold the inclusive date bounds
        ''' of the overtime query.
        ''' </summary>
        Dim FromPayMonthFirstDate As Date
        Dim ToPayMonthFirstDate As Date

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef LexiconParameter As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, LexiconParameter, FilterCriteiraObjParameter, DesginViewParameter)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Result As List(Of Reports.Views.Custom.Payroll.Payslip.Overtime)

            AddPayMonthsToList(PeriodEnum.ByPayMonth)

            ' The first dates of the FromPayMonth and ToPayMonth payroll months give the range.
            ' For a March to May range, overtime in an April month passes and overtime in a June
            ' month fails.
            FromPayMonthFirstDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, FromPayMonth).FirstDate
            ToPayMonthFirstDate = PR.GetPayrollMonth(ClusterCode, PropertyCode, ToPayMonth).FirstDate

            ' Overtime must be unaccrued and have a payroll month. Its pay month must be in
            ' ConsideredPayrollMonths, and its month's first date must lie within the bounds. The
            ' PayrollMonth check sits before the AndAlso, so FirstDate is reached only when it
            ' passes.
            Dim OverTimesQuery = From OT In FunctionsModule.GetOvertimes(DataContext, ClusterCode, PropertyCode)
                                 Where OT.Accrued = False And OT.PayrollMonth IsNot Nothing _
                                     And ConsideredPayrollMonths.Contains(OT.PayMonth) _
                                     AndAlso (OT.PayrollMonth.FirstDate >= FromPayMonthFirstDate _
                                     AndAlso OT.PayrollMonth.FirstDate <= ToPayMonthFirstDate)
                                 Select OT

            ' Runs the query once, so the join below works on loaded objects.
            Dim OverTimesList = OverTimesQuery.ToList


            ' An inner join on cluster, property, pay month and employee number, so overtime with
            ' no FilterView match is left out. A key repeated in FilterView repeats the row.
            ' Missing OTRate, OTDays and OTSalary become 0, while OTHours and PayRate pass through
            ' unchanged.
            Result = (From OT In OverTimesList
                      Join F In FilterView On OT.ClusterCode Equals F.ClusterCode And OT.PropertyCode Equals F.PropertyCode And OT.PayMonth Equals F.PayMonth And OT.EmployeeNumber Equals F.EmployeeNumber
                      Select New Reports.Views.Custom.Payroll.Payslip.Overtime With {.ClusterCode = OT.ClusterCode, .PropertyCode = OT.PropertyCode, .EmployeeNumber = OT.EmployeeNumber, .OTRate = If(OT.OTRate Is Nothing, 0, OT.OTRate), .Fixed = OT.Fixed, _
                                                                             .OTDays = If(OT.OTDays Is Nothing, 0, OT.OTDays), .OTDate = OT.OTDate, .OTHours = OT.OTHours, .OTSalary = If(OT.OTSalary Is Nothing, 0, OT.OTSalary), _
                                                                             .OTTypeCode = OT.OTTypeCode, .PayMonth = OT.PayMonth, .PayRate = OT.PayRate, .OTTypeName = OT.OvertimeType.OTTypeName, .OTTypeNameAlternate = OT.OvertimeType.OTTypeNameAlternate}).ToList

            Return Result
        End Function
    End Class
End Namespace
