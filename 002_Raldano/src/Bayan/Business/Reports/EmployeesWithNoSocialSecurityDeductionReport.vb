' Builds a payroll-filtered report of employees with no social security deduction for one chosen
' pay month. The Register overrides set out the filters, grouping, sorting and print choices
' offered for it. The title properties build its headings, and LoadReport supplies the report
' layout bytes. When data is requested, getDatasource first checks ValidFilters and then wraps the
' single dataset from GetEmployeesWithNoSSDeductionDS in a list.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Business.ST

Namespace Bayan.Business.Reports

    Partial Public Class EmployeesWithNoSocialSecurityDeductionReport
        Inherits BayanReportBase

        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' A missing cluster, property or session, or a pay month that CheckPayMonth rejects,
            ' stops the build here with a ReportException instead of returning an empty list.
            If Not ValidFilters Then
                Throw New ReportException()
            End If

            ' The returned list holds exactly one data source, so a caller reading it sees a
            ' single element.
            Dim DSList As New List(Of IEnumerable)

            Dim res = GetEmployeesWithNoSSDeductionDS()

            DSList.Add(res)

            Return DSList
        End Function

#Region "Properties"

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' All four conditions must hold, and OrElse stops at the first failure, so
                ' CheckPayMonth runs only when the three codes are present.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse
                    String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(PayMonth) Then
                    Return False
                End If

                Return True
            End Get
        End Property

#End Region

#Region "Constructor"

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#End Region

#Region "Styles"

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.EmployeesWithNoSocialSecurityDeductionReport)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

#Region "Register Options"

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return New ThreeLevelGroupingAndEmployeeSortingReportProcessingMethod()
        End Function

        Public Overrides Sub RegisterDateOptions()
            ' AcceptDateOutsidePeriod lets the pay month be chosen even when it falls outside
            ' the current pay period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth,
                Nothing,
                New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are combined with Or into one value, so grouping by the first, second and
            ' third administrative-unit levels and by employee is registered in a single call.
            Call RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or
                GroupByOptions.Employee)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Both flags go in one combined value, letting the filter take several employee types
            ' and several administrative units together.
            Call Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or
                                               MultiSelectionArrays.AdminUnits)
        End Sub

        Public Overrides Sub RegisterOptions()
            Call RegisterDefualtOptions(FilterCriteiraObj)

            Call AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)

            ' EligibleWithNoDeduction is registered after the default options and the Hijri dates
            ' option.
            Call AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.EligibleWithNoDeduction)
        End Sub

        ''' <summary>
        ''' No further options are registered for this report.
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()

        End Sub
        Public Overrides Sub RegisterPrintOptions()
            Call RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Call RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is added before employee name, which fixes the order in which the
            ' two sorting choices are registered.
            Call AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Call AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub
#End Region

#Region "Titles"

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.EmployeesWithNoSocialSecurityDeductionReport, MainTitleDetailPartEnum.None)
            End Get
        End Property

        ''' <summary>
        ''' The first subtitle is built from the employee types and the second from the document
        ''' status.
        ''' </summary>
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2() As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

#End Region

#Region "Datasource"

#End Region

    End Class
End Namespace
