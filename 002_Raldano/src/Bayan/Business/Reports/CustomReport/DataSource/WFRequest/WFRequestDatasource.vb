' Turns workflow requests into flat rows for custom reports. Each class walks the request entities
' its base class supplies, parses each request's detail payload through FillDetails, and copies
' the parsed values and looked-up display names into report objects. Vacation returns one row per
' request and also appends one detail row per vacation line to its RequestDetails list, so
' RequestDetails is only filled after GetDataSource has run. VacationDetails just hands back
' whatever list has been assigned to its DataSource property. WarningRequest adds warning type and
' reason names and the description from the employee's matching warning record.
Imports Raldano.Bayan.Business.HR.HR
Imports Raldano.Bayan.Business.ST.ST
Imports Raldano.Bayan.Business.PR.PR
Imports Raldano.Bayan.Business.TK.TK
Imports Raldano.Bayan.Business.TR.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Business.Reports.Views.Custom.HR
Imports Workflow = Raldano.Bayan.Business.Reports.Views.Custom.Workflow
Imports System.Data.Entity
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest
    Public Class Vacation
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.WFRequest

        ''' <summary>
        ''' Cache for the VacationTypes property; it stays Nothing until the property is first read.
        ''' </summary>
        Private _VacationTypes As List(Of VacationType)

        Public ReadOnly Property VacationTypes As List(Of VacationType)
            Get
                ' Loaded once per instance and then reused for every request and detail line.
                If _VacationTypes Is Nothing Then
                    ' Only types flagged UsedInWFRequests are kept. A detail line whose type lacks
                    ' the flag therefore gets no type code or names later.
                    _VacationTypes = ST.GetVacationTypes(ClusterCode, PropertyCode).Where(Function(x) x.UsedInWFRequests).ToList
                End If
                Return _VacationTypes
            End Get
        End Property

        ''' <summary>
        ''' Shared by all requests handled by this instance and never cleared, so a second
        ''' GetDataSource call appends the same details again.
        ''' </summary>
        Public Property RequestDetails As New List(Of Workflow.Vacation.VacationRequestDetails)

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Result As New List(Of Workflow.Vacation.VacationRequest)

            For Each WFRequest As Entities.WFRequest In Me.WFRequestEntities
                Dim SubRequest As New WFRequests.VacationRequest
                ' The request's stored detail payload is parsed into typed fields (dates, days,
                ' ticket and advance values, vacation lines).
                SubRequest.FillDetails(WFRequest.RequestDetails)

                Dim VacationRequest As New Workflow.Vacation.VacationRequest
                With VacationRequest
                    .ClusterCode = WFRequest.ClusterCode
                    .PropertyCode = WFRequest.PropertyCode
                    .EmployeeNumber = WFRequest.EmployeeNumber
                    .RequestID = WFRequest.RequestID
                    .VacationStartDate = SubRequest.VacationStartDate
                    .VacationEndDate = SubRequest.VacationEndDate
                    .VacationDays = SubRequest.VacationDays
                    .Description = SubRequest.Description
                End With

                ' The setup is read with the instance's ClusterCode and PropertyCode, not the
                ' request's own codes. When ticket accruals are off, every ticket field keeps its
                ' default value.
                If ST.GetTicketSetup(ClusterCode, PropertyCode).UseTicketAccruals Then
                    Dim TicketClass As TicketClass = ST.GetTicketClass(ClusterCode, PropertyCode, SubRequest.TicketClass)
                    ' An unknown class code leaves the class fields empty, but the ticket counts
                    ' below are still copied.
                    If TicketClass IsNot Nothing Then
                        VacationRequest.TicketClassCode = TicketClass.ClassCode
                        VacationRequest.TicketClassName = TicketClass.ClassName
                        VacationRequest.TicketClassNameAlternate = TicketClass.ClassNameAlternate
                    End If

                    Dim TicketSector As TicketSector = ST.GetTicketSector(ClusterCode, PropertyCode, SubRequest.TicketSector)
                    If TicketSector IsNot Nothing Then
                        VacationRequest.TicketSectorCode = TicketSector.SectorCode
                        VacationRequest.TicketSectorName = TicketSector.SectorName
                        VacationRequest.TicketSectorNameAlternate = TicketSector.SectorNameAlternate
                    End If

                    VacationRequest.AdultTickets = SubRequest.AdultTickets
                    VacationRequest.ChildTickets = SubRequest.ChildTickets
                    VacationRequest.InfantTickets = SubRequest.InfantTickets
                End If

                ' Advance salary is reported only when the payroll setup enables vacation advance
                ' payment.
                If ST.GetPayrollSetup(ClusterCode, PropertyCode).UseVacationAdvancePayment Then
                    VacationRequest.AdvanceSalary = SubRequest.AdvanceSalary
                End If

                ' Each vacation line becomes one detail row. The row is keyed by property,
                ' employee and request ID, with no cluster code set.
                For Each VacationDetail In SubRequest.VacationDetails
                    Dim STVacationDetail As New Workflow.Vacation.VacationRequestDetails
                    With STVacationDetail
                        .PropertyCode = WFRequest.PropertyCode
                        .EmployeeNumber = WFRequest.EmployeeNumber
                        .RequestID = WFRequest.RequestID

                        ' SingleOrDefault throws if two cached types share a code. If no type
                        ' matches, the type fields stay empty while the dates and days are still
                        ' copied.
                        Dim VacationType As VacationType = VacationTypes.SingleOrDefault(Function(x) x.VacationTypeCode = VacationDetail.VacationTypeCode)
                        If VacationType IsNot Nothing Then
                            .VacationTypeCode = VacationType.VacationTypeCode
                            .VacationTypeName = VacationType.VacationTypeName
                            .VacationTypeNameAlternate = VacationType.VacationTypeNameAlternate
                        End If

                        .StartDate = VacationDetail.StartDate
                        .EndDate = VacationDetail.EndDate
                        .VacationDays = VacationDetail.VacationDays
                    End With
                    ' The detail goes into the shared list, not into the request row. It can be
                    ' matched back only through its PropertyCode, EmployeeNumber and RequestID.
                    RequestDetails.Add(STVacationDetail)
                Next

                Result.Add(VacationRequest)
            Next

            Return Result
        End Function
    End Class

    Public Class VacationDetails
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.Base

        Public Property DataSource As List(Of Workflow.Vacation.VacationRequestDetails)

        ''' <summary>
        ''' The context argument is not kept. DataSource stays Nothing until something assigns it,
        ''' and GetDataSource returns it as it is.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Return DataSource
        End Function
    End Class

    Public Class WarningRequest
        Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.WFRequest

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
        End Sub

        Public Overrides Function GetDataSource() As Object
            Dim Result As New List(Of Workflow.WarningRequest)

            For Each Request In WFRequestEntities
                Dim STRequest As New WFRequests.WarningRequest
                STRequest.FillDetails(Request.RequestDetails)

                Dim WarningRequest As New Workflow.WarningRequest
                With WarningRequest
                    .ClusterCode = Request.ClusterCode
                    .PropertyCode = Request.PropertyCode
                    .RequestID = Request.RequestID
                    .EmployeeNumber = Request.EmployeeNumber
                    .Description = STRequest.Description
                    .WarningDate = STRequest.WarningDate
                    ' The raw codes are copied before lookup, so a row keeps its code even when no
                    ' matching type or reason is found.
                    .WarningTypeCode = STRequest.WarningTypeCode
                    .WarningReasonCode = STRequest.WarningReasonCode

                    ' A blank or whitespace code skips the lookup and leaves the name fields
                    ' unset.
                    If Not String.IsNullOrWhiteSpace(STRequest.WarningTypeCode) Then
                        ' Unlike Vacation, these lookups use the request's own cluster and
                        ' property codes.
                        Dim WarningType As WarningType = ST.GetWarningType(Request.ClusterCode, Request.PropertyCode, STRequest.WarningTypeCode)
                        If WarningType IsNot Nothing Then
                            .WarningTypeName = WarningType.WarningTypeName
                            .WarningTypeNameAlternate = WarningType.WarningTypeNameAlternate
                        End If
                    End If

                    If Not String.IsNullOrWhiteSpace(STRequest.WarningReasonCode) Then
                        Dim WarningReason As WarningReason = ST.GetWarningReason(Request.ClusterCode, Request.PropertyCode, STRequest.WarningReasonCode)
                        If WarningReason IsNot Nothing Then
                            .WarningReasonName = WarningReason.WarningReasonName
                            .WarningReasonNameAlternate = WarningReason.WarningReasonNameAlternate
                        End If
                    End If

                    ' Matches the employee's warning records on request ID, type, reason and date
                    ' all together. For example, two records with the same request, type and
                    ' reason but different dates still resolve to a single row. SingleOrDefault
                    ' throws if more than one record matches all four values.
                    Dim EmployeeWarning As Raldano.Bayan.Entities.Extensions.Views.HR.Transactions.Warning = HR.GetEmployeeWarningsView(Request.ClusterCode, Request.PropertyCode, Request.EmployeeNumber) _
                                                                           .Where(Function(x) x.WFRequestID = Request.RequestID AndAlso x.WarningTypeCode = STRequest.WarningTypeCode AndAlso x.WarningReasonCode = STRequest.WarningReasonCode AndAlso x.WarningDate = STRequest.WarningDate) _
                                                                           .SingleOrDefault
                    ' With no matching record, WarningDescription is left unset and the request
                    ' still produces a row.
                    If EmployeeWarning IsNot Nothing Then
                        .WarningDescription = EmployeeWarning.WarningDescription
                    End If
                End With

                ' Rows come out one per request, in the order of WFRequestEntities.
                Result.Add(WarningRequest)
            Next

            Return Result
        End Function
    End Class

End Namespace
