' Builds the data for a vacation workflow request report. Each stored workflow request becomes one
' request row, one detail row per vacation period and a set of custom field rows. Signature,
' employee, vacation balance and ticket balance lists are added to these. getDatasource clears the
' three private lists, fills them through FillVacationRequestDetails, and returns eight lists in a
' fixed order. GetCustomDatasource and GetCustomRelationList serve a second path: they build seven
' named data-source objects and the key-column links between them.
Imports Stimulsoft.Report
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.HR
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow.Vacation
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core
Imports Raldano.Core.Extensions

Namespace Daltedex.Business.Reports
Partial Public Class VacationRequestReport : Inherits WFRequestReportBase
    ''' <summary>
    ''' Both identifiers return constants, so every instance of this class reports on vacation
    ''' requests.
    ''' </summary>
    Public Overrides ReadOnly Property RequestType As Constants.RequestTypesEnum
        Get
            Return Constants.RequestTypesEnum.VacationRequest
        End Get
    End Property

    Public Overrides ReadOnly Property ReportID As Constants.ReportType
        Get
            Return Constants.ReportType.VacationRequest
        End Get
    End Property

    Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    ''' <summary>
    ''' These lists are only meaningful after getDatasource has replaced and refilled them; their
    ''' initial empty values are discarded on each call.
    ''' </summary>
    Private Property Requests As New List(Of VacationRequest)
    Private Property RequestDetails As New List(Of VacationRequestDetails)
    Private Property RequestCustomFields As New List(Of WFRequests.CustomField)

    Public Overrides Function getDatasource() As List(Of IEnumerable)
        ' Invalid filters stop the call before any data is read or any list is reset.
        If Not ValidFilters Then Throw New ReportException

        Dim DS As New List(Of IEnumerable)

        ' Must run before the lists are added below: the loop fills Requests, RequestDetails and
        ' RequestCustomFields, each started from an empty list on each call.
        Requests = New List(Of VacationRequest)
        RequestDetails = New List(Of VacationRequestDetails)
        RequestCustomFields = New List(Of WFRequests.CustomField)
        FillVacationRequestDetails()

        ' The first three lists are filled by the loop above; the other five are built from their
        ' own sources at the moment each Add runs.
        DS.Add(Requests)
        DS.Add(RequestDetails)
        DS.Add(RequestCustomFields)
        DS.Add(RequestSignatures)
        DS.Add(GetEmployeeBasicDetailsDataSource)
        DS.Add(GetEmployeeSignatureDetailsDataSource)
        DS.Add(GetEmployeeVacationCurrentBalanceDataSource)
        DS.Add(GetEmployeeTicketBalancesDataSource)

        Return DS
    End Function

    Private _VacationTypes As List(Of VacationType)
    Public ReadOnly Property VacationTypes As List(Of VacationType)
        Get
            ' The list is read once per instance and kept. It holds only types flagged
            ' UsedInWFRequests, so a detail whose type code is not among them gets no type code or
            ' name.
            If _VacationTypes Is Nothing Then _VacationTypes = ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.UsedInWFRequests).ToList
            Return _VacationTypes
        End Get
    End Property

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum

        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    ''' <summary>
    ''' For each workflow request, reads the stored details into a WFRequests.VacationRequest and
    ''' copies them into one header row and one row per vacation period. It appends to the current
    ''' lists, so getDatasource must reset them first, or a second call would duplicate rows.
    ''' </summary>
    Sub FillVacationRequestDetails()

        For Each Request In WFRequestEntitiesByType

            Dim Vacation As New WFRequests.VacationRequest

            ' Every value copied below comes from the object filled here, not from the request
            ' entity itself.
            Vacation.FillDetails(Request.RequestDetails)

            Dim NewRequest As New VacationRequest

            ' The key fields come from the request entity, so each row carries that request's own
            ' codes. The setup lookups below use the report's ClusterCode and PropertyCode
            ' instead.
            NewRequest.ClusterCode = Request.ClusterCode
            NewRequest.PropertyCode = Request.PropertyCode
            NewRequest.EmployeeNumber = Request.EmployeeNumber
            NewRequest.RequestID = Request.RequestID
            NewRequest.VacationStartDate = Vacation.VacationStartDate
            NewRequest.VacationEndDate = Vacation.VacationEndDate
            NewRequest.VacationDays = Vacation.VacationDays
            NewRequest.Description = Vacation.Description
            ' Appended on each pass, so once the loop ends this holds the custom fields of every
            ' request read.
            RequestCustomFields.AddRange(Vacation.CustomFields)

            ' Ticket setup is read again for every request. When accruals are off, all ticket
            ' fields keep their default values.
            If ST.GetTicketSetup(ClusterCode, PropertyCode).UseTicketAccruals Then

                ' An unknown class or sector code returns Nothing and leaves the name fields
                ' empty. The ticket counts below are still copied whenever accruals are on.
                Dim ty = ST.GetTicketClass(ClusterCode, PropertyCode, Vacation.TicketClass)
                If ty IsNot Nothing Then

                    NewRequest.TicketClassCode = ty.ClassCode
                    NewRequest.TicketClassName = ty.ClassName
                    NewRequest.TicketClassNameAlternate = ty.ClassNameAlternate
                End If

                Dim ts = ST.GetTicketSector(ClusterCode, PropertyCode, Vacation.TicketSector)
                If ts IsNot Nothing Then

                    NewRequest.TicketSectorCode = ts.SectorCode
                    NewRequest.TicketSectorName = ts.SectorName
                    NewRequest.TicketSectorNameAlternate = ts.SectorNameAlternate
                End If

                NewRequest.AdultTickets = Vacation.AdultTickets
                NewRequest.ChildTickets = Vacation.ChildTickets
                NewRequest.InfantTickets = Vacation.InfantTickets
            End If

            ' Advance salary appears only when the payroll setup for the report's cluster and
            ' property enables it; otherwise it keeps its default.
            If ST.GetPayrollSetup(ClusterCode, PropertyCode).UseVacationAdvancePayment Then
                NewRequest.AdvanceSalary = Vacation.AdvanceSalary
            End If


            ' Each detail repeats the header's four key fields, which is how detail rows are
            ' matched back to their request.
            For Each Details In Vacation.VacationDetails

                Dim NewDetails As New VacationRequestDetails

                NewDetails.ClusterCode = Request.ClusterCode
                NewDetails.PropertyCode = Request.PropertyCode
                NewDetails.EmployeeNumber = Request.EmployeeNumber
                NewDetails.RequestID = Request.RequestID

                ' SingleOrDefault throws if two cached vacation types share a code. With no match,
                ' the type fields stay empty while the dates and days are still filled.
                Dim vt = VacationTypes.SingleOrDefault(Function(x) x.VacationTypeCode = Details.VacationTypeCode)
                If vt IsNot Nothing Then
                    NewDetails.VacationTypeCode = vt.VacationTypeCode
                    NewDetails.VacationTypeName = vt.VacationTypeName
                    NewDetails.VacationTypeNameAlternate = vt.VacationTypeNameAlternate
                End If
                NewDetails.StartDate = Details.StartDate
                NewDetails.EndDate = Details.EndDate
                NewDetails.VacationDays = Details.VacationDays

                RequestDetails.Add(NewDetails)

            Next Details
            ' The header is added after its details, so a request with no vacation periods still
            ' yields one header row.
            Requests.Add(NewRequest)
        Next Request
    End Sub

    ''' <summary>
    ''' Employees, occupations and grades for the whole property are combined and narrowed to
    ''' RequestFilterView. The admin unit view is then applied to the resulting list.
    ''' </summary>
    Public Function GetEmployeeBasicDetailsDataSource() As List(Of Views.BuiltIn.HR.Employee)

        Dim Employees = Me.HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)
        Dim Grades = ST.GetGrades(ClusterCode, PropertyCode)

        Dim Result = FunctionsModule.GetEmployeeBasicDetails(Employees, Occupations, Grades, RequestFilterView).ToList
        ST.ApplyThreeLevelAdminUnitView(ClusterCode, PropertyCode, Result)

        Return Result
    End Function

    Public Function GetEmployeeSignatureDetailsDataSource() As List(Of EmployeeSignature)

        Dim Employees = Me.HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim Occupations = ST.GetOccupations(ClusterCode, PropertyCode)

        ' The union adds signees to the requesting employees, so people who only sign still get
        ' signature rows; Distinct keeps a person who is both from appearing twice.
        Dim Result = FunctionsModule.GetEmployeeSignature(Employees, Occupations, RequestFilterView.Union(SigneeFilterView).Distinct).ToList
        ST.ApplyThreeLevelAdminUnitView(ClusterCode, PropertyCode, Result)

        Return Result
    End Function



    ''' <summary>
    ''' Produces one row per filtered employee per age group. For example, 2 employees and 3 age
    ''' groups give 6 rows. An employee holding tickets of 2 and 1 in group A gets a balance of 3
    ''' for A.
    ''' </summary>
    Public Function GetEmployeeTicketBalancesDataSource() As List(Of Views.BuiltIn.HR.EmployeeTicketBalance)
        Dim Tickets = Me.HR.GetEmployeeTicketsByPropertyCode(ClusterCode, PropertyCode)
        Dim Employees = Me.HR.GetEmployees(ClusterCode, PropertyCode, True)
        Dim AgeGroups = Me.ST.GetAgeGroups(ClusterCode, PropertyCode)

        Dim GroupList = (From AgeGroup In AgeGroups Select AgeGroup.AgeGroupCode, AgeGroup.AgeGroupName, AgeGroup.AgeGroupNameAlternate).ToList

        ' The join keeps only ticket records whose cluster, property and employee number match an
        ' entry of RequestFilterView.
        Dim Balances = (From EmployeeTicket In Tickets
                        Join F In RequestFilterView _
                        On EmployeeTicket.ClusterCode Equals F.ClusterCode And EmployeeTicket.PropertyCode Equals F.PropertyCode And EmployeeTicket.EmployeeNumber Equals F.EmployeeNumber
                       Select EmployeeTicket.ClusterCode, EmployeeTicket.PropertyCode, EmployeeTicket.EmployeeNumber, EmployeeTicket.AgeGroupCode, EmployeeTicket.TicketCount).ToList

        Dim Col = New List(Of FilterView)(RequestFilterView)

        Dim Result = New List(Of Views.BuiltIn.HR.EmployeeTicketBalance)

        For Each FI In Col
            For Each G In GroupList

                Dim Empitem As New Views.BuiltIn.HR.EmployeeTicketBalance

                With Empitem
                    ' Every row takes the report's cluster and property codes rather than those of
                    ' the filter entry.
                    .ClusterCode = ClusterCode
                    .PropertyCode = PropertyCode
                    .EmployeeNumber = FI.EmployeeNumber
                    .AgeGroupCode = G.AgeGroupCode
                    .AgeGroupName = G.AgeGroupName
                    .AgeGroupNameAlternate = G.AgeGroupNameAlternate

                End With


                ' Matching here uses only employee number and age group; cluster and property were
                ' already fixed by the join above.
                Dim Balance = (From C In Balances
                              Where C.EmployeeNumber = FI.EmployeeNumber _
                              And C.AgeGroupCode = G.AgeGroupCode).ToList

                If Balance IsNot Nothing Then
                    ' Sum over an empty match gives 0, so an employee with no tickets in a group
                    ' still gets a row with a zero balance.
                    Empitem.CurrentBalance = Balance.Sum(Function(x) x.TicketCount)
                End If

                Result.Add(Empitem)
            Next G
        Next FI

        Return Result

    End Function


    Public Overrides Function LoadReport() As Byte()
        ' The report layout comes from the built-in vacation request report definition as raw
        ' bytes.
        Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.VacationRequest)
    End Function

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.VacationRequest, MainTitleDetailPartEnum.None)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' No first subtitle is shown for this report.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property DataSetNames As List(Of String)
        Get
            Dim Lst As New List(Of String)
            ' The instance exists only to read its type name, so the single dataset name is
            ' "VacationRequest".
            Dim req As New Views.BuiltIn.Workflow.Vacation.VacationRequest
            Lst.Add(req.GetType.Name)

            Return Lst
        End Get
    End Property

    ''' <summary>
    ''' Builds the custom-report sources with the same employee filters as the fixed path.
    ''' VacationDetails reads its rows from the Vacation source, so Vacation must be created before
    ''' it.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource() As List(Of CustomReport.DataSource.Base.Base)
        Get
            Dim Lst As New List(Of CustomReport.DataSource.Base.Base)

            ' Vacation and RequestSignatures are limited to RequestIDList; the employee-based
            ' sources are limited by the filter views set below.
            Dim Vacation = New CustomReport.DataSource.WFRequest.Vacation(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            Dim RequestSignatures = New CustomReport.DataSource.WFRequest.RequestSignatures(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, RequestIDList)
            Dim EmployeeBasicDetails = New CustomReport.DataSource.EmployeeBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)

            EmployeeBasicDetails.FilterView = RequestFilterView

            Dim VacationDetails = New CustomReport.DataSource.WFRequest.VacationDetails(DataContext)

            VacationDetails.DataSource = Vacation.RequestDetails

            Dim EmployeeSignature = New CustomReport.DataSource.EmployeeSignature(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeSignature.FilterView = RequestFilterView.Union(SigneeFilterView).Distinct

            Dim EmployeeCurrentBalance = New CustomReport.DataSource.EmployeeCurrentBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeCurrentBalance.FilterView = RequestFilterView

            Dim EmployeeTicketBalance = New CustomReport.DataSource.EmployeeTicketBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
            EmployeeTicketBalance.FilterView = RequestFilterView


            Lst.Add(Vacation)
            Lst.Add(VacationDetails)
            Lst.Add(RequestSignatures)
            Lst.Add(EmployeeBasicDetails)
            Lst.Add(EmployeeSignature)
            Lst.Add(EmployeeCurrentBalance)
            Lst.Add(EmployeeTicketBalance)

            Return Lst
        End Get
    End Property

    ''' <summary>
    ''' Parent and child names must match the names of the data sources built in
    ''' GetCustomDatasource. Request key columns tie signatures and details to a request. Employee
    ''' key columns make employee, ticket balance and signature rows parents of the request.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomRelationList() As List(Of CustomReport.DataSource.Base.Relation)
        Get
            Dim Lst As New List(Of CustomReport.DataSource.Base.Relation)

            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "VacationRequest", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, _
                                            .ChildName = "RequestSignatures", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})

            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, _
                                            .ChildName = "RequestSignatures", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "VacationRequest", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, _
                                            .ChildName = "VacationDetails", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})

            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, _
                                            .ChildName = "VacationRequest", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeTicketBalance", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, _
                                            .ChildName = "VacationRequest", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})


            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "EmployeeSignature", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns, _
                                            .ChildName = "VacationRequest", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetEmployeeKeyColumns})

            Lst.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "VacationRequest", _
                                            .ParentColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns, _
                                            .ChildName = "RequestSignatures", _
                                            .ChildColumns = CustomReport.DataSource.Base.Relation.GetWFRequestKeyColumns})

            Return Lst
        End Get
    End Property
End Class
End Namespace
