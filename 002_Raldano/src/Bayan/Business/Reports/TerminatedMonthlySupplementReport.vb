' Configures a payroll-mode report. It registers a pay-month date filter and a Hijri-dates option,
' and checks that cluster, property, session and pay month are set. It then returns the single
' data set from GetTerminatedMonthlySupplementDS wrapped in a list. RegisterVariables passes the
' decimal places of the property's local currency to the layout as CurrencyDecimals. No master
' page, styles, titles or processing method are supplied.
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities.Extensions
Imports System.Linq.Dynamic.bayan
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Global
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Reflection
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.ViewModels.Search
Imports Raldano.Bayan.Business.Reports.Helpers

Namespace Bayan.Business.Reports
Partial Public Class TerminatedMonthlySupplementReport
    Inherits BayanReportBase


    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property


    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

        ' The guard runs before any query, so callers must set every required filter before asking
        ' for data, or a ReportException is raised.
        If Not ValidFilters Then
            Throw New ReportException()
        End If

        ' The list always holds exactly one data set.
        Dim _dsList As New List(Of IEnumerable)
        Dim _TerminatedMonthlySupplementDS = GetTerminatedMonthlySupplementDS()
        _dsList.Add(_TerminatedMonthlySupplementDS)

        Return _dsList

    End Function

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' IsNullOrEmpty treats both Nothing and "" as missing. Because OrElse short-circuits,
            ' CheckPayMonth is only reached when all three codes are present.
            If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.R0077)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function
    Public Overrides Sub RegisterDateOptions()

        ' AcceptDateOutsidePeriod lets the user pick a pay month that lies outside the current
        ' period.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes() With {.AcceptDateOutsidePeriod = True, .Enable = True}))

    End Sub
    Public Overrides Sub RegisterGroupingOptions()

    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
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

    Public Overrides Sub RegisterVariables()

        Dim PropertyPrst As New PropertyPrst(DataContext)
        Dim CurrencyPrst As New CurrencyPrst(DataContext)

        ' SingleOrDefault gives Nothing when no property matches the cluster and property codes,
        ' and throws if more than one matches.
        Dim localCurrencyCode = PropertyPrst.GetAll.Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode).Select(Function(P) P.Country.LocalCurrencyCode).SingleOrDefault()

        ' If no currency row matches the looked-up code, this falls back to the default value of
        ' CurrencyDecimals' type.
        Dim CurrencyDecimals = CurrencyPrst.GetAll.Where(Function(C) C.CurrencyCode = localCurrencyCode).Select(Function(C) C.CurrencyDecimals).SingleOrDefault()

        ' The layout reads this value to decide how many decimal places to show for amounts.
        ReportVariables.Add("CurrencyDecimals", CurrencyDecimals)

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

End Class
End Namespace
