' Builds the data and variables for report R10 over a range of pay months for one cluster and
' property. getDatasource rejects invalid filters, builds the pay month list, then resolves the
' first and last dates of the from and to pay months into FromFirst, FromLast, ToFirst and ToLast.
' The exemption queries and the period variables read these dates, so they hold their defaults
' until GetDates has run. Payroll rows, tax calculation rows and the local currency are loaded on
' first use and kept in fields for later calls. The two exemption queries turn tax calculation
' records into totals per employee and pay month, one for benefit exemptions and one for deduction
' exemptions.
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Resources

Namespace Bayan.Business.Reports
    Partial Public Class R10Report
        Inherits BayanReportBase

        Private _Divisor As Integer?
        Private _PayRollMonthsQry As List(Of PayrollMonth)

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' Filled by GetDates with the first and last dates of the from and to pay months.
        ''' FromFirst and ToFirst bound, inclusively, the pay month start dates that the exemption
        ''' queries accept.
        ''' </summary>
        Public Property FromFirst As Date
        Public Property ToFirst As Date
        Public Property FromLast As Date
        Public Property ToLast As Date
        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters raise ReportException before any query runs; ValidFilters holds the
            ' checks.
            If Not ValidFilters Then Throw New Bayan.Entities.Extensions.ReportException

            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' The boundary dates must be set here, before the data set below is built, because the
            ' date filters and period variables depend on them.
            GetDates()

            Dim ListOfIEnum As New List(Of System.Collections.IEnumerable)


            ' The returned list always holds exactly one data set.
            ListOfIEnum.Add(GetR10DS)
            Return ListOfIEnum
        End Function

        ''' <summary>
        ''' Loads at most the two payroll month rows for FromPayMonth and ToPayMonth in one query,
        ''' then picks each one in memory. SingleOrDefault throws if a pay month appears twice for
        ''' this cluster and property. A missing month leaves its two dates unchanged, which means
        ''' Date.MinValue unless they were set earlier. When both pay months are equal, the same row
        ''' fills both pairs.
        ''' </summary>
        Private Sub GetDates()
            Dim PayrollMonthPrstObj = New PayrollMonthPrst(DataContext)
            Dim PayrollMonthsList = (From PM In PayrollMonthPrstObj.GetAll Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode _
                                     And (PM.PayMonth = FromPayMonth Or PM.PayMonth = ToPayMonth)).ToList

            Dim objFromPayMonth = (From PM In PayrollMonthsList Where PM.PayMonth = FromPayMonth).SingleOrDefault
            Dim objToPayMonth = (From PM In PayrollMonthsList Where PM.PayMonth = ToPayMonth).SingleOrDefault

            If objFromPayMonth IsNot Nothing Then
                FromFirst = objFromPayMonth.FirstDate
                FromLast = objFromPayMonth.LastDate
            End If
            If objToPayMonth IsNot Nothing Then
                ToFirst = objToPayMonth.FirstDate
                ToLast = objToPayMonth.LastDate
            End If
        End Sub

        ''' <summary>
        ''' Loads the payroll rows for the cluster, property and considered pay months, and caches
        ''' them. The cache is only reused when it is non-empty, so a query that returns no rows
        ''' runs again on every access.
        ''' </summary>
        Public ReadOnly Property GetMonthlyPayrollList As List(Of MonthlyPayroll)
            Get

                If _MonthlyPayRollList Is Nothing OrElse _MonthlyPayRollList.Count = 0 Then

                    Dim MonthlyPayrollPrstObj = New Persistence.DBContext.MonthlyPayrollPrst(DataContext)

                    _MonthlyPayRollList = (From MP In MonthlyPayrollPrstObj.GetAll _
                                          Where MP.ClusterCode = ClusterCode _
                                                And MP.PropertyCode = PropertyCode _
                                                And ConsideredPayrollMonths.Contains(MP.PayMonth)).ToList
                End If

                Return _MonthlyPayRollList
            End Get
        End Property
        Private _MonthlyPayRollList As List(Of MonthlyPayroll)


        ''' <summary>
        ''' Cached like GetMonthlyPayrollList, including the new query when the cached list is
        ''' empty. The exemption queries read this property once per row inside their subqueries, so
        ''' the cache keeps those reads in memory.
        ''' </summary>
        Public ReadOnly Property GetIncomeTaxCalculations As List(Of MonthlyPayrollTaxCalculation)
            Get

                If _IncomeTaxCalculationsQry Is Nothing OrElse _IncomeTaxCalculationsQry.Count = 0 Then

                    Dim MonthlyPayrollTaxCalculationPrstObj = New Persistence.DBContext.MonthlyPayrollTaxCalculationPrst(DataContext)

                    _IncomeTaxCalculationsQry = (From IT In MonthlyPayrollTaxCalculationPrstObj.GetAll
                                                 Where IT.ClusterCode = ClusterCode _
                                                       And IT.PropertyCode = PropertyCode _
                                                       And ConsideredPayrollMonths.Contains(IT.PayMonth)).ToList

                End If

                Return _IncomeTaxCalculationsQry
            End Get
        End Property
        Private _IncomeTaxCalculationsQry As List(Of MonthlyPayrollTaxCalculation)


        Private _LocalCurrency As CurrencyView
        ''' <summary>
        ''' Resolved once via GetLocalCurrency. Unlike the lists above, only Nothing triggers a
        ''' reload, not an empty value.
        ''' </summary>
        Public ReadOnly Property LocalCurrency() As CurrencyView
            Get
                If _LocalCurrency Is Nothing Then
                    _LocalCurrency = GetLocalCurrency(DataContext, ClusterCode, PropertyCode)
                End If
                Return _LocalCurrency
            End Get
        End Property


        ''' <summary>
        ''' Builds benefit exemption totals per employee and pay month, broken down by allowance,
        ''' and marks Name with TRN when a benefit row uses that allowance.
        ''' </summary>
        Private Function GetTRNAndAllowanceExemptions() As List(Of ExemptionView)

            Dim StartTime As DateTime = Now

            Dim AllowancesQry As IQueryable(Of AllowancesView)
            Dim AllowancesPrstObj As New AllowancePrst(DataContext)


            ' Only the four columns needed for the join and for the recurring check are projected,
            ' and only for this cluster and property.
            AllowancesQry = (From A As Raldano.Bayan.Entities.Allowance In AllowancesPrstObj.GetAll
                             Where A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode
                             Select New AllowancesView With {.ClusterCode = A.ClusterCode, _
                                                              .PropertyCode = A.PropertyCode, _
                                                              .AllowanceCode = A.AllowanceCode, _
                                                              .Recurring = A.Recurring})




            ' Each benefit row adds minus its ExemptionAmount. When its TaxableIncome is 0, it
            ' adds the next record's TaxableIncome instead, and missing values count as 0.
            ' Recurring allowances divide by this divisor, others by 1. For example, 300 on a
            ' recurring allowance with divisor 12 adds -25, while a zero taxable income followed
            ' by a record with 120 adds 120 on a non-recurring allowance.
            Dim Divisor As Integer? = GetDivisor

            ' Each tax row TC is matched to its pay month and, as a left join, to TC2, the row
            ' with the next record number for the same employee and pay month. The inner join to
            ' allowances drops rows whose code has no allowance. _RecordNumber is the highest
            ' record number among the employee's T records that month, or 0 if there are none, so
            ' only E records from the latest T record onward count. Rows are grouped per employee
            ' and pay month. Name stays Nothing unless a benefit row uses TRN. Type gets one total
            ' per allowance and description.
            Dim Result = (From TC In GetIncomeTaxCalculations Join PM In PayRollMonthsQry _
                                                    On New With {Key TC.ClusterCode, Key TC.PropertyCode, Key TC.PayMonth} _
                                                    Equals New With {Key PM.ClusterCode, Key PM.PropertyCode, Key PM.PayMonth} _
                                                    Group Join TC2 In GetIncomeTaxCalculations On New With {Key TC.ClusterCode, Key TC.PropertyCode, Key TC.PayMonth, Key .EmployeeNumber = TC.EmployeeNumber, Key .RecordNumber = TC.RecordNumber + 1} _
                                                    Equals New With {Key TC2.ClusterCode, Key TC2.PropertyCode, Key TC2.PayMonth, Key TC2.EmployeeNumber, Key TC2.RecordNumber} Into TC2Group = Group
                          From TC2 In TC2Group.DefaultIfEmpty
                          Join A In AllowancesQry On New With {Key TC.ClusterCode, Key TC.PropertyCode, Key TC.AllowanceCode} _
                                                     Equals New With {Key A.ClusterCode, Key A.PropertyCode, Key A.AllowanceCode}
                            Let _RecordNumber = (From x In GetIncomeTaxCalculations
                                                 Where x.PayMonth = TC.PayMonth And x.EmployeeNumber = TC.EmployeeNumber And x.RecordType = "T"
                                                 Order By x.RecordNumber Descending
                                                 Select x.RecordNumber).FirstOrDefault
                            Where TC.ClusterCode = ClusterCode _
                                  And TC.PropertyCode = PropertyCode _
                                  And (PM.FirstDate >= Me.FromFirst AndAlso PM.FirstDate <= Me.ToFirst) _
                                  And TC.RecordType = "E" And TC.RecordNumber >= _RecordNumber
                            Group By TC.ClusterCode, TC.PropertyCode, TC.EmployeeNumber, TC.PayMonth Into JoinedGroup = Group
                            Select New ExemptionView With {
                                        .ClusterCode = ClusterCode,
                                        .PropertyCode = PropertyCode,
                                        .EmployeeNumber = EmployeeNumber,
                                        .PayMonth = PayMonth,
                                        .Name = (From jg In JoinedGroup Where (If(jg.TC.ExemptionTypeID Is Nothing, False, (jg.TC.ExemptionTypeID = ExemptionTypeEnum.Benefit)) _
                                                                               And jg.A.AllowanceCode = "TRN") Select jg.A.AllowanceCode).FirstOrDefault,
                                        .Type = (From jg In JoinedGroup Where If(jg.TC.ExemptionTypeID Is Nothing, False, (jg.TC.ExemptionTypeID = ExemptionTypeEnum.Benefit)) _
                                                 Group By Key = jg.TC.ClusterCode, Key2 = jg.TC.PropertyCode, jg.A.AllowanceCode, Key3 = jg.TC.AllowanceCode, x = jg.A.Description _
                                                 Into TotalAmount = Sum(-1 * (If(jg.TC.TaxableIncome IsNot Nothing AndAlso jg.TC.TaxableIncome = 0,
                                                                                  -1 * If(jg.TC2 IsNot Nothing AndAlso jg.TC2.TaxableIncome IsNot Nothing, jg.TC2.TaxableIncome, 0),
                                                                                  If(jg.TC.ExemptionAmount Is Nothing, 0, jg.TC.ExemptionAmount)) /
                                                                               If(jg.A Is Nothing OrElse Not jg.A.Recurring, 1, Divisor))) _
                                                    Select New ExemptionTypeView With {
                                                                                    .Inkind = Not IsResultInkind(AllowanceCode), _
                                                                                    .Name = ConvertName(x, AllowanceCode), _
                                                                                    .Total = TotalAmount
                                                                                })
                                       }).ToList


            Dim EndTime As DateTime = Now

            Dim Diff1 As TimeSpan = EndTime.Subtract(StartTime)
            Dim MS As Double = Diff1.TotalMilliseconds


            Return Result
        End Function

        ''' <summary>
        ''' Uses the same record selection and sign rule as GetTRNAndAllowanceExemptions, but has no
        ''' allowance join and keeps only deduction rows. Totals are grouped by the tax row's
        ''' allowance code and always divided by the divisor, with no recurring check, and Name is
        ''' left unset.
        ''' </summary>
        Private Function GetNonAllowanceAndFamilyExemption() As List(Of ExemptionView)
            Dim StartTime As DateTime = Now
            Dim Divisor As Integer? = GetDivisor
            ' Without the allowance join, deduction rows are kept even when their allowance code
            ' has no allowance. For example, a deduction exemption of 600 with divisor 12
            ' contributes -50 to its code's total.
            Dim Data = (From TC In GetIncomeTaxCalculations Join PM In PayRollMonthsQry _
                                                    On New With {Key TC.ClusterCode, Key TC.PropertyCode, Key TC.PayMonth} _
                                                    Equals New With {Key PM.ClusterCode, Key PM.PropertyCode, Key PM.PayMonth} _
                                                    Group Join TC2 In GetIncomeTaxCalculations On New With {Key TC.ClusterCode, Key TC.PropertyCode, Key TC.PayMonth, Key .EmployeeNumber = TC.EmployeeNumber, Key .RecordNumber = TC.RecordNumber + 1} _
                                                    Equals New With {Key TC2.ClusterCode, Key TC2.PropertyCode, Key TC2.PayMonth, Key TC2.EmployeeNumber, Key TC2.RecordNumber} Into TC2Group = Group
                          From TC2 In TC2Group.DefaultIfEmpty
                          Let _RecordNumber = (From x In GetIncomeTaxCalculations
                                               Where x.PayMonth = TC.PayMonth And x.EmployeeNumber = TC.EmployeeNumber And x.RecordType = "T"
                                               Order By x.RecordNumber Descending
                                               Select x.RecordNumber).FirstOrDefault
                          Where TC.ClusterCode = ClusterCode _
                              And TC.PropertyCode = PropertyCode _
                              And (PM.FirstDate >= FromFirst AndAlso PM.FirstDate <= ToFirst) _
                              And TC.RecordType = "E" And TC.RecordNumber >= _RecordNumber
                       Group By TC.ClusterCode, TC.PropertyCode, TC.EmployeeNumber, TC.PayMonth Into JoinedGroup = Group
                       Select New ExemptionView With {
                           .ClusterCode = ClusterCode,
                           .PropertyCode = PropertyCode,
                           .EmployeeNumber = EmployeeNumber,
                           .PayMonth = PayMonth,
                           .Type = (From jg In JoinedGroup
                                    Where If(jg.TC.ExemptionTypeID Is Nothing, False, (jg.TC.ExemptionTypeID = ExemptionTypeEnum.Deduction)) _
                                    Group By Key = jg.TC.ClusterCode, Key2 = jg.TC.PropertyCode, x = jg.TC.AllowanceCode _
                                    Into TotalAmount = Sum(-1 * (If(jg.TC.TaxableIncome IsNot Nothing AndAlso jg.TC.TaxableIncome = 0,
                                                                     -1 * If(jg.TC2 IsNot Nothing AndAlso jg.TC2.TaxableIncome IsNot Nothing, jg.TC2.TaxableIncome, 0),
                                                                     If(jg.TC.ExemptionAmount Is Nothing, 0, jg.TC.ExemptionAmount)) /
                                                                  Divisor)) _
                                    Select New ExemptionTypeView With {
                                                                        .Inkind = Not IsResultInkind(x), _
                                                                        .Name = ConvertName(x),
                                                                        .Total = TotalAmount
                                                                    })
                       }).ToList

            Dim EndTime As DateTime = Now

            Dim Diff1 As TimeSpan = EndTime.Subtract(StartTime)
            Dim MS As Double = Diff1.TotalMilliseconds


            Return Data

        End Function
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        'Report R10
        Public Overrides Function LoadReport() As Byte()
            Return GetReprot(Raldano.Bayan.Reports.ReportEnum.R10)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Both the from and the to range are enabled, and either may fall outside the current
        ''' period.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()

            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.FromRange, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.ToRange, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

        End Sub

        Public Overrides Sub RegisterOptions()
            '            HijriDates,Use the HijriDate as header.
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()

        End Sub

        Public Overrides Sub RegisterPrintOptions()

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub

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

        ''' <summary>
        ''' All checks must pass for getDatasource to run: the cluster, property and session ID must
        ''' be present, and CheckPayMonth must accept both pay months. An empty string counts as
        ''' missing, the same as Nothing.
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) Then Return False

                If String.IsNullOrEmpty(SessionID) Then Return False


                If Not CheckPayMonth(FromPayMonth) Then Return False

                If Not CheckPayMonth(ToPayMonth) Then Return False

                Return True

            End Get

        End Property

        Public Overrides Sub RegisterVariables()

            ' The year is the text after the first slash of the pay month, so a pay month such as
            ' 03/2023 gives 01/01/2023. A pay month without a slash throws here. The first date
            ' takes the from-month's year and the last date takes the to-month's year, so a range
            ' across years spans both years.
            ReportVariables.Add("YearFirstDate", ("01/01/" & FromPayMonth.Split("/"c)(1)))
            ReportVariables.Add("YearLastDate", ("31/12/" & ToPayMonth.Split("/"c)(1)))


            ' The date is built by hand as two-digit day, two-digit month and year, so the output
            ' does not depend on the current culture. The first date is the first day of the
            ' from-month and the last date is the last day of the to-month.
            ReportVariables.Add("PeriodFirstDate", "" & FromFirst.Day.ToString.PadLeft(2, "0"c) & "/" & FromFirst.Month.ToString.PadLeft(2, "0"c) & "/" & FromFirst.Year.ToString)
            ' If GetDates did not find the to-month, ToLast keeps its default and this yields
            ' 01/01/1.
            ReportVariables.Add("PeriodLastDate", "" & ToLast.Day.ToString.PadLeft(2, "0"c) & "/" & ToLast.Month.ToString.PadLeft(2, "0"c) & "/" & ToLast.Year.ToString)

            ' This is the first read of LocalCurrency here, so it is loaded from the data context
            ' if it is not yet cached.
            ReportVariables.Add("LocalCurrencyFormat", LocalCurrency.CurrencyFormat)

        End Sub

    End Class

End Namespace
