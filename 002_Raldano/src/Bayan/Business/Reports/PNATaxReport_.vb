' Defines a payroll-mode tax report built on BayanReportBase. The Register overrides fill
' FilterCriteiraObj with a pay-month date option, an employee-type multi-selection and a
' Hijri-dates option, while the grouping, sorting, print and other hooks add nothing. ValidFilters
' gates getDatasource, which returns a one-element list holding the result of GetPNAIncomeTaxDS.
' RegisterVariables supplies the local currency format and a header text taken from the lexicon.
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
    Partial Public Class PNATaxReport
        Inherits BayanReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll

            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of IEnumerable)
            ' Failing validation stops here, before any data query runs, so the caller gets a
            ' ReportException instead of an empty list.
            If Not ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException

            Dim DSList As New List(Of IEnumerable)

            Dim listPNAIncomTaxView = GetPNAIncomeTaxDS()
            ' Only this one dataset is added, so the returned list always has exactly one element.
            DSList.Add(listPNAIncomTaxView)

            Return DSList
        End Function

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()

            Return GetReprot(ReportEnum.PNATaxReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property


        Public Overrides Sub RegisterDateOptions()
            ' The pay month is registered as enabled and may fall outside the current period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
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
                ' The filters are invalid if any one of ClusterCode, PropertyCode or SessionID is
                ' null or empty, or if CheckPayMonth rejects PayMonth.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse (String.IsNullOrEmpty(SessionID) OrElse (Not CheckPayMonth(PayMonth))) Then Return False
                Return True
            End Get
        End Property

        Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides Sub RegisterVariables()
            ' The currency lookup is keyed by cluster and property, so ClusterCode and
            ' PropertyCode must already be set when this runs.
            ReportVariables.Add("LocalCurrencyFormat", Helper.GetLocalCurrency(DataContext, ClusterCode, PropertyCode).CurrencyFormat)

            ReportVariables.Add("TaxReportHeader", Lexicon.GetLexiconText("PNATaxReport"))

        End Sub
    End Class
End Namespace
