' The vacation request report's pieces: the employees'
' current vacation balances, and the custom-report data sources of vacation requests and their details.
' The sources read the request details kept as XML on the request (FillDetails) by the same rules as the
' report's own FillVacationRequestDetails.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Workflow.Vacation

Namespace Daltedex.Business.Reports

Partial Public Class VacationRequestReport
    ''' <summary>
    ''' Data set "EmployeeVacationBalance": the current balance of each accrued vacation type for each
    ''' requester of the report's requests.
    ''' </summary>
    Public Function GetEmployeeVacationCurrentBalanceDataSource() As List(Of Views.Custom.HR.EmployeeVacationBalance)
        Dim Source As New CustomReport.DataSource.EmployeeCurrentBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon)
        Source.FilterView = RequestFilterView
        Return CType(Source.DataSource, List(Of Views.Custom.HR.EmployeeVacationBalance))
    End Function
End Class

End Namespace

Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
''' <summary>
''' Vacation requests for custom reports, one row per request in WFRequestEntities; the requests' vacation
''' periods are gathered in RequestDetails as the rows are read.
''' </summary>
Public Class Vacation : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Private _RequestDetails As List(Of VacationRequestDetails)
    ''' <summary>
    ''' The vacation periods of the requests (read with the requests on first use).
    ''' </summary>
    Public ReadOnly Property RequestDetails As List(Of VacationRequestDetails)
        Get
            If _RequestDetails Is Nothing Then
                Dim Rows = DataSource
            End If
            Return _RequestDetails
        End Get
    End Property

    ''' <summary>
    ''' Ticket class, sector and counts are filled when the property uses ticket accruals, the advance
    ''' salary flag when its payroll uses vacation advance payment; a period's vacation type is named when
    ''' the type is used in workflow requests.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        Dim VacationTypes = ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.UsedInWFRequests).ToList()
        Dim UseTicketAccruals = If(ST.GetTicketSetup(ClusterCode, PropertyCode)?.UseTicketAccruals, False)
        Dim UseAdvancePayment = ST.GetPayrollSetup(ClusterCode, PropertyCode).UseVacationAdvancePayment
        Dim Requests As New List(Of VacationRequest)
        _RequestDetails = New List(Of VacationRequestDetails)
        For Each Request In WFRequestEntities
            Dim Details As New WFRequests.VacationRequest
            Details.FillDetails(Request.RequestDetails)
            Dim Row As New VacationRequest With {
                .ClusterCode = Request.ClusterCode, .PropertyCode = Request.PropertyCode, .EmployeeNumber = Request.EmployeeNumber,
                .RequestID = CInt(Request.RequestID), .VacationStartDate = Details.VacationStartDate, .VacationEndDate = Details.VacationEndDate,
                .VacationDays = Details.VacationDays, .Description = Details.Description}
            If UseTicketAccruals Then
                Dim TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, Details.TicketClass)
                If TicketClass IsNot Nothing Then Row.TicketClassCode = TicketClass.ClassCode : Row.TicketClassName = TicketClass.ClassName : Row.TicketClassNameAlternate = TicketClass.ClassNameAlternate
                Dim TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, Details.TicketSector)
                If TicketSector IsNot Nothing Then Row.TicketSectorCode = TicketSector.SectorCode : Row.TicketSectorName = TicketSector.SectorName : Row.TicketSectorNameAlternate = TicketSector.SectorNameAlternate
                Row.AdultTickets = Details.AdultTickets : Row.ChildTickets = Details.ChildTickets : Row.InfantTickets = Details.InfantTickets
            End If
            If UseAdvancePayment Then Row.AdvanceSalary = Details.AdvanceSalary
            For Each Period In Details.VacationDetails
                Dim PeriodRow As New VacationRequestDetails With {
                    .ClusterCode = Request.ClusterCode, .PropertyCode = Request.PropertyCode, .EmployeeNumber = Request.EmployeeNumber,
                    .RequestID = Request.RequestID, .StartDate = Period.StartDate, .EndDate = Period.EndDate, .VacationDays = Period.VacationDays}
                Dim Code = Period.VacationTypeCode
                Dim VacationType = VacationTypes.SingleOrDefault(Function(x) x.VacationTypeCode = Code)
                If VacationType IsNot Nothing Then PeriodRow.VacationTypeCode = VacationType.VacationTypeCode : PeriodRow.VacationTypeName = VacationType.VacationTypeName : PeriodRow.VacationTypeNameAlternate = VacationType.VacationTypeNameAlternate
                _RequestDetails.Add(PeriodRow)
            Next
            Requests.Add(Row)
        Next
        Return Requests
    End Function
End Class

''' <summary>
''' The vacation periods of vacation requests for custom reports: the rows it is given (DataSource, the
''' Vacation source's RequestDetails), so that designed layouts show the same requests in both.
''' </summary>
Public Class VacationDetails : Inherits Base.Base

    Private ReadOnly DataContext As DaltedexEntities
    Private _Details As List(Of VacationRequestDetails)

    Public Sub New(ByRef DataContextParameter As DaltedexEntities)
        DataContext = DataContextParameter
    End Sub

    ''' <summary>
    ''' Set to the periods to report; read as the base's data source.
    ''' </summary>
    Public Shadows Property DataSource As Object
        Get
            Return MyBase.DataSource
        End Get
        Set(value As Object)
            _Details = CType(value, List(Of VacationRequestDetails))
        End Set
    End Property

    Public Overrides Function GetDataSource() As Object
        Return If(_Details, New List(Of VacationRequestDetails))
    End Function
End Class

End Namespace
