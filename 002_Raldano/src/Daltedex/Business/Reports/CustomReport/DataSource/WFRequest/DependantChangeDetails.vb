' Builds dependant ticket-entitlement rows from workflow requests. Each request's stored details
' are parsed, and every ticket detail line becomes one row carrying the request's cluster,
' property, employee and request ID plus the dependant's old and new months-per-ticket values. No
' lookup is made; dependant numbers and names come straight from the parsed details.
Imports Raldano.Daltedex.Business.Reports.Views.Custom.Workflow.StatusChange
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Entities.Array
Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
Public Class DependantChangeDetails
    Inherits Base.WFRequest
    Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub
    ''' <summary>
    ''' Returns a List of TicketChangeDetails typed as Object. Requests with no ticket lines add
    ''' nothing, so two requests with three and zero lines give three rows.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object

        Dim StatusChangeList As New List(Of TicketChangeDetails)
        For Each WFRequest As Raldano.Daltedex.Entities.WFRequest In WFRequestEntities

            Dim RequestDetail As New Raldano.Daltedex.Entities.Extensions.WFRequests.StatesChangeRequest

            RequestDetail.FillDetails(WFRequest.RequestDetails)
            For Each TicketDetail In RequestDetail.TicketDetails

                ' The local variable has the same name as its type; later references inside this
                ' loop mean the instance.
                Dim TicketChangeDetails As New TicketChangeDetails

                TicketChangeDetails.ClusterCode = WFRequest.ClusterCode
                TicketChangeDetails.PropertyCode = WFRequest.PropertyCode
                TicketChangeDetails.EmployeeNumber = WFRequest.EmployeeNumber

                TicketChangeDetails.RequestID = WFRequest.RequestID
                TicketChangeDetails.DependantNumber = TicketDetail.DependantNumber
                TicketChangeDetails.DependantName = TicketDetail.DependantName
                TicketChangeDetails.MonthsPerTicketEntitlementsOld = TicketDetail.MonthPerTicketOld
                TicketChangeDetails.MonthsPerTicketEntitlementsNew = TicketDetail.MonthPerTicketNew


                ' Each ticket line is added unconditionally, so the row count equals the number of
                ' ticket lines across all requests.
                StatusChangeList.Add(TicketChangeDetails)
            Next

        Next

        Return StatusChangeList

    End Function
End Class
End Namespace
