' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/WFRequest/SalaryAdvanceRequest.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities.Extensions

Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
''' <summary>
''' Each request in WFRequestEntities becomes one report row: its details are read into a
''' WFRequests.SalaryAdvanceRequest, and the result is combined with the request's own codes,
''' employee number and date.
''' </summary>
Public Class SalaryAdvanceRequest : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Public Overrides Function GetDataSource() As Object

        Dim ReturnValue As New List(Of Reports.Views.Custom.Workflow.SalaryAdvanceRequest)

        For Each WFRequestItem In WFRequestEntities

            Dim AdvanceRequest As New WFRequests.SalaryAdvanceRequest

            ' The description, advance date, advance amount and current salary all come from these
            ' parsed details, not from the request entity.
            AdvanceRequest.FillDetails(WFRequestItem.RequestDetails)

            Dim DataRow As New Reports.Views.Custom.Workflow.SalaryAdvanceRequest()

            DataRow.ClusterCode = WFRequestItem.ClusterCode
            DataRow.PropertyCode = WFRequestItem.PropertyCode
            DataRow.EmployeeNumber = WFRequestItem.EmployeeNumber

            ' The view's RequestID is an Integer, so Convert.ToInt32 throws an OverflowException
            ' for an ID outside the Integer range rather than cutting it short.
            DataRow.RequestID = Convert.ToInt32(WFRequestItem.RequestID)

            DataRow.Description = AdvanceRequest.Description

            DataRow.RequestDate = WFRequestItem.RequestDate

            DataRow.AdvanceDate = AdvanceRequest.AdvanceDate
            DataRow.AdvanceAmount = AdvanceRequest.AdvanceAmount

            ' The detail's CurrentSalary goes into the view's CurrentBasicSalary column.
            DataRow.CurrentBasicSalary = AdvanceRequest.CurrentSalary

            ReturnValue.Add(DataRow)

        Next

        ' Rows keep the order of WFRequestEntities, and the list is empty when there are no
        ' requests.
        Return ReturnValue

    End Function

End Class
End Namespace
