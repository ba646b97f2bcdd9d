' Produces the HR-mode ticket statement report. getDatasource first checks that the cluster,
' property, session and both ends of a date range are set, and then returns the single collection
' from GetTicketStatementReport. The other overrides set up the filters and output for
' DaltedexReportBase: day, month and year date pickers, employee, employee type and admin unit
' selections, Hijri dates, employee status, default print options, and sorting by employee number
' or name. RegisterVariables turns the chosen sort into a Code or Name variable. TicketView is a
' plain holder for per-employee codes and a decimal opening balance.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Data.Entity

Namespace Daltedex.Business.Reports
    Partial Public Class TicketStatementReport
        Inherits DaltedexReportBase
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' When ValidFilters is False, for example because ToDate has no value, ReportException
            ' is thrown before any query is built.
            If ValidFilters = False Then
                Throw New ReportException
            End If

            Dim Datasource As New List(Of IEnumerable)

            Dim Employeedata = GetTicketStatementReport()
            Datasource.Add(Employeedata)

            Return Datasource
        End Function


        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                If String.IsNullOrEmpty(ClusterCode) Then Return False
                If String.IsNullOrEmpty(PropertyCode) Then Return False
                If String.IsNullOrEmpty(SessionID) Then Return False
                ' Both ends of the range are required, because the main title is built with the
                ' FromToDate detail part.
                If Not FromDate.HasValue Then Return False
                If Not ToDate.HasValue Then Return False
                Return True
            End Get
        End Property

        Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)

            MyBase.New(ConnectionString, Source)


        End Sub


        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                ' Unlike the styles setting, the master page is requested for this report.
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Global.Raldano.Daltedex.Reports.Functions.GetReprot(Global.Raldano.Daltedex.Reports.ReportEnum.TickeStatement)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod

            ' Returning Nothing gives the base class no processing method for this report.
            Return Nothing
        End Function

        ''' <summary>
        ''' The three date selections are registered in the order day, month, year. Each is enabled,
        ''' each has AcceptDateOutsidePeriod set to True, and each passes Nothing as its second
        ''' FilterSelection argument.
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()

            'Day selection
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Day, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

            '' Month selection
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Month, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))

            '' Year selection
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Year, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        ''' <summary>
        ''' The Occupations flag is left out, so only employees, employee types and admin units can
        ''' be multi-selected here.
        ''' </summary>
        Public Overrides Sub RegisterMultiSelectionOptions()

            'Employees
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits)


        End Sub

        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub


        Public Overrides Sub RegisterOtherOptions()

            Me.AddEmployeeStatusOption()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' These are the two sort options this report offers, employee number first and then
            ' name, and RegisterVariables maps them to Code or Name.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get

                ' The title is looked up for ReportEnum.TickeStatement with the from–to date
                ' detail part, and CStr converts the result to String.
                Return CStr(GetReportMainTitle(Global.Raldano.Daltedex.Reports.ReportEnum.TickeStatement, MainTitleDetailPartEnum.FromToDate))

            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle reflects the employee type selection, and the second subtitle
                ' below reflects the document status.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' UseMultiCurrency is passed to the layout unchanged as the MultiCurrency variable.
            ReportVariables.Add("MultiCurrency", UseMultiCurrency)

            Dim SortBy = Helper.GetSortByOption(FilterCriteiraObj)

            ' Only EmployeeNumber maps to Code, and EmployeeName or any other option maps to Name.
            ' For example, choosing EmployeeNumber gives SortBy = "Code".
            ReportVariables.Add("SortBy", If(SortBy = ReportSortingOption.EmployeeNumber, "Code", "Name"))

        End Sub

        Public Overrides ReadOnly Property ApplyLexicon As Boolean
            Get
                ' The report asks the base class to apply its lexicon.
                Return True
            End Get
        End Property

    End Class


    ''' <summary>
    ''' This is a plain holder with auto-implemented properties. When a property is not set, the
    ''' string codes stay Nothing and BalanceBefore stays 0 because it is a Decimal.
    ''' </summary>
    Public Class TicketView
        Property ClusterCode As String
        Property PropertyCode As String
        Property EmployeeNumber As String
        Property AgeGroupCode As String
        Property BalanceBefore As Decimal

    End Class


End Namespace
