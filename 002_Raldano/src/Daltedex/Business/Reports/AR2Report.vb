' Builds the data for a monthly payroll tax summary covering one cluster and property.
' getDatasource first checks the filters. It then loads the property details, the monthly payroll
' rows and the taxable in-kind allowance rows for the chosen pay month. Each amount is multiplied
' by its row's exchange rate, summed per cluster and property, and joined into AR2View rows. The
' nested view classes carry the intermediate results between these queries. The remaining
' overrides set the report layout, an as-of date option and a Hijri dates option.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
    Public Class AR2Report
        Inherits DaltedexReportBase

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        ''' <summary>
        ''' Throws ReportException before any query runs if the filters fail, and otherwise returns
        ''' a list holding one data source, the AR2View rows.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New ReportException
            End If

            Dim DataSources As New List(Of System.Collections.IEnumerable)
            Dim AR2DS As List(Of AR2View)

            AR2DS = GetAR2DS()

            DataSources.Add(AR2DS)

            Return DataSources
        End Function

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' ClusterCode, PropertyCode and SessionID must all be non-empty, and PayMonth must
                ' pass CheckPayMonth, or the report refuses to run.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then Return False
                Return True
            End Get
        End Property

        Private Function GetAR2DS() As List(Of AR2View)
            Dim AR2DS As List(Of AR2View)
            ' PayMonth needs at least seven characters. The first two become Month, and the four
            ' starting at index 3 become Year, so the character at index 2 is skipped. A shorter
            ' value throws ArgumentOutOfRangeException here.
            Dim Month = PayMonth.Substring(0, 2)
            Dim Year = PayMonth.Substring(3, 4)

            ' The currency's decimal count is appended as zeros after this prefix. Two decimals
            ' give "#,##0.00", while zero decimals leave "#,##0." with a bare trailing point.
            Dim FormatStr As String = "#,##0."

            Dim AllowancesDs As List(Of AllowancesView)

            ' When the property's alternate language code is "ARA", the name and address come from
            ' the alternate fields. A null currency decimal count becomes 0.
            Dim PropertyDS = (From P In (New PropertyPrst(DataContext)).GetAll() Where P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode Select New PropertyView With {.ClusterCode = P.ClusterCode, .PropertyCode = P.PropertyCode, .SocialSecurityPropertyName = P.SocialSecurityPropertyName, .PropertyName = If(P.PropertyPreference.AlternateLanguageCode = "ARA", P.PropertyNameAlternate, P.PropertyName), .PropertyIncomeTaxNumber = P.PropertyIncomeTaxNumber, .PropertyAddress = If(P.PropertyPreference.AlternateLanguageCode = "ARA", P.PropertyAddressAlternate, P.PropertyAddress), .LocalCurrencyDecimals = If(CType(P.Country.Currency.CurrencyDecimals, Integer?), 0)}).ToList()

            ' Indexing element 0 throws if no property matches the cluster and property filters,
            ' so a missing property fails here rather than yielding an empty report.
            PropertyDS(0).LocalCurrencyFormat = FormatStr & New String("0"c, PropertyDS(0).LocalCurrencyDecimals)

            ' Keeps only allowances flagged both in-kind and taxable. A missing amount or exchange
            ' rate becomes 0, so a row without a rate adds nothing to the totals.
            Dim AllowanceDS = (From MPA In (New MonthlyPayrollAllowancePrst(DataContext)).GetAll() Where MPA.ClusterCode = ClusterCode And MPA.PropertyCode = PropertyCode And MPA.PayMonth = PayMonth And MPA.Allowance.Inkind = True And MPA.Allowance.Taxable = True Select New With {MPA.ClusterCode, MPA.PropertyCode, MPA.EmployeeNumber, .AllowanceAmount = If(MPA.TotalAmount.HasValue, MPA.TotalAmount.Value, 0), .ExchangeRate = If(MPA.MonthlyPayroll.ExchangeRate.HasValue, MPA.MonthlyPayroll.ExchangeRate.Value, 0)}).ToList()
            ' This second, in-memory pass converts the rate to Decimal so the later multiplication
            ' is done in Decimal.
            Dim AllowanceDSupdated = From MPA In AllowanceDS Select New With {MPA.ClusterCode, MPA.PropertyCode, MPA.EmployeeNumber, .AllowanceAmount = MPA.AllowanceAmount, .ExchangeRate = Convert.ToDecimal(MPA.ExchangeRate)}

            ' A null TotalInKindAllowances is replaced with a nullable 0, so summing it later
            ' cannot produce Nothing for that row.
            Dim MonthlyPayrollDS = (From MP In (New MonthlyPayrollPrst(DataContext)).GetAll() Where MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And MP.PayMonth = PayMonth Select New With {MP.ClusterCode, MP.PropertyCode, .GrossSalary = If(MP.GrossSalary.HasValue, MP.GrossSalary.Value, 0), .IncomeTax = If(MP.IncomeTax.HasValue, MP.IncomeTax.Value, 0), .ExchangeRate = If(MP.ExchangeRate.HasValue, MP.ExchangeRate.Value, 0), .TotalInKindAllowances = If(MP.TotalInKindAllowances.HasValue, MP.TotalInKindAllowances, CType(0, Decimal?))}).ToList()
            Dim MonthlyPayrollDSUpdated = From MP In MonthlyPayrollDS Select New With {MP.ClusterCode, MP.PropertyCode, MP.GrossSalary, MP.IncomeTax, MP.TotalInKindAllowances, .ExchangeRate = Convert.ToDecimal(MP.ExchangeRate)}

            ' The rows are already limited to one cluster and property, so this grouping yields at
            ' most one row. Each amount is converted at its own row's rate before summing: gross
            ' 1000 at rate 0.5 plus 200 at rate 2 totals 900. EmployeesCount is set to 0.
            Dim MonthlyPayrollTK3DS = (From MP In MonthlyPayrollDSUpdated Group By MP.ClusterCode, MP.PropertyCode Into G = Group Select New MonthlyPayrollView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .TotalGrossSalaries = G.Sum(Function(x) x.GrossSalary * x.ExchangeRate), .TotalIncomeTax = G.Sum(Function(x) x.IncomeTax * x.ExchangeRate), .TotalInKindAllowances = G.Sum(Function(x) x.TotalInKindAllowances * x.ExchangeRate), .EmployeesCount = 0}).ToList()

            ' Taxable in-kind allowances are totalled the same way, each amount times its own
            ' exchange rate.
            AllowancesDs = (From MPA In AllowanceDSupdated Group By MPA.ClusterCode, MPA.PropertyCode Into G = Group Select New AllowancesView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .TotalTaxableInkindAlloawnces = G.Sum(Function(x) x.AllowanceAmount * x.ExchangeRate)}).ToList()

            ' The inner join means no row is produced when the month has no payroll rows. The
            ' group join with DefaultIfEmpty keeps the payroll row when there are no taxable
            ' allowances, reporting 0 for them. TotalSocialServicesTax is fixed at 0.
            Dim FinalDS = From MP In MonthlyPayrollTK3DS Join P In PropertyDS On P.ClusterCode Equals MP.ClusterCode And P.PropertyCode Equals MP.PropertyCode Group Join MPA In AllowancesDs On MPA.ClusterCode Equals MP.ClusterCode And MPA.PropertyCode Equals MP.PropertyCode Into MPAG = Group From MPA In MPAG.DefaultIfEmpty Select New AR2View With {.PropertyName = P.PropertyName, .PropertyAddress = P.PropertyAddress, .PropertyIncomeTaxNumber = P.PropertyIncomeTaxNumber, .SocialSecurityPropertyName = P.SocialSecurityPropertyName, .Year = Year, .Month = Month, .LocalCurrencyFormat = P.LocalCurrencyFormat, .TotalGrossSalaries = MP.TotalGrossSalaries, .TotalInKindAllowances = MP.TotalInKindAllowances, .TotalTaxableInkindAlloawnces = If(MPA Is Nothing, 0, MPA.TotalTaxableInkindAlloawnces), .TotalSocialServicesTax = 0, .TotalIncomeTax = MP.TotalIncomeTax, .EmployeesCount = MP.EmployeesCount}
            AR2DS = FinalDS.ToList()

            Return AR2DS
        End Function


#Region "Class Members"
        ''' <summary>
        ''' Holds the converted payroll totals for one cluster and property. EmployeeNumber is never
        ''' filled by this report.
        ''' </summary>
        Public Class MonthlyPayrollView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property EmployeeNumber As String
            Public Property TotalIncomeTax As Decimal
            Public Property TotalGrossSalaries As Decimal
            Public Property TotalInKindAllowances As Decimal
            Public Property EmployeesCount As Integer
        End Class


        ''' <summary>
        ''' Holds the converted total of taxable in-kind allowances for one cluster and property.
        ''' </summary>
        Public Class AllowancesView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property TotalTaxableInkindAlloawnces As Decimal
        End Class

        ''' <summary>
        ''' Holds the property header fields, already switched to the alternate language where that
        ''' applies. LocalCurrencyFormat is filled after the query from LocalCurrencyDecimals.
        ''' </summary>
        Public Class PropertyView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property LocalCurrencyDecimals As Integer
            Public Property LocalCurrencyFormat As String
            Public Property SocialSecurityPropertyName As String
            Public Property PropertyName As String
            Public Property PropertyIncomeTaxNumber As String
            Public Property PropertyAddress As String
        End Class

#End Region

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' Returns the stored report layout bytes registered under ReportEnum.Objects7.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.Objects7)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Returns no processing method, so the data comes only from getDatasource.
            Return Nothing
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' Registers an enabled as-of date selection that accepts dates outside the period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.AsOf, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
        End Sub

        Public Overrides Sub RegisterOptions()
            ' Adds the Hijri dates option to the report's filter criteria.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
        End Sub

        Public Overrides Sub RegisterPrintOptions()
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        Public Overrides Sub RegisterSortingOptions()
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Nothing
            End Get
        End Property

    End Class
End Namespace
