' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CustomReport/DataSource/WFRequest/TerminationRequest.vb (the sibling line's data source), in the Bayan types.
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.Custom
Imports Raldano.Bayan.Business.Reports.Views.Custom.Workflow
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest
''' <summary>
''' Builds the rows of the termination request custom report from the base class's
''' WFRequestEntities, keeping only requests whose employee also appears in FilterView.
''' </summary>
Public Class TerminationRequest
    Inherits Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base.WFRequest


    ''' <summary>
    ''' Passes every argument on to the base constructor unchanged, so the data context, shared
    ''' variables, lexicon and request ID list are held by the base class.
    ''' </summary>
    Public Sub New(ByRef DataContextParameter As Raldano.Bayan.EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)

    End Sub

    ''' <summary>
    ''' Each request becomes one view row, and the finished list is then narrowed by FilterView; the
    ''' caller receives a List typed as Object.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        Dim Result As New List(Of Raldano.Bayan.Business.Reports.Views.Custom.Workflow.TerminationRequest)
        For Each Entity As Raldano.Bayan.Entities.WFRequest In WFRequestEntities
            Dim Details As New Entities.Extensions.WFRequests.TerminationRequest
            ' The termination and inform dates, the reason code and the four flags all come from
            ' the parsed RequestDetails, not from the entity's own columns.
            Details.FillDetails(Entity.RequestDetails)

            Dim Request As New Raldano.Bayan.Business.Reports.Views.Custom.Workflow.TerminationRequest With {
                .ClusterCode = Entity.ClusterCode,
                .PropertyCode = Entity.PropertyCode,
                .EmployeeNumber = Entity.EmployeeNumber,
                .RequestID = Entity.RequestID,
                .RequestDate = Entity.RequestDate,
                .TerminationDate = Details.TerminationDate,
                .InformDate = Details.InformDate,
                .TerminationReasonCode = Details.TerminationReasonCode
            }

            ' With no reason code the lookup is skipped, and both reason names stay Nothing.
            If Not String.IsNullOrEmpty(Request.TerminationReasonCode) Then
                ' The lookup uses this report's ClusterCode and PropertyCode, not the entity's own
                ' codes.
                Dim TerminationReason = ST.GetTerminationReason(ClusterCode, PropertyCode, Request.TerminationReasonCode)
                ' An unknown reason code leaves the names empty and does not stop the report.
                If TerminationReason IsNot Nothing Then
                    Request.TerminationReasonName = TerminationReason.TerminationReasonName
                    Request.TerminationReasonNameAlternate = TerminationReason.TerminationReasonNameAlternate
                End If
            End If

            Request.EligibleForRehiring = Details.EligableForrehiring
            Request.Voluntary = Details.Voluntary
            Request.InternalRelocation = Details.InternalRelocation
            Request.ExternalRelocation = Details.ExternalRelocation

            Result.Add(Request)
        Next
        ' The inner join keeps a request only when FilterView has a row with the same cluster,
        ' property and employee number. For example, E1 in cluster C and property P stays only if
        ' FilterView holds (C, P, E1). If that key appears twice in FilterView, the request
        ' appears twice.
        Dim Result1 = (From TerminationRequest In Result
                      Join Filter In FilterView
                      On TerminationRequest.ClusterCode Equals Filter.ClusterCode And
                         TerminationRequest.PropertyCode Equals Filter.PropertyCode And
                         TerminationRequest.EmployeeNumber Equals Filter.EmployeeNumber
                      Select TerminationRequest).ToList
        Return Result1
    End Function
End Class
End Namespace
