' Builds the data for the public-holiday-worked request report, in either the standard or the
' custom layout. getDatasource first checks the filters, then rebuilds the request rows from the
' workflow requests selected for this report type. It returns them with employee, signature and
' property lists in a fixed order. The custom path builds matching data source objects and the
' relations that join them on request, employee and cluster/property keys. Both paths use the same
' filter views for employee and signature data.
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports
    Public Class PublicHolidayWorkedRequestReport
        Inherits WFRequestReportBase

#Region "Property"

        Public Overrides ReadOnly Property RequestType As Constants.RequestTypesEnum

            Get
                Return Constants.RequestTypesEnum.daytouryrequest
            End Get
        End Property

        ''' <summary>
        ''' Holds the flattened report rows. FillPublicHolidayWorkedRequestDetails appends to this
        ''' list, so getDatasource replaces it before each fill.
        ''' </summary>
        Private Property Requests As New List(Of Views.BuiltIn.Workflow.PublicHolidayWorkedRequest)
        Private Property RequestCustomFields As New List(Of WFRequests.CustomField)


#End Region

#Region "Constructor"

        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub

#End Region

#Region "Function"
        ''' <summary>
        ''' Throws ReportException before loading anything when the filters are invalid. Otherwise
        ''' it returns six lists in a fixed slot order: request rows, custom fields, signatures,
        ''' employee details, signee details and the property row.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of IEnumerable)

            If Not ValidFilters Then Throw New ReportException

            Dim DataList As New List(Of IEnumerable)

            ' Starts a fresh list because the fill method only appends. Without this, a second
            ' call on the same instance would return every row twice.
            Requests = New List(Of Views.BuiltIn.Workflow.PublicHolidayWorkedRequest)
            FillPublicHolidayWorkedRequestDetails()

            DataList.Add(Requests)
            DataList.Add(RequestCustomFields)
            DataList.Add(RequestSignatures)
            DataList.Add(GetEmployeeBasicDetailsDataSource)
            DataList.Add(GetEmployeeSignatureDetailsDataSource)
            DataList.Add(GetPropertyDataSource)

            Return DataList

        End Function


        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' Flattens each request into one row per employee listed in its details. For example, a
        ''' request naming three employees gives three rows with the same RequestID, Description,
        ''' DateFrom and DateTo, each with its own employee keys. A request with no employees gives
        ''' no rows.
        ''' </summary>
        Public Sub FillPublicHolidayWorkedRequestDetails()

            For Each Request In WFRequestEntitiesByType

                Dim PublicHolidayWorkedRequest As New WFRequests.PublicHolidaysRequest

                ' The request-level Description and dates are read from this object only after it
                ' has been filled from Request.RequestDetails.
                PublicHolidayWorkedRequest.FillDetails(Request.RequestDetails)

                For Each Employee In PublicHolidayWorkedRequest.Employees

                    Dim Req As New Views.BuiltIn.Workflow.PublicHolidayWorkedRequest

                    ' Cluster and property are taken from each employee rather than from the
                    ' report filter. These per-row keys are what the employee and property
                    ' relations in the custom path match against.
                    Req.ClusterCode = Employee.EmployeeCluster
                    Req.PropertyCode = Employee.EmployeeProperty
                    Req.EmployeeNumber = Employee.EmployeeNumber
                    Req.RequestID = Request.RequestID
                    Req.Description = PublicHolidayWorkedRequest.Description
                    Req.DateFrom = PublicHolidayWorkedRequest.DateFrom
                    Req.DateTo = PublicHolidayWorkedRequest.DateTo

                    Requests.Add(Req)

                Next

            Next

        End Sub


        ''' <summary>
        ''' Loads employees, occupations and grades for the current cluster and property. It narrows
        ''' them with GetFilterView(True) and materializes the result with ToList. The admin-unit
        ''' step then works on that loaded list, not on a query.
        ''' </summary>
        Public Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)

            Dim Employees As IQueryable(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Entities.Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim Grades As IQueryable(Of Entities.Grade) = ST.GetGrades(ClusterCode, PropertyCode)
            Dim EmpBasicDetails = FunctionsModule.GetEmployeeBasicDetails(Employees,
                                        Occupations, Grades, GetFilterView(True)).ToList()

            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmpBasicDetails)

            Return EmpBasicDetails

        End Function

        ''' <summary>
        ''' Signature rows cover both request employees and signees. Distinct over the union keeps
        ''' an employee who is in both views from being listed twice.
        ''' </summary>
        Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)

            Dim Employees As IQueryable(Of Entities.Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim Occupations As IQueryable(Of Entities.Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim EmpSignatureDetails = FunctionsModule.GetEmployeeSignature(Employees, Occupations,
                                        RequestFilterView.Union(SigneeFilterView).Distinct).ToList()

            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, EmpSignatureDetails)

            Return EmpSignatureDetails

        End Function

        ''' <summary>
        ''' Always returns a list with exactly one element. When the property is not found, that
        ''' element is a new Property with only default values, so the report still receives a
        ''' property row.
        ''' </summary>
        Public Function GetPropertyDataSource() As List(Of Views.BuiltIn.General.Property)

            Dim CurrentProperty = ST.GetProperty(ClusterCode, PropertyCode)

            Dim Result As New Views.BuiltIn.General.Property

            If Not CurrentProperty Is Nothing Then

                Result.ClusterCode = CurrentProperty.ClusterCode
                Result.PropertyCode = CurrentProperty.PropertyCode
                Result.PropertyName = CurrentProperty.PropertyName
                Result.PropertyNameAlternate = CurrentProperty.PropertyNameAlternate
                Result.PropertyPOBox = CurrentProperty.PropertyPOBox
                Result.PropertyPhone = CurrentProperty.PropertyPhone
                Result.PropertyMobile = CurrentProperty.PropertyMobile
                Result.PropertyAddress = CurrentProperty.PropertyAddress
                Result.PropertyAddressAlternate = CurrentProperty.PropertyAddressAlternate
                Result.SocialSecurityPropertyNumber = CurrentProperty.SocialSecurityPropertyNumber
                Result.SocialSecurityPropertyName = CurrentProperty.SocialSecurityPropertyName
                Result.PropertyIncomeTaxNumber = CurrentProperty.PropertyIncomeTaxNumber
            End If

            Dim ResultList As New List(Of Views.BuiltIn.General.Property)
            ResultList.Add(Result)

            Return ResultList
        End Function

        ''' <summary>
        ''' Supplies the stored report layout as bytes for this report's enum value.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Global.Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.PublicHolidayWorkedRequest)
        End Function

#End Region

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' Builds the main title from the report enum alone, with no detail part appended.
                Return GetReportMainTitle(ReportEnum.PublicHolidayWorkedRequest, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Names only the request view type's data set, taken from the runtime type name of a new
        ''' instance.
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                Dim ListOfDataSet As New List(Of String)
                ListOfDataSet.Add((New Views.BuiltIn.Workflow.PublicHolidayWorkedRequest).GetType.Name)
                Return ListOfDataSet
            End Get
        End Property

        ''' <summary>
        ''' Mirrors the standard data sources for the custom report. Request and signature sources
        ''' are limited to RequestIDList. The employee and signee sources get the same filter views
        ''' as GetEmployeeBasicDetailsDataSource and GetEmployeeSignatureDetailsDataSource, so both
        ''' paths select the same people.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim DataSources As New List(Of CustomReport.DataSource.Base.Base)

                Dim PublicHolidayWorkedRequest As New CustomReport.DataSource.WFRequest.PublicHolidayWorkedRequest(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList),
                    RequestSignature As New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList),
                EmployeeBasicDetails As New CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

                EmployeeBasicDetails.FilterView = GetFilterView(True)

                Dim EmployeeSignature As New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

                EmployeeSignature.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct

                Dim Property_ As New CustomReport.DataSource.Property(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

                DataSources.Add(PublicHolidayWorkedRequest)
                DataSources.Add(RequestSignature)
                DataSources.Add(EmployeeBasicDetails)
                DataSources.Add(EmployeeSignature)
                DataSources.Add(Property_)

                Return DataSources

            End Get
        End Property

        ''' <summary>
        ''' Relations are given by data source name. Request-to-signature links use the workflow
        ''' request key columns. Employee and signee links use the employee key columns. The
        ''' property view joins on ClusterCode and PropertyCode only.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim RelationList As New List(Of CustomReport.DataSource.Base.Relation)

                RelationList.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "PublicHolidayWorkedRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
                RelationList.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "EmployeeSignature", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                RelationList.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "PublicHolidayWorkedRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                ' Uses the ClusterCode and PropertyCode set on each request row. Rows for
                ' employees of different properties therefore join to their own property, if
                ' present.
                RelationList.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "PropertyView", .ParentColumns = {"ClusterCode", "PropertyCode"}, .ChildName = "PublicHolidayWorkedRequest", .ChildColumns = {"ClusterCode", "PropertyCode"}})
                RelationList.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "EmployeeSignature", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "PublicHolidayWorkedRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

                RelationList.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "PublicHolidayWorkedRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})

                Return RelationList

            End Get
        End Property


        Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                Return 5
            End Get
        End Property

    End Class

End Namespace
