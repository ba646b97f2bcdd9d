' Builds the data for the loan request report by collecting loan requests, their custom fields and
' signatures, and employee basic and signature details. The employee rows are filtered by the
' report's request and signee filter views and then passed through the three-level admin unit
' view. getDatasource rejects invalid filters and returns these collections in a fixed order. The
' custom-report members return matching data source objects and the relations that join them by
' request key or employee key. Loan types are fetched once and kept for later reads.
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports
    Partial Public Class LoanRequestReport
        Inherits WFRequestReportBase

        ''' <summary>
        ''' Identifies this report to its base class as working on loan requests.
        ''' </summary>
        Public Overrides ReadOnly Property RequestType As Entities.Extensions.Constants.RequestTypesEnum
            Get
                Return Entities.Extensions.Constants.RequestTypesEnum.Loan
            End Get
        End Property

#Region "Properties"
        ''' <summary>
        ''' Loan requests
        ''' </summary>
        Private Property Requests As New List(Of LoanRequest)

        Private Property RequestCustomFields As New List(Of Entities.Extensions.WFRequests.CustomField)
#End Region

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)

        End Sub

        ''' <summary>
        ''' Get data source of report
        ''' </summary>
        ''' <returns>Cashed list of lists of datasource</returns>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Validation comes before any loading, so invalid filters throw a ReportException and
            ' no queries run.
            If (Not ValidFilters) Then
                Throw New Raldano.Daltedex.Entities.Extensions.ReportException
            End If
            Dim DataSourceList = New List(Of System.Collections.IEnumerable)
            ' Called before the lists are collected, so any loading it does is finished before
            ' they are returned.
            FillLoanRequestDetails()
            ' The report reads the collections by position: requests, custom fields, signatures,
            ' employee basic details, then employee signature details.
            DataSourceList.Add(Requests)
            DataSourceList.Add(RequestCustomFields)
            DataSourceList.Add(RequestSignatures)
            DataSourceList.Add(GetEmployeeBasicDetailsDataSource)
            DataSourceList.Add(GetEmployeeSignatureDetailsDataSource)
            Return DataSourceList
        End Function

        Private _LoanTypes As List(Of Entities.LoanType)
        Public ReadOnly Property LoanTypes As List(Of Entities.LoanType)
            Get
                ' Lazy cache: the first read queries ST with the current ClusterCode and
                ' PropertyCode, and later reads return the same list even if those codes change.
                If _LoanTypes Is Nothing Then
                    _LoanTypes = ST.GetLoanTypes(ClusterCode, PropertyCode).ToList
                End If
                Return _LoanTypes
            End Get
        End Property

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)
            Dim EmployeeBasicDetails As List(Of Views.BuiltIn.HR.Employee)
            ' Employees, occupations and grades are read for the same cluster and property, so
            ' GetEmployeeBasicDetails combines data from one scope only.
            Dim employeeLoan = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim occupationLoan = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim GradeLoan = ST.GetGrades(ClusterCode, PropertyCode)

            'Employee basic details in loan
            EmployeeBasicDetails = FunctionsModule.GetEmployeeBasicDetails(employeeLoan, occupationLoan, GradeLoan, Me.RequestFilterView).ToList

            ' The admin unit view is applied after the request filter, so it works only on the
            ' employees that remain.
            ApplyThreeLevelAdminUnitView(Of Views.BuiltIn.HR.Employee)(Me.ST, ClusterCode, PropertyCode, EmployeeBasicDetails)
            Return EmployeeBasicDetails
        End Function
        Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)
            Dim signatureLoan = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim occupationLoan = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim EmployeeSignatureDetails As List(Of Views.BuiltIn.HR.EmployeeSignature)
            ' Signature rows cover both requesters and signees: request filter A,B plus signee
            ' filter B,C gives the filter A,B,C, with B once.
            EmployeeSignatureDetails = FunctionsModule.GetEmployeeSignature(signatureLoan, occupationLoan, RequestFilterView.Union(SigneeFilterView).Distinct).ToList
            ApplyThreeLevelAdminUnitView(Of Views.BuiltIn.HR.EmployeeSignature)(Me.ST, ClusterCode, PropertyCode, EmployeeSignatureDetails)
            Return EmployeeSignatureDetails
        End Function

        ''' <summary>
        ''' The layout and the main title both use StmLoan, so they stay paired.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.StmLoan)
        End Function

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.StmLoan, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' Returning Nothing means the report has no first subtitle.
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                Dim NameList = New List(Of String)
                ' A new LoanRequest is created only to read its type name, so the single data set
                ' name is "LoanRequest".
                NameList.Add((New LoanRequest).GetType.Name)
                Return NameList
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomDatasource As System.Collections.Generic.List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim Result = New List(Of CustomReport.DataSource.Base.Base)
                ' Every data source shares DataContext, CommonVeriables and Lexicon. The two
                ' request sources also take RequestIDList, which limits them to the selected
                ' requests.
                Dim ServiceDataSource = New CustomReport.DataSource.WFRequest.Loan(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                Dim SignatureServiceDataSource = New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                Dim EmployeeBasicDetails = New CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                ' The employee sources get no request IDs, so they are limited by filter views
                ' instead. This mirrors GetEmployeeBasicDetailsDataSource and
                ' GetEmployeeSignatureDetailsDataSource.
                EmployeeBasicDetails.FilterView = RequestFilterView
                Dim EmployeeSignature = New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                EmployeeSignature.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct

                Result.Add(ServiceDataSource)
                Result.Add(SignatureServiceDataSource)
                Result.Add(EmployeeBasicDetails)
                Result.Add(EmployeeSignature)


                Return Result
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomRelationList As System.Collections.Generic.List(Of Relation)
            Get
                Dim Result = New List(Of Relation)

                ' Parent and child names must match the data source names, because relations join
                ' on those names. This one links each loan request to its signatures by the
                ' workflow request key.
                Result.Add(New Relation With {.ParentName = "LoanRequest",
                            .ParentColumns = Relation.GetWFRequestKeyColumns,
                            .ChildName = "RequestSignatures",
                            .ChildColumns = Relation.GetWFRequestKeyColumns})

                ' EmployeeSignature rows are joined to signatures by employee key, so each
                ' signature can show the signer's details.
                Result.Add(New Relation With {.ParentName = "EmployeeSignature",
                            .ParentColumns = Relation.GetEmployeeKeyColumns,
                            .ChildName = "RequestSignatures",
                            .ChildColumns = Relation.GetEmployeeKeyColumns})

                ' The employee key joins each loan request to its requester's basic details.
                Result.Add(New Relation With {.ParentName = "Employee",
                            .ParentColumns = Relation.GetEmployeeKeyColumns,
                            .ChildName = "LoanRequest",
                            .ChildColumns = Relation.GetEmployeeKeyColumns})

                Result.Add(New Relation With {.ParentName = "EmployeeSignature",
                            .ParentColumns = Relation.GetEmployeeKeyColumns,
                            .ChildName = "LoanRequest",
                            .ChildColumns = Relation.GetEmployeeKeyColumns})

                Result.Add(New Relation With {.ParentName = "LoanRequest",
                            .ParentColumns = Relation.GetWFRequestKeyColumns,
                            .ChildName = "RequestSignatures",
                            .ChildColumns = Relation.GetWFRequestKeyColumns})

                Return Result
            End Get
        End Property
    End Class
End Namespace
