' Builds the salary advance request report and supplies its data two ways: getDatasource returns
' ready-made lists for the built-in layout, while GetCustomDatasource and GetCustomRelationList
' describe sources and joins for custom reports. getDatasource first checks the inherited filters,
' then turns each salary advance workflow request into one view row. It returns those rows
' together with signature, employee, signee and property lists. The employee and signee lists both
' start from the cluster and property scope and are narrowed by the inherited filter views, so
' changes to those views affect both paths.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Enums
Imports Raldano.Daltedex.Reports
Imports Raldano.Daltedex.Business.Reports.CustomReport
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource

Namespace Daltedex.Business.Reports
    Public Class SalaryAdvanceRequestReport
        Inherits WFRequestReportBase
        ''' <summary>
        ''' Rows of the built-in report, one per workflow request; reset and refilled on every
        ''' getDatasource call by FillSalaryAdvanceRequestDetails.
        ''' </summary>
        Private Property Requests As New List(Of Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow.SalaryAdvanceRequest)

        ''' <summary>
        ''' Handed out as the second list of getDatasource exactly as it stands at call time.
        ''' </summary>
        Private Property RequestCustomFields As New List(Of CustomField)

        ''' <summary>
        ''' Fixes the workflow request type this report handles to SalaryAdvance, for the inherited
        ''' report code that reads this override.
        ''' </summary>
        Public Overrides ReadOnly Property RequestType As Entities.Extensions.Constants.RequestTypesEnum
            Get
                Return Entities.Extensions.Constants.RequestTypesEnum.SalaryAdvance
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        ''' <summary>
        ''' The returned list is positional: requests, custom fields, signatures, employee details,
        ''' signee details, then property. Anything reading the result by index depends on this
        ''' order, so add new lists only at the end.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Throws before any query runs, so an invalid filter set never yields a partly built
            ' data source.
            If Not Me.ValidFilters Then
                Throw New Entities.Extensions.ReportException
            End If

            Dim DataSourceList As New List(Of System.Collections.IEnumerable)

            ' Requests starts from an empty list on each call, so rows are built afresh.
            Requests = New List(Of Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow.SalaryAdvanceRequest)
            ' Runs after the reset above, so a second call does not append duplicate rows to those
            ' of the first.
            FillSalaryAdvanceRequestDetails()
            DataSourceList.Add(Requests)
            DataSourceList.Add(RequestCustomFields)
            ' Inherited signature rows, passed through unchanged.
            DataSourceList.Add(RequestSignatures)
            DataSourceList.Add(GetEmployeeBasicDetailsDataSource())
            DataSourceList.Add(GetEmployeeSignatureDetailsDataSource())
            DataSourceList.Add(GetPropertyDataSource())

            Return DataSourceList
        End Function

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' Each workflow request entity gives exactly one row, in the order the entities come. Keys
        ''' and request date are copied from the entity itself, while description, advance date,
        ''' amount and salary come from parsing RequestDetails through FillDetails. If there are no
        ''' entities, Requests stays empty. Call it only on a Requests list that has just been
        ''' reset, or rows accumulate.
        ''' </summary>
        Public Sub FillSalaryAdvanceRequestDetails()
            For Each WFR As Entities.WFRequest In WFRequestEntitiesByType
                Dim dRequest As New Raldano.Daltedex.Entities.Extensions.WFRequests.SalaryAdvanceRequest
                ' The parsed object is local to one iteration, so details from one request cannot
                ' leak into the next row.
                dRequest.FillDetails(WFR.RequestDetails)
                Dim WFRV As New Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow.SalaryAdvanceRequest
                WFRV.ClusterCode = WFR.ClusterCode
                WFRV.PropertyCode = WFR.PropertyCode
                WFRV.EmployeeNumber = WFR.EmployeeNumber
                WFRV.RequestID = WFR.RequestID
                WFRV.Description = dRequest.Description
                WFRV.RequestDate = WFR.RequestDate
                WFRV.AdvanceDate = dRequest.AdvanceDate
                WFRV.AdvanceAmount = dRequest.AdvanceAmount
                ' The parsed CurrentSalary is exposed under the view name CurrentBasicSalary; the
                ' layout must use the view name.
                WFRV.CurrentBasicSalary = dRequest.CurrentSalary

                Requests.Add(WFRV)
            Next
        End Sub
        ''' <summary>
        ''' Combines employees, occupations and grades for the current cluster and property,
        ''' narrowed by RequestFilterView, into one view row per employee. ToList materialises the
        ''' rows before ApplyThreeLevelAdminUnitView works on that list, so its result is carried by
        ''' EmployeeView rather than by a return value.
        ''' </summary>
        Public Function GetEmployeeBasicDetailsDataSource() As List(Of Business.Reports.Views.BuiltIn.HR.Employee)
            Dim Employees As IQueryable(Of Entities.Employee) = _
                HR.GetEmployees(ClusterCode, PropertyCode, True)

            Dim Occupations As IQueryable(Of Entities.Occupation) = _
                ST.GetOccupations(ClusterCode, PropertyCode)

            Dim Grades As IQueryable(Of Entities.Grade)
            Grades = ST.GetGrades(ClusterCode, PropertyCode)

            Dim EmployeeView As List(Of Business.Reports.Views.BuiltIn.HR.Employee) = _
                FunctionsModule.GetEmployeeBasicDetails(Employees, Occupations, Grades, RequestFilterView).ToList

            ' Must run on the materialised list; applying it to a query would leave nothing to
            ' hold the change.
            FunctionsModule.ApplyThreeLevelAdminUnitView(Me.ST, Me.ClusterCode, Me.PropertyCode, EmployeeView)

            Return EmployeeView
        End Function
        ''' <summary>
        ''' Same shape as the basic details source, but without grades. The filter is the distinct
        ''' union of the requester and signee views, so signers who did not request are included.
        ''' For example, requesters {A, B} and signees {B, C} filter to {A, B, C}, with B only once.
        ''' </summary>
        Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Business.Reports.Views.BuiltIn.HR.EmployeeSignature)
            Dim Employees As IQueryable(Of Entities.Employee) = _
                HR.GetEmployees(ClusterCode, PropertyCode, True)

            Dim Occupations As IQueryable(Of Entities.Occupation) = _
                ST.GetOccupations(ClusterCode, PropertyCode)


            Dim EmployeeSignatureView As List(Of Business.Reports.Views.BuiltIn.HR.EmployeeSignature) = _
                FunctionsModule.GetEmployeeSignature(Employees, Occupations, RequestFilterView.Union(SigneeFilterView).Distinct).ToList

            FunctionsModule.ApplyThreeLevelAdminUnitView(Me.ST, Me.ClusterCode, Me.PropertyCode, EmployeeSignatureView)

            Return EmployeeSignatureView
        End Function
        ''' <summary>
        ''' Always returns a list with exactly one element. When no property matches the cluster and
        ''' property codes, that element is a blank view with default field values, so the layout
        ''' still receives one row instead of none.
        ''' </summary>
        Public Function GetPropertyDataSource() As List(Of Business.Reports.Views.BuiltIn.General.Property)

            Dim _Property As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)

            Dim PropertyView As New Business.Reports.Views.BuiltIn.General.Property
            If _Property IsNot Nothing Then
                PropertyView.ClusterCode = _Property.ClusterCode
                PropertyView.PropertyCode = _Property.PropertyCode
                PropertyView.PropertyName = _Property.PropertyName
                PropertyView.PropertyNameAlternate = _Property.PropertyNameAlternate
                PropertyView.PropertyPOBox = _Property.PropertyPOBox
                PropertyView.PropertyPhone = _Property.PropertyPhone
                PropertyView.PropertyMobile = _Property.PropertyMobile
                PropertyView.PropertyAddress = _Property.PropertyAddress
                PropertyView.PropertyAddressAlternate = _Property.PropertyAddressAlternate
                PropertyView.SocialSecurityPropertyNumber = _Property.SocialSecurityPropertyNumber
                PropertyView.SocialSecurityPropertyName = _Property.SocialSecurityPropertyName
                PropertyView.PropertyIncomeTaxNumber = _Property.PropertyIncomeTaxNumber
            End If
            Dim PropertyViewList As New List(Of Business.Reports.Views.BuiltIn.General.Property)
            PropertyViewList.Add(PropertyView)

            Return PropertyViewList
        End Function

        ''' <summary>
        ''' Returns the report definition bytes for submit_salaryadvancerequest; the main title uses
        ''' the same enum value, so change both together.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.submit_salaryadvancerequest)
        End Function

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(ReportEnum.submit_salaryadvancerequest, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' Nothing returned here means this report has no first subtitle.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The single dataset name is the runtime type name of the view row class, read from a
        ''' throwaway instance. Renaming that class renames the dataset the layout must bind to.
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames As System.Collections.Generic.List(Of String)
            Get
                Dim DataSetNameList As New List(Of String)
                Dim Request As New Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow.SalaryAdvanceRequest
                DataSetNameList.Add(Request.GetType.Name)
                Return DataSetNameList
            End Get
        End Property
        ''' <summary>
        ''' Custom report counterpart of getDatasource with five sources, each built from the shared
        ''' DataContext, CommonVeriables and Lexicon. Only the request and signature sources also
        ''' take RequestIDList, which limits them to the selected requests. Employee details use the
        ''' requester filter, while signee details use the same requester and signee union as
        ''' GetEmployeeSignatureDetailsDataSource, so the two paths select the same people.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim DataSource As New List(Of CustomReport.DataSource.Base.Base)

                Dim Request As New CustomReport.DataSource.WFRequest.SalaryAdvanceRequest(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon, Me.RequestIDList)
                Dim RequestSignatures As New CustomReport.DataSource.WFRequest.RequestSignatures(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon, Me.RequestIDList)
                Dim EmployeeDetails As New CustomReport.DataSource.EmployeeBasicDetails(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeDetails.FilterView = RequestFilterView

                Dim EmployeeSignatureDetails As New CustomReport.DataSource.EmployeeSignature(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)
                EmployeeSignatureDetails.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct

                Dim PropertyDetails As New Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Property(Me.DataContext, Me.FilterCriteiraObj.CommonVeriables, Me.Lexicon)


                DataSource.Add(Request)
                DataSource.Add(RequestSignatures)
                DataSource.Add(EmployeeDetails)
                DataSource.Add(EmployeeSignatureDetails)
                DataSource.Add(PropertyDetails)

                Return DataSource
            End Get
        End Property
        ''' <summary>
        ''' Joins the custom sources by name strings. Requests link to their signatures on workflow
        ''' request keys, and the employee and signee sources link to signatures and requests on
        ''' employee keys. Property links to requests on cluster and property code, so every request
        ''' row finds the single property row of its scope.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim RelationList As New List(Of CustomReport.DataSource.Base.Relation)
                RelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "SalaryAdvanceRequest",
                                                         .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns,
                                                         .ChildName = "RequestSignatures",
                                                         .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
                RelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature",
                                                         .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                                         .ChildName = "RequestSignatures",
                                                         .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                RelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee",
                                                         .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                                         .ChildName = "SalaryAdvanceRequest",
                                                         .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                RelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature",
                                                        .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns,
                                                        .ChildName = "SalaryAdvanceRequest",
                                                         .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                RelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "SalaryAdvanceRequest",
                                                         .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns,
                                                         .ChildName = "RequestSignatures",
                                                         .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})

                ' Property rows are matched by both columns together; matching on PropertyCode
                ' alone could join rows from another cluster that shares the same code.
                RelationList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "PropertyView",
                                                         .ParentColumns = {"ClusterCode", "PropertyCode"},
                                                         .ChildName = "SalaryAdvanceRequest",
                                                         .ChildColumns = {"ClusterCode", "PropertyCode"}})
                Return RelationList
            End Get
        End Property

        ''' <summary>
        ''' Fixed count of records for the design view of this report.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                Return 2
            End Get
        End Property
    End Class
End Namespace
