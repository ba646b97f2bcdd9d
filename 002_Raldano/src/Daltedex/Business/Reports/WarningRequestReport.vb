' Produces the data for the workflow warning-request report in two forms. getDatasource rebuilds
' the Requests rows from WFRequestEntitiesByType through FillWarningRequestDetails. It returns
' them with custom fields, request signatures, employee basic details and employee signature
' details, in that fixed order. For custom reports, GetCustomDatasource supplies four data
' sources, and GetCustomRelationList joins them on workflow-request or employee key columns. Both
' paths apply the same employee filters: RequestFilterView for basic details, and its union with
' SigneeFilterView for signatures.
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.Transactions
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.HR
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource


Namespace Daltedex.Business.Reports
    Public Class WarningRequestReport
        Inherits WFRequestReportBase


        Public Overrides ReadOnly Property RequestType As RequestTypesEnum
            Get
                Return RequestTypesEnum.WarningRequest
            End Get
        End Property

        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub
        ''' <summary>
        ''' Only FillWarningRequestDetails fills this list, and it appends, so calling it twice
        ''' without the reset in getDatasource would duplicate rows.
        ''' </summary>
        Private Property Requests As New List(Of Views.BuiltIn.Workflow.WarningRequest)

        Private Property RequestCustomFields As New List(Of CustomField)

        ''' <summary>
        ''' The order of the Add calls fixes the positions of the returned lists: 0 warning rows, 1
        ''' custom fields, 2 request signatures, 3 employee basic details, 4 employee signature
        ''' details.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters stop the report before any data is read.
            If Not ValidFilters Then Throw New Entities.Extensions.ReportException()
            Dim result As List(Of System.Collections.IEnumerable) = New List(Of System.Collections.IEnumerable)
            ' Requests starts from an empty list on each call, so rows are built afresh.
            Requests = New List(Of Views.BuiltIn.Workflow.WarningRequest)
            FillWarningRequestDetails()
            result.Add(Requests)
            result.Add(RequestCustomFields)
            result.Add(RequestSignatures)
            ' Each of these two calls loads employees and occupations again; they share nothing
            ' with each other or with the request rows.
            result.Add(GetEmployeeBasicDetailsDataSource)
            result.Add(GetEmployeeSignatureDetailsDataSource)
            Return result
        End Function
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' Turns each workflow request into one report row. The entity's FillDetails parses the
        ''' request details, and the keys are copied from the request. The type name, reason name
        ''' and warning description are then looked up by code. A lookup that finds nothing leaves
        ''' that field unset, and the row is still added.
        ''' </summary>
        Public Sub FillWarningRequestDetails()
            For Each wQ In WFRequestEntitiesByType
                Dim WarningRequestEntity As New Entities.Extensions.WFRequests.WarningRequest
                WarningRequestEntity.FillDetails(wQ.RequestDetails)
                Dim NewWarningRequest As New Views.BuiltIn.Workflow.WarningRequest
                NewWarningRequest.ClusterCode = wQ.ClusterCode
                NewWarningRequest.PropertyCode = wQ.PropertyCode
                ' CInt converts the ID to Integer; a value outside the Integer range raises an
                ' OverflowException.
                NewWarningRequest.RequestID = CInt(wQ.RequestID)
                NewWarningRequest.EmployeeNumber = wQ.EmployeeNumber
                NewWarningRequest.Description = WarningRequestEntity.Description
                NewWarningRequest.WarningDate = WarningRequestEntity.WarningDate
                NewWarningRequest.WarningTypeCode = WarningRequestEntity.WarningTypeCode
                NewWarningRequest.WarningReasonCode = WarningRequestEntity.WarningReasonCode
                ' Blank or whitespace codes skip the lookup, so the name fields stay unset instead
                ' of being queried with an empty code.
                If Not String.IsNullOrWhiteSpace(WarningRequestEntity.WarningTypeCode) Then
                    Dim warningType = ST.GetWarningType(wQ.ClusterCode, wQ.PropertyCode, WarningRequestEntity.WarningTypeCode)
                    If warningType IsNot Nothing Then
                        NewWarningRequest.WarningTypeName = warningType.WarningTypeName
                        NewWarningRequest.WarningTypeNameAlternate = warningType.WarningTypeNameAlternate
                    End If
                End If
                If Not String.IsNullOrWhiteSpace(WarningRequestEntity.WarningReasonCode) Then
                    Dim warningReason = ST.GetWarningReason(wQ.ClusterCode, wQ.PropertyCode, WarningRequestEntity.WarningReasonCode)
                    If warningReason IsNot Nothing Then
                        NewWarningRequest.WarningReasonName = warningReason.WarningReasonName
                        NewWarningRequest.WarningReasonNameAlternate = warningReason.WarningReasonNameAlternate
                    End If
                End If
                ' Matches the employee's warning record on date, workflow request ID, type code
                ' and reason code together. SingleOrDefault gives Nothing when none match and
                ' throws InvalidOperationException when two or more match on all four.
                Dim EmpWarning = HR.GetEmployeeWarningsView(wQ.ClusterCode, wQ.PropertyCode, wQ.EmployeeNumber).
                    Where(Function(x) x.WarningDate = WarningRequestEntity.WarningDate AndAlso x.WFRequestID = wQ.RequestID AndAlso
                x.WarningTypeCode = WarningRequestEntity.WarningTypeCode AndAlso x.WarningReasonCode = WarningRequestEntity.WarningReasonCode).SingleOrDefault
                If EmpWarning IsNot Nothing Then
                    NewWarningRequest.WarningDescription = EmpWarning.WarningDescription
                End If
                Requests.Add(NewWarningRequest)

            Next
        End Sub

        ''' <summary>
        ''' Loads employees from HR.GetEmployees, passing True as the third argument.
        ''' GetEmployeeBasicDetails combines them with occupations and grades and narrows them to
        ''' RequestFilterView. ToList gives the concrete list that ApplyThreeLevelAdminUnitView
        ''' receives before it is returned.
        ''' </summary>
        Public Function GetEmployeeBasicDetailsDataSource() As List(Of Employee)
            Dim employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim OccupationEntities = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim GradeEntities = ST.GetGrades(ClusterCode, PropertyCode)
            Dim Employees_ = FunctionsModule.GetEmployeeBasicDetails(employees, OccupationEntities, GradeEntities, RequestFilterView)

            Dim Employees2 = Employees_.ToList

            FunctionsModule.ApplyThreeLevelAdminUnitView(Of Employee)(ST, ClusterCode, PropertyCode, Employees2)
            Return Employees2
        End Function

        Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)

            Dim employees = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim OccupationEntities = ST.GetOccupations(ClusterCode, PropertyCode)
            ' Signatures cover employees in either the request filter or the signee filter.
            ' Distinct drops entries that appear in both, so such an employee is listed once.
            Dim rt = FunctionsModule.GetEmployeeSignature(employees, OccupationEntities, RequestFilterView.Union(SigneeFilterView).Distinct).ToList
            FunctionsModule.ApplyThreeLevelAdminUnitView(Of Views.BuiltIn.HR.EmployeeSignature)(ST, ClusterCode, PropertyCode, rt)
            Return rt
        End Function

        ''' <summary>
        ''' Returns the stored report layout for WarningRequest as bytes.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.WarningRequest)
        End Function
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.WarningRequest, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Creates an instance only to read its type name. The list therefore holds the single name
        ''' WarningRequest and follows the view class if that class is renamed.
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                Dim result As List(Of String) = New List(Of String)
                Dim obj As New Views.BuiltIn.Workflow.WarningRequest
                result.Add(obj.GetType.Name)
                Return result
            End Get
        End Property

        ''' <summary>
        ''' Mirrors getDatasource for custom reports. The two request sources are limited to
        ''' RequestIDList and basic details to RequestFilterView. Signatures use the same union with
        ''' SigneeFilterView as GetEmployeeSignatureDetailsDataSource. All four share DataContext,
        ''' the filter's CommonVeriables and Lexicon.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource As List(Of Business.Reports.CustomReport.DataSource.Base.Base)
            Get
                Dim sources As New List(Of Business.Reports.CustomReport.DataSource.Base.Base)
                Dim WFV = New CustomReport.DataSource.WFRequest.WarningRequest(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                Dim WFVS = New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                Dim basicDetailsSource = New EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                basicDetailsSource.FilterView = RequestFilterView
                Dim signatureSource = New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                signatureSource.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct
                sources.Add(WFV)
                sources.Add(WFVS)
                sources.Add(basicDetailsSource)
                sources.Add(signatureSource)

                Return sources
            End Get
        End Property
        ''' <summary>
        ''' Joins the sources by name. Signatures hang under their warning request on the
        ''' workflow-request key columns. Employee and EmployeeSignature are both parents of
        ''' WarningRequest on the employee key columns, and EmployeeSignature is also a parent of
        ''' RequestSignatures.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim result As New List(Of CustomReport.DataSource.Base.Relation)
                result.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "WarningRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
                result.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                result.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "WarningRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                result.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature", .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, .ChildName = "WarningRequest", .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})
                result.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "WarningRequest", .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, .ChildName = "RequestSignatures", .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})
                Return result
            End Get
        End Property


        ''' <summary>
        ''' A constant 1, whatever the data.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                Return 1
            End Get
        End Property
    End Class
End Namespace
