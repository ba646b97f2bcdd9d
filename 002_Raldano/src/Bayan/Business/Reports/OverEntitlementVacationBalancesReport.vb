' Builds an HR-mode report of vacation balances above entitlement for a single vacation type, with
' one data set of OverEntitlementVacationBalanceView rows. The vacation type is read from the
' shared FilterCriteiraObj and cached, and ValidFilters requires it before getDatasource will
' query. GetProcessMethod maps report control types to named layout panels for a three-level
' grouping processor with employee sorting. The Register* overrides offer no date filter, only
' employee-type and admin-unit multi-selections, and default options plus Hijri dates.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Core
Imports System.Data.Entity

Namespace Bayan.Business.Reports

    Partial Public Class OverEntitlementVacationBalancesReport
        Inherits BayanReportBase


        ''' <summary>
        ''' This field caches the vacation type code taken from the filters.
        ''' </summary>
        Private _VacationTypeCode As String
        ''' <summary>
        ''' The code is resolved on demand and stored only when the lookup returns a non-empty
        ''' value. An empty result is looked up again on the next read.
        ''' </summary>
        Public ReadOnly Property VacationTypeCode As String
            Get
                If String.IsNullOrEmpty(_VacationTypeCode) Then
                    _VacationTypeCode = GetVacationTypeCode(FilterCriteiraObj, Lexicon.GetLexiconText("VacationType"))
                End If
                Return _VacationTypeCode
            End Get
        End Property
#Region "Data"

        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
        ''' <summary>
        ''' The result always holds exactly one enumerable. The filter check runs first, so an
        ''' invalid request throws a ReportException before any data is fetched.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then
                Throw New Entities.Extensions.ReportException
            End If


            Dim DataSourceList As New List(Of System.Collections.IEnumerable)
            Dim OverEntitlementVacationBalanceDS As List(Of OverEntitlementVacationBalanceView) = GetOverEntitlementVacationBalancesDS()


            DataSourceList.Add(OverEntitlementVacationBalanceDS)

            Return DataSourceList
        End Function


        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) _
                Then
                    Return False

                    'check if session Exist
                ElseIf String.IsNullOrEmpty(SessionID) = False Then

                    ' A vacation type is required. For example, with cluster, property and session
                    ' set but no vacation type chosen, the filters are invalid.
                    If String.IsNullOrEmpty(VacationTypeCode) Then
                        Return False

                    End If
                Else
                    ' An empty SessionID makes the filters invalid, whatever the other values are.
                    Return False
                End If
                Return True
            End Get
        End Property


#End Region

#Region "Constructor"
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub
#End Region

#Region "Report View"


        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.OverEntitlementVacationBalances)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' the process method is used to set the report structure and to reprocess the report data
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' The dictionary groups panel names under the report control type that each one
            ' belongs to.
            Dim CompnentsDict As New Dictionary(Of ReportControlType, List(Of String))

            ' Each key is given an empty list first, because reading a missing key from a
            ' Dictionary throws before Add could run.
            CompnentsDict(ReportControlType.DetailedHeader) = New List(Of String)
            CompnentsDict(ReportControlType.SummarizedHeader) = New List(Of String)
            CompnentsDict(ReportControlType.DetailedData) = New List(Of String)

            CompnentsDict(ReportControlType.DetailedHeader).Add("DetailHeaderPanel")
            CompnentsDict(ReportControlType.DetailedData).Add("DetailDataBandPanel")
            CompnentsDict(ReportControlType.SummarizedHeader).Add("SummarizedHeaderPanel")

            ' The processor receives the panel mapping instead of an aggregation list.
            Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod(CompnentsDict)
        End Function
#End Region

#Region "UserInterface"


        ''' <summary>
        ''' Leaving this empty offers no date filter, which matches the main title using
        ''' MainTitleDetailPartEnum.None.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
            'no date options
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            RegisterGroupOptions(FilterCriteiraObj,
                GroupByOptions.AdminUnitFirstLevel Or
                GroupByOptions.AdminUnitSecondLevel Or
                GroupByOptions.AdminUnitThirdLevel Or
                GroupByOptions.Employee)
        End Sub

        ''' <summary>
        ''' Only the two OR-combined selections, employee types and admin units, are offered.
        ''' </summary>
        Public Overrides Sub RegisterMultiSelectionOptions()
            Framework.Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)
        End Sub

        ''' <summary>
        ''' Hijri dates are added on top of the default option set.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            RegisterDefualtOptions(FilterCriteiraObj)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

#End Region


#Region "Titles"


        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.OverEntitlementVacationBalances, MainTitleDetailPartEnum.None)
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                ' The second subtitle reports employee status, not document status.
                Return GetSubTitle(SubTitle2Enum.EmployeesStatus)
            End Get
        End Property

#End Region


    End Class


End Namespace
