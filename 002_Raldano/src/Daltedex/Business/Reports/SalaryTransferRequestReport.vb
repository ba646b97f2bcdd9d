' Builds the data behind the salary transfer request report. Each workflow request of this type is
' flattened into one row per transfer detail, and each row pairs the previous and new bank data
' with bank and branch names looked up through ST. getDatasource is the entry point: it checks
' filters, resets Requests, fills it through FillSalaryTransferRequestDetails, then returns that
' list alongside custom fields, signatures, employee, signee and property lists. The custom report
' path instead supplies data source objects through GetCustomDatasource and joins them by name and
' key columns through GetCustomRelationList.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Reports
Imports System.Collections
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource
Imports Raldano.Daltedex.Business.Reports.CustomReport
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Business.Reports.Views

Namespace Daltedex.Business.Reports
    Public Class SalaryTransferRequestReport
        Inherits WFRequestReportBase

#Region "Private Properties"
        ''' <summary>
        ''' Holds the flattened report rows, one per transfer detail rather than one per request;
        ''' getDatasource replaces it with a fresh list on every call before filling.
        ''' </summary>
        Private Property Requests As List(Of Views.BuiltIn.Workflow.SalaryTransferRequest) = New List(Of Views.BuiltIn.Workflow.SalaryTransferRequest)()
        Private Property RequestCustomFields As List(Of WFRequests.CustomField) = New List(Of WFRequests.CustomField)()
#End Region
        Public Overrides ReadOnly Property RequestType() As Constants.RequestTypesEnum
            Get
                Return Constants.RequestTypesEnum.SalaryTransferRequest
            End Get
        End Property
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
        Public Overrides Function getDatasource() As List(Of IEnumerable)
            ' Filter validation runs before any query, so an invalid filter set raises
            ' ReportException and no partial lists are built.
            If ValidFilters() = False Then Throw New ReportException
            Dim DataSources = New List(Of IEnumerable)
            ' FillSalaryTransferRequestDetails only appends, so without this reset a second
            ' getDatasource call on the same instance would return every row twice.
            Requests = New List(Of Views.BuiltIn.Workflow.SalaryTransferRequest)
            FillSalaryTransferRequestDetails()
            ' The order of these six additions fixes each list's position in the result: requests,
            ' custom fields, signatures, requester details, requester and signee signatures, then
            ' the single property row.
            DataSources.Add(Requests)
            DataSources.Add(RequestCustomFields)
            DataSources.Add(RequestSignatures)
            DataSources.Add(GetEmployeeBasicDetailsDataSource)
            DataSources.Add(GetEmployeeSignatureDetailsDataSource)
            DataSources.Add(GetPropertyDataSource)
            Return DataSources
        End Function
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
#Region "FillRequests"
        ''' <summary>
        ''' Appends rows to Requests without clearing it. For example, a request whose details hold
        ''' two transfer entries yields two rows sharing ClusterCode, PropertyCode, EmployeeNumber,
        ''' RequestID, RequestDate and Description but carrying different account data; a request
        ''' with no entries yields no row.
        ''' </summary>
        Public Sub FillSalaryTransferRequestDetails()
            For Each req In WFRequestEntitiesByType
                Dim newreq As New Extensions.WFRequests.SalaryTransferRequest()
                ' FillDetails parses the stored RequestDetails into the extension object, and its
                ' SalaryTransferDetails collection drives the inner loop below.
                newreq.FillDetails(req.RequestDetails)
                For Each subreq In newreq.SalaryTransferDetails
                    Dim request As New Views.BuiltIn.Workflow.SalaryTransferRequest()
                    request.ClusterCode = req.ClusterCode
                    request.PropertyCode = req.PropertyCode
                    request.EmployeeNumber = req.EmployeeNumber
                    request.RequestID = req.RequestID
                    request.RequestDate = req.RequestDate
                    request.Description = newreq.Description
                    ' The transfer type code of the row is taken from the detail's State value.
                    request.TransferTypeCode = subreq.State
                    request.PreviousAccountNumber = subreq.OriginalAccountNumber
                    request.PreviousBeneficiaryName = subreq.OriginalBeneficiary
                    request.PreviousIBAN = subreq.OriginalIBAN
                    request.PreviousSwiftCode = subreq.OriginalSwiftCode
                    ' A missing original amount becomes 0, so the row never carries Nothing here;
                    ' an OriginalTransferAmount of Nothing is reported as 0, while any other value
                    ' is kept as is.
                    request.PreviousTransferAmount = If(subreq.OriginalTransferAmount Is Nothing, 0, subreq.OriginalTransferAmount)
                    request.PreviousBankCode = subreq.OriginalBank
                    ' The name lookup is skipped for a null or empty bank code, and when the
                    ' lookup returns Nothing the name fields stay unset while the code is still
                    ' copied. The lookup uses the report's ClusterCode and PropertyCode, not those
                    ' of the request being read.
                    If (Not String.IsNullOrEmpty(subreq.OriginalBank)) Then
                        Dim bank As Bank = ST.GetBank(ClusterCode, PropertyCode, request.PreviousBankCode)
                        If (bank IsNot Nothing) Then
                            request.PreviousBankName = bank.BankName
                            request.PreviousBankNameAlternate = bank.BankNameAlternate
                        End If
                    End If
                    ' Branch names follow the same pattern as bank names: the code is always
                    ' copied, and names are filled only when the code is non-empty and ST finds a
                    ' branch.
                    request.PreviousBankBranchCode = subreq.OriginalBankBranch
                    If (Not String.IsNullOrEmpty(subreq.OriginalBankBranch)) Then
                        Dim BankBranch As BankBranch = ST.GetBankBranch(ClusterCode, PropertyCode, request.PreviousBankBranchCode)
                        If (BankBranch IsNot Nothing) Then
                            request.PreviousBankBranchName = BankBranch.BankBranchName
                            request.PreviousBankBranchNameAlternate = BankBranch.BankBranchNameAlternate
                        End If
                    End If
                    ' The new side mirrors the previous side field by field, with the same 0
                    ' fallback for a missing amount and the same guarded bank and branch lookups.
                    request.NewAccountNumber = subreq.AccountNumber
                    request.NewBeneficiaryName = subreq.Beneficiary
                    request.NewIBAN = subreq.IBAN
                    request.NewSwiftCode = subreq.SwiftCode
                    request.NewTransferAmount = If(subreq.TransferAmount Is Nothing, 0, subreq.TransferAmount)
                    request.NewBankCode = subreq.Bank
                    If (Not String.IsNullOrEmpty(subreq.Bank)) Then
                        Dim bank As Bank = ST.GetBank(ClusterCode, PropertyCode, request.NewBankCode)
                        If (bank IsNot Nothing) Then
                            request.NewBankName = bank.BankName
                            request.NewBankNameAlternate = bank.BankNameAlternate
                        End If
                    End If
                    request.NewBankBranchCode = subreq.BankBranch
                    If (Not String.IsNullOrEmpty(subreq.BankBranch)) Then
                        Dim BankBranch As BankBranch = ST.GetBankBranch(ClusterCode, PropertyCode, request.NewBankBranchCode)
                        If (BankBranch IsNot Nothing) Then
                            request.NewBankBranchName = BankBranch.BankBranchName
                            request.NewBankBranchNameAlternate = BankBranch.BankBranchNameAlternate
                        End If
                    End If
                    Requests.Add(request)
                Next
            Next
        End Sub
#End Region
        ''' <summary>
        ''' Composes queries for employees, occupations and grades within the report's cluster and
        ''' property, restricts them to RequestFilterView inside GetEmployeeBasicDetails, and
        ''' materialises the result before the admin unit view is applied to that same list.
        ''' </summary>
        Public Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)
            Dim QueryEmployees As IQueryable(Of Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim QueryOccupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            Dim QueryGrades As IQueryable(Of Grade) = ST.GetGrades(ClusterCode, PropertyCode)
            Dim List As List(Of Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetails(QueryEmployees, QueryOccupations, QueryGrades, RequestFilterView).ToList
            ' Receives the list that is then returned, so whatever ApplyThreeLevelAdminUnitView
            ' sets on its items reaches the report.
            ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, List)
            Return List
        End Function
        Public Function GetEmployeeSignatureDetailsDataSource() As List(Of Views.BuiltIn.HR.EmployeeSignature)
            Dim QueryEmployees As IQueryable(Of Employee) = HR.GetEmployees(ClusterCode, PropertyCode, True)
            Dim QueryOccupations As IQueryable(Of Occupation) = ST.GetOccupations(ClusterCode, PropertyCode)
            ' The filter is the union of requesters and signees, so signature rows exist for both;
            ' an employee who is both appears only once after Distinct.
            Dim List As List(Of Views.BuiltIn.HR.EmployeeSignature) = GetEmployeeSignature(QueryEmployees, QueryOccupations, (RequestFilterView.Union(SigneeFilterView).Distinct)).ToList
            ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, List)
            Return List
        End Function
        ''' <summary>
        ''' Always returns a list with exactly one element. If ST finds no property, that element is
        ''' a blank Property view with unset fields, so the report still receives one row.
        ''' </summary>
        Public Function GetPropertyDataSource() As List(Of Views.BuiltIn.General.Property)
            Dim SelectedProperty As Entities.Property = ST.GetProperty(ClusterCode, PropertyCode)
            Dim v As New Views.BuiltIn.General.Property
            If SelectedProperty IsNot Nothing Then
                v.ClusterCode = SelectedProperty.ClusterCode
                v.PropertyCode = SelectedProperty.PropertyCode
                v.PropertyName = SelectedProperty.PropertyName
                v.PropertyNameAlternate = SelectedProperty.PropertyNameAlternate
                v.PropertyPOBox = SelectedProperty.PropertyPOBox
                v.PropertyPhone = SelectedProperty.PropertyPhone
                v.PropertyMobile = SelectedProperty.PropertyMobile
                v.PropertyAddress = SelectedProperty.PropertyAddress
                v.PropertyAddressAlternate = SelectedProperty.PropertyAddressAlternate
                v.SocialSecurityPropertyNumber = SelectedProperty.SocialSecurityPropertyNumber
                v.SocialSecurityPropertyName = SelectedProperty.SocialSecurityPropertyName
                v.PropertyIncomeTaxNumber = SelectedProperty.PropertyIncomeTaxNumber
            End If
            Dim List As New List(Of Views.BuiltIn.General.Property)
            List.Add(v)
            Return List
        End Function
        Public Overrides Function LoadReport() As Byte()
            ' Returns the stored report definition for the salary transfer request report as
            ' bytes.
            Return Raldano.Daltedex.Reports.Functions.GetReprot(ReportEnum.WorkflowRequests_SalaryTransferRequest)
        End Function
        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                Return GetReportMainTitle(ReportEnum.WorkflowRequests_SalaryTransferRequest, MainTitleDetailPartEnum.None)
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' The report has no first subtitle.
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Exposes a single data set name, taken from the runtime type name of the row view class;
        ''' the instance is created only to read that name, so renaming the class changes the name
        ''' given to the report.
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames As List(Of String)
            Get
                Dim DataSetNameList As New List(Of String)
                Dim SignatureList As New Views.BuiltIn.Workflow.SalaryTransferRequest
                DataSetNameList.Add(SignatureList.GetType.Name)
                Return DataSetNameList
            End Get
        End Property
        ''' <summary>
        ''' Builds five custom data sources in a fixed order. The request and signature sources are
        ''' scoped by RequestIDList, while the employee and signee sources reuse the same filter
        ''' views as GetEmployeeBasicDetailsDataSource and GetEmployeeSignatureDetailsDataSource, so
        ''' both report paths select the same employees.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomDatasource() As List(Of DataSource.Base.Base)
            Get
                Dim lst As New List(Of DataSource.Base.Base)
                Dim custom As New CustomReport.DataSource.WFRequest.SalaryTransferRequest(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
                Dim customsig As New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)


                Dim EmployeeBasicDetails = New CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                EmployeeBasicDetails.FilterView = RequestFilterView
                Dim employeeSignature = New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
                ' Signee rows cover both requesters and signers, with duplicates removed, matching
                ' the non-custom signature list.
                employeeSignature.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct
                Dim PropertyView = New CustomReport.DataSource.Property(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

                lst.Add(custom)
                lst.Add(customsig)
                lst.Add(EmployeeBasicDetails)
                lst.Add(employeeSignature)
                lst.Add(PropertyView)
                Return lst
            End Get
        End Property
        ''' <summary>
        ''' Relations join data sets by their string names, so each ParentName and ChildName must
        ''' match a name the custom sources produce. Requests link to signatures by workflow request
        ''' key; employees and signees link to requests, and signees to signatures, by employee key;
        ''' the property links to requests by cluster and property.
        ''' </summary>
        Protected Overrides ReadOnly Property GetCustomRelationList() As List(Of DataSource.Base.Relation)
            Get
                Dim lst As List(Of DataSource.Base.Relation) = New List(Of DataSource.Base.Relation)()
                ' Each workflow request is the parent of its signature rows, joined on the request
                ' key columns.
                lst.Add(New DataSource.Base.Relation() With
                                    {
                                    .ParentName = "SalaryTransferRequest",
                                    .ParentColumns = DataSource.Base.Relation.GetWFRequestKeyColumns,
                                    .ChildName = "RequestSignatures",
                                    .ChildColumns = DataSource.Base.Relation.GetWFRequestKeyColumns
                                    })
                ' A signee's details are the parent of the signature rows bearing that employee's
                ' key.
                lst.Add(New DataSource.Base.Relation() With
                    {
                    .ParentName = "EmployeeSignature",
                    .ParentColumns = DataSource.Base.Relation.GetEmployeeKeyColumns,
                    .ChildName = "RequestSignatures",
                    .ChildColumns = DataSource.Base.Relation.GetEmployeeKeyColumns
                    })
                ' The requester's basic details are the parent of that employee's request rows.
                lst.Add(New DataSource.Base.Relation() With
                    {
                    .ParentName = "Employee",
                    .ParentColumns = DataSource.Base.Relation.GetEmployeeKeyColumns,
                    .ChildName = "SalaryTransferRequest",
                    .ChildColumns = DataSource.Base.Relation.GetEmployeeKeyColumns
                    })

                lst.Add(New DataSource.Base.Relation() With
                    {
                    .ParentName = "EmployeeSignature",
                    .ParentColumns = DataSource.Base.Relation.GetEmployeeKeyColumns,
                    .ChildName = "SalaryTransferRequest",
                    .ChildColumns = DataSource.Base.Relation.GetEmployeeKeyColumns
                    })


                lst.Add(New DataSource.Base.Relation() With
                  {
                  .ParentName = "SalaryTransferRequest",
                  .ParentColumns = DataSource.Base.Relation.GetWFRequestKeyColumns,
                  .ChildName = "RequestSignatures",
                  .ChildColumns = DataSource.Base.Relation.GetWFRequestKeyColumns
                  })

                ' Unlike the other relations, this join lists its key columns directly, matching
                ' requests to the single property row on ClusterCode and PropertyCode.
                lst.Add(New DataSource.Base.Relation() With
       {
           .ParentName = "PropertyView",
             .ParentColumns = {"ClusterCode", "PropertyCode"},
         .ChildName = "SalaryTransferRequest",
          .ChildColumns = {"ClusterCode", "PropertyCode"}
       })
                Return lst
            End Get
        End Property
        Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
            Get
                ' Returns a fixed value of 2 to the base class for the report's design view.
                Return 2
            End Get
        End Property
    End Class

End Namespace
