' Builds the R5 payroll report data, which holds tax exemption totals per employee and pay month
' for one cluster and property over a range of payroll months. getDatasource checks the filters
' and then hands off to GetR5DataSource. The two exemption queries share the cached
' tax-calculation rows, the payroll months and the divisor. Tax-calculation rows, payroll rows,
' the year and the local currency are loaded on first read and kept once they hold a value. An
' empty result is fetched again on the next access. The year filter links RegisterOtherOptions and
' the Year property through the lexicon text for "Year", which both use as the filter label.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext


Namespace Daltedex.Business.Reports

    Partial Public Class R5Report
        Inherits DaltedexReportBase


#Region "Properties"


        ''' <summary>
        ''' These four strings are passed to the report as variables in RegisterVariables,
        ''' unchanged.
        ''' </summary>
        Property YearFirstDate As String
        Property YearLastDate As String
        Property PeriodLastDate As String
        Property PeriodFirstDate As String
        ''' <summary>
        ''' Inclusive bounds on a payroll month's FirstDate; both exemption queries keep only months
        ''' whose first day falls between them.
        ''' </summary>
        Property BeginMonthFirstDate As Date
        Property EndMonthFirstDate As Date
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property
        Private _Year As String
        Public ReadOnly Property Year As String
            Get
                ' The year is read from the filter entry labelled with the lexicon text for Year,
                ' the same label RegisterOtherOptions gives the year combo box, so changing that
                ' text in one place alone loses the value. An empty result is not kept and is read
                ' again on the next access.
                If String.IsNullOrEmpty(_Year) Then _Year = Helper.GetIntegerSingleValue(FilterCriteiraObj, Me.Lexicon.GetLexiconText("Year"))

                Return _Year
            End Get
        End Property

        Private _LocalCurrency As CurrencyView
        Public ReadOnly Property LocalCurrency As CurrencyView
            Get
                If _LocalCurrency Is Nothing Then
                    ' Fetched once per report for this cluster and property; RegisterVariables
                    ' reads its CurrencyFormat.
                    _LocalCurrency = Helper.GetLocalCurrency(DataContext, ClusterCode, PropertyCode)
                End If

                Return _LocalCurrency
            End Get
        End Property

        Private _Divisor As Integer?
        Private _PayRollMonthsQry As List(Of PayrollMonth)

        Private _MonthlyPayRollList As List(Of MonthlyPayroll)

        Public ReadOnly Property GetMonthlyPayrollList As List(Of MonthlyPayroll)
            Get
                ' A null list and an empty list both trigger a reload, so a cluster and property
                ' with no payroll rows in the considered months is queried again on every access.
                If _MonthlyPayRollList Is Nothing OrElse _MonthlyPayRollList.Count = 0 Then

                    Dim MonthlyPayRollPrst As New MonthlyPayrollPrst(DataContext)
                    _MonthlyPayRollList = (From MP In MonthlyPayRollPrst.GetAll
                                           Where MP.ClusterCode = ClusterCode And
                                           MP.PropertyCode = PropertyCode _
                                            And Me.ConsideredPayrollMonths.Contains(MP.PayMonth)).ToList
                End If

                Return _MonthlyPayRollList
            End Get
        End Property

        Private _IncomeTaxCalculationsQry As List(Of MonthlyPayrollTaxCalculation)

        Public ReadOnly Property GetIncomeTaxCalculations As List(Of MonthlyPayrollTaxCalculation)
            Get
                ' These rows feed both exemption queries several times each: as the main source,
                ' in the next-record join and in the latest-T lookup. The same reload rule
                ' applies, so an empty set is fetched again each time.
                If _IncomeTaxCalculationsQry Is Nothing OrElse _IncomeTaxCalculationsQry.Count = 0 Then
                    Dim TaxCalculationPrst As New MonthlyPayrollTaxCalculationPrst(DataContext)
                    _IncomeTaxCalculationsQry = (From IT In TaxCalculationPrst.GetAll Where IT.ClusterCode = ClusterCode And
                                                                        IT.PropertyCode = PropertyCode And
                                                                        Me.ConsideredPayrollMonths.Contains(IT.PayMonth)).ToList()
                End If
                Return _IncomeTaxCalculationsQry
            End Get
        End Property


#End Region


#Region "Methods"

        ''' <summary>
        ''' Passes the connection string and source straight to the base report.
        ''' </summary>
        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#Region "Datasource Methods"

        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)

            ' Invalid filters throw rather than producing an empty report, and evaluating
            ' ValidFilters here is also what first loads Year.
            If Not Me.ValidFilters Then Throw New ReportException
            GetDates()

            Dim datasource As New List(Of IEnumerable)
            ' The report receives a list holding a single data source.
            datasource.Add(GetR5DataSource())
            Return datasource
        End Function

        Private Function GetTRNAndAllowanceExemptions() As List(Of ExemptionView)
            Dim strTime As Date = Now

            ' Only the fields the exemption query needs are projected; Recurring later decides
            ' whether an amount is divided by Divisor.
            Dim AllowancesQry = (From A In (New AllowancePrst(DataContext)).GetAll
                                 Where A.ClusterCode = ClusterCode And
                                       A.PropertyCode = PropertyCode
                                 Select New AllowancesView With {.ClusterCode = A.ClusterCode,
                                                                 .PropertyCode = A.PropertyCode,
                                                                 .AllowanceCode = A.AllowanceCode,
                                                                 .Recurring = A.Recurring})

            ' Read once so every row uses the same value. The total counts only exemption type 1
            ' rows, with TRN and other codes summed separately and then added. A row with zero
            ' TaxableIncome contributes the next record's TaxableIncome; otherwise it contributes
            ' its negated ExemptionAmount. Recurring allowances divide that by Divisor, others by
            ' 1. With Divisor 12, a recurring row with ExemptionAmount 1200 adds -100. A
            ' non-recurring row with TaxableIncome 0 whose next record has TaxableIncome 300 adds
            ' 300.
            Dim Divisor = GetDivisor

            ' Each E record is paired with its payroll month and with its allowance, both inner
            ' joins, so a record without either is dropped. It is also paired, optionally, with
            ' the same employee's next record in that month (RecordNumber + 1). Only E records
            ' numbered at or above the employee's highest T record that month count, and only in
            ' months whose FirstDate lies between the bounds. Rows are grouped per employee and
            ' pay month. The description joins the first row's allowance code and Recurring flag
            ' with a comma.
            Dim TaxAllowanceExemptions = (From TC In Me.GetIncomeTaxCalculations
                                          Join PM In Me.PayRollMonthsQry On TC.ClusterCode Equals PM.ClusterCode And
                                                                            TC.PropertyCode Equals PM.PropertyCode And
                                                                            TC.PayMonth Equals PM.PayMonth
                                          Group Join TC2 In Me.GetIncomeTaxCalculations On TC.ClusterCode Equals TC2.ClusterCode And
                                                                                          TC.PropertyCode Equals TC2.PropertyCode And
                                                                                          TC.PayMonth Equals TC2.PayMonth And
                                                                                          TC.EmployeeNumber Equals TC2.EmployeeNumber And
                                                                                          TC.RecordNumber + 1 Equals TC2.RecordNumber Into TC2Group = Group
                                          From TC2 In TC2Group.DefaultIfEmpty
                                          Join A In AllowancesQry On TC.ClusterCode Equals A.ClusterCode And
                                                                     TC.PropertyCode Equals A.PropertyCode And
                                                                     TC.AllowanceCode Equals A.AllowanceCode
                                          Let _RecordNumber = Me.GetIncomeTaxCalculations.Where(Function(x) x.PayMonth = TC.PayMonth And x.EmployeeNumber = TC.EmployeeNumber And x.RecordType = "T").OrderByDescending(Function(x) x.RecordNumber).Select(Function(x) x.RecordNumber).FirstOrDefault()
                                          Where TC.ClusterCode = ClusterCode And
                                                TC.PropertyCode = PropertyCode And
                                                (PM.FirstDate >= BeginMonthFirstDate AndAlso PM.FirstDate <= EndMonthFirstDate) And
                                                TC.RecordType = "E" And
                                                TC.RecordNumber >= _RecordNumber
                                          Group By ClusterCode = TC.ClusterCode, PropertyCode = TC.PropertyCode, EmployeeNumber = TC.EmployeeNumber, PayMonth = TC.PayMonth Into Group
                                          Select New ExemptionView With {
                                             .PayMonth = PayMonth,
                                             .EmployeeNumber = EmployeeNumber,
                                             .Description = Group.FirstOrDefault.A.AllowanceCode & "," & Group.FirstOrDefault.A.Recurring,
                                             .EmployeeType = EmployeeType.Contract,
                                             .GradeStep = Nothing,
                                             .GradeLevel = Nothing,
                                             .SalaryType = Nothing,
                                             .Inkind = True,
                                             .TotalAmount = Group.Where(Function(x) x.A.AllowanceCode = "TRN" AndAlso (x.TC.ExemptionTypeID.HasValue AndAlso x.TC.ExemptionTypeID = 1)).Sum(Function(x) -1 * (If(x.TC.TaxableIncome.HasValue AndAlso x.TC.TaxableIncome = 0,
                                                                                                       -1 * If(x.TC2 IsNot Nothing AndAlso x.TC2.TaxableIncome.HasValue, x.TC2.TaxableIncome, 0),
                                                                                                       If(x.TC.ExemptionAmount.HasValue, x.TC.ExemptionAmount, 0)) /
                                                                                                    If(x.A Is Nothing OrElse Not x.A.Recurring, 1, Divisor))) +
                                                            Group.Where(Function(x) x.A.AllowanceCode <> "TRN" AndAlso x.TC.ExemptionTypeID.HasValue AndAlso x.TC.ExemptionTypeID = 1).Sum(Function(x) -1 * (If(x.TC.TaxableIncome.HasValue AndAlso x.TC.TaxableIncome = 0,
                                                                                                       -1 * If(x.TC2 IsNot Nothing AndAlso x.TC2.TaxableIncome.HasValue, x.TC2.TaxableIncome, 0),
                                                                                                       If(x.TC.ExemptionAmount.HasValue, x.TC.ExemptionAmount, 0)) /
                                                                                                    If(x.A Is Nothing OrElse Not x.A.Recurring, 1, Divisor)))
                                         }).ToList()


            Dim endtime = Now
            Dim msecs = endtime.Subtract(strTime).TotalMilliseconds

            Return TaxAllowanceExemptions

        End Function


        ''' <summary>
        ''' Follows the allowance query without the allowance join, so E records with no matching
        ''' allowance still count. Type 1 rows, which GetTRNAndAllowanceExemptions totals, add
        ''' nothing here. Each row gives the next record's TaxableIncome when its own is zero,
        ''' otherwise its negated ExemptionAmount. With Divisor 12, an ExemptionAmount of 600 adds
        ''' -50. The description comes from the first grouped row's exemption type, so a group that
        ''' mixes types is labelled by that first row.
        ''' </summary>
        Private Function GetNonAllowanceAndFamilyExemption() As List(Of ExemptionView)
            Dim strTime As Date = Now
            ' Read once so every row divides by the same value.
            Dim Divisor = GetDivisor
            ' The second sum takes every row whose exemption type is null or anything but 1 and 5,
            ' so each row feeds one sum. Here both sums divide by Divisor whether or not the
            ' allowance recurs.
            Dim R5ExemptionList = (From TC In Me.GetIncomeTaxCalculations
                                   Join PM In Me.PayRollMonthsQry On TC.ClusterCode Equals PM.ClusterCode And
                                                                     TC.PropertyCode Equals PM.PropertyCode And
                                                                     TC.PayMonth Equals PM.PayMonth
                                   Group Join TC2 In Me.GetIncomeTaxCalculations On TC.ClusterCode Equals TC2.ClusterCode And
                                                                                   TC.PropertyCode Equals TC2.PropertyCode And
                                                                                   TC.PayMonth Equals TC2.PayMonth And
                                                                                   TC.EmployeeNumber Equals TC2.EmployeeNumber And
                                                                                   TC.RecordNumber + 1 Equals TC2.RecordNumber Into TC2Group = Group
                                   From TC2 In TC2Group.DefaultIfEmpty
                                   Let _RecordNumber = Me.GetIncomeTaxCalculations.Where(Function(x) x.PayMonth = TC.PayMonth And x.EmployeeNumber = TC.EmployeeNumber And x.RecordType = "T").OrderByDescending(Function(x) x.RecordNumber).Select(Function(x) x.RecordNumber).FirstOrDefault()
                                   Where TC.ClusterCode = ClusterCode And
                                         TC.PropertyCode = PropertyCode And
                                         (PM.FirstDate >= BeginMonthFirstDate AndAlso PM.FirstDate <= EndMonthFirstDate) And
                                         TC.RecordType = "E" And
                                         TC.RecordNumber >= _RecordNumber
                                   Group By ClusterCode = TC.ClusterCode, PropertyCode = TC.PropertyCode, EmployeeNumber = TC.EmployeeNumber, PayMonth = TC.PayMonth Into Group
                                   Select New ExemptionView With {
                                             .PayMonth = PayMonth,
                                             .EmployeeNumber = EmployeeNumber,
                                             .Description = GetNonAllowanceDescription(Group.FirstOrDefault.TC.ExemptionTypeID),
                                             .EmployeeType = Nothing,
                                             .GradeStep = Nothing,
                                             .GradeLevel = Nothing,
                                             .SalaryType = Nothing,
                                             .Inkind = False,
                                             .TotalAmount = Group.Where(Function(x) x.TC.ExemptionTypeID.HasValue AndAlso x.TC.ExemptionTypeID = 5).Sum(Function(x) -1 * (If(x.TC.TaxableIncome.HasValue AndAlso x.TC.TaxableIncome = 0,
                                                                                                       -1 * If(x.TC2 IsNot Nothing AndAlso x.TC2.TaxableIncome.HasValue, x.TC2.TaxableIncome, 0),
                                                                                                       If(x.TC.ExemptionAmount.HasValue, x.TC.ExemptionAmount, 0)) / Divisor)) +
                                                            Group.Where(Function(x) Not x.TC.ExemptionTypeID.HasValue OrElse (x.TC.ExemptionTypeID.HasValue AndAlso x.TC.ExemptionTypeID <> 1 AndAlso x.TC.ExemptionTypeID <> 5)).Sum(Function(x) -1 * (If(x.TC.TaxableIncome.HasValue AndAlso x.TC.TaxableIncome = 0,
                                                                                                       -1 * If(x.TC2 IsNot Nothing AndAlso x.TC2.TaxableIncome.HasValue, x.TC2.TaxableIncome, 0),
                                                                                                       If(x.TC.ExemptionAmount.HasValue, x.TC.ExemptionAmount, 0)) / Divisor))
                                       }).ToList

            Dim endtime = Now
            Dim msecs = endtime.Subtract(strTime).TotalMilliseconds

            Return R5ExemptionList
        End Function


        ''' <summary>
        ''' No processing method is supplied for this report.
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

#End Region

        ''' <summary>
        ''' The report is rendered without the master page.
        ''' </summary>
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.R5)
        End Function

        ''' <summary>
        ''' Shared styles are not loaded for this report.
        ''' </summary>
        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' No date, grouping or multi-selection options are registered; the only filters are the
        ''' Hijri dates option and the year combo box.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' The years offered are those returned for this cluster and property. The combo box is
            ' labelled with the lexicon Year text, which the Year property uses to read the chosen
            ' value back.
            Dim YearDS = Helper.GetYearDS(DataContext, ClusterCode, PropertyCode)
            Dim FS As List(Of FilterSource(Of String, String)) = Helper.GetFilterSourceView(Of String, String)(YearDS)
            Helper.AddOtherOptionsToFilterCriteiraObj(FilterCriteiraObj, FS, OtherOptionsEnum.ComboBox, Me.Lexicon.GetLexiconText("Year"))
        End Sub

        ''' <summary>
        ''' No print, sort-group or sorting options are registered.
        ''' </summary>
        Public Overrides Sub RegisterPrintOptions()

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub

        ''' <summary>
        ''' Neither a main title nor a subtitle is supplied.
        ''' </summary>
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' All four values must be non-empty, and evaluating Year here loads it from the
                ' filter criteria on first use.
                Return Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso Not String.IsNullOrEmpty(SessionID) AndAlso Not String.IsNullOrEmpty(Year)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' The date strings are passed as stored; any that were never assigned go through as
            ' Nothing.
            ReportVariables.Add("YearFirstDate", YearFirstDate)
            ReportVariables.Add("YearLastDate", YearLastDate)
            ReportVariables.Add("PeriodFirstDate", PeriodFirstDate)
            ReportVariables.Add("PeriodLastDate", PeriodLastDate)
            ' Reading LocalCurrency here loads it if no earlier access did.
            ReportVariables.Add("LocalCurrencyFormat", LocalCurrency.CurrencyFormat)
        End Sub

#End Region


    End Class


End Namespace
