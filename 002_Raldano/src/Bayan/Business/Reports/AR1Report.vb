' Defines the AR1 payroll report for the base report framework: it sets payroll filtering with
' year-to-date behaviour and registers a pay-month date option, admin-unit and employee-type
' multi-selections and a Hijri-dates option. Its report layout comes from the shared report
' function as bytes. getDatasource first checks ValidFilters, which needs cluster, property and
' session values plus a passing pay-month check. It then wraps the list from GetAR1DS as the
' report's only datasource. The nested classes are plain property holders for per-employee
' payroll, allowance and employee data and for property-level header data.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
Partial Public Class AR1Report
    Inherits BayanReportBase
    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
    ''' <summary>
    ''' Year-to-date behaviour is on, up to the pay month of the date selection.
    ''' </summary>
    Public Overrides ReadOnly Property YTDBehavior As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Passes the connection string and source straight to the base class and keeps no state of its
    ''' own.
    ''' </summary>
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)

    End Sub
    ''' <summary>
    ''' Holds per-employee payroll totals, identified by cluster, property and employee number;
    ''' EmployeeTotalMonth is an integer count, unlike the decimal amounts.
    ''' </summary>
    Public Class MonthlyPayrollView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeTotalBasicSalary As Decimal
        Public Property EmployeeGrossSalary As Decimal
        Public Property EmployeeTotalIncomeTax As Decimal
        Public Property EmployeeTotalMonth As Integer
    End Class
    ''' <summary>
    ''' Carries the same three identifying fields as MonthlyPayrollView, with allowance amounts in
    ''' place of salary and tax totals.
    ''' </summary>
    Public Class AllowancesView

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeTotalAllowances As Decimal
        Public Property EmployeeBounsAllowance As Decimal
        Public Property EmployeeTotalBenifitAndAllowances As Decimal
        Public Property EmployeeTransportationAllowance As Decimal
    End Class
    ''' <summary>
    ''' Holds property-level data, with LocalCurrencyDecimals and LocalCurrencyFormat kept beside
    ''' the name, tax number and contact fields.
    ''' </summary>
    Public Class PropertyView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property AlternateLanguageCode As String
        Public Property LocalCurrencyDecimals As Integer
        Public Property LocalCurrencyFormat As String
        Public Property SocialSecurityPropertyName As String
        Public Property PropertyName As String
        Public Property PropertyIncomeTaxNumber As String
        Public Property PropertyAddress As String
        Public Property PropertyPOBox As String
        Public Property PropertyPhone As String

    End Class

    Public Class EmployeeView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeName As String
        Public Property EmployeeIncomeTaxNumber As String
        Public Property EmployeePassportOrNationalNumber As String
        Public Property EmployeeNationalityName As String
        Public Property EmployeeMaritalStatusCode As String
        Public Property EmployeeNationalNumber As String
    End Class
    ''' <summary>
    ''' The filter check runs before any data is fetched, so an invalid selection raises
    ''' ReportException instead of querying. The result always holds exactly one element, the
    ''' AR1View list.
    ''' </summary>
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If (Not ValidFilters) Then
            Throw New ReportException
        End If
        Dim selectedDS As List(Of ReportViews.AR1View)
        Dim ds As New List(Of IEnumerable)
        selectedDS = GetAR1DS()
        ds.Add(selectedDS)
        Return ds
    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' OrElse short-circuits, so CheckPayMonth runs only when all three strings are
            ' non-empty. For example, an empty PropertyCode returns False without checking the pay
            ' month.
            If String.IsNullOrEmpty(ClusterCode) OrElse
                String.IsNullOrEmpty(PropertyCode) OrElse
                String.IsNullOrEmpty(SessionID) OrElse
                Not CheckPayMonth(PayMonth) Then

                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Together with LoadStyles below, this tells the base class to load neither a master page nor
    ''' styles for this report.
    ''' </summary>
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The layout bytes are looked up by ReportEnum.AR1 rather than built here.
    ''' </summary>
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.AR1)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing, so no processing method is supplied.
    ''' </summary>
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    ''' <summary>
    ''' Only a pay-month selection is offered, and AcceptDateOutsidePeriod lets that month fall
    ''' outside the current period.
    ''' </summary>
    Public Overrides Sub RegisterDateOptions()
        'ADD Pay Month
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

    End Sub

    ''' <summary>
    ''' This and the other empty Register overrides add no options of that kind.
    ''' </summary>
    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    ''' <summary>
    ''' Both flags are combined with Or into a single bitmask argument, so one call registers both
    ''' selections.
    ''' </summary>
    Public Overrides Sub RegisterMultiSelectionOptions()
        'AdminUnits And Employee Types
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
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

    ''' <summary>
    ''' Both titles return Nothing, so this class supplies no title text.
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
End Class
End Namespace
