' Supplies the data, filter options and template for a social security subscription form report on
' one pay month. getDatasource first checks that cluster, property, session and pay month are all
' set, then wraps the rows from GetSSSubscriptionFormDS as its single dataset. The RegisterOptions
' overrides add a custom-period date option, employee and employee-type multi-selection and a
' Status radio list. RegisterVariables passes the local currency's decimals and format to the
' report, and LoadReport returns the template bytes.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core
Namespace Daltedex.Business.Reports
Partial Public Class SocialSecuritySubscriptionFormReport
    Inherits DaltedexReportBase

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Every call is checked here first, so the data lookup never runs with a missing filter.
        If Not ValidFilters Then Throw New ReportException

        Dim DS As New List(Of IEnumerable)
        Dim SSSubscriptionFormDS As List(Of SSSubscriptionFormView) = GetSSSubscriptionFormDS()
        ' The form rows are the only entry, at index 0 of the returned list.
        DS.Add(SSSubscriptionFormDS)
        Return DS
    End Function

#Region "Properties"
    Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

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

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' Any null or empty value among the four makes the filters invalid.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse String.IsNullOrEmpty(PayMonth) Then
                Return False
            End If

            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property ConsideredStartDate() As Date?
        Get
            ' Reads the year from the second "/" part of PayMonth, so "03/2024" gives 1 January
            ' 2024; the value must contain a "/" followed by a number.
            Return New Date(CInt(PayMonth.Split("/")(1)), 1, 1)
        End Get
    End Property
#End Region

#Region "Constructor"

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub


#End Region

#Region "RegisterOptions"

    Public Overrides Sub RegisterOptions()
    End Sub

    Public Overrides Sub RegisterDateOptions()
        ' This is the only date option, and it accepts dates outside the period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.CustomPeriod, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub

    Public Overrides Sub RegisterPrintOptions()
    End Sub

    Public Overrides Sub RegisterSortingOptions()
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        ' The flags are combined with Or, so both employee and employee-type lists are offered.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOtherOptions()
        Helper.AddOtherOptionsToFilterCriteiraObj(Of Status)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
    End Sub

#End Region

#Region "Report Overridables "

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides Sub RegisterVariables()

        Dim PrprtyPrst As New PropertyPrst(DataContext)
        Dim CurrencyPrst As New CurrencyPrst(DataContext)
        ' The local currency is found by the current cluster and property codes.
        Dim LocalCurrencyRow As CurrencyView = Helper.GetLocalCurrency(DataContext, ClusterCode, PropertyCode)

        ' The report formats amounts with these two variables.
        ReportVariables.Add("CurrencyDecimals", LocalCurrencyRow.CurrencyDecimals)
        ReportVariables.Add("CurrencyFormat", LocalCurrencyRow.CurrencyFormat)
    End Sub
    
    Public Overrides Function LoadReport() As Byte()
        ' Loads the stored layout keyed by ReportEnum.SocialSubscriptionForm.
        Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.SocialSubscriptionForm)
    End Function
#End Region

End Class
End Namespace
