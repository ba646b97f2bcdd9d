' Builds the custom-request workflow report on top of WFRequestReportBase. getDatasource checks
' the filters, resets Requests, then FillCustomRequestDetails turns each entity from
' WFRequestEntitiesByType into a CustomRequest view row, and that list is returned as the single
' data source. LoadReport, the title properties and DataSetNames supply the layout, the titles and
' the data set name. For the custom-report path, GetCustomDatasource builds two sources over the
' same request ID list, and GetCustomRelationList links them on the workflow request key columns.
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    Public Class CustomRequestReport
        Inherits WFRequestReportBase

#Region "Constructor"
        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
#End Region

#Region "Fields"
        ''' <summary>
        ''' Fixes the request type to CustomRequest and the filter mode to HR for the base report.
        ''' </summary>
        Public Overrides ReadOnly Property RequestType As Entities.Extensions.Constants.RequestTypesEnum
            Get
                Return Constants.RequestTypesEnum.CustomRequest
            End Get
        End Property
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
        Private Property Requests As New List(Of Views.BuiltIn.Workflow.CustomRequest)
        Private Property RequestCustomFields As New List(Of CustomField)
#End Region

#Region "Functions"
        Public Overrides Function getDatasource() As List(Of Collections.IEnumerable)
            ' Invalid filters raise ReportException before any row is built.
            If Not ValidFilters Then
                Throw New ReportException
            End If
            Dim Result As New List(Of Collections.IEnumerable)
            ' Requests starts from an empty list on each call, so rows are built afresh.
            Requests = New List(Of Views.BuiltIn.Workflow.CustomRequest)
            FillCustomRequestDetails()
            ' Result holds one element, the Requests list, just as DataSetNames lists one name.
            Result.Add(Requests)
            Return Result
        End Function

        ''' <summary>
        ''' Appends to Requests without clearing it, so a call outside getDatasource adds rows after
        ''' any already there.
        ''' </summary>
        Public Sub FillCustomRequestDetails()
            ' Each entity gives exactly one row, with cluster, property, employee number and
            ' request ID copied across.
            For Each item In WFRequestEntitiesByType
                Dim CustomeRequest As New Entities.Extensions.WFRequests.CustomeRequest(item.RequestTypeID.ToString)
                CustomeRequest.FillDetails(item.RequestDetails)
                Dim CustomRequest As New Views.BuiltIn.Workflow.CustomRequest
                CustomRequest.ClusterCode = item.ClusterCode
                CustomRequest.PropertyCode = item.PropertyCode
                CustomRequest.EmployeeNumber = item.EmployeeNumber
                ' CInt fails with an exception instead of truncating when RequestID cannot fit in
                ' an Integer.
                CustomRequest.RequestID = CInt(item.RequestID)
                Requests.Add(CustomRequest)
            Next
        End Sub

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.CustomRequest)
        End Function

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The main title uses no detail part, so it carries only the report's own title.
                Return CStr(GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.CustomRequest, MainTitleDetailPartEnum.None))
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' The report has no first subtitle.
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                Dim Result As New List(Of String)
                Dim CustomRequest As New Views.BuiltIn.Workflow.CustomRequest()
                ' The name comes from a throwaway instance's runtime type, so it reads
                ' "CustomRequest" and follows any rename of the view class.
                Result.Add(CustomRequest.GetType.Name)
                Return Result
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomDatasource As List(Of Bayan.Business.Reports.CustomReport.DataSource.Base.Base)
            Get
                Dim Result As New List(Of Bayan.Business.Reports.CustomReport.DataSource.Base.Base)
                ' Both sources get the same DataContext, common variables, Lexicon and
                ' RequestIDList, so they cover the same set of requests.
                Dim CustomRequest As New CustomReport.DataSource.WFRequest.CustomRequest(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                Dim CustomRequestDetails As New CustomReport.DataSource.WFRequest.CustomRequestDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                ' Only the details source is given RequestFilterView.
                CustomRequestDetails.FilterView = RequestFilterView
                Result.Add(CustomRequest)
                Result.Add(CustomRequestDetails)
                Return Result
            End Get
        End Property
        Protected Overrides ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim Result As New List(Of CustomReport.DataSource.Base.Relation)
                ' CustomRequestDetails is the parent and CustomRequest the child, and both sides
                ' join on the same workflow request key columns.
                Result.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "CustomRequestDetails", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "CustomRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
                Return Result
            End Get
        End Property
#End Region
    End Class
End Namespace
