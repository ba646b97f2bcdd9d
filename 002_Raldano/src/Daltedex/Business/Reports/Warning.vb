' Builds an HR warnings report on the shared report base. It first requires cluster, property and
' session to be set, then assembles three data sets for the stored report definition: warning
' rows, employee basic details and property details. The employee set covers the filtered
' employees plus each employee named as a warning's requester, so requesters outside the filter
' can still be looked up. A parallel custom-report path wraps the same three sources and links
' them on employee and property key columns, with a second, separately named employee link for the
' requester. Sorting offers employee number and name, and the only print option is printing in
' colours.
Option Explicit On
Option Infer Off
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Business.HR.Employee
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.HR
Imports System.Linq.Expressions
Imports Raldano.Daltedex.EntityFramework
Imports System.Linq
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource


Namespace Daltedex.Business.Reports

    ''' <summary>
    ''' Warnings report: fixes the filter mode, report definition, titles and options, and supplies
    ''' both the built-in data sets and the custom-report sources and relations.
    ''' </summary>
    Public Class Warning : Inherits DaltedexReportBase

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub


        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Stops before any query runs when ValidFilters is false, that is, when cluster,
            ' property or session is missing.
            If Not ValidFilters Then
                Throw New ReportException()
            End If

            ' The sets are added as warnings, then employees, then property, so each always sits
            ' at the same index in the returned list.
            Dim ds As New List(Of IEnumerable)
            Dim WarningReportView As List(Of Views.BuiltIn.HR.Warning) = GetWarningsReport()
            ds.Add(WarningReportView)
            Dim Emp As List(Of Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetailsDataSource()
            ds.Add(Emp)
            ' Property details come from ST and are limited to the same cluster and property codes
            ' as the other two sets.
            ds.Add(GetPropertyDataSource(ST, ClusterCode, PropertyCode))

            Return ds
        End Function

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Hands back a new processing-method instance on every call.
            Return New ThreeLevelAndOccupationGroupingAndEmployeeSortingReportProcessingMethod()
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property


        Public Overrides Function LoadReport() As Byte()
            ' Fetches the report definition as raw bytes, keyed by the warning entry of
            ' ReportEnum.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.R_HR_Warning)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property


        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()

        End Sub

        Public Overrides Sub RegisterOptions()

            ' Holds a single choice, key 1, whose display text is the localised name of
            ' PrintInColors.
            Dim PrintOptionsList As New List(Of KeyValuePair(Of Integer, String))
            PrintOptionsList.Add(New KeyValuePair(Of Integer, String)(1, Lexicon.GetResourceText(Of PrintOptions)(PrintOptions.PrintInColors)))
            Me.FilterCriteiraObj.PrintOptionsSelection.DataSource = PrintOptionsList
            ' TextField and ValueField name the KeyValuePair properties, so the list shows the
            ' text and returns the key; ValueType makes that key come back as an Integer.
            Me.FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            Me.FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            Me.FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)

        End Sub

        Public Overrides Sub RegisterOtherOptions()

        End Sub

        Public Overrides Sub RegisterPrintOptions()

        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

            ' Registration order sets the order of the sort choices: employee number first, then
            ' employee name.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return "Warnings"
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The first subtitle is built from the employee-type selection.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' All three codes must be non-empty; a Nothing or "" value in any of them fails
                ' validation.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse
                    String.IsNullOrEmpty(Me.PropertyCode) OrElse
                    String.IsNullOrEmpty(Me.SessionID) Then
                    Return False
                End If

                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomDatasource() As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim CustomDatasource As New List(Of CustomReport.DataSource.Base.Base)
                ' Unlike the other two sources, the warning source also receives the request ID
                ' list from the common variables.
                Dim Warning As New CustomReport.DataSource.Warning(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj.CommonVeriables.RequestIDList)
                Warning.FilterView = GetFilterView(True)
                ' GetFilterView(True) is called again, so the employee source gets its own query,
                ' separate from the warning source's filter view.
                Dim Employees As IQueryable(Of FilterView) = GetFilterView(True)
                ' Adds every warning requester as a FilterView row: warnings with no requester
                ' number are skipped, the requester's own property code is used, salaries are not
                ' viewable and the pay month is empty. Union and Distinct drop duplicate rows.
                ' This query is repeated in GetEmployeeBasicDetailsDataSource, so change both
                ' together.
                Employees = Employees.Union((From c In HR.GetEmployeeWarningsByPropertyCode(ClusterCode, PropertyCode)
                 Where c.RequestedByNumber IsNot Nothing
                 Select New FilterView With {.ClusterCode = c.ClusterCode,
                                             .PropertyCode = c.RequestedByPropertyCode,
                                             .CanViewSalaries = False,
                                             .PayMonth = "",
                                             .EmployeeNumber = c.RequestedByNumber,
                 .EmployeeTypeCode = c.RequestedBy.EmployeeTypeCode,
                 .UnitID = CInt(c.RequestedBy.UnitID),
                 .OccupationCode = c.RequestedBy.OccupationCode
                 })).Distinct()
                Dim EmployeeBasicDetails As New EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                EmployeeBasicDetails.FilterView = Employees
                ' No filter view is set on the property source, unlike the other two.
                Dim PropertyBasicDetails As New CustomReport.DataSource.[Property](DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

                ' Sources are added as Warning, Employee, Property, matching the order of the
                ' built-in data sets.
                CustomDatasource.Add(Warning)
                CustomDatasource.Add(EmployeeBasicDetails)
                CustomDatasource.Add(PropertyBasicDetails)

                Return CustomDatasource
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomRelationList() As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim CustomRelationList As New List(Of CustomReport.DataSource.Base.Relation)

                ' Links each warning to the employee it was issued for, using the standard
                ' employee key columns on both sides.
                CustomRelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee",
                                                                                       .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                                                                       .ChildName = "Warning",
                                                                                       .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                ' Links each warning to its property through the standard property key columns.
                CustomRelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "PropertyView",
                                                                                       .ParentColumns = CustomReport.DataSource.Base.Relation.GetPropertyKeyColumns,
                                                                                       .ChildName = "Warning",
                                                                                       .ChildColumns = CustomReport.DataSource.Base.Relation.GetPropertyKeyColumns})

                ' A second Employee-to-Warning link, this time on the requester columns. With
                ' AlternateName it becomes "RequestedByEmployee_Warning_Relation", keeping it
                ' distinct from the first Employee-to-Warning link. The child column names must
                ' match the warning source's columns exactly as spelled.
                CustomRelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee",
                                                                                      .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                                                                      .ChildName = "Warning",
                                                                                      .ChildColumns = New String() {"ClusterCode", "RequestedByProeprtyCode", "RequestedByEmployeeNumber"},
                                                                                      .AlternateName = String.Format("{0}_{1}_Relation", "RequestedByEmployee", "Warning")})

                Return CustomRelationList
            End Get
        End Property

#Region "Getting Report Views"


        ''' <summary>
        ''' Builds the employee view list for the built-in report, covering filtered employees and
        ''' warning requesters.
        ''' </summary>
        Private Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)

            ' Employee, occupation and grade queries are limited to the current cluster and
            ' property. The True argument to GetEmployees is passed through as is.
            Dim Employee As IQueryable(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades As IQueryable(Of Grade) = ST.GetGrades(ClusterCode, PropertyCode)

            Dim Employees As IQueryable(Of FilterView) = GetFilterView(True)

            ' Same requester union as in GetCustomDatasource, so requesters outside the filter
            ' still get employee details.
            Employees = Employees.Union((From c In HR.GetEmployeeWarningsByPropertyCode(ClusterCode, PropertyCode)
                 Where c.RequestedByNumber IsNot Nothing
                 Select New FilterView With {.ClusterCode = c.ClusterCode,
                                             .PropertyCode = c.RequestedByPropertyCode,
                                             .CanViewSalaries = False,
                                             .PayMonth = "",
                                             .EmployeeNumber = c.RequestedByNumber,
                 .EmployeeTypeCode = c.RequestedBy.EmployeeTypeCode,
                 .UnitID = CInt(c.RequestedBy.UnitID),
                 .OccupationCode = c.RequestedBy.OccupationCode
                 })).Distinct()

            ' ToList runs the combined query here, once.
            Dim EmployeeBasicDetailsList As List(Of Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetails(Employee, Occupations, Grades, Employees).
                                                 ToList

            ' Admin-unit details are applied to the materialised list before it is returned.
            ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmployeeBasicDetailsList)

            Return EmployeeBasicDetailsList

        End Function


#End Region

    End Class


End Namespace
